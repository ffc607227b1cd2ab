Partial Class frmPlot2
    Inherits System.Windows.Forms.Form

    Friend WithEvents mnuSelectAndPlotBothWays As System.Windows.Forms.MenuItem
    Friend WithEvents SmoothProgressBar1 As SPB.SmoothProgressBar
    Friend WithEvents btnAbort As System.Windows.Forms.Button
    Friend WithEvents btnTransfer As System.Windows.Forms.Button
    Friend WithEvents btnTransfer1 As System.Windows.Forms.Button
    Friend WithEvents lblCoordinates As System.Windows.Forms.Label
    Friend WithEvents chkFont As System.Windows.Forms.CheckBox
    Friend WithEvents Label58 As System.Windows.Forms.Label
    Friend WithEvents mnuZoomIn As System.Windows.Forms.MenuItem
    Friend WithEvents mnuZoomOut As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem11 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuUndo As System.Windows.Forms.MenuItem
    Friend WithEvents pnlTabs As System.Windows.Forms.Panel
    Friend WithEvents grpOtherCommands1 As System.Windows.Forms.GroupBox
    Friend WithEvents grpOtherCommands2 As System.Windows.Forms.GroupBox
    Friend WithEvents mnuVectorField As System.Windows.Forms.MenuItem
    Friend WithEvents btnVectorField As System.Windows.Forms.Button
    Friend WithEvents lblTime As System.Windows.Forms.Label
    Friend WithEvents pnlPlot1 As System.Windows.Forms.Panel
    Friend WithEvents pnlPlot2 As System.Windows.Forms.Panel
    Friend WithEvents pboPlot2 As System.Windows.Forms.PictureBox
    Friend WithEvents pnlMain As System.Windows.Forms.Panel
    Private WithEvents pboPlot1 As System.Windows.Forms.PictureBox
    Friend WithEvents cboDependentVariable1 As System.Windows.Forms.ComboBox
    Friend WithEvents cboIndependentVariable1 As System.Windows.Forms.ComboBox
    Friend WithEvents cboIndependentVariable2 As System.Windows.Forms.ComboBox
    Friend WithEvents cboDependentVariable2 As System.Windows.Forms.ComboBox
    Friend WithEvents Label59 As System.Windows.Forms.Label
    Friend WithEvents lblYMaxGraph1 As System.Windows.Forms.Label
    Friend WithEvents lblYMinGraph1 As System.Windows.Forms.Label
    Friend WithEvents lblXMinGraph1 As System.Windows.Forms.Label
    Friend WithEvents lblXMaxGraph1 As System.Windows.Forms.Label
    Friend WithEvents lblYMaxGraph2 As System.Windows.Forms.Label
    Friend WithEvents lblYMinGraph2 As System.Windows.Forms.Label
    Friend WithEvents lblXMinGraph2 As System.Windows.Forms.Label
    Friend WithEvents lblXMaxGraph2 As System.Windows.Forms.Label
    Friend WithEvents mnuCommands As System.Windows.Forms.MenuItem

End Class

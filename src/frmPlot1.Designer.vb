Partial Class frmPlot1
    Inherits System.Windows.Forms.Form

    Friend WithEvents grpMethod As System.Windows.Forms.GroupBox
    Friend WithEvents rbtARK4 As System.Windows.Forms.RadioButton
    Friend WithEvents rbtRK4 As System.Windows.Forms.RadioButton
    Friend WithEvents rbtHeun As System.Windows.Forms.RadioButton
    Friend WithEvents rbtEuler As System.Windows.Forms.RadioButton
    Friend WithEvents btnT1toT0 As System.Windows.Forms.Button
    Friend WithEvents txtUMax As System.Windows.Forms.TextBox
    Friend WithEvents txtXMax As System.Windows.Forms.TextBox
    Friend WithEvents txtXMin As System.Windows.Forms.TextBox
    Friend WithEvents txtWMax As System.Windows.Forms.TextBox
    Friend WithEvents txtWMin As System.Windows.Forms.TextBox
    Friend WithEvents txtVMax As System.Windows.Forms.TextBox
    Friend WithEvents txtVMin As System.Windows.Forms.TextBox
    Friend WithEvents txtZMax As System.Windows.Forms.TextBox
    Friend WithEvents txtZMin As System.Windows.Forms.TextBox
    Friend WithEvents txtYMax As System.Windows.Forms.TextBox
    Friend WithEvents txtYmin As System.Windows.Forms.TextBox
    Friend WithEvents txtUMin As System.Windows.Forms.TextBox
    Friend WithEvents btnShowODEs As System.Windows.Forms.Button
    Friend WithEvents lblYMaxGraph As System.Windows.Forms.Label
    Friend WithEvents lblYMinGraph As System.Windows.Forms.Label
    Friend WithEvents lblXMinGraph As System.Windows.Forms.Label
    Friend WithEvents lblXMaxGraph As System.Windows.Forms.Label
    Friend WithEvents btnAcceptWindow As System.Windows.Forms.Button
    Friend WithEvents btnAcceptParameters As System.Windows.Forms.Button
    Friend WithEvents btnUndo As System.Windows.Forms.Button
    Friend WithEvents btnZoomOut As System.Windows.Forms.Button
    Friend WithEvents btnZoomIn As System.Windows.Forms.Button
    Friend WithEvents btnRefresh As System.Windows.Forms.Button
    Friend WithEvents btnBackwards As System.Windows.Forms.Button
    Friend WithEvents btnReinitialize As System.Windows.Forms.Button
    Friend WithEvents btnPlotInitial As System.Windows.Forms.Button
End Class

Partial Class frmPlot2
    Inherits System.Windows.Forms.Form

    'Windows Form Designer generated code
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.tabCommands = New System.Windows.Forms.TabPage
        Me.btnRefresh2 = New System.Windows.Forms.Button
        Me.btnT1toT0Again = New System.Windows.Forms.Button
        Me.btnPlot1 = New System.Windows.Forms.Button
        Me.btnPlotInitial = New System.Windows.Forms.Button
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.cboZoom = New System.Windows.Forms.ComboBox
        Me.Label52 = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.chkFont = New System.Windows.Forms.CheckBox
        Me.Label50 = New System.Windows.Forms.Label
        Me.chkCoordinates = New System.Windows.Forms.CheckBox
        Me.cboDecimals = New System.Windows.Forms.ComboBox
        Me.Label49 = New System.Windows.Forms.Label
        Me.Label58 = New System.Windows.Forms.Label
        Me.btnReinitialize = New System.Windows.Forms.Button
        Me.btnPlotFT = New System.Windows.Forms.Button
        Me.grpMethod = New System.Windows.Forms.GroupBox
        Me.Label55 = New System.Windows.Forms.Label
        Me.Label54 = New System.Windows.Forms.Label
        Me.Label53 = New System.Windows.Forms.Label
        Me.Label51 = New System.Windows.Forms.Label
        Me.rbtARK4 = New System.Windows.Forms.RadioButton
        Me.rbtRK4 = New System.Windows.Forms.RadioButton
        Me.rbtHeun = New System.Windows.Forms.RadioButton
        Me.rbtEuler = New System.Windows.Forms.RadioButton
        Me.btnBackwards1 = New System.Windows.Forms.Button
        Me.tabParameters = New System.Windows.Forms.TabPage
        Me.btnAcceptParameters = New System.Windows.Forms.Button
        Me.txtT1 = New System.Windows.Forms.TextBox
        Me.Label28 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.txtT0 = New System.Windows.Forms.TextBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.txtS = New System.Windows.Forms.TextBox
        Me.grpParameters = New System.Windows.Forms.GroupBox
        Me.txtR = New System.Windows.Forms.TextBox
        Me.Label38 = New System.Windows.Forms.Label
        Me.txtQ = New System.Windows.Forms.TextBox
        Me.Label39 = New System.Windows.Forms.Label
        Me.txtJ = New System.Windows.Forms.TextBox
        Me.Label31 = New System.Windows.Forms.Label
        Me.txtI = New System.Windows.Forms.TextBox
        Me.Label32 = New System.Windows.Forms.Label
        Me.txtH = New System.Windows.Forms.TextBox
        Me.Label33 = New System.Windows.Forms.Label
        Me.txtP = New System.Windows.Forms.TextBox
        Me.Label22 = New System.Windows.Forms.Label
        Me.txtO = New System.Windows.Forms.TextBox
        Me.Label23 = New System.Windows.Forms.Label
        Me.txtN = New System.Windows.Forms.TextBox
        Me.Label24 = New System.Windows.Forms.Label
        Me.txtM = New System.Windows.Forms.TextBox
        Me.Label25 = New System.Windows.Forms.Label
        Me.txtL = New System.Windows.Forms.TextBox
        Me.Label26 = New System.Windows.Forms.Label
        Me.txtK = New System.Windows.Forms.TextBox
        Me.Label27 = New System.Windows.Forms.Label
        Me.txtG = New System.Windows.Forms.TextBox
        Me.Label16 = New System.Windows.Forms.Label
        Me.txtF = New System.Windows.Forms.TextBox
        Me.Label17 = New System.Windows.Forms.Label
        Me.txtD = New System.Windows.Forms.TextBox
        Me.Label18 = New System.Windows.Forms.Label
        Me.txtC = New System.Windows.Forms.TextBox
        Me.Label19 = New System.Windows.Forms.Label
        Me.txtB = New System.Windows.Forms.TextBox
        Me.Label20 = New System.Windows.Forms.Label
        Me.txtA = New System.Windows.Forms.TextBox
        Me.Label21 = New System.Windows.Forms.Label
        Me.grpIV = New System.Windows.Forms.GroupBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.txtZ = New System.Windows.Forms.TextBox
        Me.txtY = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.txtX = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.txtW = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.txtV = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtU = New System.Windows.Forms.TextBox
        Me.btnTransfer = New System.Windows.Forms.Button
        Me.tabSystem = New System.Windows.Forms.TabPage
        Me.btnAcceptSystem = New System.Windows.Forms.Button
        Me.chkF = New System.Windows.Forms.CheckBox
        Me.chkZ = New System.Windows.Forms.CheckBox
        Me.chkY = New System.Windows.Forms.CheckBox
        Me.chkX = New System.Windows.Forms.CheckBox
        Me.chkW = New System.Windows.Forms.CheckBox
        Me.chkV = New System.Windows.Forms.CheckBox
        Me.chkU = New System.Windows.Forms.CheckBox
        Me.txtFt = New System.Windows.Forms.TextBox
        Me.Label15 = New System.Windows.Forms.Label
        Me.txtZDot = New System.Windows.Forms.TextBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.txtYDot = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.txtXDot = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.txtWDot = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.txtVDot = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.txtUDot = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.tabWindow = New System.Windows.Forms.TabPage
        Me.btnTransfer1 = New System.Windows.Forms.Button
        Me.btnAcceptWindow = New System.Windows.Forms.Button
        Me.txtXMax = New System.Windows.Forms.TextBox
        Me.Label46 = New System.Windows.Forms.Label
        Me.txtXMin = New System.Windows.Forms.TextBox
        Me.Label47 = New System.Windows.Forms.Label
        Me.txtWMax = New System.Windows.Forms.TextBox
        Me.Label44 = New System.Windows.Forms.Label
        Me.txtWMin = New System.Windows.Forms.TextBox
        Me.Label45 = New System.Windows.Forms.Label
        Me.txtVMax = New System.Windows.Forms.TextBox
        Me.Label42 = New System.Windows.Forms.Label
        Me.txtVMin = New System.Windows.Forms.TextBox
        Me.Label43 = New System.Windows.Forms.Label
        Me.txtZMax = New System.Windows.Forms.TextBox
        Me.Label40 = New System.Windows.Forms.Label
        Me.txtZMin = New System.Windows.Forms.TextBox
        Me.Label41 = New System.Windows.Forms.Label
        Me.txtYMax = New System.Windows.Forms.TextBox
        Me.Label36 = New System.Windows.Forms.Label
        Me.txtYmin = New System.Windows.Forms.TextBox
        Me.Label37 = New System.Windows.Forms.Label
        Me.txtUMax = New System.Windows.Forms.TextBox
        Me.Label34 = New System.Windows.Forms.Label
        Me.txtUMin = New System.Windows.Forms.TextBox
        Me.Label35 = New System.Windows.Forms.Label
        Me.txtTMax = New System.Windows.Forms.TextBox
        Me.Label29 = New System.Windows.Forms.Label
        Me.txtTMin = New System.Windows.Forms.TextBox
        Me.Label30 = New System.Windows.Forms.Label
        Me.tabAuton = New System.Windows.Forms.TabPage
        Me.btnRefresh1 = New System.Windows.Forms.Button
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.cboPlotForwardAndBackward = New System.Windows.Forms.CheckBox
        Me.cboShowInit = New System.Windows.Forms.CheckBox
        Me.btnMultipleSolutionsH = New System.Windows.Forms.Button
        Me.btnMultipleSolutions = New System.Windows.Forms.Button
        Me.lblNumberVertical = New System.Windows.Forms.Label
        Me.cboSolutionsV = New System.Windows.Forms.ComboBox
        Me.lblNumberHorizontal = New System.Windows.Forms.Label
        Me.cboSolutionsH = New System.Windows.Forms.ComboBox
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.btnVectorField = New System.Windows.Forms.Button
        Me.cboVector = New System.Windows.Forms.CheckBox
        Me.cboSameLength = New System.Windows.Forms.CheckBox
        Me.btnDirectionField = New System.Windows.Forms.Button
        Me.Label57 = New System.Windows.Forms.Label
        Me.cboDirectionFieldY = New System.Windows.Forms.ComboBox
        Me.Label56 = New System.Windows.Forms.Label
        Me.cboDirectionFieldX = New System.Windows.Forms.ComboBox
        Me.SmoothProgressBar1 = New SPB.SmoothProgressBar
        Me.btnAbort = New System.Windows.Forms.Button
        Me.btnShowODEs = New System.Windows.Forms.Button
        Me.btnBackwards = New System.Windows.Forms.Button
        Me.btnRefresh = New System.Windows.Forms.Button
        Me.btnT1toT0 = New System.Windows.Forms.Button
        Me.btnPlot = New System.Windows.Forms.Button
        Me.btnPrint = New System.Windows.Forms.Button
        Me.pnlTabs = New System.Windows.Forms.Panel
        Me.Label48 = New System.Windows.Forms.Label
        Me.btnClose = New System.Windows.Forms.Button
        Me.lblYMaxGraph1 = New System.Windows.Forms.Label
        Me.lblYMinGraph1 = New System.Windows.Forms.Label
        Me.lblXMinGraph1 = New System.Windows.Forms.Label
        Me.lblXMaxGraph1 = New System.Windows.Forms.Label
        Me.btnHelp = New System.Windows.Forms.Button
        Me.ContextMenu1 = New System.Windows.Forms.ContextMenu
        Me.mnuCommands = New System.Windows.Forms.MenuItem
        Me.mnuPlotEuler = New System.Windows.Forms.MenuItem
        Me.mnuPlotHeun = New System.Windows.Forms.MenuItem
        Me.mnuPlotRK4 = New System.Windows.Forms.MenuItem
        Me.mnuPlotFt = New System.Windows.Forms.MenuItem
        Me.MenuItem6 = New System.Windows.Forms.MenuItem
        Me.mnuContinuePlot = New System.Windows.Forms.MenuItem
        Me.mnuPlotInitial = New System.Windows.Forms.MenuItem
        Me.mnuBackwards = New System.Windows.Forms.MenuItem
        Me.mnuReinitialize = New System.Windows.Forms.MenuItem
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.mnuZoomIn = New System.Windows.Forms.MenuItem
        Me.mnuZoomOut = New System.Windows.Forms.MenuItem
        Me.mnuUndo = New System.Windows.Forms.MenuItem
        Me.MenuItem11 = New System.Windows.Forms.MenuItem
        Me.mnuRefresh = New System.Windows.Forms.MenuItem
        Me.mnuShowCoordinates = New System.Windows.Forms.MenuItem
        Me.mnuShowODEs = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.mnuDirectionField = New System.Windows.Forms.MenuItem
        Me.mnuVectorField = New System.Windows.Forms.MenuItem
        Me.mnuMultipleSolutionsH = New System.Windows.Forms.MenuItem
        Me.mnuMultipleSolutions = New System.Windows.Forms.MenuItem
        Me.MenuItem7 = New System.Windows.Forms.MenuItem
        Me.mnuNewInitialPoint = New System.Windows.Forms.MenuItem
        Me.mnuSelectAndPlot = New System.Windows.Forms.MenuItem
        Me.mnuSelectAndPlotBothWays = New System.Windows.Forms.MenuItem
        Me.mnuCenterScreen = New System.Windows.Forms.MenuItem
        Me.mnuSlope = New System.Windows.Forms.MenuItem
        Me.MenuItem4 = New System.Windows.Forms.MenuItem
        Me.mnuPrint = New System.Windows.Forms.MenuItem
        Me.mnuSaveEnvironment = New System.Windows.Forms.MenuItem
        Me.MenuItem3 = New System.Windows.Forms.MenuItem
        Me.mnuGoToCommandTab = New System.Windows.Forms.MenuItem
        Me.mnuGoToParametersTab = New System.Windows.Forms.MenuItem
        Me.mnuGoToSystemTab = New System.Windows.Forms.MenuItem
        Me.mnuGoToWindowTab = New System.Windows.Forms.MenuItem
        Me.mnuGoToAutonomousTab = New System.Windows.Forms.MenuItem
        Me.grpOtherCommands1 = New System.Windows.Forms.GroupBox
        Me.btnRestore = New System.Windows.Forms.Button
        Me.btnSaveEnvironment = New System.Windows.Forms.Button
        Me.lblY = New System.Windows.Forms.Label
        Me.lblX = New System.Windows.Forms.Label
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cboDependentVariable1 = New System.Windows.Forms.ComboBox
        Me.cboIndependentVariable1 = New System.Windows.Forms.ComboBox
        Me.cboIndependentVariable2 = New System.Windows.Forms.ComboBox
        Me.cboDependentVariable2 = New System.Windows.Forms.ComboBox
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        Me.lblTimeDirection = New System.Windows.Forms.Label
        Me.lblTime = New System.Windows.Forms.Label
        Me.grpOtherCommands2 = New System.Windows.Forms.GroupBox
        Me.lblCoordinates = New System.Windows.Forms.Label
        Me.pboPlot1 = New System.Windows.Forms.PictureBox
        Me.pnlMain = New System.Windows.Forms.Panel
        Me.pnlPlot2 = New System.Windows.Forms.Panel
        Me.pboPlot2 = New System.Windows.Forms.PictureBox
        Me.pnlPlot1 = New System.Windows.Forms.Panel
        Me.Label59 = New System.Windows.Forms.Label
        Me.lblYMaxGraph2 = New System.Windows.Forms.Label
        Me.lblYMinGraph2 = New System.Windows.Forms.Label
        Me.lblXMinGraph2 = New System.Windows.Forms.Label
        Me.lblXMaxGraph2 = New System.Windows.Forms.Label
        Me.TabControl1.SuspendLayout()
        Me.tabCommands.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.grpMethod.SuspendLayout()
        Me.tabParameters.SuspendLayout()
        Me.grpParameters.SuspendLayout()
        Me.grpIV.SuspendLayout()
        Me.tabSystem.SuspendLayout()
        Me.tabWindow.SuspendLayout()
        Me.tabAuton.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.pnlTabs.SuspendLayout()
        Me.grpOtherCommands1.SuspendLayout()
        Me.grpOtherCommands2.SuspendLayout()
        Me.pnlMain.SuspendLayout()
        Me.pnlPlot2.SuspendLayout()
        Me.pnlPlot1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.tabCommands)
        Me.TabControl1.Controls.Add(Me.tabParameters)
        Me.TabControl1.Controls.Add(Me.tabSystem)
        Me.TabControl1.Controls.Add(Me.tabWindow)
        Me.TabControl1.Controls.Add(Me.tabAuton)
        Me.TabControl1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabControl1.ItemSize = New System.Drawing.Size(78, 20)
        Me.TabControl1.Location = New System.Drawing.Point(8, 12)
        Me.TabControl1.Multiline = True
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(344, 364)
        Me.TabControl1.TabIndex = 0
        '
        'tabCommands
        '
        Me.tabCommands.Controls.Add(Me.btnRefresh2)
        Me.tabCommands.Controls.Add(Me.btnT1toT0Again)
        Me.tabCommands.Controls.Add(Me.btnPlot1)
        Me.tabCommands.Controls.Add(Me.btnPlotInitial)
        Me.tabCommands.Controls.Add(Me.GroupBox2)
        Me.tabCommands.Controls.Add(Me.GroupBox1)
        Me.tabCommands.Controls.Add(Me.btnReinitialize)
        Me.tabCommands.Controls.Add(Me.btnPlotFT)
        Me.tabCommands.Controls.Add(Me.grpMethod)
        Me.tabCommands.Controls.Add(Me.btnBackwards1)
        Me.tabCommands.Location = New System.Drawing.Point(4, 24)
        Me.tabCommands.Name = "tabCommands"
        Me.tabCommands.Size = New System.Drawing.Size(336, 336)
        Me.tabCommands.TabIndex = 0
        Me.tabCommands.Text = "Commands"
        '
        'btnRefresh2
        '
        Me.btnRefresh2.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnRefresh2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnRefresh2.Location = New System.Drawing.Point(240, 168)
        Me.btnRefresh2.Name = "btnRefresh2"
        Me.btnRefresh2.Size = New System.Drawing.Size(88, 23)
        Me.btnRefresh2.TabIndex = 6
        Me.btnRefresh2.Text = "R&efresh"
        Me.ToolTip1.SetToolTip(Me.btnRefresh2, "Refreshes the plot window")
        '
        'btnT1toT0Again
        '
        Me.btnT1toT0Again.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnT1toT0Again.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnT1toT0Again.Location = New System.Drawing.Point(144, 72)
        Me.btnT1toT0Again.Name = "btnT1toT0Again"
        Me.btnT1toT0Again.Size = New System.Drawing.Size(88, 23)
        Me.btnT1toT0Again.TabIndex = 2
        Me.btnT1toT0Again.Text = "Co&ntinue Plot"
        Me.ToolTip1.SetToolTip(Me.btnT1toT0Again, "Continues the plot from the last point")
        '
        'btnPlot1
        '
        Me.btnPlot1.BackColor = System.Drawing.SystemColors.Control
        Me.btnPlot1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnPlot1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnPlot1.Location = New System.Drawing.Point(144, 24)
        Me.btnPlot1.Name = "btnPlot1"
        Me.btnPlot1.Size = New System.Drawing.Size(88, 23)
        Me.btnPlot1.TabIndex = 0
        Me.btnPlot1.Text = "&Plot"
        Me.ToolTip1.SetToolTip(Me.btnPlot1, "Plots a solution curve using the specified method")
        '
        'btnPlotInitial
        '
        Me.btnPlotInitial.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnPlotInitial.Location = New System.Drawing.Point(240, 24)
        Me.btnPlotInitial.Name = "btnPlotInitial"
        Me.btnPlotInitial.Size = New System.Drawing.Size(88, 23)
        Me.btnPlotInitial.TabIndex = 1
        Me.btnPlotInitial.Text = "P&lot Initial"
        Me.ToolTip1.SetToolTip(Me.btnPlotInitial, "Plots the initial point")
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.cboZoom)
        Me.GroupBox2.Controls.Add(Me.Label52)
        Me.GroupBox2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox2.Location = New System.Drawing.Point(16, 144)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(184, 59)
        Me.GroupBox2.TabIndex = 8
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = " Zooming "
        '
        'cboZoom
        '
        Me.cboZoom.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboZoom.Items.AddRange(New Object() {"Both directions", "Horizontally", "Vertically"})
        Me.cboZoom.Location = New System.Drawing.Point(56, 22)
        Me.cboZoom.Name = "cboZoom"
        Me.cboZoom.Size = New System.Drawing.Size(112, 23)
        Me.cboZoom.TabIndex = 0
        '
        'Label52
        '
        Me.Label52.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label52.Location = New System.Drawing.Point(16, 22)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(40, 23)
        Me.Label52.TabIndex = 7
        Me.Label52.Text = "Zoom"
        Me.Label52.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.chkFont)
        Me.GroupBox1.Controls.Add(Me.Label50)
        Me.GroupBox1.Controls.Add(Me.chkCoordinates)
        Me.GroupBox1.Controls.Add(Me.cboDecimals)
        Me.GroupBox1.Controls.Add(Me.Label49)
        Me.GroupBox1.Controls.Add(Me.Label58)
        Me.GroupBox1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox1.Location = New System.Drawing.Point(16, 256)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(296, 72)
        Me.GroupBox1.TabIndex = 100
        Me.GroupBox1.TabStop = False
        '
        'chkFont
        '
        Me.chkFont.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkFont.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkFont.Location = New System.Drawing.Point(232, 40)
        Me.chkFont.Name = "chkFont"
        Me.chkFont.Size = New System.Drawing.Size(16, 24)
        Me.chkFont.TabIndex = 100
        Me.chkFont.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label50
        '
        Me.Label50.Location = New System.Drawing.Point(40, 9)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(184, 23)
        Me.Label50.TabIndex = 99
        Me.Label50.Text = "Show coordinates under cursor"
        Me.Label50.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'chkCoordinates
        '
        Me.chkCoordinates.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkCoordinates.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkCoordinates.Location = New System.Drawing.Point(232, 9)
        Me.chkCoordinates.Name = "chkCoordinates"
        Me.chkCoordinates.Size = New System.Drawing.Size(16, 24)
        Me.chkCoordinates.TabIndex = 98
        Me.chkCoordinates.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cboDecimals
        '
        Me.cboDecimals.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDecimals.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10"})
        Me.cboDecimals.Location = New System.Drawing.Point(104, 40)
        Me.cboDecimals.Name = "cboDecimals"
        Me.cboDecimals.Size = New System.Drawing.Size(40, 23)
        Me.cboDecimals.TabIndex = 96
        '
        'Label49
        '
        Me.Label49.Location = New System.Drawing.Point(16, 40)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(80, 23)
        Me.Label49.TabIndex = 97
        Me.Label49.Text = "# of decimals"
        Me.Label49.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label58
        '
        Me.Label58.Location = New System.Drawing.Point(160, 40)
        Me.Label58.Name = "Label58"
        Me.Label58.Size = New System.Drawing.Size(64, 23)
        Me.Label58.TabIndex = 101
        Me.Label58.Text = "Large font"
        Me.Label58.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.Label58, "Toggles font size for coordinates")
        '
        'btnReinitialize
        '
        Me.btnReinitialize.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnReinitialize.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnReinitialize.Location = New System.Drawing.Point(240, 120)
        Me.btnReinitialize.Name = "btnReinitialize"
        Me.btnReinitialize.Size = New System.Drawing.Size(88, 23)
        Me.btnReinitialize.TabIndex = 5
        Me.btnReinitialize.Text = "Reinitiali&ze"
        Me.ToolTip1.SetToolTip(Me.btnReinitialize, "Resets the window and its contents back to the original ones")
        '
        'btnPlotFT
        '
        Me.btnPlotFT.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnPlotFT.Location = New System.Drawing.Point(144, 120)
        Me.btnPlotFT.Name = "btnPlotFT"
        Me.btnPlotFT.Size = New System.Drawing.Size(88, 23)
        Me.btnPlotFT.TabIndex = 4
        Me.btnPlotFT.Text = "Plot &f(t)"
        Me.ToolTip1.SetToolTip(Me.btnPlotFT, "Plots the expression")
        '
        'grpMethod
        '
        Me.grpMethod.Controls.Add(Me.Label55)
        Me.grpMethod.Controls.Add(Me.Label54)
        Me.grpMethod.Controls.Add(Me.Label53)
        Me.grpMethod.Controls.Add(Me.Label51)
        Me.grpMethod.Controls.Add(Me.rbtARK4)
        Me.grpMethod.Controls.Add(Me.rbtRK4)
        Me.grpMethod.Controls.Add(Me.rbtHeun)
        Me.grpMethod.Controls.Add(Me.rbtEuler)
        Me.grpMethod.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grpMethod.Location = New System.Drawing.Point(16, 16)
        Me.grpMethod.Name = "grpMethod"
        Me.grpMethod.Size = New System.Drawing.Size(120, 128)
        Me.grpMethod.TabIndex = 3
        Me.grpMethod.TabStop = False
        Me.grpMethod.Text = " Method "
        '
        'Label55
        '
        Me.Label55.Enabled = False
        Me.Label55.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label55.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label55.Location = New System.Drawing.Point(32, 100)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(80, 16)
        Me.Label55.TabIndex = 7
        Me.Label55.Text = "Adaptive RK4"
        Me.Label55.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label54
        '
        Me.Label54.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label54.ForeColor = System.Drawing.Color.Blue
        Me.Label54.Location = New System.Drawing.Point(32, 76)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(80, 16)
        Me.Label54.TabIndex = 6
        Me.Label54.Text = "Runge Kutta 4"
        Me.Label54.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label53
        '
        Me.Label53.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label53.ForeColor = System.Drawing.Color.Green
        Me.Label53.Location = New System.Drawing.Point(32, 52)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(40, 16)
        Me.Label53.TabIndex = 5
        Me.Label53.Text = "Heun"
        Me.Label53.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label51
        '
        Me.Label51.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label51.ForeColor = System.Drawing.Color.Red
        Me.Label51.Location = New System.Drawing.Point(32, 28)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(40, 16)
        Me.Label51.TabIndex = 4
        Me.Label51.Text = "Euler"
        Me.Label51.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'rbtARK4
        '
        Me.rbtARK4.Enabled = False
        Me.rbtARK4.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rbtARK4.Location = New System.Drawing.Point(8, 96)
        Me.rbtARK4.Name = "rbtARK4"
        Me.rbtARK4.Size = New System.Drawing.Size(24, 24)
        Me.rbtARK4.TabIndex = 3
        '
        'rbtRK4
        '
        Me.rbtRK4.Checked = True
        Me.rbtRK4.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rbtRK4.ForeColor = System.Drawing.Color.Blue
        Me.rbtRK4.Location = New System.Drawing.Point(8, 72)
        Me.rbtRK4.Name = "rbtRK4"
        Me.rbtRK4.Size = New System.Drawing.Size(24, 24)
        Me.rbtRK4.TabIndex = 2
        Me.rbtRK4.TabStop = True
        '
        'rbtHeun
        '
        Me.rbtHeun.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rbtHeun.ForeColor = System.Drawing.Color.Green
        Me.rbtHeun.Location = New System.Drawing.Point(8, 48)
        Me.rbtHeun.Name = "rbtHeun"
        Me.rbtHeun.Size = New System.Drawing.Size(24, 24)
        Me.rbtHeun.TabIndex = 1
        '
        'rbtEuler
        '
        Me.rbtEuler.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rbtEuler.ForeColor = System.Drawing.Color.Red
        Me.rbtEuler.Location = New System.Drawing.Point(8, 24)
        Me.rbtEuler.Name = "rbtEuler"
        Me.rbtEuler.Size = New System.Drawing.Size(72, 24)
        Me.rbtEuler.TabIndex = 0
        '
        'btnBackwards1
        '
        Me.btnBackwards1.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnBackwards1.Enabled = False
        Me.btnBackwards1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnBackwards1.Location = New System.Drawing.Point(240, 72)
        Me.btnBackwards1.Name = "btnBackwards1"
        Me.btnBackwards1.Size = New System.Drawing.Size(88, 23)
        Me.btnBackwards1.TabIndex = 3
        Me.btnBackwards1.Text = "&Backwards"
        Me.ToolTip1.SetToolTip(Me.btnBackwards1, "Reverses the time direction")
        '
        'tabParameters
        '
        Me.tabParameters.Controls.Add(Me.btnAcceptParameters)
        Me.tabParameters.Controls.Add(Me.txtT1)
        Me.tabParameters.Controls.Add(Me.Label28)
        Me.tabParameters.Controls.Add(Me.Label14)
        Me.tabParameters.Controls.Add(Me.txtT0)
        Me.tabParameters.Controls.Add(Me.Label13)
        Me.tabParameters.Controls.Add(Me.txtS)
        Me.tabParameters.Controls.Add(Me.grpParameters)
        Me.tabParameters.Controls.Add(Me.grpIV)
        Me.tabParameters.Controls.Add(Me.btnTransfer)
        Me.tabParameters.Location = New System.Drawing.Point(4, 24)
        Me.tabParameters.Name = "tabParameters"
        Me.tabParameters.Size = New System.Drawing.Size(336, 336)
        Me.tabParameters.TabIndex = 1
        Me.tabParameters.Text = "Parameters"
        '
        'btnAcceptParameters
        '
        Me.btnAcceptParameters.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnAcceptParameters.Location = New System.Drawing.Point(152, 288)
        Me.btnAcceptParameters.Name = "btnAcceptParameters"
        Me.btnAcceptParameters.TabIndex = 129
        Me.btnAcceptParameters.Text = "&Accept"
        Me.ToolTip1.SetToolTip(Me.btnAcceptParameters, "Accepts the parameter values")
        '
        'txtT1
        '
        Me.txtT1.Location = New System.Drawing.Point(240, 248)
        Me.txtT1.Name = "txtT1"
        Me.txtT1.Size = New System.Drawing.Size(89, 21)
        Me.txtT1.TabIndex = 2
        Me.txtT1.Text = ""
        Me.txtT1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label28
        '
        Me.Label28.Location = New System.Drawing.Point(16, 288)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(80, 21)
        Me.Label28.TabIndex = 100
        Me.Label28.Text = "Step size s = "
        Me.Label28.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(168, 248)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(72, 21)
        Me.Label14.TabIndex = 99
        Me.Label14.Text = "Final t, t1 = "
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtT0
        '
        Me.txtT0.Location = New System.Drawing.Point(80, 248)
        Me.txtT0.Name = "txtT0"
        Me.txtT0.Size = New System.Drawing.Size(89, 21)
        Me.txtT0.TabIndex = 1
        Me.txtT0.Text = ""
        Me.txtT0.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(8, 248)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(72, 21)
        Me.Label13.TabIndex = 98
        Me.Label13.Text = "Initial t, t0  = "
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtS
        '
        Me.txtS.Location = New System.Drawing.Point(103, 288)
        Me.txtS.Name = "txtS"
        Me.txtS.Size = New System.Drawing.Size(35, 21)
        Me.txtS.TabIndex = 3
        Me.txtS.Text = ""
        Me.txtS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'grpParameters
        '
        Me.grpParameters.Controls.Add(Me.txtR)
        Me.grpParameters.Controls.Add(Me.Label38)
        Me.grpParameters.Controls.Add(Me.txtQ)
        Me.grpParameters.Controls.Add(Me.Label39)
        Me.grpParameters.Controls.Add(Me.txtJ)
        Me.grpParameters.Controls.Add(Me.Label31)
        Me.grpParameters.Controls.Add(Me.txtI)
        Me.grpParameters.Controls.Add(Me.Label32)
        Me.grpParameters.Controls.Add(Me.txtH)
        Me.grpParameters.Controls.Add(Me.Label33)
        Me.grpParameters.Controls.Add(Me.txtP)
        Me.grpParameters.Controls.Add(Me.Label22)
        Me.grpParameters.Controls.Add(Me.txtO)
        Me.grpParameters.Controls.Add(Me.Label23)
        Me.grpParameters.Controls.Add(Me.txtN)
        Me.grpParameters.Controls.Add(Me.Label24)
        Me.grpParameters.Controls.Add(Me.txtM)
        Me.grpParameters.Controls.Add(Me.Label25)
        Me.grpParameters.Controls.Add(Me.txtL)
        Me.grpParameters.Controls.Add(Me.Label26)
        Me.grpParameters.Controls.Add(Me.txtK)
        Me.grpParameters.Controls.Add(Me.Label27)
        Me.grpParameters.Controls.Add(Me.txtG)
        Me.grpParameters.Controls.Add(Me.Label16)
        Me.grpParameters.Controls.Add(Me.txtF)
        Me.grpParameters.Controls.Add(Me.Label17)
        Me.grpParameters.Controls.Add(Me.txtD)
        Me.grpParameters.Controls.Add(Me.Label18)
        Me.grpParameters.Controls.Add(Me.txtC)
        Me.grpParameters.Controls.Add(Me.Label19)
        Me.grpParameters.Controls.Add(Me.txtB)
        Me.grpParameters.Controls.Add(Me.Label20)
        Me.grpParameters.Controls.Add(Me.txtA)
        Me.grpParameters.Controls.Add(Me.Label21)
        Me.grpParameters.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grpParameters.Location = New System.Drawing.Point(104, 16)
        Me.grpParameters.Name = "grpParameters"
        Me.grpParameters.Size = New System.Drawing.Size(224, 216)
        Me.grpParameters.TabIndex = 4
        Me.grpParameters.TabStop = False
        Me.grpParameters.Text = " Parameters "
        '
        'txtR
        '
        Me.txtR.Location = New System.Drawing.Point(176, 152)
        Me.txtR.Name = "txtR"
        Me.txtR.Size = New System.Drawing.Size(35, 21)
        Me.txtR.TabIndex = 16
        Me.txtR.Text = ""
        Me.txtR.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label38
        '
        Me.Label38.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label38.Location = New System.Drawing.Point(144, 154)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(24, 21)
        Me.Label38.TabIndex = 93
        Me.Label38.Text = "r = "
        Me.Label38.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtQ
        '
        Me.txtQ.Location = New System.Drawing.Point(176, 120)
        Me.txtQ.Name = "txtQ"
        Me.txtQ.Size = New System.Drawing.Size(35, 21)
        Me.txtQ.TabIndex = 15
        Me.txtQ.Text = ""
        Me.txtQ.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label39
        '
        Me.Label39.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label39.Location = New System.Drawing.Point(144, 122)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(24, 21)
        Me.Label39.TabIndex = 92
        Me.Label39.Text = "q = "
        Me.Label39.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtJ
        '
        Me.txtJ.Location = New System.Drawing.Point(104, 88)
        Me.txtJ.Name = "txtJ"
        Me.txtJ.Size = New System.Drawing.Size(35, 21)
        Me.txtJ.TabIndex = 8
        Me.txtJ.Text = ""
        Me.txtJ.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label31
        '
        Me.Label31.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label31.Location = New System.Drawing.Point(80, 90)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(24, 21)
        Me.Label31.TabIndex = 82
        Me.Label31.Text = "j = "
        Me.Label31.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtI
        '
        Me.txtI.Location = New System.Drawing.Point(104, 56)
        Me.txtI.Name = "txtI"
        Me.txtI.Size = New System.Drawing.Size(35, 21)
        Me.txtI.TabIndex = 7
        Me.txtI.Text = ""
        Me.txtI.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label32
        '
        Me.Label32.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label32.Location = New System.Drawing.Point(80, 58)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(24, 21)
        Me.Label32.TabIndex = 81
        Me.Label32.Text = "i = "
        Me.Label32.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtH
        '
        Me.txtH.Location = New System.Drawing.Point(104, 24)
        Me.txtH.Name = "txtH"
        Me.txtH.Size = New System.Drawing.Size(35, 21)
        Me.txtH.TabIndex = 6
        Me.txtH.Text = ""
        Me.txtH.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label33
        '
        Me.Label33.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label33.Location = New System.Drawing.Point(80, 26)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(24, 21)
        Me.Label33.TabIndex = 80
        Me.Label33.Text = "h = "
        Me.Label33.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtP
        '
        Me.txtP.Location = New System.Drawing.Point(176, 88)
        Me.txtP.Name = "txtP"
        Me.txtP.Size = New System.Drawing.Size(35, 21)
        Me.txtP.TabIndex = 14
        Me.txtP.Text = ""
        Me.txtP.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label22
        '
        Me.Label22.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label22.Location = New System.Drawing.Point(144, 90)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(24, 21)
        Me.Label22.TabIndex = 73
        Me.Label22.Text = "p = "
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtO
        '
        Me.txtO.Location = New System.Drawing.Point(176, 56)
        Me.txtO.Name = "txtO"
        Me.txtO.Size = New System.Drawing.Size(35, 21)
        Me.txtO.TabIndex = 13
        Me.txtO.Text = ""
        Me.txtO.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label23
        '
        Me.Label23.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label23.Location = New System.Drawing.Point(144, 58)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(24, 21)
        Me.Label23.TabIndex = 72
        Me.Label23.Text = "o = "
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtN
        '
        Me.txtN.Location = New System.Drawing.Point(176, 24)
        Me.txtN.Name = "txtN"
        Me.txtN.Size = New System.Drawing.Size(35, 21)
        Me.txtN.TabIndex = 12
        Me.txtN.Text = ""
        Me.txtN.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label24
        '
        Me.Label24.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label24.Location = New System.Drawing.Point(144, 26)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(24, 21)
        Me.Label24.TabIndex = 71
        Me.Label24.Text = "n = "
        Me.Label24.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtM
        '
        Me.txtM.Location = New System.Drawing.Point(104, 184)
        Me.txtM.Name = "txtM"
        Me.txtM.Size = New System.Drawing.Size(35, 21)
        Me.txtM.TabIndex = 11
        Me.txtM.Text = ""
        Me.txtM.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label25
        '
        Me.Label25.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label25.Location = New System.Drawing.Point(80, 186)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(24, 21)
        Me.Label25.TabIndex = 70
        Me.Label25.Text = "m = "
        Me.Label25.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtL
        '
        Me.txtL.Location = New System.Drawing.Point(104, 152)
        Me.txtL.Name = "txtL"
        Me.txtL.Size = New System.Drawing.Size(35, 21)
        Me.txtL.TabIndex = 10
        Me.txtL.Text = ""
        Me.txtL.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label26
        '
        Me.Label26.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label26.Location = New System.Drawing.Point(80, 154)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(24, 21)
        Me.Label26.TabIndex = 69
        Me.Label26.Text = "l = "
        Me.Label26.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtK
        '
        Me.txtK.Location = New System.Drawing.Point(104, 120)
        Me.txtK.Name = "txtK"
        Me.txtK.Size = New System.Drawing.Size(35, 21)
        Me.txtK.TabIndex = 9
        Me.txtK.Text = ""
        Me.txtK.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label27
        '
        Me.Label27.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label27.Location = New System.Drawing.Point(80, 122)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(24, 21)
        Me.Label27.TabIndex = 68
        Me.Label27.Text = "k = "
        Me.Label27.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtG
        '
        Me.txtG.Location = New System.Drawing.Point(39, 184)
        Me.txtG.Name = "txtG"
        Me.txtG.Size = New System.Drawing.Size(35, 21)
        Me.txtG.TabIndex = 5
        Me.txtG.Text = ""
        Me.txtG.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label16
        '
        Me.Label16.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label16.Location = New System.Drawing.Point(7, 186)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(24, 21)
        Me.Label16.TabIndex = 61
        Me.Label16.Text = "g = "
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtF
        '
        Me.txtF.Location = New System.Drawing.Point(39, 152)
        Me.txtF.Name = "txtF"
        Me.txtF.Size = New System.Drawing.Size(35, 21)
        Me.txtF.TabIndex = 4
        Me.txtF.Text = ""
        Me.txtF.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label17
        '
        Me.Label17.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label17.Location = New System.Drawing.Point(7, 154)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(24, 21)
        Me.Label17.TabIndex = 60
        Me.Label17.Text = "f = "
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtD
        '
        Me.txtD.Location = New System.Drawing.Point(39, 120)
        Me.txtD.Name = "txtD"
        Me.txtD.Size = New System.Drawing.Size(35, 21)
        Me.txtD.TabIndex = 3
        Me.txtD.Text = ""
        Me.txtD.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label18
        '
        Me.Label18.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label18.Location = New System.Drawing.Point(7, 122)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(24, 21)
        Me.Label18.TabIndex = 59
        Me.Label18.Text = "d = "
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtC
        '
        Me.txtC.Location = New System.Drawing.Point(39, 88)
        Me.txtC.Name = "txtC"
        Me.txtC.Size = New System.Drawing.Size(35, 21)
        Me.txtC.TabIndex = 2
        Me.txtC.Text = ""
        Me.txtC.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label19
        '
        Me.Label19.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label19.Location = New System.Drawing.Point(7, 90)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(24, 21)
        Me.Label19.TabIndex = 58
        Me.Label19.Text = "c = "
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtB
        '
        Me.txtB.Location = New System.Drawing.Point(39, 56)
        Me.txtB.Name = "txtB"
        Me.txtB.Size = New System.Drawing.Size(35, 21)
        Me.txtB.TabIndex = 1
        Me.txtB.Text = ""
        Me.txtB.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label20
        '
        Me.Label20.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label20.Location = New System.Drawing.Point(7, 58)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(24, 21)
        Me.Label20.TabIndex = 57
        Me.Label20.Text = "b = "
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtA
        '
        Me.txtA.Location = New System.Drawing.Point(39, 24)
        Me.txtA.Name = "txtA"
        Me.txtA.Size = New System.Drawing.Size(35, 21)
        Me.txtA.TabIndex = 0
        Me.txtA.Text = ""
        Me.txtA.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label21
        '
        Me.Label21.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label21.Location = New System.Drawing.Point(7, 26)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(24, 21)
        Me.Label21.TabIndex = 56
        Me.Label21.Text = "a = "
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'grpIV
        '
        Me.grpIV.Controls.Add(Me.Label11)
        Me.grpIV.Controls.Add(Me.txtZ)
        Me.grpIV.Controls.Add(Me.txtY)
        Me.grpIV.Controls.Add(Me.Label9)
        Me.grpIV.Controls.Add(Me.txtX)
        Me.grpIV.Controls.Add(Me.Label7)
        Me.grpIV.Controls.Add(Me.txtW)
        Me.grpIV.Controls.Add(Me.Label2)
        Me.grpIV.Controls.Add(Me.Label5)
        Me.grpIV.Controls.Add(Me.txtV)
        Me.grpIV.Controls.Add(Me.Label3)
        Me.grpIV.Controls.Add(Me.txtU)
        Me.grpIV.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grpIV.Location = New System.Drawing.Point(4, 16)
        Me.grpIV.Name = "grpIV"
        Me.grpIV.Size = New System.Drawing.Size(96, 216)
        Me.grpIV.TabIndex = 0
        Me.grpIV.TabStop = False
        Me.grpIV.Text = " IV "
        '
        'Label11
        '
        Me.Label11.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label11.Location = New System.Drawing.Point(8, 184)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(48, 21)
        Me.Label11.TabIndex = 5
        Me.Label11.Text = "z( t0 ) = "
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtZ
        '
        Me.txtZ.Location = New System.Drawing.Point(56, 184)
        Me.txtZ.Name = "txtZ"
        Me.txtZ.Size = New System.Drawing.Size(35, 21)
        Me.txtZ.TabIndex = 5
        Me.txtZ.Text = ""
        Me.txtZ.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtY
        '
        Me.txtY.Location = New System.Drawing.Point(56, 152)
        Me.txtY.Name = "txtY"
        Me.txtY.Size = New System.Drawing.Size(35, 21)
        Me.txtY.TabIndex = 4
        Me.txtY.Text = ""
        Me.txtY.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label9
        '
        Me.Label9.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label9.Location = New System.Drawing.Point(8, 152)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(48, 21)
        Me.Label9.TabIndex = 60
        Me.Label9.Text = "y( t0 ) = "
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtX
        '
        Me.txtX.Location = New System.Drawing.Point(56, 120)
        Me.txtX.Name = "txtX"
        Me.txtX.Size = New System.Drawing.Size(35, 21)
        Me.txtX.TabIndex = 3
        Me.txtX.Text = ""
        Me.txtX.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label7
        '
        Me.Label7.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label7.Location = New System.Drawing.Point(8, 120)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(48, 21)
        Me.Label7.TabIndex = 59
        Me.Label7.Text = "x( t0 ) = "
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtW
        '
        Me.txtW.Location = New System.Drawing.Point(56, 88)
        Me.txtW.Name = "txtW"
        Me.txtW.Size = New System.Drawing.Size(35, 21)
        Me.txtW.TabIndex = 2
        Me.txtW.Text = ""
        Me.txtW.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label2
        '
        Me.Label2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label2.Location = New System.Drawing.Point(8, 24)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(48, 21)
        Me.Label2.TabIndex = 56
        Me.Label2.Text = "u( t0 ) = "
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label5
        '
        Me.Label5.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label5.Location = New System.Drawing.Point(8, 88)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(48, 21)
        Me.Label5.TabIndex = 58
        Me.Label5.Text = "w( t0 ) = "
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtV
        '
        Me.txtV.Location = New System.Drawing.Point(56, 56)
        Me.txtV.Name = "txtV"
        Me.txtV.Size = New System.Drawing.Size(35, 21)
        Me.txtV.TabIndex = 1
        Me.txtV.Text = ""
        Me.txtV.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label3
        '
        Me.Label3.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label3.Location = New System.Drawing.Point(8, 56)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(48, 21)
        Me.Label3.TabIndex = 57
        Me.Label3.Text = "v( t0 ) = "
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtU
        '
        Me.txtU.Location = New System.Drawing.Point(56, 24)
        Me.txtU.Name = "txtU"
        Me.txtU.Size = New System.Drawing.Size(35, 21)
        Me.txtU.TabIndex = 0
        Me.txtU.Text = ""
        Me.txtU.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'btnTransfer
        '
        Me.btnTransfer.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnTransfer.Location = New System.Drawing.Point(240, 288)
        Me.btnTransfer.Name = "btnTransfer"
        Me.btnTransfer.TabIndex = 130
        Me.btnTransfer.Text = "&Transfer"
        Me.ToolTip1.SetToolTip(Me.btnTransfer, "Transfers the values of t0 and t1 to the Window Tab")
        '
        'tabSystem
        '
        Me.tabSystem.Controls.Add(Me.btnAcceptSystem)
        Me.tabSystem.Controls.Add(Me.chkF)
        Me.tabSystem.Controls.Add(Me.chkZ)
        Me.tabSystem.Controls.Add(Me.chkY)
        Me.tabSystem.Controls.Add(Me.chkX)
        Me.tabSystem.Controls.Add(Me.chkW)
        Me.tabSystem.Controls.Add(Me.chkV)
        Me.tabSystem.Controls.Add(Me.chkU)
        Me.tabSystem.Controls.Add(Me.txtFt)
        Me.tabSystem.Controls.Add(Me.Label15)
        Me.tabSystem.Controls.Add(Me.txtZDot)
        Me.tabSystem.Controls.Add(Me.Label12)
        Me.tabSystem.Controls.Add(Me.txtYDot)
        Me.tabSystem.Controls.Add(Me.Label10)
        Me.tabSystem.Controls.Add(Me.txtXDot)
        Me.tabSystem.Controls.Add(Me.Label8)
        Me.tabSystem.Controls.Add(Me.txtWDot)
        Me.tabSystem.Controls.Add(Me.Label6)
        Me.tabSystem.Controls.Add(Me.txtVDot)
        Me.tabSystem.Controls.Add(Me.Label4)
        Me.tabSystem.Controls.Add(Me.txtUDot)
        Me.tabSystem.Controls.Add(Me.Label1)
        Me.tabSystem.Location = New System.Drawing.Point(4, 24)
        Me.tabSystem.Name = "tabSystem"
        Me.tabSystem.Size = New System.Drawing.Size(336, 336)
        Me.tabSystem.TabIndex = 3
        Me.tabSystem.Text = "System"
        '
        'btnAcceptSystem
        '
        Me.btnAcceptSystem.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnAcceptSystem.Location = New System.Drawing.Point(131, 256)
        Me.btnAcceptSystem.Name = "btnAcceptSystem"
        Me.btnAcceptSystem.TabIndex = 130
        Me.btnAcceptSystem.Text = "&Accept"
        Me.btnAcceptSystem.Visible = False
        '
        'chkF
        '
        Me.chkF.Location = New System.Drawing.Point(16, 208)
        Me.chkF.Name = "chkF"
        Me.chkF.Size = New System.Drawing.Size(16, 24)
        Me.chkF.TabIndex = 80
        Me.chkF.TabStop = False
        Me.chkF.Visible = False
        '
        'chkZ
        '
        Me.chkZ.Location = New System.Drawing.Point(16, 176)
        Me.chkZ.Name = "chkZ"
        Me.chkZ.Size = New System.Drawing.Size(16, 24)
        Me.chkZ.TabIndex = 77
        Me.chkZ.TabStop = False
        Me.chkZ.Visible = False
        '
        'chkY
        '
        Me.chkY.Location = New System.Drawing.Point(16, 144)
        Me.chkY.Name = "chkY"
        Me.chkY.Size = New System.Drawing.Size(16, 24)
        Me.chkY.TabIndex = 74
        Me.chkY.TabStop = False
        Me.chkY.Visible = False
        '
        'chkX
        '
        Me.chkX.Location = New System.Drawing.Point(16, 112)
        Me.chkX.Name = "chkX"
        Me.chkX.Size = New System.Drawing.Size(16, 24)
        Me.chkX.TabIndex = 72
        Me.chkX.TabStop = False
        Me.chkX.Visible = False
        '
        'chkW
        '
        Me.chkW.Location = New System.Drawing.Point(16, 80)
        Me.chkW.Name = "chkW"
        Me.chkW.Size = New System.Drawing.Size(16, 24)
        Me.chkW.TabIndex = 68
        Me.chkW.TabStop = False
        Me.chkW.Visible = False
        '
        'chkV
        '
        Me.chkV.Location = New System.Drawing.Point(16, 48)
        Me.chkV.Name = "chkV"
        Me.chkV.Size = New System.Drawing.Size(16, 24)
        Me.chkV.TabIndex = 65
        Me.chkV.TabStop = False
        Me.chkV.Visible = False
        '
        'chkU
        '
        Me.chkU.Location = New System.Drawing.Point(16, 16)
        Me.chkU.Name = "chkU"
        Me.chkU.Size = New System.Drawing.Size(16, 24)
        Me.chkU.TabIndex = 60
        Me.chkU.TabStop = False
        Me.chkU.Visible = False
        '
        'txtFt
        '
        Me.txtFt.AllowDrop = True
        Me.txtFt.Location = New System.Drawing.Point(96, 208)
        Me.txtFt.Name = "txtFt"
        Me.txtFt.ReadOnly = True
        Me.txtFt.Size = New System.Drawing.Size(155, 21)
        Me.txtFt.TabIndex = 76
        Me.txtFt.TabStop = False
        Me.txtFt.Text = ""
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(32, 208)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(56, 21)
        Me.Label15.TabIndex = 79
        Me.Label15.Text = "f( t ) = "
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtZDot
        '
        Me.txtZDot.AllowDrop = True
        Me.txtZDot.Location = New System.Drawing.Point(96, 176)
        Me.txtZDot.Name = "txtZDot"
        Me.txtZDot.ReadOnly = True
        Me.txtZDot.Size = New System.Drawing.Size(155, 21)
        Me.txtZDot.TabIndex = 73
        Me.txtZDot.TabStop = False
        Me.txtZDot.Text = ""
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(32, 176)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(56, 21)
        Me.Label12.TabIndex = 78
        Me.Label12.Text = "dz / dt = "
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtYDot
        '
        Me.txtYDot.AllowDrop = True
        Me.txtYDot.Location = New System.Drawing.Point(96, 144)
        Me.txtYDot.Name = "txtYDot"
        Me.txtYDot.ReadOnly = True
        Me.txtYDot.Size = New System.Drawing.Size(155, 21)
        Me.txtYDot.TabIndex = 70
        Me.txtYDot.TabStop = False
        Me.txtYDot.Text = ""
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(32, 144)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(56, 21)
        Me.Label10.TabIndex = 75
        Me.Label10.Text = "dy / dt = "
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtXDot
        '
        Me.txtXDot.AllowDrop = True
        Me.txtXDot.Location = New System.Drawing.Point(96, 112)
        Me.txtXDot.Name = "txtXDot"
        Me.txtXDot.ReadOnly = True
        Me.txtXDot.Size = New System.Drawing.Size(155, 21)
        Me.txtXDot.TabIndex = 67
        Me.txtXDot.TabStop = False
        Me.txtXDot.Text = ""
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(32, 112)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(56, 21)
        Me.Label8.TabIndex = 71
        Me.Label8.Text = "dx / dt = "
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtWDot
        '
        Me.txtWDot.AllowDrop = True
        Me.txtWDot.Location = New System.Drawing.Point(96, 80)
        Me.txtWDot.Name = "txtWDot"
        Me.txtWDot.ReadOnly = True
        Me.txtWDot.Size = New System.Drawing.Size(155, 21)
        Me.txtWDot.TabIndex = 66
        Me.txtWDot.TabStop = False
        Me.txtWDot.Text = ""
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(32, 80)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(56, 21)
        Me.Label6.TabIndex = 69
        Me.Label6.Text = "dw / dt = "
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtVDot
        '
        Me.txtVDot.AllowDrop = True
        Me.txtVDot.Location = New System.Drawing.Point(96, 48)
        Me.txtVDot.Name = "txtVDot"
        Me.txtVDot.ReadOnly = True
        Me.txtVDot.Size = New System.Drawing.Size(155, 21)
        Me.txtVDot.TabIndex = 63
        Me.txtVDot.TabStop = False
        Me.txtVDot.Text = ""
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(32, 48)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(56, 21)
        Me.Label4.TabIndex = 64
        Me.Label4.Text = "dv / dt = "
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtUDot
        '
        Me.txtUDot.AllowDrop = True
        Me.txtUDot.Location = New System.Drawing.Point(96, 16)
        Me.txtUDot.Name = "txtUDot"
        Me.txtUDot.ReadOnly = True
        Me.txtUDot.Size = New System.Drawing.Size(155, 21)
        Me.txtUDot.TabIndex = 61
        Me.txtUDot.TabStop = False
        Me.txtUDot.Text = ""
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(32, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(56, 21)
        Me.Label1.TabIndex = 62
        Me.Label1.Text = "du / dt = "
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tabWindow
        '
        Me.tabWindow.Controls.Add(Me.btnTransfer1)
        Me.tabWindow.Controls.Add(Me.btnAcceptWindow)
        Me.tabWindow.Controls.Add(Me.txtXMax)
        Me.tabWindow.Controls.Add(Me.Label46)
        Me.tabWindow.Controls.Add(Me.txtXMin)
        Me.tabWindow.Controls.Add(Me.Label47)
        Me.tabWindow.Controls.Add(Me.txtWMax)
        Me.tabWindow.Controls.Add(Me.Label44)
        Me.tabWindow.Controls.Add(Me.txtWMin)
        Me.tabWindow.Controls.Add(Me.Label45)
        Me.tabWindow.Controls.Add(Me.txtVMax)
        Me.tabWindow.Controls.Add(Me.Label42)
        Me.tabWindow.Controls.Add(Me.txtVMin)
        Me.tabWindow.Controls.Add(Me.Label43)
        Me.tabWindow.Controls.Add(Me.txtZMax)
        Me.tabWindow.Controls.Add(Me.Label40)
        Me.tabWindow.Controls.Add(Me.txtZMin)
        Me.tabWindow.Controls.Add(Me.Label41)
        Me.tabWindow.Controls.Add(Me.txtYMax)
        Me.tabWindow.Controls.Add(Me.Label36)
        Me.tabWindow.Controls.Add(Me.txtYmin)
        Me.tabWindow.Controls.Add(Me.Label37)
        Me.tabWindow.Controls.Add(Me.txtUMax)
        Me.tabWindow.Controls.Add(Me.Label34)
        Me.tabWindow.Controls.Add(Me.txtUMin)
        Me.tabWindow.Controls.Add(Me.Label35)
        Me.tabWindow.Controls.Add(Me.txtTMax)
        Me.tabWindow.Controls.Add(Me.Label29)
        Me.tabWindow.Controls.Add(Me.txtTMin)
        Me.tabWindow.Controls.Add(Me.Label30)
        Me.tabWindow.Location = New System.Drawing.Point(4, 24)
        Me.tabWindow.Name = "tabWindow"
        Me.tabWindow.Size = New System.Drawing.Size(336, 336)
        Me.tabWindow.TabIndex = 5
        Me.tabWindow.Text = "Window"
        '
        'btnTransfer1
        '
        Me.btnTransfer1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnTransfer1.Location = New System.Drawing.Point(211, 288)
        Me.btnTransfer1.Name = "btnTransfer1"
        Me.btnTransfer1.TabIndex = 131
        Me.btnTransfer1.Text = "&Transfer"
        Me.ToolTip1.SetToolTip(Me.btnTransfer1, "Transfers the values of t min and t max to t0 and t1")
        '
        'btnAcceptWindow
        '
        Me.btnAcceptWindow.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnAcceptWindow.Location = New System.Drawing.Point(51, 288)
        Me.btnAcceptWindow.Name = "btnAcceptWindow"
        Me.btnAcceptWindow.TabIndex = 128
        Me.btnAcceptWindow.Text = "&Accept"
        Me.ToolTip1.SetToolTip(Me.btnAcceptWindow, "Accepts the window sizes")
        '
        'txtXMax
        '
        Me.txtXMax.Location = New System.Drawing.Point(224, 135)
        Me.txtXMax.Name = "txtXMax"
        Me.txtXMax.Size = New System.Drawing.Size(89, 21)
        Me.txtXMax.TabIndex = 8
        Me.txtXMax.Text = ""
        Me.txtXMax.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label46
        '
        Me.Label46.Location = New System.Drawing.Point(176, 135)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(48, 21)
        Me.Label46.TabIndex = 127
        Me.Label46.Text = "x max = "
        Me.Label46.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtXMin
        '
        Me.txtXMin.Location = New System.Drawing.Point(64, 135)
        Me.txtXMin.Name = "txtXMin"
        Me.txtXMin.Size = New System.Drawing.Size(89, 21)
        Me.txtXMin.TabIndex = 7
        Me.txtXMin.Text = ""
        Me.txtXMin.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label47
        '
        Me.Label47.Location = New System.Drawing.Point(8, 135)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(48, 21)
        Me.Label47.TabIndex = 126
        Me.Label47.Tag = ""
        Me.Label47.Text = "x min = "
        Me.Label47.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtWMax
        '
        Me.txtWMax.Location = New System.Drawing.Point(224, 98)
        Me.txtWMax.Name = "txtWMax"
        Me.txtWMax.Size = New System.Drawing.Size(89, 21)
        Me.txtWMax.TabIndex = 6
        Me.txtWMax.Text = ""
        Me.txtWMax.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label44
        '
        Me.Label44.Location = New System.Drawing.Point(168, 98)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(56, 21)
        Me.Label44.TabIndex = 123
        Me.Label44.Text = "w max = "
        Me.Label44.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtWMin
        '
        Me.txtWMin.Location = New System.Drawing.Point(64, 98)
        Me.txtWMin.Name = "txtWMin"
        Me.txtWMin.Size = New System.Drawing.Size(89, 21)
        Me.txtWMin.TabIndex = 5
        Me.txtWMin.Text = ""
        Me.txtWMin.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label45
        '
        Me.Label45.Location = New System.Drawing.Point(8, 98)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(48, 21)
        Me.Label45.TabIndex = 122
        Me.Label45.Tag = ""
        Me.Label45.Text = "w min = "
        Me.Label45.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtVMax
        '
        Me.txtVMax.Location = New System.Drawing.Point(224, 61)
        Me.txtVMax.Name = "txtVMax"
        Me.txtVMax.Size = New System.Drawing.Size(89, 21)
        Me.txtVMax.TabIndex = 4
        Me.txtVMax.Text = ""
        Me.txtVMax.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label42
        '
        Me.Label42.Location = New System.Drawing.Point(176, 61)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(48, 21)
        Me.Label42.TabIndex = 119
        Me.Label42.Text = "v max = "
        Me.Label42.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtVMin
        '
        Me.txtVMin.Location = New System.Drawing.Point(64, 61)
        Me.txtVMin.Name = "txtVMin"
        Me.txtVMin.Size = New System.Drawing.Size(89, 21)
        Me.txtVMin.TabIndex = 3
        Me.txtVMin.Text = ""
        Me.txtVMin.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label43
        '
        Me.Label43.Location = New System.Drawing.Point(8, 61)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(48, 21)
        Me.Label43.TabIndex = 118
        Me.Label43.Tag = ""
        Me.Label43.Text = "v min = "
        Me.Label43.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtZMax
        '
        Me.txtZMax.Location = New System.Drawing.Point(224, 208)
        Me.txtZMax.Name = "txtZMax"
        Me.txtZMax.Size = New System.Drawing.Size(89, 21)
        Me.txtZMax.TabIndex = 12
        Me.txtZMax.Text = ""
        Me.txtZMax.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label40
        '
        Me.Label40.Location = New System.Drawing.Point(176, 209)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(48, 21)
        Me.Label40.TabIndex = 115
        Me.Label40.Text = "z max = "
        Me.Label40.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtZMin
        '
        Me.txtZMin.Location = New System.Drawing.Point(64, 208)
        Me.txtZMin.Name = "txtZMin"
        Me.txtZMin.Size = New System.Drawing.Size(89, 21)
        Me.txtZMin.TabIndex = 11
        Me.txtZMin.Text = ""
        Me.txtZMin.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label41
        '
        Me.Label41.Location = New System.Drawing.Point(8, 209)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(48, 21)
        Me.Label41.TabIndex = 114
        Me.Label41.Tag = ""
        Me.Label41.Text = "z min = "
        Me.Label41.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtYMax
        '
        Me.txtYMax.Location = New System.Drawing.Point(224, 168)
        Me.txtYMax.Name = "txtYMax"
        Me.txtYMax.Size = New System.Drawing.Size(89, 21)
        Me.txtYMax.TabIndex = 10
        Me.txtYMax.Text = ""
        Me.txtYMax.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label36
        '
        Me.Label36.Location = New System.Drawing.Point(176, 172)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(48, 21)
        Me.Label36.TabIndex = 111
        Me.Label36.Text = "y max = "
        Me.Label36.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtYmin
        '
        Me.txtYmin.Location = New System.Drawing.Point(64, 168)
        Me.txtYmin.Name = "txtYmin"
        Me.txtYmin.Size = New System.Drawing.Size(89, 21)
        Me.txtYmin.TabIndex = 9
        Me.txtYmin.Text = ""
        Me.txtYmin.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label37
        '
        Me.Label37.Location = New System.Drawing.Point(8, 172)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(48, 21)
        Me.Label37.TabIndex = 110
        Me.Label37.Tag = ""
        Me.Label37.Text = "y min = "
        Me.Label37.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtUMax
        '
        Me.txtUMax.Location = New System.Drawing.Point(224, 24)
        Me.txtUMax.Name = "txtUMax"
        Me.txtUMax.Size = New System.Drawing.Size(89, 21)
        Me.txtUMax.TabIndex = 2
        Me.txtUMax.Text = ""
        Me.txtUMax.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label34
        '
        Me.Label34.Location = New System.Drawing.Point(160, 24)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(64, 21)
        Me.Label34.TabIndex = 107
        Me.Label34.Text = "u max = "
        Me.Label34.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtUMin
        '
        Me.txtUMin.Location = New System.Drawing.Point(64, 24)
        Me.txtUMin.Name = "txtUMin"
        Me.txtUMin.Size = New System.Drawing.Size(89, 21)
        Me.txtUMin.TabIndex = 1
        Me.txtUMin.Text = ""
        Me.txtUMin.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label35
        '
        Me.Label35.Location = New System.Drawing.Point(8, 24)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(48, 21)
        Me.Label35.TabIndex = 106
        Me.Label35.Tag = ""
        Me.Label35.Text = "u min = "
        Me.Label35.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtTMax
        '
        Me.txtTMax.Location = New System.Drawing.Point(224, 240)
        Me.txtTMax.Name = "txtTMax"
        Me.txtTMax.Size = New System.Drawing.Size(89, 21)
        Me.txtTMax.TabIndex = 14
        Me.txtTMax.Text = ""
        Me.txtTMax.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label29
        '
        Me.Label29.Location = New System.Drawing.Point(176, 242)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(48, 21)
        Me.Label29.TabIndex = 103
        Me.Label29.Text = "t max = "
        Me.Label29.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtTMin
        '
        Me.txtTMin.Location = New System.Drawing.Point(64, 240)
        Me.txtTMin.Name = "txtTMin"
        Me.txtTMin.Size = New System.Drawing.Size(89, 21)
        Me.txtTMin.TabIndex = 13
        Me.txtTMin.Text = ""
        Me.txtTMin.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label30
        '
        Me.Label30.Location = New System.Drawing.Point(8, 242)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(48, 21)
        Me.Label30.TabIndex = 102
        Me.Label30.Text = "t min  = "
        Me.Label30.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tabAuton
        '
        Me.tabAuton.Controls.Add(Me.btnRefresh1)
        Me.tabAuton.Controls.Add(Me.GroupBox5)
        Me.tabAuton.Controls.Add(Me.GroupBox4)
        Me.tabAuton.Location = New System.Drawing.Point(4, 24)
        Me.tabAuton.Name = "tabAuton"
        Me.tabAuton.Size = New System.Drawing.Size(336, 336)
        Me.tabAuton.TabIndex = 6
        Me.tabAuton.Text = "Auton"
        '
        'btnRefresh1
        '
        Me.btnRefresh1.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnRefresh1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnRefresh1.Location = New System.Drawing.Point(124, 296)
        Me.btnRefresh1.Name = "btnRefresh1"
        Me.btnRefresh1.Size = New System.Drawing.Size(88, 23)
        Me.btnRefresh1.TabIndex = 0
        Me.btnRefresh1.Text = "R&efresh"
        Me.ToolTip1.SetToolTip(Me.btnRefresh1, "Refreshes the plot window")
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.cboPlotForwardAndBackward)
        Me.GroupBox5.Controls.Add(Me.cboShowInit)
        Me.GroupBox5.Controls.Add(Me.btnMultipleSolutionsH)
        Me.GroupBox5.Controls.Add(Me.btnMultipleSolutions)
        Me.GroupBox5.Controls.Add(Me.lblNumberVertical)
        Me.GroupBox5.Controls.Add(Me.cboSolutionsV)
        Me.GroupBox5.Controls.Add(Me.lblNumberHorizontal)
        Me.GroupBox5.Controls.Add(Me.cboSolutionsH)
        Me.GroupBox5.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox5.Location = New System.Drawing.Point(8, 144)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(320, 136)
        Me.GroupBox5.TabIndex = 1
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = " Family of Solutions "
        '
        'cboPlotForwardAndBackward
        '
        Me.cboPlotForwardAndBackward.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cboPlotForwardAndBackward.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cboPlotForwardAndBackward.Location = New System.Drawing.Point(24, 96)
        Me.cboPlotForwardAndBackward.Name = "cboPlotForwardAndBackward"
        Me.cboPlotForwardAndBackward.Size = New System.Drawing.Size(184, 24)
        Me.cboPlotForwardAndBackward.TabIndex = 104
        Me.cboPlotForwardAndBackward.Text = "Plot Forwards and Backwards"
        Me.cboPlotForwardAndBackward.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.cboPlotForwardAndBackward, "If checked the solution is plotted in both directions")
        '
        'cboShowInit
        '
        Me.cboShowInit.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cboShowInit.Checked = True
        Me.cboShowInit.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cboShowInit.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cboShowInit.Location = New System.Drawing.Point(232, 96)
        Me.cboShowInit.Name = "cboShowInit"
        Me.cboShowInit.Size = New System.Drawing.Size(72, 24)
        Me.cboShowInit.TabIndex = 103
        Me.cboShowInit.Text = "Show init"
        Me.cboShowInit.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.cboShowInit, "If checked the initial points are shown")
        '
        'btnMultipleSolutionsH
        '
        Me.btnMultipleSolutionsH.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnMultipleSolutionsH.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnMultipleSolutionsH.Location = New System.Drawing.Point(13, 32)
        Me.btnMultipleSolutionsH.Name = "btnMultipleSolutionsH"
        Me.btnMultipleSolutionsH.Size = New System.Drawing.Size(221, 23)
        Me.btnMultipleSolutionsH.TabIndex = 0
        Me.btnMultipleSolutionsH.Text = "&Different horizontal"
        Me.ToolTip1.SetToolTip(Me.btnMultipleSolutionsH, "Plots multiple solutions with different horizontal initial values")
        '
        'btnMultipleSolutions
        '
        Me.btnMultipleSolutions.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnMultipleSolutions.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnMultipleSolutions.Location = New System.Drawing.Point(13, 64)
        Me.btnMultipleSolutions.Name = "btnMultipleSolutions"
        Me.btnMultipleSolutions.Size = New System.Drawing.Size(221, 23)
        Me.btnMultipleSolutions.TabIndex = 1
        Me.btnMultipleSolutions.Text = "D&ifferent vertical"
        Me.ToolTip1.SetToolTip(Me.btnMultipleSolutions, "Plots multiple solutions with different vertical initial values")
        '
        'lblNumberVertical
        '
        Me.lblNumberVertical.Location = New System.Drawing.Point(226, 64)
        Me.lblNumberVertical.Name = "lblNumberVertical"
        Me.lblNumberVertical.Size = New System.Drawing.Size(32, 23)
        Me.lblNumberVertical.TabIndex = 100
        Me.lblNumberVertical.Text = "# v"
        Me.lblNumberVertical.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cboSolutionsV
        '
        Me.cboSolutionsV.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboSolutionsV.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSolutionsV.Items.AddRange(New Object() {"5", "6", "7", "8", "9", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20", "21", "22", "23", "24", "25", "26", "27", "28", "29", "30", "31", "32", "33", "34", "35", "36", "37", "38", "39", "40"})
        Me.cboSolutionsV.Location = New System.Drawing.Point(266, 65)
        Me.cboSolutionsV.Name = "cboSolutionsV"
        Me.cboSolutionsV.Size = New System.Drawing.Size(40, 23)
        Me.cboSolutionsV.TabIndex = 1
        '
        'lblNumberHorizontal
        '
        Me.lblNumberHorizontal.Location = New System.Drawing.Point(226, 32)
        Me.lblNumberHorizontal.Name = "lblNumberHorizontal"
        Me.lblNumberHorizontal.Size = New System.Drawing.Size(32, 23)
        Me.lblNumberHorizontal.TabIndex = 98
        Me.lblNumberHorizontal.Text = "# h"
        Me.lblNumberHorizontal.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cboSolutionsH
        '
        Me.cboSolutionsH.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboSolutionsH.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSolutionsH.Items.AddRange(New Object() {"5", "6", "7", "8", "9", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20", "21", "22", "23", "24", "25", "26", "27", "28", "29", "30", "31", "32", "33", "34", "35", "36", "37", "38", "39", "40"})
        Me.cboSolutionsH.Location = New System.Drawing.Point(266, 32)
        Me.cboSolutionsH.Name = "cboSolutionsH"
        Me.cboSolutionsH.Size = New System.Drawing.Size(40, 23)
        Me.cboSolutionsH.TabIndex = 0
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.btnVectorField)
        Me.GroupBox4.Controls.Add(Me.cboVector)
        Me.GroupBox4.Controls.Add(Me.cboSameLength)
        Me.GroupBox4.Controls.Add(Me.btnDirectionField)
        Me.GroupBox4.Controls.Add(Me.Label57)
        Me.GroupBox4.Controls.Add(Me.cboDirectionFieldY)
        Me.GroupBox4.Controls.Add(Me.Label56)
        Me.GroupBox4.Controls.Add(Me.cboDirectionFieldX)
        Me.GroupBox4.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox4.Location = New System.Drawing.Point(8, 8)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(320, 128)
        Me.GroupBox4.TabIndex = 0
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = " Slope Field "
        '
        'btnVectorField
        '
        Me.btnVectorField.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnVectorField.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnVectorField.Location = New System.Drawing.Point(200, 64)
        Me.btnVectorField.Name = "btnVectorField"
        Me.btnVectorField.Size = New System.Drawing.Size(88, 23)
        Me.btnVectorField.TabIndex = 104
        Me.btnVectorField.Text = "&Vector Field"
        Me.ToolTip1.SetToolTip(Me.btnVectorField, "Plots a vector field")
        '
        'cboVector
        '
        Me.cboVector.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cboVector.Checked = True
        Me.cboVector.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cboVector.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cboVector.Location = New System.Drawing.Point(216, 96)
        Me.cboVector.Name = "cboVector"
        Me.cboVector.Size = New System.Drawing.Size(64, 24)
        Me.cboVector.TabIndex = 103
        Me.cboVector.Text = "Vector"
        Me.cboVector.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.cboVector, "If checked a direction field is plotted instead of a slope field")
        Me.cboVector.Visible = False
        '
        'cboSameLength
        '
        Me.cboSameLength.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cboSameLength.Checked = True
        Me.cboSameLength.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cboSameLength.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cboSameLength.Location = New System.Drawing.Point(56, 96)
        Me.cboSameLength.Name = "cboSameLength"
        Me.cboSameLength.TabIndex = 102
        Me.cboSameLength.Text = "Same Length"
        Me.ToolTip1.SetToolTip(Me.cboSameLength, "If checked the slopes are the same length")
        '
        'btnDirectionField
        '
        Me.btnDirectionField.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnDirectionField.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnDirectionField.Location = New System.Drawing.Point(200, 32)
        Me.btnDirectionField.Name = "btnDirectionField"
        Me.btnDirectionField.Size = New System.Drawing.Size(88, 23)
        Me.btnDirectionField.TabIndex = 0
        Me.btnDirectionField.Text = "&Slope Field"
        Me.ToolTip1.SetToolTip(Me.btnDirectionField, "Plots a slope field")
        '
        'Label57
        '
        Me.Label57.Location = New System.Drawing.Point(24, 64)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(96, 23)
        Me.Label57.TabIndex = 100
        Me.Label57.Text = "# vertical slopes"
        Me.Label57.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cboDirectionFieldY
        '
        Me.cboDirectionFieldY.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboDirectionFieldY.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDirectionFieldY.Items.AddRange(New Object() {"5", "6", "7", "8", "9", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20", "21", "22", "23", "24", "25", "26", "27", "28", "29", "30", "31", "32", "33", "34", "35", "36", "37", "38", "39", "40"})
        Me.cboDirectionFieldY.Location = New System.Drawing.Point(128, 64)
        Me.cboDirectionFieldY.Name = "cboDirectionFieldY"
        Me.cboDirectionFieldY.Size = New System.Drawing.Size(40, 23)
        Me.cboDirectionFieldY.TabIndex = 2
        '
        'Label56
        '
        Me.Label56.Location = New System.Drawing.Point(8, 32)
        Me.Label56.Name = "Label56"
        Me.Label56.Size = New System.Drawing.Size(112, 23)
        Me.Label56.TabIndex = 98
        Me.Label56.Text = "# horizontal slopes"
        Me.Label56.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cboDirectionFieldX
        '
        Me.cboDirectionFieldX.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboDirectionFieldX.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDirectionFieldX.Items.AddRange(New Object() {"5", "6", "7", "8", "9", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20", "21", "22", "23", "24", "25", "26", "27", "28", "29", "30", "31", "32", "33", "34", "35", "36", "37", "38", "39", "40"})
        Me.cboDirectionFieldX.Location = New System.Drawing.Point(128, 32)
        Me.cboDirectionFieldX.Name = "cboDirectionFieldX"
        Me.cboDirectionFieldX.Size = New System.Drawing.Size(40, 23)
        Me.cboDirectionFieldX.TabIndex = 1
        '
        'SmoothProgressBar1
        '
        Me.SmoothProgressBar1.BackColor1 = System.Drawing.Color.White
        Me.SmoothProgressBar1.BackColor2 = System.Drawing.Color.White
        Me.SmoothProgressBar1.BackColorStyle = SPB.SmoothProgressBar.ColorStyle.Solid
        Me.SmoothProgressBar1.BarColor1 = System.Drawing.Color.RoyalBlue
        Me.SmoothProgressBar1.Location = New System.Drawing.Point(8, 424)
        Me.SmoothProgressBar1.Name = "SmoothProgressBar1"
        Me.SmoothProgressBar1.Size = New System.Drawing.Size(232, 23)
        Me.SmoothProgressBar1.TabIndex = 106
        Me.SmoothProgressBar1.Visible = False
        '
        'btnAbort
        '
        Me.btnAbort.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnAbort.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnAbort.Location = New System.Drawing.Point(248, 424)
        Me.btnAbort.Name = "btnAbort"
        Me.btnAbort.Size = New System.Drawing.Size(48, 23)
        Me.btnAbort.TabIndex = 105
        Me.btnAbort.Text = "&Abort"
        Me.ToolTip1.SetToolTip(Me.btnAbort, "Aborts the calculation")
        Me.btnAbort.Visible = False
        '
        'btnShowODEs
        '
        Me.btnShowODEs.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnShowODEs.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnShowODEs.Location = New System.Drawing.Point(160, 56)
        Me.btnShowODEs.Name = "btnShowODEs"
        Me.btnShowODEs.Size = New System.Drawing.Size(88, 23)
        Me.btnShowODEs.TabIndex = 4
        Me.btnShowODEs.Text = "&Show ODEs"
        Me.ToolTip1.SetToolTip(Me.btnShowODEs, "Shows the current ODEs and variables")
        '
        'btnBackwards
        '
        Me.btnBackwards.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnBackwards.Enabled = False
        Me.btnBackwards.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnBackwards.Location = New System.Drawing.Point(204, 24)
        Me.btnBackwards.Name = "btnBackwards"
        Me.btnBackwards.Size = New System.Drawing.Size(88, 23)
        Me.btnBackwards.TabIndex = 2
        Me.btnBackwards.Text = "&Backwards"
        Me.ToolTip1.SetToolTip(Me.btnBackwards, "Reverses the time direction")
        '
        'btnRefresh
        '
        Me.btnRefresh.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnRefresh.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnRefresh.Location = New System.Drawing.Point(300, 24)
        Me.btnRefresh.Name = "btnRefresh"
        Me.btnRefresh.Size = New System.Drawing.Size(88, 23)
        Me.btnRefresh.TabIndex = 3
        Me.btnRefresh.Text = "R&efresh"
        Me.ToolTip1.SetToolTip(Me.btnRefresh, "Refreshes the plot window")
        '
        'btnT1toT0
        '
        Me.btnT1toT0.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnT1toT0.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnT1toT0.Location = New System.Drawing.Point(108, 24)
        Me.btnT1toT0.Name = "btnT1toT0"
        Me.btnT1toT0.Size = New System.Drawing.Size(88, 23)
        Me.btnT1toT0.TabIndex = 1
        Me.btnT1toT0.Text = "Co&ntinue Plot"
        Me.ToolTip1.SetToolTip(Me.btnT1toT0, "Continues the plot from the last point")
        '
        'btnPlot
        '
        Me.btnPlot.BackColor = System.Drawing.SystemColors.Control
        Me.btnPlot.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnPlot.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnPlot.Location = New System.Drawing.Point(12, 24)
        Me.btnPlot.Name = "btnPlot"
        Me.btnPlot.Size = New System.Drawing.Size(88, 23)
        Me.btnPlot.TabIndex = 0
        Me.btnPlot.Text = "&Plot"
        Me.ToolTip1.SetToolTip(Me.btnPlot, "Plots a solution curve using the specified method")
        '
        'btnPrint
        '
        Me.btnPrint.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnPrint.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnPrint.Location = New System.Drawing.Point(136, 20)
        Me.btnPrint.Name = "btnPrint"
        Me.btnPrint.Size = New System.Drawing.Size(88, 23)
        Me.btnPrint.TabIndex = 1
        Me.btnPrint.Text = "Prin&t"
        Me.ToolTip1.SetToolTip(Me.btnPrint, "Prints the screen")
        '
        'pnlTabs
        '
        Me.pnlTabs.Controls.Add(Me.TabControl1)
        Me.pnlTabs.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.pnlTabs.Location = New System.Drawing.Point(0, 40)
        Me.pnlTabs.Name = "pnlTabs"
        Me.pnlTabs.Size = New System.Drawing.Size(360, 376)
        Me.pnlTabs.TabIndex = 2
        '
        'Label48
        '
        Me.Label48.Location = New System.Drawing.Point(434, 16)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(24, 23)
        Me.Label48.TabIndex = 3
        Me.Label48.Text = "vs"
        '
        'btnClose
        '
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnClose.Location = New System.Drawing.Point(14, 20)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(88, 23)
        Me.btnClose.TabIndex = 0
        Me.btnClose.Text = "&Cancel"
        Me.ToolTip1.SetToolTip(Me.btnClose, "Closes the plot window")
        '
        'lblYMaxGraph1
        '
        Me.lblYMaxGraph1.BackColor = System.Drawing.SystemColors.Control
        Me.lblYMaxGraph1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblYMaxGraph1.Location = New System.Drawing.Point(312, 28)
        Me.lblYMaxGraph1.Name = "lblYMaxGraph1"
        Me.lblYMaxGraph1.Size = New System.Drawing.Size(78, 12)
        Me.lblYMaxGraph1.TabIndex = 10
        Me.lblYMaxGraph1.TextAlign = System.Drawing.ContentAlignment.BottomRight
        Me.lblYMaxGraph1.Visible = False
        '
        'lblYMinGraph1
        '
        Me.lblYMinGraph1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblYMinGraph1.BackColor = System.Drawing.SystemColors.Control
        Me.lblYMinGraph1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblYMinGraph1.Location = New System.Drawing.Point(304, 424)
        Me.lblYMinGraph1.Name = "lblYMinGraph1"
        Me.lblYMinGraph1.Size = New System.Drawing.Size(78, 12)
        Me.lblYMinGraph1.TabIndex = 11
        Me.lblYMinGraph1.TextAlign = System.Drawing.ContentAlignment.BottomRight
        Me.lblYMinGraph1.Visible = False
        '
        'lblXMinGraph1
        '
        Me.lblXMinGraph1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblXMinGraph1.BackColor = System.Drawing.SystemColors.Control
        Me.lblXMinGraph1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblXMinGraph1.Location = New System.Drawing.Point(384, 440)
        Me.lblXMinGraph1.Name = "lblXMinGraph1"
        Me.lblXMinGraph1.Size = New System.Drawing.Size(78, 12)
        Me.lblXMinGraph1.TabIndex = 0
        Me.lblXMinGraph1.Visible = False
        '
        'lblXMaxGraph1
        '
        Me.lblXMaxGraph1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblXMaxGraph1.BackColor = System.Drawing.SystemColors.Control
        Me.lblXMaxGraph1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblXMaxGraph1.Location = New System.Drawing.Point(704, 440)
        Me.lblXMaxGraph1.Name = "lblXMaxGraph1"
        Me.lblXMaxGraph1.Size = New System.Drawing.Size(78, 12)
        Me.lblXMaxGraph1.TabIndex = 13
        Me.lblXMaxGraph1.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblXMaxGraph1.Visible = False
        '
        'btnHelp
        '
        Me.btnHelp.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnHelp.Location = New System.Drawing.Point(258, 20)
        Me.btnHelp.Name = "btnHelp"
        Me.btnHelp.Size = New System.Drawing.Size(88, 23)
        Me.btnHelp.TabIndex = 2
        Me.btnHelp.Text = "&Help"
        Me.ToolTip1.SetToolTip(Me.btnHelp, "Help")
        '
        'ContextMenu1
        '
        Me.ContextMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuCommands, Me.MenuItem2, Me.mnuDirectionField, Me.mnuVectorField, Me.mnuMultipleSolutionsH, Me.mnuMultipleSolutions, Me.MenuItem7, Me.mnuNewInitialPoint, Me.mnuSelectAndPlot, Me.mnuSelectAndPlotBothWays, Me.mnuCenterScreen, Me.mnuSlope, Me.MenuItem4, Me.mnuPrint, Me.mnuSaveEnvironment, Me.MenuItem3, Me.mnuGoToCommandTab, Me.mnuGoToParametersTab, Me.mnuGoToSystemTab, Me.mnuGoToWindowTab, Me.mnuGoToAutonomousTab})
        '
        'mnuCommands
        '
        Me.mnuCommands.Index = 0
        Me.mnuCommands.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuPlotEuler, Me.mnuPlotHeun, Me.mnuPlotRK4, Me.mnuPlotFt, Me.MenuItem6, Me.mnuContinuePlot, Me.mnuPlotInitial, Me.mnuBackwards, Me.mnuReinitialize, Me.MenuItem1, Me.mnuZoomIn, Me.mnuZoomOut, Me.mnuUndo, Me.MenuItem11, Me.mnuRefresh, Me.mnuShowCoordinates, Me.mnuShowODEs})
        Me.mnuCommands.Text = "Commands"
        '
        'mnuPlotEuler
        '
        Me.mnuPlotEuler.Index = 0
        Me.mnuPlotEuler.Text = "Plot &Euler"
        '
        'mnuPlotHeun
        '
        Me.mnuPlotHeun.Index = 1
        Me.mnuPlotHeun.Text = "Plot &Heun"
        '
        'mnuPlotRK4
        '
        Me.mnuPlotRK4.Index = 2
        Me.mnuPlotRK4.Text = "Plot &RK4"
        '
        'mnuPlotFt
        '
        Me.mnuPlotFt.Index = 3
        Me.mnuPlotFt.Text = "Plot &f(t)"
        '
        'MenuItem6
        '
        Me.MenuItem6.Index = 4
        Me.MenuItem6.Text = "-"
        '
        'mnuContinuePlot
        '
        Me.mnuContinuePlot.Checked = True
        Me.mnuContinuePlot.Index = 5
        Me.mnuContinuePlot.Text = "&Continue Plot"
        '
        'mnuPlotInitial
        '
        Me.mnuPlotInitial.Index = 6
        Me.mnuPlotInitial.Text = "Plot &Initial"
        '
        'mnuBackwards
        '
        Me.mnuBackwards.Enabled = False
        Me.mnuBackwards.Index = 7
        Me.mnuBackwards.Text = "&Backwards"
        '
        'mnuReinitialize
        '
        Me.mnuReinitialize.Checked = True
        Me.mnuReinitialize.Index = 8
        Me.mnuReinitialize.Text = "Reinitiali&ze"
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 9
        Me.MenuItem1.Text = "-"
        '
        'mnuZoomIn
        '
        Me.mnuZoomIn.Index = 10
        Me.mnuZoomIn.Text = "Zoom &In"
        '
        'mnuZoomOut
        '
        Me.mnuZoomOut.Index = 11
        Me.mnuZoomOut.Text = "Zoom &Out"
        '
        'mnuUndo
        '
        Me.mnuUndo.Index = 12
        Me.mnuUndo.Text = "&Undo"
        '
        'MenuItem11
        '
        Me.MenuItem11.Index = 13
        Me.MenuItem11.Text = "-"
        '
        'mnuRefresh
        '
        Me.mnuRefresh.Index = 14
        Me.mnuRefresh.Text = "&Refresh"
        '
        'mnuShowCoordinates
        '
        Me.mnuShowCoordinates.Checked = True
        Me.mnuShowCoordinates.Index = 15
        Me.mnuShowCoordinates.Text = "&Show Coordinates"
        '
        'mnuShowODEs
        '
        Me.mnuShowODEs.Index = 16
        Me.mnuShowODEs.Text = "&Show ODEs"
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = 1
        Me.MenuItem2.Text = "-"
        '
        'mnuDirectionField
        '
        Me.mnuDirectionField.Index = 2
        Me.mnuDirectionField.Text = "&Slope Field"
        '
        'mnuVectorField
        '
        Me.mnuVectorField.Index = 3
        Me.mnuVectorField.Text = "&Vector Field"
        '
        'mnuMultipleSolutionsH
        '
        Me.mnuMultipleSolutionsH.Index = 4
        Me.mnuMultipleSolutionsH.Text = "F&amily of Solutions, different horizontal"
        '
        'mnuMultipleSolutions
        '
        Me.mnuMultipleSolutions.Index = 5
        Me.mnuMultipleSolutions.Text = "&Family of Solutions, different vertical"
        '
        'MenuItem7
        '
        Me.MenuItem7.Index = 6
        Me.MenuItem7.Text = "-"
        '
        'mnuNewInitialPoint
        '
        Me.mnuNewInitialPoint.Index = 7
        Me.mnuNewInitialPoint.Text = "&New Initial Point"
        '
        'mnuSelectAndPlot
        '
        Me.mnuSelectAndPlot.Checked = True
        Me.mnuSelectAndPlot.Index = 8
        Me.mnuSelectAndPlot.Text = "&Select and Plot"
        '
        'mnuSelectAndPlotBothWays
        '
        Me.mnuSelectAndPlotBothWays.Checked = True
        Me.mnuSelectAndPlotBothWays.Index = 9
        Me.mnuSelectAndPlotBothWays.Text = "Select and Plot &Both Ways"
        '
        'mnuCenterScreen
        '
        Me.mnuCenterScreen.Index = 10
        Me.mnuCenterScreen.Text = "&Make Center of Screen"
        '
        'mnuSlope
        '
        Me.mnuSlope.Index = 11
        Me.mnuSlope.Text = "S&lope"
        '
        'MenuItem4
        '
        Me.MenuItem4.Index = 12
        Me.MenuItem4.Text = "-"
        '
        'mnuPrint
        '
        Me.mnuPrint.Checked = True
        Me.mnuPrint.Index = 13
        Me.mnuPrint.Text = "&Print"
        '
        'mnuSaveEnvironment
        '
        Me.mnuSaveEnvironment.Checked = True
        Me.mnuSaveEnvironment.Index = 14
        Me.mnuSaveEnvironment.Text = "&Save Environment"
        '
        'MenuItem3
        '
        Me.MenuItem3.Index = 15
        Me.MenuItem3.Text = "-"
        '
        'mnuGoToCommandTab
        '
        Me.mnuGoToCommandTab.Index = 16
        Me.mnuGoToCommandTab.Text = "Go To &Command Tab"
        '
        'mnuGoToParametersTab
        '
        Me.mnuGoToParametersTab.Index = 17
        Me.mnuGoToParametersTab.Text = "Go To &Parameters Tab"
        '
        'mnuGoToSystemTab
        '
        Me.mnuGoToSystemTab.Index = 18
        Me.mnuGoToSystemTab.Text = "Go To &System Tab"
        '
        'mnuGoToWindowTab
        '
        Me.mnuGoToWindowTab.Index = 19
        Me.mnuGoToWindowTab.Text = "Go To &Window Tab"
        '
        'mnuGoToAutonomousTab
        '
        Me.mnuGoToAutonomousTab.Index = 20
        Me.mnuGoToAutonomousTab.Text = "Go To &Autonomous Tab"
        '
        'grpOtherCommands1
        '
        Me.grpOtherCommands1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.grpOtherCommands1.Controls.Add(Me.btnRestore)
        Me.grpOtherCommands1.Controls.Add(Me.btnHelp)
        Me.grpOtherCommands1.Controls.Add(Me.btnPrint)
        Me.grpOtherCommands1.Controls.Add(Me.btnClose)
        Me.grpOtherCommands1.Controls.Add(Me.btnSaveEnvironment)
        Me.grpOtherCommands1.Controls.Add(Me.btnShowODEs)
        Me.grpOtherCommands1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grpOtherCommands1.Location = New System.Drawing.Point(8, 448)
        Me.grpOtherCommands1.Name = "grpOtherCommands1"
        Me.grpOtherCommands1.Size = New System.Drawing.Size(360, 88)
        Me.grpOtherCommands1.TabIndex = 0
        Me.grpOtherCommands1.TabStop = False
        '
        'btnRestore
        '
        Me.btnRestore.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnRestore.Enabled = False
        Me.btnRestore.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnRestore.Location = New System.Drawing.Point(258, 56)
        Me.btnRestore.Name = "btnRestore"
        Me.btnRestore.Size = New System.Drawing.Size(88, 23)
        Me.btnRestore.TabIndex = 5
        Me.btnRestore.Text = "&Restore"
        Me.ToolTip1.SetToolTip(Me.btnRestore, "Restores the window to its original size")
        '
        'btnSaveEnvironment
        '
        Me.btnSaveEnvironment.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnSaveEnvironment.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSaveEnvironment.Location = New System.Drawing.Point(14, 56)
        Me.btnSaveEnvironment.Name = "btnSaveEnvironment"
        Me.btnSaveEnvironment.Size = New System.Drawing.Size(136, 23)
        Me.btnSaveEnvironment.TabIndex = 3
        Me.btnSaveEnvironment.Text = "Sa&ve  Environment"
        Me.ToolTip1.SetToolTip(Me.btnSaveEnvironment, "Saves the current settings")
        '
        'lblY
        '
        Me.lblY.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblY.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblY.ForeColor = System.Drawing.Color.Red
        Me.lblY.Location = New System.Drawing.Point(360, 232)
        Me.lblY.Name = "lblY"
        Me.lblY.Size = New System.Drawing.Size(24, 23)
        Me.lblY.TabIndex = 104
        Me.lblY.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblY.Visible = False
        '
        'lblX
        '
        Me.lblX.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblX.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblX.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblX.ForeColor = System.Drawing.Color.Red
        Me.lblX.Location = New System.Drawing.Point(576, 448)
        Me.lblX.Name = "lblX"
        Me.lblX.Size = New System.Drawing.Size(24, 23)
        Me.lblX.TabIndex = 105
        Me.lblX.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblX.Visible = False
        '
        'cboDependentVariable1
        '
        Me.cboDependentVariable1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDependentVariable1.Items.AddRange(New Object() {"t", "u", "v", "w", "x", "y", "z"})
        Me.cboDependentVariable1.Location = New System.Drawing.Point(386, 12)
        Me.cboDependentVariable1.Name = "cboDependentVariable1"
        Me.cboDependentVariable1.Size = New System.Drawing.Size(40, 23)
        Me.cboDependentVariable1.TabIndex = 106
        Me.ToolTip1.SetToolTip(Me.cboDependentVariable1, "Variable to plot on vertical axis.")
        '
        'cboIndependentVariable1
        '
        Me.cboIndependentVariable1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboIndependentVariable1.Items.AddRange(New Object() {"t", "u", "v", "w", "x", "y", "z"})
        Me.cboIndependentVariable1.Location = New System.Drawing.Point(458, 12)
        Me.cboIndependentVariable1.Name = "cboIndependentVariable1"
        Me.cboIndependentVariable1.Size = New System.Drawing.Size(40, 23)
        Me.cboIndependentVariable1.TabIndex = 107
        Me.ToolTip1.SetToolTip(Me.cboIndependentVariable1, "Variable to plot on horizontal axis.")
        '
        'cboIndependentVariable2
        '
        Me.cboIndependentVariable2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cboIndependentVariable2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboIndependentVariable2.Items.AddRange(New Object() {"t", "u", "v", "w", "x", "y", "z"})
        Me.cboIndependentVariable2.Location = New System.Drawing.Point(457, 445)
        Me.cboIndependentVariable2.Name = "cboIndependentVariable2"
        Me.cboIndependentVariable2.Size = New System.Drawing.Size(40, 23)
        Me.cboIndependentVariable2.TabIndex = 113
        Me.ToolTip1.SetToolTip(Me.cboIndependentVariable2, "Variable to plot on horizontal axis.")
        '
        'cboDependentVariable2
        '
        Me.cboDependentVariable2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cboDependentVariable2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDependentVariable2.Items.AddRange(New Object() {"t", "u", "v", "w", "x", "y", "z"})
        Me.cboDependentVariable2.Location = New System.Drawing.Point(385, 444)
        Me.cboDependentVariable2.Name = "cboDependentVariable2"
        Me.cboDependentVariable2.Size = New System.Drawing.Size(40, 23)
        Me.cboDependentVariable2.TabIndex = 112
        Me.ToolTip1.SetToolTip(Me.cboDependentVariable2, "Variable to plot on vertical axis.")
        '
        'lblTimeDirection
        '
        Me.lblTimeDirection.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblTimeDirection.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblTimeDirection.Location = New System.Drawing.Point(547, 445)
        Me.lblTimeDirection.Name = "lblTimeDirection"
        Me.lblTimeDirection.Size = New System.Drawing.Size(24, 23)
        Me.lblTimeDirection.TabIndex = 108
        Me.lblTimeDirection.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'lblTime
        '
        Me.lblTime.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblTime.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblTime.Location = New System.Drawing.Point(507, 445)
        Me.lblTime.Name = "lblTime"
        Me.lblTime.Size = New System.Drawing.Size(32, 23)
        Me.lblTime.TabIndex = 109
        Me.lblTime.Text = "Time:"
        Me.lblTime.TextAlign = System.Drawing.ContentAlignment.BottomRight
        '
        'grpOtherCommands2
        '
        Me.grpOtherCommands2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.grpOtherCommands2.Controls.Add(Me.btnPlot)
        Me.grpOtherCommands2.Controls.Add(Me.btnT1toT0)
        Me.grpOtherCommands2.Controls.Add(Me.btnRefresh)
        Me.grpOtherCommands2.Controls.Add(Me.btnBackwards)
        Me.grpOtherCommands2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grpOtherCommands2.Location = New System.Drawing.Point(384, 472)
        Me.grpOtherCommands2.Name = "grpOtherCommands2"
        Me.grpOtherCommands2.Size = New System.Drawing.Size(401, 64)
        Me.grpOtherCommands2.TabIndex = 1
        Me.grpOtherCommands2.TabStop = False
        '
        'lblCoordinates
        '
        Me.lblCoordinates.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCoordinates.Location = New System.Drawing.Point(600, 8)
        Me.lblCoordinates.Name = "lblCoordinates"
        Me.lblCoordinates.Size = New System.Drawing.Size(184, 32)
        Me.lblCoordinates.TabIndex = 100
        Me.lblCoordinates.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'pboPlot1
        '
        Me.pboPlot1.BackColor = System.Drawing.Color.LightYellow
        Me.pboPlot1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pboPlot1.ContextMenu = Me.ContextMenu1
        Me.pboPlot1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pboPlot1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.pboPlot1.Location = New System.Drawing.Point(0, 0)
        Me.pboPlot1.Name = "pboPlot1"
        Me.pboPlot1.Size = New System.Drawing.Size(398, 398)
        Me.pboPlot1.TabIndex = 15
        Me.pboPlot1.TabStop = False
        '
        'pnlMain
        '
        Me.pnlMain.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlMain.Controls.Add(Me.pnlPlot2)
        Me.pnlMain.Controls.Add(Me.pnlPlot1)
        Me.pnlMain.Location = New System.Drawing.Point(384, 40)
        Me.pnlMain.Name = "pnlMain"
        Me.pnlMain.Size = New System.Drawing.Size(400, 400)
        Me.pnlMain.TabIndex = 110
        '
        'pnlPlot2
        '
        Me.pnlPlot2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlPlot2.Controls.Add(Me.pboPlot2)
        Me.pnlPlot2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlPlot2.Location = New System.Drawing.Point(0, 200)
        Me.pnlPlot2.Name = "pnlPlot2"
        Me.pnlPlot2.Size = New System.Drawing.Size(400, 200)
        Me.pnlPlot2.TabIndex = 17
        '
        'pboPlot2
        '
        Me.pboPlot2.BackColor = System.Drawing.Color.LightYellow
        Me.pboPlot2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pboPlot2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pboPlot2.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.pboPlot2.Location = New System.Drawing.Point(0, 0)
        Me.pboPlot2.Name = "pboPlot2"
        Me.pboPlot2.Size = New System.Drawing.Size(398, 198)
        Me.pboPlot2.TabIndex = 16
        Me.pboPlot2.TabStop = False
        '
        'pnlPlot1
        '
        Me.pnlPlot1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlPlot1.Controls.Add(Me.pboPlot1)
        Me.pnlPlot1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlPlot1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.pnlPlot1.Location = New System.Drawing.Point(0, 0)
        Me.pnlPlot1.Name = "pnlPlot1"
        Me.pnlPlot1.Size = New System.Drawing.Size(400, 400)
        Me.pnlPlot1.TabIndex = 16
        '
        'Label59
        '
        Me.Label59.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label59.Location = New System.Drawing.Point(433, 448)
        Me.Label59.Name = "Label59"
        Me.Label59.Size = New System.Drawing.Size(24, 23)
        Me.Label59.TabIndex = 111
        Me.Label59.Text = "vs"
        '
        'lblYMaxGraph2
        '
        Me.lblYMaxGraph2.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.lblYMaxGraph2.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblYMaxGraph2.Location = New System.Drawing.Point(7, 13)
        Me.lblYMaxGraph2.Name = "lblYMaxGraph2"
        Me.lblYMaxGraph2.Size = New System.Drawing.Size(26, 12)
        Me.lblYMaxGraph2.TabIndex = 114
        Me.lblYMaxGraph2.TextAlign = System.Drawing.ContentAlignment.BottomRight
        Me.lblYMaxGraph2.Visible = False
        '
        'lblYMinGraph2
        '
        Me.lblYMinGraph2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblYMinGraph2.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.lblYMinGraph2.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblYMinGraph2.Location = New System.Drawing.Point(44, 16)
        Me.lblYMinGraph2.Name = "lblYMinGraph2"
        Me.lblYMinGraph2.Size = New System.Drawing.Size(25, 12)
        Me.lblYMinGraph2.TabIndex = 115
        Me.lblYMinGraph2.TextAlign = System.Drawing.ContentAlignment.BottomRight
        Me.lblYMinGraph2.Visible = False
        '
        'lblXMinGraph2
        '
        Me.lblXMinGraph2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblXMinGraph2.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.lblXMinGraph2.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblXMinGraph2.Location = New System.Drawing.Point(81, 15)
        Me.lblXMinGraph2.Name = "lblXMinGraph2"
        Me.lblXMinGraph2.Size = New System.Drawing.Size(28, 12)
        Me.lblXMinGraph2.TabIndex = 116
        Me.lblXMinGraph2.Visible = False
        '
        'lblXMaxGraph2
        '
        Me.lblXMaxGraph2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblXMaxGraph2.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.lblXMaxGraph2.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblXMaxGraph2.Location = New System.Drawing.Point(120, 15)
        Me.lblXMaxGraph2.Name = "lblXMaxGraph2"
        Me.lblXMaxGraph2.Size = New System.Drawing.Size(24, 12)
        Me.lblXMaxGraph2.TabIndex = 17
        Me.lblXMaxGraph2.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblXMaxGraph2.Visible = False
        '
        'frmPlot2
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 14)
        Me.ClientSize = New System.Drawing.Size(792, 541)
        Me.Controls.Add(Me.lblXMinGraph2)
        Me.Controls.Add(Me.lblYMinGraph2)
        Me.Controls.Add(Me.lblYMaxGraph2)
        Me.Controls.Add(Me.cboIndependentVariable2)
        Me.Controls.Add(Me.cboDependentVariable2)
        Me.Controls.Add(Me.Label59)
        Me.Controls.Add(Me.pnlMain)
        Me.Controls.Add(Me.grpOtherCommands2)
        Me.Controls.Add(Me.lblTime)
        Me.Controls.Add(Me.lblTimeDirection)
        Me.Controls.Add(Me.cboIndependentVariable1)
        Me.Controls.Add(Me.cboDependentVariable1)
        Me.Controls.Add(Me.lblX)
        Me.Controls.Add(Me.lblY)
        Me.Controls.Add(Me.grpOtherCommands1)
        Me.Controls.Add(Me.lblXMaxGraph1)
        Me.Controls.Add(Me.lblXMinGraph1)
        Me.Controls.Add(Me.lblYMinGraph1)
        Me.Controls.Add(Me.lblYMaxGraph1)
        Me.Controls.Add(Me.Label48)
        Me.Controls.Add(Me.pnlTabs)
        Me.Controls.Add(Me.SmoothProgressBar1)
        Me.Controls.Add(Me.btnAbort)
        Me.Controls.Add(Me.lblCoordinates)
        Me.Controls.Add(Me.lblXMaxGraph2)
        Me.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MinimizeBox = False
        Me.Name = "frmPlot2"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "frmPlot2"
        Me.TabControl1.ResumeLayout(False)
        Me.tabCommands.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.grpMethod.ResumeLayout(False)
        Me.tabParameters.ResumeLayout(False)
        Me.grpParameters.ResumeLayout(False)
        Me.grpIV.ResumeLayout(False)
        Me.tabSystem.ResumeLayout(False)
        Me.tabWindow.ResumeLayout(False)
        Me.tabAuton.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.pnlTabs.ResumeLayout(False)
        Me.grpOtherCommands1.ResumeLayout(False)
        Me.grpOtherCommands2.ResumeLayout(False)
        Me.pnlMain.ResumeLayout(False)
        Me.pnlPlot2.ResumeLayout(False)
        Me.pnlPlot1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class

Option Explicit On 

Imports SPB
Imports System.IO
Imports System.Math
Imports System.Data.OleDb

Partial Public Class frmSystems
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmSystems))
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.btnNew = New System.Windows.Forms.Button
        Me.MainMenu1 = New System.Windows.Forms.MainMenu
        Me.mnuFile = New System.Windows.Forms.MenuItem
        Me.mnuNewSystem = New System.Windows.Forms.MenuItem
        Me.mnuFileLoad = New System.Windows.Forms.MenuItem
        Me.mnuOpenEnvironment = New System.Windows.Forms.MenuItem
        Me.mnuFileSave = New System.Windows.Forms.MenuItem
        Me.mnuEditSystem = New System.Windows.Forms.MenuItem
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.mnuFileExit = New System.Windows.Forms.MenuItem
        Me.mnuOperations = New System.Windows.Forms.MenuItem
        Me.mnuNumerical = New System.Windows.Forms.MenuItem
        Me.MenuItem7 = New System.Windows.Forms.MenuItem
        Me.mnu1 = New System.Windows.Forms.MenuItem
        Me.mnu2 = New System.Windows.Forms.MenuItem
        Me.mnu4 = New System.Windows.Forms.MenuItem
        Me.mnuOptions = New System.Windows.Forms.MenuItem
        Me.mnuHideTooltips = New System.Windows.Forms.MenuItem
        Me.mnuHelpWeb = New System.Windows.Forms.MenuItem
        Me.mnuFontSize = New System.Windows.Forms.MenuItem
        Me.mnuHelp = New System.Windows.Forms.MenuItem
        Me.mnuHelpHelp = New System.Windows.Forms.MenuItem
        Me.mnuWebpage = New System.Windows.Forms.MenuItem
        Me.mnuCredits = New System.Windows.Forms.MenuItem
        Me.mnuHelpAbout = New System.Windows.Forms.MenuItem
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        Me.ToolBar1 = New System.Windows.Forms.ToolBar
        Me.tbrNew = New System.Windows.Forms.ToolBarButton
        Me.tbrOpen = New System.Windows.Forms.ToolBarButton
        Me.tbrOpenEnvironment = New System.Windows.Forms.ToolBarButton
        Me.tbrSave = New System.Windows.Forms.ToolBarButton
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.grpCreate = New System.Windows.Forms.GroupBox
        Me.btnHelp = New System.Windows.Forms.Button
        Me.chkF = New System.Windows.Forms.CheckBox
        Me.chkZ = New System.Windows.Forms.CheckBox
        Me.chkY = New System.Windows.Forms.CheckBox
        Me.chkX = New System.Windows.Forms.CheckBox
        Me.chkW = New System.Windows.Forms.CheckBox
        Me.chkV = New System.Windows.Forms.CheckBox
        Me.chkU = New System.Windows.Forms.CheckBox
        Me.txtFt = New System.Windows.Forms.TextBox
        Me.Label15 = New System.Windows.Forms.Label
        Me.txtT1 = New System.Windows.Forms.TextBox
        Me.Label14 = New System.Windows.Forms.Label
        Me.txtT0 = New System.Windows.Forms.TextBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.btnViewRecognizedFunctions = New System.Windows.Forms.Button
        Me.btnAccept = New System.Windows.Forms.Button
        Me.txtZ = New System.Windows.Forms.TextBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.txtZDot = New System.Windows.Forms.TextBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.txtY = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.txtYDot = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.txtX = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.txtXDot = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.txtW = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.txtWDot = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.txtV = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtVDot = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.txtU = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtUDot = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.btnEdit = New System.Windows.Forms.Button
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
        Me.grpNumericalOperations = New System.Windows.Forms.GroupBox
        Me.btnPlot4 = New System.Windows.Forms.Button
        Me.btnPlot2 = New System.Windows.Forms.Button
        Me.txtS = New System.Windows.Forms.TextBox
        Me.Label28 = New System.Windows.Forms.Label
        Me.btnNumerical = New System.Windows.Forms.Button
        Me.btnPlot1 = New System.Windows.Forms.Button
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.grpCreate.SuspendLayout()
        Me.grpParameters.SuspendLayout()
        Me.grpNumericalOperations.SuspendLayout()
        Me.SuspendLayout()
        '
        'HelpProvider1
        '
        Me.HelpProvider1.HelpNamespace = "systems.chm"
        '
        'btnNew
        '
        Me.btnNew.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnNew.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnNew.Location = New System.Drawing.Point(195, 312)
        Me.btnNew.Name = "btnNew"
        Me.btnNew.Size = New System.Drawing.Size(72, 24)
        Me.btnNew.TabIndex = 18
        Me.btnNew.Text = "&New"
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuFile, Me.mnuOperations, Me.mnuOptions, Me.mnuHelp})
        '
        'mnuFile
        '
        Me.mnuFile.Index = 0
        Me.mnuFile.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuNewSystem, Me.mnuFileLoad, Me.mnuOpenEnvironment, Me.mnuFileSave, Me.mnuEditSystem, Me.MenuItem1, Me.mnuFileExit})
        Me.mnuFile.Text = "&File"
        '
        'mnuNewSystem
        '
        Me.mnuNewSystem.Index = 0
        Me.mnuNewSystem.Shortcut = System.Windows.Forms.Shortcut.CtrlN
        Me.mnuNewSystem.Text = "&New System"
        '
        'mnuFileLoad
        '
        Me.mnuFileLoad.Index = 1
        Me.mnuFileLoad.Shortcut = System.Windows.Forms.Shortcut.CtrlO
        Me.mnuFileLoad.Text = "&Open System"
        '
        'mnuOpenEnvironment
        '
        Me.mnuOpenEnvironment.Index = 2
        Me.mnuOpenEnvironment.Shortcut = System.Windows.Forms.Shortcut.CtrlP
        Me.mnuOpenEnvironment.Text = "O&pen Environment"
        '
        'mnuFileSave
        '
        Me.mnuFileSave.Index = 3
        Me.mnuFileSave.Shortcut = System.Windows.Forms.Shortcut.CtrlS
        Me.mnuFileSave.Text = "&Save System"
        '
        'mnuEditSystem
        '
        Me.mnuEditSystem.Index = 4
        Me.mnuEditSystem.Shortcut = System.Windows.Forms.Shortcut.CtrlE
        Me.mnuEditSystem.Text = "&Edit System"
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 5
        Me.MenuItem1.Text = "-"
        '
        'mnuFileExit
        '
        Me.mnuFileExit.Index = 6
        Me.mnuFileExit.Text = "E&xit"
        '
        'mnuOperations
        '
        Me.mnuOperations.Index = 1
        Me.mnuOperations.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuNumerical, Me.MenuItem7, Me.mnu1, Me.mnu2, Me.mnu4})
        Me.mnuOperations.Text = "&Operations"
        '
        'mnuNumerical
        '
        Me.mnuNumerical.Index = 0
        Me.mnuNumerical.Shortcut = System.Windows.Forms.Shortcut.CtrlU
        Me.mnuNumerical.Text = "N&umerical Methods"
        '
        'MenuItem7
        '
        Me.MenuItem7.Index = 1
        Me.MenuItem7.Text = "-"
        '
        'mnu1
        '
        Me.mnu1.Index = 2
        Me.mnu1.Shortcut = System.Windows.Forms.Shortcut.Ctrl1
        Me.mnu1.Text = "Plot in &1 Window"
        '
        'mnu2
        '
        Me.mnu2.Index = 3
        Me.mnu2.Text = "Plot in &2 Windows"
        '
        'mnu4
        '
        Me.mnu4.Index = 4
        Me.mnu4.Text = "Plot in &4 Windows"
        '
        'mnuOptions
        '
        Me.mnuOptions.Index = 2
        Me.mnuOptions.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuHideTooltips, Me.mnuHelpWeb, Me.mnuFontSize})
        Me.mnuOptions.Text = "O&ptions"
        '
        'mnuHideTooltips
        '
        Me.mnuHideTooltips.Index = 0
        Me.mnuHideTooltips.Text = "&Hide Tooltips"
        '
        'mnuHelpWeb
        '
        Me.mnuHelpWeb.Index = 1
        Me.mnuHelpWeb.Text = "Help from &Web"
        '
        'mnuFontSize
        '
        Me.mnuFontSize.Index = 2
        Me.mnuFontSize.Text = "&Font Size"
        '
        'mnuHelp
        '
        Me.mnuHelp.Index = 3
        Me.mnuHelp.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuHelpHelp, Me.mnuWebpage, Me.mnuCredits, Me.mnuHelpAbout})
        Me.mnuHelp.Text = "&Help"
        '
        'mnuHelpHelp
        '
        Me.mnuHelpHelp.Index = 0
        Me.mnuHelpHelp.Shortcut = System.Windows.Forms.Shortcut.F1
        Me.mnuHelpHelp.Text = "&Help"
        '
        'mnuWebpage
        '
        Me.mnuWebpage.Index = 1
        Me.mnuWebpage.Text = "&Webpage"
        Me.mnuWebpage.Visible = False
        '
        'mnuCredits
        '
        Me.mnuCredits.Index = 2
        Me.mnuCredits.Text = "&Credits"
        '
        'mnuHelpAbout
        '
        Me.mnuHelpAbout.Index = 3
        Me.mnuHelpAbout.Text = "&About"
        '
        'ToolBar1
        '
        Me.ToolBar1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ToolBar1.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.tbrNew, Me.tbrOpen, Me.tbrOpenEnvironment, Me.tbrSave})
        Me.ToolBar1.DropDownArrows = True
        Me.ToolBar1.ImageList = Me.ImageList1
        Me.ToolBar1.Location = New System.Drawing.Point(0, 0)
        Me.ToolBar1.Name = "ToolBar1"
        Me.ToolBar1.ShowToolTips = True
        Me.ToolBar1.Size = New System.Drawing.Size(656, 29)
        Me.ToolBar1.TabIndex = 0
        Me.ToolBar1.TextAlign = System.Windows.Forms.ToolBarTextAlign.Right
        '
        'tbrNew
        '
        Me.tbrNew.ImageIndex = 0
        Me.tbrNew.Text = "New"
        Me.tbrNew.ToolTipText = "Create new system of ODEs"
        '
        'tbrOpen
        '
        Me.tbrOpen.ImageIndex = 1
        Me.tbrOpen.Text = "Open System"
        Me.tbrOpen.ToolTipText = "Open an existing system of ODEs"
        '
        'tbrOpenEnvironment
        '
        Me.tbrOpenEnvironment.ImageIndex = 1
        Me.tbrOpenEnvironment.Text = "Open Environment"
        Me.tbrOpenEnvironment.ToolTipText = "Open an existing environment"
        '
        'tbrSave
        '
        Me.tbrSave.ImageIndex = 2
        Me.tbrSave.Text = "Save System"
        Me.tbrSave.ToolTipText = "Save current system of ODEs"
        '
        'ImageList1
        '
        Me.ImageList1.ImageSize = New System.Drawing.Size(16, 16)
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        '
        'grpCreate
        '
        Me.grpCreate.Controls.Add(Me.btnHelp)
        Me.grpCreate.Controls.Add(Me.chkF)
        Me.grpCreate.Controls.Add(Me.chkZ)
        Me.grpCreate.Controls.Add(Me.chkY)
        Me.grpCreate.Controls.Add(Me.chkX)
        Me.grpCreate.Controls.Add(Me.chkW)
        Me.grpCreate.Controls.Add(Me.chkV)
        Me.grpCreate.Controls.Add(Me.chkU)
        Me.grpCreate.Controls.Add(Me.txtFt)
        Me.grpCreate.Controls.Add(Me.Label15)
        Me.grpCreate.Controls.Add(Me.txtT1)
        Me.grpCreate.Controls.Add(Me.Label14)
        Me.grpCreate.Controls.Add(Me.txtT0)
        Me.grpCreate.Controls.Add(Me.Label13)
        Me.grpCreate.Controls.Add(Me.btnViewRecognizedFunctions)
        Me.grpCreate.Controls.Add(Me.btnAccept)
        Me.grpCreate.Controls.Add(Me.txtZ)
        Me.grpCreate.Controls.Add(Me.Label11)
        Me.grpCreate.Controls.Add(Me.txtZDot)
        Me.grpCreate.Controls.Add(Me.Label12)
        Me.grpCreate.Controls.Add(Me.txtY)
        Me.grpCreate.Controls.Add(Me.Label9)
        Me.grpCreate.Controls.Add(Me.txtYDot)
        Me.grpCreate.Controls.Add(Me.Label10)
        Me.grpCreate.Controls.Add(Me.txtX)
        Me.grpCreate.Controls.Add(Me.Label7)
        Me.grpCreate.Controls.Add(Me.txtXDot)
        Me.grpCreate.Controls.Add(Me.Label8)
        Me.grpCreate.Controls.Add(Me.txtW)
        Me.grpCreate.Controls.Add(Me.Label5)
        Me.grpCreate.Controls.Add(Me.txtWDot)
        Me.grpCreate.Controls.Add(Me.Label6)
        Me.grpCreate.Controls.Add(Me.txtV)
        Me.grpCreate.Controls.Add(Me.Label3)
        Me.grpCreate.Controls.Add(Me.txtVDot)
        Me.grpCreate.Controls.Add(Me.Label4)
        Me.grpCreate.Controls.Add(Me.txtU)
        Me.grpCreate.Controls.Add(Me.Label2)
        Me.grpCreate.Controls.Add(Me.txtUDot)
        Me.grpCreate.Controls.Add(Me.Label1)
        Me.grpCreate.Controls.Add(Me.btnEdit)
        Me.grpCreate.Controls.Add(Me.btnNew)
        Me.grpCreate.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grpCreate.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpCreate.Location = New System.Drawing.Point(8, 40)
        Me.grpCreate.Name = "grpCreate"
        Me.grpCreate.Size = New System.Drawing.Size(368, 352)
        Me.grpCreate.TabIndex = 1
        Me.grpCreate.TabStop = False
        Me.grpCreate.Text = " System of ODEs"
        '
        'btnHelp
        '
        Me.btnHelp.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnHelp.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnHelp.Location = New System.Drawing.Point(282, 312)
        Me.btnHelp.Name = "btnHelp"
        Me.btnHelp.Size = New System.Drawing.Size(72, 24)
        Me.btnHelp.TabIndex = 60
        Me.btnHelp.Text = "&Help"
        Me.ToolTip1.SetToolTip(Me.btnHelp, "Shows help")
        '
        'chkF
        '
        Me.chkF.Location = New System.Drawing.Point(8, 213)
        Me.chkF.Name = "chkF"
        Me.chkF.Size = New System.Drawing.Size(16, 24)
        Me.chkF.TabIndex = 59
        Me.chkF.TabStop = False
        '
        'chkZ
        '
        Me.chkZ.Location = New System.Drawing.Point(8, 184)
        Me.chkZ.Name = "chkZ"
        Me.chkZ.Size = New System.Drawing.Size(16, 24)
        Me.chkZ.TabIndex = 15
        Me.chkZ.TabStop = False
        '
        'chkY
        '
        Me.chkY.Location = New System.Drawing.Point(8, 152)
        Me.chkY.Name = "chkY"
        Me.chkY.Size = New System.Drawing.Size(16, 24)
        Me.chkY.TabIndex = 12
        Me.chkY.TabStop = False
        '
        'chkX
        '
        Me.chkX.Location = New System.Drawing.Point(8, 120)
        Me.chkX.Name = "chkX"
        Me.chkX.Size = New System.Drawing.Size(16, 24)
        Me.chkX.TabIndex = 9
        Me.chkX.TabStop = False
        '
        'chkW
        '
        Me.chkW.Location = New System.Drawing.Point(8, 88)
        Me.chkW.Name = "chkW"
        Me.chkW.Size = New System.Drawing.Size(16, 24)
        Me.chkW.TabIndex = 6
        Me.chkW.TabStop = False
        '
        'chkV
        '
        Me.chkV.Location = New System.Drawing.Point(8, 56)
        Me.chkV.Name = "chkV"
        Me.chkV.Size = New System.Drawing.Size(16, 24)
        Me.chkV.TabIndex = 3
        Me.chkV.TabStop = False
        '
        'chkU
        '
        Me.chkU.Location = New System.Drawing.Point(8, 24)
        Me.chkU.Name = "chkU"
        Me.chkU.Size = New System.Drawing.Size(16, 24)
        Me.chkU.TabIndex = 0
        Me.chkU.TabStop = False
        '
        'txtFt
        '
        Me.txtFt.AllowDrop = True
        Me.txtFt.CharacterCasing = System.Windows.Forms.CharacterCasing.Lower
        Me.txtFt.Location = New System.Drawing.Point(77, 216)
        Me.txtFt.Name = "txtFt"
        Me.txtFt.Size = New System.Drawing.Size(179, 21)
        Me.txtFt.TabIndex = 14
        Me.txtFt.Text = ""
        '
        'Label15
        '
        Me.Label15.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label15.Location = New System.Drawing.Point(24, 216)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(48, 21)
        Me.Label15.TabIndex = 58
        Me.Label15.Text = "f( t ) = "
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtT1
        '
        Me.txtT1.Location = New System.Drawing.Point(320, 248)
        Me.txtT1.Name = "txtT1"
        Me.txtT1.Size = New System.Drawing.Size(35, 21)
        Me.txtT1.TabIndex = 13
        Me.txtT1.Text = ""
        Me.txtT1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(248, 248)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(72, 21)
        Me.Label14.TabIndex = 56
        Me.Label14.Text = "Final t, t1 = "
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtT0
        '
        Me.txtT0.Location = New System.Drawing.Point(77, 248)
        Me.txtT0.Name = "txtT0"
        Me.txtT0.Size = New System.Drawing.Size(35, 21)
        Me.txtT0.TabIndex = 12
        Me.txtT0.Text = ""
        Me.txtT0.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(4, 248)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(72, 21)
        Me.Label13.TabIndex = 54
        Me.Label13.Text = "Initial t, t0  = "
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnViewRecognizedFunctions
        '
        Me.btnViewRecognizedFunctions.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnViewRecognizedFunctions.Location = New System.Drawing.Point(56, 280)
        Me.btnViewRecognizedFunctions.Name = "btnViewRecognizedFunctions"
        Me.btnViewRecognizedFunctions.Size = New System.Drawing.Size(256, 23)
        Me.btnViewRecognizedFunctions.TabIndex = 15
        Me.btnViewRecognizedFunctions.Text = "&View Recognized Functions and Operations"
        '
        'btnAccept
        '
        Me.btnAccept.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnAccept.Location = New System.Drawing.Point(15, 312)
        Me.btnAccept.Name = "btnAccept"
        Me.btnAccept.TabIndex = 16
        Me.btnAccept.Text = "&Accept"
        '
        'txtZ
        '
        Me.txtZ.Location = New System.Drawing.Point(320, 184)
        Me.txtZ.Name = "txtZ"
        Me.txtZ.Size = New System.Drawing.Size(35, 21)
        Me.txtZ.TabIndex = 11
        Me.txtZ.Text = ""
        Me.txtZ.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label11
        '
        Me.Label11.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label11.Location = New System.Drawing.Point(264, 184)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(48, 21)
        Me.Label11.TabIndex = 49
        Me.Label11.Text = "z( t0 ) = "
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtZDot
        '
        Me.txtZDot.AllowDrop = True
        Me.txtZDot.CharacterCasing = System.Windows.Forms.CharacterCasing.Lower
        Me.txtZDot.Location = New System.Drawing.Point(77, 184)
        Me.txtZDot.Name = "txtZDot"
        Me.txtZDot.Size = New System.Drawing.Size(179, 21)
        Me.txtZDot.TabIndex = 10
        Me.txtZDot.Text = ""
        '
        'Label12
        '
        Me.Label12.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label12.Location = New System.Drawing.Point(25, 188)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(48, 21)
        Me.Label12.TabIndex = 15
        Me.Label12.Text = "dz / dt = "
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtY
        '
        Me.txtY.Location = New System.Drawing.Point(320, 152)
        Me.txtY.Name = "txtY"
        Me.txtY.Size = New System.Drawing.Size(35, 21)
        Me.txtY.TabIndex = 9
        Me.txtY.Text = ""
        Me.txtY.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label9
        '
        Me.Label9.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label9.Location = New System.Drawing.Point(264, 152)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(48, 21)
        Me.Label9.TabIndex = 45
        Me.Label9.Text = "y( t0 ) = "
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtYDot
        '
        Me.txtYDot.AllowDrop = True
        Me.txtYDot.CharacterCasing = System.Windows.Forms.CharacterCasing.Lower
        Me.txtYDot.Location = New System.Drawing.Point(77, 152)
        Me.txtYDot.Name = "txtYDot"
        Me.txtYDot.Size = New System.Drawing.Size(179, 21)
        Me.txtYDot.TabIndex = 8
        Me.txtYDot.Text = ""
        '
        'Label10
        '
        Me.Label10.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label10.Location = New System.Drawing.Point(25, 156)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(48, 21)
        Me.Label10.TabIndex = 12
        Me.Label10.Text = "dy / dt = "
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtX
        '
        Me.txtX.Location = New System.Drawing.Point(320, 120)
        Me.txtX.Name = "txtX"
        Me.txtX.Size = New System.Drawing.Size(35, 21)
        Me.txtX.TabIndex = 7
        Me.txtX.Text = ""
        Me.txtX.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label7
        '
        Me.Label7.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label7.Location = New System.Drawing.Point(264, 120)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(48, 21)
        Me.Label7.TabIndex = 41
        Me.Label7.Text = "x( t0 ) = "
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtXDot
        '
        Me.txtXDot.AllowDrop = True
        Me.txtXDot.CharacterCasing = System.Windows.Forms.CharacterCasing.Lower
        Me.txtXDot.Location = New System.Drawing.Point(77, 120)
        Me.txtXDot.Name = "txtXDot"
        Me.txtXDot.Size = New System.Drawing.Size(179, 21)
        Me.txtXDot.TabIndex = 6
        Me.txtXDot.Text = ""
        '
        'Label8
        '
        Me.Label8.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label8.Location = New System.Drawing.Point(25, 124)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(48, 21)
        Me.Label8.TabIndex = 9
        Me.Label8.Text = "dx / dt = "
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtW
        '
        Me.txtW.Location = New System.Drawing.Point(320, 88)
        Me.txtW.Name = "txtW"
        Me.txtW.Size = New System.Drawing.Size(35, 21)
        Me.txtW.TabIndex = 5
        Me.txtW.Text = ""
        Me.txtW.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label5
        '
        Me.Label5.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label5.Location = New System.Drawing.Point(264, 88)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(48, 21)
        Me.Label5.TabIndex = 37
        Me.Label5.Text = "w( t0 ) = "
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtWDot
        '
        Me.txtWDot.AllowDrop = True
        Me.txtWDot.CharacterCasing = System.Windows.Forms.CharacterCasing.Lower
        Me.txtWDot.Location = New System.Drawing.Point(77, 88)
        Me.txtWDot.Name = "txtWDot"
        Me.txtWDot.Size = New System.Drawing.Size(179, 21)
        Me.txtWDot.TabIndex = 4
        Me.txtWDot.Text = ""
        '
        'Label6
        '
        Me.Label6.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label6.Location = New System.Drawing.Point(25, 92)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(48, 21)
        Me.Label6.TabIndex = 6
        Me.Label6.Text = "dw / dt = "
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtV
        '
        Me.txtV.Location = New System.Drawing.Point(320, 56)
        Me.txtV.Name = "txtV"
        Me.txtV.Size = New System.Drawing.Size(35, 21)
        Me.txtV.TabIndex = 3
        Me.txtV.Text = ""
        Me.txtV.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label3
        '
        Me.Label3.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label3.Location = New System.Drawing.Point(264, 56)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(48, 21)
        Me.Label3.TabIndex = 33
        Me.Label3.Text = "v( t0 ) = "
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtVDot
        '
        Me.txtVDot.AllowDrop = True
        Me.txtVDot.CharacterCasing = System.Windows.Forms.CharacterCasing.Lower
        Me.txtVDot.Location = New System.Drawing.Point(77, 56)
        Me.txtVDot.Name = "txtVDot"
        Me.txtVDot.Size = New System.Drawing.Size(179, 21)
        Me.txtVDot.TabIndex = 2
        Me.txtVDot.Text = ""
        '
        'Label4
        '
        Me.Label4.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label4.Location = New System.Drawing.Point(25, 60)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(48, 21)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "dv / dt = "
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtU
        '
        Me.txtU.Location = New System.Drawing.Point(320, 24)
        Me.txtU.Name = "txtU"
        Me.txtU.Size = New System.Drawing.Size(35, 21)
        Me.txtU.TabIndex = 1
        Me.txtU.Text = ""
        Me.txtU.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label2
        '
        Me.Label2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label2.Location = New System.Drawing.Point(264, 24)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(48, 21)
        Me.Label2.TabIndex = 29
        Me.Label2.Text = "u( t0 ) = "
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtUDot
        '
        Me.txtUDot.AllowDrop = True
        Me.txtUDot.CharacterCasing = System.Windows.Forms.CharacterCasing.Lower
        Me.txtUDot.Location = New System.Drawing.Point(77, 24)
        Me.txtUDot.Name = "txtUDot"
        Me.txtUDot.Size = New System.Drawing.Size(179, 21)
        Me.txtUDot.TabIndex = 0
        Me.txtUDot.Text = ""
        '
        'Label1
        '
        Me.Label1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label1.Location = New System.Drawing.Point(25, 28)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(48, 21)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "du / dt = "
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnEdit
        '
        Me.btnEdit.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnEdit.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnEdit.Location = New System.Drawing.Point(105, 312)
        Me.btnEdit.Name = "btnEdit"
        Me.btnEdit.TabIndex = 17
        Me.btnEdit.Text = "&Edit"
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
        Me.grpParameters.Location = New System.Drawing.Point(384, 40)
        Me.grpParameters.Name = "grpParameters"
        Me.grpParameters.Size = New System.Drawing.Size(264, 224)
        Me.grpParameters.TabIndex = 2
        Me.grpParameters.TabStop = False
        Me.grpParameters.Text = " Parameters "
        '
        'txtR
        '
        Me.txtR.Location = New System.Drawing.Point(208, 152)
        Me.txtR.Name = "txtR"
        Me.txtR.Size = New System.Drawing.Size(35, 21)
        Me.txtR.TabIndex = 16
        Me.txtR.Text = ""
        Me.txtR.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label38
        '
        Me.Label38.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label38.Location = New System.Drawing.Point(176, 154)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(24, 21)
        Me.Label38.TabIndex = 93
        Me.Label38.Text = "r = "
        Me.Label38.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtQ
        '
        Me.txtQ.Location = New System.Drawing.Point(208, 120)
        Me.txtQ.Name = "txtQ"
        Me.txtQ.Size = New System.Drawing.Size(35, 21)
        Me.txtQ.TabIndex = 15
        Me.txtQ.Text = ""
        Me.txtQ.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label39
        '
        Me.Label39.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label39.Location = New System.Drawing.Point(176, 122)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(24, 21)
        Me.Label39.TabIndex = 92
        Me.Label39.Text = "q = "
        Me.Label39.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtJ
        '
        Me.txtJ.Location = New System.Drawing.Point(120, 88)
        Me.txtJ.Name = "txtJ"
        Me.txtJ.Size = New System.Drawing.Size(35, 21)
        Me.txtJ.TabIndex = 8
        Me.txtJ.Text = ""
        Me.txtJ.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label31
        '
        Me.Label31.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label31.Location = New System.Drawing.Point(96, 90)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(24, 21)
        Me.Label31.TabIndex = 82
        Me.Label31.Text = "j = "
        Me.Label31.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtI
        '
        Me.txtI.Location = New System.Drawing.Point(120, 56)
        Me.txtI.Name = "txtI"
        Me.txtI.Size = New System.Drawing.Size(35, 21)
        Me.txtI.TabIndex = 7
        Me.txtI.Text = ""
        Me.txtI.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label32
        '
        Me.Label32.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label32.Location = New System.Drawing.Point(96, 58)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(24, 21)
        Me.Label32.TabIndex = 81
        Me.Label32.Text = "i = "
        Me.Label32.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtH
        '
        Me.txtH.Location = New System.Drawing.Point(120, 24)
        Me.txtH.Name = "txtH"
        Me.txtH.Size = New System.Drawing.Size(35, 21)
        Me.txtH.TabIndex = 6
        Me.txtH.Text = ""
        Me.txtH.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label33
        '
        Me.Label33.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label33.Location = New System.Drawing.Point(96, 26)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(24, 21)
        Me.Label33.TabIndex = 80
        Me.Label33.Text = "h = "
        Me.Label33.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtP
        '
        Me.txtP.Location = New System.Drawing.Point(208, 88)
        Me.txtP.Name = "txtP"
        Me.txtP.Size = New System.Drawing.Size(35, 21)
        Me.txtP.TabIndex = 14
        Me.txtP.Text = ""
        Me.txtP.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label22
        '
        Me.Label22.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label22.Location = New System.Drawing.Point(176, 90)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(24, 21)
        Me.Label22.TabIndex = 73
        Me.Label22.Text = "p = "
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtO
        '
        Me.txtO.Location = New System.Drawing.Point(208, 56)
        Me.txtO.Name = "txtO"
        Me.txtO.Size = New System.Drawing.Size(35, 21)
        Me.txtO.TabIndex = 13
        Me.txtO.Text = ""
        Me.txtO.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label23
        '
        Me.Label23.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label23.Location = New System.Drawing.Point(176, 58)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(24, 21)
        Me.Label23.TabIndex = 72
        Me.Label23.Text = "o = "
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtN
        '
        Me.txtN.Location = New System.Drawing.Point(208, 24)
        Me.txtN.Name = "txtN"
        Me.txtN.Size = New System.Drawing.Size(35, 21)
        Me.txtN.TabIndex = 12
        Me.txtN.Text = ""
        Me.txtN.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label24
        '
        Me.Label24.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label24.Location = New System.Drawing.Point(176, 26)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(24, 21)
        Me.Label24.TabIndex = 71
        Me.Label24.Text = "n = "
        Me.Label24.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtM
        '
        Me.txtM.Location = New System.Drawing.Point(120, 184)
        Me.txtM.Name = "txtM"
        Me.txtM.Size = New System.Drawing.Size(35, 21)
        Me.txtM.TabIndex = 11
        Me.txtM.Text = ""
        Me.txtM.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label25
        '
        Me.Label25.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label25.Location = New System.Drawing.Point(96, 186)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(24, 21)
        Me.Label25.TabIndex = 70
        Me.Label25.Text = "m = "
        Me.Label25.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtL
        '
        Me.txtL.Location = New System.Drawing.Point(120, 152)
        Me.txtL.Name = "txtL"
        Me.txtL.Size = New System.Drawing.Size(35, 21)
        Me.txtL.TabIndex = 10
        Me.txtL.Text = ""
        Me.txtL.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label26
        '
        Me.Label26.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label26.Location = New System.Drawing.Point(96, 154)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(24, 21)
        Me.Label26.TabIndex = 69
        Me.Label26.Text = "l = "
        Me.Label26.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtK
        '
        Me.txtK.Location = New System.Drawing.Point(120, 120)
        Me.txtK.Name = "txtK"
        Me.txtK.Size = New System.Drawing.Size(35, 21)
        Me.txtK.TabIndex = 9
        Me.txtK.Text = ""
        Me.txtK.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label27
        '
        Me.Label27.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label27.Location = New System.Drawing.Point(96, 122)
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
        'grpNumericalOperations
        '
        Me.grpNumericalOperations.Controls.Add(Me.btnPlot4)
        Me.grpNumericalOperations.Controls.Add(Me.btnPlot2)
        Me.grpNumericalOperations.Controls.Add(Me.txtS)
        Me.grpNumericalOperations.Controls.Add(Me.Label28)
        Me.grpNumericalOperations.Controls.Add(Me.btnNumerical)
        Me.grpNumericalOperations.Controls.Add(Me.btnPlot1)
        Me.grpNumericalOperations.Enabled = False
        Me.grpNumericalOperations.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grpNumericalOperations.Location = New System.Drawing.Point(384, 264)
        Me.grpNumericalOperations.Name = "grpNumericalOperations"
        Me.grpNumericalOperations.Size = New System.Drawing.Size(264, 128)
        Me.grpNumericalOperations.TabIndex = 3
        Me.grpNumericalOperations.TabStop = False
        Me.grpNumericalOperations.Text = " Operations"
        '
        'btnPlot4
        '
        Me.btnPlot4.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnPlot4.Location = New System.Drawing.Point(146, 88)
        Me.btnPlot4.Name = "btnPlot4"
        Me.btnPlot4.Size = New System.Drawing.Size(101, 23)
        Me.btnPlot4.TabIndex = 4
        Me.btnPlot4.Text = "Plot &4 Windows"
        '
        'btnPlot2
        '
        Me.btnPlot2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnPlot2.Location = New System.Drawing.Point(18, 88)
        Me.btnPlot2.Name = "btnPlot2"
        Me.btnPlot2.Size = New System.Drawing.Size(101, 23)
        Me.btnPlot2.TabIndex = 3
        Me.btnPlot2.Text = "Plot &2 Windows"
        '
        'txtS
        '
        Me.txtS.Location = New System.Drawing.Point(153, 24)
        Me.txtS.Name = "txtS"
        Me.txtS.Size = New System.Drawing.Size(35, 21)
        Me.txtS.TabIndex = 0
        Me.txtS.Text = ""
        Me.txtS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label28
        '
        Me.Label28.Location = New System.Drawing.Point(64, 24)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(80, 21)
        Me.Label28.TabIndex = 72
        Me.Label28.Text = "Step size s = "
        Me.Label28.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnNumerical
        '
        Me.btnNumerical.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnNumerical.Location = New System.Drawing.Point(18, 56)
        Me.btnNumerical.Name = "btnNumerical"
        Me.btnNumerical.Size = New System.Drawing.Size(101, 23)
        Me.btnNumerical.TabIndex = 1
        Me.btnNumerical.Text = "N&umerical"
        '
        'btnPlot1
        '
        Me.btnPlot1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnPlot1.Location = New System.Drawing.Point(146, 56)
        Me.btnPlot1.Name = "btnPlot1"
        Me.btnPlot1.Size = New System.Drawing.Size(101, 23)
        Me.btnPlot1.TabIndex = 2
        Me.btnPlot1.Text = "Plot &1 Window"
        '
        'frmSystems
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 14)
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(656, 401)
        Me.Controls.Add(Me.grpNumericalOperations)
        Me.Controls.Add(Me.grpParameters)
        Me.Controls.Add(Me.grpCreate)
        Me.Controls.Add(Me.ToolBar1)
        Me.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HelpButton = True
        Me.HelpProvider1.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Menu = Me.MainMenu1
        Me.Name = "frmSystems"
        Me.HelpProvider1.SetShowHelp(Me, True)
        Me.Text = " Systems of ODEs"
        Me.grpCreate.ResumeLayout(False)
        Me.grpParameters.ResumeLayout(False)
        Me.grpNumericalOperations.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class

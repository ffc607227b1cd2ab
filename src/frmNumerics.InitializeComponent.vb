Partial Public Class frmNumerics
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmNumerics))
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnHelp = New System.Windows.Forms.Button
        Me.grpMethod = New System.Windows.Forms.GroupBox
        Me.rbtARK4 = New System.Windows.Forms.RadioButton
        Me.rbtRK4 = New System.Windows.Forms.RadioButton
        Me.rbtHeun = New System.Windows.Forms.RadioButton
        Me.rbtEuler = New System.Windows.Forms.RadioButton
        Me.txtS = New System.Windows.Forms.TextBox
        Me.Label28 = New System.Windows.Forms.Label
        Me.grpView = New System.Windows.Forms.GroupBox
        Me.cboBold = New System.Windows.Forms.CheckBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.cboFrequency = New System.Windows.Forms.ComboBox
        Me.rbtComparison = New System.Windows.Forms.RadioButton
        Me.rbtResult = New System.Windows.Forms.RadioButton
        Me.rbtTableOfValues = New System.Windows.Forms.RadioButton
        Me.Label2 = New System.Windows.Forms.Label
        Me.cboDecimals = New System.Windows.Forms.ComboBox
        Me.cboFontSize = New System.Windows.Forms.ComboBox
        Me.btnApply = New System.Windows.Forms.Button
        Me.lblResult = New System.Windows.Forms.Label
        Me.lblComparison = New System.Windows.Forms.Label
        Me.btnShowODEs = New System.Windows.Forms.Button
        Me.btnFocus = New System.Windows.Forms.Button
        Me.cboCompare = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.lvwResult = New System.Windows.Forms.ListView
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.lvwComparison = New System.Windows.Forms.ListView
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnCloseTables = New System.Windows.Forms.Button
        Me.btnAbort = New System.Windows.Forms.Button
        Me.SmoothProgressBar1 = New SPB.SmoothProgressBar
        Me.lblFinished = New System.Windows.Forms.Label
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
        Me.grpMethod.SuspendLayout()
        Me.grpView.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnCancel.Location = New System.Drawing.Point(116, 200)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(88, 23)
        Me.btnCancel.TabIndex = 3
        Me.btnCancel.Text = "&Cancel"
        Me.ToolTip1.SetToolTip(Me.btnCancel, "Closes this window")
        '
        'btnHelp
        '
        Me.btnHelp.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnHelp.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnHelp.Location = New System.Drawing.Point(224, 200)
        Me.btnHelp.Name = "btnHelp"
        Me.btnHelp.Size = New System.Drawing.Size(88, 23)
        Me.btnHelp.TabIndex = 4
        Me.btnHelp.Text = "&Help"
        Me.ToolTip1.SetToolTip(Me.btnHelp, "Shows help")
        '
        'grpMethod
        '
        Me.grpMethod.Controls.Add(Me.rbtARK4)
        Me.grpMethod.Controls.Add(Me.rbtRK4)
        Me.grpMethod.Controls.Add(Me.rbtHeun)
        Me.grpMethod.Controls.Add(Me.rbtEuler)
        Me.grpMethod.Controls.Add(Me.txtS)
        Me.grpMethod.Controls.Add(Me.Label28)
        Me.grpMethod.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grpMethod.Location = New System.Drawing.Point(8, 0)
        Me.grpMethod.Name = "grpMethod"
        Me.grpMethod.Size = New System.Drawing.Size(128, 192)
        Me.grpMethod.TabIndex = 0
        Me.grpMethod.TabStop = False
        Me.grpMethod.Text = " Method "
        Me.ToolTip1.SetToolTip(Me.grpMethod, "Select one of these methods")
        '
        'rbtARK4
        '
        Me.rbtARK4.Enabled = False
        Me.rbtARK4.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rbtARK4.Location = New System.Drawing.Point(8, 96)
        Me.rbtARK4.Name = "rbtARK4"
        Me.rbtARK4.TabIndex = 3
        Me.rbtARK4.Text = "Adaptive RK4"
        '
        'rbtRK4
        '
        Me.rbtRK4.Checked = True
        Me.rbtRK4.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rbtRK4.Location = New System.Drawing.Point(8, 72)
        Me.rbtRK4.Name = "rbtRK4"
        Me.rbtRK4.TabIndex = 2
        Me.rbtRK4.TabStop = True
        Me.rbtRK4.Text = "Runge Kutta 4"
        '
        'rbtHeun
        '
        Me.rbtHeun.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rbtHeun.Location = New System.Drawing.Point(8, 48)
        Me.rbtHeun.Name = "rbtHeun"
        Me.rbtHeun.TabIndex = 1
        Me.rbtHeun.Text = "Heun"
        '
        'rbtEuler
        '
        Me.rbtEuler.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rbtEuler.Location = New System.Drawing.Point(8, 24)
        Me.rbtEuler.Name = "rbtEuler"
        Me.rbtEuler.TabIndex = 0
        Me.rbtEuler.Text = "Euler"
        '
        'txtS
        '
        Me.txtS.Location = New System.Drawing.Point(88, 136)
        Me.txtS.Name = "txtS"
        Me.txtS.Size = New System.Drawing.Size(35, 21)
        Me.txtS.TabIndex = 97
        Me.txtS.Text = ""
        Me.txtS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label28
        '
        Me.Label28.Location = New System.Drawing.Point(8, 136)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(80, 21)
        Me.Label28.TabIndex = 98
        Me.Label28.Text = "Step size s = "
        Me.Label28.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'grpView
        '
        Me.grpView.Controls.Add(Me.cboBold)
        Me.grpView.Controls.Add(Me.Label3)
        Me.grpView.Controls.Add(Me.cboFrequency)
        Me.grpView.Controls.Add(Me.rbtComparison)
        Me.grpView.Controls.Add(Me.rbtResult)
        Me.grpView.Controls.Add(Me.rbtTableOfValues)
        Me.grpView.Controls.Add(Me.Label2)
        Me.grpView.Controls.Add(Me.cboDecimals)
        Me.grpView.Controls.Add(Me.cboFontSize)
        Me.grpView.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grpView.Location = New System.Drawing.Point(136, 0)
        Me.grpView.Name = "grpView"
        Me.grpView.Size = New System.Drawing.Size(184, 192)
        Me.grpView.TabIndex = 1
        Me.grpView.TabStop = False
        Me.grpView.Text = " View "
        Me.ToolTip1.SetToolTip(Me.grpView, "Select one of these views")
        '
        'cboBold
        '
        Me.cboBold.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cboBold.Location = New System.Drawing.Point(128, 158)
        Me.cboBold.Name = "cboBold"
        Me.cboBold.Size = New System.Drawing.Size(48, 24)
        Me.cboBold.TabIndex = 105
        Me.cboBold.Text = "Bold"
        '
        'Label3
        '
        Me.Label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label3.Location = New System.Drawing.Point(8, 161)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(56, 23)
        Me.Label3.TabIndex = 104
        Me.Label3.Text = "Font size"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.Label3, "The font size used when numerics are viewed")
        '
        'cboFrequency
        '
        Me.cboFrequency.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboFrequency.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFrequency.Items.AddRange(New Object() {"1", "2", "5", "10", "100"})
        Me.cboFrequency.Location = New System.Drawing.Point(120, 32)
        Me.cboFrequency.Name = "cboFrequency"
        Me.cboFrequency.Size = New System.Drawing.Size(48, 23)
        Me.cboFrequency.TabIndex = 96
        Me.ToolTip1.SetToolTip(Me.cboFrequency, "The frequency of rows displayed")
        '
        'rbtComparison
        '
        Me.rbtComparison.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rbtComparison.Location = New System.Drawing.Point(8, 88)
        Me.rbtComparison.Name = "rbtComparison"
        Me.rbtComparison.Size = New System.Drawing.Size(160, 24)
        Me.rbtComparison.TabIndex = 3
        Me.rbtComparison.Text = "Comparison by step size"
        '
        'rbtResult
        '
        Me.rbtResult.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rbtResult.Location = New System.Drawing.Point(8, 64)
        Me.rbtResult.Name = "rbtResult"
        Me.rbtResult.Size = New System.Drawing.Size(144, 24)
        Me.rbtResult.TabIndex = 2
        Me.rbtResult.Text = "Result of calculation"
        '
        'rbtTableOfValues
        '
        Me.rbtTableOfValues.Checked = True
        Me.rbtTableOfValues.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rbtTableOfValues.Location = New System.Drawing.Point(8, 24)
        Me.rbtTableOfValues.Name = "rbtTableOfValues"
        Me.rbtTableOfValues.Size = New System.Drawing.Size(104, 32)
        Me.rbtTableOfValues.TabIndex = 1
        Me.rbtTableOfValues.TabStop = True
        Me.rbtTableOfValues.Text = "Table of values         Frequency:"
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2.Location = New System.Drawing.Point(8, 129)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(120, 23)
        Me.Label2.TabIndex = 95
        Me.Label2.Text = "Number of decimals"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.Label2, "The number of decimals displayed. This does not affect the actual calculations.")
        '
        'cboDecimals
        '
        Me.cboDecimals.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboDecimals.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDecimals.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10"})
        Me.cboDecimals.Location = New System.Drawing.Point(136, 129)
        Me.cboDecimals.Name = "cboDecimals"
        Me.cboDecimals.Size = New System.Drawing.Size(40, 23)
        Me.cboDecimals.TabIndex = 4
        Me.ToolTip1.SetToolTip(Me.cboDecimals, "The number of decimals displayed. This does not affect the actual calculations.")
        '
        'cboFontSize
        '
        Me.cboFontSize.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboFontSize.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFontSize.Items.AddRange(New Object() {"9", "10", "11", "12", "14", "16", "18", "20"})
        Me.cboFontSize.Location = New System.Drawing.Point(72, 161)
        Me.cboFontSize.Name = "cboFontSize"
        Me.cboFontSize.Size = New System.Drawing.Size(40, 23)
        Me.cboFontSize.TabIndex = 103
        Me.ToolTip1.SetToolTip(Me.cboFontSize, "The font size used when numerics are viewed")
        '
        'btnApply
        '
        Me.btnApply.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnApply.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnApply.Location = New System.Drawing.Point(8, 200)
        Me.btnApply.Name = "btnApply"
        Me.btnApply.Size = New System.Drawing.Size(88, 23)
        Me.btnApply.TabIndex = 2
        Me.btnApply.Text = "&Apply"
        Me.ToolTip1.SetToolTip(Me.btnApply, "Applies what is selected under Method and View")
        '
        'lblResult
        '
        Me.lblResult.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblResult.Location = New System.Drawing.Point(8, 8)
        Me.lblResult.Name = "lblResult"
        Me.lblResult.Size = New System.Drawing.Size(232, 23)
        Me.lblResult.TabIndex = 87
        Me.lblResult.Text = "Result of calculation"
        Me.lblResult.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'lblComparison
        '
        Me.lblComparison.Location = New System.Drawing.Point(8, 8)
        Me.lblComparison.Name = "lblComparison"
        Me.lblComparison.Size = New System.Drawing.Size(232, 23)
        Me.lblComparison.TabIndex = 88
        Me.lblComparison.Text = "Comparison by step size"
        Me.lblComparison.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'btnShowODEs
        '
        Me.btnShowODEs.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnShowODEs.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnShowODEs.Location = New System.Drawing.Point(116, 232)
        Me.btnShowODEs.Name = "btnShowODEs"
        Me.btnShowODEs.Size = New System.Drawing.Size(88, 23)
        Me.btnShowODEs.TabIndex = 6
        Me.btnShowODEs.Text = "&Show ODEs"
        Me.ToolTip1.SetToolTip(Me.btnShowODEs, "Shows the selected System")
        '
        'btnFocus
        '
        Me.btnFocus.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnFocus.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFocus.Location = New System.Drawing.Point(8, 232)
        Me.btnFocus.Name = "btnFocus"
        Me.btnFocus.Size = New System.Drawing.Size(88, 23)
        Me.btnFocus.TabIndex = 5
        Me.btnFocus.Text = "&Main"
        Me.ToolTip1.SetToolTip(Me.btnFocus, "Brings the main window to the top")
        '
        'cboCompare
        '
        Me.cboCompare.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cboCompare.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCompare.Items.AddRange(New Object() {"4", "8", "12", "16"})
        Me.cboCompare.Location = New System.Drawing.Point(184, 168)
        Me.cboCompare.Name = "cboCompare"
        Me.cboCompare.Size = New System.Drawing.Size(40, 23)
        Me.cboCompare.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.cboCompare, "A number of 4 shows 5 step sizes")
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label1.Location = New System.Drawing.Point(8, 168)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(168, 23)
        Me.Label1.TabIndex = 93
        Me.Label1.Text = "Number of step size halvings"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.Label1, "A number of 4 shows 5 step sizes")
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.lblResult)
        Me.GroupBox1.Controls.Add(Me.lvwResult)
        Me.GroupBox1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox1.Location = New System.Drawing.Point(328, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(256, 112)
        Me.GroupBox1.TabIndex = 96
        Me.GroupBox1.TabStop = False
        '
        'lvwResult
        '
        Me.lvwResult.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lvwResult.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lvwResult.FullRowSelect = True
        Me.lvwResult.GridLines = True
        Me.lvwResult.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lvwResult.Location = New System.Drawing.Point(8, 32)
        Me.lvwResult.MultiSelect = False
        Me.lvwResult.Name = "lvwResult"
        Me.lvwResult.Size = New System.Drawing.Size(240, 64)
        Me.lvwResult.TabIndex = 99
        Me.lvwResult.View = System.Windows.Forms.View.Details
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox2.Controls.Add(Me.lvwComparison)
        Me.GroupBox2.Controls.Add(Me.cboCompare)
        Me.GroupBox2.Controls.Add(Me.lblComparison)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox2.Location = New System.Drawing.Point(328, 112)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(256, 208)
        Me.GroupBox2.TabIndex = 7
        Me.GroupBox2.TabStop = False
        '
        'lvwComparison
        '
        Me.lvwComparison.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lvwComparison.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lvwComparison.FullRowSelect = True
        Me.lvwComparison.GridLines = True
        Me.lvwComparison.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lvwComparison.Location = New System.Drawing.Point(8, 33)
        Me.lvwComparison.MultiSelect = False
        Me.lvwComparison.Name = "lvwComparison"
        Me.lvwComparison.Size = New System.Drawing.Size(240, 127)
        Me.lvwComparison.TabIndex = 100
        Me.lvwComparison.View = System.Windows.Forms.View.Details
        '
        'btnCloseTables
        '
        Me.btnCloseTables.Enabled = False
        Me.btnCloseTables.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnCloseTables.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCloseTables.Location = New System.Drawing.Point(224, 232)
        Me.btnCloseTables.Name = "btnCloseTables"
        Me.btnCloseTables.Size = New System.Drawing.Size(88, 23)
        Me.btnCloseTables.TabIndex = 7
        Me.btnCloseTables.Text = "Close &Tables"
        Me.ToolTip1.SetToolTip(Me.btnCloseTables, "Closes all open Tables of Values")
        '
        'btnAbort
        '
        Me.btnAbort.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnAbort.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnAbort.Location = New System.Drawing.Point(224, 264)
        Me.btnAbort.Name = "btnAbort"
        Me.btnAbort.Size = New System.Drawing.Size(88, 23)
        Me.btnAbort.TabIndex = 99
        Me.btnAbort.Text = "&Abort"
        Me.ToolTip1.SetToolTip(Me.btnAbort, "Aborts the calculation")
        Me.btnAbort.Visible = False
        '
        'SmoothProgressBar1
        '
        Me.SmoothProgressBar1.BackColor1 = System.Drawing.Color.White
        Me.SmoothProgressBar1.BackColor2 = System.Drawing.Color.White
        Me.SmoothProgressBar1.BackColorStyle = SPB.SmoothProgressBar.ColorStyle.None
        Me.SmoothProgressBar1.BarColor1 = System.Drawing.Color.RoyalBlue
        Me.SmoothProgressBar1.Location = New System.Drawing.Point(8, 264)
        Me.SmoothProgressBar1.Name = "SmoothProgressBar1"
        Me.SmoothProgressBar1.Size = New System.Drawing.Size(208, 23)
        Me.SmoothProgressBar1.TabIndex = 101
        Me.SmoothProgressBar1.TabStop = False
        Me.SmoothProgressBar1.Visible = False
        '
        'lblFinished
        '
        Me.lblFinished.ForeColor = System.Drawing.Color.RoyalBlue
        Me.lblFinished.Location = New System.Drawing.Point(88, 296)
        Me.lblFinished.Name = "lblFinished"
        Me.lblFinished.Size = New System.Drawing.Size(128, 23)
        Me.lblFinished.TabIndex = 102
        Me.lblFinished.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblFinished.Visible = False
        '
        'HelpProvider1
        '
        Me.HelpProvider1.HelpNamespace = "systems.chm"
        '
        'frmNumerics
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, TOTAL_NO_SPACES)
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(592, 326)
        Me.Controls.Add(Me.lblFinished)
        Me.Controls.Add(Me.SmoothProgressBar1)
        Me.Controls.Add(Me.btnAbort)
        Me.Controls.Add(Me.btnCloseTables)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btnFocus)
        Me.Controls.Add(Me.btnShowODEs)
        Me.Controls.Add(Me.btnApply)
        Me.Controls.Add(Me.grpView)
        Me.Controls.Add(Me.grpMethod)
        Me.Controls.Add(Me.btnHelp)
        Me.Controls.Add(Me.btnCancel)
        Me.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HelpButton = True
        Me.HelpProvider1.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmNumerics"
        Me.HelpProvider1.SetShowHelp(Me, True)
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "frmNumerics"
        Me.grpMethod.ResumeLayout(False)
        Me.grpView.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class

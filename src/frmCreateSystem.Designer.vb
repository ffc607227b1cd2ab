Partial Class frmCreateSystem
    Inherits System.Windows.Forms.Form

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtUDot As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnAccept As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents txtU As System.Windows.Forms.TextBox
    Friend WithEvents btnViewRecognizedFunctions As System.Windows.Forms.Button
    Friend WithEvents txtV As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtVDot As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtW As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtWDot As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtX As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtXDot As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtY As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtYDot As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtZ As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txtZDot As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents btnHelp As System.Windows.Forms.Button
    Friend WithEvents txtT0 As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txtT1 As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents txtFt As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
#Region " Windows Form Designer generated code "

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmCreateSystem))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtUDot = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtU = New System.Windows.Forms.TextBox()
        Me.btnAccept = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnViewRecognizedFunctions = New System.Windows.Forms.Button()
        Me.txtV = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtVDot = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtW = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtWDot = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtX = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtXDot = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtY = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtYDot = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtZ = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txtZDot = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.btnHelp = New System.Windows.Forms.Button()
        Me.txtT0 = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txtT1 = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.txtFt = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label1.Location = New System.Drawing.Point(40, 32)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(48, 21)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "du / dt = "
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtUDot
        '
        Me.txtUDot.Location = New System.Drawing.Point(92, 32)
        Me.txtUDot.Name = "txtUDot"
        Me.txtUDot.Size = New System.Drawing.Size(240, 21)
        Me.txtUDot.TabIndex = 1
        Me.txtUDot.Text = ""
        '
        'Label2
        '
        Me.Label2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label2.Location = New System.Drawing.Point(344, 32)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(48, 21)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "u( t0 ) = "
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtU
        '
        Me.txtU.Location = New System.Drawing.Point(396, 32)
        Me.txtU.Name = "txtU"
        Me.txtU.Size = New System.Drawing.Size(59, 21)
        Me.txtU.TabIndex = 3
        Me.txtU.Text = ""
        Me.txtU.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'btnAccept
        '
        Me.btnAccept.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnAccept.Location = New System.Drawing.Point(68, 352)
        Me.btnAccept.Name = "btnAccept"
        Me.btnAccept.TabIndex = 4
        Me.btnAccept.Text = "&Accept"
        '
        'btnCancel
        '
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnCancel.Location = New System.Drawing.Point(212, 352)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.TabIndex = 5
        Me.btnCancel.Text = "&Cancel"
        '
        'btnViewRecognizedFunctions
        '
        Me.btnViewRecognizedFunctions.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnViewRecognizedFunctions.Location = New System.Drawing.Point(121, 312)
        Me.btnViewRecognizedFunctions.Name = "btnViewRecognizedFunctions"
        Me.btnViewRecognizedFunctions.Size = New System.Drawing.Size(256, 23)
        Me.btnViewRecognizedFunctions.TabIndex = 6
        Me.btnViewRecognizedFunctions.Text = "&View Recognized Functions and Operations"
        '
        'txtV
        '
        Me.txtV.Location = New System.Drawing.Point(396, 64)
        Me.txtV.Name = "txtV"
        Me.txtV.Size = New System.Drawing.Size(59, 21)
        Me.txtV.TabIndex = 10
        Me.txtV.Text = ""
        Me.txtV.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label3
        '
        Me.Label3.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label3.Location = New System.Drawing.Point(344, 64)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(48, 21)
        Me.Label3.TabIndex = 9
        Me.Label3.Text = "v( t0 ) = "
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtVDot
        '
        Me.txtVDot.Location = New System.Drawing.Point(92, 64)
        Me.txtVDot.Name = "txtVDot"
        Me.txtVDot.Size = New System.Drawing.Size(240, 21)
        Me.txtVDot.TabIndex = 8
        Me.txtVDot.Text = ""
        '
        'Label4
        '
        Me.Label4.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label4.Location = New System.Drawing.Point(40, 64)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(48, 21)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "dv / dt = "
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtW
        '
        Me.txtW.Location = New System.Drawing.Point(396, 96)
        Me.txtW.Name = "txtW"
        Me.txtW.Size = New System.Drawing.Size(59, 21)
        Me.txtW.TabIndex = 14
        Me.txtW.Text = ""
        Me.txtW.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label5
        '
        Me.Label5.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label5.Location = New System.Drawing.Point(344, 96)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(48, 21)
        Me.Label5.TabIndex = 13
        Me.Label5.Text = "w( t0 ) = "
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtWDot
        '
        Me.txtWDot.Location = New System.Drawing.Point(92, 96)
        Me.txtWDot.Name = "txtWDot"
        Me.txtWDot.Size = New System.Drawing.Size(240, 21)
        Me.txtWDot.TabIndex = 12
        Me.txtWDot.Text = ""
        '
        'Label6
        '
        Me.Label6.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label6.Location = New System.Drawing.Point(40, 96)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(48, 21)
        Me.Label6.TabIndex = 11
        Me.Label6.Text = "dw / dt = "
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtX
        '
        Me.txtX.Location = New System.Drawing.Point(396, 128)
        Me.txtX.Name = "txtX"
        Me.txtX.Size = New System.Drawing.Size(59, 21)
        Me.txtX.TabIndex = 18
        Me.txtX.Text = ""
        Me.txtX.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label7
        '
        Me.Label7.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label7.Location = New System.Drawing.Point(344, 128)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(48, 21)
        Me.Label7.TabIndex = 17
        Me.Label7.Text = "x( t0 ) = "
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtXDot
        '
        Me.txtXDot.Location = New System.Drawing.Point(92, 128)
        Me.txtXDot.Name = "txtXDot"
        Me.txtXDot.Size = New System.Drawing.Size(240, 21)
        Me.txtXDot.TabIndex = 16
        Me.txtXDot.Text = ""
        '
        'Label8
        '
        Me.Label8.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label8.Location = New System.Drawing.Point(40, 128)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(48, 21)
        Me.Label8.TabIndex = 15
        Me.Label8.Text = "dx / dt = "
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtY
        '
        Me.txtY.Location = New System.Drawing.Point(396, 160)
        Me.txtY.Name = "txtY"
        Me.txtY.Size = New System.Drawing.Size(59, 21)
        Me.txtY.TabIndex = 22
        Me.txtY.Text = ""
        Me.txtY.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label9
        '
        Me.Label9.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label9.Location = New System.Drawing.Point(344, 160)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(48, 21)
        Me.Label9.TabIndex = 21
        Me.Label9.Text = "y( t0 ) = "
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtYDot
        '
        Me.txtYDot.Location = New System.Drawing.Point(92, 160)
        Me.txtYDot.Name = "txtYDot"
        Me.txtYDot.Size = New System.Drawing.Size(240, 21)
        Me.txtYDot.TabIndex = 20
        Me.txtYDot.Text = ""
        '
        'Label10
        '
        Me.Label10.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label10.Location = New System.Drawing.Point(40, 160)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(48, 21)
        Me.Label10.TabIndex = 19
        Me.Label10.Text = "dy / dt = "
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtZ
        '
        Me.txtZ.Location = New System.Drawing.Point(396, 192)
        Me.txtZ.Name = "txtZ"
        Me.txtZ.Size = New System.Drawing.Size(59, 21)
        Me.txtZ.TabIndex = 26
        Me.txtZ.Text = ""
        Me.txtZ.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label11
        '
        Me.Label11.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label11.Location = New System.Drawing.Point(344, 192)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(48, 21)
        Me.Label11.TabIndex = 25
        Me.Label11.Text = "z( t0 ) = "
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtZDot
        '
        Me.txtZDot.Location = New System.Drawing.Point(92, 192)
        Me.txtZDot.Name = "txtZDot"
        Me.txtZDot.Size = New System.Drawing.Size(240, 21)
        Me.txtZDot.TabIndex = 24
        Me.txtZDot.Text = ""
        '
        'Label12
        '
        Me.Label12.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label12.Location = New System.Drawing.Point(40, 192)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(48, 21)
        Me.Label12.TabIndex = 23
        Me.Label12.Text = "dz / dt = "
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnHelp
        '
        Me.btnHelp.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnHelp.Location = New System.Drawing.Point(356, 352)
        Me.btnHelp.Name = "btnHelp"
        Me.btnHelp.TabIndex = 27
        Me.btnHelp.Text = "&Help"
        '
        'txtT0
        '
        Me.txtT0.Location = New System.Drawing.Point(156, 232)
        Me.txtT0.Name = "txtT0"
        Me.txtT0.Size = New System.Drawing.Size(59, 21)
        Me.txtT0.TabIndex = 29
        Me.txtT0.Text = ""
        Me.txtT0.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label13
        '
        Me.Label13.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label13.Location = New System.Drawing.Point(108, 232)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(48, 21)
        Me.Label13.TabIndex = 28
        Me.Label13.Text = "t0  = "
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtT1
        '
        Me.txtT1.Location = New System.Drawing.Point(332, 232)
        Me.txtT1.Name = "txtT1"
        Me.txtT1.Size = New System.Drawing.Size(59, 21)
        Me.txtT1.TabIndex = 31
        Me.txtT1.Text = ""
        Me.txtT1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label14
        '
        Me.Label14.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label14.Location = New System.Drawing.Point(284, 232)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(48, 21)
        Me.Label14.TabIndex = 30
        Me.Label14.Text = "t1 = "
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtFt
        '
        Me.txtFt.Location = New System.Drawing.Point(153, 272)
        Me.txtFt.Name = "txtFt"
        Me.txtFt.Size = New System.Drawing.Size(240, 21)
        Me.txtFt.TabIndex = 33
        Me.txtFt.Text = ""
        '
        'Label15
        '
        Me.Label15.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label15.Location = New System.Drawing.Point(105, 272)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(48, 21)
        Me.Label15.TabIndex = 32
        Me.Label15.Text = "f( t ) = "
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'frmCreateSystem
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 14)
        Me.ClientSize = New System.Drawing.Size(498, 394)
        Me.ControlBox = False
        Me.Controls.Add(Me.txtFt)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.txtT1)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.txtT0)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.btnHelp)
        Me.Controls.Add(Me.txtZ)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.txtZDot)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.txtY)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.txtYDot)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.txtX)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.txtXDot)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.txtW)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txtWDot)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.txtV)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtVDot)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.btnViewRecognizedFunctions)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnAccept)
        Me.Controls.Add(Me.txtU)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtUDot)
        Me.Controls.Add(Me.Label1)
        Me.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCreateSystem"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = " "
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class

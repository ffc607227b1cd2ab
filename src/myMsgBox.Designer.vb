Partial Class myMsgBox

#Region " Eliminates default form stuff "

   'Dispose() overriddden to eliminate components defined in the designer
   Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
      If disposing Then
         If Not (components Is Nothing) Then
            components.Dispose()
         End If
      End If
      MyBase.Dispose(disposing)
   End Sub

#End Region

#Region " Component Designer Defined "

   Friend WithEvents lblText As System.Windows.Forms.Label
   Friend WithEvents Panel1 As System.Windows.Forms.Panel
   Friend WithEvents pnlIconContainer As System.Windows.Forms.Panel
   Friend WithEvents pnlIcon As System.Windows.Forms.Panel
   Friend WithEvents btn1 As System.Windows.Forms.Button
   Friend WithEvents btn2 As System.Windows.Forms.Button
   Friend WithEvents btn3 As System.Windows.Forms.Button
   Private components As System.ComponentModel.IContainer
   Friend WithEvents tmrBlinkText As System.Windows.Forms.Timer

   <System.Diagnostics.DebuggerStepThrough()> _
   Private Sub InitializeComponent()
      Me.components = New System.ComponentModel.Container
      Me.lblText = New System.Windows.Forms.Label
      Me.btn1 = New System.Windows.Forms.Button
      Me.Panel1 = New System.Windows.Forms.Panel
      Me.pnlIconContainer = New System.Windows.Forms.Panel
      Me.pnlIcon = New System.Windows.Forms.Panel
      Me.btn2 = New System.Windows.Forms.Button
      Me.btn3 = New System.Windows.Forms.Button
      Me.tmrBlinkText = New System.Windows.Forms.Timer(Me.components)
      Me.Panel1.SuspendLayout()
      Me.pnlIconContainer.SuspendLayout()
      Me.SuspendLayout()
      '
      'lblText
      '
      Me.lblText.Dock = System.Windows.Forms.DockStyle.Fill
      Me.lblText.Location = New System.Drawing.Point(10, 0)
      Me.lblText.Name = "lblText"
      Me.lblText.Size = New System.Drawing.Size(384, 64)
      Me.lblText.TabIndex = 0
      Me.lblText.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
      '
      'btn1
      '
      Me.btn1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.btn1.Location = New System.Drawing.Point(53, 72)
      Me.btn1.Name = "btn1"
      Me.btn1.TabIndex = 1
      Me.btn1.Text = "btn1"
      '
      'Panel1
      '
      Me.Panel1.Controls.Add(Me.lblText)
      Me.Panel1.Controls.Add(Me.pnlIconContainer)
      Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
      Me.Panel1.Location = New System.Drawing.Point(0, 0)
      Me.Panel1.Name = "Panel1"
      Me.Panel1.Size = New System.Drawing.Size(394, 64)
      Me.Panel1.TabIndex = 2
      '
      'pnlIconContainer
      '
      Me.pnlIconContainer.Controls.Add(Me.pnlIcon)
      Me.pnlIconContainer.Dock = System.Windows.Forms.DockStyle.Left
      Me.pnlIconContainer.Location = New System.Drawing.Point(0, 0)
      Me.pnlIconContainer.Name = "pnlIconContainer"
      Me.pnlIconContainer.Size = New System.Drawing.Size(10, 64)
      Me.pnlIconContainer.TabIndex = 0
      '
      'pnlIcon
      '
      Me.pnlIcon.Location = New System.Drawing.Point(24, 28)
      Me.pnlIcon.Name = "pnlIcon"
      Me.pnlIcon.Size = New System.Drawing.Size(44, 28)
      Me.pnlIcon.TabIndex = 0
      '
      'btn2
      '
      Me.btn2.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.btn2.Location = New System.Drawing.Point(153, 72)
      Me.btn2.Name = "btn2"
      Me.btn2.TabIndex = 3
      Me.btn2.Text = "btn2"
      '
      'btn3
      '
      Me.btn3.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.btn3.Location = New System.Drawing.Point(253, 72)
      Me.btn3.Name = "btn3"
      Me.btn3.TabIndex = 4
      Me.btn3.Text = "btn3"
      '
      'tmrBlinkText
      '
      Me.tmrBlinkText.Interval = 750
      '
      'myMsgBox
      '
      Me.AcceptButton = Me.btn1
      Me.AutoScaleBaseSize = New System.Drawing.Size(6, 16)
      Me.ClientSize = New System.Drawing.Size(394, 115)
      Me.Controls.Add(Me.btn3)
      Me.Controls.Add(Me.btn2)
      Me.Controls.Add(Me.Panel1)
      Me.Controls.Add(Me.btn1)
      Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
      Me.KeyPreview = True
      Me.MaximizeBox = False
      Me.MinimizeBox = False
      Me.Name = "myMsgBox"
      Me.ShowInTaskbar = False
      Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
      Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
      Me.TopMost = True
      Me.Panel1.ResumeLayout(False)
      Me.pnlIconContainer.ResumeLayout(False)
      Me.ResumeLayout(False)

   End Sub

#End Region

End Class

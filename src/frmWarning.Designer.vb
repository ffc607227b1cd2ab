Partial Class frmWarning
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents btnAccept As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents lblWarning As System.Windows.Forms.Label
    Friend WithEvents rdoChangeStepSize As System.Windows.Forms.RadioButton
    Friend WithEvents rdoCancel As System.Windows.Forms.RadioButton
    Friend WithEvents rdoProceed As System.Windows.Forms.RadioButton
    Friend WithEvents rdoChangeT1 As System.Windows.Forms.RadioButton
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.rdoProceed = New System.Windows.Forms.RadioButton()
        Me.btnAccept = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.rdoChangeT1 = New System.Windows.Forms.RadioButton()
        Me.rdoChangeStepSize = New System.Windows.Forms.RadioButton()
        Me.rdoCancel = New System.Windows.Forms.RadioButton()
        Me.lblWarning = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'rdoProceed
        '
        Me.rdoProceed.Checked = True
        Me.rdoProceed.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rdoProceed.Location = New System.Drawing.Point(136, 106)
        Me.rdoProceed.Name = "rdoProceed"
        Me.rdoProceed.Size = New System.Drawing.Size(115, 24)
        Me.rdoProceed.TabIndex = 0
        Me.rdoProceed.TabStop = True
        Me.rdoProceed.Text = "Proceed"
        Me.ToolTip1.SetToolTip(Me.rdoProceed, "Prints the screen to printer")
        '
        'btnAccept
        '
        Me.btnAccept.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnAccept.Location = New System.Drawing.Point(111, 219)
        Me.btnAccept.Name = "btnAccept"
        Me.btnAccept.TabIndex = 3
        Me.btnAccept.Text = "&Accept"
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnCancel.Location = New System.Drawing.Point(215, 219)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(61, 23)
        Me.btnCancel.TabIndex = 4
        Me.btnCancel.Text = "&Cancel"
        '
        'rdoChangeT1
        '
        Me.rdoChangeT1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rdoChangeT1.Location = New System.Drawing.Point(136, 132)
        Me.rdoChangeT1.Name = "rdoChangeT1"
        Me.rdoChangeT1.Size = New System.Drawing.Size(115, 24)
        Me.rdoChangeT1.TabIndex = 6
        Me.rdoChangeT1.Text = "Change t1"
        Me.ToolTip1.SetToolTip(Me.rdoChangeT1, "Prints the screen to a bitmap file")
        '
        'rdoChangeStepSize
        '
        Me.rdoChangeStepSize.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rdoChangeStepSize.Location = New System.Drawing.Point(136, 158)
        Me.rdoChangeStepSize.Name = "rdoChangeStepSize"
        Me.rdoChangeStepSize.Size = New System.Drawing.Size(115, 24)
        Me.rdoChangeStepSize.TabIndex = 8
        Me.rdoChangeStepSize.Text = "Change stepsize"
        Me.ToolTip1.SetToolTip(Me.rdoChangeStepSize, "Prints the screen to a bitmap file")
        '
        'rdoCancel
        '
        Me.rdoCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rdoCancel.Location = New System.Drawing.Point(136, 184)
        Me.rdoCancel.Name = "rdoCancel"
        Me.rdoCancel.Size = New System.Drawing.Size(115, 24)
        Me.rdoCancel.TabIndex = 9
        Me.rdoCancel.Text = "Cancel"
        Me.ToolTip1.SetToolTip(Me.rdoCancel, "Prints the screen to a bitmap file")
        '
        'lblWarning
        '
        Me.lblWarning.ForeColor = System.Drawing.Color.Red
        Me.lblWarning.Location = New System.Drawing.Point(8, 5)
        Me.lblWarning.Name = "lblWarning"
        Me.lblWarning.Size = New System.Drawing.Size(372, 88)
        Me.lblWarning.TabIndex = 7
        Me.lblWarning.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'frmWarning
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 14)
        Me.ClientSize = New System.Drawing.Size(388, 247)
        Me.Controls.Add(Me.rdoCancel)
        Me.Controls.Add(Me.rdoChangeStepSize)
        Me.Controls.Add(Me.lblWarning)
        Me.Controls.Add(Me.rdoChangeT1)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnAccept)
        Me.Controls.Add(Me.rdoProceed)
        Me.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmWarning"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "frmWarning"
        Me.ResumeLayout(False)

    End Sub

End Class

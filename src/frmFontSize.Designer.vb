Option Strict Off
Option Explicit On
Partial Public Class frmFontSize
	Inherits System.Windows.Forms.Form

	'Form overrides dispose to clean up the component list.
	Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Friend WithEvents btnAccept As System.Windows.Forms.Button
	Friend WithEvents btnCancel As System.Windows.Forms.Button
	Friend WithEvents cboFontSize As System.Windows.Forms.ComboBox
	Friend WithEvents cboBold As System.Windows.Forms.CheckBox
	Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
	Friend WithEvents Label3 As System.Windows.Forms.Label
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Me.btnAccept = New System.Windows.Forms.Button
		Me.btnCancel = New System.Windows.Forms.Button
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.cboBold = New System.Windows.Forms.CheckBox
		Me.Label3 = New System.Windows.Forms.Label
        Me.cboFontSize = New System.Windows.Forms.ComboBox
        Me.SuspendLayout()
        '
        'btnAccept
        '
        Me.btnAccept.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnAccept.Location = New System.Drawing.Point(22, 80)
        Me.btnAccept.Name = "btnAccept"
        Me.btnAccept.TabIndex = 3
        Me.btnAccept.Text = "&Accept"
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnCancel.Location = New System.Drawing.Point(126, 80)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(61, 23)
        Me.btnCancel.TabIndex = 4
        Me.btnCancel.Text = "&Cancel"
        '
        'cboBold
        '
        Me.cboBold.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cboBold.Location = New System.Drawing.Point(140, 24)
        Me.cboBold.Name = "cboBold"
        Me.cboBold.Size = New System.Drawing.Size(48, 24)
        Me.cboBold.TabIndex = 108
        Me.cboBold.Text = "Bold"
        '
        'Label3
        '
        Me.Label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label3.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label3.Location = New System.Drawing.Point(20, 28)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(56, 23)
        Me.Label3.TabIndex = 107
        Me.Label3.Text = "Font size"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.BottomRight
        Me.ToolTip1.SetToolTip(Me.Label3, "The font size used when numerics are viewed")
        '
        'cboFontSize
        '
        Me.cboFontSize.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboFontSize.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFontSize.Items.AddRange(New Object() {"9", "10", "11", "12", "14", "16", "18", "20"})
        Me.cboFontSize.Location = New System.Drawing.Point(84, 24)
        Me.cboFontSize.Name = "cboFontSize"
        Me.cboFontSize.Size = New System.Drawing.Size(40, 23)
        Me.cboFontSize.TabIndex = 106
        Me.ToolTip1.SetToolTip(Me.cboFontSize, "The font size used when numerics are viewed")
        '
        'frmFontSize
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 14)
        Me.ClientSize = New System.Drawing.Size(208, 126)
        Me.Controls.Add(Me.cboBold)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.cboFontSize)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnAccept)
        Me.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmFontSize"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frmPrint"
        Me.ResumeLayout(False)

	End Sub
End Class

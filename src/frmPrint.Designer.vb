Partial Class frmPrint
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

    Friend WithEvents rdoToPrinter As System.Windows.Forms.RadioButton
    Friend WithEvents btnAccept As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents cboFileType As System.Windows.Forms.ComboBox
    Friend WithEvents rdoPrintToFile As System.Windows.Forms.RadioButton

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmPrint))
        Me.rdoToPrinter = New System.Windows.Forms.RadioButton
        Me.btnAccept = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cboFileType = New System.Windows.Forms.ComboBox
        Me.rdoPrintToFile = New System.Windows.Forms.RadioButton
        Me.SuspendLayout()
        '
        'rdoToPrinter
        '
        Me.rdoToPrinter.Checked = True
        Me.rdoToPrinter.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rdoToPrinter.Location = New System.Drawing.Point(24, 8)
        Me.rdoToPrinter.Name = "rdoToPrinter"
        Me.rdoToPrinter.TabIndex = 0
        Me.rdoToPrinter.TabStop = True
        Me.rdoToPrinter.Text = "Print to Printer"
        Me.ToolTip1.SetToolTip(Me.rdoToPrinter, "Prints the screen to printer")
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
        'cboFileType
        '
        Me.cboFileType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFileType.Items.AddRange(New Object() {"BMP", "GIF", "JPG", "PNG", "TIFF", "WMF"})
        Me.cboFileType.Location = New System.Drawing.Point(120, 40)
        Me.cboFileType.Name = "cboFileType"
        Me.cboFileType.Size = New System.Drawing.Size(64, 23)
        Me.cboFileType.TabIndex = 5
        '
        'rdoPrintToFile
        '
        Me.rdoPrintToFile.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rdoPrintToFile.Location = New System.Drawing.Point(24, 40)
        Me.rdoPrintToFile.Name = "rdoPrintToFile"
        Me.rdoPrintToFile.Size = New System.Drawing.Size(88, 24)
        Me.rdoPrintToFile.TabIndex = 6
        Me.rdoPrintToFile.Text = "Print to File"
        Me.ToolTip1.SetToolTip(Me.rdoPrintToFile, "Prints the screen to a bitmap file")
        '
        'frmPrint
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 14)
        Me.ClientSize = New System.Drawing.Size(208, 126)
        Me.Controls.Add(Me.rdoPrintToFile)
        Me.Controls.Add(Me.cboFileType)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnAccept)
        Me.Controls.Add(Me.rdoToPrinter)
        Me.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPrint"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frmPrint"
        Me.ResumeLayout(False)

    End Sub

End Class

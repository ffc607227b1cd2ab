' A modal dialog for picking a font size and a bold setting for seven text boxes on frmSystems.
' Load fills the controls from frmSystems' shared msngFontSize and mblnBold. Accept writes the
' choices back to those fields and rebuilds the text boxes' fonts. Cancel only sets the dialog
' result, so nothing on frmSystems changes.
Option Strict Off
Option Explicit On
Public Class frmFontSize

	Public Sub New()
		MyBase.New()
		
		'This call is required by the Windows Form Designer.
		InitializeComponent()
		
	End Sub
	
	Public Shared mcboFileType As ComboBox
	
	Private Sub rdoPrintToBMPFile_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
		
	End Sub
	
	Private Sub btnAccept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAccept.Click
        ' Setting DialogResult closes the modal dialog once this handler returns, so the font
        ' updates below still run first.
        DialogResult = DialogResult.OK
        ' With no selection the earlier size stays. The item is converted to the Single field
        ' implicitly, which Option Strict Off allows.
        If cboFontSize.SelectedItem IsNot Nothing Then frmSystems.msngFontSize = cboFontSize.SelectedItem

        ' Each of the seven text boxes gets a new Arial font at the same size in points. The two
        ' branches differ only in the style and the flag they store.
        If cboBold.Checked Then
            frmSystems.mtxtUDot.Font = New System.Drawing.Font("Arial", frmSystems.msngFontSize, FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))
            frmSystems.mtxtVDot.Font = New System.Drawing.Font("Arial", frmSystems.msngFontSize, FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))
            frmSystems.mtxtWDot.Font = New System.Drawing.Font("Arial", frmSystems.msngFontSize, FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))
            frmSystems.mtxtXDot.Font = New System.Drawing.Font("Arial", frmSystems.msngFontSize, FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))
            frmSystems.mtxtYDot.Font = New System.Drawing.Font("Arial", frmSystems.msngFontSize, FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))
            frmSystems.mtxtZDot.Font = New System.Drawing.Font("Arial", frmSystems.msngFontSize, FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))
            frmSystems.mtxtFt.Font = New System.Drawing.Font("Arial", frmSystems.msngFontSize, FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))
            ' Storing the flag lets the Load handler tick the box again the next time this dialog
            ' opens.
            frmSystems.mblnBold = True
        Else
            frmSystems.mtxtUDot.Font = New System.Drawing.Font("Arial", frmSystems.msngFontSize, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
            frmSystems.mtxtVDot.Font = New System.Drawing.Font("Arial", frmSystems.msngFontSize, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
            frmSystems.mtxtWDot.Font = New System.Drawing.Font("Arial", frmSystems.msngFontSize, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
            frmSystems.mtxtXDot.Font = New System.Drawing.Font("Arial", frmSystems.msngFontSize, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
            frmSystems.mtxtYDot.Font = New System.Drawing.Font("Arial", frmSystems.msngFontSize, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
            frmSystems.mtxtZDot.Font = New System.Drawing.Font("Arial", frmSystems.msngFontSize, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
            frmSystems.mtxtFt.Font = New System.Drawing.Font("Arial", frmSystems.msngFontSize, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
            frmSystems.mblnBold = False
        End If
    End Sub
	
	Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        DialogResult = DialogResult.Cancel
    End Sub
	
	Private Sub frmFontSize_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
		' An entry is selected only if an item equals this string, e.g. a size of 10 needs an item
		' "10".
		cboFontSize.SelectedItem = frmSystems.msngFontSize.ToString

        ' Puts the checkbox back in step with the style that was last accepted.
        If frmSystems.mblnBold = True Then
            cboBold.Checked = True
        Else
            cboBold.Checked = False
        End If
		
	End Sub
End Class

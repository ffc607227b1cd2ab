' Output dialog that lets the user send a plot to the printer or to a file and pick the file type.
' Callers set the shared mblnHidePrintToPrinter before showing it to force file output. They then
' read the outcome from DialogResult and the chosen type through the shared mcboFileType, which
' Load points at this dialog's combo box.
Imports VB = Microsoft.VisualBasic
Imports System.Windows.Forms
Imports System.Resources

Public Class frmPrint
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

    ''' <summary>
    ''' Shared, so it keeps pointing at the most recently loaded dialog's combo box after that
    ''' dialog closes.
    ''' </summary>
    Public Shared mcboFileType As ComboBox
    Public Shared mblnHidePrintToPrinter As Boolean

    Private Sub rdoPrintToBMPFile_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub


    ''' <summary>
    ''' Setting DialogResult closes a modally shown dialog and passes OK to the caller.
    ''' </summary>
    Private Sub btnAccept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAccept.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel

    End Sub

    Private Sub frmPrint_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        cboFileType.Enabled = False
        If mblnHidePrintToPrinter = True Then
            rdoToPrinter.Enabled = False
            rdoPrintToFile.Checked = True
            cboFileType.Enabled = True
        Else
            rdoToPrinter.Enabled = True
            rdoToPrinter.Checked = True
        End If
        mcboFileType = cboFileType
        cboFileType.SelectedIndex = 0   ' Set default to BMP format
    End Sub

    Private Sub rdoPrintToFile_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoPrintToFile.CheckedChanged
        If Me.rdoPrintToFile.Checked = True Then
            Me.cboFileType.Enabled = True
        Else
            Me.cboFileType.Enabled = False
        End If
    End Sub

End Class

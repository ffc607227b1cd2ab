Option Strict On
Partial Public Class frmCreateSystem

#Region " Public "

    ''' <summary>
    ''' Leaves mblnIsNew False, so the title says Edit.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    Private Sub frmCreateSystem_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Needs the dialog shown with an owner, or Owner is Nothing and this throws.
        Me.Icon = Me.Owner.Icon
        If mblnIsNew Then Me.Text = " Create System" Else Me.Text = " Edit System"
    End Sub

    Public Sub New(ByVal which As Boolean)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        mblnIsNew = which
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub btnAccept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAccept.Click

    End Sub

    Private Sub txtU_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtU.KeyPress, txtV.KeyPress, txtW.KeyPress, txtX.KeyPress, txtY.KeyPress, txtZ.KeyPress
        Dim txt As TextBox = CType(sender, TextBox)
        ' Allows digits, control keys like Backspace, and at most one "-" and one "."; And binds
        ' before Or, so "1.5" rejects another ".".
        If Not (Char.IsDigit(e.KeyChar) Or Char.IsControl(e.KeyChar) Or _
                (e.KeyChar.ToString = "-") And txt.Text.IndexOf("-") = -1 Or _
                (e.KeyChar.ToString = ".") And txt.Text.IndexOf(".") = -1) Then e.Handled = True
    End Sub
#End Region

#Region " Private "
    Public mblnIsNew As Boolean 'used to determine if it is a new model or editing.
#End Region

End Class

''' <summary>
''' Keeps a form open while a long computation runs: between Disable and Enable a close from the
''' title bar is cancelled.
''' </summary>
Public Class CloseButton
    Private Shared mcolDisabled As New System.Collections.Generic.List(Of Form)

    Public Shared Sub Disable(ByVal frm As Form)
        If mcolDisabled.Contains(frm) Then Exit Sub
        mcolDisabled.Add(frm)
        AddHandler frm.FormClosing, AddressOf Form_Closing
    End Sub

    Public Shared Sub Enable(ByVal frm As Form)
        If mcolDisabled.Remove(frm) Then RemoveHandler frm.FormClosing, AddressOf Form_Closing
    End Sub

    Private Shared Sub Form_Closing(ByVal sender As Object, ByVal e As FormClosingEventArgs)
        If e.CloseReason = CloseReason.UserClosing Then e.Cancel = True
    End Sub
End Class

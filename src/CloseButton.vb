''' <summary>
''' Keeps a form open while a long computation runs: between Disable and Enable a close from the
''' title bar never reaches the form. The window manager's close comes through the message loop
''' as a WM_CLOSE, which a message filter drops for the disabled forms, so neither OnClosing nor
''' FormClosing runs; a Close() from code is sent to the form directly and still closes it.
''' </summary>
Public Class CloseButton
    Implements IMessageFilter

    Private Const WM_CLOSE As Integer = &H10
    Private Shared mcolDisabled As New System.Collections.Generic.List(Of Form)
    Private Shared mobjFilter As New CloseButton

    Public Shared Sub Disable(ByVal frm As Form)
        If mcolDisabled.Contains(frm) Then Exit Sub
        If mcolDisabled.Count = 0 Then Application.AddMessageFilter(mobjFilter)
        mcolDisabled.Add(frm)
    End Sub

    Public Shared Sub Enable(ByVal frm As Form)
        If mcolDisabled.Remove(frm) AndAlso mcolDisabled.Count = 0 Then Application.RemoveMessageFilter(mobjFilter)
    End Sub

    Public Function PreFilterMessage(ByRef m As Message) As Boolean Implements IMessageFilter.PreFilterMessage
        If m.Msg <> WM_CLOSE Then Return False
        For Each frm As Form In mcolDisabled
            If frm.IsHandleCreated AndAlso frm.Handle = m.HWnd Then Return True
        Next
        Return False
    End Function
End Class

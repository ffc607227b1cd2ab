''' <summary>
''' A last-in, first-out stack of strings. The plot windows keep one for each window limit, so
''' that Undo can restore the limits from before a zoom.
''' </summary>
Public Class clsStack
    Private mcolItems As New System.Collections.Generic.List(Of String)

    Public Sub Push(ByVal strItem As String)
        mcolItems.Add(strItem)
    End Sub

    Public Function Pop() As String
        Dim strItem As String = mcolItems(mcolItems.Count - 1)
        mcolItems.RemoveAt(mcolItems.Count - 1)
        Return strItem
    End Function

    Public ReadOnly Property Count() As Integer
        Get
            Return mcolItems.Count
        End Get
    End Property

    Public Sub Empty()
        mcolItems.Clear()
    End Sub
End Class

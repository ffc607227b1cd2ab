Imports System.Drawing.Printing

''' <summary>
''' Prints a text line by line inside the margins, page after page, in the chosen Font.
''' </summary>
Public Class TextPrint
    Inherits PrintDocument

    ''' <summary>
    ''' mintNextLine carries over between OnPrintPage calls and holds the first line of the next
    ''' page.
    ''' </summary>
    Private mstrLines() As String
    Private mintNextLine As Integer

    Public Property Font As Font = New Font("courier new", 10)

    Public Sub New(ByVal text As String)
        ' CRLF is replaced first so that it is not counted as two line breaks. For example, "a"
        ' CRLF "b" gives "a" and "b". A trailing break adds an empty last line.
        mstrLines = text.Replace(vbCrLf, vbLf).Replace(vbCr, vbLf).Split(CChar(vbLf))
    End Sub

    Protected Overrides Sub OnBeginPrint(ByVal e As PrintEventArgs)
        MyBase.OnBeginPrint(e)
        ' Resetting here lets the same document be printed again from its first line, for example
        ' after a preview.
        mintNextLine = 0
    End Sub

    Protected Overrides Sub OnPrintPage(ByVal e As PrintPageEventArgs)
        MyBase.OnPrintPage(e)
        Dim sngY As Single = e.MarginBounds.Top
        Dim sngLineHeight As Single = Font.GetHeight(e.Graphics)
        ' A line is drawn only if it fits completely. For example, with a margin height of 100 and
        ' a line height of 16, six lines fit on a page.
        Do While mintNextLine < mstrLines.Length AndAlso sngY + sngLineHeight <= e.MarginBounds.Bottom
            e.Graphics.DrawString(mstrLines(mintNextLine), Font, Brushes.Black, e.MarginBounds.Left, sngY)
            sngY += sngLineHeight
            mintNextLine += 1
        Loop
        e.HasMorePages = mintNextLine < mstrLines.Length
    End Sub
End Class

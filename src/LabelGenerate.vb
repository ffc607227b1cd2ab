' Draws text labels onto a plot's Graphics surface and builds range strings for those labels. Each
' Draw method measures the text, renders it into a bitmap of exactly that size, and copies the
' bitmap unscaled to the given point. The DrawText helpers work out centred positions and then
' call those Draw methods with the shared font and brush. ConstructLabelString and
' StripTrailingZeros format numeric bounds without superfluous zeros.
Imports System.Drawing.Drawing2D
Imports System.Drawing.Text
Imports System.Drawing.Printing
Imports System.Math
Imports SPB.Math
Imports SPB.Collections

Public Class LabelGenerate


#Region "Variables"

#End Region
    ''' <summary>
    ''' The DrawText helpers share this brush and font, so changing either one restyles every label
    ''' drawn afterwards.
    ''' </summary>
    Public Shared mBrush As SolidBrush = New SolidBrush(Color.BlueViolet)
    Public Shared mFont As Font = New Font("Ariel", 10, FontStyle.Bold)
    Public Shared mblnUP As Boolean
    Public Shared mblnPlot2 As Boolean

    Public Shared Sub DrawVerticalUp(ByVal G As Graphics, ByVal strText As String, ByVal font As Font, ByVal brush As Brush, ByVal fX As Double, ByVal fY As Double)
        Dim intWidth As Integer, intHeight As Integer, G2 As Graphics
        Dim targetRect As Rectangle
        Dim SF As New StringFormat
        Dim s As New SizeF
        Dim bmp As Bitmap
        SF.FormatFlags = StringFormatFlags.DirectionVertical
        ' With DirectionVertical set, the measured size has the text's length along the height, so
        ' the bitmap below fits the rotated text.
        s = G.MeasureString(strText, font, 2000, SF)
        intWidth = CInt(s.Width)
        intHeight = CInt(s.Height)

        bmp = New Bitmap(intWidth, intHeight)
        bmp.MakeTransparent(Color.White)
        G2 = Graphics.FromImage(bmp)

        G2.DrawString(strText, font, brush, 0.0F, 0.0F, SF)

        ' DirectionVertical lays text out reading downward, and a 180-degree turn makes it read
        ' bottom to top, as on a left-hand y-axis.
        bmp.RotateFlip(RotateFlipType.Rotate180FlipNone)

        ' The rectangle matches the bitmap's size so DrawImage copies pixels without scaling, and
        ' the Double coordinates are rounded to whole pixels.
        targetRect = New Rectangle(CInt(fX), CInt(fY), intWidth, intHeight)

        G.DrawImage(bmp, targetRect, 0, 0, intWidth, intHeight, GraphicsUnit.Pixel)
        G2.Dispose()
        bmp.Dispose()
        SF.Dispose()
    End Sub

    ''' <summary>
    ''' Same steps as DrawVerticalUp but without the rotation, so the label reads top to bottom.
    ''' </summary>
    Public Shared Sub DrawVerticalDown(ByVal G As Graphics, ByVal strText As String, ByVal font As Font, ByVal brush As Brush, ByVal fX As Double, ByVal fY As Double)
        Dim intWidth As Integer, intHeight As Integer, G2 As Graphics
        Dim targetRect As Rectangle
        Dim SF As New StringFormat
        Dim s As New SizeF
        Dim bmp As Bitmap
        SF.FormatFlags = StringFormatFlags.DirectionVertical
        s = G.MeasureString(strText, font, 2000, SF)
        intWidth = CInt(s.Width)
        intHeight = CInt(s.Height)

        bmp = New Bitmap(intWidth, intHeight)
        bmp.MakeTransparent(Color.White)
        G2 = Graphics.FromImage(bmp)

        G2.DrawString(strText, font, brush, 0.0F, 0.0F, SF)

        targetRect = New Rectangle(CInt(fX), CInt(fY), intWidth, intHeight)

        G.DrawImage(bmp, targetRect, 0, 0, intWidth, intHeight, GraphicsUnit.Pixel)
        G2.Dispose()
        bmp.Dispose()
    End Sub

    Public Shared Sub DrawHorizontal(ByVal G As Graphics, ByVal strText As String, ByVal font As Font, ByVal brush As Brush, ByVal fX As Double, ByVal fY As Double)
        Dim intWidth As Integer, intHeight As Integer, G2 As Graphics
        Dim targetRect As Rectangle
        Dim SF As New StringFormat
        Dim s As New SizeF
        Dim bmp As Bitmap

        s = G.MeasureString(strText, font, 2000, SF)
        ' The bitmap is made two pixels wider than the measured string.
        intWidth = CInt(s.Width) + 2
        intHeight = CInt(s.Height)

        bmp = New Bitmap(intWidth, intHeight)
        bmp.MakeTransparent(Color.White)
        G2 = Graphics.FromImage(bmp)

        ' No StringFormat is passed here, so the text is laid out horizontally by default.
        G2.DrawString(strText, font, brush, 0.0F, 0.0F)

        targetRect = New Rectangle(CInt(fX), CInt(fY), intWidth, intHeight)

        G.DrawImage(bmp, targetRect, 0, 0, intWidth, intHeight, GraphicsUnit.Pixel)
        G2.Dispose()
        bmp.Dispose()
    End Sub

    Public Shared Sub DrawTextLowerMiddle(ByVal G As Graphics, ByVal strText As String, ByVal intPlotWidth As Integer, ByVal intPlotHeight As Integer)
        Dim fX As Single, fY As Single
        Dim stringSize As SizeF

        stringSize = G.MeasureString(strText, mFont)


        ' This centres the text horizontally and sits it 2 pixels above the bottom edge. For
        ' example, a 400x300 plot with a 100x16 string gives fX = 150 and fY = 282.
        fX = (intPlotWidth - stringSize.Width) / 2
        fY = (intPlotHeight - stringSize.Height - 2)
        DrawHorizontal(G, strText, mFont, mBrush, fX, fY)
    End Sub

    Public Shared Sub DrawTextLeftMiddleUp(ByVal G As Graphics, ByVal strText As String, ByVal intPlotHeight As Integer)
        Dim SF As New StringFormat
        Dim fX As Single, fY As Single
        Dim stringSize As SizeF

        stringSize = G.MeasureString(strText, mFont)

        ' The upward label is placed 2 pixels from the left edge, while DrawTextLeftMiddleDown
        ' uses 0.
        fX = 2
        ' The string is measured horizontally, so its width becomes the vertical extent once drawn
        ' sideways. A 100-pixel string on a 300-pixel plot therefore gets fY = 100.
        fY = (intPlotHeight - stringSize.Width) / 2
        DrawVerticalUp(G, strText, mFont, mBrush, fX, fY)
    End Sub

    Public Shared Sub DrawTextLeftMiddleDown(ByVal G As Graphics, ByVal strText As String, ByVal intPlotHeight As Integer)
        Dim SF As New StringFormat
        Dim fX As Single, fY As Single
        Dim stringSize As SizeF

        stringSize = G.MeasureString(strText, mFont)

        fX = 0
        ' This uses the same centring as DrawTextLeftMiddleUp, with the horizontal width standing
        ' in for vertical length.
        fY = (intPlotHeight - stringSize.Width) / 2
        DrawVerticalDown(G, strText, mFont, mBrush, fX, fY)
    End Sub

    ''' <summary>
    ''' Produces "min &lt; variable &lt; max". For example, 0.5, 2, "x" and 3 places format to
    ''' "0.500" and "2.000", which strip to "0.5 &lt; x &lt; 2".
    ''' </summary>
    Public Shared Function ConstructLabelString(ByVal XMin As Double, ByVal Xmax As Double, ByVal Variable As String, ByVal NumberOfPlaces As Integer) As String
        Return StripTrailingZeros(FormatNumber(XMin, NumberOfPlaces)) & " < " & _
                    Variable & " < " & StripTrailingZeros(FormatNumber(Xmax, NumberOfPlaces))
    End Function

    ''' <summary>
    ''' Text with no "." is returned unchanged, so "100" keeps its zeros. Otherwise trailing zeros
    ''' are removed, and then a dangling point: "2.000" becomes "2" and "1.250" becomes "1.25".
    ''' </summary>
    Public Shared Function StripTrailingZeros(ByVal text As String) As String
        If (text.IndexOf(".") = -1) Then
            Return text
        End If
        While (text.Substring(text.Length - 1, 1) = "0")
            text = text.Substring(0, text.Length - 1)
        End While
        If (text.Substring(text.Length - 1, 1) = ".") Then
            text = text.Substring(0, text.Length - 1)
        End If
        Return text
    End Function


End Class

''' <summary>
''' Drives the main window as a user does: start it, type a system, press its buttons.
''' </summary>
Public Module Main
    Public Function StartMain() As frmSystems
        Dim frm As New frmSystems()
        frm.Show()
        Application.DoEvents()
        Return frm
    End Function

    ''' <summary>Types x' and y' with their initial values and t1, then presses Accept.</summary>
    Public Function Accept(ByVal xDot As String, ByVal yDot As String, ByVal x0 As String, ByVal y0 As String, ByVal t1 As String) As frmSystems
        Dim frm As frmSystems = StartMain()
        frm.txtXDot.Text = xDot
        frm.txtYDot.Text = yDot
        frm.txtX.Text = x0
        frm.txtY.Text = y0
        frm.txtT1.Text = t1
        frm.btnAccept.PerformClick()
        Return frm
    End Function

    ''' <summary>Presses the main window's button for plot window 1, 2 or 4 and returns that window.</summary>
    Public Function OpenPlot(ByVal frm As frmSystems, ByVal window As Integer) As Form
        Click(frm, "Plot " & window & If(window = 1, " Window", " Windows"))
        Return PlotWindow(window)
    End Function

    Public Function PlotWindow(ByVal window As Integer) As Form
        Return If(window = 1, frmPlot1.mfrm, If(window = 2, frmPlot2.mfrm, frmPlot4.mfrm))
    End Function

    Public Function Click(ByVal frm As Control, ByVal text As String) As Control
        Dim btn As Control = Ui.Find(frm, Function(c) TypeOf c Is Button AndAlso c.Text.Replace("&", "") = text)
        ' A button on a tab page is reached by choosing its tab first.
        Dim page As Control = btn.Parent
        Do Until page Is Nothing OrElse TypeOf page Is TabPage
            page = page.Parent
        Loop
        If page IsNot Nothing Then DirectCast(page.Parent, TabControl).SelectedTab = DirectCast(page, TabPage)
        DirectCast(btn, Button).PerformClick()
        Application.DoEvents()
        Return btn
    End Function

    ''' <summary>Pixels of the solution's blue in all picture boxes of the form.</summary>
    Public Function BluePixels(ByVal frm As Control) As Integer
        Dim count As Integer
        For Each c As Control In frm.Controls
            Dim pbo As PictureBox = TryCast(c, PictureBox)
            If pbo IsNot Nothing AndAlso pbo.Image IsNot Nothing Then count += BluePixels(DirectCast(pbo.Image, Bitmap))
            count += BluePixels(c)
        Next
        Return count
    End Function

    Public Function BluePixels(ByVal bmp As Bitmap) As Integer
        Dim count As Integer
        For x As Integer = 0 To bmp.Width - 1 Step 2
            For y As Integer = 0 To bmp.Height - 1
                Dim col As Color = bmp.GetPixel(x, y)
                If col.B > 180 And col.R < 80 And col.G < 80 Then count += 1
            Next
        Next
        Return count
    End Function
End Module

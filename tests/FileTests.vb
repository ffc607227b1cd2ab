Imports System.IO

Public Class FileTests
    ''' <summary>A file in a folder of its own that has a dot in its name.</summary>
    Private Shared Function TempFile(ByVal extension As String) As String
        ' Format N gives 32 hex digits with no dashes, so each call gets a folder of its own, and
        ' the dot before them puts a dot in the path ahead of the file's own.
        Dim folder As String = System.IO.Path.Combine(System.IO.Path.GetTempPath(), "systems-test." & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(folder)
        Return System.IO.Path.Combine(folder, "osc." & extension)
    End Function

    <Fact>
    Public Sub SavedSystemOpensAgainTheSame()
        Dim path As String = TempFile("syw")
        Ui.Run(Sub()
                   Dim frm As frmSystems = Main.Accept("y", "-a*x", "1", "0.5", "7")
                   ' Focus enters and then leaves txtA around the typing, as a user's would,
                   ' before the save; after reopening, txtA must read 2.
                   frm.txtA.Focus()
                   frm.txtA.Text = "2"
                   frm.txtS.Focus()
                   Ui.FileName = path
                   frm.StartFileSave()
                   Assert.True(File.Exists(path))
                   ' The title shows only the file's base name: osc.syw inside the dotted
                   ' systems-test folder appears as osc.
                   Assert.Equal(" Systems of ODEs (File: osc)", frm.Text)
                   Ui.Answer = DialogResult.Yes
                   ' New empties the equations, as the blank txtXDot shows, so every value checked
                   ' after StartFileOpen has to come from the saved file.
                   frm.btnNew.PerformClick()
                   Assert.Equal("", frm.txtXDot.Text)
                   frm.StartFileOpen()
                   Assert.Equal(" Systems of ODEs (File: osc)", frm.Text)
                   Assert.Equal("y", frm.txtXDot.Text)
                   Assert.Equal("-a*x", frm.txtYDot.Text)
                   Assert.Equal("1", frm.txtX.Text)
                   Assert.Equal("0.5", frm.txtY.Text)
                   Assert.Equal("7", frm.txtT1.Text)
                   Assert.Equal("2", frm.txtA.Text)
               End Sub)
        Directory.Delete(System.IO.Path.GetDirectoryName(path), True)
    End Sub

    <Theory>
    <InlineData(1, "en1")>
    <InlineData(2, "en2")>
    <InlineData(4, "en4")>
    Public Sub SavedEnvironmentReopensItsPlotWindow(ByVal window As Integer, ByVal extension As String)
        Dim path As String = TempFile(extension)
        Ui.Run(Sub()
                   Dim frm As frmSystems = Main.Accept("y", "-x", "1", "0", "10")
                   Dim plot As Form = Main.OpenPlot(frm, window)
                   ' These limits and the 780 by 660 size are the values the reopened window must
                   ' show again.
                   Ui.Find(plot, Function(c) c.Name = "txtXMax").Text = "5"
                   Ui.Find(plot, Function(c) c.Name = "txtTMin").Text = "-2"
                   Ui.Find(plot, Function(c) c.Name = "txtTMax").Text = "8"
                   plot.Size = New Size(780, 660)
                   DirectCast(Ui.Find(plot, Function(c) c.Name = "btnAcceptWindow"), Button).PerformClick()
                   Ui.FileName = path
                   DirectCast(Ui.Find(plot, Function(c) c.Name = "btnSaveEnvironment"), Button).PerformClick()
                   Assert.True(File.Exists(path))
                   plot.Close()
                   Ui.Answer = DialogResult.Yes
                   frm.btnNew.PerformClick()
                   Ui.FileName = path
                   frm.StartEnvFileOpen()
                   ' The window is looked up again through PlotWindow, since the one closed above
                   ' need not be the one StartEnvFileOpen shows.
                   plot = Main.PlotWindow(window)
                   Assert.True(plot.Visible)
                   Assert.Equal("5", Ui.Find(plot, Function(c) c.Name = "txtXMax").Text)
                   Assert.Equal("-2", Ui.Find(plot, Function(c) c.Name = "txtTMin").Text)
                   Assert.Equal("8", Ui.Find(plot, Function(c) c.Name = "txtTMax").Text)
                   Assert.Equal(780, plot.Width)
                   ' The environment file restores the equations as well: New cleared them, yet y'
                   ' reads -x again.
                   Assert.Equal("-x", frm.txtYDot.Text)
                   Main.Click(plot, "Plot")
                   ' BluePixels samples every second column and counts pixels with blue above 180
                   ' and red and green below 80, so more than 100 of them means the solution was
                   ' drawn.
                   Assert.True(Main.BluePixels(plot) > 100)
                   ' Every entry in Dialogs must mention Save, Open or delete; any other fails the
                   ' case.
                   Assert.Empty(Ui.Dialogs.FindAll(Function(d) Not d.Contains("Save") And Not d.Contains("Open") And Not d.Contains("delete")))
                   ' After File > New the window opens again at its own size.
                   plot.Close()
                   frm.btnNew.PerformClick()
                   frm = Main.Accept("y", "-x", "1", "0", "10")
                   Assert.NotEqual(780, Main.OpenPlot(frm, window).Width)
               End Sub)
        Directory.Delete(System.IO.Path.GetDirectoryName(path), True)
    End Sub
End Class

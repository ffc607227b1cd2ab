Imports System.IO

Public Class WebAndCaptureTests
    <Theory>
    <InlineData(1)>
    <InlineData(2)>
    <InlineData(4)>
    Public Sub PrintToPngFileShowsThePlottedCurve(ByVal window As Integer)
        ' Each window number gets its own file name, so the three cases never share a file, and
        ' deleting it first means the later existence check can only pass on a file written by
        ' this run.
        Dim path As String = System.IO.Path.Combine(System.IO.Path.GetTempPath(), "systems-plot" & window & ".png")
        File.Delete(path)
        Ui.Run(Sub()
                   Dim frm As frmSystems = Main.Accept("y", "-x", "1", "0", "10")
                   Dim plot As Form = Main.OpenPlot(frm, window)
                   Main.Click(plot, "Plot")
                   Ui.Pump(300)
                   ' The dialog handler is installed before Print is clicked, because the print
                   ' dialog appears during that click; it selects printing to a file and accepts
                   ' the dialog.
                   Ui.OnDialog = Sub(dlg As Form)
                                     Dim print As frmPrint = DirectCast(dlg, frmPrint)
                                     print.rdoPrintToFile.Checked = True
                                     print.cboFileType.SelectedIndex = 3
                                     print.btnAccept.PerformClick()
                                 End Sub
                   Ui.FileName = path
                   plot.Location = New Point(40, 30)
                   Main.Click(plot, "Print")
                   ' These checks run inside Ui.Run after the Print click has returned, so the
                   ' file must already be complete by then.
                   Assert.True(File.Exists(path))
                   ' The Using block disposes the bitmap, which releases the file before the final
                   ' delete.
                   Using bmp As New Bitmap(path)
                       ' More than 100 blue pixels counts as the drawn curve, and the image must
                       ' match the plot form's size exactly.
                       Assert.True(Main.BluePixels(bmp) > 100)
                       Assert.Equal(plot.Size, bmp.Size)
                   End Using
               End Sub)
        File.Delete(path)
    End Sub

    ''' <summary>Runs the action and returns the addresses that the stand-in browser got.</summary>
    Private Shared Function Browsed(ByVal action As Action) As String
        ' The log is deleted before the run so that output left by an earlier test cannot satisfy
        ' the wait below.
        Dim log As String = Path.Combine(Path.GetTempPath(), "systems-xdg-open.log")
        File.Delete(log)
        Environment.SetEnvironmentVariable("XDG_OPEN_LOG", log)
        Ui.Run(action)
        ' The loop polls 50 times at 100 ms, about five seconds, because the log can appear after
        ' Ui.Run returns; if it never appears, an empty string is returned and the callers'
        ' asserts fail.
        For i As Integer = 1 To 50
            If File.Exists(log) Then Return File.ReadAllText(log)
            Threading.Thread.Sleep(100)
        Next
        Return ""
    End Function

    <Fact>
    Public Sub HelpAndCreditsFromTheWebReachTheBrowser()
        ' The empty systems.chm exists only for this test, and the Finally block removes it even
        ' when an assertion fails.
        File.WriteAllText("systems.chm", "")
        Try
            Dim urls As String = Browsed(Sub()
                                             Dim frm As frmSystems = Main.StartMain()
                                             frm.mnuHelpWeb.PerformClick()
                                             frm.mnuHelpHelp.PerformClick()
                                             frm.mnuCredits.PerformClick()
                                             ' Pumping for 500 ms lets all three menu actions be
                                             ' processed before Ui.Run returns.
                                             Ui.Pump(500)
                                         End Sub)
            Assert.Contains("help/toc.htm", urls)
            Assert.Contains("help/credits.htm", urls)
        Finally
            File.Delete("systems.chm")
        End Try
    End Sub

    <Fact>
    Public Sub WebpageMenuOpensTheAddressOfWebpageIni()
        ' The first line holds the address and the second the label, which the menu shows in
        ' parentheses.
        File.WriteAllText("webpage.ini", "https://example.org/odes" & vbLf & "Course" & vbLf)
        Try
            Dim urls As String = Browsed(Sub()
                                             Dim frm As frmSystems = Main.StartMain()
                                             Assert.Equal("&Webpage (Course)", frm.mnuWebpage.Text)
                                             frm.mnuWebpage.PerformClick()
                                         End Sub)
            ' Trim drops the surrounding whitespace from the log, so the whole log must equal this
            ' single address.
            Assert.Equal("https://example.org/odes", urls.Trim())
        Finally
            File.Delete("webpage.ini")
        End Try
    End Sub
End Class

''' <summary>
''' These tests open plot windows 1, 2 and 4 through Main.OpenPlot and the main form's commands, and
''' check them by counting blue curve pixels with Main.BluePixels. PlotCommandTests adds zoom with
''' undo, the slope field in the phase plane, and a family of solutions that must survive a
''' title-bar close sent while it is drawing. Limits are read back from the window's text boxes,
''' found by name with Ui.Find.
''' </summary>
Public Class PlotTests
    <Theory>
    <InlineData(1)>
    <InlineData(2)>
    <InlineData(4)>
    Public Sub PlotWindowOpensAndDrawsTheSolution(ByVal window As Integer)
        Ui.Run(Sub()
                   Dim plot As Form = Main.OpenPlot(Main.Accept("y", "-x", "1", "0", "10"), window)
                   Assert.True(plot.Visible)
                   Main.Click(plot, "Plot")
                   Ui.Pump(300)
                   ' More than 100 blue pixels means a curve was drawn, not only axes.
                   Assert.True(Main.BluePixels(plot) > 100)
                   Assert.Empty(Ui.Dialogs)
               End Sub)
    End Sub
End Class

Public Class PlotCommandTests
    <Fact>
    Public Sub ZoomInThenUndoRestoresTheLimits()
        Ui.Run(Sub()
                   Dim frm As frmSystems = Main.Accept("y", "-x", "1", "0", "10")
                   Main.Click(frm, "Plot 1 Window")
                   Dim plot As Form = frmPlot1.mfrm
                   Main.Click(plot, "Plot")
                   Dim xMax As Control = Ui.Find(plot, Function(c) c.Name = "txtXMax")
                   Dim tMax As Control = Ui.Find(plot, Function(c) c.Name = "txtTMax")
                   Main.Click(plot, "In")
                   ' Zooming in must move both the x and the t limits away from 10, and Undo must
                   ' restore the exact text.
                   Assert.NotEqual("10", xMax.Text)
                   Assert.NotEqual("10", tMax.Text)
                   Main.Click(plot, "Undo")
                   Assert.Equal("10", xMax.Text)
                   Assert.Equal("10", tMax.Text)
                   Assert.Empty(Ui.Dialogs)
               End Sub)
    End Sub

    <Fact>
    Public Sub SlopeFieldIsDrawnInThePhasePlane()
        Ui.Run(Sub()
                   Dim frm As frmSystems = Main.Accept("y", "-x", "1", "0", "10")
                   Main.Click(frm, "Plot 1 Window")
                   Dim plot As frmPlot1 = DirectCast(frmPlot1.mfrm, frmPlot1)
                   plot.cboDependentVariable.SelectedItem = "y"
                   plot.cboIndependentVariable.SelectedItem = "x"
                   Dim pbo As PictureBox = DirectCast(Ui.Find(plot, Function(c) c.Name = "pboPlot"), PictureBox)
                   ' The picture is copied first, so the comparison has the old pixels even if
                   ' drawing changes the image in place.
                   Dim before As New Bitmap(pbo.Image)
                   Main.Click(plot, "Slope Field")
                   Dim after As Bitmap = DirectCast(pbo.Image, Bitmap)
                   Dim changed As Integer
                   For x As Integer = 0 To after.Width - 1 Step 2
                       For y As Integer = 0 To after.Height - 1 Step 2
                           If after.GetPixel(x, y) <> before.GetPixel(x, y) Then changed += 1
                       Next
                   Next
                   Assert.True(changed > 200, changed.ToString)
                   Assert.Empty(Ui.Dialogs)
               End Sub)
    End Sub

    <Fact>
    Public Sub FamilyOfSolutionsCannotBeClosedUntilItEnds()
        Ui.Run(Sub()
                   Dim frm As frmSystems = Main.Accept("y", "-x", "1", "0", "10")
                   Main.Click(frm, "Plot 1 Window")
                   Dim plot As Form = frmPlot1.mfrm
                   Dim closer As New Timer With {.Interval = 100}
                   ' The tick stops its own timer, so the close is sent once while the Vertical
                   ' family is drawing.
                   AddHandler closer.Tick, Sub()
                                               closer.Stop()
                                               Ui.CloseFromTitleBar(plot)
                                           End Sub
                   closer.Start()
                   Main.Click(plot, "Vertical")
                   ' The window must still exist, be shown and hold the finished family. Only the
                   ' later Close after drawing ends may hide or dispose it.
                   Assert.False(plot.IsDisposed)
                   Assert.True(plot.Visible)
                   Assert.True(Main.BluePixels(plot) > 1000)
                   plot.Close()
                   Assert.True(plot.IsDisposed Or Not plot.Visible)
               End Sub)
    End Sub
End Class

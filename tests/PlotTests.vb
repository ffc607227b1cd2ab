Public Class PlotTests
    <Theory>
    <InlineData("Plot 1 Window")>
    <InlineData("Plot 2 Windows")>
    <InlineData("Plot 4 Windows")>
    Public Sub PlotWindowOpensAndDrawsTheSolution(ByVal button As String)
        Ui.Run(Sub()
                   Dim frm As frmSystems = Main.Accept("y", "-x", "1", "0", "10")
                   Main.Click(frm, button)
                   Dim plot As Form = If(button.StartsWith("Plot 1"), frmPlot1.mfrm, If(button.StartsWith("Plot 2"), frmPlot2.mfrm, frmPlot4.mfrm))
                   Assert.True(plot.Visible)
                   Main.Click(plot, "Plot")
                   Ui.Pump(300)
                   Assert.True(Main.BluePixels(plot) > 100)
                   Assert.Empty(Ui.Dialogs)
               End Sub)
    End Sub
End Class

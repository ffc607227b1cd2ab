Imports System.IO

''' <summary>
''' Each test passes its body to Ui.Run, so forms are built and clicked on the one UI thread.
''' Dialogs the program raises are answered and collected in Ui.Dialogs, and every open form is
''' disposed before the next test.
''' </summary>
Public Class MainWindowTests
    <Theory>
    <InlineData(2)>
    <InlineData(4)>
    Public Sub OperationsMenuOpensPlotWindows(ByVal window As Integer)
        Ui.Run(Sub()
                   Dim frm As frmSystems = Main.Accept("y", "-x", "1", "0", "10")
                   ' A window value of 2 goes through mnu2, and any other value goes through mnu4.
                   If window = 2 Then frm.mnu2.PerformClick() Else frm.mnu4.PerformClick()
                   Dim plot As Form = If(window = 2, frmPlot2.mfrm, frmPlot4.mfrm)
                   ' The window is read back from the plot class's shared mfrm field, which must
                   ' be set and shown. An empty Dialogs list shows that no message was raised on
                   ' the way.
                   Assert.True(plot IsNot Nothing AndAlso plot.Visible)
                   Assert.Empty(Ui.Dialogs)
               End Sub)
    End Sub

    <Fact>
    Public Sub RecognisedFunctionsAreListed()
        Ui.Run(Sub()
                   Dim frm As frmSystems = Main.StartMain()
                   Main.Click(frm, "View Recognized Functions and Operations")
                   ' Single fails when no list window or more than one is open, so the click must
                   ' open exactly one.
                   Dim list As frmFunctionList = Application.OpenForms.OfType(Of frmFunctionList)().Single()
                   Assert.Contains("sin(t)", list.lstListFunctions.Items.Cast(Of Object)().Select(Function(i) i.ToString()))
                   Assert.Contains("log10(t)", list.lstListFunctions.Items.Cast(Of Object)().Select(Function(i) i.ToString()))
               End Sub)
    End Sub

    <Fact>
    Public Sub EditSystemMenuUnlocksTheEquations()
        Ui.Run(Sub()
                   Dim frm As frmSystems = Main.Accept("y", "-x", "1", "0", "10")
                   ' Accepting leaves the button disabled. The edit command has to enable it again
                   ' and make txtXDot both enabled and writable.
                   Assert.False(frm.btnAccept.Enabled)
                   frm.mnuEditSystem.PerformClick()
                   Assert.True(frm.btnAccept.Enabled)
                   Assert.True(frm.txtXDot.Enabled And Not frm.txtXDot.ReadOnly)
               End Sub)
    End Sub

    <Fact>
    Public Sub NumericalAgainBringsTheOpenWindowBack()
        Ui.Run(Sub()
                   Dim frm As frmSystems = Main.Accept("y", "-x", "1", "0", "10")
                   Main.Click(frm, "Numerical")
                   Dim numerics As Form = frmNumerics.mfrm
                   numerics.WindowState = FormWindowState.Minimized
                   ' The open window comes back as it is, without the checks of a new computation.
                   frm.txtS.Text = ""
                   ' A blank step would fail a new computation's checks. A second click that
                   ' raises no dialog, and gives back the same instance restored from minimized,
                   ' therefore shows that the open window was reused.
                   Main.Click(frm, "Numerical")
                   Assert.Same(numerics, frmNumerics.mfrm)
                   Assert.Equal(FormWindowState.Normal, numerics.WindowState)
                   Assert.Empty(Ui.Dialogs)
               End Sub)
    End Sub

    <Fact>
    Public Sub FileNamedOnTheCommandLineIsOpened()
        Dim system As String = Path.Combine(Path.GetTempPath(), "systems-cmdline.syw")
        Dim environment As String = Path.Combine(Path.GetTempPath(), "systems-cmdline.en1")
        Ui.Run(Sub()
                   Dim frm As frmSystems = Main.Accept("y", "-x", "1", "0", "10")
                   ' Setting FileName before a save makes Ui answer the file dialog with that
                   ' path. The Plot 1 window's environment save is answered the same way with the
                   ' second path.
                   Ui.FileName = system
                   frm.StartFileSave()
                   Main.Click(frm, "Plot 1 Window")
                   Ui.FileName = environment
                   DirectCast(Ui.Find(frmPlot1.mfrm, Function(c) c.Name = "btnSaveEnvironment"), Button).PerformClick()
               End Sub)
        ' Each run below sets glbFileName before StartMain, as a name given on the command line
        ' would be, and then pumps 200 ms of messages before the fields are read.
        Try
            Ui.Run(Sub()
                       StartModule.glbFileName = system
                       Dim frm As frmSystems = Main.StartMain()
                       Ui.Pump(200)
                       Assert.Equal("-x", frm.txtYDot.Text)
                       Assert.Contains("systems-cmdline", frm.Text)
                   End Sub)
            Ui.Run(Sub()
                       StartModule.glbFileName = environment
                       Dim frm As frmSystems = Main.StartMain()
                       Ui.Pump(200)
                       Assert.Equal("-x", frm.txtYDot.Text)
                       Assert.True(frmPlot1.mfrm.Visible)
                   End Sub)
        Finally
            ' The shared name is cleared and both files are deleted even when an assert fails.
            StartModule.glbFileName = ""
            File.Delete(system)
            File.Delete(environment)
        End Try
    End Sub
End Class

Public Class HelpAndTooltipTests
    Private Shared Function TooltipOnEntering(ByVal frm As frmSystems) As String
        ' OnMouseEnter is protected, so it is called through reflection on txtXDot. The tooltip is
        ' read after the call so that any text set on entering is seen.
        GetType(Control).GetMethod("OnMouseEnter", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(frm.txtXDot, {EventArgs.Empty})
        Return frm.ToolTip1.GetToolTip(frm.txtXDot)
    End Function

    Private Shared Function NumericsHelpEnabled(ByVal frm As frmSystems) As Boolean
        Main.Click(frm, "Numerical")
        Dim enabled As Boolean = DirectCast(frmNumerics.mfrm, frmNumerics).btnHelp.Enabled
        ' The window is closed after its button is read, so each of the test's three calls goes
        ' through the Numerical command again.
        frmNumerics.mfrm.Close()
        Return enabled
    End Function

    <Theory>
    <InlineData(False)>
    <InlineData(True)>
    Public Sub HelpFollowsTheHelpFileAndTooltipsFollowTheMenu(ByVal helpFile As Boolean)
        If helpFile Then IO.File.WriteAllText("systems.chm", "")
        Try
            ' A new process starts with the flag False; Load sets it when the file is missing.
            frmSystems.mblnHideHelp = False
            Ui.Run(Sub()
                       Dim frm As frmSystems = Main.Accept("y", "-x", "1", "0", "1")
                       Assert.Equal("The expression for x'", TooltipOnEntering(frm))
                       Assert.Equal(helpFile, NumericsHelpEnabled(frm))
                       ' Hiding tooltips must blank the text and leave the Help button as the help
                       ' file set it. The second click brings the text back.
                       frm.mnuHideTooltips.PerformClick()
                       Assert.Equal("", TooltipOnEntering(frm))
                       Assert.Equal(helpFile, NumericsHelpEnabled(frm))
                       frm.mnuHideTooltips.PerformClick()
                       Assert.Equal("The expression for x'", TooltipOnEntering(frm))
                       Assert.Equal(helpFile, NumericsHelpEnabled(frm))
                   End Sub)
        Finally
            ' File.Delete raises no error for an absent file, so this cleanup also serves the
            ' False case.
            IO.File.Delete("systems.chm")
        End Try
    End Sub
End Class

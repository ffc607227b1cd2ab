''' <summary>
''' These tests drive the numerics window for x' = y, y' = -x. Each test sets up the main form with
''' Main.Accept, opens the window with the Numerical command, and uses Compute to tick a method and
''' a view before Apply. Results are read from the result and comparison lists, from the main form's
''' boxes after a table hands back its end values, and from print previews captured by Ui. The
''' windows come from the shared fields mfrm and F1 to F3, so a test must open and compute before it
''' reads them.
''' </summary>
Public Class NumericsTests
    ''' <summary>Opens the numerics window for x' = y, y' = -x and computes with the method and view.</summary>
    Private Shared Function Compute(ByVal frm As frmSystems, ByVal method As RadioButton, ByVal view As RadioButton) As frmNumerics
        ' The window is taken from the shared field, so the caller must have clicked Numerical
        ' first.
        Dim numerics As frmNumerics = DirectCast(frmNumerics.mfrm, frmNumerics)
        method.Checked = True
        view.Checked = True
        Main.Click(numerics, "Apply")
        Return numerics
    End Function

    <Fact>
    Public Sub PrintInTheEulerTableShowsTheTableInThePreview()
        Ui.Run(Sub()
                   Dim frm As frmSystems = Main.Accept("y", "-x", "1", "0", "1")
                   Main.Click(frm, "Numerical")
                   Dim numerics As frmNumerics = DirectCast(frmNumerics.mfrm, frmNumerics)
                   Compute(frm, numerics.rbtEuler, numerics.rbtTableOfValues)
                   ' F1 is the Euler table. Ui cancels the preview dialog and keeps its document
                   ' in Previews instead of showing it.
                   Main.Click(frmNumerics.F1, "Print")
                   Assert.Single(Ui.Previews)
                   Dim controller As New System.Drawing.Printing.PreviewPrintController
                   ' Printing again through a PreviewPrintController renders the pages as images
                   ' in memory.
                   Ui.Previews(0).PrintController = controller
                   Ui.Previews(0).Print()
                   ' 101 rows of the table fill more than one page of text.
                   Dim pages() As System.Drawing.Printing.PreviewPageInfo = controller.GetPreviewPageInfo()
                   Assert.True(pages.Length >= 2)
                   Dim page As New Bitmap(pages(0).Image)
                   Dim dark As Integer
                   ' Every second pixel is sampled in each direction. More than 1000 samples
                   ' darker than half brightness means text was drawn rather than a blank page.
                   For y As Integer = 0 To page.Height - 1 Step 2
                       For x As Integer = 0 To page.Width - 1 Step 2
                           If page.GetPixel(x, y).GetBrightness < 0.5 Then dark += 1
                       Next
                   Next
                   Assert.True(dark > 1000, dark.ToString)
               End Sub)
    End Sub

    <Theory>
    <InlineData("Euler", 0.5707904499, -0.88250801)>
    <InlineData("Heun", 0.538970697569, -0.84247291665)>
    <InlineData("RK4", 0.540302967117, -0.8414704778)>
    Public Sub T1ToT0StartsTheNextTableFromTheT1Values(ByVal method As String, ByVal x1 As Double, ByVal y1 As Double)
        Ui.Run(Sub()
                   Dim frm As frmSystems = Main.Accept("y", "-x", "1", "0", "1")
                   frm.txtS.Text = "0.1"
                   Main.Click(frm, "Numerical")
                   Dim numerics As frmNumerics = DirectCast(frmNumerics.mfrm, frmNumerics)
                   numerics.cboFrequency.SelectedItem = "5"
                   Compute(frm, If(method = "Euler", numerics.rbtEuler, If(method = "Heun", numerics.rbtHeun, numerics.rbtRK4)), numerics.rbtTableOfValues)
                   ' The table window matches the method: F1 for Euler, F2 for Heun, F3 for RK4.
                   ' CType gives the nested If a common Form type.
                   Dim table As Form = If(method = "Euler", CType(frmNumerics.F1, Form), If(method = "Heun", CType(frmNumerics.F2, Form), frmNumerics.F3))
                   Main.Click(table, "t1 to t0")
                   ' The exact values at t = 1 are cos 1 ≈ 0.540302 and -sin 1 ≈ -0.841471, which
                   ' the RK4 row meets. Euler with h = 0.1 grows the radius by √1.01 a step,
                   ' giving 1.01^5 ≈ 1.051 after 10 steps, which is why its x is 0.5708.
                   Assert.Equal(x1, CDbl(frm.txtX.Text), 6)
                   Assert.Equal(y1, CDbl(frm.txtY.Text), 6)
                   Assert.Equal("1", frm.txtT0.Text)
               End Sub)
    End Sub

    <Theory>
    <InlineData("Euler")>
    <InlineData("Heun")>
    <InlineData("RK4")>
    Public Sub TableWithMoreStepsThanAnIntegerHoldsStopsAtTheCap(ByVal method As String)
        Ui.Run(Sub()
                   Dim frm As frmSystems = Main.Accept("y", "-x", "1", "0", "30000")
                   frm.txtS.Text = "0.00001"
                   Main.Click(frm, "Numerical")
                   Dim numerics As frmNumerics = DirectCast(frmNumerics.mfrm, frmNumerics)
                   Compute(frm, If(method = "Euler", numerics.rbtEuler, If(method = "Heun", numerics.rbtHeun, numerics.rbtRK4)), numerics.rbtTableOfValues)
                   ' The run asks for 30000 / 0.00001 = 3×10^9 steps. Capped at 5000 steps of
                   ' 0.00001, it stops at t = 0.05, as the message says.
                   Assert.Contains("The maximum number of calculations, 5000, has been exceeded." & vbCr & "Calculations will stop when t = 0.05", Ui.Dialogs)
                   Assert.Equal(frmNumerics.MAXIMUM_NO_OF_STEPS, frmNumerics.mtable_global_number_of_steps)
               End Sub)
    End Sub

    <Fact>
    Public Sub StepTypedAsAnExpressionWorksInResultAndComparison()
        Ui.Run(Sub()
                   Dim frm As frmSystems = Main.Accept("y", "-x", "1", "0", "1")
                   frm.txtS.Text = "1/8"
                   Main.Click(frm, "Numerical")
                   Dim numerics As frmNumerics = Compute(frm, DirectCast(frmNumerics.mfrm, frmNumerics).rbtEuler, DirectCast(frmNumerics.mfrm, frmNumerics).rbtResult)
                   Dim row As ListViewItem = numerics.lvwResult.Items(0)
                   ' With h = 1/8, eight Euler steps give a radius of (1 + 1/64)^4 ≈ 1.064 and an
                   ' angle of 8·atan(0.125) ≈ 0.995, so x ≈ 0.5795. This shows the typed
                   ' expression was evaluated as 0.125.
                   Assert.Equal("0.579483", row.SubItems(2).Text)
                   Assert.Equal("-0.892330", row.SubItems(3).Text)
                   Compute(frm, numerics.rbtEuler, numerics.rbtComparison)
                   Assert.True(numerics.lvwComparison.Items.Count >= 2)
                   Assert.Equal("0.125000", numerics.lvwComparison.Items(0).SubItems(1).Text)
               End Sub)
    End Sub

    <Fact>
    Public Sub BlankParameterThatAnEquationUsesIsRefused()
        Ui.Run(Sub()
                   Dim frm As frmSystems = Main.Accept("a*y", "-x", "1", "0", "1")
                   frm.txtA.Text = ""
                   frm.mnuNumerical.PerformClick()
                   Assert.Contains("Please give the parameter 'a' a value.", Ui.Dialogs)
                   ' The window may never have been created, so a null mfrm counts as refused too.
                   Assert.True(frmNumerics.mfrm Is Nothing OrElse Not frmNumerics.mfrm.Visible)
               End Sub)
    End Sub
End Class

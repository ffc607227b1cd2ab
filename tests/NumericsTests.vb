Public Class NumericsTests
    ''' <summary>Opens the numerics window for x' = y, y' = -x and computes with the method and view.</summary>
    Private Shared Function Compute(ByVal frm As frmSystems, ByVal method As RadioButton, ByVal view As RadioButton) As frmNumerics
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
                   Main.Click(frmNumerics.F1, "Print")
                   Assert.Single(Ui.Previews)
                   Dim controller As New System.Drawing.Printing.PreviewPrintController
                   Ui.Previews(0).PrintController = controller
                   Ui.Previews(0).Print()
                   ' 101 rows of the table fill more than one page of text.
                   Dim pages() As System.Drawing.Printing.PreviewPageInfo = controller.GetPreviewPageInfo()
                   Assert.True(pages.Length >= 2)
                   Dim page As New Bitmap(pages(0).Image)
                   Dim dark As Integer
                   For y As Integer = 0 To page.Height - 1 Step 2
                       For x As Integer = 0 To page.Width - 1 Step 2
                           If page.GetPixel(x, y).GetBrightness < 0.5 Then dark += 1
                       Next
                   Next
                   Assert.True(dark > 1000, dark.ToString)
               End Sub)
    End Sub
End Class

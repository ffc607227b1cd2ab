Imports System.Reflection

''' <summary>
''' The helpers find controls by name anywhere in a window's control tree, so the same test body
''' serves Plot 1, 2 and 4.
''' </summary>
Public Class PlotWindowFaultTests
    Private Shared Function OpenPlot(ByVal frm As frmSystems, ByVal window As Integer) As Form
        ' Unlike Main.OpenPlot on its own, this helper also plots once, so the graphs have a curve
        ' before a test begins.
        Dim plot As Form = Main.OpenPlot(frm, window)
        Main.Click(plot, "Plot")
        Return plot
    End Function

    Private Shared Function Box(ByVal plot As Form, ByVal name As String) As Control
        ' Box returns Nothing when no control has the name, so a wrong name fails at its first
        ' use.
        Return Ui.Find(plot, Function(c) c.Name = name)
    End Function

    ''' <summary>Raises a control's protected mouse event as the pointer would.</summary>
    Private Shared Sub Raise(ByVal ctl As Control, ByVal method As String, ByVal e As EventArgs)
        ' GetMethod on Control finds the protected On methods. Invoking one runs whatever handlers
        ' the window has attached to that event.
        GetType(Control).GetMethod(method, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(ctl, {e})
    End Sub

    ''' <summary>Zooms out with the window's own command: Plot 1's button, the graph's menu in Plot 2 and 4.</summary>
    Private Shared Sub ZoomOut(ByVal plot As Form)
        If TypeOf plot Is frmPlot1 Then
            Main.Click(plot, "Out")
        Else
            ' Entering a graph before its menu command is how these tests choose the graph the
            ' command acts on.
            Raise(Box(plot, "pboPlot1"), "OnMouseEnter", EventArgs.Empty)
            If TypeOf plot Is frmPlot2 Then DirectCast(plot, frmPlot2).mnuZoomOut.PerformClick() Else DirectCast(plot, frmPlot4).mnuZoomOut.PerformClick()
        End If
    End Sub

    <Theory>
    <InlineData(1)>
    <InlineData(2)>
    <InlineData(4)>
    Public Sub WindowLimitsStayUsable(ByVal window As Integer)
        Ui.Run(Sub()
                   Dim frm As frmSystems = Main.Accept("y", "-x", "1", "0", "10")
                   Dim plot As Form = OpenPlot(frm, window)
                   ' An invalid limit is refused and not used as 0.
                   Box(plot, "txtXMax").Text = "abc"
                   Main.Click(plot, "Accept")
                   ' Exactly this one dialog must appear, and the shared x limit must still be
                   ' 10.0 rather than 0.
                   Assert.Equal({"'abc' is not a valid number."}, Ui.Dialogs.ToArray())
                   Assert.Equal(10.0, If(window = 1, frmPlot1.global_XMax, If(window = 2, frmPlot2.global_XMax1, frmPlot4.global_XMax1)))
                   ' Zooming out past 1000 writes limits that can be read again.
                   Box(plot, "txtXMax").Text = "10"
                   Main.Click(plot, "Accept")
                   ' The expected 2560 is 10 × 2^8, so each zoom out doubles xMax, which passes
                   ' 1000 at the seventh step (1280). Single Dialogs means no message follows the
                   ' 'abc' one.
                   For i As Integer = 1 To 8
                       ZoomOut(plot)
                   Next
                   Assert.Equal("2560", Box(plot, "txtXMax").Text)
                   Assert.Single(Ui.Dialogs)
               End Sub)
    End Sub

    <Theory>
    <InlineData(2)>
    <InlineData(4)>
    Public Sub ShowCoordinatesCanBeTickedAgain(ByVal window As Integer)
        Ui.Run(Sub()
                   Dim plot As Form = OpenPlot(Main.Accept("y", "-x", "1", "0", "10"), window)
                   Dim chk As CheckBox = DirectCast(Box(plot, "chkCoordinates"), CheckBox)
                   ' Ticking, unticking and ticking again must leave the box ticked.
                   chk.Checked = True
                   chk.Checked = False
                   chk.Checked = True
                   Assert.True(chk.Checked)
               End Sub)
    End Sub

    <Fact>
    Public Sub Plot4UndoAfterChangingGraph3sVariablesKeepsXLimits()
        Ui.Run(Sub()
                   Dim plot As frmPlot4 = DirectCast(OpenPlot(Main.Accept("y", "-x", "1", "0", "10"), 4), frmPlot4)
                   ' Graph 3 is zoomed, its independent variable is changed to x, and then it is
                   ' entered again for Undo. The form's x limit boxes must still read -10 and 10.
                   Raise(Box(plot, "pboPlot3"), "OnMouseEnter", EventArgs.Empty)
                   plot.mnuZoomIn.PerformClick()
                   plot.cboIndependentVariable3.SelectedItem = "x"
                   Raise(Box(plot, "pboPlot3"), "OnMouseEnter", EventArgs.Empty)
                   plot.mnuUndo.PerformClick()
                   Assert.Equal("-10", Box(plot, "txtXMin").Text)
                   Assert.Equal("10", Box(plot, "txtXMax").Text)
               End Sub)
    End Sub

    <Fact>
    Public Sub OneTickedEquationDisablesPlot2And4()
        Ui.Run(Sub()
                   Dim frm As frmSystems = Main.Accept("-x", "-y", "1", "1", "10")
                   ' With only one equation ticked, both two-variable windows are disabled.
                   ' Ticking it again must enable both.
                   frm.chkY.Checked = False
                   Assert.False(frm.btnPlot2.Enabled Or frm.btnPlot4.Enabled)
                   frm.chkY.Checked = True
                   Assert.True(frm.btnPlot2.Enabled And frm.btnPlot4.Enabled)
               End Sub)
    End Sub

    <Fact>
    Public Sub Plot4EmptyStepIsAskedForAndTheLastStepKept()
        Ui.Run(Sub()
                   Dim plot As Form = Main.OpenPlot(Main.Accept("y", "-x", "1", "0", "10"), 4)
                   ' An empty step must raise the prompt, while the graph still shows a curve
                   ' drawn with the step used before.
                   Box(plot, "txtS").Text = ""
                   Main.Click(plot, "Plot")
                   Assert.Contains("Please enter a value for 's'.", Ui.Dialogs)
                   Assert.True(Main.BluePixels(plot) > 100)
               End Sub)
    End Sub

    <Theory>
    <InlineData(1)>
    <InlineData(2)>
    <InlineData(4)>
    Public Sub RefreshAndResizeReleaseTheBitmapsTheyReplace(ByVal window As Integer)
        Ui.Run(Sub()
                   Dim plot As Form = OpenPlot(Main.Accept("y", "-x", "1", "0", "10"), window)
                   Dim pbo As PictureBox = DirectCast(Box(plot, If(window = 1, "pboPlot", "pboPlot1")), PictureBox)
                   Dim shown As Image = pbo.Image
                   Main.Click(plot, "Refresh")
                   ' Reading Width of a disposed GDI+ image throws ArgumentException, so the throw
                   ' shows Refresh disposed the bitmap it replaced.
                   Assert.Throws(Of ArgumentException)(Function() shown.Width)
                   shown = pbo.Image
                   plot.Width += 40
                   ' DoEvents lets the resize handler run. The replaced bitmap must be a different
                   ' object and must be disposed.
                   Application.DoEvents()
                   Assert.NotSame(shown, pbo.Image)
                   Assert.Throws(Of ArgumentException)(Function() shown.Width)
               End Sub)
    End Sub

    <Fact>
    Public Sub Plot4AbortStopsAFamilyOfSolutions()
        Ui.Run(Sub()
                   Dim plot As Form = OpenPlot(Main.Accept("y", "-x", "1", "0", "10"), 4)
                   Main.Click(plot, "Refresh")
                   Main.Click(plot, "Vertical")
                   ' The full family's blue count is the baseline. After Refresh clears the
                   ' graphs, an abort 200 ms in must leave under half of it.
                   Dim full As Integer = Main.BluePixels(plot)
                   Main.Click(plot, "Refresh")
                   Dim aborter As New Timer With {.Interval = 200}
                   AddHandler aborter.Tick, Sub()
                                                aborter.Stop()
                                                DirectCast(Box(plot, "btnAbort"), Button).PerformClick()
                                            End Sub
                   aborter.Start()
                   Main.Click(plot, "Vertical")
                   Assert.True(Main.BluePixels(plot) < full \ 2, Main.BluePixels(plot) & " of " & full)
               End Sub)
    End Sub

    <Fact>
    Public Sub Plot1CentreOfScreenKeepsAZoomedWindow()
        Ui.Run(Sub()
                   Dim plot As Form = OpenPlot(Main.Accept("y", "-x", "1", "0", "10"), 1)
                   For i As Integer = 1 To 12
                       Main.Click(plot, "In")
                   Next
                   Dim pbo As Control = Box(plot, "pboPlot")
                   ' The move is made at one third of the width and height, so the recentring
                   ' point is off the middle. Twelve zoom ins make the limits close together, and
                   ' they must stay distinct with no dialog.
                   Raise(pbo, "OnMouseMove", New MouseEventArgs(MouseButtons.None, 0, pbo.Width \ 3, pbo.Height \ 3, 0))
                   Dim centre As MenuItem = pbo.ContextMenu.MenuItems.Cast(Of MenuItem).First(Function(m) m.Text = "&Make Center of Screen")
                   centre.PerformClick()
                   Assert.Empty(Ui.Dialogs)
                   Assert.NotEqual(Box(plot, "txtXMin").Text, Box(plot, "txtXMax").Text)
                   Assert.NotEqual(Box(plot, "txtTMin").Text, Box(plot, "txtTMax").Text)
               End Sub)
    End Sub

    <Fact>
    Public Sub Plot2RecentresOnALeftClickOnly()
        Ui.Run(Sub()
                   Dim plot As Form = OpenPlot(Main.Accept("y", "-x", "1", "0", "10"), 2)
                   DirectCast(Box(plot, "chkCoordinates"), CheckBox).Checked = True
                   Dim pbo As Control = Box(plot, "pboPlot1")
                   ' The four limit boxes are joined into one string, so any change to any of them
                   ' shows.
                   Dim limits As Func(Of String) = Function() Box(plot, "txtTMin").Text & " " & Box(plot, "txtTMax").Text & " " & Box(plot, "txtXMin").Text & " " & Box(plot, "txtXMax").Text
                   Dim before As String = limits()
                   Raise(pbo, "OnMouseEnter", EventArgs.Empty)
                   Raise(pbo, "OnMouseMove", New MouseEventArgs(MouseButtons.None, 0, pbo.Width \ 3, pbo.Height \ 3, 0))
                   Raise(pbo, "OnMouseDown", New MouseEventArgs(MouseButtons.Right, 1, pbo.Width \ 3, pbo.Height \ 3, 0))
                   ' A right press must leave the limits alone, and a left press at the same point
                   ' must change them.
                   Assert.Equal(before, limits())
                   Raise(pbo, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, pbo.Width \ 3, pbo.Height \ 3, 0))
                   Assert.NotEqual(before, limits())
               End Sub)
    End Sub

    <Theory>
    <InlineData(2)>
    <InlineData(4)>
    Public Sub OneAbortStopsTheFamilyInEveryGraph(ByVal window As Integer)
        Ui.Run(Sub()
                   Dim plot As Form = OpenPlot(Main.Accept("y", "-x", "1", "0", "10"), window)
                   ' No graph of Plot 4 is a phase plane, so the family runs in all four.
                   If window = 4 Then DirectCast(plot, frmPlot4).cboIndependentVariable1.SelectedItem = "t"
                   Main.Click(plot, "Refresh")
                   Dim abort As Button = DirectCast(Box(plot, "btnAbort"), Button)
                   Dim aborts As Integer
                   Dim aborter As New Timer With {.Interval = 200}
                   AddHandler aborter.Tick, Sub()
                                                ' The timer clicks only while Abort is shown, so a
                                                ' count of 1 means the button was hidden after the
                                                ' first click and stayed hidden for the rest of the
                                                ' family.
                                                If Not abort.Visible Then Exit Sub
                                                aborts += 1
                                                abort.PerformClick()
                                            End Sub
                   aborter.Start()
                   Main.Click(plot, "Vertical")
                   aborter.Stop()
                   Dim last As PictureBox = DirectCast(Box(plot, "pboPlot2"), PictureBox)
                   Assert.Equal(1, aborts)
                   ' The second graph has no blue, so the single abort stopped the family there
                   ' too. The next run drawing a curve shows the abort does not carry over.
                   Assert.Equal(0, Main.BluePixels(DirectCast(last.Image, Bitmap)))
                   ' The next family runs uncancelled.
                   Main.Click(plot, "Vertical")
                   Assert.True(Main.BluePixels(DirectCast(last.Image, Bitmap)) > 100)
               End Sub)
    End Sub

    <Theory>
    <InlineData(2)>
    <InlineData(4)>
    Public Sub UndoInOneGraphKeepsTheCurvesOfAGraphWithOtherVariables(ByVal window As Integer)
        Ui.Run(Sub()
                   Dim frm As frmSystems = Main.StartMain()
                   ' The boxes are filled to make a three-equation system, so graph 2 can show
                   ' variables graph 1 does not.
                   frm.txtZDot.Text = "-z"
                   frm.txtZ.Text = "8"
                   frm.txtXDot.Text = "y"
                   frm.txtYDot.Text = "-x"
                   frm.txtX.Text = "1"
                   frm.txtT1.Text = "10"
                   frm.btnAccept.PerformClick()
                   Dim plot As Form = Main.OpenPlot(frm, window)
                   ' Graph 2 shows the two variables that graph 1 doesn't.
                   Dim shown() As Object = {DirectCast(Box(plot, "cboDependentVariable1"), ComboBox).SelectedItem, DirectCast(Box(plot, "cboIndependentVariable1"), ComboBox).SelectedItem}
                   ' The list holds the two variables graph 1 leaves out, in list order. For
                   ' example, if graph 1 shows x against t, graph 2 plots z against y.
                   Dim others() As String = {"t", "x", "y", "z"}.Where(Function(v) Not shown.Contains(v)).ToArray()
                   DirectCast(Box(plot, "cboDependentVariable2"), ComboBox).SelectedItem = others(1)
                   DirectCast(Box(plot, "cboIndependentVariable2"), ComboBox).SelectedItem = others(0)
                   Dim other As PictureBox = DirectCast(Box(plot, "pboPlot2"), PictureBox)
                   Raise(Box(plot, "pboPlot1"), "OnMouseEnter", EventArgs.Empty)
                   If window = 2 Then DirectCast(plot, frmPlot2).mnuZoomIn.PerformClick() Else DirectCast(plot, frmPlot4).mnuZoomIn.PerformClick()
                   Main.Click(plot, "Plot")
                   Dim curve As Integer = Main.BluePixels(DirectCast(other.Image, Bitmap))
                   ' The zoom and Plot act on graph 1, so the curve counted here belongs to graph
                   ' 2 and must exist before Undo.
                   Assert.True(curve > 20, curve.ToString)
                   If window = 2 Then DirectCast(plot, frmPlot2).mnuUndo.PerformClick() Else DirectCast(plot, frmPlot4).mnuUndo.PerformClick()
                   ' Graph 1's redraw may paint axes over part of the curve, but the curve stays.
                   Assert.True(Main.BluePixels(DirectCast(other.Image, Bitmap)) > curve \ 2)
               End Sub)
    End Sub

    <Theory>
    <InlineData(1, "pboPlot")>
    <InlineData(2, "pboPlot1")>
    <InlineData(4, "pboPlot4")>
    Public Sub CurveThatDipsBelowALowerLimitOf0ComesBack(ByVal window As Integer, ByVal graph As String)
        Ui.Run(Sub()
                   Dim plot As Form = Main.OpenPlot(Main.Accept("y", "-x", "0", "1", "10"), window)
                   Box(plot, "txtXMin").Text = "0"
                   Box(plot, "txtXMax").Text = "2"
                   Main.Click(plot, "Accept")
                   Main.Click(plot, "Plot")
                   ' x = sin t is back above 0 from t = 2 pi to 3 pi, the right third of the graph.
                   Dim bmp As Bitmap = DirectCast(DirectCast(Box(plot, graph), PictureBox).Image, Bitmap)
                   ' The clip starts at two thirds of the width and spans a quarter of it; for a
                   ' 600-pixel-wide graph it covers x = 400 to 549, inside the image.
                   Assert.True(Main.BluePixels(bmp.Clone(New Rectangle(bmp.Width * 2 \ 3, 0, bmp.Width \ 4, bmp.Height), bmp.PixelFormat)) > 20)
               End Sub)
    End Sub
End Class

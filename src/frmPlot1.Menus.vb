' Handles the plot form's menu items and buttons, and runs the sweeps that draw several solutions
' in a row. The sweep is the main path. MultipleSolutionsH_Click validates the point, locks the UI
' and shows the progress bar. MultipleSolutionsH then puts evenly spaced starting values into the
' initial-condition box of the chosen independent variable, plots each one, and puts the user's
' value back afterwards. These routines share several form fields: mblnCancelCalculating (set by
' btnAbort), mblnPlotMultipleSolutions, mintProgress, and the direction markers mstrForward and
' mstrBackward, which GetForwardAndBackFonts must set before lblTimeDirection is compared with
' them. Other handlers recentre or zoom the window, switch tabs, toggle display options and keep
' the window size and label positions in step.
#Region " Option Statements "

Option Explicit On
Option Strict On 

#End Region

#Region " Imports Statements "

Imports System
Imports System.ComponentModel 'for the cancel event args
Imports System.Drawing
Imports System.Runtime.InteropServices 'to change the properties of a window
Imports System.Drawing.Printing
Imports System.Drawing.Text
Imports System.Windows.Forms
Imports System.Drawing.Drawing2D

#End Region
Partial Public Class frmPlot1
    Inherits System.Windows.Forms.Form

#Region " Global Parameters "

    Public Enum ZoomHow
        Inwards
        Outwards
    End Enum

    Public Enum MyColor
        Violet
        Brown
    End Enum

    Public Enum captureArea
        Form
        Screen
        Window
    End Enum

    Public Enum PlotTheDot
        Yes
        No
    End Enum

    ''' <summary>
    ''' Passed to Plot to choose what is drawn; Clear redraws an empty window, as mnuCenterScreen
    ''' uses it after changing the bounds.
    ''' </summary>
    Public Enum PlotType
        Clear
        Dot
        Solution
        Expression
        Slope
        DirectionField
    End Enum

#End Region

#Region " Controls "

#End Region

#Region " Variables "

#End Region

#Region " Properties and Structures "


    ''' <summary>
    ''' Holds one stored system as text: equations, times, step size and initial values are kept as
    ''' strings, and the Boolean arrays flag which variables, parameters or equations are selected.
    ''' </summary>
    Public Structure strSystem
        Dim variables() As Boolean 'genearly only one is true
        Dim parameters() As Boolean 'genearly only one is true
        Dim equation() As String 'all nontrivial equations
        Dim selected() As Boolean 'genearly only one is true
        Dim t_start As String
        Dim t_end As String
        Dim init_variables() As String
        Dim init_parameters() As String
        Dim expression As String
        Dim exists As Boolean
        Dim comment As String
        Dim stepsize As String
        Dim expressionselected As Boolean
    End Structure
#End Region

#Region " Multiple Solutions "


    ''' <summary>
    ''' Plots N+1 solutions whose independent-variable starts are spaced evenly across the
    ''' horizontal window, where N comes from cboSolutionsH. Each start goes into the matching
    ''' initial-value box before Plot(PlotType.Solution) reads it, and the user's original value is
    ''' written back at the end or on abort.
    ''' </summary>
    Private Sub MultipleSolutionsH()

        Dim strT1 As String
        Dim strT1OK As String
        Dim dblT1 As Double
        Dim dblXMin As Double
        Dim dblXMax As Double
        Dim intT1Index As Integer
        Dim intNumberOfSolutions As Integer
        Dim dblStepSize As Double
        Dim dblt1t0 As Double
        Dim strt1t0 As String

        Dim strMydblt1t0 As String
        Dim strMyTimeDirection As String
        Dim intMySolutionCount As Integer

        Dim strCurrentVariable1 As String

        ' The count is read as an Integer from the combo box and also sets the spacing below.
        intNumberOfSolutions = CType(cboSolutionsH.SelectedItem, Integer)

        ' Default saved value; it is kept only when the selected variable matches none of the
        ' cases below.
        strt1t0 = txtT0.Text

        ' Invalid bounds end the sweep silently, before any box is changed, so nothing needs
        ' restoring. strT1OK holds XMax and strT1 holds XMin.
        If Not frmSystems.ValidNumber(mtxt_XMax.Text, strT1OK) Then Exit Sub
        dblXMax = CDbl(strT1OK)
        If Not frmSystems.ValidNumber(mtxt_XMin.Text, strT1) Then Exit Sub

        dblXMin = CDbl(strT1)

        ' Spacing between starts, for example XMin 0, XMax 10 and 5 solutions give 2.
        dblt1t0 = (dblXMax - dblXMin) / intNumberOfSolutions

        strCurrentVariable1 = cboIndependentVariable.SelectedItem.ToString
        ' Saves the current text of the box that is about to be overwritten, so the same box can
        ' be restored later.
        Select Case strCurrentVariable1
            Case "t"
                strt1t0 = txtT0.Text
            Case "u"
                strt1t0 = txtU.Text
            Case "v"
                strt1t0 = txtV.Text
            Case "w"
                strt1t0 = txtW.Text
            Case "x"
                strt1t0 = txtX.Text
            Case "y"
                strt1t0 = txtY.Text
            Case "z"
                strt1t0 = txtZ.Text
        End Select

        ' Inclusive loop, so it runs N+1 times; the last start always falls outside the window and
        ' is filtered out below.
        For intMySolutionCount = 0 To intNumberOfSolutions

            ' if( direction forward and t1 (x) < xmax ) or (direction is backward and t1 > xmin ) then plotdot

            If lblTimeDirection.Text = mstrForward Then

                ' Forward starts sit in the middle of each slot: with 0..10 and spacing 2 they are
                ' 1, 3, 5, 7, 9, 11.
                dblT1 = dblXMin + (dblt1t0 / 2) + (intMySolutionCount * dblt1t0)

                ' Formatting with fifteen decimals and parsing it back below means the value
                ' compared is the same text that is written into the box.
                strMydblt1t0 = dblT1.ToString("F15")
            Else

                ' Backward starts mirror the forward ones from the right edge: 9, 7, 5, 3, 1, -1
                ' for the same window.
                dblT1 = dblXMax - (dblt1t0 / 2) - (intMySolutionCount * dblt1t0)

                strMydblt1t0 = dblT1.ToString("F15")
            End If

            ' In VB And binds tighter than Or, so this reads as (forward and below XMax) or
            ' (backward and above XMin). With the example numbers it drops 11 going forward and -1
            ' going backward.
            If lblTimeDirection.Text = mstrForward And CDbl(strMydblt1t0) < dblXMax Or lblTimeDirection.Text = mstrBackward And CDbl(strMydblt1t0) > dblXMin Then
                Select Case strCurrentVariable1
                    Case "t"
                        txtT0.Text = strMydblt1t0
                    Case "u"
                        txtU.Text = strMydblt1t0
                    Case "v"
                        txtV.Text = strMydblt1t0
                    Case "w"
                        txtW.Text = strMydblt1t0
                    Case "x"
                        txtX.Text = strMydblt1t0
                    Case "y"
                        txtY.Text = strMydblt1t0
                    Case "z"
                        txtZ.Text = strMydblt1t0
                End Select
                ' A solution is plotted only when the start time differs from the end time,
                ' because an empty interval gives nothing to integrate.
                If txtT0.Text <> txtT1.Text Then
                    ' With initial dots enabled, PlotDot draws the starting point. Otherwise the
                    ' bounds and parameters are refreshed directly, so Plot sees current values
                    ' either way.
                    If cboShowInit.Checked Then
                        PlotDot()
                    Else
                        UpdateXYMaxAndMin()
                        UpdateParameters()
                    End If
                    Plot(PlotType.Solution)

                End If
            End If

            ' The flag is set by btnAbort_Click and is only seen here because DoEvents below lets
            ' that click be handled between solutions.
            If mblnCancelCalculating Then
                ' Restore initial conditions
                Select Case strCurrentVariable1
                    Case "t"
                        txtT0.Text = strt1t0
                    Case "u"
                        txtU.Text = strt1t0
                    Case "v"
                        txtV.Text = strt1t0
                    Case "w"
                        txtW.Text = strt1t0
                    Case "x"
                        txtX.Text = strt1t0
                    Case "y"
                        txtY.Text = strt1t0
                    Case "z"
                        txtZ.Text = strt1t0
                End Select

                Exit Sub
            End If
            mintProgress = mintProgress + 1
            SmoothProgressBar1.Value = mintProgress
            ' Pumps the message queue so the progress bar repaints and the Abort button can
            ' respond during a long sweep.
            Application.DoEvents()

        Next intMySolutionCount

        ' Puts back the value the user entered once all solutions are drawn.
        Select Case strCurrentVariable1
            Case "t"
                txtT0.Text = strt1t0
            Case "u"
                txtU.Text = strt1t0
            Case "v"
                txtV.Text = strt1t0
            Case "w"
                txtW.Text = strt1t0
            Case "x"
                txtX.Text = strt1t0
            Case "y"
                txtY.Text = strt1t0
            Case "z"
                txtZ.Text = strt1t0
        End Select

        ' Turns off the continue and transfer commands once the sweep ends.
        btnT1toT0.Enabled = False
        btnT1toT0Again.Enabled = False
        mnuContinuePlot.Enabled = False


    End Sub


    Private Sub mnuShowCoordinates_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuShowCoordinates.Click

        ' The menu caption serves as the toggle state; the checkbox is kept in step with it.
        If mnuShowCoordinates.Text = "&Show Coordinates" Then
            Me.chkCoordinates.Checked = True
            mnuShowCoordinates.Text = "&Hide Coordinates"
        Else
            Me.chkCoordinates.Checked = False
            mnuShowCoordinates.Text = "&Show Coordinates"
        End If
    End Sub

    ''' <summary>
    ''' Each plot menu item selects its numerical method's radio button before PlotSolution, which
    ''' then integrates with that method.
    ''' </summary>
    Private Sub mnuPlotEuler_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuPlotEuler.Click
        rbtEuler.Checked = True
        PlotSolution()
    End Sub

    Private Sub mnuPlotHeun_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuPlotHeun.Click
        rbtHeun.Checked = True
        PlotSolution()
    End Sub

    Private Sub mnuPlotRK4_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuPlotRK4.Click
        rbtRK4.Checked = True
        PlotSolution()
    End Sub

    Private Sub mnuRefresh_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuRefresh.Click
        RefreshScreen(False)
    End Sub

    Private Sub mnuPlotFt_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuPlotFt.Click
        Plot(PlotType.Expression)
        Exit Sub
    End Sub

    Private Sub mnuContinuePlot_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuContinuePlot.Click
        ContinuePlot()
    End Sub

    Private Sub mnuPlotInitial_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuPlotInitial.Click
        PlotDot()
    End Sub

    Private Sub mnuBackwards_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuBackwards.Click
        Backwards()
    End Sub

    Private Sub mnuReinitialize_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuReinitialize.Click
        Reinitialize()
    End Sub
    Private Sub mnuGoToCommandTab_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuGoToCommandTab.Click
        TabControl1.SelectedIndex = 0
    End Sub
    Private Sub mnuGoToParametersTab_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuGoToParametersTab.Click
        TabControl1.SelectedIndex = 1
    End Sub

    Private Sub mnuGoToSystemTab_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuGoToSystemTab.Click
        TabControl1.SelectedIndex = 2
    End Sub
    Private Sub mnuGoToWindowTab_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuGoToWindowTab.Click
        TabControl1.SelectedIndex = 3
    End Sub

    Private Sub mnuSaveEnvironment_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuSaveEnvironment.Click
        SaveEnvironment()
    End Sub

    Private Sub mnuPrint_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuPrint.Click
        PrintScreen()
    End Sub

    Private Sub btnHelp_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnHelp.Click
        If frmSystems.mmnuHelpWeb.Checked = False Then
            ' The help source depends on the main form's web-help menu item: unchecked opens the
            ' local compiled help file, checked opens the online page.
            Help.ShowHelp(btnHelp, frmSystems.mHelpDirectory & "systems.chm", "plot1.htm")
        Else
            Common.OpenWebPage("http://help.example/systems/help/plot1.htm")
        End If
    End Sub

    Private Sub mnuSlope_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuSlope.Click
        Plot(PlotType.Slope)
    End Sub

    Private Sub frmPlot1_SizeChanged(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.SizeChanged

    End Sub

    Private Sub mnuGoToAutonomousTab_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuGoToAutonomousTab.Click
        TabControl1.SelectedIndex = 4
    End Sub

    Private Sub mnuShowODEs_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuShowODEs.Click
        ShowODEs()
    End Sub

    ''' <summary>
    ''' The direction field and the vector field share PlotType.DirectionField; only cboVector tells
    ''' Plot which of the two to draw.
    ''' </summary>
    Private Sub btnDirectionField_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnDirectionField.Click
        cboVector.Checked = False
        Plot(PlotType.DirectionField)
    End Sub

    Private Sub btnMultipleSolutions_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnMultipleSolutions.Click
        MultipleSolutions_Click()


    End Sub

    ''' <summary>
    ''' Vertical counterpart of MultipleSolutionsH_Click: it uses cboSolutionsV, checks
    ''' HorizontalPointInWindow and calls MultipleSolutionsV, with the same locking, progress and
    ''' cancel steps.
    ''' </summary>
    Private Sub MultipleSolutions_Click()


        Dim intProgressBarMaximum As Integer

        If Not HorizontalPointInWindow() Then Exit Sub

        ' Initialize variables
        mblnCancelCalculating = False: mblnPlotMultipleSolutions = True

        ' A two-way sweep runs twice, so the progress range is roughly doubled.
        If cboPlotForwardAndBackward.Checked Then
            intProgressBarMaximum = 2 * CType(cboSolutionsV.SelectedItem, Integer)
        Else
            intProgressBarMaximum = CType(cboSolutionsV.SelectedItem, Integer) - 1
        End If

        ShowGroupBoxes(False)

        ShowProgressBar(intProgressBarMaximum)

        mintProgress = 0

        MultipleSolutionsV()

        ' The backward pass runs only if the forward pass was not aborted. The second Backwards
        ' call flips the direction back, so the user's setting is unchanged afterwards.
        If cboPlotForwardAndBackward.Checked And Not mblnCancelCalculating Then
            Backwards()
            MultipleSolutionsV()
            Backwards()
        End If

        ' Both flags are cleared here, so a cancel does not carry over into the next run.
        mblnPlotMultipleSolutions = False : mblnCancelCalculating = False
        HideProgressBar()

        ShowGroupBoxes(True)

        Exit Sub
    End Sub

    Private Sub btnMultipleSolutionsH_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnMultipleSolutionsH.Click
        MultipleSolutionsH_Click()
    End Sub
    ''' <summary>
    ''' Runs the horizontal sweep once, or forwards and then backwards. The UI is disabled and the
    ''' progress bar shown for the whole run, and both are put back at the end.
    ''' </summary>
    Private Sub MultipleSolutionsH_Click()


        Dim intProgressBarMaximum As Integer

        ' The sweep starts only when VerticalPointInWindow returns True; otherwise nothing is
        ' locked or changed.
        If Not VerticalPointInWindow() Then Exit Sub

        ' Initialize variables
        mblnCancelCalculating = False : mblnPlotMultipleSolutions = True

        If cboPlotForwardAndBackward.Checked Then
            intProgressBarMaximum = 2 * CType(cboSolutionsH.SelectedItem, Integer)
        Else
            intProgressBarMaximum = CType(cboSolutionsH.SelectedItem, Integer) - 1
        End If

        ShowGroupBoxes(False)

        ShowProgressBar(intProgressBarMaximum)

        mintProgress = 0

        MultipleSolutionsH()

        If cboPlotForwardAndBackward.Checked And Not mblnCancelCalculating Then
            Backwards()
            MultipleSolutionsH()
            Backwards()
        End If

        mblnPlotMultipleSolutions = False : mblnCancelCalculating = False
        HideProgressBar()

        ShowGroupBoxes(True)

        Exit Sub

    End Sub


    ''' <summary>
    ''' Returns the client area to the standard size stored on frmSystems. The form is taken out of
    ''' the maximized state first so the new size applies to a normal window.
    ''' </summary>
    Private Sub btnRestore_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnRestore.Click
        Dim blnGood As Boolean

        If Me.WindowState = FormWindowState.Maximized Then
            Me.WindowState = FormWindowState.Normal
        End If
        ' A resize happens if either the width or the height differs from the stored size.
        blnGood = Me.ClientRectangle.Width <> frmSystems.mWindow98Width
        If blnGood Or Me.ClientRectangle.Height <> frmSystems.mWindow98Height Then
            Me.SetClientSizeCore(frmSystems.mWindow98Width, frmSystems.mWindow98Height)
        End If
    End Sub


    ''' <summary>
    ''' Rechecks the client size on every repaint, so the Restore button is enabled only while the
    ''' window differs from the standard size.
    ''' </summary>
    Private Sub frmPlot1_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles MyBase.Paint
        Dim blnGood As Boolean

        blnGood = Me.ClientRectangle.Width <> frmSystems.mWindow98Width
        If blnGood Or Me.ClientRectangle.Height <> frmSystems.mWindow98Height Then
            btnRestore.Enabled = True
        Else
            btnRestore.Enabled = False
        End If
    End Sub



    ''' <summary>
    ''' Recentres the plot window on the last mouse position while keeping its width and height, and
    ''' records the old bounds first.
    ''' </summary>
    Private Sub mnuCenterScreen_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuCenterScreen.Click
        Dim intDecimalPlaces As Integer
        Dim dblxDiff, dblyDiff As Double
        Dim sngXMouseCoordinate, sngYMouseCoordinate As Single
        Dim sngXScreenCoordinate, sngYScreenCoordinate As Single
        Dim dblMinX As Double
        Dim dblMaxX As Double
        Dim dblMinY As Double
        Dim dblMaxY As Double
        Dim strMaxX, strMinX, strMaxY, strMinY As String

        intDecimalPlaces = 8

        ' All four bounds must parse before anything changes, so a bad entry leaves the window and
        ' the undo stack as they were.
        If Not frmSystems.ValidNumber(mtxt_XMin.Text, strMinX) Then
            ShowMessage("Invalid entry")
            Exit Sub
        End If

        If Not frmSystems.ValidNumber(mtxt_XMax.Text, strMaxX) Then
            ShowMessage("Invalid entry")
            Exit Sub
        End If

        If Not frmSystems.ValidNumber(mtxt_YMin.Text, strMinY) Then
            ShowMessage("Invalid entry")
            Exit Sub
        End If


        If Not frmSystems.ValidNumber(mtxt_YMax.Text, strMaxY) Then
            ShowMessage("Invalid entry")
            Exit Sub
        End If


        AddToStack(mtxt_XMin.Text, mtxt_XMax.Text, mtxt_YMin.Text, mtxt_YMax.Text)

        ' The stored mouse position goes from world to pixel coordinates and is turned back into
        ' world coordinates below using the validated bounds.
        ConvertWorldToPixels(CDbl(mstrXMouseCoordinate), CDbl(mstrYMouseCoordinate), sngXMouseCoordinate, sngYMouseCoordinate)

        ' Maps the pixel linearly across the width: min + (max - min) * px / width.
        sngXScreenCoordinate = CType(((CDbl(strMaxX) - CDbl(strMinX)) * sngXMouseCoordinate / Me.pboPlot.Width) + CDbl(strMinX), Single)
        ' The y axis is flipped because pixel y grows downwards: max - (max - min) * py / height.
        sngYScreenCoordinate = CType(-(CDbl(strMaxY) - CDbl(strMinY)) * sngYMouseCoordinate / Me.pboPlot.Height + CDbl(strMaxY), Single)

        ' The window centres; each bound is shifted by (clicked point - centre). For example, X
        ' 0..10 clicked at 8 has centre 5, giving 3..13 centred on 8.
        dblyDiff = (CDbl(strMaxY) + CDbl(strMinY)) / 2
        dblxDiff = (CDbl(strMaxX) + CDbl(strMinX)) / 2

        ' Eight decimals with digit grouping off (TriState.False), so the text parses back as a
        ' plain number.
        mtxt_XMin.Text = FormatNumber((CDbl(strMinX) + sngXScreenCoordinate - dblxDiff).ToString, intDecimalPlaces, , , TriState.False)
        mtxt_XMax.Text = FormatNumber((CDbl(strMaxX) + sngXScreenCoordinate - dblxDiff).ToString, intDecimalPlaces, , , TriState.False)
        mtxt_YMin.Text = FormatNumber((CDbl(strMinY) + sngYScreenCoordinate - dblyDiff).ToString, intDecimalPlaces, , , TriState.False)
        mtxt_YMax.Text = FormatNumber((CDbl(strMaxY) + sngYScreenCoordinate - dblyDiff).ToString, intDecimalPlaces, , , TriState.False)


        mtxt_XMin.Text = StripTrailingZeros(mtxt_XMin.Text)
        mtxt_XMax.Text = StripTrailingZeros(mtxt_XMax.Text)
        mtxt_YMin.Text = StripTrailingZeros(mtxt_YMin.Text)
        mtxt_YMax.Text = StripTrailingZeros(mtxt_YMax.Text)


        ' The new bounds are applied, and the cleared window is redrawn empty, before the cursor
        ' moves onto the plot.
        UpdateXYMaxAndMin()
        ClearGraphics()
        Plot(PlotType.Clear)
        MoveCursorToControl(pboPlot)

        Exit Sub


    End Sub

    ''' <summary>
    ''' Chooses the marker strings for the time-direction label. When the Wingdings 3 family is
    ''' installed the label switches to that font and uses its characters; otherwise it falls back
    ''' to &gt; and &lt;.
    ''' </summary>
    Private Sub GetForwardAndBackFonts()
        Dim objFont As System.Drawing.FontFamily
        Dim objInstalledFonts As InstalledFontCollection

        objInstalledFonts = New InstalledFontCollection

        ' The fallback is written on each non-matching family and overwritten when the match is
        ' found. If the collection is empty, the markers stay unchanged.
        For Each objFont In objInstalledFonts.Families
            If objFont.Name = "Wingdings 3" Then
                lblTimeDirection.Font = New Font("Wingdings 3", CType(9.75, Single), FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))

                mstrForward = "u"
                mstrBackward = "t"

                Exit For
            Else
                mstrForward = ">"
                mstrBackward = "<"
            End If
        Next

    End Sub
    ''' <summary>
    ''' Sets the direction label from t0 and t1. Equal times count as backward, and the buttons and
    ''' menu item name the opposite direction, which Backwards switches to.
    ''' </summary>
    Private Sub SetTimeDirection()

        Dim strt0 As String
        Dim strt1 As String

        ' An invalid time leaves the label and captions as they were.
        If Not frmSystems.ValidNumber(txtT0.Text, strt0) Then
            Exit Sub
        End If

        If Not frmSystems.ValidNumber(txtT1.Text, strt1) Then
            Exit Sub
        End If

        If CDbl(strt0) < CDbl(strt1) Then
            lblTimeDirection.Text = mstrForward
            btnBackwards.Text = "&Backwards"
            btnBackwards1.Text = "&Backwards"
            mnuBackwards.Text = "&Backwards"

        Else
            lblTimeDirection.Text = mstrBackward
            btnBackwards.Text = "&Forwards"
            btnBackwards1.Text = "&Forwards"
            mnuBackwards.Text = "&Forwards"


        End If


    End Sub

    Private Sub mnuSelectAndPlotBothWays_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuSelectAndPlotBothWays.Click
        SelectAndPlotBothWays()
    End Sub

    Private Sub SmoothProgressBar1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles SmoothProgressBar1.Click

    End Sub

    ''' <summary>
    ''' Only raises the cancel flag; the running sweep sees it after its current solution finishes.
    ''' The button is hidden so it cannot be clicked twice.
    ''' </summary>
    Private Sub btnAbort_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnAbort.Click
        mblnCancelCalculating = True
        btnAbort.Visible = False
    End Sub

#End Region

#Region " Progress Bar "


    ''' <summary>
    ''' Shows the bar with its maximum one above the requested value and starts it at zero. The
    ''' Abort button appears with it, since it is the only control left active during a sweep.
    ''' </summary>
    Private Sub ShowProgressBar(ByVal intMaximum As Integer)
        SmoothProgressBar1.Visible = True
        SmoothProgressBar1.Minimum = 0
        SmoothProgressBar1.Maximum = intMaximum + 1
        SmoothProgressBar1.Step = 1
        SmoothProgressBar1.Value = 0
        btnAbort.Visible = True

    End Sub

    Private Sub HideProgressBar()
        SmoothProgressBar1.Visible = False
        btnAbort.Visible = False

    End Sub

#End Region

    ''' <summary>
    ''' The two transfer buttons copy between T1 and the window maximum in opposite directions.
    ''' </summary>
    Private Sub btnTransfer_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnTransfer.Click
        ChangeTMaxIfT1Changed()

    End Sub

    Private Sub btnTransfer1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnTransfer1.Click
        ChangeT1IfTMaxChanged()

    End Sub


    ''' <summary>
    ''' The coordinate readout is visible only while the mouse is over the plot.
    ''' </summary>
    Private Sub pboPlot_MouseLeave(ByVal sender As Object, ByVal e As EventArgs) Handles pboPlot.MouseLeave
        Me.lblCoordinates.Hide()
    End Sub

    Private Sub pboPlot_MouseEnter(ByVal sender As Object, ByVal e As EventArgs) Handles pboPlot.MouseEnter
        Me.lblCoordinates.Show()
    End Sub

    ''' <summary>
    ''' The checkbox switches the coordinate label between a large bold font and a small regular
    ''' one.
    ''' </summary>
    Private Sub chkFont_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkFont.CheckedChanged
        If chkFont.Checked Then
            lblCoordinates.Font = New Font("Arial", 12, FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))

        Else
            lblCoordinates.Font = New Font("Arial", 9, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))

        End If

    End Sub


#Region " Event Procedures "

    ''' <summary>
    ''' When this form closes, the main form's other plot buttons and menus are shown again, and
    ''' OneODEChecked is called on frmSystems.
    ''' </summary>
    Protected Overrides Sub OnClosing(ByVal e As CancelEventArgs)
        HideControls.ShowButtons(frmSystems.mbtnPlot2, frmSystems.mbtnPlot4)
        HideControls.ShowMenus(frmSystems.mmnu2, frmSystems.mmnu4)
        frmSystems.OneODEChecked()
    End Sub


    Private Sub mnuUndo_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuUndo.Click
        UndoZoom()
    End Sub

    Private Sub mnuZoomIn_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuZoomIn.Click
        ZoomInOrOut(ZoomHow.Inwards)
    End Sub

    Private Sub mnuZoomOut_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuZoomOut.Click
        ZoomInOrOut(ZoomHow.Outwards)
    End Sub

#End Region

#Region "Support Procedures"


    ''' <summary>
    ''' Enables or disables the tab panel, both command groups, the context menu and the window
    ''' close button together, so during a sweep the user can only use Abort.
    ''' </summary>
    Private Sub ShowGroupBoxes(ByVal how As Boolean)
        pnlTabs.Enabled = how
        grpOtherCommands1.Enabled = how
        grpOtherCommands2.Enabled = how
        ShowBothContextMenuItems(how)
        If how Then EnableCloseButton() Else DisableCloseButton()

    End Sub

    ''' <summary>
    ''' Hides or shows every context-menu item one by one; when showing, it also calls
    ''' ShowContextMenu afterwards.
    ''' </summary>
    Private Sub ShowBothContextMenuItems(ByVal how As Boolean)
        ' This sub is convoluted but the controls do not allow direct manipulation
        Dim mnu As MenuItem
        For Each mnu In ContextMenu1.MenuItems
            mnu.Visible = how
        Next mnu

        If how Then ShowContextMenu()

    End Sub

    Private Sub DisableCloseButton()

        CloseButton.Disable(Me)

    End Sub

    Private Sub EnableCloseButton()

        CloseButton.Enable(Me)

    End Sub

#End Region


    Private Sub mnuVectorField_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuVectorField.Click
        cboVector.Checked = True
        Plot(PlotType.DirectionField)
    End Sub

    Private Sub btnVectorField_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnVectorField.Click
        cboVector.Checked = True
        Plot(PlotType.DirectionField)
    End Sub

    ''' <summary>
    ''' Right-aligns the coordinate and direction labels to the plot panel's right edge and keeps
    ''' their current vertical positions. The time label is placed 45 pixels to the left of the
    ''' direction label.
    ''' </summary>
    Private Sub PlaceControls()

        Dim tmp1 As Point
        Dim tmp2 As Size
        Dim tmp3 As Point

        ' Label Shows Coordinates
        tmp1 = New Point(pnlPlot.Location.X + pnlPlot.Width - lblCoordinates.Size.Width, lblCoordinates.Location.Y)
        lblCoordinates.Location = tmp1

        ' Label Time Direction
        tmp1 = New Point(pnlPlot.Location.X + pnlPlot.Width - lblTimeDirection.Size.Width, lblTimeDirection.Location.Y)
        lblTimeDirection.Location = tmp1

        ' Label Time
        tmp1 = New Point(lblTimeDirection.Location.X - 45, lblTimeDirection.Location.Y)
        lblTime.Location = tmp1

    End Sub


#Region " Graphing Routines "

    ''' <summary>
    ''' Draws the axis labels from the global bounds and the selected variable names, with the
    ''' horizontal label centred at the bottom and the vertical one on the left.
    ''' </summary>
    Private Sub AddLabels(ByVal G1 As Graphics)
        Dim intWidth As Integer
        Dim intHeight As Integer


        intWidth = pboPlot.Width
        intHeight = pboPlot.Height

        Dim str As String

        ' The decimals combo is zero-based, so the first entry gives one decimal place.
        str = LabelGenerate.ConstructLabelString(global_XMin, global_XMax, cboIndependentVariable.SelectedItem.ToString, cboDecimals.SelectedIndex + 1)
        LabelGenerate.DrawTextLowerMiddle(G1, str, intWidth, intHeight)

        str = LabelGenerate.ConstructLabelString(global_YMin, global_YMax, cboDependentVariable.SelectedItem.ToString, cboDecimals.SelectedIndex + 1)
        LabelGenerate.DrawTextLeftMiddleUp(G1, str, intHeight)
    End Sub

#End Region

#Region " Event Procedures "

    Private Sub cboDecimals_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboDecimals.SelectedIndexChanged
        ' The screen refreshes only once mblnOKNow is set; while it is false, changing the
        ' selection redraws nothing.
        If mblnOKNow Then Call RefreshScreen(False)
    End Sub


#End Region

End Class

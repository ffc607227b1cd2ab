' Loads the active system's equations, initial values and parameters into the plotting form, shows
' them as a summary, zooms or undoes zooms of the plotting window, and moves the time interval
' forward or backward before replotting. Zooming pushes the current window limits onto four
' parallel stacks before changing them. Undo pops all four stacks together, so they always stay
' the same depth. Most commands end by storing the window limits or parameters, clearing the
' graphics and replotting, and several disable the continue-plot controls afterwards. Shared
' helpers at the end trim trailing zeros and format numbers for the axis labels.
Option Strict On
Option Explicit On
Partial Public Class frmPlot1
    Inherits System.Windows.Forms.Form
#Region "Windows Designer Generated Code "
#Region " Code for every system form "


    ''' <summary>
    ''' Fills the form from the selected system: equation boxes for selected equations,
    ''' initial-value boxes and their min and max boxes for used variables, and parameter boxes for
    ''' used parameters. It only sets, checks and enables controls; controls for unused entries keep
    ''' whatever state they already had.
    ''' </summary>
    Private Sub InitializeSystems()
        'Show the equations and initial conditions for the selected system.
        'When there is more than one system, there is only one window, and
        'the window tracks which system (i.e. the user can shift from one
        'system to another.)
        'Updates all quantities that are attached to objects.
        frmSystems.UpdateAllQuantities()
        Dim I As Integer
        'Copy mSystems quantities to mSytemActive quantities
        CopySystem()
        ' Index 0 to 5 stands for u, v, w, x, y, z in that order, both for the equations here and
        ' for the variables in the next loop.
        For I = 0 To 5
            If mSystem.selected(I) Then
                Select Case I
                    Case 0
                        txtUDot.Text = mSystem.equation(I)
                        chkU.Checked = True
                    Case 1
                        txtVDot.Text = mSystem.equation(I)
                        chkV.Checked = True
                    Case 2
                        txtWDot.Text = mSystem.equation(I)
                        chkW.Checked = True
                    Case 3
                        txtXDot.Text = mSystem.equation(I)
                        chkX.Checked = True
                    Case 4
                        txtYDot.Text = mSystem.equation(I)
                        chkY.Checked = True
                    Case 5
                        txtZDot.Text = mSystem.equation(I)
                        chkZ.Checked = True
                End Select
            End If
        Next
        'Create combo box which allows the user to select which variable to plot.
        'First, clear boxes
        cboDependentVariable.Items.Clear() 'The dependent variable
        cboIndependentVariable.Items.Clear() 'The independent variable
        ' t goes in first in both lists, so index 0 is always t and the first used variable lands
        ' at index 1.
        cboDependentVariable.Items.Add("t") 'The solution curves depend on t.
        cboIndependentVariable.Items.Add("t")
        ' Each used variable gets its initial value, enables its value, min and max boxes, and
        ' adds its letter to both axis lists in u-to-z order.
        For I = 0 To 5
            If mSystem.variables(I) Then
                Select Case I
                    Case 0 'u
                        txtU.Text = mSystem.init_variables(I)
                        txtUMin.Enabled = True
                        txtUMax.Enabled = True
                        txtU.Enabled = True
                        txtUMin.TabStop = True
                        txtUMax.TabStop = True
                        cboDependentVariable.Items.Add("u")
                        cboIndependentVariable.Items.Add("u")
                    Case 1 'v
                        txtV.Text = mSystem.init_variables(I)
                        txtVMin.Enabled = True
                        txtVMax.Enabled = True
                        txtV.Enabled = True
                        txtVMin.TabStop = True
                        txtVMax.TabStop = True
                        cboDependentVariable.Items.Add("v")
                        cboIndependentVariable.Items.Add("v")
                    Case 2 'w
                        txtW.Text = mSystem.init_variables(I)
                        txtWMin.Enabled = True
                        txtWMax.Enabled = True
                        txtW.Enabled = True
                        txtWMin.TabStop = True
                        txtWMax.TabStop = True
                        cboDependentVariable.Items.Add("w")
                        cboIndependentVariable.Items.Add("w")
                    Case 3 'x
                        txtX.Text = mSystem.init_variables(I)
                        txtXMin.Enabled = True
                        txtXMax.Enabled = True
                        txtX.Enabled = True
                        txtXMin.TabStop = True
                        txtXMax.TabStop = True
                        cboDependentVariable.Items.Add("x")
                        cboIndependentVariable.Items.Add("x")
                    Case 4 'y
                        txtY.Text = mSystem.init_variables(I)
                        txtYmin.Enabled = True
                        txtYMax.Enabled = True
                        txtY.Enabled = True
                        txtYmin.TabStop = True
                        txtYMax.TabStop = True
                        cboDependentVariable.Items.Add("y")
                        cboIndependentVariable.Items.Add("y")
                    Case 5 'z
                        txtZ.Text = mSystem.init_variables(I)
                        txtZMin.Enabled = True
                        txtZMax.Enabled = True
                        txtZ.Enabled = True
                        txtZMin.TabStop = True
                        txtZMax.TabStop = True
                        cboDependentVariable.Items.Add("z")
                        cboIndependentVariable.Items.Add("z")
                End Select
            End If
        Next
        ' The defaults are the first used variable against t, a solution-versus-time plot. This
        ' needs at least one used variable so that index 1 exists in the dependent list.
        cboDependentVariable.SelectedIndex = 1
        cboIndependentVariable.SelectedIndex = 0
        ' Parameter slots 0 to 19 map to letters by position, with 0 as A. A slot whose flag is
        ' set but has no case below fills no box.
        For I = 0 To 19
            If mSystem.parameters(I) Then
                Select Case I
                    Case 0 'A
                        txtA.Text = mSystem.init_parameters(0)
                        txtA.Enabled = True
                        txtA.TabStop = True
                    Case 1 'B
                        txtB.Text = mSystem.init_parameters(1)
                        txtB.Enabled = True
                        txtB.TabStop = True
                    Case 2 'C
                        txtC.Text = mSystem.init_parameters(2)
                        txtC.Enabled = True
                        txtC.TabStop = True
                    Case 3 'D
                        txtD.Text = mSystem.init_parameters(3)
                        txtD.Enabled = True
                        txtD.TabStop = True
                    Case 5 'F
                        txtF.Text = mSystem.init_parameters(5)
                        txtF.Enabled = True
                        txtF.TabStop = True
                    Case 6 'G
                        txtG.Text = mSystem.init_parameters(6)
                        txtG.Enabled = True
                        txtG.TabStop = True
                    Case 7 'H
                        txtH.Text = mSystem.init_parameters(7)
                        txtH.Enabled = True
                        txtH.TabStop = True
                    Case 8 'I
                        txtI.Text = mSystem.init_parameters(8)
                        txtI.Enabled = True
                        txtI.TabStop = True
                    Case 9 'J
                        txtJ.Text = mSystem.init_parameters(9)
                        txtJ.Enabled = True
                        txtJ.TabStop = True
                    Case 10 'K
                        txtK.Text = mSystem.init_parameters(10)
                        txtK.Enabled = True
                        txtK.TabStop = True
                    Case 11 'L
                        txtL.Text = mSystem.init_parameters(11)
                        txtL.Enabled = True
                        txtL.TabStop = True
                    Case 12 'M
                        txtM.Text = mSystem.init_parameters(12)
                        txtM.Enabled = True
                        txtM.TabStop = True
                    Case 13 'N
                        txtN.Text = mSystem.init_parameters(13)
                        txtN.Enabled = True
                        txtN.TabStop = True
                    Case 14 'O
                        txtO.Text = mSystem.init_parameters(14)
                        txtO.Enabled = True
                        txtO.TabStop = True
                    Case 15 'P
                        txtP.Text = mSystem.init_parameters(15)
                        txtP.Enabled = True
                        txtP.TabStop = True
                    Case 16 'Q
                        txtQ.Text = mSystem.init_parameters(16)
                        txtQ.Enabled = True
                        txtQ.TabStop = True
                    Case 17 'R
                        txtR.Text = mSystem.init_parameters(17)
                        txtR.Enabled = True
                        txtR.TabStop = True
                End Select
            End If
        Next
        ' Step size and expression are copied whether or not their flags are set.
        txtS.Text = mSystem.stepsize
        txtFt.Text = mSystem.expression
    End Sub

    ''' <summary>
    ''' All three refresh buttons share this handler and pass False to RefreshScreen, whereas
    ''' Backwards passes True.
    ''' </summary>
    Private Sub btnRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefresh.Click, btnRefresh1.Click, btnRefresh2.Click
        RefreshScreen(False)
    End Sub

    ''' <summary>
    ''' Restores the buttons and menus on the systems form and calls its OneODEChecked before this
    ''' window closes.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        HideControls.ShowButtons(frmSystems.mbtnPlot2, frmSystems.mbtnPlot4)
        HideControls.ShowMenus(frmSystems.mmnu2, frmSystems.mmnu4)
        frmSystems.OneODEChecked()
        Me.Close()
    End Sub


    Private Sub btnShowODEs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnShowODEs.Click
        ShowODEs()
    End Sub

    ''' <summary>
    ''' Builds one text report in a fixed section order: equations, variables with initial values,
    ''' parameters, time span, step size, then the expression if it is selected. UpdateAllQuantities
    ''' runs first so the report reflects the current entries.
    ''' </summary>
    Private Sub ShowODEs()
        UpdateAllQuantities()
        Dim strODEs As String
        Dim I As Integer
        Dim AtLeastOne As Boolean
        strODEs = strODEs & "Equations Selected" & vbCr
        For I = 0 To 5
            If mSystem.selected(I) Then
                ' Chr(I + 117) turns index 0 to 5 into the letters u to z. For example, I = 3
                ' gives x, so the line reads x' = followed by that equation.
                strODEs = strODEs & Chr(I + 117).ToString & "' = " & mSystem.equation(I) & vbCr
            End If
        Next
        strODEs = strODEs & vbCr & "Variables Used and Initial Values" & vbCr
        For I = 0 To 5
            If mSystem.variables(I) Then
                strODEs = strODEs & Chr(I + 117).ToString & " = " & mSystem.init_variables(I) & vbCr
            End If
        Next
        ' Records whether any parameter was printed, so an empty section reads None instead of
        ' being blank.
        AtLeastOne = False
        strODEs = strODEs & vbCr & "Parameters Used" & vbCr
        For I = 0 To 19
            If mSystem.parameters(I) Then
                ' Parameters are labelled with Chr(I + 97), lower-case a for index 0 up to t for
                ' index 19, while the text boxes use upper-case names.
                strODEs = strODEs & Chr(I + 97).ToString & " = " & mSystem.init_parameters(I) & vbCr
                AtLeastOne = True
            End If
        Next
        If Not AtLeastOne Then
            strODEs = strODEs & "None" & vbCr
        End If
        strODEs = strODEs & vbCr & "Initial and Final Times" & vbCr
        ' Start and end times share one line, separated by a comma.
        strODEs = strODEs & "t = " & mSystem.t_start & ", " & mSystem.t_end & vbCr
        strODEs = strODEs & vbCr & "Step size" & vbCr
        strODEs = strODEs & mSystem.stepsize & vbCr

        If mSystem.expressionselected Then
            strODEs = strODEs & vbCr & "Expression" & vbCr
            strODEs = strODEs & mSystem.expression & vbCr
        End If

        MsgBox(strODEs)
    End Sub

    Private Sub btnZoomIn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnZoomIn.Click, btnZoomOut.Click
        ' One handler serves both zoom buttons. The sender's Name picks the direction, and any
        ' sender other than the zoom-in button zooms out.
        If CType(sender, Control).Name Is "btnZoomIn" Then
            ZoomInOrOut(ZoomHow.Inwards)
        Else
            ZoomInOrOut(ZoomHow.Outwards)
        End If
    End Sub

    ''' <summary>
    ''' Rescales the plotting window about its centre. Each half-span is multiplied by a factor: 0.5
    ''' to zoom in, 2 to zoom out, and 1 for an axis left alone. The old limits are saved for undo,
    ''' the new limits are written back rounded to eight decimals, and the plot is cleared and
    ''' redrawn.
    ''' </summary>
    Private Sub ZoomInOrOut(ByVal How As ZoomHow)
        Const dblMAXMAGNIFY As Double = 1000000
        Const dblMINMAGNIFY As Double = 0.00001
        Dim dblMidX, dblMidY, dblHalfWidthXCurrent, dblHalfHeightYCurrent, dblXZoomChange, dblYZoomChange As Double
        Dim strNewMaxX, strNewMaxY, strNewMinX, strNewMinY As String
        Dim intDecimalsMax, intDecimalsMin, intDecimals As Integer
        Dim strXmin, strXmax, strYmax, strYmin As String
        ' All four limits must parse before anything changes. An invalid one shows a message and
        ' leaves both the window and the undo stack untouched.
        If Not frmSystems.ValidNumber(mtxt_XMin.Text, strXmin) Then
            ShowMessage("Invalid entry")
            Exit Sub
        End If
        If Not frmSystems.ValidNumber(mtxt_XMax.Text, strXmax) Then
            ShowMessage("Invalid entry")
            Exit Sub
        End If
        If Not frmSystems.ValidNumber(mtxt_YMin.Text, strYmin) Then
            ShowMessage("Invalid entry")
            Exit Sub
        End If
        If Not frmSystems.ValidNumber(mtxt_YMax.Text, strYmax) Then
            ShowMessage("Invalid entry")
            Exit Sub
        End If
        intDecimals = 8
        intDecimalsMin = intDecimals
        intDecimalsMax = intDecimals
        If How = ZoomHow.Inwards Then
            ' The combo index picks both axes (0), x only (1) or y only (2); a factor of 1 keeps
            ' that axis span the same.
            Select Case cboZoom.SelectedIndex
                Case 0						'Zoom in x and y
                    dblXZoomChange = 0.5
                    dblYZoomChange = 0.5
                Case 1						'Zoom in x only
                    dblXZoomChange = 0.5
                    dblYZoomChange = 1
                Case 2						'Zoom in y only
                    dblXZoomChange = 1
                    dblYZoomChange = 0.5
            End Select
            ' The span before this step is tested, not the result. A span of 0.000015 still halves
            ' to 0.0000075, and zooming out is refused once either span already exceeds 1000000.
            If ((System.Math.Abs(CDbl(strXmax) - CDbl(strXmin)) < dblMINMAGNIFY) Or (System.Math.Abs(CDbl(strYmax) - CDbl(strYmin)) < dblMINMAGNIFY)) Then
                ShowMessage("Cannot zoom in any more.")
                Exit Sub
            End If
        End If
        If How = ZoomHow.Outwards Then
            Select Case cboZoom.SelectedIndex
                Case 0						'Zoom out x and y
                    dblXZoomChange = 2
                    dblYZoomChange = 2
                Case 1						'Zoom out x only
                    dblXZoomChange = 2
                    dblYZoomChange = 1
                Case 2						'Zoom out y only
                    dblXZoomChange = 1
                    dblYZoomChange = 2
            End Select
            If ((System.Math.Abs(CDbl(strXmax) - CDbl(strXmin)) > dblMAXMAGNIFY) Or (System.Math.Abs(CDbl(strYmax) - CDbl(strYmin)) > dblMAXMAGNIFY)) Then
                ShowMessage("Cannot zoom out any more.")
                Exit Sub
            End If
        End If
        ' Limits are pushed only after validation and the bound check pass. Each stack entry is
        ' therefore the window as it stood before a zoom that went ahead.
        AddToStack(mtxt_XMin.Text, mtxt_XMax.Text, mtxt_YMin.Text, mtxt_YMax.Text)
        ' Example: x from 0 to 10 zoomed in on both axes gives a midpoint of 5 and a half-width of
        ' 5. The new half-width is 2.5, so x becomes 2.5 to 7.5; zooming out instead gives -5 to
        ' 15.
        dblMidX = (CDbl(strXmax) + CDbl(strXmin)) * 0.5
        dblMidY = (CDbl(strYmax) + CDbl(strYmin)) * 0.5
        dblHalfWidthXCurrent = (CDbl(strXmax) - CDbl(strXmin)) * 0.5
        dblHalfHeightYCurrent = (CDbl(strYmax) - CDbl(strYmin)) * 0.5
        strNewMinX = (dblMidX - (dblHalfWidthXCurrent * dblXZoomChange)).ToString
        strNewMaxX = (dblMidX + (dblHalfWidthXCurrent * dblXZoomChange)).ToString
        strNewMinY = (dblMidY - (dblHalfHeightYCurrent * dblYZoomChange)).ToString
        strNewMaxY = (dblMidY + (dblHalfHeightYCurrent * dblYZoomChange)).ToString
        ' FormatNumber rounds to eight decimals with digit grouping off (the last TriState.False),
        ' so the text parses again later. StripTrailingZeros then removes the padding, turning
        ' 2.50000000 into 2.5.
        mtxt_XMin.Text = (CStr(FormatNumber(strNewMinX, intDecimalsMin, TriState.UseDefault, TriState.UseDefault, TriState.False)))
        mtxt_XMax.Text = (CStr(FormatNumber(strNewMaxX, intDecimalsMax, TriState.UseDefault, TriState.UseDefault, TriState.False)))
        mtxt_YMin.Text = (CStr(FormatNumber(strNewMinY, intDecimals, TriState.UseDefault, TriState.UseDefault, TriState.False)))
        mtxt_YMax.Text = (CStr(FormatNumber(strNewMaxY, intDecimals, TriState.UseDefault, TriState.UseDefault, TriState.False)))
        mtxt_XMin.Text = StripTrailingZeros(mtxt_XMin.Text)
        mtxt_XMax.Text = StripTrailingZeros(mtxt_XMax.Text)
        mtxt_YMin.Text = StripTrailingZeros(mtxt_YMin.Text)
        mtxt_YMax.Text = StripTrailingZeros(mtxt_YMax.Text)
        If mblnTimeUsed Then
            'Don't refresh from a time initialization.  User can leave time correctly initialized.
        End If
        ' The new box values are stored as the window before the clear and replot, so the plot
        ' uses them. The continue-plot controls are turned off after every zoom.
        UpdateXYMaxAndMin()
        ClearGraphics()
        Plot(PlotType.Clear)
        btnT1toT0.Enabled = False
        btnT1toT0Again.Enabled = False
        mnuContinuePlot.Enabled = False
    End Sub

    Private Sub btnUndo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUndo.Click
        UndoZoom()
    End Sub

    ''' <summary>
    ''' Restores the last saved window. With an empty stack the boxes keep their values, but the
    ''' window is still stored, cleared and replotted.
    ''' </summary>
    Private Sub UndoZoom()
        GetFromStack()
        UpdateXYMaxAndMin()
        If mblnTimeUsed Then
            'Don't refresh from a time initialization.  User can leave time correctly initialized.
        End If
        ClearGraphics()
        Plot(PlotType.Clear)
    End Sub

    ''' <summary>
    ''' Stores the edited window limits and parameters, replots with them, and turns off the
    ''' continue-plot controls.
    ''' </summary>
    Private Sub btnAcceptWindow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAcceptWindow.Click
        'If user edited window limits, they now become the default window limits.
        UpdateXYMaxAndMin()
        UpdateParameters()
        RefreshScreen(False)
        btnT1toT0.Enabled = False
        btnT1toT0Again.Enabled = False
        mnuContinuePlot.Enabled = False
    End Sub

    ''' <summary>
    ''' Same as accepting the window but without replotting, so the stored values only show on the
    ''' next plot.
    ''' </summary>
    Private Sub btnAcceptParameters_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAcceptParameters.Click
        'If user edited window limits, they now become the default window limits.
        UpdateXYMaxAndMin()
        UpdateParameters()
        btnT1toT0.Enabled = False
        btnT1toT0Again.Enabled = False
        mnuContinuePlot.Enabled = False
    End Sub

    ''' <summary>
    ''' Keeps the time-axis limits in step with the integration interval. If T1 is after T0, the
    ''' axis becomes T0 to T1; if T1 is before T0 and not already TMin, the axis becomes T1 to T0.
    ''' Either way, TMin gets the smaller time. Any box that does not parse ends the method with no
    ''' change.
    ''' </summary>
    Private Sub ChangeTMaxIfT1Changed()
        Dim strTMax, strTMin, strT0, strT1 As String
        If Not frmSystems.ValidNumber(txtTMax.Text, strTMax) Then Exit Sub
        If Not frmSystems.ValidNumber(txtT1.Text, strT1) Then Exit Sub
        If Not frmSystems.ValidNumber(txtTMin.Text, strTMin) Then Exit Sub
        If Not frmSystems.ValidNumber(txtT0.Text, strT0) Then Exit Sub
        If CDbl(strT1) > CDbl(strT0) Then
            txtTMax.Text = txtT1.Text
            txtTMin.Text = txtT0.Text
            ' The screen is redrawn only when t is on one of the axes, because only then does the
            ' time range shape the plot.
            If (cboIndependentVariable.SelectedItem Is "t") Or (cboDependentVariable.SelectedItem Is "t") Then
                RefreshScreen(False)
            End If
        End If
        ' Example: T0 = 5, T1 = 0, TMin = -2 sets TMin to 0 and TMax to 5. If TMin were already 0,
        ' nothing would be copied.
        If (CDbl(strT1) < CDbl(strT0)) AndAlso (CDbl(strT1) <> CDbl(strTMin)) Then
            txtTMin.Text = txtT1.Text
            txtTMax.Text = txtT0.Text
            If (cboIndependentVariable.SelectedItem Is "t") Or (cboDependentVariable.SelectedItem Is "t") Then
                RefreshScreen(False)
                Exit Sub
            End If
        End If
    End Sub

    ''' <summary>
    ''' Works the other way round: TMax is copied into T1 and TMin into T0, so the interval runs
    ''' from the axis minimum to the axis maximum. All four boxes must still parse first.
    ''' </summary>
    Private Sub ChangeT1IfTMaxChanged()
        Dim strTMax, strTMin, strT0, strT1 As String
        If Not frmSystems.ValidNumber(txtTMax.Text, strTMax) Then Exit Sub
        If Not frmSystems.ValidNumber(txtT1.Text, strT1) Then Exit Sub
        If Not frmSystems.ValidNumber(txtTMin.Text, strTMin) Then Exit Sub
        If Not frmSystems.ValidNumber(txtT0.Text, strT0) Then Exit Sub
        txtT1.Text = txtTMax.Text
        txtT0.Text = txtTMin.Text
        If (cboIndependentVariable.SelectedItem Is "t") Or (cboDependentVariable.SelectedItem Is "t") Then
            RefreshScreen(False)
        End If
    End Sub


    ''' <summary>
    ''' Both continue buttons share this handler.
    ''' </summary>
    Private Sub btnT1toT0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnT1toT0.Click, btnT1toT0Again.Click
        ContinuePlot()
    End Sub

    ''' <summary>
    ''' Same time shift as ContinuePlot, but the times are always copied to the window and the
    ''' refresh uses RefreshScreen(True).
    ''' </summary>
    Private Sub ContinuePlotOld()
        Dim strT1, strT0, strT1Closest As String
        Dim dblT0, dblT1, dblT1Closest As Double
        UpdateFinalValues()
        If Not frmSystems.ValidNumber(txtT0.Text, strT0) Then Exit Sub
        If Not frmSystems.ValidNumber(txtT1.Text, strT1) Then Exit Sub
        'New T0 will be T1
        'New T1 will be mirror point of old T0 on other side of T1
        dblT1 = CDbl(strT1)
        dblT0 = CDbl(strT0)
        ' Reflecting T0 about T1 keeps the interval length: T0 = 0, T1 = 10 gives a new T0 of 10
        ' and a new T1 of 20.
        dblT1Closest = ((2 * dblT1) - dblT0)
        strT1Closest = dblT1Closest.ToString
        txtT0.Text = txtT1.Text
        txtT1.Text = strT1Closest
        'Copy new times to window
        CopyTimesFromParametersToWindow()

        If Not InitialPointVisible(PlotTheDot.No) Then
            Exit Sub
        End If
        RefreshScreen(True)
    End Sub

    ''' <summary>
    ''' Moves the time interval on by its own length so the next segment starts at the old end time.
    ''' UpdateFinalValues runs before the times are shifted. The time window follows only if it
    ''' showed exactly the old interval, and nothing is plotted unless the new initial point is
    ''' visible.
    ''' </summary>
    Private Sub ContinuePlot()
        Const FULLWINDOW As Boolean = True
        Dim strT1, strT0, strT1Closest, strTMin, strTMax As String
        Dim dblT0, dblT1, dblT1Closest As Double
        UpdateFinalValues()
        'New T0 will be T1
        'New T1 will be mirror point of old T0 on other side of T1
        If Not frmSystems.ValidNumber(txtT0.Text, strT0) Then Exit Sub
        If Not frmSystems.ValidNumber(txtT1.Text, strT1) Then Exit Sub
        dblT1 = CDbl(strT1)
        dblT0 = CDbl(strT0)
        ' Example: T0 = 2, T1 = 5 gives a new T0 of 5 and a new T1 of 8. A backward interval, T0 =
        ' 5 and T1 = 2, continues to -1.
        dblT1Closest = ((2 * dblT1) - dblT0)
        strT1Closest = dblT1Closest.ToString
        txtT0.Text = txtT1.Text
        txtT1.Text = strT1Closest
        ' The old interval, not the new one, is compared with the time window, so the window moves
        ' only if it matched what was just plotted.
        strTMin = strT0
        strTMax = strT1
        If TWindowFullSIze(strTMin, strTMax) = FULLWINDOW Then
            'Copy new times to window
            CopyTimesFromParametersToWindow()
        End If
        ' InitialPointVisible is told not to draw the dot. A False result stops before the
        ' continuation refresh.
        If Not InitialPointVisible(PlotTheDot.No) Then
            Exit Sub
        End If
        RefreshContinueScreen()
    End Sub

    ''' <summary>
    ''' Returns True only when t is on an axis and the time-axis text equals the given interval. The
    ''' two ends are ordered first, so the smaller is compared with TMin. The comparison is on text,
    ''' so 5 and 5.0 count as different, and both arguments must parse or CDbl throws.
    ''' </summary>
    Private Function TWindowFullSIze(ByVal strTMin As String, ByVal strTMax As String) As Boolean
        Const FULLWINDOW As Boolean = True
        Dim strFrom, strUpTo As String
        strUpTo = strTMax
        strFrom = strTMin
        If CDbl(strUpTo) < CDbl(strFrom) Then
            Dim strSwap As String
            strSwap = strUpTo
            strUpTo = strFrom
            strFrom = strSwap
        End If
        If cboIndependentVariable.SelectedItem Is "t" Or cboDependentVariable.SelectedItem Is "t" Then
            If strUpTo = txtTMax.Text And strFrom = txtTMin.Text Then Return FULLWINDOW
        End If
        Return False
    End Function

    Private Sub btnBackwards_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBackwards.Click, btnBackwards1.Click
        Backwards()
    End Sub

    ''' <summary>
    ''' Reverses the direction of integration from the same start. T0 stays and T1 is reflected to
    ''' the other side, so T0 = 0, T1 = 10 becomes T1 = -10. The time window follows only when a
    ''' single solution is plotted and the window matched the old interval in either order.
    ''' </summary>
    Private Sub Backwards()
        Dim strT1, strT0, strT1Closest, strT, strTPrime As String
        Dim dblT0, dblT1, dblT1Closest As Double
        If Not frmSystems.ValidNumber(txtT0.Text, strT0) Then Exit Sub
        If Not frmSystems.ValidNumber(txtT1.Text, strT1) Then Exit Sub
        strTPrime = txtT1.Text
        strT = txtT0.Text
        'T0 stays; new T1 will be mirror point of old T1 on other side of T0
        dblT1 = CDbl(strT1)
        dblT0 = CDbl(strT0)
        dblT1Closest = ((2 * dblT0) - dblT1)
        strT1Closest = dblT1Closest.ToString
        txtT1.Text = strT1Closest
        ' Cleared first, so the flag ends up True only if one of the two matches below copied the
        ' times.
        mblnUpdateTWindow = False
        'Copy new times to window
        If (strTPrime = txtTMax.Text And strT = txtTMin.Text) And mblnPlotMultipleSolutions = False Then
            CopyTimesFromParametersToWindowBackwards()
            mblnUpdateTWindow = True
        End If
        If (strTPrime = txtTMin.Text And strT = txtTMax.Text) And mblnPlotMultipleSolutions = False Then
            CopyTimesFromParametersToWindowBackwards()
            mblnUpdateTWindow = True
        End If
        ' Window limits are stored before the refresh in its True mode, and continuing is turned
        ' off afterwards.
        UpdateXYMaxAndMin()
        RefreshScreen(True)
        btnT1toT0.Enabled = False
        btnT1toT0Again.Enabled = False
        mnuContinuePlot.Enabled = False
    End Sub

    Private Sub btnReinitialize_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReinitialize.Click
        Reinitialize()
    End Sub

    ''' <summary>
    ''' Rebuilds the form from the system definition and returns to the initial state. mblnOKNow is
    ''' False for the whole rebuild and True only after the time direction is set. The window and
    ''' parameters are stored before RefreshScreen so the replot uses them.
    ''' </summary>
    Private Sub Reinitialize()
        mblnOKNow = False
        InitializeSystems()
        ReturnInitialState()
        UpdateXYMaxAndMin()
        UpdateParametersAndCBOs()
        RefreshScreen(False)
        btnT1toT0.Enabled = False
        btnT1toT0Again.Enabled = False
        mnuContinuePlot.Enabled = False
        SetTimeDirection()
        mblnOKNow = True
        ShowContextMenu()
    End Sub

    ''' <summary>
    ''' Applies the saved sizes to the form's outer Height and Width.
    ''' </summary>
    Private Sub ResetToInitialWindowSizes()
        'Resets window to original size
        Me.Height = mintMeClientRectangleHeight
        Me.Width = mintMeClientRectangleWidth
    End Sub

    Private Sub btnPlotInitial_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPlotInitial.Click
        PlotDot()
    End Sub

    ''' <summary>
    ''' Only asks InitialPointVisible to draw the initial point; its result changes nothing further
    ''' here.
    ''' </summary>
    Private Sub PlotDot()
        If InitialPointVisible(PlotTheDot.Yes) Then
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' The point appears in the message as (x,y) exactly as passed in, with no formatting.
    ''' </summary>
    Private Sub ShowMessageNotInPlottingWindow(ByVal strX As String, ByVal strY As String)
        ShowMessage("The initial point (" & strX & "," & strY & ") is not in the plotting window.")
    End Sub

    Private Sub txtUMin_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtUMax.TextChanged, txtUMin.TextChanged
    End Sub

    Private Sub txtUMin_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtUMin.MouseLeave

    End Sub
#End Region
#Region " Code for window stack logicMin and logicMax "

    ''' <summary>
    ''' Empties all four limit stacks together and turns off both undo controls, since no window is
    ''' left to restore.
    ''' </summary>
    Private Sub EmptyStacks()
        stkXmin.Empty()
        stkXmax.Empty()
        stkYmin.Empty()
        stkYmax.Empty()
        btnUndo.Enabled = False
        mnuUndo.Enabled = False
    End Sub

    ''' <summary>
    ''' Pushes one value onto each of the four stacks, keeping them the same depth so one Pop from
    ''' each returns the same window. Undo becomes available.
    ''' </summary>
    Private Sub AddToStack(ByVal Xmin As String, ByVal Xmax As String, ByVal Ymin As String, ByVal Ymax As String)
        btnUndo.Enabled = True
        mnuUndo.Enabled = True
        stkXmin.Push(Xmin)
        stkXmax.Push(Xmax)
        stkYmin.Push(Ymin)
        stkYmax.Push(Ymax)
    End Sub

    Private Sub GetFromStack()
        ' Pops only while entries remain; all four stacks move together, so checking stkXmin
        ' covers the rest. Undo is turned off as soon as the last entry is taken.
        If stkXmin.Count > 0 Then
            mtxt_XMin.Text = stkXmin.Pop
            mtxt_XMax.Text = stkXmax.Pop
            mtxt_YMin.Text = stkYmin.Pop
            mtxt_YMax.Text = stkYmax.Pop
        End If
        If stkXmin.Count = 0 Then
            btnUndo.Enabled = False
            mnuUndo.Enabled = False
        End If
    End Sub

#End Region
    ''' <summary>
    ''' Trims trailing zeros only when a period is present, then drops a bare trailing period. So
    ''' 2.500 becomes 2.5, 3.000 becomes 3, and 1200 comes back unchanged. Text that uses a comma as
    ''' the decimal mark has no period and is returned as is.
    ''' </summary>
    Public Shared Function StripTrailingZeros(ByVal text As String) As String
        Dim L As Integer
        L = text.IndexOf(".")
        If L = -1 Then Return text
        While text.Substring(text.Length - 1, 1) = "0"
            text = text.Substring(0, text.Length - 1)
        End While
        If text.Substring(text.Length - 1, 1) = "." Then
            text = text.Substring(0, text.Length - 1)
        End If
        Return text
    End Function

    ''' <summary>
    ''' Rewrites the text as the default ToString of its Double value, so 2.50 becomes 2.5. Text
    ''' that does not parse makes CDbl throw.
    ''' </summary>
    Public Shared Sub MakeNumberPretty(ByRef strX As String)
        strX = CDbl(strX).ToString
    End Sub

    ''' <summary>
    ''' Rounds to the number of decimals picked in cboDecimals, one more than its index, then trims
    ''' zeros. With index 2, 1.23456 becomes 1.235. Unlike the zoom formatting, digit grouping is
    ''' left at its default here.
    ''' </summary>
    Private Sub MakeLabelPretty(ByRef strX As String)
        strX = StripTrailingZeros(FormatNumber(CDbl(strX), cboDecimals.SelectedIndex + 1, _
            TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
    End Sub

    ''' <summary>
    ''' Works on local copies because MakeLabelPretty rewrites its ByRef argument; this leaves the
    ''' caller's strMin and strMax unchanged.
    ''' </summary>
    Private Sub UpdateLabels(ByVal lblMin As System.Windows.Forms.Label, ByVal lblMax As System.Windows.Forms.Label, ByVal strMin As String, ByVal strMax As String)
        Dim strX, strY As String
        strX = strMin
        strY = strMax
        MakeLabelPretty(strX)
        MakeLabelPretty(strY)
        lblMin.Text = strX
        lblMax.Text = strY
    End Sub


#End Region
End Class

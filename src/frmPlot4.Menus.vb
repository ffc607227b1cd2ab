' Handles this plotting form's menu, button and paint events, and runs the sweeps that draw a
' family of solutions. A family sweep takes the variable chosen as a window's independent axis and
' steps it across that window's minimum-to-maximum range. Each sample is written into the matching
' initial-value text box and a solution is plotted from it; the original text is put back at the
' end. Click wrappers check that the point lies in the window, set the shared flags
' mblnCancelCalculating and mblnPlotMultipleSolutions, hide the group boxes and, for the older
' sweep, show a progress bar. Application.DoEvents inside each loop lets a cancel arrive between
' samples, and most menu items just pass the form-level mblnInPlot1-4 window flags on to the
' drawing routines.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Math
Imports System.Windows.Forms

Partial Public Class frmPlot4
	Inherits System.Windows.Forms.Form

    '---------------------------------------------------------------------------
    ' MultipleSolutionsH
    '---------------------------------------------------------------------------
    Private Sub MultipleSolutionsH(ByVal blnInPlot1 As Boolean, ByVal blnInPlot2 As Boolean, ByVal blnInPlot3 As Boolean, ByVal blnInPlot4 As Boolean)
        ' Sweeps one initial value over a window's axis range and plots one solution per sample.
        ' Each sample sits at the middle of one of N equal slices of the range, where N is the
        ' count chosen in cboSolutionsH. The original text of the overwritten box is restored on
        ' completion and on cancel, so the sweep leaves the initial conditions as it found them.
        Dim strXMax As String
        Dim strXMaxNumber As String
        Dim datXMax As Double
        Dim strXMin As String
        Dim strXMinNumber As String
        Dim datXMin As Double
        Dim datXDelta As Double
        Dim intCounter As Integer
        Dim intCounterMax As Integer
        Dim strYCurrent As String
        Dim strIndependentVariable As String
        Dim strOriginalY0 As String
        Dim datCurrent As Double

        ' Under Option Strict Off the selected item is converted to an Integer late-bound; it is
        ' the number of equal slices the range is cut into.
        intCounterMax = cboSolutionsH.SelectedItem
        ' This default is kept if the independent variable is none of t, u, v, w, x, y or z, so
        ' the restore steps then write T0's own text back.
        strOriginalY0 = txtT0.Text

        ' Only the first true flag is used, so the range and axis variable always come from a
        ' single window.
        If blnInPlot1 Then
            strXMax = mtxt_XMax1.Text
            strXMin = mtxt_XMin1.Text
            strIndependentVariable = cboIndependentVariable1.SelectedItem.ToString
        ElseIf blnInPlot2 Then
            strXMax = mtxt_XMax2.Text
            strXMin = mtxt_XMin2.Text
            strIndependentVariable = cboIndependentVariable2.SelectedItem.ToString
        ElseIf blnInPlot3 Then
            strXMax = mtxt_XMax3.Text
            strXMin = mtxt_XMin3.Text
            strIndependentVariable = cboIndependentVariable3.SelectedItem.ToString
        ElseIf blnInPlot4 Then
            strXMax = mtxt_XMax4.Text
            strXMin = mtxt_XMin4.Text
            strIndependentVariable = cboIndependentVariable4.SelectedItem.ToString
        End If

        ' ValidNumber both checks the text and hands back its numeric form through the second
        ' argument; a failure exits before any text box has been changed.
        If Not frmSystems.ValidNumber(strXMax, strXMaxNumber) Then Exit Sub
        datXMax = CDbl(strXMaxNumber)
        If Not frmSystems.ValidNumber(strXMin, strXMinNumber) Then Exit Sub
        datXMin = CDbl(strXMinNumber)
        ' Example: XMin 0, XMax 10, 5 solutions gives a slice width of 2.
        datXDelta = (datXMax - datXMin) / intCounterMax

        ' Saves the current text of whichever box the sweep will overwrite, so it can be put back
        ' afterwards.
        Select Case strIndependentVariable
            Case "t"
                strOriginalY0 = txtT0.Text
            Case "u"
                strOriginalY0 = txtU.Text
            Case "v"
                strOriginalY0 = txtV.Text
            Case "w"
                strOriginalY0 = txtW.Text
            Case "x"
                strOriginalY0 = txtX.Text
            Case "y"
                strOriginalY0 = txtY.Text
            Case "z"
                strOriginalY0 = txtZ.Text
        End Select


        ' The loop makes N + 1 passes, but the last sample always falls outside the range and is
        ' dropped by the bound test below. With 0..10 and N = 5, forward gives 1, 3, 5, 7, 9, then
        ' 11; backward gives 9, 7, 5, 3, 1, then -1.
        For intCounter = 0 To intCounterMax

            If lblTimeDirection.Text = mstrForward Then
                datCurrent = datXMin + datXDelta / 2 + intCounter * datXDelta
                ' Formatting to 15 decimals rounds the sample, and the bound test reads the
                ' rounded text back. This way the value tested is the one written into the text
                ' box.
                strYCurrent = datCurrent.ToString("F15")
            Else
                datCurrent = datXMax - datXDelta / 2 - intCounter * datXDelta
                strYCurrent = datCurrent.ToString("F15")
            End If

            ' The comparisons are strict, so a sample equal to the far end is skipped. If the
            ' direction label matches neither forward nor backward, no sample is plotted, but
            ' progress and cancel are still handled.
            If ((lblTimeDirection.Text = mstrForward And CDbl(strYCurrent) < datXMax) Or (lblTimeDirection.Text = mstrBackward And CDbl(strYCurrent) > datXMin)) Then
                Select Case strIndependentVariable
                    Case "t"
                        txtT0.Text = strYCurrent
                    Case "u"
                        txtU.Text = strYCurrent
                    Case "v"
                        txtV.Text = strYCurrent
                    Case "w"
                        txtW.Text = strYCurrent
                    Case "x"
                        txtX.Text = strYCurrent
                    Case "y"
                        txtY.Text = strYCurrent
                    Case "z"
                        txtZ.Text = strYCurrent
                End Select

                ' A solution is plotted only when the start and end time boxes differ as text, so
                ' equal texts produce nothing for this sample.
                If Not (txtT0.Text = txtT1.Text) Then
                    '*** Plot dot.
                    If cboShowInit.Checked Then
                        ' With initial points shown, PlotDot draws the starting point; the bound
                        ' and parameter updates of the other branch are not called here.
                        PlotDot(blnInPlot1, blnInPlot2, blnInPlot3, blnInPlot4)
                    Else
                        ' Without the dot, the axis bounds and parameters are refreshed from the
                        ' form before the solution is plotted.
                        UpdateXYMaxAndMin()
                        UpdateParameters()
                    End If
                    '*** Plot solution
                    Plot(PlotType.Solution, blnInPlot1, blnInPlot2, blnInPlot3, blnInPlot4)
                End If
            End If

            ' Cancel is checked after each sample, once DoEvents has let the UI run. It restores
            ' the original text and returns before the closing steps, so the buttons and menus
            ' below keep their current state.
            If mblnCancelCalculating Then
                Select Case strIndependentVariable
                    Case "t"
                        txtT0.Text = strOriginalY0
                    Case "u"
                        txtU.Text = strOriginalY0
                    Case "v"
                        txtV.Text = strOriginalY0
                    Case "w"
                        txtW.Text = strOriginalY0
                    Case "x"
                        txtX.Text = strOriginalY0
                    Case "y"
                        txtY.Text = strOriginalY0
                    Case "z"
                        txtZ.Text = strOriginalY0
                End Select
                Exit Sub
            End If

            ' Progress advances on every pass, including passes whose sample was skipped.
            mintProgress = mintProgress + 1
            SmoothProgressBar1.Value = mintProgress
            Application.DoEvents()

        Next

        ' After a full sweep the overwritten box gets its original text back.
        Select Case strIndependentVariable
            Case "t"
                txtT0.Text = strOriginalY0
            Case "u"
                txtU.Text = strOriginalY0
            Case "v"
                txtV.Text = strOriginalY0
            Case "w"
                txtW.Text = strOriginalY0
            Case "x"
                txtX.Text = strOriginalY0
            Case "y"
                txtY.Text = strOriginalY0
            Case "z"
                txtZ.Text = strOriginalY0
        End Select

        ' After a completed sweep, both T1-to-T0 buttons and Continue Plot are disabled, in the
        ' main menu and in the context menus of windows 2 to 4.
        btnT1toT0.Enabled = False
        btnT1toT0Again.Enabled = False

        mnuContinuePlot.Enabled = False
        ShowContext2SubMenuItems(False, mnuContinuePlot.Text, pboPlot2)
        ShowContext2SubMenuItems(False, mnuContinuePlot.Text, pboPlot3)
        ShowContext2SubMenuItems(False, mnuContinuePlot.Text, pboPlot4)

    End Sub

    '=========================================================================
    ' MultipleSolutionsNewH
    '=========================================================================
    Private Sub MultipleSolutionsNewH(ByVal blnInPlot1 As Boolean, ByVal blnInPlot2 As Boolean, ByVal blnInPlot3 As Boolean, ByVal blnInPlot4 As Boolean)
        ' Runs the same midpoint sweep as MultipleSolutionsH, but draws through PlotAll and can
        ' add a reverse-direction plot for each sample. The original value is restored right after
        ' each plot instead of only at the end.
        Dim bShowInitValue As Boolean
        Dim strXMax As String
        Dim strXMaxNumber As String
        Dim datXMax As Double
        Dim strXMin As String
        Dim strXMinNumber As String
        Dim datXMin As Double
        Dim datXDelta As Double
        Dim intCounter As Integer
        Dim intCounterMax As Integer
        Dim strYCurrent As String
        Dim strIndependentVariable As String
        Dim strOriginalT0 As String
        Dim datCurrent As Double

        ' The show-initial-point setting is read once, so changing it during the sweep does not
        ' affect the remaining samples.
        bShowInitValue = cboShowInit.Checked
        intCounterMax = cboSolutionsH.SelectedItem
        strOriginalT0 = txtT0.Text

        If blnInPlot1 Then
            strXMax = mtxt_XMax1.Text
            strXMin = mtxt_XMin1.Text
            strIndependentVariable = cboIndependentVariable1.SelectedItem.ToString
        ElseIf blnInPlot2 Then
            strXMax = mtxt_XMax2.Text
            strXMin = mtxt_XMin2.Text
            strIndependentVariable = cboIndependentVariable2.SelectedItem.ToString
        ElseIf blnInPlot3 Then
            strXMax = mtxt_XMax3.Text
            strXMin = mtxt_XMin3.Text
            strIndependentVariable = cboIndependentVariable3.SelectedItem.ToString
        ElseIf blnInPlot4 Then
            strXMax = mtxt_XMax4.Text
            strXMin = mtxt_XMin4.Text
            strIndependentVariable = cboIndependentVariable4.SelectedItem.ToString
        End If

        If Not frmSystems.ValidNumber(strXMax, strXMaxNumber) Then Exit Sub
        datXMax = CDbl(strXMaxNumber)
        If Not frmSystems.ValidNumber(strXMin, strXMinNumber) Then Exit Sub
        datXMin = CDbl(strXMinNumber)
        ' Example: XMin -4, XMax 4 and 8 solutions give width 1 and forward samples -3.5, -2.5 …
        ' 3.5; the ninth sample, 4.5, is dropped.
        datXDelta = (datXMax - datXMin) / intCounterMax

        Select Case strIndependentVariable
            Case "t"
                strOriginalT0 = txtT0.Text
            Case "u"
                strOriginalT0 = txtU.Text
            Case "v"
                strOriginalT0 = txtV.Text
            Case "w"
                strOriginalT0 = txtW.Text
            Case "x"
                strOriginalT0 = txtX.Text
            Case "y"
                strOriginalT0 = txtY.Text
            Case "z"
                strOriginalT0 = txtZ.Text
        End Select


        For intCounter = 0 To intCounterMax

            If lblTimeDirection.Text = mstrForward Then
                datCurrent = datXMin + datXDelta / 2 + intCounter * datXDelta
                strYCurrent = datCurrent.ToString("F15")
            Else
                datCurrent = datXMax - datXDelta / 2 - intCounter * datXDelta
                strYCurrent = datCurrent.ToString("F15")
            End If

            ' The bound check is the same as in MultipleSolutionsH: strict on the far end, and
            ' nothing plotted when the direction label is neither value.
            If ((lblTimeDirection.Text = mstrForward And CDbl(strYCurrent) < datXMax) Or (lblTimeDirection.Text = mstrBackward And CDbl(strYCurrent) > datXMin)) Then
                Select Case strIndependentVariable
                    Case "t"
                        txtT0.Text = strYCurrent
                    Case "u"
                        txtU.Text = strYCurrent
                    Case "v"
                        txtV.Text = strYCurrent
                    Case "w"
                        txtW.Text = strYCurrent
                    Case "x"
                        txtX.Text = strYCurrent
                    Case "y"
                        txtY.Text = strYCurrent
                    Case "z"
                        txtZ.Text = strYCurrent
                End Select

                If Not (txtT0.Text = txtT1.Text) Then
                    ' Bounds and parameters are always refreshed before PlotAll; here that does
                    ' not depend on the initial-point setting.
                    UpdateXYMaxAndMin()
                    UpdateParameters()
                    '*** Plot
                    PlotAll(bShowInitValue, blnInPlot1, blnInPlot2, blnInPlot3, blnInPlot4)
                    '*** Now deal with plotting forwards and backwards
                    If cboPlotForwardAndBackward.Checked Then
                        ' A cancel raised during the first PlotAll skips the reverse plot. The
                        ' second PlotAll runs between two Backwards calls, so the extra plot is
                        ' made between them and the next sample starts after both.
                        If mblnCancelCalculating = False Then
                            Backwards(blnInPlot1, blnInPlot2, blnInPlot3, blnInPlot4)
                            PlotAll(bShowInitValue, blnInPlot1, blnInPlot2, blnInPlot3, blnInPlot4)
                            Backwards(blnInPlot1, blnInPlot2, blnInPlot3, blnInPlot4)
                        End If
                    End If
                    ' Restoring inside the loop means the box holds its original text between
                    ' samples, including while DoEvents runs and on a cancel.
                    Select Case strIndependentVariable
                        Case "t"
                            txtT0.Text = strOriginalT0
                        Case "u"
                            txtU.Text = strOriginalT0
                        Case "v"
                            txtV.Text = strOriginalT0
                        Case "w"
                            txtW.Text = strOriginalT0
                        Case "x"
                            txtX.Text = strOriginalT0
                        Case "y"
                            txtY.Text = strOriginalT0
                        Case "z"
                            txtZ.Text = strOriginalT0
                    End Select
                End If
            End If

            ' On cancel the original text is written again and the sub returns, leaving the
            ' buttons and menus untouched.
            If mblnCancelCalculating Then
                Select Case strIndependentVariable
                    Case "t"
                        txtT0.Text = strOriginalT0
                    Case "u"
                        txtU.Text = strOriginalT0
                    Case "v"
                        txtV.Text = strOriginalT0
                    Case "w"
                        txtW.Text = strOriginalT0
                    Case "x"
                        txtX.Text = strOriginalT0
                    Case "y"
                        txtY.Text = strOriginalT0
                    Case "z"
                        txtZ.Text = strOriginalT0
                End Select
                Exit Sub
            End If

            ' The progress value is still advanced here, although MultipleSolutionsNewH_Click does
            ' not call ShowProgressBar.
            mintProgress = mintProgress + 1
            SmoothProgressBar1.Value = mintProgress
            Application.DoEvents()

        Next

        Select Case strIndependentVariable
            Case "t"
                txtT0.Text = strOriginalT0
            Case "u"
                txtU.Text = strOriginalT0
            Case "v"
                txtV.Text = strOriginalT0
            Case "w"
                txtW.Text = strOriginalT0
            Case "x"
                txtX.Text = strOriginalT0
            Case "y"
                txtY.Text = strOriginalT0
            Case "z"
                txtZ.Text = strOriginalT0
        End Select

        ' Only a sweep that runs to the end disables the T1-to-T0 buttons and Continue Plot.
        btnT1toT0.Enabled = False
        btnT1toT0Again.Enabled = False

        mnuContinuePlot.Enabled = False
        ShowContext2SubMenuItems(False, mnuContinuePlot.Text, pboPlot2)
        ShowContext2SubMenuItems(False, mnuContinuePlot.Text, pboPlot3)
        ShowContext2SubMenuItems(False, mnuContinuePlot.Text, pboPlot4)

    End Sub

    '---------------------------------------------------------------------------
    ' mnuShowCoordinates_Click
    '---------------------------------------------------------------------------
    Private Sub mnuShowCoordinates_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuShowCoordinates.Click
        ' Uses the form-level window flags, so the toggle applies to whichever window the menu was
        ' opened for.
        ShowCoordinates(mblnInPlot1, mblnInPlot2, mblnInPlot3, mblnInPlot4)
    End Sub

    '---------------------------------------------------------------------------
    ' ShowCoordinates
    '---------------------------------------------------------------------------
    Private Sub ShowCoordinates(ByVal blnInPlot1 As Boolean, ByVal blnInPlot2 As Boolean, ByVal blnInPlot3 As Boolean, ByVal blnInPlot4 As Boolean)
        ' The check box is the state: each call flips it, and the menu caption is set to offer the
        ' opposite action.
        If Not chkCoordinates.Checked Then
            '*** Coordinates are currently hidden, so show the coordinates.
            chkCoordinates.Checked = True
            mnuShowCoordinates.Text = "&Hide Coordinates"
            ' The new caption is copied into the context menus of windows 2, 3 and 4 so that they
            ' match the main menu.
            RenameContext2SubMenuItem(mnuShowCoordinates.Text, pboPlot2)
            RenameContext2SubMenuItem(mnuShowCoordinates.Text, pboPlot3)
            RenameContext2SubMenuItem(mnuShowCoordinates.Text, pboPlot4)
        Else
            '*** Coordinates are currently showing, so hide them.
            chkCoordinates.Checked = False
            mnuShowCoordinates.Text = "&Show Coordinates"
            RenameContext2SubMenuItem(mnuShowCoordinates.Text, pboPlot2)
            RenameContext2SubMenuItem(mnuShowCoordinates.Text, pboPlot3)
            RenameContext2SubMenuItem(mnuShowCoordinates.Text, pboPlot4)
        End If
    End Sub

    Private Sub mnuPlotEuler_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPlotEuler.Click
        ' The radio button is set before PlotSolution, which picks the integration method from the
        ' form; Heun and RK4 below follow the same pattern.
        rbtEuler.Checked = True
        PlotSolution(mblnInPlot1, mblnInPlot2, mblnInPlot3, mblnInPlot4)
    End Sub

    Private Sub mnuPlotHeun_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPlotHeun.Click
        rbtHeun.Checked = True
        PlotSolution(mblnInPlot1, mblnInPlot2, mblnInPlot3, mblnInPlot4)
    End Sub

    Private Sub mnuPlotRK4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPlotRK4.Click
        rbtRK4.Checked = True
        PlotSolution(mblnInPlot1, mblnInPlot2, mblnInPlot3, mblnInPlot4)
    End Sub

    Private Sub mnuRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRefresh.Click
        ' Passes False as the first argument, followed by the current window flags.
        RefreshScreen(False, mblnInPlot1, mblnInPlot2, mblnInPlot3, mblnInPlot4)
    End Sub

    Private Sub mnuPlotFt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPlotFt.Click
        Plot(PlotType.Expression, mblnInPlot1, mblnInPlot2, mblnInPlot3, mblnInPlot4)
    End Sub

    Private Sub mnuContinuePlot_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuContinuePlot.Click
        ContinuePlot()
    End Sub

    Private Sub mnuPlotInitial_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPlotInitial.Click
        PlotDot(mblnInPlot1, mblnInPlot2, mblnInPlot3, mblnInPlot4)
    End Sub

    Private Sub mnuBackwards_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuBackwards.Click
        Backwards(mblnInPlot1, mblnInPlot2, mblnInPlot3, mblnInPlot4)
    End Sub

    Private Sub mnuReinitialize_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuReinitialize.Click
        Reinitialize()
    End Sub

    Private Sub mnuGoToCommandTab_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuGoToCommandTab.Click
        '*** Command tab
        TabControl1.SelectedIndex = 0
    End Sub

    Private Sub mnuGoToParametersTab_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuGoToParametersTab.Click
        '*** Parameters tab
        TabControl1.SelectedIndex = 1
    End Sub

    Private Sub mnuGoToSystemTab_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuGoToSystemTab.Click
        '*** System tab
        TabControl1.SelectedIndex = 2
    End Sub

    Private Sub mnuGoToWindowTab_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuGoToWindowTab.Click
        '*** Window tab
        TabControl1.SelectedIndex = 3
    End Sub

    Private Sub mnuSaveEnvironment_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSaveEnvironment.Click
        SaveEnvironment()
    End Sub

    Private Sub mnuPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPrint.Click
        PrintScreen()
    End Sub

    Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        If Not frmSystems.mmnuHelpWeb.Checked Then
            ' When the web-help option on frmSystems is off, the compiled help file in the help
            ' directory opens at this form's topic; otherwise the same topic opens as a web page.
            Help.ShowHelp(btnHelp, frmSystems.mHelpDirectory & "systems.chm", "plot4.htm")
        Else
            Common.OpenWebPage("http://help.example/systems/help/plot4.htm")
        End If
    End Sub

    Private Sub mnuSlope_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSlope.Click
        Plot(PlotType.Slope, mblnInPlot1, mblnInPlot2, mblnInPlot3, mblnInPlot4)
    End Sub

    Private Sub mnuGoToAutonomousTab_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuGoToAutonomousTab.Click
        '*** Autonomous tab
        TabControl1.SelectedIndex = 4
    End Sub

    Private Sub mnuShowODEs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuShowODEs.Click
        ShowODEs()
    End Sub

    Private Sub btnDirectionField_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDirectionField.Click
        ' Direction and vector fields share one plot type; this check box is what tells them
        ' apart, so it must be set before any Plot call.
        cboVector.Checked = False
        ' Each of the four windows is checked and drawn on its own, so the field appears only in
        ' windows that allow it.
        If CheckToAllowSlopeAndDirectionField(1) Then
            Plot(PlotType.DirectionField, True, False, False, False)
        End If
        If CheckToAllowSlopeAndDirectionField(2) Then
            Plot(PlotType.DirectionField, False, True, False, False)
        End If
        If CheckToAllowSlopeAndDirectionField(3) Then
            Plot(PlotType.DirectionField, False, False, True, False)
        End If
        If CheckToAllowSlopeAndDirectionField(4) Then
            Plot(PlotType.DirectionField, False, False, False, True)
        End If
    End Sub

    Private Sub btnVectorField_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnVectorField.Click
        cboVector.Checked = True
        If CheckToAllowSlopeAndDirectionField(1) Then
            Plot(PlotType.DirectionField, True, False, False, False)
        End If
        If CheckToAllowSlopeAndDirectionField(2) Then
            Plot(PlotType.DirectionField, False, True, False, False)
        End If
        If CheckToAllowSlopeAndDirectionField(3) Then
            Plot(PlotType.DirectionField, False, False, True, False)
        End If
        If CheckToAllowSlopeAndDirectionField(4) Then
            Plot(PlotType.DirectionField, False, False, False, True)
        End If
    End Sub

    Private Sub btnMultipleSolutions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMultipleSolutions.Click
        Dim intActiveGraph As Integer
        Dim blnInPlot1 As Boolean
        Dim blnInPlot2 As Boolean
        Dim blnInPlot3 As Boolean
        Dim blnInPlot4 As Boolean
        ' PhasePlaneWindow returns -1 to mean all four windows, otherwise the number of one
        ' window.
        intActiveGraph = PhasePlaneWindow()

        If intActiveGraph = -1 Then
            '*** Plot in all four windows
            ' An abort stops the family in all four windows.
            MultipleSolutions_Click(True, False, False, False)
            ' Windows are drawn in the order 1, 3, 4, 2, and each later window runs only if no
            ' cancel is pending.
            If Not mblnCancelCalculating Then MultipleSolutions_Click(False, False, True, False)
            If Not mblnCancelCalculating Then MultipleSolutions_Click(False, False, False, True)
            If Not mblnCancelCalculating Then MultipleSolutions_Click(False, True, False, False)
            ' Clears the cancel left by an aborted window, so the next command starts clean.
            mblnCancelCalculating = False
            '*** No exit necessary.
        Else
            ' A value other than -1 or 1 to 4 leaves all flags False, and the point-in-window
            ' check then decides what happens.
            blnInPlot1 = False
            blnInPlot2 = False
            blnInPlot3 = False
            blnInPlot4 = False
            Select Case intActiveGraph
                Case 1
                    blnInPlot1 = True
                Case 2
                    blnInPlot2 = True
                Case 3
                    blnInPlot3 = True
                Case 4
                    blnInPlot4 = True
            End Select
            MultipleSolutionsNewV_Click(blnInPlot1, blnInPlot2, blnInPlot3, blnInPlot4)
        End If
    End Sub

    Private Sub MultipleSolutions_Click(ByVal blnInPlot1 As Boolean, ByVal blnInPlot2 As Boolean, ByVal blnInPlot3 As Boolean, ByVal blnInPlot4 As Boolean)
        '*** Only let this run if the point is in the window.
        If Not HorizontalPointInWindow(blnInPlot1, blnInPlot2, blnInPlot3, blnInPlot4) Then Exit Sub

        ' Both flags are set before the sweep, so the next run starts uncancelled. A cancel is
        ' left set after it, so that the caller skips the other windows.
        mblnCancelCalculating = False
        mblnPlotMultipleSolutions = True
        Dim intTotalSteps As Integer

        If cboPlotForwardAndBackward.Checked Then
            ' Example: 10 solutions give a progress maximum of 20 with the reverse pass, or 9
            ' without it.
            intTotalSteps = 2 * CInt(cboSolutionsV.SelectedItem)
        Else
            intTotalSteps = CInt(cboSolutionsV.SelectedItem) - 1
        End If

        ShowGroupBoxes(False)

        ShowProgressBar(intTotalSteps)
        Application.DoEvents()
        mintProgress = 0

        ' The forward family is drawn first; the reverse family follows only if it was requested
        ' and nothing cancelled it.
        MultipleSolutionsV(blnInPlot1, blnInPlot2, blnInPlot3, blnInPlot4)

        If cboPlotForwardAndBackward.Checked Then
            If mblnCancelCalculating = False Then
                Backwards(blnInPlot1, blnInPlot2, blnInPlot3, blnInPlot4)
                MultipleSolutionsV(blnInPlot1, blnInPlot2, blnInPlot3, blnInPlot4)
                Backwards(blnInPlot1, blnInPlot2, blnInPlot3, blnInPlot4)
            End If
        End If

        ' Cleanup runs even after a cancel, but mblnCancelCalculating stays set for
        ' btnMultipleSolutions_Click to see.
        mblnPlotMultipleSolutions = False
        HideProgressBar()
        ShowGroupBoxes(True)
    End Sub

    Private Sub MultipleSolutionsNewV_Click(ByVal blnInPlot1 As Boolean, ByVal blnInPlot2 As Boolean, ByVal blnInPlot3 As Boolean, ByVal blnInPlot4 As Boolean)
        '*** Only let this run if the point is in the window.
        If Not HorizontalPointInWindow(blnInPlot1, blnInPlot2, blnInPlot3, blnInPlot4) Then Exit Sub

        ' This wrapper shows no progress bar, because the sweep draws its own reverse plots for
        ' each sample.
        mblnCancelCalculating = False
        mblnPlotMultipleSolutions = True

        ShowGroupBoxes(False)

        MultipleSolutionsNewV(blnInPlot1, blnInPlot2, blnInPlot3, blnInPlot4)

        mblnPlotMultipleSolutions = False
        ' The cancel flag is cleared afterwards as well, since only one window is drawn and no
        ' later window needs to see it.
        mblnCancelCalculating = False
        ShowGroupBoxes(True)
    End Sub

    ''' <summary>
    ''' Mirrors btnMultipleSolutions_Click for sweeps along the other axis, using cboSolutionsH and
    ''' the vertical point check.
    ''' </summary>
    Private Sub btnMultipleSolutionsH_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMultipleSolutionsH.Click
        Dim intActiveGraph As Integer
        Dim blnInPlot1 As Boolean
        Dim blnInPlot2 As Boolean
        Dim blnInPlot3 As Boolean
        Dim blnInPlot4 As Boolean
        intActiveGraph = PhasePlaneWindow()

        If intActiveGraph = -1 Then
            '*** Plot in all four windows
            ' An abort stops the family in all four windows.
            MultipleSolutionsH_Click(True, False, False, False)
            ' Same order, 1, 3, 4, 2, with each later window skipped once a cancel is pending.
            If Not mblnCancelCalculating Then MultipleSolutionsH_Click(False, False, True, False)
            If Not mblnCancelCalculating Then MultipleSolutionsH_Click(False, False, False, True)
            If Not mblnCancelCalculating Then MultipleSolutionsH_Click(False, True, False, False)
            mblnCancelCalculating = False
            '*** No exit necessary.
        Else
            blnInPlot1 = False
            blnInPlot2 = False
            blnInPlot3 = False
            blnInPlot4 = False
            ' Maps a single window number to its flag; any other value leaves all four False.
            Select Case intActiveGraph
                Case 1
                    blnInPlot1 = True
                Case 2
                    blnInPlot2 = True
                Case 3
                    blnInPlot3 = True
                Case 4
                    blnInPlot4 = True
            End Select
            MultipleSolutionsNewH_Click(blnInPlot1, blnInPlot2, blnInPlot3, blnInPlot4)
        End If
    End Sub

    ''' <summary>
    ''' Same sequence as MultipleSolutions_Click, but uses the vertical point check, cboSolutionsH
    ''' and MultipleSolutionsH.
    ''' </summary>
    Private Sub MultipleSolutionsH_Click(ByVal blnInPlot1 As Boolean, ByVal blnInPlot2 As Boolean, ByVal blnInPlot3 As Boolean, ByVal blnInPlot4 As Boolean)
        '*** Only let this run if the point is in the window.
        If Not VerticalPointInWindow(blnInPlot1, blnInPlot2, blnInPlot3, blnInPlot4) Then Exit Sub

        mblnCancelCalculating = False
        mblnPlotMultipleSolutions = True
        Dim intTotalSteps As Integer

        If cboPlotForwardAndBackward.Checked Then
            ' Example: 6 solutions give 12 steps with the reverse pass, or 5 without it.
            intTotalSteps = 2 * CInt(cboSolutionsH.SelectedItem)
        Else
            intTotalSteps = CInt(cboSolutionsH.SelectedItem) - 1
        End If

        ShowGroupBoxes(False)

        ShowProgressBar(intTotalSteps)
        Application.DoEvents()
        mintProgress = 0

        MultipleSolutionsH(blnInPlot1, blnInPlot2, blnInPlot3, blnInPlot4)

        If cboPlotForwardAndBackward.Checked Then
            If mblnCancelCalculating = False Then
                Backwards(blnInPlot1, blnInPlot2, blnInPlot3, blnInPlot4)
                ' The reverse family runs between two Backwards calls, matching the pattern used
                ' in MultipleSolutionsNewH.
                MultipleSolutionsH(blnInPlot1, blnInPlot2, blnInPlot3, blnInPlot4)
                Backwards(blnInPlot1, blnInPlot2, blnInPlot3, blnInPlot4)
            End If
        End If

        ' A cancel is left set so that btnMultipleSolutionsH_Click can stop before the remaining
        ' windows.
        mblnPlotMultipleSolutions = False
        HideProgressBar()
        ShowGroupBoxes(True)
    End Sub

    Private Sub MultipleSolutionsNewH_Click(ByVal blnInPlot1 As Boolean, ByVal blnInPlot2 As Boolean, ByVal blnInPlot3 As Boolean, ByVal blnInPlot4 As Boolean)
        '*** Only let this run if the point is in the window.
        If Not VerticalPointInWindow(blnInPlot1, blnInPlot2, blnInPlot3, blnInPlot4) Then Exit Sub

        ' Both flags are set before the sweep and cleared after it, so a cancel never carries over
        ' to the next command.
        mblnCancelCalculating = False
        mblnPlotMultipleSolutions = True

        ShowGroupBoxes(False)

        MultipleSolutionsNewH(blnInPlot1, blnInPlot2, blnInPlot3, blnInPlot4)

        mblnPlotMultipleSolutions = False
        mblnCancelCalculating = False
        ShowGroupBoxes(True)
    End Sub

    Private Sub btnRestore_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRestore.Click
        ' A maximized window is returned to Normal first, so that a client size can then be
        ' applied to it.
        If WindowState = FormWindowState.Maximized Then WindowState = FormWindowState.Normal
        ' The size is set only when the client area differs from the standard size stored on
        ' frmSystems.
        If ClientRectangle.Width <> frmSystems.mWindow98Width Or ClientRectangle.Height <> frmSystems.mWindow98Height Then
            SetClientSizeCore(frmSystems.mWindow98Width, frmSystems.mWindow98Height)
        End If
    End Sub

    ''' <summary>
    ''' Runs on each repaint of this form and enables Restore only while the client area differs
    ''' from the standard size, so it follows any resize.
    ''' </summary>
    Private Sub frmPlot1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        '*** Activate and deactivate the restore button as necessary.
        If ClientRectangle.Width <> frmSystems.mWindow98Width Or ClientRectangle.Height <> frmSystems.mWindow98Height Then
            btnRestore.Enabled = True
        Else
            btnRestore.Enabled = False
        End If
    End Sub

    Private Sub mnuCenterScreen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCenterScreen.Click
        ' Passes the current window flags to Translate.
        Translate(mblnInPlot1, mblnInPlot2, mblnInPlot3, mblnInPlot4)
    End Sub

End Class

' Context-menu handlers and helpers for the two-plot form. They enable or disable menu items
' depending on whether the system is autonomous, turn a mouse position into a new initial point,
' and plot families of solutions by stepping one starting value across a plot's visible range.
' Most handlers pass the mblnInPlot1/mblnInPlot2 flags to shared routines; in each Select Case
' True the first true flag picks which plot's combo boxes, axis text boxes and limits are used.
' State is shared through the initial-value text boxes (txtT0, txtT1, txtU to txtZ), which several
' routines overwrite while plotting and then restore from saved text. IsAutonomous sets
' mIsAutonomous, which ShowContextMenuItems and CheckToAllowSlopeAndDirectionField only read, so
' it has to run before them.
Partial Public Class frmPlot2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' First sets every listed item and both buttons to How. Only when How is True and
    ''' mIsAutonomous is set does it then turn slope, direction-field and vector-field items back
    ''' off for each plot whose axes include t. Plot 1's items are set directly, while plot 2's are
    ''' matched by menu text through ShowContext2MenuItems on pboPlot2. A non-autonomous system with
    ''' How True keeps everything enabled.
    ''' </summary>
    Private Sub ShowContextMenuItems(ByVal How As Boolean)
        Dim InPlot1, InPlot2 As Boolean
        Dim Where As String = "Family of Solutions, same "
        mnuNewInitialPoint.Enabled = How
        mnuDirectionField.Enabled = How
        mnuVectorField.Enabled = How
        mnuSelectAndPlot.Enabled = How
        mnuSelectAndPlotBothWays.Enabled = How
        mnuMultipleSolutions.Enabled = How
        mnuMultipleSolutionsH.Enabled = How
        mnuSlope.Enabled = How
        mnuGoToAutonomousTab.Enabled = How
        btnDirectionField.Enabled = How
        btnVectorField.Enabled = How
        ' Disabling removes only the page at index 4, and only when more than four tabs exist, so
        ' any later pages move down one index.
        If (Not How) Then
            If TabControl1.TabCount > 4 Then
                Dim tabToRemove As TabPage = TabControl1.TabPages.Item(4)
                TabControl1.Controls.Remove(tabToRemove)
            End If
        End If
        If (How And mIsAutonomous) Then
            ' Or evaluates both operands, so both combo boxes of plot 1 need a selected item here;
            ' otherwise ToString is called on Nothing.
            If cboDependentVariable1.SelectedItem.ToString = "t" Or cboIndependentVariable1.SelectedItem.ToString = "t" Then
                mnuSlope.Enabled = False
                mnuDirectionField.Enabled = False
                mnuVectorField.Enabled = False
                InPlot1 = False
            Else
                InPlot1 = True
            End If
            If cboDependentVariable2.SelectedItem.ToString = "t" Or cboIndependentVariable2.SelectedItem.ToString = "t" Then
                ShowContext2MenuItems(False, mnuSlope.Text, pboPlot2)
                ShowContext2MenuItems(False, mnuDirectionField.Text, pboPlot2)
                ShowContext2MenuItems(False, mnuVectorField.Text, pboPlot2)
                InPlot2 = False
            Else
                ShowContext2MenuItems(True, mnuSlope.Text, pboPlot2)
                ShowContext2MenuItems(True, mnuDirectionField.Text, pboPlot2)
                ShowContext2MenuItems(True, mnuVectorField.Text, pboPlot2)
                InPlot2 = True
            End If
            ' The shared buttons stay enabled while at least one plot is free of t. For example,
            ' plot 1 showing t against x and plot 2 showing x against y give InPlot1 False and
            ' InPlot2 True, so both buttons are enabled.
            If Not (InPlot1) And Not (InPlot2) Then
                btnDirectionField.Enabled = False
                btnVectorField.Enabled = False
            Else
                btnDirectionField.Enabled = True
                btnVectorField.Enabled = True
            End If
        End If
    End Sub
    ''' <summary>
    ''' Returns True only for an autonomous system whose chosen plot (1 or 2) has t on neither axis.
    ''' Any other intWhichMenu matches no case and falls through to the function's default result,
    ''' False.
    ''' </summary>
    Private Function CheckToAllowSlopeAndDirectionField(ByVal intWhichMenu As Int32) As Boolean
        If mIsAutonomous = False Then
            Return False
        Else
            Select Case intWhichMenu
                Case 1
                    If cboDependentVariable1.SelectedItem.ToString = "t" Or cboIndependentVariable1.SelectedItem.ToString = "t" Then
                        Return False
                    Else
                        Return True
                    End If
                Case 2
                    If cboDependentVariable2.SelectedItem.ToString = "t" Or cboIndependentVariable2.SelectedItem.ToString = "t" Then
                        Return False
                    Else
                        Return True
                    End If
            End Select
        End If
    End Function
    ''' <summary>
    ''' The result and the flag differ on purpose. With exactly one selected equation, mIsAutonomous
    ''' is cleared but the function returns True. Otherwise any selected slot among 0 to 5 whose
    ''' equation uses t clears the flag and returns False. With no t found, including when no slot
    ''' is selected, the flag is set and True is returned.
    ''' </summary>
    Private Function IsAutonomous() As Boolean
        Dim X As Int32

        If ExactlyOneODE() Then
            mIsAutonomous = False
            Return True
        End If
        For X = 0 To 5
            If mSystem.selected(X) Then
                If TExists(X) Then
                    mIsAutonomous = False
                    Return False
                End If
            End If
        Next
        mIsAutonomous = True
        Return True
    End Function
    Private Function TExists(ByVal WhichOne As Int32) As Boolean
        Dim F As Int32
        ' IndexOf gives -1 when "t" is not found in the equation's used variables, and any other
        ' position means t appears.
        F = mEquation(WhichOne).GetUsedVariables.IndexOf("t", 0)
        If F <> -1 Then
            Return True
        End If
        Return False
    End Function
    ''' <summary>
    ''' Counts the selected slots among the six equation positions 0 to 5. Only a count of exactly
    ''' one gives True, so zero or several selected equations both give False.
    ''' </summary>
    Private Function ExactlyOneODE() As Boolean
        Dim r As Int32 = 0
        Dim Z As Int32
        For Z = 0 To 5
            If mSystem.selected(Z) Then
                r = r + 1
            End If
        Next
        If r = 1 Then
            Return True
        End If
        Return False
    End Function
    Private Sub mnuUndo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuUndo.Click
        UndoZoom(mblnInPlot1, mblnInPlot2)
    End Sub

    Private Sub mnuZoomIn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuZoomIn.Click
        ZoomInOrOut(ZoomHow.Inwards, mblnInPlot1, mblnInPlot2)
    End Sub

    Private Sub mnuZoomOut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuZoomOut.Click
        ZoomInOrOut(ZoomHow.Outwards, mblnInPlot1, mblnInPlot2)
    End Sub

    Private Sub mnuNewInitialPoint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuNewInitialPoint.Click
        FindNewPoint(mblnInPlot1, mblnInPlot2)
    End Sub

    ''' <summary>
    ''' The direction-field and vector-field handlers both request PlotType.DirectionField. The
    ''' state of cboVector, set just before, is what separates the two.
    ''' </summary>
    Private Sub mnuDirectionField_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDirectionField.Click
        cboVector.Checked = False
        Plot(PlotType.DirectionField, mblnInPlot1, mblnInPlot2)
    End Sub

    Private Sub mnuVectorField_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuVectorField.Click
        cboVector.Checked = True
        Plot(PlotType.DirectionField, mblnInPlot1, mblnInPlot2)
    End Sub

    Private Sub mnuSelectAndPlot_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSelectAndPlot.Click
        SelectAndPlot(mblnInPlot1, mblnInPlot2)
    End Sub
    ''' <summary>
    ''' Writes the last mouse coordinates of the chosen plot into the initial-value box of whichever
    ''' variable sits on each axis, then marks the point with PlotDot. For example, plot 1 with x
    ''' across and y up, clicked at (1.5, -2), sets txtX to "1.5" and txtY to "-2". An axis showing
    ''' t writes the start time txtT0 instead.
    ''' </summary>
    Private Sub FindNewPoint(ByVal blnInPlot1 As Boolean, ByVal blnInPlot2 As Boolean)
        Dim strNewX, strNewY As String
        Dim strOldX, strOldY As String
        Select Case True
            Case blnInPlot1
                strNewX = mstrXMouseCoordinate1
                strNewY = mstrYMouseCoordinate1
                strOldX = cboIndependentVariable1.SelectedItem.ToString
                strOldY = cboDependentVariable1.SelectedItem.ToString
            Case blnInPlot2
                strNewX = mstrXMouseCoordinate2
                strNewY = mstrYMouseCoordinate2
                strOldX = cboIndependentVariable2.SelectedItem.ToString
                strOldY = cboDependentVariable2.SelectedItem.ToString
            Case Else
                MsgBox("Problem in Find New Point")
        End Select
        ' The horizontal axis variable receives the mouse x text. A variable name outside t and u
        ' to z changes nothing.
        Select Case strOldX
            Case "t"
                txtT0.Text = strNewX
            Case "u"
                txtU.Text = strNewX
            Case "v"
                txtV.Text = strNewX
            Case "w"
                txtW.Text = strNewX
            Case "x"
                txtX.Text = strNewX
            Case "y"
                txtY.Text = strNewX
            Case "z"
                txtZ.Text = strNewX
        End Select
        ' The vertical axis is handled after the horizontal one, so if both axes named the same
        ' variable, the mouse y value would be the one left in its box.
        Select Case strOldY
            Case "t"
                txtT0.Text = strNewY
            Case "u"
                txtU.Text = strNewY
            Case "v"
                txtV.Text = strNewY
            Case "w"
                txtW.Text = strNewY
            Case "x"
                txtX.Text = strNewY
            Case "y"
                txtY.Text = strNewY
            Case "z"
                txtZ.Text = strNewY
        End Select
        PlotDot(blnInPlot1, blnInPlot2)
    End Sub
#Region " Select And Plot "

    ''' <summary>
    ''' Splits on '(', ')' and ',' and takes the second and third pieces as X and Y. For example,
    ''' "(1.2,3.4)" splits into "", "1.2", "3.4", "" and gives X "1.2", Y "3.4"; "P(1,2)" gives "1"
    ''' and "2" the same way. With fewer than three pieces, strNewY is left unchanged.
    ''' </summary>
    Private Sub GetCoordintatedFromTooltip(ByVal strToolTip As String, ByRef strNewX As String, ByRef strNewY As String)
        Dim intColon As Int32
        Dim CharArray() As Char = {"("c, ")"c, ","c}
        Dim strOneString As String
        Dim strSplitStrings() As String
        strSplitStrings = strToolTip.Split(CharArray)
        intColon = 0
        For Each strOneString In strSplitStrings
            If intColon = 1 Then strNewX = strOneString
            If intColon = 2 Then
                strNewY = strOneString
                Exit Sub
            End If
            intColon += 1
        Next

    End Sub

    ''' <summary>
    ''' Runs two passes and swaps the plot flags after each one, so the same initial point is
    ''' plotted in the clicked plot and then in the other one. Only the first pass reads the mouse
    ''' through FindNewPoint; the second pass reuses the text boxes it filled and just shows the
    ''' dot.
    ''' </summary>
    Private Sub SelectAndPlot(ByVal blnInPlot1 As Boolean, ByVal blnInPlot2 As Boolean)
        Dim blnTemp As Boolean
        Dim X As Int32
        Dim strOriginalTimeMin As String
        Dim strOriginalTimeMax As String
        For X = 0 To 1
            ' Both calls pass the Max variable in the strMin parameter's position and the Min
            ' variable in strMax's position. Because save and restore use the same order, txtT0
            ' and txtT1 still come back to their own boxes.
            SaveOriginalTimes(strOriginalTimeMax, strOriginalTimeMin, blnInPlot1, blnInPlot2)
            If X = 0 Then
                FindNewPoint(blnInPlot1, blnInPlot2)
            Else
                InitialPointVisible(PlotTheDot.Yes, blnInPlot1, blnInPlot2)
            End If
            Plot(PlotType.Solution, blnInPlot1, blnInPlot2)
            btnT1toT0.Enabled = True
            btnT1toT0Again.Enabled = True
            RestoreOriginalTimes(strOriginalTimeMax, strOriginalTimeMin, blnInPlot1, blnInPlot2)
            ' DoEvents lets the first plot repaint and other queued UI events run before the
            ' second pass starts.
            System.Windows.Forms.Application.DoEvents()
            blnTemp = blnInPlot1
            blnInPlot1 = blnInPlot2
            blnInPlot2 = blnTemp
        Next
    End Sub

#End Region

#Region " Select And Plot Both Ways"

    ''' <summary>
    ''' Uses the same two-pass, flag-swapping scheme as SelectAndPlot. In each pass it plots the
    ''' solution, calls Backwards, and plots again, keeping mblnPlotMultipleSolutions True
    ''' throughout. When the horizontal axis is t and the click lies on the side the time direction
    ''' moves away from, txtT1 is temporarily set to the near edge of the range, and blnBackwards
    ''' records this.
    ''' </summary>
    Private Sub SelectAndPlotBothWays(ByVal blnInPlot1 As Boolean, ByVal blnInPlot2 As Boolean)
        Dim blnBackwards As Boolean
        Dim blnTemp As Boolean
        Dim X As Int32
        Dim strOriginalTimeMin As String
        Dim strOriginalTimeMax As String
        Dim strtempt1 As String
        For X = 0 To 1
            SaveOriginalTimes(strOriginalTimeMax, strOriginalTimeMin, blnInPlot1, blnInPlot2)
            mblnPlotMultipleSolutions = True
            If X = 0 Then
                FindNewPoint(blnInPlot1, blnInPlot2)
            Else
                InitialPointVisible(PlotTheDot.Yes, blnInPlot1, blnInPlot2)
            End If
            blnBackwards = False

            ' Only a plot whose horizontal axis is t is examined. For other axes blnBackwards
            ' stays False and txtT1 is left as it is.
            Select Case True
                Case blnInPlot1
                    If cboIndependentVariable1.SelectedItem Is "t" Then
                        Select Case True
                            Case lblTimeDirection.Text = mstrForward
                                ' Compares the click's screen x with the screen position of the
                                ' middle of the horizontal range. For example, with XMin1 0 and
                                ' XMax1 10, the midpoint 5 is converted to screen coordinates. A
                                ' forward-direction click to its right sets txtT1 to "0" and marks
                                ' blnBackwards.
                                If mgrid_x > ConvertXToScreenCooordinates((global_XMin1 + global_XMax1) / 2, _
                                    global_XMin1, global_XMax1, global_YMin1, global_YMax1) Then
                                    strtempt1 = txtT1.Text
                                    txtT1.Text = global_XMin1.ToString
                                    blnBackwards = True
                                End If
                            ' For the backward direction the test is mirrored: a click left of the
                            ' midpoint sets txtT1 to the range maximum.
                            Case lblTimeDirection.Text = mstrBackward
                                If mgrid_x < ConvertXToScreenCooordinates((global_XMin1 + global_XMax1) / 2, _
                                    global_XMin1, global_XMax1, global_YMin1, global_YMax1) Then
                                    strtempt1 = txtT1.Text
                                    txtT1.Text = global_XMax1.ToString
                                    blnBackwards = True
                                End If
                        End Select
                    End If
                Case blnInPlot2
                    If cboIndependentVariable2.SelectedItem Is "t" Then
                        Select Case True
                            Case lblTimeDirection.Text = mstrForward
                                If mgrid_x > ConvertXToScreenCooordinates((global_XMin2 + global_XMax2) / 2, _
                                    global_XMin2, global_XMax2, global_YMin2, global_YMax2) Then
                                    strtempt1 = txtT1.Text
                                    txtT1.Text = global_XMin2.ToString
                                    blnBackwards = True
                                End If
                            Case lblTimeDirection.Text = mstrBackward
                                If mgrid_x < ConvertXToScreenCooordinates((global_XMin2 + global_XMax2) / 2, _
                                    global_XMin2, global_XMax2, global_YMin2, global_YMax2) Then
                                    strtempt1 = txtT1.Text
                                    txtT1.Text = global_XMax2.ToString
                                    blnBackwards = True
                                End If
                        End Select
                    End If
            End Select
            Plot(PlotType.Solution, blnInPlot1, blnInPlot2)
            System.Windows.Forms.Application.DoEvents()
            Backwards(blnInPlot1, blnInPlot2)
            Plot(PlotType.Solution, blnInPlot1, blnInPlot2)
            System.Windows.Forms.Application.DoEvents()
            ' Backwards runs twice in total when blnBackwards is False but only once when it is
            ' True. The number of calls therefore depends on which side of the midpoint was
            ' clicked.
            If Not (blnBackwards) Then Backwards(blnInPlot1, blnInPlot2)

            mblnPlotMultipleSolutions = False
            RestoreOriginalTimes(strOriginalTimeMax, strOriginalTimeMin, blnInPlot1, blnInPlot2)
            ' txtT1 is restored from strtempt1 after RestoreOriginalTimes, so this value wins over
            ' whatever that restore wrote to txtT1. strtempt1 is only assigned on the paths that
            ' set blnBackwards.
            If blnBackwards Then
                txtT1.Text = strtempt1
            End If
            blnTemp = blnInPlot1
            blnInPlot1 = blnInPlot2
            blnInPlot2 = blnTemp
        Next

    End Sub

    ''' <summary>
    ''' Copies txtT0 and txtT1 only when neither axis of the chosen plot is t. Otherwise the ByRef
    ''' arguments keep their previous contents, which is Nothing on a first call.
    ''' RestoreOriginalTimes applies the same test, so it writes back only in the cases where this
    ''' routine read.
    ''' </summary>
    Private Sub SaveOriginalTimes(ByRef strMin As String, ByRef strMax As String, ByVal blnInPlot1 As Boolean, ByVal blnInPlot2 As Boolean)
        Select Case True
            Case blnInPlot1
                If Not cboIndependentVariable1.SelectedItem Is "t" And Not cboDependentVariable1.SelectedItem Is "t" Then
                    strMin = txtT0.Text
                    strMax = txtT1.Text
                End If
            Case blnInPlot2
                If Not cboIndependentVariable2.SelectedItem Is "t" And Not cboDependentVariable2.SelectedItem Is "t" Then
                    strMin = txtT0.Text
                    strMax = txtT1.Text
                End If
        End Select
    End Sub
    Private Sub RestoreOriginalTimes(ByVal strMin As String, ByVal strMax As String, ByVal blnInPlot1 As Boolean, ByVal blnInPlot2 As Boolean)
        Select Case True
            Case blnInPlot1
                If Not cboIndependentVariable1.SelectedItem Is "t" And Not cboDependentVariable1.SelectedItem Is "t" Then
                    txtT0.Text = strMin
                    txtT1.Text = strMax
                End If
            Case blnInPlot2
                If Not cboIndependentVariable2.SelectedItem Is "t" And Not cboDependentVariable2.SelectedItem Is "t" Then
                    txtT0.Text = strMin
                    txtT1.Text = strMax
                End If
        End Select
    End Sub
#End Region

#Region " Plot Multiple Solutions "

    Private Sub mnuMultipleSolutions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMultipleSolutions.Click
        MultipleSolutions_Click(mblnInPlot1, mblnInPlot2)
    End Sub
    ''' <summary>
    ''' Spreads starting values of the vertical-axis variable across the plot's vertical range,
    ''' placing them at the centres of equal bands. With YMin -2, YMax 2 and 4 solutions, the
    ''' increment is 1 and the candidates are -1.5, -0.5, 0.5, 1.5 and 2.5. The loop runs N+1 times,
    ''' but the last candidate is not below YMax and is skipped, so N solutions are drawn.
    ''' </summary>
    Private Sub MultipleSolutionsV(ByVal blnInPlot1 As Boolean, ByVal blnInPlot2 As Boolean)
        Dim i As Int32
        Dim strOrigionalt0 As String
        Dim strNewt0 As String
        Dim initial_t, initial_t_increment, ActualTmax As Double
        Dim strNEWTMax As String
        Dim Total_Number_Of_Solutions As Int32
        Dim strStartingValueOfVariable, str2 As String
        Dim ConversionWorked As Boolean
        Dim doubleStartingValueOfVariable As Double
        Dim strUpperLimit, strDependentVariable As String
        Select Case True
            Case blnInPlot1
                strUpperLimit = mtxt_YMax1.Text
                strStartingValueOfVariable = mtxt_YMin1.Text
                strDependentVariable = cboDependentVariable1.SelectedItem.ToString
            Case blnInPlot2
                strUpperLimit = mtxt_YMax2.Text
                strStartingValueOfVariable = mtxt_YMin2.Text
                strDependentVariable = cboDependentVariable2.SelectedItem.ToString
        End Select
        ' The selected item is converted implicitly to an integer and used as the number of bands,
        ' N.
        Total_Number_Of_Solutions = cboSolutionsV.SelectedItem
        ' ValidNumber writes its converted text into the second argument. If either limit fails to
        ' convert, the routine returns before any text box has been changed.
        ConversionWorked = frmSystems.ValidNumber(strUpperLimit, strNEWTMax)
        If Not ConversionWorked Then Exit Sub
        ActualTmax = CType(strNEWTMax, Double)
        ConversionWorked = frmSystems.ValidNumber(strStartingValueOfVariable, str2)
        If Not ConversionWorked Then Exit Sub
        doubleStartingValueOfVariable = CType(str2, Double)
        initial_t_increment = (ActualTmax - doubleStartingValueOfVariable) / Total_Number_Of_Solutions
        '====Save Original t0
        Select Case strDependentVariable
            Case "t"
                strOrigionalt0 = txtT0.Text
            Case "u"
                strOrigionalt0 = txtU.Text
            Case "v"
                strOrigionalt0 = txtV.Text
            Case "w"
                strOrigionalt0 = txtW.Text
            Case "x"
                strOrigionalt0 = txtX.Text
            Case "y"
                strOrigionalt0 = txtY.Text
            Case "z"
                strOrigionalt0 = txtZ.Text
        End Select
        For i = 0 To Total_Number_Of_Solutions
            initial_t = CType(doubleStartingValueOfVariable + (initial_t_increment / 2) + i * initial_t_increment, Double)
            ' Each value goes through fifteen-decimal text and is parsed back, so the bound check
            ' below compares exactly the value that is written into the box.
            strNewt0 = initial_t.ToString("F15")
            If CType(strNewt0, Double) < ActualTmax Then
                Select Case strDependentVariable
                    Case "t"
                        txtT0.Text = strNewt0
                    Case "u"
                        txtU.Text = strNewt0
                    Case "v"
                        txtV.Text = strNewt0
                    Case "w"
                        txtW.Text = strNewt0
                    Case "x"
                        txtX.Text = strNewt0
                    Case "y"
                        txtY.Text = strNewt0
                    Case "z"
                        txtZ.Text = strNewt0
                End Select
                ' With cboShowInit checked the starting dot is drawn through PlotDot; otherwise
                ' only UpdateXYMaxAndMin and UpdateParameters run before the solution is plotted.
                If cboShowInit.Checked Then
                    PlotDot(blnInPlot1, blnInPlot2)
                Else
                    UpdateXYMaxAndMin()
                    UpdateParameters()
                End If
                Plot(PlotType.Solution, blnInPlot1, blnInPlot2)
            End If
            ' DoEvents runs before the cancel check, so a cancel request handled during it stops
            ' the loop in the same iteration. The saved value is then restored and the routine
            ' exits without resetting the buttons below.
            System.Windows.Forms.Application.DoEvents()
            If mblnCancelCalculating Then
                Select Case strDependentVariable
                    Case "t"
                        txtT0.Text = strOrigionalt0
                    Case "u"
                        txtU.Text = strOrigionalt0
                    Case "v"
                        txtV.Text = strOrigionalt0
                    Case "w"
                        txtW.Text = strOrigionalt0
                    Case "x"
                        txtX.Text = strOrigionalt0
                    Case "y"
                        txtY.Text = strOrigionalt0
                    Case "z"
                        txtZ.Text = strOrigionalt0
                End Select

                Exit Sub
            End If
            ' mintProgress advances once per loop pass, including skipped candidates, so a full
            ' run adds N+1 to the progress bar value.
            mintProgress += 1
            SmoothProgressBar1.Value = mintProgress
        Next
        '====Put t0 back to what it originally was
        Select Case strDependentVariable
            Case "t"
                txtT0.Text = strOrigionalt0
            Case "u"
                txtU.Text = strOrigionalt0
            Case "v"
                txtV.Text = strOrigionalt0
            Case "w"
                txtW.Text = strOrigionalt0
            Case "x"
                txtX.Text = strOrigionalt0
            Case "y"
                txtY.Text = strOrigionalt0
            Case "z"
                txtZ.Text = strOrigionalt0
        End Select
        ' After a family has been plotted, both T1-to-T0 buttons and Continue Plot are disabled,
        ' and the matching item on plot 2's menu is disabled by its text.
        btnT1toT0.Enabled = False
        btnT1toT0Again.Enabled = False
        mnuContinuePlot.Enabled = False
        ShowContext2SubMenuItems(False, mnuContinuePlot.Text, pboPlot2)
    End Sub

    Private Sub mnuMultipleSolutionsH_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMultipleSolutionsH.Click
        MultipleSolutionsH_Click(mblnInPlot1, mblnInPlot2)
    End Sub
    ''' <summary>
    ''' Horizontal counterpart of MultipleSolutionsV, but it follows the time direction. Forward
    ''' steps from the left edge: XMin + inc/2 + i*inc. Backward steps from the right edge: XMax -
    ''' inc/2 - i*inc. With XMin 0, XMax 10 and 5 solutions, inc is 2, giving 1, 3, 5, 7, 9 forward
    ''' and 9, 7, 5, 3, 1 backward; the sixth candidate (11 or -1) falls outside and is skipped.
    ''' </summary>
    Private Sub MultipleSolutionsH(ByVal blnInPlot1 As Boolean, ByVal blnInPlot2 As Boolean)
        Dim i, TotalNumberOfSolutions As Int32
        Dim strNewt0 As String
        Dim initial_t_increment, ActualTmax, min_t As Double
        Dim strNEWTMax As String
        Dim strStartingValueOfVariable, strOriginalt0, str2 As String
        Dim ConversionWorked As Boolean
        Dim doubleStartingValueOfVariable As Double
        Dim strUpperLimit, strIndependentVariable As String
        TotalNumberOfSolutions = cboSolutionsH.SelectedItem
        ' txtT0 is read first as a fallback and is replaced by the Select below whenever the
        ' horizontal variable is one of t and u to z.
        strOriginalt0 = txtT0.Text
        Select Case True
            Case blnInPlot1
                strUpperLimit = mtxt_XMax1.Text
                strStartingValueOfVariable = mtxt_XMin1.Text
                strIndependentVariable = cboIndependentVariable1.SelectedItem.ToString
            Case blnInPlot2
                strUpperLimit = mtxt_XMax2.Text
                strStartingValueOfVariable = mtxt_XMin2.Text
                strIndependentVariable = cboIndependentVariable2.SelectedItem.ToString
        End Select
        ConversionWorked = frmSystems.ValidNumber(strUpperLimit, str2)
        If Not ConversionWorked Then Exit Sub
        ActualTmax = CType(str2, Double)
        ConversionWorked = frmSystems.ValidNumber(strStartingValueOfVariable, strNEWTMax)
        If Not ConversionWorked Then Exit Sub
        doubleStartingValueOfVariable = CType(strNEWTMax, Double)
        initial_t_increment = (ActualTmax - doubleStartingValueOfVariable) / TotalNumberOfSolutions
        Select Case strIndependentVariable
            Case "t"
                strOriginalt0 = txtT0.Text
            Case "u"
                strOriginalt0 = txtU.Text
            Case "v"
                strOriginalt0 = txtV.Text
            Case "w"
                strOriginalt0 = txtW.Text
            Case "x"
                strOriginalt0 = txtX.Text
            Case "y"
                strOriginalt0 = txtY.Text
            Case "z"
                strOriginalt0 = txtZ.Text
        End Select
        For i = 0 To TotalNumberOfSolutions
            If lblTimeDirection.Text = mstrForward Then
                min_t = CType(doubleStartingValueOfVariable + (initial_t_increment / 2) + i * initial_t_increment, Double)
                strNewt0 = min_t.ToString("F15")
            Else
                min_t = CType(ActualTmax - (initial_t_increment / 2) - i * initial_t_increment, Double)
                strNewt0 = min_t.ToString("F15")
            End If
            ' And binds tighter than Or, so this reads as (forward and below the maximum) or
            ' (backward and above the minimum).
            If lblTimeDirection.Text = mstrForward And CType(strNewt0, Double) < ActualTmax Or lblTimeDirection.Text = mstrBackward And CType(strNewt0, Double) > doubleStartingValueOfVariable Then
                Select Case strIndependentVariable
                    Case "t"
                        txtT0.Text = strNewt0
                    Case "u"
                        txtU.Text = strNewt0
                    Case "v"
                        txtV.Text = strNewt0
                    Case "w"
                        txtW.Text = strNewt0
                    Case "x"
                        txtX.Text = strNewt0
                    Case "y"
                        txtY.Text = strNewt0
                    Case "z"
                        txtZ.Text = strNewt0
                End Select
                ' Skips plotting when the start and end time texts are identical, for example a
                ' t-axis start equal to txtT1. Only exact text equality counts, so "5" and
                ' "5.000000000000000" are treated as different.
                If txtT0.Text <> txtT1.Text Then
                    If cboShowInit.Checked Then
                        PlotDot(blnInPlot1, blnInPlot2)
                    Else
                        UpdateXYMaxAndMin()
                        UpdateParameters()
                    End If
                    Plot(PlotType.Solution, blnInPlot1, blnInPlot2)
                End If
            End If

            ' Here the cancel flag is checked before DoEvents, so a cancel request raised during
            ' this pass's DoEvents is only seen at the start of the next iteration's check.
            If mblnCancelCalculating Then
                Select Case strIndependentVariable
                    Case "t"
                        txtT0.Text = strOriginalt0
                    Case "u"
                        txtU.Text = strOriginalt0
                    Case "v"
                        txtV.Text = strOriginalt0
                    Case "w"
                        txtW.Text = strOriginalt0
                    Case "x"
                        txtX.Text = strOriginalt0
                    Case "y"
                        txtY.Text = strOriginalt0
                    Case "z"
                        txtZ.Text = strOriginalt0
                End Select
                Exit Sub
            End If
            mintProgress += 1
            SmoothProgressBar1.Value = mintProgress
            System.Windows.Forms.Application.DoEvents()

        Next
        Select Case strIndependentVariable
            Case "t"
                txtT0.Text = strOriginalt0
            Case "u"
                txtU.Text = strOriginalt0
            Case "v"
                txtV.Text = strOriginalt0
            Case "w"
                txtW.Text = strOriginalt0
            Case "x"
                txtX.Text = strOriginalt0
            Case "y"
                txtY.Text = strOriginalt0
            Case "z"
                txtZ.Text = strOriginalt0
        End Select
        btnT1toT0.Enabled = False
        btnT1toT0Again.Enabled = False
        mnuContinuePlot.Enabled = False
        ShowContext2SubMenuItems(False, mnuContinuePlot.Text, pboPlot2)
    End Sub

#End Region

#Region " Show and Hide coordinates "

    Private Sub mnuShowCoordinates_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuShowCoordinates.Click
        ShowCoordinates(mblnInPlot1, mblnInPlot2)
    End Sub
    ''' <summary>
    ''' Toggles chkCoordinates and switches the menu caption between Show and Hide. The matching
    ''' item on plot 2's context menu is renamed to the same text.
    ''' </summary>
    Private Sub ShowCoordinates(ByVal blnInPlot1 As Boolean, ByVal blnInPlot2 As Boolean)
        If chkCoordinates.Checked = False Then
            chkCoordinates.Checked = True
            mnuShowCoordinates.Text = "&Hide Coordinates"
            RenameContext2SubMenuItem(mnuShowCoordinates.Text, pboPlot2)
        Else
            chkCoordinates.Checked = False
            mnuShowCoordinates.Text = "&Show Coordinates"
            RenameContext2SubMenuItem(mnuShowCoordinates.Text, pboPlot2)
        End If
    End Sub

#End Region

#Region " Plot Euler, Heun, and RK4 solutions "
    ''' <summary>
    ''' The Euler, Heun and RK4 handlers choose the integration method only by checking its radio
    ''' button before PlotSolution runs.
    ''' </summary>
    Private Sub mnuPlotEuler_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPlotEuler.Click
        rbtEuler.Checked = True
        PlotSolution(mblnInPlot1, mblnInPlot2)
    End Sub
    Private Sub mnuPlotHeun_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPlotHeun.Click
        rbtHeun.Checked = True
        PlotSolution(mblnInPlot1, mblnInPlot2)
    End Sub
    Private Sub mnuPlotRK4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPlotRK4.Click
        rbtRK4.Checked = True
        PlotSolution(mblnInPlot1, mblnInPlot2)
    End Sub


#End Region

    Private Sub mnuRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRefresh.Click
        RefreshScreen(False, mblnInPlot1, mblnInPlot2)
    End Sub

    Private Sub mnuPlotFt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPlotFt.Click
        Plot(PlotType.Expression, mblnInPlot1, mblnInPlot2)
    End Sub
    Private Sub mnuContinuePlot_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuContinuePlot.Click
        ContinuePlot(mblnInPlot1, mblnInPlot2)
    End Sub

    Private Sub mnuPlotInitial_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPlotInitial.Click
        PlotDot(mblnInPlot1, mblnInPlot2)
    End Sub

    Private Sub mnuBackwards_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuBackwards.Click
        Backwards(mblnInPlot1, mblnInPlot2)
    End Sub

    Private Sub mnuReinitialize_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuReinitialize.Click
        Reinitialize()
    End Sub

    ''' <summary>
    ''' Indices into TabControl1.TabPages used by the go-to handlers below, so they must match the
    ''' order of the tabs on the form.
    ''' </summary>
    Private Enum TabPageNumbers
        CommandTab = 0
        Parameters = 1
        System = 2
    End Enum

    Private Sub mnuGoToCommandTab_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuGoToCommandTab.Click
        TabControl1.SelectedIndex = TabPageNumbers.CommandTab
    End Sub

    Private Sub mnuGoToParametersTab_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuGoToParametersTab.Click
        TabControl1.SelectedIndex = TabPageNumbers.Parameters
    End Sub

    Private Sub mnuGoToSystemTab_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuGoToSystemTab.Click
        TabControl1.SelectedIndex = TabPageNumbers.System
    End Sub


End Class

' Lets the user pick an initial point with the mouse and sweeps a family of solution curves across
' a plot's vertical range. Each routine takes four flags naming the target plot, and each Select
' Case True acts only on the first flag that is True, reading that plot's axis combo boxes, range
' text boxes and stored mouse coordinates. The initial point lives in the txtT0 and txtU to txtZ
' text boxes. The routines write values there, call PlotDot, Plot or PlotAll, and then write the
' saved values back so the user's own entries survive. Long loops call Application.DoEvents so the
' form stays responsive and mblnCancelCalculating can end a sweep early, while mintProgress and
' SmoothProgressBar1 count each pass.
Partial Public Class frmPlot4
    Inherits System.Windows.Forms.Form

#Region "Private Subs"

#Region "Find and Select"

    'Finds where to put the next point in the graph
    'This must be in plot1, plot2, plot3 and/or plot4
    Private Sub FindNewPoint(ByVal blnInPlot1 As Boolean, ByVal blnInPlot2 As Boolean, ByVal blnInPlot3 As Boolean, ByVal blnInPlot4 As Boolean)
        ' These four locals are set only by the Select Case below. With no flag set, the message
        ' box is shown and they stay Nothing, so the later Select Case blocks match no variable
        ' name and PlotDot is still called.
        Dim strMouseX As String
        Dim strMouseY As String
        Dim strIndependentVariable As String
        Dim strDependentVariable As String

        'Depending on where we're plotting, get the value of strMouseX, strMouseY, strIndependentVariable, strDependentVariable
        Select Case True
            ' Only the first True flag counts. The mouse values are the strings already stored for
            ' that plot, and the variable names are the items chosen in its two axis combo boxes,
            ' so both combo boxes need a selection before ToString is called.
            Case blnInPlot1
                strMouseX = mstrXMouseCoordinate1
                strMouseY = mstrYMouseCoordinate1
                strIndependentVariable = cboIndependentVariable1.SelectedItem.ToString
                strDependentVariable = cboDependentVariable1.SelectedItem.ToString
            Case blnInPlot2
                strMouseX = mstrXMouseCoordinate2
                strMouseY = mstrYMouseCoordinate2
                strIndependentVariable = cboIndependentVariable2.SelectedItem.ToString
                strDependentVariable = cboDependentVariable2.SelectedItem.ToString
            Case blnInPlot3
                strMouseX = mstrXMouseCoordinate3
                strMouseY = mstrYMouseCoordinate3
                strIndependentVariable = cboIndependentVariable3.SelectedItem.ToString
                strDependentVariable = cboDependentVariable3.SelectedItem.ToString
            Case blnInPlot4
                strMouseX = mstrXMouseCoordinate4
                strMouseY = mstrYMouseCoordinate4
                strIndependentVariable = cboIndependentVariable4.SelectedItem.ToString
                strDependentVariable = cboDependentVariable4.SelectedItem.ToString
            Case Else
                MsgBox("Problem in Find New Point")
        End Select

        'Set the value of the Independent variable to strMouseX (Screen coordinates)
        Select Case strIndependentVariable
            ' The horizontal mouse value goes into the text box of whichever variable is on the
            ' x-axis, with "t" mapping to txtT0. A name outside t to z changes no text box.
            Case "t"
                txtT0.Text = strMouseX
            Case "u"
                txtU.Text = strMouseX
            Case "v"
                txtV.Text = strMouseX
            Case "w"
                txtW.Text = strMouseX
            Case "x"
                txtX.Text = strMouseX
            Case "y"
                txtY.Text = strMouseX
            Case "z"
                txtZ.Text = strMouseX
        End Select

        'Set the value of the Dependent variable to strMouseY (Screen coordinates)
        Select Case strDependentVariable
            ' The vertical value is written second, so if both axes show the same variable, the y
            ' coordinate is the value left in that text box when PlotDot runs.
            Case "t"
                txtT0.Text = strMouseY
            Case "u"
                txtU.Text = strMouseY
            Case "v"
                txtV.Text = strMouseY
            Case "w"
                txtW.Text = strMouseY
            Case "x"
                txtX.Text = strMouseY
            Case "y"
                txtY.Text = strMouseY
            Case "z"
                txtZ.Text = strMouseY
        End Select

        'Plot the New Point
        PlotDot(blnInPlot1, blnInPlot2, blnInPlot3, blnInPlot4)
    End Sub

    'Given a strToolTip of the format Solutionnumber is  No(0,0), 
    'this will return strNewX = 0 and strNewY = 0 (Screen coodinates)
    Private Sub GetCoordintatedFromTooltip(ByVal strToolTip As String, ByRef strNewX As String, ByRef strNewY As String)
        ' Splitting on both brackets and the comma turns text such as "No(12,34)" into "No", "12",
        ' "34" and an empty string, which puts the X value at index 1 and the Y value at index 2.
        Dim strDelimeters() As Char = {"("c, ")"c, ","c}
        Dim strArray() As String
        Dim strIndivisual As String
        Dim intCounter As Integer

        'Split the tooltip into an array
        strArray = strToolTip.Split(strDelimeters)

        'The first element (0) is the text before the bracket
        'The second (1) is the X coordinate and the third (2) is the Y coordinate
        intCounter = 0
        ' The counter tracks the index of each piece, since For Each gives no index of its own. If
        ' the tooltip yields fewer than three pieces, strNewX and/or strNewY keep whatever the
        ' caller passed in, and the values are returned as text with no number check.
        For Each strIndivisual In strArray
            If intCounter = 1 Then
                'Get strNewX
                strNewX = strIndivisual
            End If

            If intCounter = 2 Then
                'Get strNewY
                strNewY = strIndivisual
                ' Leaving as soon as Y is read ignores any later pieces, such as the trailing
                ' empty string after the closing bracket.
                Exit Sub
            End If
            intCounter = intCounter + 1
        Next
    End Sub

    'Finds the solutions to a point in the first branch
    Private Sub SelectAndPlot(ByVal blnInPlot1 As Boolean, ByVal blnInPlot2 As Boolean, ByVal blnInPlot3 As Boolean, ByVal blnInPlot4 As Boolean)
        Dim intNumberOfSolutionsFound As Integer
        Dim strOriginalT0 As String
        Dim strOriginalT1 As String

        ' Each pass saves the time range, sets or shows the initial point, plots, restores the
        ' range and then calls RotatePlots before the next pass. There are four passes regardless
        ' of what Plot produces.
        For intNumberOfSolutionsFound = 0 To 3 'Come up with at the most 4 solutions
            ' This call is made at the start of every pass, so the T0/T1 text is captured fresh
            ' each time before anything in the pass can change it.
            SaveOriginalTimes(strOriginalT0, strOriginalT1, blnInPlot1, blnInPlot2, blnInPlot3, blnInPlot4)
            ' Only the first pass takes the mouse position as the initial point. Later passes
            ' reuse the initial point already in the text boxes and only make it visible again.
            If intNumberOfSolutionsFound = 0 Then
                FindNewPoint(blnInPlot1, blnInPlot2, blnInPlot3, blnInPlot4)
            Else
                'Make the initial point visible
                InitialPointVisible(PlotTheDot.Yes, blnInPlot1, blnInPlot2, blnInPlot3, blnInPlot4)
            End If
            ' The forms of the solution are drawn for the flags as passed in, after the initial
            ' point has been set.
            Plot(PlotType.Solution, blnInPlot1, blnInPlot2, blnInPlot3, blnInPlot4)
            ' DoEvents lets the form repaint and handle input between passes.
            Application.DoEvents()
            ' These buttons are enabled after each plotted pass. MultipleSolutionsV and
            ' MultipleSolutionsNewV disable them again when a full sweep ends.
            btnT1toT0.Enabled = True
            btnT1toT0Again.Enabled = True
            ' The times are restored before RotatePlots, so each pass starts from the same time
            ' text as the first.
            RestoreOriginalTimes(strOriginalT0, strOriginalT1, blnInPlot1, blnInPlot2, blnInPlot3, blnInPlot4)
            RotatePlots(blnInPlot1, blnInPlot2, blnInPlot3, blnInPlot4)
        Next
    End Sub 'SelectAndPlot

    'Finds the solutions to a point in the first branch and also solution in the backward direction
    Private Sub SelectAndPlotBothWays(ByVal blnInPlot1 As Boolean, ByVal blnInPlot2 As Boolean, ByVal blnInPlot3 As Boolean, ByVal blnInPlot4 As Boolean)
        Dim intNumberOfSolutionsFound As Integer
        Dim blnRestoreT1 As Boolean
        Dim strOriginalT1 As String
        Dim strOriginalT0 As String
        Dim strOriginalT1Again As String

        'Come up with at the most 4 solutions
        For intNumberOfSolutionsFound = 0 To 3
            ' This is the same save, plot and restore cycle as in SelectAndPlot, except that each
            ' pass plots once, calls Backwards, and then plots again.
            SaveOriginalTimes(strOriginalT0, strOriginalT1, blnInPlot1, blnInPlot2, blnInPlot3, blnInPlot4)
            ' mblnPlotMultipleSolutions is True only while this pass plots and is set back to
            ' False before the times are restored.
            mblnPlotMultipleSolutions = True
            If intNumberOfSolutionsFound = 0 Then
                FindNewPoint(blnInPlot1, blnInPlot2, blnInPlot3, blnInPlot4)
            Else
                'Make the initial point visible
                InitialPointVisible(PlotTheDot.Yes, blnInPlot1, blnInPlot2, blnInPlot3, blnInPlot4)
            End If
            ' The flag is reset every pass, so the T1 override below is undone only in the pass
            ' that made it.
            blnRestoreT1 = False
            Select Case True
                Case blnInPlot1
                    ' The override applies only when t is on the x-axis of the first selected
                    ' plot. The click position mgrid_x is compared with the screen x of the middle
                    ' of that plot's t range.
                    If cboIndependentVariable1.SelectedItem Is "t" Then
                        Select Case True
                            ' Example: with XMin 0 and XMax 10 the midpoint is t = 5. In forward
                            ' mode, a click to the right of it sets txtT1 to "0", the left edge,
                            ' and the old T1 text is kept in strOriginalT1Again.
                            Case lblTimeDirection.Text = mstrForward
                                If mgrid_x > ConvertXToScreenCooordinates((global_XMin1 + global_XMax1) / 2, global_XMin1, global_XMax1, global_YMin1, global_YMax1) Then
                                    strOriginalT1Again = txtT1.Text
                                    txtT1.Text = global_XMin1.ToString
                                    blnRestoreT1 = True
                                End If
                            Case lblTimeDirection.Text = mstrBackward
                                'Dont go backwards
                                If mgrid_x < ConvertXToScreenCooordinates((global_XMin1 + global_XMax1) / 2, global_XMin1, global_XMax1, global_YMin1, global_YMax1) Then
                                    strOriginalT1Again = txtT1.Text
                                    txtT1.Text = global_XMax1.ToString
                                    blnRestoreT1 = True
                                End If
                        End Select
                    End If
                ' Plots 2 to 4 repeat the same midpoint test, each using its own global range
                ' values.
                Case blnInPlot2
                    If cboIndependentVariable2.SelectedItem Is "t" Then
                        Select Case True
                            Case lblTimeDirection.Text = mstrForward
                                If mgrid_x > ConvertXToScreenCooordinates((global_XMin2 + global_XMax2) / 2, global_XMin2, global_XMax2, global_YMin2, global_YMax2) Then
                                    strOriginalT1Again = txtT1.Text
                                    txtT1.Text = global_XMin2.ToString
                                    blnRestoreT1 = True
                                End If
                            Case lblTimeDirection.Text = mstrBackward
                                'Dont go backwards
                                If mgrid_x < ConvertXToScreenCooordinates((global_XMin2 + global_XMax2) / 2, global_XMin2, global_XMax2, global_YMin2, global_YMax2) Then
                                    strOriginalT1Again = txtT1.Text
                                    txtT1.Text = global_XMax2.ToString
                                    blnRestoreT1 = True
                                End If
                        End Select
                    End If
                Case blnInPlot3
                    If cboIndependentVariable3.SelectedItem Is "t" Then
                        Select Case True
                            Case lblTimeDirection.Text = mstrForward
                                If mgrid_x > ConvertXToScreenCooordinates((global_XMin3 + global_XMax3) / 2, global_XMin3, global_XMax3, global_YMin3, global_YMax3) Then
                                    strOriginalT1Again = txtT1.Text
                                    txtT1.Text = global_XMin3.ToString
                                    blnRestoreT1 = True
                                End If
                            Case lblTimeDirection.Text = mstrBackward
                                'Dont go backwards
                                If mgrid_x < ConvertXToScreenCooordinates((global_XMin3 + global_XMax3) / 2, global_XMin3, global_XMax3, global_YMin3, global_YMax3) Then
                                    strOriginalT1Again = txtT1.Text
                                    txtT1.Text = global_XMax3.ToString
                                    blnRestoreT1 = True
                                End If
                        End Select
                    End If
                Case blnInPlot4
                    If cboIndependentVariable4.SelectedItem Is "t" Then
                        Select Case True
                            Case lblTimeDirection.Text = mstrForward
                                If mgrid_x > ConvertXToScreenCooordinates((global_XMin4 + global_XMax4) / 2, global_XMin4, global_XMax4, global_YMin4, global_YMax4) Then
                                    strOriginalT1Again = txtT1.Text
                                    txtT1.Text = global_XMin4.ToString
                                    blnRestoreT1 = True
                                End If
                            Case lblTimeDirection.Text = mstrBackward
                                'Dont go backwards
                                If mgrid_x < ConvertXToScreenCooordinates((global_XMin4 + global_XMax4) / 2, global_XMin4, global_XMax4, global_YMin4, global_YMax4) Then
                                    strOriginalT1Again = txtT1.Text
                                    txtT1.Text = global_XMax4.ToString
                                    blnRestoreT1 = True
                                End If
                        End Select
                    End If
            End Select
            ' Plot runs once before and once after Backwards, and each call is followed by
            ' DoEvents so the form can redraw between them.
            Plot(PlotType.Solution, blnInPlot1, blnInPlot2, blnInPlot3, blnInPlot4)
            Application.DoEvents()
            Backwards(blnInPlot1, blnInPlot2, blnInPlot3, blnInPlot4)
            Plot(PlotType.Solution, blnInPlot1, blnInPlot2, blnInPlot3, blnInPlot4)
            Application.DoEvents()
            mblnPlotMultipleSolutions = False
            ' RestoreOriginalTimes runs before the T1 override is undone. When the override was
            ' made, t is on an axis, so RestoreOriginalTimes writes nothing and txtT1 ends with
            ' the text saved in strOriginalT1Again.
            RestoreOriginalTimes(strOriginalT0, strOriginalT1, blnInPlot1, blnInPlot2, blnInPlot3, blnInPlot4)
            If blnRestoreT1 Then txtT1.Text = strOriginalT1Again
            RotatePlots(blnInPlot1, blnInPlot2, blnInPlot3, blnInPlot4)
        Next
    End Sub 'SelectAndPlotBothWays

    'Saves the original times
    Private Sub SaveOriginalTimes(ByRef strMin As String, ByRef strMax As String, ByVal blnInPlot1 As Boolean, ByVal blnInPlot2 As Boolean, ByVal blnInPlot3 As Boolean, ByVal blnInPlot4 As Boolean)
        'If neither the independent nor the dependent variable is t then we save the original times in strMin and strMax
        Select Case True
            ' Saving happens only when t is on neither axis. Otherwise strMin and strMax keep the
            ' values they already held, which is Nothing on a caller's first pass.
            Case blnInPlot1
                If Not (cboIndependentVariable1.SelectedItem Is "t" Or cboDependentVariable1.SelectedItem Is "t") Then
                    strMin = txtT0.Text
                    strMax = txtT1.Text
                End If
            Case blnInPlot2
                If Not (cboIndependentVariable2.SelectedItem Is "t" Or cboDependentVariable2.SelectedItem Is "t") Then
                    strMin = txtT0.Text
                    strMax = txtT1.Text
                End If
            Case blnInPlot3
                If Not (cboIndependentVariable3.SelectedItem Is "t" Or cboDependentVariable3.SelectedItem Is "t") Then
                    strMin = txtT0.Text
                    strMax = txtT1.Text
                End If
            Case blnInPlot4
                If Not (cboIndependentVariable4.SelectedItem Is "t" Or cboDependentVariable4.SelectedItem Is "t") Then
                    strMin = txtT0.Text
                    strMax = txtT1.Text
                End If
        End Select
    End Sub

    'Restores the original time 
    Private Sub RestoreOriginalTimes(ByVal strMin As String, ByVal strMax As String, ByVal blnInPlot1 As Boolean, ByVal blnInPlot2 As Boolean, ByVal blnInPlot3 As Boolean, ByVal blnInPlot4 As Boolean)
        'If neither the independent nor the dependent variable is t then we restore the original times from strMin and strMax
        Select Case True
            ' This is the same test as in SaveOriginalTimes, so text is written back only in the
            ' cases where it was saved, as long as the plot's two axis combo boxes have not
            ' changed in between.
            Case blnInPlot1
                If Not (cboIndependentVariable1.SelectedItem Is "t" Or cboDependentVariable1.SelectedItem Is "t") Then
                    txtT0.Text = strMin
                    txtT1.Text = strMax
                End If
            Case blnInPlot2
                If Not (cboIndependentVariable2.SelectedItem Is "t" Or cboDependentVariable2.SelectedItem Is "t") Then
                    txtT0.Text = strMin
                    txtT1.Text = strMax
                End If
            Case blnInPlot3
                If Not (cboIndependentVariable3.SelectedItem Is "t" Or cboDependentVariable3.SelectedItem Is "t") Then
                    txtT0.Text = strMin
                    txtT1.Text = strMax
                End If
            Case blnInPlot4
                If Not (cboIndependentVariable4.SelectedItem Is "t" Or cboDependentVariable4.SelectedItem Is "t") Then
                    txtT0.Text = strMin
                    txtT1.Text = strMax
                End If
        End Select
    End Sub
#End Region


#Region "Multiple Solutions"
    Private Sub mnuMultipleSolutions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMultipleSolutions.Click
        ' The form-level flags mblnInPlot1 to mblnInPlot4 are passed rather than fixed values, so
        ' the target is whichever plot those fields currently name.
        MultipleSolutions_Click(mblnInPlot1, mblnInPlot2, mblnInPlot3, mblnInPlot4)
    End Sub 'mnuMultipleSolutions_Click

    'Given a y range, finds solutions at the end time (ymax) and at the intial time t0
    'Do not use the shift left or shift right options
    'When the continue button is pressed, this sub is called to continue the plots
    'The parameter are not passed with a value of true.  Instead, Plots All as the four variables, blnInPlot1, blnInPlot2, blnInPlot3, blnInPlot4
    'are set in MultipleSolutions_Click depending on which command was clicked, this didn't require changing the parameters of MultipleSolutionsH (Horizontal)
    'but does MultipleSolutionsV to change the parameters.
    'Revision 1.1.10, Aug 11, 2009
    Private Sub MultipleSolutionsV(ByVal blnInPlot1 As Boolean, ByVal blnInPlot2 As Boolean, ByVal blnInPlot3 As Boolean, ByVal blnInPlot4 As Boolean)
        Dim strOriginalTValue As String
        Dim strSaveIndependentVariable As String
        Dim dblYmin As Double, dblYmax As Double, dblDeltaY As Double
        Dim intProgress As Integer, intNumberOfCurves As Integer
        Dim strCurrentSTValue As String
        Dim dblCurrentSTValue As Double
        Dim strMinimum As String
        Dim strMaximum As String

        'Will read the plot branch information from ymax to ymin
        Select Case True
            ' strMaximum and strMinimum take the y-range text of the first selected plot.
            ' strSaveIndependentVariable receives the y-axis variable name, which is the variable
            ' whose starting value the sweep steps through.
            Case blnInPlot1
                strMaximum = mtxt_YMax1.Text
                strMinimum = mtxt_YMin1.Text
                strSaveIndependentVariable = cboDependentVariable1.SelectedItem.ToString
            Case blnInPlot2
                strMaximum = mtxt_YMax2.Text
                strMinimum = mtxt_YMin2.Text
                strSaveIndependentVariable = cboDependentVariable2.SelectedItem.ToString
            Case blnInPlot3
                strMaximum = mtxt_YMax3.Text
                strMinimum = mtxt_YMin3.Text
                strSaveIndependentVariable = cboDependentVariable3.SelectedItem.ToString
            Case blnInPlot4
                strMaximum = mtxt_YMax4.Text
                strMinimum = mtxt_YMin4.Text
                strSaveIndependentVariable = cboDependentVariable4.SelectedItem.ToString
        End Select
        ' The number of curves comes from the cboSolutionsV selection, converted implicitly to
        ' Integer, and it splits the y range into that many equal bands.
        intNumberOfCurves = cboSolutionsV.SelectedItem

        ' ValidNumber fills strCurrentSTValue from each bound, and that text is then converted to
        ' Double. An invalid bound ends the routine before any text box changes.
        If Not frmSystems.ValidNumber(strMaximum, strCurrentSTValue) Then
            Exit Sub
        End If
        dblYmax = strCurrentSTValue
        If Not frmSystems.ValidNumber(strMinimum, strCurrentSTValue) Then
            Exit Sub
        End If
        dblYmin = strCurrentSTValue
        ' Example: Ymin 0, Ymax 10 and 4 curves give a band width of 2.5.
        dblDeltaY = (dblYmax - dblYmin) / intNumberOfCurves

        'Save the original T0 value
        'Save the original independent variable T value
        Select Case strSaveIndependentVariable
            ' The current value of the y-axis variable is saved here and written back after the
            ' sweep or on cancel.
            Case "t"
                strOriginalTValue = txtT0.Text
            Case "u"
                strOriginalTValue = txtU.Text
            Case "v"
                strOriginalTValue = txtV.Text
            Case "w"
                strOriginalTValue = txtW.Text
            Case "x"
                strOriginalTValue = txtX.Text
            Case "y"
                strOriginalTValue = txtY.Text
            Case "z"
                strOriginalTValue = txtZ.Text
        End Select

        ' The loop runs intNumberOfCurves + 1 times and places each start at the centre of a band.
        ' With the numbers above, the values are 1.25, 3.75, 6.25, 8.75 and 11.25, and the last
        ' one fails the Ymax test, so four curves are drawn.
        For intProgress = 0 To intNumberOfCurves
            dblCurrentSTValue = dblYmin + dblDeltaY / 2 + intProgress * dblDeltaY
            ' Format F15 writes the stepped value with fifteen decimals into the text box. The
            ' same text is then compared with dblYmax as a number.
            strCurrentSTValue = dblCurrentSTValue.ToString("F15")
            '  Make sure point that is being left is less than Ymax
            If strCurrentSTValue < dblYmax Then 'Checking point is less than Ymax
                'Set the initial point
                Select Case strSaveIndependentVariable
                    Case "t"
                        txtT0.Text = strCurrentSTValue
                    Case "u"
                        txtU.Text = strCurrentSTValue
                    Case "v"
                        txtV.Text = strCurrentSTValue
                    Case "w"
                        txtW.Text = strCurrentSTValue
                    Case "x"
                        txtX.Text = strCurrentSTValue
                    Case "y"
                        txtY.Text = strCurrentSTValue
                    Case "z"
                        txtZ.Text = strCurrentSTValue
                End Select
                ' With the show-initial-point box checked, PlotDot draws the new start. Otherwise
                ' only UpdateXYMaxAndMin and UpdateParameters run before Plot, so the text box
                ' changes still reach the plot settings.
                If cboShowInit.Checked = True Then
                    PlotDot(blnInPlot1, blnInPlot2, blnInPlot3, blnInPlot4) 'Make sure the new initial point is showing 
                Else
                    UpdateXYMaxAndMin()
                    UpdateParameters()
                End If
                Plot(PlotType.Solution, blnInPlot1, blnInPlot2, blnInPlot3, blnInPlot4)
            End If
            ' DoEvents runs on every pass, including a skipped one, so a cancel click is seen
            ' before the progress count moves.
            Application.DoEvents()
            ' On cancel the saved value is written back and the routine ends at once, leaving the
            ' T1-to-T0 buttons and the continue menu item as they were.
            If mblnCancelCalculating Then
                'Restore the original T0 value
                'Restore the previous time
                Select Case strSaveIndependentVariable
                    Case "t"
                        txtT0.Text = strOriginalTValue
                    Case "u"
                        txtU.Text = strOriginalTValue
                    Case "v"
                        txtV.Text = strOriginalTValue
                    Case "w"
                        txtW.Text = strOriginalTValue
                    Case "x"
                        txtX.Text = strOriginalTValue
                    Case "y"
                        txtY.Text = strOriginalTValue
                    Case "z"
                        txtZ.Text = strOriginalTValue
                End Select
                Exit Sub
            End If
            ' mintProgress is a form-level counter that is not reset here, so it keeps counting on
            ' from its value before the sweep. It grows once per pass, skipped passes included,
            ' and the bar shows it directly.
            mintProgress = mintProgress + 1
            SmoothProgressBar1.Value = mintProgress
        Next
        'Restore the original T value
        Select Case strSaveIndependentVariable
            Case "t"
                txtT0.Text = strOriginalTValue
            Case "u"
                txtU.Text = strOriginalTValue
            Case "v"
                txtV.Text = strOriginalTValue
            Case "w"
                txtW.Text = strOriginalTValue
            Case "x"
                txtX.Text = strOriginalTValue
            Case "y"
                txtY.Text = strOriginalTValue
            Case "z"
                txtZ.Text = strOriginalTValue
        End Select

        ' This point is reached only after a full sweep.
        btnT1toT0.Enabled = False
        btnT1toT0Again.Enabled = False
        mnuContinuePlot.Enabled = False
        ' The same continue item text is passed for the context menus of pboPlot2, pboPlot3 and
        ' pboPlot4, each time with False.
        ShowContext2SubMenuItems(False, mnuContinuePlot.Text, pboPlot2)
        ShowContext2SubMenuItems(False, mnuContinuePlot.Text, pboPlot3)
        ShowContext2SubMenuItems(False, mnuContinuePlot.Text, pboPlot4)
    End Sub 'MultipleSolutionsV

    'This is very similar to MultipleSolutionsV
    Private Sub MultipleSolutionsNewV(ByVal blnInPlot1 As Boolean, ByVal blnInPlot2 As Boolean, ByVal blnInPlot3 As Boolean, ByVal blnInPlot4 As Boolean)
        Dim strOriginalTValue As String
        Dim strSaveIndependentVariable As String
        Dim dblYmin As Double, dblYmax As Double, dblDeltaY As Double
        Dim intProgress As Integer, intNumberOfCurves As Integer
        Dim strCurrentSTValue As String
        Dim dblCurrentSTValue As Double
        Dim strOriginalShowInitValue As Boolean
        Dim strMinimum As String
        Dim strMaximum As String

        ' The show-initial-point setting is read once, before the loop, and passed to every
        ' PlotAll call, so toggling the box during the sweep does not change this sweep.
        strOriginalShowInitValue = cboShowInit.Checked

        'Will read the plot branch information from ymax to ymin
        Select Case True
            ' The range, band width and start values are found exactly as in MultipleSolutionsV,
            ' from the first selected plot's y-range text and its y-axis variable.
            Case blnInPlot1
                strMaximum = mtxt_YMax1.Text
                strMinimum = mtxt_YMin1.Text
                strSaveIndependentVariable = cboDependentVariable1.SelectedItem.ToString
            Case blnInPlot2
                strMaximum = mtxt_YMax2.Text
                strMinimum = mtxt_YMin2.Text
                strSaveIndependentVariable = cboDependentVariable2.SelectedItem.ToString
            Case blnInPlot3
                strMaximum = mtxt_YMax3.Text
                strMinimum = mtxt_YMin3.Text
                strSaveIndependentVariable = cboDependentVariable3.SelectedItem.ToString
            Case blnInPlot4
                strMaximum = mtxt_YMax4.Text
                strMinimum = mtxt_YMin4.Text
                strSaveIndependentVariable = cboDependentVariable4.SelectedItem.ToString
        End Select
        intNumberOfCurves = cboSolutionsV.SelectedItem

        ' An invalid bound ends the routine before the variable's value is saved or any text box
        ' is written.
        If Not frmSystems.ValidNumber(strMaximum, strCurrentSTValue) Then
            Exit Sub
        End If
        dblYmax = strCurrentSTValue
        If Not frmSystems.ValidNumber(strMinimum, strCurrentSTValue) Then
            Exit Sub
        End If
        dblYmin = strCurrentSTValue
        dblDeltaY = (dblYmax - dblYmin) / intNumberOfCurves

        'Save the original T0 value
        'Save the original independent variable T value
        Select Case strSaveIndependentVariable
            Case "t"
                strOriginalTValue = txtT0.Text
            Case "u"
                strOriginalTValue = txtU.Text
            Case "v"
                strOriginalTValue = txtV.Text
            Case "w"
                strOriginalTValue = txtW.Text
            Case "x"
                strOriginalTValue = txtX.Text
            Case "y"
                strOriginalTValue = txtY.Text
            Case "z"
                strOriginalTValue = txtZ.Text
        End Select

        ' The starts are the same band centres: Ymin 0, Ymax 10 and 4 curves give 1.25 to 8.75,
        ' and the fifth value, 11.25, fails the Ymax test.
        For intProgress = 0 To intNumberOfCurves
            dblCurrentSTValue = dblYmin + dblDeltaY / 2 + intProgress * dblDeltaY
            strCurrentSTValue = dblCurrentSTValue.ToString("F15")
            '  Make sure point that is being left is less than Ymax
            If strCurrentSTValue < dblYmax Then 'Checking point is less than Ymax
                'Set the initial point
                Select Case strSaveIndependentVariable
                    Case "t"
                        txtT0.Text = strCurrentSTValue
                    Case "u"
                        txtU.Text = strCurrentSTValue
                    Case "v"
                        txtV.Text = strCurrentSTValue
                    Case "w"
                        txtW.Text = strCurrentSTValue
                    Case "x"
                        txtX.Text = strCurrentSTValue
                    Case "y"
                        txtY.Text = strCurrentSTValue
                    Case "z"
                        txtZ.Text = strCurrentSTValue
                End Select

                ' Unlike MultipleSolutionsV, this always refreshes the ranges and parameters, and
                ' then PlotAll draws the curve using the saved show-initial-point setting.
                UpdateXYMaxAndMin()
                UpdateParameters()
                PlotAll(strOriginalShowInitValue, blnInPlot1, blnInPlot2, blnInPlot3, blnInPlot4)
                'This is less fancy.  Won't use the two solution method for now
                'Using TwoSolutions in a loop really screws up when you want to stop calculating in the middle of a plot
                If cboPlotForwardAndBackward.Checked AndAlso Not mblnCancelCalculating Then
                    Backwards(blnInPlot1, blnInPlot2, blnInPlot3, blnInPlot4)
                    PlotAll(strOriginalShowInitValue, blnInPlot1, blnInPlot2, blnInPlot3, blnInPlot4)
                    Backwards(blnInPlot1, blnInPlot2, blnInPlot3, blnInPlot4)
                End If

                'Restore the original T0 value
                Select Case strSaveIndependentVariable
                    Case "t"
                        txtT0.Text = strOriginalTValue
                    Case "u"
                        txtU.Text = strOriginalTValue
                    Case "v"
                        txtV.Text = strOriginalTValue
                    Case "w"
                        txtW.Text = strOriginalTValue
                    Case "x"
                        txtX.Text = strOriginalTValue
                    Case "y"
                        txtY.Text = strOriginalTValue
                    Case "z"
                        txtZ.Text = strOriginalTValue
                End Select
            End If
            ' DoEvents runs after the restore, so a cancel seen here finds the text box already
            ' restored.
            Application.DoEvents()
            ' On cancel the value is restored again and the routine exits without disabling the
            ' buttons or menu items below.
            If mblnCancelCalculating Then
                'Restore the original T0 value
                'Restore the previous time
                Select Case strSaveIndependentVariable
                    Case "t"
                        txtT0.Text = strOriginalTValue
                    Case "u"
                        txtU.Text = strOriginalTValue
                    Case "v"
                        txtV.Text = strOriginalTValue
                    Case "w"
                        txtW.Text = strOriginalTValue
                    Case "x"
                        txtX.Text = strOriginalTValue
                    Case "y"
                        txtY.Text = strOriginalTValue
                    Case "z"
                        txtZ.Text = strOriginalTValue
                End Select
                Exit Sub
            End If
            ' The progress counter continues from its form-level value and rises once per pass,
            ' whether or not a curve was drawn.
            mintProgress = mintProgress + 1
            SmoothProgressBar1.Value = mintProgress
        Next
        'Restore the original T value
        Select Case strSaveIndependentVariable
            Case "t"
                txtT0.Text = strOriginalTValue
            Case "u"
                txtU.Text = strOriginalTValue
            Case "v"
                txtV.Text = strOriginalTValue
            Case "w"
                txtW.Text = strOriginalTValue
            Case "x"
                txtX.Text = strOriginalTValue
            Case "y"
                txtY.Text = strOriginalTValue
            Case "z"
                txtZ.Text = strOriginalTValue
        End Select

        ' As in MultipleSolutionsV, this is reached only after a full sweep. The T1-to-T0 buttons
        ' and the continue item are disabled, and False is passed for the continue entry of each
        ' of the three plot boxes.
        btnT1toT0.Enabled = False
        btnT1toT0Again.Enabled = False
        mnuContinuePlot.Enabled = False
        ShowContext2SubMenuItems(False, mnuContinuePlot.Text, pboPlot2)
        ShowContext2SubMenuItems(False, mnuContinuePlot.Text, pboPlot3)
        ShowContext2SubMenuItems(False, mnuContinuePlot.Text, pboPlot4)
    End Sub 'MultipleSolutionsNewV

    Private Sub mnuMultipleSolutionsH_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMultipleSolutionsH.Click
        ' This handler follows the same pattern as mnuMultipleSolutions_Click and passes the
        ' form-level plot flags to MultipleSolutionsH_Click.
        MultipleSolutionsH_Click(mblnInPlot1, mblnInPlot2, mblnInPlot3, mblnInPlot4)
    End Sub 'mnuMultipleSolutionsH_Click

#End Region

#End Region

End Class

' Command handlers for a form that plots solutions of a system of up to six ODEs in u through z in
' two plots, with up to twenty parameters a through t. InitializeSystems copies the system chosen
' on frmSystems into mSystem and loads it into the form's boxes and axis lists. The buttons then
' redraw, zoom, undo zooms, continue or reverse the run in time, or reload everything. Most
' commands check text boxes through frmSystems.ValidNumber and stop on bad input, then call
' UpdateXYMaxAndMin before redrawing. Zooms push the old window onto stacks first so UndoZoom can
' return to it, and a change of window or parameters disables the continue-plot controls.
Option Strict On
Option Explicit On

Partial Public Class frmPlot2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills the form from the system chosen on frmSystems. frmSystems.UpdateAllQuantities runs
    ''' first, then CopySystem loads mSystem, which every later step reads. Three index loops map
    ''' slots 0..5 to u..z and 0..19 to the parameter boxes, and a slot that is not flagged leaves
    ''' its controls as they are.
    ''' </summary>
    Private Sub InitializeSystems()

        frmSystems.UpdateAllQuantities()
        CopySystem()

        ' FIRST SET UP IDS AND EQUATIONS #################################################
        For i As Integer = 0 To 5

            ' Only selected equations are shown; each one fills its derivative box and ticks its
            ' check box.
            If mSystem.selected(i) Then

                Select Case i

                    Case 0
                        txtUDot.Text = mSystem.equation(0)
                        chkU.Checked = True

                    Case 1
                        txtVDot.Text = mSystem.equation(1)
                        chkV.Checked = True

                    Case 2
                        txtWDot.Text = mSystem.equation(2)
                        chkW.Checked = True

                    Case 3
                        txtXDot.Text = mSystem.equation(3)
                        chkX.Checked = True

                    Case 4
                        txtYDot.Text = mSystem.equation(4)
                        chkY.Checked = True

                    Case 5
                        txtZDot.Text = mSystem.equation(5)
                        chkZ.Checked = True

                End Select
            End If
        Next i

        ' NEXT SET UP THE CBOs #################################################
        cboDependentVariable1.Items.Clear()
        cboIndependentVariable1.Items.Clear()

        cboDependentVariable2.Items.Clear()
        cboIndependentVariable2.Items.Clear()

        ' Every axis list starts with t at index 0 and then gains the used variables in u..z
        ' order, so the indices depend on which variables the system uses. Using only v and x
        ' gives t, v, x.
        cboDependentVariable1.Items.Add("t")
        cboIndependentVariable1.Items.Add("t")

        cboDependentVariable2.Items.Add("t")
        cboIndependentVariable2.Items.Add("t")

        For i As Integer = 0 To 5

            ' A used variable gets its initial value, has its value, minimum and maximum boxes
            ' enabled and put in the tab order, and is offered as an axis in both plots.
            If mSystem.variables(i) Then

                Select Case i

                    Case 0
                        txtU.Text = mSystem.init_variables(i)
                        txtUMin.Enabled = True
                        txtUMax.Enabled = True
                        txtU.Enabled = True
                        txtUMin.TabStop = True
                        txtUMax.TabStop = True

                        cboDependentVariable1.Items.Add("u")
                        cboIndependentVariable1.Items.Add("u")

                        cboDependentVariable2.Items.Add("u")
                        cboIndependentVariable2.Items.Add("u")

                    Case 1
                        txtV.Text = mSystem.init_variables(i)
                        txtVMin.Enabled = True
                        txtVMax.Enabled = True
                        txtV.Enabled = True
                        txtVMin.TabStop = True
                        txtVMax.TabStop = True

                        cboDependentVariable1.Items.Add("v")
                        cboIndependentVariable1.Items.Add("v")

                        cboDependentVariable2.Items.Add("v")
                        cboIndependentVariable2.Items.Add("v")

                    Case 2
                        txtW.Text = mSystem.init_variables(i)
                        txtWMin.Enabled = True
                        txtWMax.Enabled = True
                        txtW.Enabled = True
                        txtWMin.TabStop = True
                        txtWMax.TabStop = True

                        cboDependentVariable1.Items.Add("w")
                        cboIndependentVariable1.Items.Add("w")

                        cboDependentVariable2.Items.Add("w")
                        cboIndependentVariable2.Items.Add("w")

                    Case 3
                        txtX.Text = mSystem.init_variables(i)
                        txtXMin.Enabled = True
                        txtXMax.Enabled = True
                        txtX.Enabled = True
                        txtXMin.TabStop = True
                        txtXMax.TabStop = True

                        cboDependentVariable1.Items.Add("x")
                        cboIndependentVariable1.Items.Add("x")

                        cboDependentVariable2.Items.Add("x")
                        cboIndependentVariable2.Items.Add("x")

                    Case 4
                        txtY.Text = mSystem.init_variables(i)
                        txtYmin.Enabled = True
                        txtYMax.Enabled = True
                        txtY.Enabled = True
                        txtYmin.TabStop = True
                        txtYMax.TabStop = True

                        cboDependentVariable1.Items.Add("y")
                        cboIndependentVariable1.Items.Add("y")

                        cboDependentVariable2.Items.Add("y")
                        cboIndependentVariable2.Items.Add("y")

                    Case 5
                        txtZ.Text = mSystem.init_variables(i)
                        txtZMin.Enabled = True
                        txtZMax.Enabled = True
                        txtZ.Enabled = True
                        txtZMin.TabStop = True
                        txtZMax.TabStop = True

                        cboDependentVariable1.Items.Add("z")
                        cboIndependentVariable1.Items.Add("z")

                        cboDependentVariable2.Items.Add("z")
                        cboIndependentVariable2.Items.Add("z")

                End Select
            End If
        Next i

        ' DEFAULTS FOR THE CBOs
        cboDependentVariable1.SelectedIndex = 1
        ' Plot 1 defaults to the first used variable (index 1) against t, which needs at least one
        ' used variable in the list.
        cboIndependentVariable1.SelectedIndex = 0

        ' Index 0 of every list is "t", so each plot defaults to a variable against t. With one
        ' used variable there is no index 2, and plot 2 shows that variable too.
        cboDependentVariable2.SelectedIndex = Math.Min(2, cboDependentVariable2.Items.Count - 1)
        cboIndependentVariable2.SelectedIndex = 0

        ' FINALLY SET UP THE PARAMETERS ##########################################
        For i As Integer = 0 To 19 ' i = 0 to 19

            ' Parameter i is shown in its box, enabled and in the tab order, only when the system
            ' uses it; indices with no Case here have no box filled.
            If mSystem.parameters(i) Then

                Select Case i

                    Case 0
                        txtA.Text = mSystem.init_parameters(0)
                        txtA.Enabled = True
                        txtA.TabStop = True

                    Case 1
                        txtB.Text = mSystem.init_parameters(1)
                        txtB.Enabled = True
                        txtB.TabStop = True

                    Case 2
                        txtC.Text = mSystem.init_parameters(2)
                        txtC.Enabled = True
                        txtC.TabStop = True

                    Case 3
                        txtD.Text = mSystem.init_parameters(3)
                        txtD.Enabled = True
                        txtD.TabStop = True

                    Case 5
                        txtF.Text = mSystem.init_parameters(5)
                        txtF.Enabled = True
                        txtF.TabStop = True

                    Case 6
                        txtG.Text = mSystem.init_parameters(6)
                        txtG.Enabled = True
                        txtG.TabStop = True

                    Case 7
                        txtH.Text = mSystem.init_parameters(7)
                        txtH.Enabled = True
                        txtH.TabStop = True

                    Case 8
                        txtI.Text = mSystem.init_parameters(8)
                        txtI.Enabled = True
                        txtI.TabStop = True

                    Case 9
                        txtJ.Text = mSystem.init_parameters(9)
                        txtJ.Enabled = True
                        txtJ.TabStop = True

                    Case 10
                        txtK.Text = mSystem.init_parameters(10)
                        txtK.Enabled = True
                        txtK.TabStop = True

                    Case 11
                        txtL.Text = mSystem.init_parameters(11)
                        txtL.Enabled = True
                        txtL.TabStop = True

                    Case 12
                        txtM.Text = mSystem.init_parameters(12)
                        txtM.Enabled = True
                        txtM.TabStop = True

                    Case 13
                        txtN.Text = mSystem.init_parameters(13)
                        txtN.Enabled = True
                        txtN.TabStop = True

                    Case 14
                        txtO.Text = mSystem.init_parameters(14)
                        txtO.Enabled = True
                        txtO.TabStop = True

                    Case 15
                        txtP.Text = mSystem.init_parameters(15)
                        txtP.Enabled = True
                        txtP.TabStop = True

                    Case 16
                        txtQ.Text = mSystem.init_parameters(16)
                        txtQ.Enabled = True
                        txtQ.TabStop = True

                    Case 17
                        txtR.Text = mSystem.init_parameters(17)
                        txtR.Enabled = True
                        txtR.TabStop = True

                End Select
            End If
        Next i
        ' Step size and expression are copied without checking any flag, while ShowODEs shows the
        ' expression only when expressionselected is set.
        txtS.Text = mSystem.stepsize

        txtFt.Text = mSystem.expression
    End Sub

    ''' <summary>
    ''' Three refresh buttons share this handler, and each one redraws both plots.
    ''' </summary>
    Private Sub btnRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefresh.Click, btnRefresh1.Click, btnRefresh2.Click

        RefreshAll()

    End Sub

    ''' <summary>
    ''' Redraws plot 1 and then plot 2 in separate calls, with each flag pair naming one plot.
    ''' </summary>
    Private Sub RefreshAll()

        RefreshScreen(False, True, False)
        RefreshScreen(False, False, True)

    End Sub

    ''' <summary>
    ''' Hands control back to frmSystems before Me.Close. Its mbtnPlot2/mbtnPlot4 buttons and
    ''' mmnu2/mmnu4 menus are passed to HideControls, OneODEChecked runs, and the numerical
    ''' operations group is enabled again.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        ' THIS FORM *MUST* BE UNLOADED OR MANY PROBLEMS OCCUR. 
        HideControls.ShowButtons(frmSystems.mbtnPlot2, frmSystems.mbtnPlot4)
        HideControls.ShowMenus(frmSystems.mmnu2, frmSystems.mmnu4)
        frmSystems.OneODEChecked()
        frmSystems.mgrpNumericalOperations.Enabled = True
        Me.Close()

    End Sub


    Private Sub btnShowODEs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnShowODEs.Click

        ShowODEs()

    End Sub

    ''' <summary>
    ''' Builds one text report of the current system and shows it in a MsgBox, using Chr(13) as the
    ''' line break. Sections come in a fixed order: equations, variables with initial values,
    ''' parameters, start and end times, step size, and the expression when one is selected.
    ''' </summary>
    Private Sub ShowODEs()

        ' first update all the quantities

        UpdateAllQuantities()
        Dim strMessage As String
        strMessage = "Equations Selected" & Chr(13)

        ' first equations

        For i As Integer = 0 To 5
            If mSystem.selected(i) Then

                ' Chr(i + 117) maps slots 0..5 to the letters u..z, so slot 0 with equation v
                ' reads u' = v.
                strMessage = strMessage & Chr(i + 117).ToString & "' = " & mSystem.equation(i) & Chr(13)

            End If
        Next i

        ' Next variables and initial values

        strMessage = strMessage & Chr(13) & "Variables Used and Initial Values" & Chr(13)

        For i As Integer = 0 To 5

            If mSystem.variables(i) Then

                strMessage = strMessage & Chr(i + 117).ToString & " = " & mSystem.init_variables(i) & Chr(13)

            End If
        Next i

        ' Next parameters

        Dim blnNoParameters As Boolean = False

        strMessage = strMessage & Chr(13) & "Parameters Used" & Chr(13)

        For i As Integer = 0 To 19 ' i = 0 to 19

            If mSystem.parameters(i) Then

                ' Chr(i + 97) maps parameter slots 0..19 to a..t, so slot 2 prints as c = followed
                ' by its initial value. blnNoParameters becomes True once any parameter is listed.
                strMessage = strMessage & Chr(i + 97).ToString & " = " & mSystem.init_parameters(i) & Chr(13)
                blnNoParameters = True

            End If
        Next i

        ' The flag is still False only when no parameter was listed, and the section then reads
        ' None.
        If Not blnNoParameters Then
            strMessage = strMessage & "None" & Chr(13)
        End If

        ' Finally t values

        strMessage = strMessage & Chr(13) & "Initial and Final Times" & Chr(13)
        ' Start and end times share one line, separated by a comma.
        strMessage = strMessage & "t = " & mSystem.t_start & ", " & mSystem.t_end & Chr(13)

        ' show the step size

        strMessage = strMessage & Chr(13) & "Step size" & Chr(13)
        strMessage = strMessage & mSystem.stepsize & Chr(13)

        ' and the expression, if any

        If mSystem.expressionselected Then

            strMessage = strMessage & Chr(13) & "Expression" & Chr(13)
            strMessage = strMessage & mSystem.expression & Chr(13)

        End If

        MsgBox(strMessage)


    End Sub

    ''' <summary>
    ''' Zooms both plots the same way. A sender named btnZoomIn zooms in and any other sender zooms
    ''' out, and each plot gets its own ZoomInOrOut call.
    ''' </summary>
    Private Sub btnZoomIn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If CType(sender, Control).Name Is "btnZoomIn" Then

            ZoomInOrOut(ZoomHow.Inwards, True, False)
            ZoomInOrOut(ZoomHow.Inwards, False, True)

        Else

            ZoomInOrOut(ZoomHow.Outwards, True, False)
            ZoomInOrOut(ZoomHow.Outwards, False, True)

        End If

    End Sub

    ''' <summary>
    ''' Rescales one plot's window about its centre. The flags pick the plot and its four limit
    ''' boxes are checked. The factors come from cboZoom and the direction, and the old limits are
    ''' pushed for undo. The new limits are written back as text before the plot is cleared and
    ''' redrawn.
    ''' </summary>
    Private Sub ZoomInOrOut(ByVal How As ZoomHow, ByVal blnInPlot1 As Boolean, ByVal blnInPlot2 As Boolean)

        Dim dblMiddleX, dblMiddleY, dblHalfWidthX, dblHalfWidthY As Double
        Dim dblXFactor As Double
        Dim dblYFactor As Double
        Dim intNumberDecimalPlacesX, intNumberDecimalPlacesY, intNumberDecimalPlaces As Integer
        Dim dblTiny, dblTinyDistance As Double
        Dim strXMin, strXMax As String
        Dim strYMin, strYMax As String
        Dim mtxt_XMin, mtxt_XMax As TextBox
        Dim mtxt_YMin, mtxt_YMax As TextBox

        ' dblTiny, dblTinyDistance, intNumberDecimalPlaces tell how close you can zoom in
        ' dblTiny is how close to zero you can get and still be able to differentiate numbers.
        ' dblTinyDistance is how close x and y window sizes can get to zero and still zoom.

        dblTiny = 0.000001
        dblTinyDistance = 0.00001

        ' Placeholder boxes. When a flag is set they are replaced by the chosen plot's own limit
        ' boxes, and the rest of the method works on those.
        mtxt_XMin = New TextBox
        mtxt_XMax = New TextBox
        mtxt_YMin = New TextBox
        mtxt_YMax = New TextBox

        Select Case blnInPlot1

            Case True

                mtxt_XMin = mtxt_XMin1
                mtxt_XMax = mtxt_XMax1
                mtxt_YMin = mtxt_YMin1
                mtxt_YMax = mtxt_YMax1


            Case False
                Select Case blnInPlot2

                    Case True

                        mtxt_XMin = mtxt_XMin2
                        mtxt_XMax = mtxt_XMax2
                        mtxt_YMin = mtxt_YMin2
                        mtxt_YMax = mtxt_YMax2

                    Case Else

                        MsgBox("Problem in Zoom")
                End Select
        End Select

        ' Each limit must pass frmSystems.ValidNumber, which also gives the text used by every
        ' CDbl below. The first failure shows a message and leaves the window unchanged.
        If Not (frmSystems.ValidNumber(mtxt_XMin.Text, strXMin)) Then
            ShowMessage("Invalid entry")
            Exit Sub
        End If

        If Not (frmSystems.ValidNumber(mtxt_XMax.Text, strXMax)) Then
            ShowMessage("Invalid entry")
            Exit Sub
        End If

        If Not (frmSystems.ValidNumber(mtxt_YMin.Text, strYMin)) Then
            ShowMessage("Invalid entry")
            Exit Sub
        End If

        If Not (frmSystems.ValidNumber(mtxt_YMax.Text, strYMax)) Then
            ShowMessage("Invalid entry")
            Exit Sub
        End If

        ' All new limits are rounded to 8 decimal places when written back.
        intNumberDecimalPlacesX = 8
        intNumberDecimalPlacesY = intNumberDecimalPlacesX
        intNumberDecimalPlaces = intNumberDecimalPlacesX

        If How = ZoomHow.Inwards Then

            ' decide which way we will zoom.

            Select Case cboZoom.SelectedIndex

                ' For zooming in, cboZoom index 0 halves both half-widths, 1 halves only x and 2
                ' only y; a factor of 1 leaves that axis as it is.
                Case 0 'Both

                    dblXFactor = 0.5
                    dblYFactor = 0.5

                Case 1 'X only

                    dblXFactor = 0.5
                    dblYFactor = 1

                Case 2 'Y only

                    dblXFactor = 1
                    dblYFactor = 0.5

            End Select

            ' make sure we can zoom in

            If Math.Abs(CDbl(strXMax) - CDbl(strXMin)) < dblTinyDistance Or _
            Math.Abs(CDbl(strYMax) - CDbl(strYMin)) < dblTinyDistance Then
                ' Reached when either axis span is below dblTinyDistance (0.00001). Nothing is
                ' pushed and the window stays as it was.
                ShowMessage("Cannot zoom in any more.")
                Exit Sub
            End If

        End If

        If How = ZoomHow.Outwards Then

            Select Case cboZoom.SelectedIndex

                ' Zooming out doubles the chosen half-widths, using the same cboZoom indices as
                ' zooming in.
                Case 0 'Both

                    dblXFactor = 2
                    dblYFactor = 2

                Case 1 'X only

                    dblXFactor = 2
                    dblYFactor = 1

                Case 2 'Y only

                    dblXFactor = 1
                    dblYFactor = 2

            End Select


            ' make sure we can zoom out

            If Math.Abs(CDbl(strXMax) - CDbl(strXMin)) > _
            (1 / dblTiny) Or _
            Math.Abs(CDbl(strYMax) - CDbl(strYMin)) > (1 / dblTiny) Then
                ' Reached when either span exceeds 1 / dblTiny, which is 1,000,000. Nothing is
                ' pushed or changed.
                ShowMessage("Cannot zoom out any more.")
                Exit Sub
            End If


        End If

        Select Case blnInPlot1

            Case True

                ' The limits are pushed before they are overwritten, so the stack holds the window
                ' as it was before this zoom.
                AddToStack1(mtxt_XMin.Text, _
                            mtxt_XMax.Text, mtxt_YMin.Text, mtxt_YMax.Text)

            Case False
                Select Case blnInPlot2

                    Case True

                        AddToStack2(mtxt_XMin.Text, _
                            mtxt_XMax.Text, mtxt_YMin.Text, mtxt_YMax.Text)

                    Case Else

                        MsgBox("Problem in Zoom")
                End Select
        End Select

        ' New limits are middle ± half-width × factor. For x from 0 to 4 the middle is 2 and the
        ' half-width 2, so zooming in (0.5) gives 1 to 3 and zooming out (2) gives -2 to 6.
        dblMiddleX = (CDbl(strXMax) + CDbl(strXMin)) * 0.5
        dblMiddleY = (CDbl(strYMax) + CDbl(strYMin)) * 0.5
        dblHalfWidthX = (CDbl(strXMax) - CDbl(strXMin)) * 0.5
        dblHalfWidthY = (CDbl(strYMax) - CDbl(strYMin)) * 0.5

        ' FormatNumber rounds to 8 places and uses the current culture for leading zeros, with no
        ' digit grouping. Trailing zeros are then stripped.
        mtxt_XMin.Text = FormatNumber((dblMiddleX - (dblHalfWidthX * _
            dblXFactor)).ToString, intNumberDecimalPlacesX, TriState.UseDefault, TriState.UseDefault, TriState.False)
        mtxt_XMax.Text = FormatNumber((dblMiddleX + (dblHalfWidthX * _
                                       dblXFactor)).ToString, intNumberDecimalPlacesX, TriState.UseDefault, TriState.UseDefault, TriState.False)
        mtxt_YMin.Text = FormatNumber((dblMiddleY - (dblHalfWidthY * _
                                      dblYFactor)).ToString, intNumberDecimalPlacesY, TriState.UseDefault, TriState.UseDefault, TriState.False)
        mtxt_YMax.Text = FormatNumber((dblMiddleY + (dblHalfWidthY * _
                                      dblYFactor)).ToString, intNumberDecimalPlacesY, TriState.UseDefault, TriState.UseDefault, TriState.False)

        mtxt_XMin.Text = StripTrailingZeros(mtxt_XMin.Text)
        mtxt_XMax.Text = StripTrailingZeros(mtxt_XMax.Text)
        mtxt_YMin.Text = StripTrailingZeros(mtxt_YMin.Text)
        mtxt_YMax.Text = StripTrailingZeros(mtxt_YMax.Text)

        If mblnTimeUsed1 Then


        End If

        ' The new box values reach the plot only through UpdateXYMaxAndMin, so it must run before
        ' the clear and redraw.
        UpdateXYMaxAndMin()
        ClearGraphics(blnInPlot1, blnInPlot2)
        Plot(PlotType.Clear, blnInPlot1, blnInPlot2)
        ClearOtherGraphics(blnInPlot1, blnInPlot2)

        ' A changed window ends any continued run. The continue button, its repeat button and the
        ' continue menu item are disabled, and plot 2's context menu is updated to match.
        btnT1toT0.Enabled = False
        btnT1toT0Again.Enabled = False
        mnuContinuePlot.Enabled = False

        ShowContext2SubMenuItems(False, mnuContinuePlot.Text, pboPlot2)


    End Sub

    ''' <summary>
    ''' Undoes the last zoom in both plots, with one UndoZoom call per plot.
    ''' </summary>
    Private Sub btnUndo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        UndoZoom(True, False)
        UndoZoom(False, True)


    End Sub

    Private Sub UndoZoom(ByVal blnInPlot1 As Boolean, ByVal blnInPlot2 As Boolean)

        ' Takes the chosen plot's saved window from its stack, and UpdateXYMaxAndMin then reads
        ' the limits before the redraw below.
        Select Case blnInPlot1

            Case True

                GetFromStack1()

            Case False

                Select Case blnInPlot2

                    Case True

                        GetFromStack2()

                    Case Else

                        MsgBox("Problem in Undo Zoom")

                End Select

        End Select

        UpdateXYMaxAndMin()


        If mblnTimeUsed1 Then


        End If
        ' The flagged plot is cleared and redrawn, and the other one too when it shares a variable,
        ' as after a zoom. btnUndo_Click calls this once per plot, so both come back.
        ClearGraphics(blnInPlot1, blnInPlot2)
        Plot(PlotType.Clear, blnInPlot1, blnInPlot2)
        ClearOtherGraphics(blnInPlot1, blnInPlot2)

    End Sub

    ''' <summary>
    ''' Applies the typed window and parameters and redraws both plots. Continuing is disabled
    ''' because the window or parameters may have changed.
    ''' </summary>
    Private Sub btnAcceptWindow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAcceptWindow.Click

        UpdateXYMaxAndMin()
        UpdateParameters()
        RefreshScreen(False, True, False)
        RefreshScreen(False, False, True)

        btnT1toT0.Enabled = False
        btnT1toT0Again.Enabled = False
        mnuContinuePlot.Enabled = False

        ShowContext2SubMenuItems(False, mnuContinuePlot.Text, pboPlot2)

    End Sub

    ''' <summary>
    ''' Works like btnAcceptWindow_Click but does not redraw. The new values are taken in and the
    ''' continue controls stay disabled until the next plot.
    ''' </summary>
    Private Sub btnAcceptParameters_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAcceptParameters.Click

        UpdateXYMaxAndMin()
        UpdateParameters()

        btnT1toT0.Enabled = False
        mnuContinuePlot.Enabled = False
        btnT1toT0Again.Enabled = False

        ShowContext2SubMenuItems(False, mnuContinuePlot.Text, pboPlot2)

    End Sub


    ''' <summary>
    ''' Keeps the t window in step with the t0 and t1 boxes, whichever way time runs. All four boxes
    ''' must be valid numbers or nothing changes. With t0 = 0 and t1 = 10 the window becomes 0 to
    ''' 10. With t0 = 5, t1 = -3 and a t minimum of 0 it becomes -3 to 5. Equal t0 and t1 change
    ''' nothing.
    ''' </summary>
    Private Sub ChangeTMaxIfT1Changed()

        ' allow for the possibility of increasing and decreasing values of t
        ' t1, t0, tmax and tmin are all updated using this single sub.

        Dim strTMax As String

        If Not frmSystems.ValidNumber(txtTMax.Text, strTMax) Then
            Exit Sub
        End If

        Dim strTMin, strT0, strT1 As String

        If Not frmSystems.ValidNumber(txtT1.Text, strT1) Then
            Exit Sub
        End If

        If Not frmSystems.ValidNumber(txtTMin.Text, strTMin) Then
            Exit Sub
        End If

        If Not frmSystems.ValidNumber(txtT0.Text, strT0) Then
            Exit Sub
        End If

        If CDbl(strT1) > CDbl(strT0) Then

            ' The texts are copied as typed, so the window keeps the user's formatting. Only plots
            ' with t on an axis are redrawn.
            txtTMax.Text = txtT1.Text
            txtTMin.Text = txtT0.Text

            If cboIndependentVariable1.SelectedItem Is "t" Or cboDependentVariable1.SelectedItem Is "t" Then
                RefreshScreen(False, True, False)
            End If
            If cboIndependentVariable2.SelectedItem Is "t" Or cboDependentVariable2.SelectedItem Is "t" Then
                RefreshScreen(False, False, True)
            End If

        ElseIf CDbl(strT1) < CDbl(strT0) Then

            ' When t1 already equals the t minimum, the window is taken as already set and no
            ' redraw happens.
            If CDbl(strT1) <> CDbl(strTMin) Then
                txtTMin.Text = txtT1.Text
                txtTMax.Text = txtT0.Text

                If cboIndependentVariable1.SelectedItem Is "t" Or cboDependentVariable1.SelectedItem Is "t" Then
                    RefreshScreen(False, True, False)
                End If
                If cboIndependentVariable2.SelectedItem Is "t" Or cboDependentVariable2.SelectedItem Is "t" Then
                    RefreshScreen(False, False, True)
                End If
            End If

        End If

    End Sub

    ''' <summary>
    ''' Works the other way round: the t window's maximum and minimum overwrite t1 and t0. Nothing
    ''' is copied unless all four boxes are valid numbers. One redraw with the caller's flags
    ''' follows when either plot has t on an axis.
    ''' </summary>
    Private Sub ChangeT1IfTMaxChanged(ByVal blnInPlot1 As Boolean, ByVal blnInPlot2 As Boolean)


        Dim strTMax As String

        If Not frmSystems.ValidNumber(txtTMax.Text, strTMax) Then
            Exit Sub
        End If

        Dim strTMin, strT0, strT1 As String

        If Not frmSystems.ValidNumber(txtT1.Text, strT1) Then
            Exit Sub
        End If

        If Not frmSystems.ValidNumber(txtTMin.Text, strTMin) Then
            Exit Sub
        End If

        If Not frmSystems.ValidNumber(txtT0.Text, strT0) Then
            Exit Sub
        End If


        txtT1.Text = txtTMax.Text
        txtT0.Text = txtTMin.Text

        If cboIndependentVariable1.SelectedItem Is "t" Or cboDependentVariable1.SelectedItem Is "t" Or _
           cboIndependentVariable2.SelectedItem Is "t" Or cboDependentVariable2.SelectedItem Is "t" Then
            RefreshScreen(False, blnInPlot1, blnInPlot2)
        End If

    End Sub

    ''' <summary>
    ''' Both continue controls continue using plot 1's flags.
    ''' </summary>
    Private Sub btnT1toT0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnT1toT0.Click, btnT1toT0Again.Click

        ContinuePlot(True, False)

    End Sub

    ''' <summary>
    ''' Extends the run by one more interval of the same length and direction. The old t1 becomes t0
    ''' and the new t1 is 2·t1 − t0. With t0 = 0 and t1 = 10 the next run is 10 to 20; with t0 = 5
    ''' and t1 = 2 it is 2 to -1. UpdateFinalValues runs before the times shift.
    ''' </summary>
    Private Sub ContinuePlot(ByVal blnInPlot1 As Boolean, ByVal blnInPlot2 As Boolean)

        UpdateFinalValues()
        ' my god . . .
        ' decided to change so we plot from t0 to t0 + (t0 - t1). And vice versa.
        ' now starting to think that we should change so t0 is first t-value entered into the system, regardless
        ' whether it is greater or less than t1. 

        Dim dblNewT1, dblT0, dblT1 As Double
        Dim strT0, strT1 As String

        If Not frmSystems.ValidNumber(txtT0.Text, strT0) Then
            Exit Sub
        End If

        If Not frmSystems.ValidNumber(txtT1.Text, strT1) Then
            Exit Sub
        End If

        dblT0 = CDbl(strT0)
        dblT1 = CDbl(strT1)
        dblNewT1 = 2 * dblT1 - dblT0
        txtT0.Text = txtT1.Text
        txtT1.Text = dblNewT1.ToString

        ' strT0 and strT1 still hold the old times, so this asks whether the finished run filled
        ' the whole t window. If it did, the window moves along with the new times.
        If TWindowFullSIze(strT0, strT1) Then

            CopyTimesFromParametersToWindow()
        End If

        ' Each plot continues only when its initial point lies in its window. PlotTheDot.No is
        ' passed here, while PlotDot passes Yes.
        If InitialPointVisible(PlotTheDot.No, True, False) Then

            RefreshContinueScreen(True, False)
            Application.DoEvents()  ' note: this smoothes things out a great deal when the plots don't exactly match.

        End If

        If InitialPointVisible(PlotTheDot.No, False, True) Then

            RefreshContinueScreen(False, True)

        End If


    End Sub

    ''' <summary>
    ''' Returns True only when t is on an axis of either plot and the two times, taken in ascending
    ''' order, equal the t minimum and maximum boxes as text. The comparison is on strings, so 10
    ''' and 10.0 do not match.
    ''' </summary>
    Private Function TWindowFullSIze(ByVal strTMin As String, ByVal strTMax As String) As Boolean

        Dim strLTMax As String = strTMax
        Dim strLTMin As String = strTMin

        ' The swap lets a backwards run such as 10 to 0 match a window of 0 to 10.
        If CDbl(strLTMax) < CDbl(strLTMin) Then

            Dim strTemp As String = strLTMax
            strLTMax = strLTMin
            strLTMin = strTemp

        End If

        If cboIndependentVariable1.SelectedItem Is "t" Or cboDependentVariable1.SelectedItem Is "t" Or _
           cboIndependentVariable2.SelectedItem Is "t" Or cboDependentVariable2.SelectedItem Is "t" Then
            If strLTMax = txtTMax.Text And strLTMin = txtTMin.Text Then
                Return True
            End If
        End If

        Return False


    End Function

    ''' <summary>
    ''' Both backwards buttons act with plot 1's flags.
    ''' </summary>
    Private Sub btnBackwards_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBackwards.Click, btnBackwards1.Click

        Backwards(True, False)

    End Sub
    ''' <summary>
    ''' Mirrors the run about t0: t0 stays and t1 becomes 2·t0 − t1, so t0 = 0 and t1 = 10 give a
    ''' run from 0 to -10. mblnUpdateTWindow records whether the t window was moved as well.
    ''' </summary>
    Private Sub Backwards(ByVal blnInPlot1 As Boolean, ByVal blnInPlot2 As Boolean)

        Dim strT0, strT1 As String

        If Not frmSystems.ValidNumber(txtT0.Text, strT0) Then
            Exit Sub
        End If

        If Not frmSystems.ValidNumber(txtT1.Text, strT1) Then
            Exit Sub
        End If

        Dim dblNewT1, dblT0, dblT1 As Double
        Dim strTemp1, strTemp0 As String

        ' The old texts are kept before t1 is overwritten, for the window checks below.
        strTemp1 = txtT1.Text : strTemp0 = txtT0.Text
        dblT0 = CDbl(strT0)
        dblT1 = CDbl(strT1)
        dblNewT1 = 2 * dblT0 - dblT1
        txtT1.Text = dblNewT1.ToString
        mblnUpdateTWindow = False

        ' If the old run filled the t window in either orientation and several solutions are not
        ' being plotted, the window moves with the new times.
        If strTemp1 = txtTMax.Text And strTemp0 = txtTMin.Text And Not (mblnPlotMultipleSolutions) Then
            CopyTimesFromParametersToWindowBackwards()
            mblnUpdateTWindow = True
        End If

        If strTemp1 = txtTMin.Text And strTemp0 = txtTMax.Text And Not (mblnPlotMultipleSolutions) Then
            CopyTimesFromParametersToWindowBackwards()
            mblnUpdateTWindow = True
        End If

        UpdateXYMaxAndMin()
        RefreshScreen(True, blnInPlot1, blnInPlot2)
        btnT1toT0.Enabled = False
        btnT1toT0Again.Enabled = False
        mnuContinuePlot.Enabled = False

        ShowContext2SubMenuItems(False, mnuContinuePlot.Text, pboPlot2)


    End Sub


    ''' <summary>
    ''' Reloads the system and redraws both plots through the overload with no parameters.
    ''' </summary>
    Private Sub btnReinitialize_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReinitialize.Click

        Reinitialize()

        ' SetTimeDirection() is called in the above sub.

    End Sub

    ''' <summary>
    ''' This overload also restores the stored form size and redraws only the flagged plots.
    ''' mblnOKNow stays False for the whole reload and becomes True only after SetTimeDirection,
    ''' just before the context menu is shown.
    ''' </summary>
    Private Sub Reinitialize(ByVal blnInPlot1 As Boolean, ByVal blnInPlot2 As Boolean)

        mblnOKNow = False
        InitializeSystems()
        ResetToInitialWindowSizes()
        ReturnInitialState()
        UpdateXYMaxAndMin()
        UpdateParametersAndCBOs()
        RefreshScreen(False, blnInPlot1, blnInPlot2)
        btnT1toT0.Enabled = False
        btnT1toT0Again.Enabled = False
        mnuContinuePlot.Enabled = False

        ShowContext2SubMenuItems(False, mnuContinuePlot.Text, pboPlot2)

        SetTimeDirection()
        mblnOKNow = True
        ShowContextMenu()

    End Sub

    ''' <summary>
    ''' Runs the same sequence as the flagged overload but skips ResetToInitialWindowSizes, and
    ''' redraws plot 1 and then plot 2.
    ''' </summary>
    Private Sub Reinitialize()

        mblnOKNow = False
        InitializeSystems()
        ReturnInitialState()
        UpdateXYMaxAndMin()
        UpdateParametersAndCBOs()
        RefreshScreen(False, True, False)
        RefreshScreen(False, False, True)
        btnT1toT0.Enabled = False
        btnT1toT0Again.Enabled = False
        mnuContinuePlot.Enabled = False

        ShowContext2SubMenuItems(False, mnuContinuePlot.Text, pboPlot2)

        SetTimeDirection()
        mblnOKNow = True
        ShowContextMenu()

    End Sub


    ''' <summary>
    ''' Restores the form's height and width from the stored mintMeClientRectangle values.
    ''' </summary>
    Private Sub ResetToInitialWindowSizes()

        'Shouldn't have to do this, shouldn't have to change the window sizes.


        ' reset the window sizes to original sizes

        Me.Height = mintMeClientRectangleHeight
        Me.Width = mintMeClientRectangleWidth

    End Sub

    ''' <summary>
    ''' Marks the initial point in each plot, with one call per plot.
    ''' </summary>
    Private Sub btnPlotInitial_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPlotInitial.Click

        PlotDot(True, False)
        PlotDot(False, True)

    End Sub

    Private Sub PlotDot(ByVal blnInPlot1 As Boolean, ByVal blnInPlot2 As Boolean)

        ' PlotTheDot.Yes is passed, so any drawing is done inside InitialPointVisible; the
        ' returned value is not used.
        If InitialPointVisible(PlotTheDot.Yes, blnInPlot1, blnInPlot2) Then


        End If

    End Sub

    ''' <summary>
    ''' Shows the point as (x,y) inside the message text.
    ''' </summary>
    Private Sub ShowMessageNotInPlottingWindow(ByVal strX As String, ByVal strY As String)

        ShowMessage("The initial point (" & strX & "," & strY & ") is not in the plotting window.")

    End Sub

    Private Sub txtUMin_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtUMin.TextChanged, txtUMax.TextChanged

    End Sub

    Private Sub txtUMin_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtUMin.MouseLeave

    End Sub

    ''' <summary>
    ''' Clears all five parallel stacks together so their depths stay equal.
    ''' </summary>
    Private Sub EmptyStacks()

        stkXmin.Empty()
        stkXmax.Empty()
        stkYmin.Empty()
        stkYmax.Empty()
        stkPlot.Empty()


    End Sub

    ''' <summary>
    ''' Pushes one entry onto each of the five stacks in a single call, so entries at the same depth
    ''' describe one saved window and its plot.
    ''' </summary>
    Private Sub AddToStack(ByVal Xmin As String, ByVal Xmax As String, ByVal Ymin As String, ByVal Ymax As String, ByVal strPlot As String)

        stkXmin.Push(Xmin)
        stkXmax.Push(Xmax)
        stkYmin.Push(Ymin)
        stkYmax.Push(Ymax)
        stkPlot.Push(strPlot)

    End Sub


End Class

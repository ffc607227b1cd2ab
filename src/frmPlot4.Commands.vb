' Handles the button commands of a window with four plots for a system of up to six ODEs in u to z
' with up to twenty parameters. InitializeSystems first pulls the current system from frmSystems
' through CopySystem into mSystem. It then fills this form's equation, initial-value, parameter
' and axis combo boxes from that copy. Zoom, undo, refresh and accept commands act on the four
' plots one at a time, picking the plot by passing a single True flag among four Booleans. Before
' a zoom, a plot's current window text is pushed onto that plot's own stack so UndoZoom can bring
' it back. ContinuePlot moves the time interval forward by its own length and redraws each plot
' for which InitialPointVisible returns True, while the T-range helpers keep the time-window boxes
' and the t0/t1 boxes in step.
Option Strict Off
Option Explicit On 
Imports SPB
Partial Public Class frmPlot4
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Copies the system from frmSystems.mSystem into this form's mSystem element by element. It
    ''' takes slots 0 to 5 of the equation, variable-flag, initial-value and selected arrays, slots
    ''' 0 to 19 of the two parameter arrays, and then the scalar settings. mSystem's arrays must
    ''' already hold at least that many slots, or the indexing throws.
    ''' </summary>
    Private Sub CopySystem()

        Dim i As Integer

        For i = 0 To 5
            mSystem.equation(i) = frmSystems.mSystem.equation(i)
            mSystem.variables(i) = frmSystems.mSystem.variables(i)
            mSystem.init_variables(i) = frmSystems.mSystem.init_variables(i)
            mSystem.selected(i) = frmSystems.mSystem.selected(i)
        Next i
        For i = 0 To 19
            mSystem.parameters(i) = frmSystems.mSystem.parameters(i)
            mSystem.init_parameters(i) = frmSystems.mSystem.init_parameters(i)
        Next i

        mSystem.t_start = frmSystems.mSystem.t_start
        mSystem.t_end = frmSystems.mSystem.t_end
        mSystem.expression = frmSystems.mSystem.expression
        mSystem.exists = frmSystems.mSystem.exists
        mSystem.comment = frmSystems.mSystem.comment
        mSystem.stepsize = frmSystems.mSystem.stepsize
        mSystem.expressionselected = frmSystems.mSystem.expressionselected

    End Sub
    ''' <summary>
    ''' Appends the same name to all eight axis combo boxes, a dependent and an independent one per
    ''' plot, so every list keeps the same items in the same order and a given index means the same
    ''' quantity in each.
    ''' </summary>
    Private Sub AddItemsToCbos(ByVal strName As String)

        cboDependentVariable1.Items.Add(strName)
        cboIndependentVariable1.Items.Add(strName)
        cboDependentVariable2.Items.Add(strName)
        cboIndependentVariable2.Items.Add(strName)
        cboDependentVariable3.Items.Add(strName)
        cboIndependentVariable3.Items.Add(strName)
        cboDependentVariable4.Items.Add(strName)
        cboIndependentVariable4.Items.Add(strName)

    End Sub
    Private Sub InitializeSystems()

        Dim i As Integer

        ' frmSystems refreshes its own quantities first, so the copy below takes its latest
        ' values.
        frmSystems.UpdateAllQuantities()
        '
        'Copies the qauntities
        CopySystem()

        '
        ' Shows the selected equations
        '
        For i = 0 To 5
            ' Only selected equations are shown: index 0 to 5 maps to u' through z', and the boxes
            ' of unselected equations keep whatever they held.
            If (mSystem.selected(i)) Then
                Select Case i
                    Case 0
                        txtUDot.Text = mSystem.equation(i)
                        chkU.Checked = True
                    Case 1
                        txtVDot.Text = mSystem.equation(i)
                        chkV.Checked = True
                    Case 2
                        txtWDot.Text = mSystem.equation(i)
                        chkW.Checked = True
                    Case 3
                        txtXDot.Text = mSystem.equation(i)
                        chkX.Checked = True
                    Case 4
                        txtYDot.Text = mSystem.equation(i)
                        chkY.Checked = True
                    Case 5
                        txtZDot.Text = mSystem.equation(i)
                        chkZ.Checked = True
                End Select
            End If
        Next i
        '
        ' Clear and Add t To the Combo Box
        '
        cboDependentVariable1.Items.Clear()
        cboIndependentVariable1.Items.Clear()
        cboDependentVariable2.Items.Clear()
        cboIndependentVariable2.Items.Clear()
        cboDependentVariable3.Items.Clear()
        cboIndependentVariable3.Items.Clear()
        cboDependentVariable4.Items.Clear()
        cboIndependentVariable4.Items.Clear()

        ' t goes in first, so index 0 is always t and index 1 is the first variable in use, taken
        ' in u-to-z order; e.g. with only x and y used, the lists read t, x, y.
        AddItemsToCbos("t")

        For i = 0 To 5
            ' Each variable in use gets its initial value shown, its min, max and value boxes
            ' enabled and tabbable, and its letter added to the axis lists.
            If (mSystem.variables(i)) Then
                Select Case i
                    Case 0
                        txtU.Text = mSystem.init_variables(i)
                        txtUMin.Enabled = True
                        txtUMax.Enabled = True
                        txtU.Enabled = True
                        txtUMin.TabStop = True
                        txtUMax.TabStop = True
                        AddItemsToCbos("u")
                    Case 1
                        txtV.Text = mSystem.init_variables(i)
                        txtVMin.Enabled = True
                        txtVMax.Enabled = True
                        txtV.Enabled = True
                        txtVMin.TabStop = True
                        txtVMax.TabStop = True
                        AddItemsToCbos("v")
                    Case 2
                        txtW.Text = mSystem.init_variables(i)
                        txtWMin.Enabled = True
                        txtWMax.Enabled = True
                        txtW.Enabled = True
                        txtWMin.TabStop = True
                        txtWMax.TabStop = True
                        AddItemsToCbos("w")
                    Case 3
                        txtX.Text = mSystem.init_variables(i)
                        txtXMin.Enabled = True
                        txtXMax.Enabled = True
                        txtX.Enabled = True
                        txtXMin.TabStop = True
                        txtXMax.TabStop = True
                        AddItemsToCbos("x")
                    Case 4
                        txtY.Text = mSystem.init_variables(i)
                        txtYmin.Enabled = True
                        txtYMax.Enabled = True
                        txtY.Enabled = True
                        txtYmin.TabStop = True
                        txtYMax.TabStop = True
                        AddItemsToCbos("y")
                    Case 5
                        txtZ.Text = mSystem.init_variables(i)
                        txtZMin.Enabled = True
                        txtZMax.Enabled = True
                        txtZ.Enabled = True
                        txtZMin.TabStop = True
                        txtZMax.TabStop = True
                        AddItemsToCbos("z")
                End Select
            End If
        Next i
        '
        ' Default window values
        '
        cboDependentVariable1.SelectedIndex = Math.Min(2, cboDependentVariable1.Items.Count - 1)
        cboIndependentVariable1.SelectedIndex = 1
        cboDependentVariable2.SelectedIndex = 0
        cboIndependentVariable2.SelectedIndex = 1
        cboDependentVariable3.SelectedIndex = Math.Min(2, cboDependentVariable3.Items.Count - 1)
        cboIndependentVariable3.SelectedIndex = 0
        cboDependentVariable4.SelectedIndex = 1
        cboIndependentVariable4.SelectedIndex = 0

        '
        'Used Parameters
        '
        For i = 0 To 19
            ' Parameter index i fills the box named after the i-th letter, e.g. 2 goes to txtC,
            ' and enables that box for typing and tabbing.
            If (mSystem.parameters(i)) Then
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
        '
        'Stepsize
        '
        txtS.Text = mSystem.stepsize

        ' The stored expression is shown whether or not expressionselected is set.
        txtFt.Text = mSystem.expression

    End Sub

    ''' <summary>
    ''' A single handler serves three refresh buttons. Each RefreshScreen call sets exactly one of
    ''' its last four flags, so the four plots are redrawn one after another, plot 1 first.
    ''' </summary>
    Private Sub btnRefresh_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnRefresh.Click, btnRefresh1.Click, btnRefresh2.Click

        RefreshScreen(False, True, False, False, False)
        RefreshScreen(False, False, True, False, False)
        RefreshScreen(False, False, False, True, False)
        RefreshScreen(False, False, False, False, True)

    End Sub

    ''' <summary>
    ''' Hands control back to frmSystems, restoring its plot buttons and menus and calling its
    ''' OneODEChecked before this form closes.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnClose.Click

        HideControls.ShowButtons(frmSystems.mbtnPlot1, frmSystems.mbtnPlot2)
        HideControls.ShowMenus(frmSystems.mmnu1, frmSystems.mmnu2)
        frmSystems.OneODEChecked()

        frmSystems.mgrpNumericalOperations.Enabled = True 'So that numerical converges can be found upon exit

        Me.Close()

    End Sub

    Private Sub btnShowODEs_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnShowODEs.Click

        ShowODEs()

    End Sub

    ''' <summary>
    ''' Builds one text message from mSystem, after UpdateAllQuantities, with sections separated by
    ''' carriage returns (Chr(13)), and shows it in a message box.
    ''' </summary>
    Private Sub ShowODEs()

        Dim strMsg As String
        Dim i As Integer
        Dim blnOneVariableSelected As Boolean

        UpdateAllQuantities()

        strMsg += "Equations Selected" & Chr(13)

        For i = 0 To 5
            If (mSystem.selected(i)) Then
                ' Chr(i + 117) gives the letters u to z for i from 0 to 5, since 117 is the
                ' character code of 'u'; e.g. i = 3 prints x' = followed by the equation.
                strMsg += Chr(i + 117).ToString & "' = " & mSystem.equation(i) & Chr(13)
            End If
        Next i

        strMsg += Chr(13) & "Variables Used and Initial Values" & Chr(13)

        For i = 0 To 5
            If (mSystem.variables(i)) Then
                strMsg += Chr(i + 117).ToString & " = " & mSystem.init_variables(i) & Chr(13)
            End If
        Next i

        ' blnOneVariableSelected records whether any parameter flag was set, so the section prints
        ' None when none was.
        blnOneVariableSelected = False
        strMsg += Chr(13) & "Parameters Used" & Chr(13)

        For i = 0 To 19
            If (mSystem.parameters(i)) Then
                ' Chr(i + 97) runs from 'a' for i = 0 to 't' for i = 19.
                strMsg += Chr(i + 97).ToString & " = " & mSystem.init_parameters(i) & Chr(13)
                blnOneVariableSelected = True
            End If
        Next i
        If Not (blnOneVariableSelected) Then
            strMsg += "None" & Chr(13)
        End If

        strMsg += Chr(13) & "Initial and Final Times" & Chr(13)
        strMsg += "t = " & mSystem.t_start & ", " & mSystem.t_end & Chr(13)

        strMsg += Chr(13) & "Step size" & Chr(13)
        strMsg += mSystem.stepsize & Chr(13)


        ' The expression section appears only when expressionselected is set.
        If mSystem.expressionselected Then
            strMsg += Chr(13) & "Expression" & Chr(13)
            strMsg += mSystem.expression & Chr(13)
        End If

        MsgBox(strMsg)
       
    End Sub

    ''' <summary>
    ''' This method has no Handles clause, and the sender's Name picks the direction: a control
    ''' named btnZoomIn zooms in, and any other sender zooms out. The chosen direction is then
    ''' applied to each of the four plots in turn.
    ''' </summary>
    Private Sub btnZoomIn_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)

        If (CType(eventSender, Control).Name Is "btnZoomIn") Then
            ZoomInOrOut(ZoomHow.Inwards, True, False, False, False)
            ZoomInOrOut(ZoomHow.Inwards, False, True, False, False)
            ZoomInOrOut(ZoomHow.Inwards, False, False, True, False)
            ZoomInOrOut(ZoomHow.Inwards, False, False, False, True)
        Else
            ZoomInOrOut(ZoomHow.Outwards, True, False, False, False)
            ZoomInOrOut(ZoomHow.Outwards, False, True, False, False)
            ZoomInOrOut(ZoomHow.Outwards, False, False, True, False)
            ZoomInOrOut(ZoomHow.Outwards, False, False, False, True)
        End If

    End Sub
    ''' <summary>
    ''' Rescales one plot's window about its centre. The first True flag picks the plot's four limit
    ''' boxes, and the limits are validated. The zoom factors come from cboZoom, the current limits
    ''' are pushed onto that plot's stack, the new limits are written back as text, and the plot is
    ''' cleared and redrawn.
    ''' </summary>
    Private Sub ZoomInOrOut(ByVal How As ZoomHow, ByVal blnInPlot1 As Boolean, ByVal blnInPlot2 As Boolean, _
    ByVal blnInPlot3 As Boolean, ByVal blnInPlot4 As Boolean)

        '
        ' A zoom of one implies no zoom
        ' A zoom of two implies a zoom in or out of a factor of two
        '
        Dim car As Double       'Center of the screen
        Dim car1 As Double      'Center of the screen
        Dim dar As Double      'Radius of the screen
        Dim dar1 As Double      'Radius of the screen
        Dim iZoom_in_x As Double      'Amount to zoom in x direction
        Dim iZoom_in_y As Double    'Amount to zoom in y direction
        Dim intdecimalplaces As Integer 'Number of decimal places
        Dim intdecimalplaces1 As Integer 'Number of decimal places
        Dim intdecimalplaces2 As Integer 'Number of decimal places
        Dim strxmax As String 'x max
        Dim strxmin As String 'x min
        Dim strymax As String 'y max
        Dim strymin As String 'y min
        Dim Ltxt_XMin As TextBox
        Dim Ltxt_XMax As TextBox
        Dim Ltxt_YMin As TextBox
        Dim Ltxt_YMax As TextBox

        ' These bound the window span: zooming in stops once an x or y span is under 0.00001, and
        ' zooming out stops once one is over 1000000.
        Const MaxSingle As Double = 1000000
        Const MinSingle As Double = 0.00001

        ' These placeholder boxes are replaced below by the chosen plot's own form boxes, so later
        ' writes through Ltxt_* change the form's text boxes directly.
        Ltxt_XMin = New TextBox()
        Ltxt_XMax = New TextBox()
        Ltxt_YMin = New TextBox()
        Ltxt_YMax = New TextBox()

        ' Select Case True runs the branch of the first flag that is True.
        Select Case True
            Case blnInPlot1
                Ltxt_XMin = mtxt_XMin1
                Ltxt_XMax = mtxt_XMax1
                Ltxt_YMin = mtxt_YMin1
                Ltxt_YMax = mtxt_YMax1
            Case blnInPlot2
                Ltxt_XMin = mtxt_XMin2
                Ltxt_XMax = mtxt_XMax2
                Ltxt_YMin = mtxt_YMin2
                Ltxt_YMax = mtxt_YMax2
            Case blnInPlot3
                Ltxt_XMin = mtxt_XMin3
                Ltxt_XMax = mtxt_XMax3
                Ltxt_YMin = mtxt_YMin3
                Ltxt_YMax = mtxt_YMax3
            Case blnInPlot4
                Ltxt_XMin = mtxt_XMin4
                Ltxt_XMax = mtxt_XMax4
                Ltxt_YMin = mtxt_YMin4
                Ltxt_YMax = mtxt_YMax4
            Case Else
                MsgBox("Problem in Zoom")
        End Select
        '
        ' Error traps if x and y coordinates are not OK
        '
        If Not (frmSystems.ValidNumber(Ltxt_XMin.Text, strxmin)) Then
            ShowMessage("Invalid entry")
            Exit Sub
        End If
        If Not (frmSystems.ValidNumber(Ltxt_XMax.Text, strxmax)) Then
            ShowMessage("Invalid entry")
            Exit Sub
        End If
        If Not (frmSystems.ValidNumber(Ltxt_YMin.Text, strymax)) Then
            ShowMessage("Invalid entry")
            Exit Sub
        End If
        If Not (frmSystems.ValidNumber(Ltxt_YMax.Text, strymin)) Then
            ShowMessage("Invalid entry")
            Exit Sub
        End If

        ' All four limits are written with 8 decimal places before trailing zeros are stripped.
        intdecimalplaces = 8
        intdecimalplaces1 = intdecimalplaces
        intdecimalplaces2 = intdecimalplaces
        '
        ' Change the axes depending on the zoom, but do not go beyond
        ' the limits
        '
        If How = ZoomHow.Inwards Then
            ' cboZoom index 0 scales both axes, 1 only x and 2 only y. A factor of 0.5 halves the
            ' span, and 1 leaves that axis alone.
            Select Case cboZoom.SelectedIndex
                Case 0
                    iZoom_in_x = 0.5
                    iZoom_in_y = 0.5
                Case 1
                    iZoom_in_x = 0.5
                    iZoom_in_y = 1
                Case 2
                    iZoom_in_x = 1
                    iZoom_in_y = 0.5
            End Select
            ' Spans are measured from the validated strings. If either span is already below
            ' MinSingle, the window is left unchanged and nothing is pushed.
            If Math.Abs(CDbl(strxmax) - CDbl(strxmin)) < MinSingle Or Math.Abs(strymin - strymax) < MinSingle Then
                ShowMessage("Cannot zoom in any more.")
                Exit Sub
            End If
        End If
        If How = ZoomHow.Outwards Then
            ' Same choice of axes as zooming in, with a factor of 2 doubling the span.
            Select Case cboZoom.SelectedIndex
                Case 0
                    iZoom_in_x = 2
                    iZoom_in_y = 2
                Case 1
                    iZoom_in_x = 2
                    iZoom_in_y = 1
                Case 2
                    iZoom_in_x = 1
                    iZoom_in_y = 2
            End Select
            If Math.Abs(CDbl(strxmax) - CDbl(strxmin)) > MaxSingle Or Math.Abs(strymin - strymax) > MaxSingle Then
                ShowMessage("Cannot zoom out any more.")
                Exit Sub
            End If
        End If

        '
        ' Push to Stack
        '
        Select Case True
            ' The unchanged limit texts go onto the chosen plot's own stack before they are
            ' overwritten; this is what UndoZoom later reads back.
            Case blnInPlot1
                AddToStack1(Ltxt_XMin.Text, Ltxt_XMax.Text, Ltxt_YMin.Text, Ltxt_YMax.Text)
            Case blnInPlot2
                AddToStack2(Ltxt_XMin.Text, Ltxt_XMax.Text, Ltxt_YMin.Text, Ltxt_YMax.Text)
            Case blnInPlot3
                AddToStack3(Ltxt_XMin.Text, Ltxt_XMax.Text, Ltxt_YMin.Text, Ltxt_YMax.Text)
            Case blnInPlot4
                AddToStack4(Ltxt_XMin.Text, Ltxt_XMax.Text, Ltxt_YMin.Text, Ltxt_YMax.Text)
            Case Else
                MsgBox("Problem in Zoom")
        End Select
        '
        'Changes textboxes that set the values which define the screen size
        '
        car = (CDbl(strxmax) + CDbl(strxmin)) * 0.5
        ' Centre and half-span are computed per axis, and each new limit is the centre minus or
        ' plus the half-span times the factor. E.g. x from 0 to 10 zoomed in by 0.5 gives centre
        ' 5, half-span 5 and new limits 2.5 and 7.5; zoomed out by 2, it gives -5 and 15.
        car1 = (CDbl(strymin) + CDbl(strymax)) * 0.5
        dar = (CDbl(strxmax) - CDbl(strxmin)) * 0.5
        dar1 = (CDbl(strymin) - CDbl(strymax)) * 0.5

        ' FormatNumber's last argument turns off digit grouping, so large values get no thousands
        ' separators in the boxes.
        Ltxt_XMin.Text = FormatNumber((car - dar * iZoom_in_x).ToString, intdecimalplaces, , , TriState.False)
        Ltxt_XMax.Text = FormatNumber((car + dar * iZoom_in_x).ToString, intdecimalplaces, , , TriState.False)
        Ltxt_YMin.Text = FormatNumber((car1 - dar1 * iZoom_in_y).ToString, intdecimalplaces1, , , TriState.False)
        Ltxt_YMax.Text = FormatNumber((car1 + dar1 * iZoom_in_y).ToString, intdecimalplaces1, , , TriState.False)

        Ltxt_XMin.Text = StripTrailingZeros(Ltxt_XMin.Text)
        Ltxt_XMax.Text = StripTrailingZeros(Ltxt_XMax.Text)
        Ltxt_YMin.Text = StripTrailingZeros(Ltxt_YMin.Text)
        Ltxt_YMax.Text = StripTrailingZeros(Ltxt_YMax.Text)

        If mblnTimeUsed1 Then

        End If

        ' UpdateXYMaxAndMin runs after the boxes are rewritten and before drawing, so anything it
        ' reads from them is already the new window.
        UpdateXYMaxAndMin()

        '
        'Plot
        '
        ClearGraphics(blnInPlot1, blnInPlot2, blnInPlot3, blnInPlot4)
        Plot(PlotType.Clear, blnInPlot1, blnInPlot2, blnInPlot3, blnInPlot4)
        '
        ' Get any other plotted curves not stored in the arrays
        '
        ClearOtherGraphics(blnInPlot1, blnInPlot2, blnInPlot3, blnInPlot4)

        ' Continuing from t1 is switched off after a zoom: both continue buttons, the menu item,
        ' and the same item in the context menus of plots 2 to 4.
        btnT1toT0.Enabled = False
        btnT1toT0Again.Enabled = False
        mnuContinuePlot.Enabled = False
        ShowContext2SubMenuItems(False, mnuContinuePlot.Text, Me.pboPlot2)
        ShowContext2SubMenuItems(False, mnuContinuePlot.Text, Me.pboPlot3)
        ShowContext2SubMenuItems(False, mnuContinuePlot.Text, Me.pboPlot4)

    End Sub
    ''' <summary>
    ''' Undoes the last zoom on every plot with one UndoZoom call per plot, each reading from its
    ''' own stack.
    ''' </summary>
    Private Sub btnUndo_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)

        UndoZoom(True, False, False, False)
        UndoZoom(False, True, False, False)
        UndoZoom(False, False, True, False)
        UndoZoom(False, False, False, True)


    End Sub

    ''' <summary>
    ''' This takes the last saved window for the one flagged plot from its stack and applies it.
    ''' That plot is redrawn, and the others that share a variable with it are cleared, as after a
    ''' zoom.
    ''' </summary>
    Private Sub UndoZoom(ByVal blnInPlot1 As Boolean, ByVal blnInPlot2 As Boolean, _
    ByVal blnInPlot3 As Boolean, ByVal blnInPlot4 As Boolean)

        '
        ' Apply settings from the stack(s)
        '
        Select Case True
            ' Only the first True flag counts, as in ZoomInOrOut, so each call restores exactly
            ' one plot.
            Case blnInPlot1
                GetFromStack1()
            Case blnInPlot2
                GetFromStack2()
            Case blnInPlot3
                GetFromStack3()
            Case blnInPlot4
                GetFromStack4()
            Case Else
                MsgBox("Problem in Undo Zoom")
        End Select

        ' Called after the stack is applied and before redrawing, the same order ZoomInOrOut uses.
        UpdateXYMaxAndMin()

        If mblnTimeUsed1 Then

        End If

        '
        'Plot
        '

        ClearGraphics(blnInPlot1, blnInPlot2, blnInPlot3, blnInPlot4)

        Plot(PlotType.Clear, blnInPlot1, blnInPlot2, blnInPlot3, blnInPlot4)
        ClearOtherGraphics(blnInPlot1, blnInPlot2, blnInPlot3, blnInPlot4)

    End Sub

    ''' <summary>
    ''' Reads the window limits and parameters from the boxes, redraws all four plots one at a time,
    ''' then switches off continuing from t1.
    ''' </summary>
    Private Sub btnAcceptWindow_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnAcceptWindow.Click

        UpdateXYMaxAndMin()
        UpdateParameters()

        RefreshScreen(False, True, False, False, False)
        RefreshScreen(False, False, True, False, False)
        RefreshScreen(False, False, False, True, False)
        RefreshScreen(False, False, False, False, True)

        btnT1toT0.Enabled = False
        btnT1toT0Again.Enabled = False
        mnuContinuePlot.Enabled = False
        ShowContext2SubMenuItems(False, mnuContinuePlot.Text, Me.pboPlot2)
        ShowContext2SubMenuItems(False, mnuContinuePlot.Text, Me.pboPlot3)
        ShowContext2SubMenuItems(False, mnuContinuePlot.Text, Me.pboPlot4)

    End Sub

    ''' <summary>
    ''' Reads the same values as accepting the window, but redraws nothing; it still switches off
    ''' the continue controls.
    ''' </summary>
    Private Sub btnAcceptParameters_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnAcceptParameters.Click

        UpdateXYMaxAndMin()
        UpdateParameters()

        btnT1toT0.Enabled = False
        btnT1toT0Again.Enabled = False
        mnuContinuePlot.Enabled = False
        ShowContext2SubMenuItems(False, mnuContinuePlot.Text, Me.pboPlot2)
        ShowContext2SubMenuItems(False, mnuContinuePlot.Text, Me.pboPlot3)
        ShowContext2SubMenuItems(False, mnuContinuePlot.Text, Me.pboPlot4)

    End Sub

    ''' <summary>
    ''' Keeps the t-axis range in the window boxes in step with the integration interval t0 to t1.
    ''' All four boxes must hold valid numbers, or nothing happens.
    ''' </summary>
    Private Sub ChangeTMaxIfT1Changed()

        '
        ' Causes the Max value of t to be consisten 
        ' with the current value of t1, if t1 has changed
        '
        Dim strTMax As String
        Dim strTMin As String
        Dim strT0 As String
        Dim strT1 As String
        '
        'Ignore if objects values are not numbers
        '
        If Not (frmSystems.ValidNumber(txtTMax.Text, strTMax)) Then Exit Sub
        If Not (frmSystems.ValidNumber(txtT1.Text, strT1)) Then Exit Sub
        If Not (frmSystems.ValidNumber(txtTMin.Text, strTMin)) Then Exit Sub
        If Not (frmSystems.ValidNumber(txtT0.Text, strT0)) Then Exit Sub

        ' For a forward run, the t range becomes t0 to t1; e.g. t0 = 0 and t1 = 5 give TMin 0 and
        ' TMax 5. Each plot that has t on either axis is then redrawn.
        If (CDbl(strT1) > CDbl(strT0)) Then
            txtTMax.Text = txtT1.Text
            txtTMin.Text = txtT0.Text
            If cboIndependentVariable1.SelectedItem Is "t" Or cboDependentVariable1.SelectedItem Is "t" Then
                RefreshScreen(False, True, False, False, False)
            End If
            If cboIndependentVariable2.SelectedItem Is "t" Or cboDependentVariable2.SelectedItem Is "t" Then
                RefreshScreen(False, False, True, False, False)
            End If
            If cboIndependentVariable3.SelectedItem Is "t" Or cboDependentVariable3.SelectedItem Is "t" Then
                RefreshScreen(False, False, False, True, False)
            End If
            If cboIndependentVariable4.SelectedItem Is "t" Or cboDependentVariable4.SelectedItem Is "t" Then
                RefreshScreen(False, False, False, False, True)
            End If
        End If

        ' For a backward run (t1 below t0), the range flips to t1 to t0, but only when TMin does
        ' not already equal t1; e.g. t0 = 0 and t1 = -5 give TMin -5 and TMax 0. Equal t0 and t1
        ' change nothing.
        If (CDbl(strT1) < CDbl(strT0)) Then
            If (CDbl(strT1) <> CDbl(strTMin)) Then
                txtTMin.Text = txtT1.Text
                txtTMax.Text = txtT0.Text
                If cboIndependentVariable1.SelectedItem Is "t" Or cboDependentVariable1.SelectedItem Is "t" Then
                    RefreshScreen(False, True, False, False, False)
                End If
                If cboIndependentVariable2.SelectedItem Is "t" Or cboDependentVariable2.SelectedItem Is "t" Then
                    RefreshScreen(False, False, True, False, False)
                End If
                If cboIndependentVariable3.SelectedItem Is "t" Or cboDependentVariable3.SelectedItem Is "t" Then
                    RefreshScreen(False, False, False, True, False)
                End If
                If cboIndependentVariable4.SelectedItem Is "t" Or cboDependentVariable4.SelectedItem Is "t" Then
                    RefreshScreen(False, False, False, False, True)
                    Exit Sub
                End If
            End If
        End If

    End Sub
    ''' <summary>
    ''' Works in the opposite direction to ChangeTMaxIfT1Changed: once all four boxes are valid
    ''' numbers, it copies TMax into t1 and TMin into t0. It then redraws the flagged plots if any
    ''' plot has t on an axis.
    ''' </summary>
    Private Sub ChangeT1IfTMaxChanged(ByVal blnInPlot1 As Boolean, ByVal blnInPlot2 As Boolean, ByVal blnInPlot3 As Boolean, ByVal blnInPlot4 As Boolean)

        '
        ' Causes the value of t1 to be consisten 
        ' with the current Max value of t
        '
        Dim strTMax As String
        Dim strTMin As String
        Dim strT0 As String
        Dim strT1 As String
        '
        'Ignore if objects values are not numbers
        '
        If Not (frmSystems.ValidNumber(txtTMax.Text, strTMax)) Then Exit Sub
        If Not (frmSystems.ValidNumber(txtT1.Text, strT1)) Then Exit Sub
        If Not (frmSystems.ValidNumber(txtTMin.Text, strTMin)) Then Exit Sub
        If Not (frmSystems.ValidNumber(txtT0.Text, strT0)) Then Exit Sub

        txtT1.Text = txtTMax.Text
        txtT0.Text = txtTMin.Text

        If cboIndependentVariable1.SelectedItem Is "t" Or cboDependentVariable1.SelectedItem Is "t" Or _
        cboIndependentVariable2.SelectedItem Is "t" Or cboDependentVariable2.SelectedItem Is "t" Or _
        cboIndependentVariable3.SelectedItem Is "t" Or cboDependentVariable3.SelectedItem Is "t" Or _
        cboIndependentVariable4.SelectedItem Is "t" Or cboDependentVariable4.SelectedItem Is "t" Then
            RefreshScreen(False, blnInPlot1, blnInPlot2, blnInPlot3, blnInPlot4)
        End If

    End Sub

    ''' <summary>
    ''' Both continue buttons run the same step.
    ''' </summary>
    Private Sub btnT1toT0_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnT1toT0.Click, btnT1toT0Again.Click

        ContinuePlot()

    End Sub

    ''' <summary>
    ''' Advances the integration by one more interval of the same length and extends the plots from
    ''' there.
    ''' </summary>
    Private Sub ContinuePlot()

        Dim result As Boolean
        Dim strt0 As String
        Dim strt1 As String
        Dim tstart As Double
        Dim tend As Double


        ' UpdateFinalValues runs before the times are read from the boxes.
        UpdateFinalValues()

        If Not (frmSystems.ValidNumber(txtT0.Text, strt0)) Then Exit Sub
        If Not (frmSystems.ValidNumber(txtT1.Text, strt1)) Then Exit Sub

        tstart = CDbl(strt1)
        ' tend = t1 + (t1 - t0); e.g. t0 = 0 and t1 = 10 give a new t0 of 10 and t1 of 20, and a
        ' backward run with t0 = 0 and t1 = -10 continues to -20.
        tend = tstart + tstart - CDbl(strt0)

        'Reset end points of a plot so that we again plot t2-t1
        txtT0.Text = txtT1.Text
        txtT1.Text = tend.ToString

        ' TWindowFullSIze gets the old t0 and t1; when it returns True, the window times are
        ' copied from the parameter boxes.
        If TWindowFullSIze(strt0, strt1) Then

            CopyTimesFromParametersToWindow()

        End If
        ' The cancel flag is cleared before the plots are continued and again afterwards, so a
        ' cancel applies only to this continuation.
        mblnCancelCalculating = False
        ShowGroupBoxes(False)
        ShowProgressBar(3)
        Application.DoEvents()

        ' Plots are continued in the order 1, 3, 4, 2. Each is extended only if
        ' InitialPointVisible returns True and no cancel has been raised, and DoEvents lets the
        ' form repaint and handle input between plots.
        result = InitialPointVisible(frmPlot4.PlotTheDot.No, True, False, False, False)
        If (result = True And mblnCancelCalculating = False) Then
            RefreshContinueScreen(True, False, False, False)
            SmoothProgressBar1.Value = 1
            Application.DoEvents()
        End If
        
        result = InitialPointVisible(frmPlot4.PlotTheDot.No, False, False, True, False)
        If (result = True And mblnCancelCalculating = False) Then
            RefreshContinueScreen(False, False, True, False)
            SmoothProgressBar1.Value = 2
            Application.DoEvents()
        End If
       
        result = InitialPointVisible(frmPlot4.PlotTheDot.No, False, False, False, True)
        If (result = True And mblnCancelCalculating = False) Then
            RefreshContinueScreen(False, False, False, True)
            SmoothProgressBar1.Value = 3
            Application.DoEvents()
        End If

        result = InitialPointVisible(frmPlot4.PlotTheDot.No, False, True, False, False)
        If (result = True And mblnCancelCalculating = False) Then
            RefreshContinueScreen(False, True, False, False)
            SmoothProgressBar1.Value = 4
            Application.DoEvents()
        End If
       
        mblnCancelCalculating = False
        HideProgressBar()
        ShowGroupBoxes(True)

    End Sub

End Class

' Drives the numerical-solution window for a system of up to six differential equations. On load
' it resets its calculation flags and shared arrays and sets default display choices. The Apply
' button validates the system held by frmSystems, then builds a table window, a result column or a
' comparison column for the chosen method. The shared routines do_euler_table and do_heun_table
' step the selected equations from the start time to the end time, filling mtable_global_times,
' mtable_global_values and mtable_global_expression_value, with mtable_global_number_of_steps
' giving the last filled row. Each loads equation text first, then parameter values, then initial
' variable values, and in both of them equation i advances the variable at index i (u to z).
Partial Public Class frmNumerics
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

#End Region




    ''' <summary>
    ''' Resets the form's calculation state and default display choices before the user works with
    ''' it.
    ''' </summary>
    Private Sub frmNumerics_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim intTemp As Integer

        ' Stays True for all of the setup below and is cleared only after every initial combo box
        ' selection and text has been assigned.
        mblnLoadingForm = True

        ' Marks the results, the comparison and the tables as not yet calculated.
        mblnNoResultsCalculated = True
        mblnNoComparisonCalculated = True
        mblnNoTablesCalculated = True

        ' Shrinks each shared array to a single element, discarding any data it holds; the
        ' mcompare and mresult value arrays keep rows 0 to 6, one per equation slot.
        ReDim mtable_global_times(0)
        ReDim mcompare_global_end_values(6, 0)
        ReDim mresult_global_end_values(6, 0)
        ReDim mcompare_global_comparison_times(0)
        ReDim mresult_global_comparison_times(0)
        ReDim mtable_global_expression_value(0)

        ' No method table window is recorded as existing when the form starts.
        mblnfrmRK4Exists = False
        mblnfrmHeunExists = False
        mblnfrmNewtonExists = False

        ' Stores this instance in mfrm, and the following lines store its text box and combo boxes
        ' in m-prefixed fields, so that code outside this event can reach them.
        mfrm = Me

        ' When frmSystems hides help, the Help button is disabled and the help provider is pointed
        ' at systems.chm in frmSystems' help directory.
        If frmSystems.mblnHideHelp Then
            Me.btnHelp.Enabled = False
            HelpProvider1.HelpNamespace = frmSystems.mHelpDirectory & "systems.chm"
        End If

        mtxtS = txtS

        ' intialise the mouse cursor
        mCursor = Me.Cursor

        ' the decimal places are held in a combobox initially set to 6dp
        mcboDecimals = cboDecimals

        ' combo box control for results in each table
        mcboFrequency = cboFrequency

        ' combo box control for font sizes
        mcboFontSize = cboFontSize

        ' text style of font
        mcboBold = cboBold

        ' runge kutta 4 is the default comparison method
        cboCompare.SelectedItem = "4"

        ' the decimal places are held in a combobox initially set to 6dp
        cboDecimals.SelectedItem = "6"

        ' combobox frequencey set to 1
        cboFrequency.SelectedItem = "1"

        'combo box font size set to default
        cboFontSize.SelectedItem = "9"

        'the textbox equals to form3 textbox containing the title for results and comparision collumn view
        txtS.Text = frmSystems.mtxtS.Text

        ' set the tabular font width
        lvwResult.Font = New Font("Courier New", 9, FontStyle.Regular, GraphicsUnit.Point, 0)

        ' Cleared last, after every default selection above has been made.
        mblnLoadingForm = False

    End Sub

    ''' <summary>
    ''' Copies each declared parameter's initial value into the evaluator of every selected
    ''' equation, and into the expression evaluator when an expression is selected. The first
    ''' parameter whose text fails ValidNumber ends the whole routine at once, so later parameters
    ''' and equations keep whatever values they had, and nothing is reported here.
    ''' </summary>
    Public Shared Sub SetSomeParameterValues()

        Dim intTemp, intIndex As Integer, strName, strValue As String

        For intTemp = 0 To 5
            If frmSystems.mSystem.selected(intTemp) Then
                For intIndex = 0 To 19

                    ' For example index 2 gives the name "c".
                    strName = ConvertIndexToParameterName(intIndex)

                    If frmSystems.mSystem.parameters(intIndex) Then
                        ' ValidNumber passes back through strValue the text that CDbl then
                        ' converts; strValue is used only when the check succeeds.
                        If frmSystems.ValidNumber(frmSystems.mSystem.init_parameters(intIndex), strValue) Then
                            frmSystems.mEquation(intTemp).SetVariable(strName, CDbl(strValue))
                            ' The expression is given the same parameter value again for each
                            ' selected equation in the outer loop.
                            If frmSystems.mSystem.expressionselected Then
                                frmSystems.mExpression.SetVariable(strName, CDbl(strValue))
                            End If
                        Else
                            Exit Sub
                        End If
                    End If

                Next
            End If
        Next
    End Sub
    ''' <summary>
    ''' Loads the text of each selected equation, and of the expression if one is selected, into its
    ''' evaluator; both table routines call this before setting any parameter or variable value.
    ''' </summary>
    Public Shared Sub SetSomeEquations()
        Dim intTemp As Integer
        For intTemp = 0 To 5
            If frmSystems.mSystem.selected(intTemp) Then
                frmSystems.mEquation(intTemp).SetEquation(frmSystems.mSystem.equation(intTemp))
            End If
        Next
        If frmSystems.mSystem.expressionselected Then
            frmSystems.mExpression.SetEquation(frmSystems.mSystem.expression)
        End If
    End Sub

    ''' <summary>
    ''' Offsets from the character code of 'a', so 0 gives "a" and 19 gives "t"; no range check is
    ''' made.
    ''' </summary>
    Public Shared Function ConvertIndexToParameterName(ByVal intIndex As Integer) As String
        Return Chr(intIndex + Asc("a")).ToString
    End Function
    ''' <summary>
    ''' Same mapping starting from 'u': 0 gives "u" and 5 gives "z", the six state variable names.
    ''' </summary>
    Public Shared Function ConvertIndexToVariableName(ByVal intIndex As Integer) As String
        Return Chr(intIndex + Asc("u")).ToString
    End Function

    ''' <summary>
    ''' Close also runs OnClosing, which sets the same flag again and closes the method tables.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        frmSystems.mblnShowNumericButton = True
        Me.Close()
    End Sub

    ''' <summary>
    ''' Runs on every close route, the Cancel button and the window's own close box alike, so the
    ''' flag in frmSystems is restored and open method tables are closed together with this form.
    ''' </summary>
    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
        frmSystems.mblnShowNumericButton = True
        Me.CloseAllTables()
    End Sub

    ''' <summary>
    ''' Validates the system in frmSystems, then produces the output chosen by the output radio
    ''' buttons for the method chosen by the method radio buttons. The three output If blocks run in
    ''' the order table, result, comparison, and an Exit Sub in the table block skips the other two.
    ''' </summary>
    Private Sub btnApply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnApply.Click

        Dim intNoOfSteps As Integer

        ' make sure all constants used for the equations have been entered by the user
        If Not frmSystems.CheckAllConstants() Then
            Exit Sub
        Else
            ' Quantities are updated only after all constants are present, and the equations are
            ' checked only after that; either check failing ends Apply with nothing produced.
            frmSystems.UpdateAllQuantities()
            If Not EquationsConsistent() Then
                Exit Sub
            End If
        End If

        ' inform user of obstacles encountered during evaluation
        mtxtS.Text = frmSystems.mtxtS.Text

        If rbtTableOfValues.Checked Then
            ' Select Case True runs the first Case whose radio button is checked.
            Select Case True

                Case rbtEuler.Checked

                    ' Three paths per method: a window that exists and is not disposed is restored
                    ' and refilled in place, a disposed one is replaced by a new window, and a
                    ' missing one is created; the last two paths share identical code.
                    If Not IsNothing(Me.F1) Then
                        If Not Me.F1.IsDisposed Then
                            ' Restores a minimised or maximised table window before it is resized.
                            Me.F1.WindowState = FormWindowState.Normal

                            ' A failure here ends Apply, so the window is neither refilled nor
                            ' brought forward and the result and comparison blocks are skipped.
                            If Not GetMaximumNumberOfSteps(intNoOfSteps) Then
                                Exit Sub
                            End If
                            ' Tables of more than 11 steps get the full working-area height;
                            ' smaller ones use mintTableWindowHeight.
                            If intNoOfSteps > 11 Then
                                Me.F1.Height = Screen.PrimaryScreen.WorkingArea.Height
                            Else : Me.F1.Height = mintTableWindowHeight
                            End If

                            ' call table function (also re-applies values)
                            FillEulerBox(Me.F1)

                            Me.F1.BringToFront()
                            btnCloseTables.Enabled = True
                        Else
                            ' The Euler table window is an instance of frmNewton, given its Euler
                            ' caption here.
                            Me.F1 = New frmNewton()
                            Me.F1.Text = "Euler's Method"
                            Me.F1.Icon = Me.Icon
                            ' Placed at the very top of the screen.
                            Me.F1.Top = 1

                            ' Puts the table just right of the frmSystems window if its right edge
                            ' would stay inside the working area, otherwise aligns the two right
                            ' edges. For example with frmSystems at Left 100 and Width 500, a
                            ' table 400 wide and a working area 1000 wide, 100 + 500 + 400 is not
                            ' below 1000, so Left becomes 600 - 400 = 200.
                            If frmSystems.mfrm.Left + frmSystems.mfrm.Width + Me.F1.Width < Screen.PrimaryScreen.WorkingArea.Width Then
                                Me.F1.Left = frmSystems.mfrm.Left + frmSystems.mfrm.Width
                            Else : Me.F1.Left = frmSystems.mfrm.Left + frmSystems.mfrm.Width - Me.F1.Width
                            End If

                            ' The window is created and placed before the step count is checked,
                            ' so a failure here leaves it unshown.
                            If Not GetMaximumNumberOfSteps(intNoOfSteps) Then
                                Exit Sub
                            End If
                            If intNoOfSteps > 11 Then
                                Me.F1.Height = Screen.PrimaryScreen.WorkingArea.Height
                            Else : Me.F1.Height = mintTableWindowHeight
                            End If

                            ' call table function (also re-applies values)
                            FillEulerBox(Me.F1)

                            ' A new window is shown, whereas a reused one is only brought to the
                            ' front.
                            Me.F1.Show()
                            btnCloseTables.Enabled = True
                        End If
                    Else
                        ' No Euler window has been made yet; the setup is the same as in the
                        ' disposed case above.
                        Me.F1 = New frmNewton()
                        Me.F1.Text = "Euler's Method"
                        Me.F1.Icon = Me.Icon
                        Me.F1.Top = 1

                        If frmSystems.mfrm.Left + frmSystems.mfrm.Width + Me.F1.Width < Screen.PrimaryScreen.WorkingArea.Width Then
                            Me.F1.Left = frmSystems.mfrm.Left + frmSystems.mfrm.Width
                        Else : Me.F1.Left = frmSystems.mfrm.Left + frmSystems.mfrm.Width - Me.F1.Width
                        End If

                        If Not GetMaximumNumberOfSteps(intNoOfSteps) Then
                            Exit Sub
                        End If
                        If intNoOfSteps > 11 Then
                            Me.F1.Height = Screen.PrimaryScreen.WorkingArea.Height
                        Else : Me.F1.Height = mintTableWindowHeight
                        End If

                        ' call table function (also re-applies values)
                        FillEulerBox(Me.F1)

                        Me.F1.Show()
                        btnCloseTables.Enabled = True
                    End If

                ' Heun's table follows the same three paths as Euler's, using F2, frmHeun and
                ' FillHeunBox.
                Case rbtHeun.Checked

                    If Not IsNothing(Me.F2) Then
                        If Not Me.F2.IsDisposed Then
                            Me.F2.WindowState = FormWindowState.Normal

                            If Not GetMaximumNumberOfSteps(intNoOfSteps) Then
                                Exit Sub
                            End If
                            If intNoOfSteps > 11 Then
                                Me.F2.Height = Screen.PrimaryScreen.WorkingArea.Height
                            Else : Me.F2.Height = mintTableWindowHeight
                            End If

                            ' call table function (also re-applies values)
                            FillHeunBox(Me.F2)

                            Me.F2.BringToFront()
                            btnCloseTables.Enabled = True
                        Else
                            Me.F2 = New frmHeun()
                            Me.F2.Text = "Heun's Method"
                            Me.F2.Icon = Me.Icon
                            Me.F2.Top = 1

                            If frmSystems.mfrm.Left + frmSystems.mfrm.Width + Me.F2.Width < Screen.PrimaryScreen.WorkingArea.Width Then
                                Me.F2.Left = frmSystems.mfrm.Left + frmSystems.mfrm.Width
                            Else : Me.F2.Left = frmSystems.mfrm.Left + frmSystems.mfrm.Width - Me.F2.Width
                            End If

                            If Not GetMaximumNumberOfSteps(intNoOfSteps) Then
                                Exit Sub
                            End If
                            If intNoOfSteps > 11 Then
                                Me.F2.Height = Screen.PrimaryScreen.WorkingArea.Height
                            Else : Me.F2.Height = mintTableWindowHeight
                            End If

                            ' call table function (also re-applies values)
                            FillHeunBox(Me.F2)

                            Me.F2.Show()
                            btnCloseTables.Enabled = True
                        End If
                    Else
                        Me.F2 = New frmHeun()
                        Me.F2.Text = "Heun's Method"
                        Me.F2.Icon = Me.Icon
                        Me.F2.Top = 1

                        If frmSystems.mfrm.Left + frmSystems.mfrm.Width + Me.F2.Width < Screen.PrimaryScreen.WorkingArea.Width Then
                            Me.F2.Left = frmSystems.mfrm.Left + frmSystems.mfrm.Width
                        Else : Me.F2.Left = frmSystems.mfrm.Left + frmSystems.mfrm.Width - Me.F2.Width
                        End If

                        If Not GetMaximumNumberOfSteps(intNoOfSteps) Then
                            Exit Sub
                        End If
                        If intNoOfSteps > 11 Then
                            Me.F2.Height = Screen.PrimaryScreen.WorkingArea.Height
                        Else : Me.F2.Height = mintTableWindowHeight
                        End If

                        ' call table function (also re-applies values)
                        FillHeunBox(Me.F2)

                        Me.F2.Show()
                        btnCloseTables.Enabled = True
                    End If

                ' RK4 follows the same pattern with F3, frmRK4 and FillRK4Box.
                Case rbtRK4.Checked

                    If Not IsNothing(Me.F3) Then
                        If Not Me.F3.IsDisposed Then
                            Me.F3.WindowState = FormWindowState.Normal

                            If Not GetMaximumNumberOfSteps(intNoOfSteps) Then
                                Exit Sub
                            End If
                            If intNoOfSteps > 11 Then
                                Me.F3.Height = Screen.PrimaryScreen.WorkingArea.Height
                            Else : Me.F3.Height = mintTableWindowHeight
                            End If

                            ' call table function (also re-applies values)
                            FillRK4Box(Me.F3)

                            Me.F3.BringToFront()
                            btnCloseTables.Enabled = True
                        Else
                            Me.F3 = New frmRK4()
                            Me.F3.Text = "Runge Kutta 4"
                            Me.F3.Icon = Me.Icon
                            Me.F3.Top = 1

                            If frmSystems.mfrm.Left + frmSystems.mfrm.Width + Me.F3.Width < Screen.PrimaryScreen.WorkingArea.Width Then
                                Me.F3.Left = frmSystems.mfrm.Left + frmSystems.mfrm.Width
                            Else : Me.F3.Left = frmSystems.mfrm.Left + frmSystems.mfrm.Width - Me.F3.Width
                            End If

                            If Not GetMaximumNumberOfSteps(intNoOfSteps) Then
                                Exit Sub
                            End If
                            If intNoOfSteps > 11 Then
                                Me.F3.Height = Screen.PrimaryScreen.WorkingArea.Height
                            Else : Me.F3.Height = mintTableWindowHeight
                            End If

                            ' call table function (also re-applies values)
                            FillRK4Box(Me.F3)

                            Me.F3.Show()
                            btnCloseTables.Enabled = True
                        End If
                    Else
                        Me.F3 = New frmRK4()
                        Me.F3.Text = "Runge Kutta 4"
                        Me.F3.Icon = Me.Icon
                        Me.F3.Top = 1

                        If frmSystems.mfrm.Left + frmSystems.mfrm.Width + Me.F3.Width < Screen.PrimaryScreen.WorkingArea.Width Then
                            Me.F3.Left = frmSystems.mfrm.Left + frmSystems.mfrm.Width
                        Else : Me.F3.Left = frmSystems.mfrm.Left + frmSystems.mfrm.Width - Me.F3.Width
                        End If

                        If Not GetMaximumNumberOfSteps(intNoOfSteps) Then
                            Exit Sub
                        End If
                        If intNoOfSteps > 11 Then
                            Me.F3.Height = Screen.PrimaryScreen.WorkingArea.Height
                        Else : Me.F3.Height = mintTableWindowHeight
                        End If

                        ' call table function (also re-applies values)
                        FillRK4Box(Me.F3)

                        Me.F3.Show()
                        btnCloseTables.Enabled = True
                    End If

                ' Choosing ARK4 shows a message and leaves Apply, so neither the result nor the
                ' comparison block runs.
                Case rbtARK4.Checked
                    MsgBox("ARK4 is under construction.  Low priority.")
                    Exit Sub ' end processing

            End Select
        End If


        ' The result list is cleared before the chosen method's fill routine writes into it; for
        ' ARK4 only the label changes and the list stays empty.
        If rbtResult.Checked Then

            ' clear box
            lvwResult.Clear()

            Select Case True

                Case rbtEuler.Checked

                    lblResult.Text = "Result of calculation (Euler)"

                    ' fill column
                    FillEulerResultTable()

                Case rbtHeun.Checked

                    lblResult.Text = "Result of calculation (Heun)"

                    ' fill column
                    FillHeunResultTable()

                Case rbtRK4.Checked

                    lblResult.Text = "Result of calculation (RK4)"

                    ' fill column
                    FillRK4ResultTable()

                Case rbtARK4.Checked

                    lblResult.Text = "Result of calculation (ARK4)"

            End Select
        End If

        ' The comparison list is cleared first; ARK4 fills nothing, and the handler below keeps
        ' comparison from being chosen together with ARK4.
        If rbtComparison.Checked Then

            ' clear box
            lvwComparison.Clear()

            Select Case True

                Case rbtEuler.Checked

                    FillEulerComparison() ' fill colum

                Case rbtHeun.Checked

                    ' fill column
                    FillHeunComparison()

                Case rbtRK4.Checked

                    ' fill column
                    FillRK4Comparison()

                Case rbtARK4.Checked

            End Select
        End If

    End Sub


    ''' <summary>
    ''' Shared by all four method radio buttons, so it runs whenever the method changes. Selecting
    ''' ARK4 moves a checked comparison choice to the table of values and disables comparison; any
    ''' other method enables it again.
    ''' </summary>
    Private Sub rbtARK4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtARK4.CheckedChanged, rbtRK4.CheckedChanged, rbtHeun.CheckedChanged, rbtEuler.CheckedChanged

        If rbtARK4.Checked Then
            ' The switch happens before disabling, so the disabled option is never left checked.
            If rbtComparison.Checked Then rbtTableOfValues.Checked = True
            rbtComparison.Enabled = False
            lvwComparison.Enabled = False
        Else
            rbtComparison.Enabled = True
            lvwComparison.Enabled = True
        End If
    End Sub

    ' ****** filling of table of values for the 3 methods ******

    Public Shared Sub do_euler_table()

        ' Builds the Euler table: each row stores the time and the current value of every selected
        ' equation's variable, and the next value is the current one plus step times the
        ' derivative. With du/dt = u, u0 = 1 and step 0.1 the rows read 1, 1.1, 1.21. Invalid
        ' step, start, end or initial value text ends the routine silently, and an invalid initial
        ' value does so after the arrays have been resized.
        Dim intTemp As Integer, intEq As Integer, intStepNumber As Integer, dblInitVar(6) As Double, dblNewVar(6) As Double _
      , dblDeriv(6) As Double, dblStep As Double, strVar As String, intNoOfSteps As Integer, dblTempInitVar As Double _
      , dblStartTime As Double, dblEndTime As Double, lngNoOfSteps As Long, blnTooManySteps As Boolean, strValue As String

        ' Equation text is loaded first because SetSomeParameterValues and the loops below assign
        ' values to these evaluators.
        SetSomeEquations()

        If Not frmSystems.ValidNumber(frmSystems.mSystem.stepsize, strValue) Then
            Exit Sub
        Else
            dblStep = CDbl(strValue)
        End If

        If Not frmSystems.ValidNumber(frmSystems.mSystem.t_start, strValue) Then
            Exit Sub
        Else
            dblStartTime = CDbl(strValue)
        End If

        If Not frmSystems.ValidNumber(frmSystems.mSystem.t_end, strValue) Then
            Exit Sub
        Else
            dblEndTime = CDbl(strValue)
        End If

        ' determine the number of steps
        ' it is not possible to return in a function as the returned value may exceed MAXINT
        lngNoOfSteps = ((dblEndTime - dblStartTime) / dblStep) + 0.5
        ' The ratio plus 0.5 is rounded to a Long; a negative count means the step points away
        ' from the end time, so the count is made positive with one extra step and the step's sign
        ' is flipped. For example start 1, end 0 and step 0.25 give -4 + 0.5 = -3.5, which becomes
        ' -4, so 5 steps of -0.25 are allowed, and the end-time test below stops after the row at
        ' t = 0.
        If lngNoOfSteps < 0 Then
            lngNoOfSteps = -lngNoOfSteps + 1
            dblStep = -dblStep
        End If
        ' Capping at one above the maximum before CInt keeps the conversion within Integer range
        ' while still letting the next test see that the maximum was exceeded.
        intNoOfSteps = CInt(Math.Min(lngNoOfSteps, MAXIMUM_NO_OF_STEPS + 1L))

        ' Over the limit, the table is cut to the maximum number of steps and the message gives
        ' the time it will reach.
        If intNoOfSteps > MAXIMUM_NO_OF_STEPS Then
            intNoOfSteps = MAXIMUM_NO_OF_STEPS
            MsgBox("The maximum number of calculations, " & MAXIMUM_NO_OF_STEPS.ToString _
            & ", has been exceeded." + Chr(13) + "Calculations will stop when t = " _
            & (dblStartTime + intNoOfSteps * dblStep).ToString)
        End If

        ' Provisional last row; the end-time test in the loop may lower it.
        mtable_global_number_of_steps = intNoOfSteps

        ' update the parameters into memory
        SetSomeParameterValues()

        ' used to identify if step number exceeds memory
        blnTooManySteps = False

        ' Arrays are indexed 0 to intNoOfSteps + 1, one more than the loop writes; value rows 0 to
        ' 6 are the equation slots. The expression array is resized only when an expression is
        ' selected.
        ReDim mtable_global_times(intNoOfSteps + 1)
        ReDim mtable_global_values(6, intNoOfSteps + 1)
        If frmSystems.mSystem.expressionselected Then ReDim mtable_global_expression_value(intNoOfSteps + 1)

        ' Reads the initial value of each declared variable and gives it to every selected
        ' equation; the values are read again for each equation, and the first invalid one ends
        ' the routine.
        For intEq = 0 To 5
            If frmSystems.mSystem.selected(intEq) Then
                For intTemp = 0 To 5
                    If frmSystems.mSystem.variables(intTemp) Then
                        If frmSystems.ValidNumber(frmSystems.mSystem.init_variables(intTemp), strValue) Then
                            dblInitVar(intTemp) = CDbl(strValue)
                            strVar = ConvertIndexToVariableName(intTemp)
                            frmSystems.mEquation(intEq).SetVariable(strVar, dblInitVar(intTemp))
                        Else
                            Exit Sub
                        End If
                    End If
                Next
            End If
        Next

        ' Each pass handles time level n, computed as start + n * step rather than accumulated, so
        ' rounding errors do not build up across rows.
        For intStepNumber = 0 To intNoOfSteps

            ' but into time array
            mtable_global_times(intStepNumber) = dblStartTime + intStepNumber * dblStep

            ' assign values to yi for each equation
            For intEq = 0 To 5
                If frmSystems.mSystem.selected(intEq) Then
                    ' Every selected equation sees the same time and the same current values of
                    ' all declared variables.
                    frmSystems.mEquation(intEq).SetVariable("t", dblStartTime + intStepNumber * dblStep)
                    For intTemp = 0 To 5
                        If frmSystems.mSystem.variables(intTemp) Then
                            strVar = ConvertIndexToVariableName(intTemp)
                            frmSystems.mEquation(intEq).SetVariable(strVar, dblInitVar(intTemp))
                        End If
                    Next

                End If
            Next

            ' evaluate 'di/dt' for each equation
            For intEq = 0 To 5
                If frmSystems.mSystem.selected(intEq) Then
                    ' All derivatives are evaluated before any variable is replaced, with new
                    ' values buffered in dblNewVar, so each equation uses values from the same
                    ' time level.
                    dblDeriv(intEq) = frmSystems.mEquation(intEq).EvaluateEquation()

                    ' evuluate next u-y,i+1 using Euler's method
                    dblNewVar(intEq) = dblInitVar(intEq) + dblStep * dblDeriv(intEq)
                End If

            Next

            ' new initial value for next calculation
            For intEq = 0 To 5
                ' Row n holds the value at time n, before the update, and equation i advances
                ' variable i, so equation 0 advances u.
                If frmSystems.mSystem.selected(intEq) Then

                    ' finally put ui values into table memory
                    mtable_global_values(intEq, intStepNumber) = dblInitVar(intEq)

                    'now current values of parameters u-y,i and time t are no longer required
                    'store ui+1 values to be used as current ui values for next iterative step
                    dblInitVar(intEq) = dblNewVar(intEq)

                End If
            Next

            ' The expression is given only the time here and is evaluated at the same time as the
            ' stored row.
            If frmSystems.mSystem.expressionselected Then
                frmSystems.mExpression.SetVariable("t", dblStartTime + intStepNumber * dblStep)
                mtable_global_expression_value(intStepNumber) = frmSystems.mExpression.EvaluateEquation
            End If

            ' Stops once the next time would pass the end time by more than mdblTolerance. For
            ' example start 0, end 1 and step 0.3 give 3.33 + 0.5, rounded to 4 steps; after the
            ' row at t = 0.9 the next time 1.2 is past 1, so the count becomes 3 and the table
            ' holds t = 0, 0.3, 0.6, 0.9, provided the tolerance is below 0.2.
            If dblEndTime > dblStartTime Then
                ' forwards solution
                If dblEndTime + mdblTolerance >= dblStartTime + (intStepNumber + 1) * dblStep Then
                    Continue For ' ok continue        
                Else
                    ' stop here as current time exceedes end time
                    mtable_global_number_of_steps = intStepNumber
                    Exit For
                End If
            Else
                ' backwards solution
                If dblEndTime - mdblTolerance <= dblStartTime + (intStepNumber + 1) * dblStep Then
                    ' Reached while the next backward time is still no more than the tolerance
                    ' below the end time.
                    Continue For ' ok continue        
                Else
                    ' stop here as current time exceedes end time
                    mtable_global_number_of_steps = intStepNumber
                    Exit For
                End If
            End If


        Next intStepNumber


    End Sub

    Public Shared Sub do_heun_table()

        ' Builds the Heun table like the Euler table, but each step averages two slopes: k1 at the
        ' current time and values, and k2 at the next time with the variables moved a full step
        ' along k1. The new value is the current one plus half a step times k1 + k2; with du/dt =
        ' u, u0 = 1 and step 0.1, k1 = 1, k2 = 1.1 and the next value is 1 + 0.05 * 2.1 = 1.105.
        Dim intTemp As Integer, intEq As Integer, intStepNumber As Integer, dblInitVar(6) As Double, dblNewVar(6) As Double _
      , dblDeriv(6) As Double, dblStep As Double, strVar As String, intNoOfSteps As Integer, dblTempInitVar As Double _
      , dblStartTime As Double, dblEndTime As Double, lngNoOfSteps As Long, dblHalfStep As Double, blnTooManySteps As Boolean _
      , dblK1(6) As Double, dblK2(6) As Double, strValue As String


        ' Same order as the Euler table: equations, then step size and times, then parameters,
        ' then initial values.
        SetSomeEquations()

        If Not frmSystems.ValidNumber(frmSystems.mSystem.stepsize, strValue) Then
            Exit Sub
        Else
            dblStep = CDbl(strValue)
        End If
        If Not frmSystems.ValidNumber(frmSystems.mSystem.t_start, strValue) Then
            Exit Sub
        Else
            dblStartTime = CDbl(strValue)
        End If
        If Not frmSystems.ValidNumber(frmSystems.mSystem.t_end, strValue) Then
            Exit Sub
        Else
            dblEndTime = CDbl(strValue)
        End If

        ' determine the number of steps
        ' it is not possible to return in a function as the returned value may exceed MAXINT
        lngNoOfSteps = ((dblEndTime - dblStartTime) / dblStep) + 0.5

        ' Same rounding and sign handling as the Euler table.
        If lngNoOfSteps < 0 Then
            lngNoOfSteps = -lngNoOfSteps + 1
            dblStep = -dblStep
        End If

        ' Taken after any sign flip, so the half step points the same way as the step.
        dblHalfStep = dblStep * 0.5

        ' Capped in the same way as the Euler table.
        intNoOfSteps = CInt(Math.Min(lngNoOfSteps, MAXIMUM_NO_OF_STEPS + 1L))

        If intNoOfSteps > MAXIMUM_NO_OF_STEPS Then
            intNoOfSteps = MAXIMUM_NO_OF_STEPS
            MsgBox("The maximum number of calculations, " & MAXIMUM_NO_OF_STEPS.ToString _
            & ", has been exceeded." + Chr(13) + "Calculations will stop when t = " _
            & (dblStartTime + intNoOfSteps * dblStep).ToString)
        End If

        mtable_global_number_of_steps = intNoOfSteps

        ' update the parameters into memory
        SetSomeParameterValues()

        ' used to identify if step number exceeds memory
        blnTooManySteps = False

        ' Sized as in the Euler table.
        ReDim mtable_global_times(intNoOfSteps + 1)
        ReDim mtable_global_values(6, intNoOfSteps + 1)
        If frmSystems.mSystem.expressionselected Then ReDim mtable_global_expression_value(intNoOfSteps + 1)

        For intEq = 0 To 5
            If frmSystems.mSystem.selected(intEq) Then
                For intTemp = 0 To 5

                    If frmSystems.mSystem.variables(intTemp) Then
                        If frmSystems.ValidNumber(frmSystems.mSystem.init_variables(intTemp), strValue) Then
                            dblInitVar(intTemp) = CDbl(strValue)
                            strVar = ConvertIndexToVariableName(intTemp)
                            frmSystems.mEquation(intEq).SetVariable(strVar, dblInitVar(intTemp))
                        Else
                            Exit Sub
                        End If
                    End If

                Next
            End If
        Next

        ' Time level n is again computed from n rather than accumulated.
        For intStepNumber = 0 To intNoOfSteps

            ' but into time array
            mtable_global_times(intStepNumber) = dblStartTime + intStepNumber * dblStep


            ' assign values to yi for each equation
            For intEq = 0 To 5

                If frmSystems.mSystem.selected(intEq) Then
                    frmSystems.mEquation(intEq).SetVariable("t", dblStartTime + intStepNumber * dblStep)

                    For intTemp = 0 To 5

                        If frmSystems.mSystem.variables(intTemp) Then
                            strVar = ConvertIndexToVariableName(intTemp)
                            frmSystems.mEquation(intEq).SetVariable(strVar, dblInitVar(intTemp))
                        End If

                    Next

                End If

            Next

            ' evaluate 'ki' for each equation (euler's method)
            For intEq = 0 To 5

                If frmSystems.mSystem.selected(intEq) Then
                    ' k1 is found for every selected equation before any evaluator receives
                    ' predictor values, since the next loop overwrites the variables.
                    dblK1(intEq) = frmSystems.mEquation(intEq).EvaluateEquation()

                End If

            Next

            ' now calculate k2
            For intEq = 0 To 5

                If frmSystems.mSystem.selected(intEq) Then
                    ' The predictor uses the next time level and, for each declared variable at
                    ' index j, the current value plus a full step times the k1 held at the same
                    ' index j.
                    frmSystems.mEquation(intEq).SetVariable("t", dblStartTime + (intStepNumber + 1) * dblStep)

                    For intTemp = 0 To 5

                        If frmSystems.mSystem.variables(intTemp) Then
                            If frmSystems.ValidNumber(frmSystems.mSystem.init_variables(intTemp), strValue) Then
                                strVar = ConvertIndexToVariableName(intTemp)
                                frmSystems.mEquation(intEq).SetVariable(strVar, dblInitVar(intTemp) + dblStep * dblK1(intTemp))
                            Else
                                Exit Sub
                            End If
                        End If

                    Next

                End If

            Next

            ' now calculate ui+1
            For intEq = 0 To 5

                If frmSystems.mSystem.selected(intEq) Then

                    dblK2(intEq) = frmSystems.mEquation(intEq).EvaluateEquation()
                    ' Averages the two slopes; new values are buffered until every equation is
                    ' done, so each k2 comes from the same predictor values.
                    dblNewVar(intEq) = dblInitVar(intEq) + dblHalfStep * (dblK1(intEq) + dblK2(intEq))

                End If
            Next


            ' new initial value for next calculation
            For intEq = 0 To 5

                ' As in the Euler table, row n keeps the value from before the step and the
                ' buffered value becomes current.
                If frmSystems.mSystem.selected(intEq) Then

                    ' finally put ui values into table memory
                    mtable_global_values(intEq, intStepNumber) = dblInitVar(intEq)

                    'now current values of parameters u-y,i and time t are no longer required
                    'store ui+1 values to be used as current ui values for next iterative step
                    dblInitVar(intEq) = dblNewVar(intEq)

                End If

            Next

            ' The expression is evaluated at time level n, matching the stored row.
            If frmSystems.mSystem.expressionselected Then
                frmSystems.mExpression.SetVariable("t", dblStartTime + intStepNumber * dblStep)
                mtable_global_expression_value(intStepNumber) = frmSystems.mExpression.EvaluateEquation
            End If

            ' Same end-time stopping rule as the Euler table, in both directions.
            If dblEndTime > dblStartTime Then
                ' forwards solution
                If dblEndTime + mdblTolerance >= dblStartTime + (intStepNumber + 1) * dblStep Then
                    Continue For ' ok continue        
                Else
                    ' stop here as current time exceedes end time
                    mtable_global_number_of_steps = intStepNumber
                    Exit For
                End If
            Else
                ' backwards solution
                If dblEndTime - mdblTolerance <= dblStartTime + (intStepNumber + 1) * dblStep Then
                    Continue For ' ok continue        
                Else
                    ' stop here as current time exceedes end time
                    mtable_global_number_of_steps = intStepNumber
                    Exit For
                End If
            End If

        Next intStepNumber

    End Sub



End Class

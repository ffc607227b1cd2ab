' Integrates a system of up to six first-order equations numerically. It reads the step size,
' start and end times and initial values from frmSystems.mSystem, and gets each selected
' equation's right-hand side from frmSystems.mEquation(j). The shared RK4 routine fills the
' mtable_global arrays with one row per time step. The Euler and Heun routines come in pairs: one
' reruns the integration with the step halved on each pass and keeps only each pass's end values
' in the mcompare_global arrays, and the other does a single pass into the mresult_global arrays.
' Every routine calls SetSomeEquations before reading its inputs and SetSomeParameterValues before
' integrating, and the slope of variable k is always taken from equation k, so j serves as both
' equation and variable index.
Option Explicit On
Option Strict On

Partial Public Class frmNumerics
    Inherits System.Windows.Forms.Form

#Region "Global Declarations"

#End Region

#Region "Solution using Runge-Kutta"
    'Range-Kutta calculations to fill table of values
    Public Shared Sub do_RK4_table()

        ' Classic fourth-order Runge-Kutta over the interval from t_start to t_end. Each pass
        ' records the time and the value at the start of the step, then advances current_value
        ' using four slope evaluations. An input that fails ValidNumber ends the sub with no
        ' message, possibly after the global arrays have been resized.
        ' mtable_global_number_of_steps ends as the index of the last filled row, not a row count.
        Dim i As Integer
        Dim j As Integer
        Dim k As Integer
        Dim step_number As Integer

        'Next 5 lines variables used by RK4 method
        Dim n As Long
        Dim step_size As Double
        Dim half_step_size As Double
        Dim sixth_step_size As Double
        Dim stop_looping As Boolean

        ' Arrays declared with (6) have slots 0 to 6; only 0 to 5 are used, one per equation and
        ' variable.
        Dim current_value(6) As Double
        Dim new_value(6) As Double
        Dim slope_1(6) As Double
        Dim slope_2(6) As Double
        Dim slope_3(6) As Double
        Dim slope_4(6) As Double
        Dim mstringValue As String
        Dim start_t As Double
        Dim finish_t As Double
        Dim vstrVariable As String

        SetSomeEquations()

        ' On False the sub exits; otherwise the text returned in mstringValue is converted with
        ' CDbl.
        If Not frmSystems.ValidNumber(frmSystems.mSystem.stepsize, mstringValue) Then Exit Sub
        step_size = CDbl(mstringValue)
        If Not frmSystems.ValidNumber(frmSystems.mSystem.t_start, mstringValue) Then Exit Sub
        start_t = CDbl(mstringValue)
        If Not frmSystems.ValidNumber(frmSystems.mSystem.t_end, mstringValue) Then Exit Sub
        finish_t = CDbl(mstringValue)

        ' Adds 0.5 before CLng, which rounds halves to even, so an exact quotient of 8 gives 8.5
        ' and then 8, while 9 gives 9.5 and then 10. This count only bounds the loop; the
        ' tolerance test at the bottom of the loop decides where the table really stops.
        n = CLng((finish_t - start_t) / step_size + 0.5)
        ' A negative count means the entered step points away from t_end, so the step is flipped
        ' and the count made positive plus one. E.g. start 0, end -1, step 0.1: CLng(-9.5) = -10,
        ' so n = 11 and step_size = -0.1.
        If n < 0 Then
            n = (-n) + 1
            step_size = -step_size
        End If

        half_step_size = 0.5 * step_size
        sixth_step_size = step_size / 6
        ' Clamping to MAXIMUM_NO_OF_STEPS + 1 before CInt keeps the Long within Integer range, and
        ' the extra one lets the test below detect that the cap was reached.
        i = CInt(Math.Min(n, MAXIMUM_NO_OF_STEPS + 1L))

        ' When capped, the message gives the last time the table will reach, start_t +
        ' MAXIMUM_NO_OF_STEPS * step_size.
        If i > MAXIMUM_NO_OF_STEPS Then
            i = MAXIMUM_NO_OF_STEPS
            MsgBox("The maximum number of calculations, " & MAXIMUM_NO_OF_STEPS.ToString & ", has been exceeded." & vbCr & "Calculations will stop when t = " & (start_t + (i * step_size)).ToString, _
                    vbOKOnly)
        End If

        mtable_global_number_of_steps = i

        SetSomeParameterValues()
        stop_looping = False
        ' Times and values get slots 0 to i + 1, while the loop writes rows 0 to i.
        ReDim mtable_global_times(i + 1)
        ReDim mtable_global_values(6, i + 1)

        ' Without a selected expression, this array is not resized and keeps whatever size it had.
        If frmSystems.mSystem.expressionselected = True Then ReDim mtable_global_expression_value(i + 1)

        ' Each enabled variable is parsed once per selected equation and pushed into that
        ' equation; current_value(k) ends holding the parsed start value.
        For j = 0 To 5
            If frmSystems.mSystem.selected(j) = True Then
                For k = 0 To 5
                    If frmSystems.mSystem.variables(k) = True Then
                        If Not frmSystems.ValidNumber(frmSystems.mSystem.init_variables(k), mstringValue) Then Exit Sub
                        current_value(k) = CDbl(mstringValue)
                        vstrVariable = ConvertIndexToVariableName(k)
                        frmSystems.mEquation(j).SetVariable(vstrVariable, current_value(k))
                    End If
                Next k
            End If
        Next j


        ' Each pass has four stages. Stage 1 is at (t, y), stages 2 and 3 are at t + h/2 using y +
        ' h/2 times slope_1 and then slope_2, and stage 4 is at t + h using y + h times slope_3.
        For step_number = 0 To i
            ' Time is rebuilt as start_t + step_number * step_size rather than accumulated, so
            ' rounding error in t does not grow with the step count.
            mtable_global_times(step_number) = start_t + (step_number * step_size)
            For j = 0 To 5
                If frmSystems.mSystem.selected(j) = True Then
                    frmSystems.mEquation(j).SetVariable("t", start_t + (step_number * step_size))
                    For k = 0 To 5
                        If frmSystems.mSystem.variables(k) = True Then
                            vstrVariable = ConvertIndexToVariableName(k)
                            frmSystems.mEquation(j).SetVariable(vstrVariable, current_value(k))
                        End If
                    Next k
                End If
            Next j

            For j = 0 To 5
                If frmSystems.mSystem.selected(j) = True Then
                    slope_1(j) = frmSystems.mEquation(j).EvaluateEquation()
                End If
            Next j

            ' Stage 2 reads slope_1 for every variable, which is why all first-stage slopes are
            ' evaluated in the loop above before any equation is moved to the midpoint.
            For j = 0 To 5
                If frmSystems.mSystem.selected(j) = True Then
                    frmSystems.mEquation(j).SetVariable("t", start_t + (step_number * step_size) + half_step_size)
                    For k = 0 To 5
                        If frmSystems.mSystem.variables(k) = True Then
                            If Not frmSystems.ValidNumber(frmSystems.mSystem.init_variables(k), mstringValue) Then Exit Sub
                            vstrVariable = ConvertIndexToVariableName(k)
                            ' slope_1(k) is indexed by variable, so variable k is moved along the
                            ' slope of equation k; if equation k is not selected, that slot stays
                            ' at its initial zero.
                            frmSystems.mEquation(j).SetVariable(vstrVariable, current_value(k) + (half_step_size * slope_1(k)))
                        End If
                    Next k
                End If
            Next j

            For j = 0 To 5
                If frmSystems.mSystem.selected(j) = True Then
                    slope_2(j) = frmSystems.mEquation(j).EvaluateEquation()
                End If
            Next j

            For j = 0 To 5
                If frmSystems.mSystem.selected(j) = True Then
                    frmSystems.mEquation(j).SetVariable("t", start_t + (step_number * step_size) + half_step_size)
                    For k = 0 To 5
                        If frmSystems.mSystem.variables(k) = True Then
                            If Not frmSystems.ValidNumber(frmSystems.mSystem.init_variables(k), mstringValue) Then Exit Sub
                            vstrVariable = ConvertIndexToVariableName(k)
                            frmSystems.mEquation(j).SetVariable(vstrVariable, current_value(k) + (half_step_size * slope_2(k)))
                        End If
                    Next k
                End If
            Next j

            For j = 0 To 5
                If frmSystems.mSystem.selected(j) = True Then
                    slope_3(j) = frmSystems.mEquation(j).EvaluateEquation()
                End If
            Next j

            For j = 0 To 5
                If frmSystems.mSystem.selected(j) = True Then
                    ' Stage 4 sits at the end of the step, t + h, with the full step taken along
                    ' slope_3.
                    frmSystems.mEquation(j).SetVariable("t", start_t + ((step_number + 1) * step_size))
                    For k = 0 To 5
                        If frmSystems.mSystem.variables(k) = True Then
                            If Not frmSystems.ValidNumber(frmSystems.mSystem.init_variables(k), mstringValue) Then Exit Sub
                            vstrVariable = ConvertIndexToVariableName(k)
                            frmSystems.mEquation(j).SetVariable(vstrVariable, current_value(k) + (step_size * slope_3(k)))
                        End If
                    Next k
                End If
            Next j

            For j = 0 To 5
                If frmSystems.mSystem.selected(j) = True Then
                    slope_4(j) = frmSystems.mEquation(j).EvaluateEquation()
                    ' Worked example: h = 0.1 with slopes 1, 2, 2, 3 gives 0.1/6 * (1 + 2*(2+2) +
                    ' 3) = 0.1/6 * 12 = 0.2 added to the current value.
                    new_value(j) = current_value(j) + (sixth_step_size * (slope_1(j) + (2.0 * (slope_2(j) + slope_3(j))) + slope_4(j)))
                End If
            Next j

            ' Each row stores the value at the start of its step, which matches
            ' mtable_global_times(step_number). new_value is copied in only afterwards, so the
            ' value computed on the last pass is never stored.
            For j = 0 To 5
                If frmSystems.mSystem.selected(j) = True Then
                    mtable_global_values(j, step_number) = current_value(j)
                    current_value(j) = new_value(j)
                End If
            Next j

            ' Only "t" is set on the expression, so it is evaluated as a function of time alone at
            ' each row's time.
            If frmSystems.mSystem.expressionselected = True Then
                frmSystems.mExpression.SetVariable("t", start_t + (step_number * step_size))
                mtable_global_expression_value(step_number) = frmSystems.mExpression.EvaluateEquation()
            End If

            ' Worked example: start 0, finish 1, h 0.25. After row 3 the next time, 1.0, is within
            ' finish + mdblTolerance, so the loop continues. After row 4 the next time, 1.25, is
            ' past it, so the count becomes 4 and rows 0 to 4 cover t = 0 to 1. The tolerance
            ' keeps a final time that floating-point sums land just past.
            If finish_t > start_t Then
                If finish_t + mdblTolerance >= start_t + ((step_number + 1) * step_size) Then Continue For
                mtable_global_number_of_steps = step_number
                Exit For
            Else
                If finish_t - mdblTolerance <= start_t + ((step_number + 1) * step_size) Then Continue For
                mtable_global_number_of_steps = step_number
                Exit For
            End If

        Next step_number

    End Sub

#End Region

#Region "Euler Comparison Methods"
    ''' <summary>
    ''' Forward Euler run repeated for passes 0 to the number chosen in cboCompare. Pass l uses the
    ''' entered step divided by 2^l and restarts from the initial values. Only each pass's end state
    ''' is kept, in column l of mcompare_global_end_values and in
    ''' mcompare_global_comparison_times(l). mcompare_global_intWhichStep tracks the pass in
    ''' progress.
    ''' </summary>
    Private Sub do_euler_calc()
        Dim j As Integer
        Dim k As Integer
        Dim l As Integer
        Dim step_number As Integer
        Dim m As Integer
        Dim n As Long
        Dim clc_set_ok As Boolean
        Dim stepsize As Double
        Dim t0 As Double
        Dim tfinal As Double
        Dim mstringValue As String
        Dim vstrVariable As String
        Dim current_value(6) As Double
        Dim new_value(6) As Double
        Dim old_value(6) As Double
        Dim slope(6) As Double

        SetSomeEquations()

        If Not frmSystems.ValidNumber(frmSystems.mSystem.stepsize, mstringValue) Then Exit Sub
        stepsize = CDbl(mstringValue)
        Dim dblBaseStep As Double = stepsize
        If Not frmSystems.ValidNumber(frmSystems.mSystem.t_start, mstringValue) Then Exit Sub
        t0 = CDbl(mstringValue)
        If Not frmSystems.ValidNumber(frmSystems.mSystem.t_end, mstringValue) Then Exit Sub
        tfinal = CDbl(mstringValue)

        SetSomeParameterValues()

        ' SelectedItem goes through CInt, so cboCompare must hold a numeric item; one column is
        ' filled per pass, from 0 to that number.
        ReDim mcompare_global_end_values(6, CInt(cboCompare.SelectedItem) + 1)
        ReDim mcompare_global_comparison_times(CInt(cboCompare.SelectedItem) + 1)

        For l = 0 To CInt(cboCompare.SelectedItem)

            ' Set before the pass runs, so a cancel leaves it equal to the unfinished pass, whose
            ' column is not written.
            mcompare_global_intWhichStep = l

            stepsize = dblBaseStep / (2 ^ l)
            ' Worked example: base 0.0001 with cboCompare at 4. Passes 0 to 3 use 0.0001 down to
            ' 0.0000125. Pass 4 would use 0.00000625, so the sub exits with intWhichStep = 3 and
            ' the expression is not evaluated. A negative entered step also meets this test on
            ' pass 0, leaving -1.
            If stepsize < CDbl("0.00001") Then
                mcompare_global_intWhichStep -= 1
                Exit Sub
            End If
            ' Same rounding and direction handling as the RK4 table, redone each pass because the
            ' step changes. There is no step cap here, so CInt below needs the count to fit in an
            ' Integer.
            n = CLng((tfinal - t0) / stepsize + 0.5)
            If n < 0 Then
                n = (-n) + 1
                stepsize = -stepsize
            End If

            m = CInt(n)

            mcompare_global_number_of_steps = m
            clc_set_ok = False

            ' Initial values are reloaded on every pass, so each pass starts from the same state.
            For j = 0 To 5
                If frmSystems.mSystem.selected(j) = True Then
                    For k = 0 To 5
                        If frmSystems.mSystem.variables(k) = True Then
                            If Not frmSystems.ValidNumber(frmSystems.mSystem.init_variables(k), mstringValue) Then Exit Sub
                            old_value(k) = CDbl(mstringValue)
                            vstrVariable = ConvertIndexToVariableName(k)
                            frmSystems.mEquation(j).SetVariable(vstrVariable, old_value(k))
                        End If
                    Next k
                End If
            Next j

            ' Euler step: the slope is taken at (t, old_value) and new_value = old_value + h *
            ' slope. E.g. old 1, slope 2, h 0.1 gives 1.2.
            For step_number = 0 To m

                For j = 0 To 5
                    If frmSystems.mSystem.selected(j) = True Then
                        frmSystems.mEquation(j).SetVariable("t", t0 + (step_number * stepsize))
                        For k = 0 To 5
                            If frmSystems.mSystem.variables(k) = True Then
                                vstrVariable = ConvertIndexToVariableName(k)
                                frmSystems.mEquation(j).SetVariable(vstrVariable, old_value(k))
                            End If
                        Next k
                    End If
                Next j

                For j = 0 To 5
                    If frmSystems.mSystem.selected(j) = True Then
                        slope(j) = frmSystems.mEquation(j).EvaluateEquation()
                        new_value(j) = old_value(j) + (stepsize * slope(j))
                    End If
                Next j

                ' current_value trails by one step. At loop exit it holds the value at t0 +
                ' mcompare_global_number_of_steps * stepsize, the same time that is written to
                ' mcompare_global_comparison_times.
                For j = 0 To 5
                    If frmSystems.mSystem.selected(j) = True Then
                        current_value(j) = old_value(j)
                        old_value(j) = new_value(j)
                    End If
                Next j

                ' DoEvents lets the form process clicks mid-loop, which is how
                ' mblnCancelCalculating can change during a run. The bar shows the pass number,
                ' not the step.
                Application.DoEvents()
                If CBool(mblnCancelCalculating) Then Exit Sub
                SmoothProgressBar1.Value = l

                ' Same tolerance-based end test as the RK4 table; it leaves the step count as the
                ' index of the last step whose start value is kept.
                If tfinal > t0 Then
                    If tfinal + mdblTolerance >= t0 + ((step_number + 1) * stepsize) Then Continue For
                    mcompare_global_number_of_steps = step_number
                    Exit For
                Else
                    If tfinal - mdblTolerance <= t0 + ((step_number + 1) * stepsize) Then Continue For
                    mcompare_global_number_of_steps = step_number
                    Exit For
                End If

            Next step_number

            For j = 0 To 5
                If frmSystems.mSystem.selected(j) = True Then
                    mcompare_global_end_values(j, l) = current_value(j)
                End If
            Next j

            mcompare_global_comparison_times(l) = t0 + (mcompare_global_number_of_steps * stepsize)
            ' Called only after the pass's end values and time are stored.
            ShowProgress(l)

        Next l

        ' Reached only if no pass was cut short; the expression is evaluated once, at tfinal, with
        ' only "t" set.
        If frmSystems.mSystem.expressionselected = True Then
            frmSystems.mExpression.SetVariable("t", tfinal)
            mcompare_global_final_expression_value = frmSystems.mExpression.EvaluateEquation()
        End If

    End Sub

    ''' <summary>
    ''' Single forward Euler pass at the entered step, since the l loop runs once and 2^0 = 1. End
    ''' values and time go to column 0 of the mresult_global arrays, and HideControls receives the
    ''' planned step count before integrating. Both the small-step exit and a cancel lower
    ''' mresult_global_intWhichStep by one.
    ''' </summary>
    Private Sub do_euler_result()

        Dim j As Integer
        Dim k As Integer
        Dim l As Integer
        Dim step_number As Integer
        Dim m As Integer
        Dim n As Long
        Dim clc_set_ok As Boolean
        Dim stepsize As Double
        Dim t0 As Double
        Dim tfinal As Double
        Dim mstringValue As String
        Dim vstrVariable As String
        Dim current_value(6) As Double
        Dim new_value(6) As Double
        Dim old_value(6) As Double
        Dim slope(6) As Double

        SetSomeEquations()
        If Not frmSystems.ValidNumber(frmSystems.mSystem.stepsize, mstringValue) Then Exit Sub
        stepsize = CDbl(mstringValue)
        Dim dblBaseStep As Double = stepsize
        If Not frmSystems.ValidNumber(frmSystems.mSystem.t_start, mstringValue) Then Exit Sub
        t0 = CDbl(mstringValue)
        If Not frmSystems.ValidNumber(frmSystems.mSystem.t_end, mstringValue) Then Exit Sub
        tfinal = CDbl(mstringValue)

        SetSomeParameterValues()
        ReDim mresult_global_end_values(6, 1)
        ReDim mresult_global_comparison_times(1)

        For l = 0 To 0

            stepsize = dblBaseStep / (2 ^ l)
            ' A step below 0.00001, including any negative entry, ends the sub before the initial
            ' values are loaded.
            If stepsize < CDbl("0.00001") Then
                mresult_global_intWhichStep -= 1
                Exit Sub
            End If
            n = CLng((tfinal - t0) / stepsize + 0.5)
            If n < 0 Then
                n = (-n) + 1
                stepsize = -stepsize
            End If

            m = CInt(n)

            mresult_global_number_of_steps = m
            HideControls(m)

            clc_set_ok = False

            For j = 0 To 5
                If frmSystems.mSystem.selected(j) = True Then
                    For k = 0 To 5
                        If frmSystems.mSystem.variables(k) = True Then
                            If Not frmSystems.ValidNumber(frmSystems.mSystem.init_variables(k), mstringValue) Then Exit Sub
                            old_value(k) = CDbl(mstringValue)
                            vstrVariable = ConvertIndexToVariableName(k)
                            frmSystems.mEquation(j).SetVariable(vstrVariable, old_value(k))
                        End If
                    Next k
                End If
            Next j

            For step_number = 0 To m

                For j = 0 To 5
                    If frmSystems.mSystem.selected(j) = True Then
                        frmSystems.mEquation(j).SetVariable("t", t0 + (step_number * stepsize))
                        For k = 0 To 5
                            If frmSystems.mSystem.variables(k) = True Then
                                vstrVariable = ConvertIndexToVariableName(k)
                                frmSystems.mEquation(j).SetVariable(vstrVariable, old_value(k))
                            End If
                        Next k
                    End If
                Next j

                For j = 0 To 5
                    If frmSystems.mSystem.selected(j) = True Then
                        slope(j) = frmSystems.mEquation(j).EvaluateEquation()
                        new_value(j) = old_value(j) + (stepsize * slope(j))
                    End If
                Next j

                For j = 0 To 5
                    If frmSystems.mSystem.selected(j) = True Then
                        current_value(j) = old_value(j)
                        old_value(j) = new_value(j)
                    End If
                Next j

                Application.DoEvents()
                If CBool(mblnCancelCalculating) Then
                    mresult_global_intWhichStep -= 1
                    Exit Sub
                End If
                ' Progress here is by step number within the single pass, not by pass.
                SmoothProgressBar1.Value = step_number

                If tfinal > t0 Then
                    If tfinal + mdblTolerance >= t0 + ((step_number + 1) * stepsize) Then Continue For
                    mresult_global_number_of_steps = step_number
                    Exit For
                Else
                    If tfinal - mdblTolerance <= t0 + ((step_number + 1) * stepsize) Then Continue For
                    mresult_global_number_of_steps = step_number
                    Exit For
                End If

            Next step_number

            For j = 0 To 5
                If frmSystems.mSystem.selected(j) = True Then
                    mresult_global_end_values(j, l) = current_value(j)
                End If
            Next j

            ' Worked example: t0 0, step 0.1 and a last kept step of 10 record 1.0 as the time of
            ' the stored end values.
            mresult_global_comparison_times(l) = t0 + (mresult_global_number_of_steps * stepsize)

        Next l

        If frmSystems.mSystem.expressionselected = True Then
            frmSystems.mExpression.SetVariable("t", tfinal)
            mresult_global_final_expression_value = frmSystems.mExpression.EvaluateEquation()
        End If

    End Sub
#End Region

#Region "Heun Comparison Methods"

    ''' <summary>
    ''' Same pass-halving scheme as do_euler_calc, but each step uses Heun's method. k1 is taken at
    ''' (t, y), k2 at t + h on the predicted state y + h * k1, and the new value is y + h/2 * (k1 +
    ''' k2). Results go to the same mcompare_global arrays, so whichever comparison runs later
    ''' replaces the other's results.
    ''' </summary>
    Private Sub do_heun_calc()
        Dim j As Integer
        Dim k As Integer
        Dim l As Integer
        Dim step_number As Integer
        Dim m As Integer
        Dim n As Long
        Dim clc_set_ok As Boolean
        Dim stepsize As Double
        Dim half_stepsize As Double
        Dim t0 As Double
        Dim tfinal As Double
        Dim mstringValue As String
        Dim vstrVariable As String
        Dim current_value(6) As Double
        Dim new_value(6) As Double
        Dim old_value(6) As Double
        Dim k1(6) As Double
        Dim k2(6) As Double

        SetSomeEquations()

        If Not frmSystems.ValidNumber(frmSystems.mSystem.stepsize, mstringValue) Then Exit Sub
        stepsize = CDbl(mstringValue)
        Dim dblBaseStep As Double = stepsize
        If Not frmSystems.ValidNumber(frmSystems.mSystem.t_start, mstringValue) Then Exit Sub
        t0 = CDbl(mstringValue)
        If Not frmSystems.ValidNumber(frmSystems.mSystem.t_end, mstringValue) Then Exit Sub
        tfinal = CDbl(mstringValue)

        SetSomeParameterValues()

        ReDim mcompare_global_end_values(6, CInt(cboCompare.SelectedItem) + 1)
        ReDim mcompare_global_comparison_times(CInt(cboCompare.SelectedItem) + 1)

        For l = 0 To CInt(cboCompare.SelectedItem)

            mcompare_global_intWhichStep = l

            stepsize = dblBaseStep / (2 ^ l)
            If stepsize < CDbl("0.00001") Then
                mcompare_global_intWhichStep -= 1
                Exit Sub
            End If
            n = CLng((tfinal - t0) / stepsize + 0.5)
            If n < 0 Then
                n = (-n) + 1
                stepsize = -stepsize
            End If

            ' Taken after the sign flip, so the half step points the same way as the step.
            half_stepsize = 0.5 * stepsize
            m = CInt(n)

            mcompare_global_number_of_steps = m
            clc_set_ok = False

            For j = 0 To 5
                If frmSystems.mSystem.selected(j) = True Then
                    For k = 0 To 5
                        If frmSystems.mSystem.variables(k) = True Then
                            If Not frmSystems.ValidNumber(frmSystems.mSystem.init_variables(k), mstringValue) Then Exit Sub
                            old_value(k) = CDbl(mstringValue)
                            vstrVariable = ConvertIndexToVariableName(k)
                            frmSystems.mEquation(j).SetVariable(vstrVariable, old_value(k))
                        End If
                    Next k
                End If
            Next j

            For step_number = 0 To m

                For j = 0 To 5
                    If frmSystems.mSystem.selected(j) = True Then
                        frmSystems.mEquation(j).SetVariable("t", t0 + (step_number * stepsize))
                        For k = 0 To 5
                            If frmSystems.mSystem.variables(k) = True Then
                                vstrVariable = ConvertIndexToVariableName(k)
                                frmSystems.mEquation(j).SetVariable(vstrVariable, old_value(k))
                            End If
                        Next k
                    End If
                Next j	'calculate k1

                For j = 0 To 5
                    If frmSystems.mSystem.selected(j) = True Then
                        k1(j) = frmSystems.mEquation(j).EvaluateEquation()
                        new_value(j) = old_value(j) + (stepsize * k1(j))
                    End If
                Next j

                'calculate k2
                For j = 0 To 5
                    If frmSystems.mSystem.selected(j) = True Then
                        ' k2 is evaluated at the end of the step, t + h, on the Euler-predicted
                        ' state built from k1 below.
                        frmSystems.mEquation(j).SetVariable("t", t0 + ((step_number + 1) * stepsize))
                        For k = 0 To 5
                            If frmSystems.mSystem.variables(k) = True Then
                                If Not frmSystems.ValidNumber(frmSystems.mSystem.init_variables(k), mstringValue) Then Exit Sub
                                vstrVariable = ConvertIndexToVariableName(k)
                                frmSystems.mEquation(j).SetVariable(vstrVariable, old_value(k) + (stepsize * k1(k)))
                            End If
                        Next k
                    End If
                Next j	'calculate new value
                For j = 0 To 5
                    If frmSystems.mSystem.selected(j) = True Then
                        k2(j) = frmSystems.mEquation(j).EvaluateEquation()
                        ' Worked example: y 1, h 0.1, k1 2, k2 3 gives 1 + 0.05 * (2 + 3) = 1.25.
                        new_value(j) = old_value(j) + (half_stepsize * (k1(j) + k2(j)))
                    End If
                Next j

                For j = 0 To 5
                    If frmSystems.mSystem.selected(j) = True Then
                        current_value(j) = old_value(j)
                        old_value(j) = new_value(j)
                    End If
                Next j

                Application.DoEvents()
                If CBool(mblnCancelCalculating) Then Exit Sub
                ' As in the Euler comparison, the bar shows the pass number during every step of
                ' that pass.
                SmoothProgressBar1.Value = l

                If tfinal > t0 Then
                    If tfinal + mdblTolerance >= t0 + ((step_number + 1) * stepsize) Then Continue For
                    mcompare_global_number_of_steps = step_number
                    Exit For
                Else
                    If tfinal - mdblTolerance <= t0 + ((step_number + 1) * stepsize) Then Continue For
                    mcompare_global_number_of_steps = step_number
                    Exit For
                End If

            Next step_number

            For j = 0 To 5
                If frmSystems.mSystem.selected(j) = True Then
                    mcompare_global_end_values(j, l) = current_value(j)
                End If
            Next j

            mcompare_global_comparison_times(l) = t0 + (mcompare_global_number_of_steps * stepsize)
            ShowProgress(l)

        Next l

        If frmSystems.mSystem.expressionselected = True Then
            frmSystems.mExpression.SetVariable("t", tfinal)
            mcompare_global_final_expression_value = frmSystems.mExpression.EvaluateEquation()
        End If

    End Sub


    ''' <summary>
    ''' Single Heun pass at the entered step into column 0 of the mresult_global arrays, with
    ''' HideControls given the planned step count and progress shown by step. Unlike
    ''' do_euler_result, neither the small-step exit nor a cancel changes
    ''' mresult_global_intWhichStep here.
    ''' </summary>
    Private Sub do_heun_result()
        Dim j As Integer
        Dim k As Integer
        Dim l As Integer
        Dim step_number As Integer
        Dim m As Integer
        Dim n As Long
        Dim clc_set_ok As Boolean
        Dim stepsize As Double
        Dim half_stepsize As Double
        Dim t0 As Double
        Dim tfinal As Double
        Dim mstringValue As String
        Dim vstrVariable As String
        Dim current_value(6) As Double
        Dim new_value(6) As Double
        Dim old_value(6) As Double
        Dim k1(6) As Double
        Dim k2(6) As Double

        SetSomeEquations()

        If Not frmSystems.ValidNumber(frmSystems.mSystem.stepsize, mstringValue) Then Exit Sub
        stepsize = CDbl(mstringValue)
        Dim dblBaseStep As Double = stepsize
        If Not frmSystems.ValidNumber(frmSystems.mSystem.t_start, mstringValue) Then Exit Sub
        t0 = CDbl(mstringValue)
        If Not frmSystems.ValidNumber(frmSystems.mSystem.t_end, mstringValue) Then Exit Sub
        tfinal = CDbl(mstringValue)

        SetSomeParameterValues()

        ReDim mresult_global_end_values(6, 1)
        ReDim mresult_global_comparison_times(1)

        For l = 0 To 0

            stepsize = dblBaseStep / (2 ^ l)
            ' A step below 0.00001, including any negative entry, ends the sub before any result
            ' is written.
            If stepsize < CDbl("0.00001") Then Exit Sub
            n = CLng((tfinal - t0) / stepsize + 0.5)
            If n < 0 Then
                n = (-n) + 1
                stepsize = -stepsize
            End If

            half_stepsize = 0.5 * stepsize
            m = CInt(n)

            mresult_global_number_of_steps = m
            ' Receives the count from the rounding above, before the end test can shorten the run.
            HideControls(m)
            clc_set_ok = False

            For j = 0 To 5
                If frmSystems.mSystem.selected(j) = True Then
                    For k = 0 To 5
                        If frmSystems.mSystem.variables(k) = True Then
                            If Not frmSystems.ValidNumber(frmSystems.mSystem.init_variables(k), mstringValue) Then Exit Sub
                            old_value(k) = CDbl(mstringValue)
                            vstrVariable = ConvertIndexToVariableName(k)
                            frmSystems.mEquation(j).SetVariable(vstrVariable, old_value(k))
                        End If
                    Next k
                End If
            Next j

            For step_number = 0 To m

                For j = 0 To 5
                    If frmSystems.mSystem.selected(j) = True Then
                        frmSystems.mEquation(j).SetVariable("t", t0 + (step_number * stepsize))
                        For k = 0 To 5
                            If frmSystems.mSystem.variables(k) = True Then
                                vstrVariable = ConvertIndexToVariableName(k)
                                frmSystems.mEquation(j).SetVariable(vstrVariable, old_value(k))
                            End If
                        Next k
                    End If
                Next j	'calculate k1

                For j = 0 To 5
                    If frmSystems.mSystem.selected(j) = True Then
                        k1(j) = frmSystems.mEquation(j).EvaluateEquation()
                        new_value(j) = old_value(j) + (stepsize * k1(j))
                    End If
                Next j

                'calculate k2
                For j = 0 To 5
                    If frmSystems.mSystem.selected(j) = True Then
                        frmSystems.mEquation(j).SetVariable("t", t0 + ((step_number + 1) * stepsize))
                        For k = 0 To 5
                            If frmSystems.mSystem.variables(k) = True Then
                                If Not frmSystems.ValidNumber(frmSystems.mSystem.init_variables(k), mstringValue) Then Exit Sub
                                vstrVariable = ConvertIndexToVariableName(k)
                                frmSystems.mEquation(j).SetVariable(vstrVariable, old_value(k) + (stepsize * k1(k)))
                            End If
                        Next k
                    End If
                Next j	'calculate new value
                For j = 0 To 5
                    If frmSystems.mSystem.selected(j) = True Then
                        k2(j) = frmSystems.mEquation(j).EvaluateEquation()
                        new_value(j) = old_value(j) + (half_stepsize * (k1(j) + k2(j)))
                    End If
                Next j

                For j = 0 To 5
                    If frmSystems.mSystem.selected(j) = True Then
                        current_value(j) = old_value(j)
                        old_value(j) = new_value(j)
                    End If
                Next j

                Application.DoEvents()
                ' A cancel exits at once, leaving the mresult_global arrays at their freshly
                ' resized contents.
                If CBool(mblnCancelCalculating) Then Exit Sub
                SmoothProgressBar1.Value = step_number

                If tfinal > t0 Then
                    If tfinal + mdblTolerance >= t0 + ((step_number + 1) * stepsize) Then Continue For
                    mresult_global_number_of_steps = step_number
                    Exit For
                Else
                    If tfinal - mdblTolerance <= t0 + ((step_number + 1) * stepsize) Then Continue For
                    mresult_global_number_of_steps = step_number
                    Exit For
                End If

            Next step_number

            For j = 0 To 5
                If frmSystems.mSystem.selected(j) = True Then
                    mresult_global_end_values(j, l) = current_value(j)
                End If
            Next j

            ' The recorded time is where the kept values sit, one step before the last step
            ' computed; e.g. t0 2, step -0.5 and a last kept step of 4 give 0.
            mresult_global_comparison_times(l) = t0 + (mresult_global_number_of_steps * stepsize)

        Next l

        If frmSystems.mSystem.expressionselected = True Then
            frmSystems.mExpression.SetVariable("t", tfinal)
            mresult_global_final_expression_value = frmSystems.mExpression.EvaluateEquation()
        End If

    End Sub

#End Region

End Class

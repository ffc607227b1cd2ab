' Integrates the selected equations with the fourth-order Runge–Kutta method and fills the form's
' list views with the results. do_RK4_calc repeats the integration while halving the step size and
' writes the end values and end times of each pass into the shared mcompare_global_* arrays.
' do_RK4_result does one pass into the mresult_* arrays. The Fill* routines clear the cancel flag,
' run a calculation, restore the controls and build a table from those shared values only if the
' run was not aborted. During a calculation Application.DoEvents lets the abort button set
' mblnCancelCalculating, and the loops stop as soon as they see it.
Partial Public Class frmNumerics
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds the comparison data. There is one pass per step size, from the base step (pass 0) up
    ''' to the count chosen in cboCompare, and each pass halves the step of the one before. Every
    ''' pass restarts from the initial values and integrates from t_start towards t_end. It then
    ''' stores each selected variable's last value and the time it belongs to in column i of the
    ''' compare arrays. mcompare_global_intWhichStep ends as the index of the last pass that
    ''' finished, which is the row count FillRK4Comparison reads.
    ''' </summary>
    Private Sub do_RK4_calc()
        Dim i As Integer ' envelope for time axis
        Dim j As Integer ' envelope for variables

        Dim num_steps As Integer ' number of steps from (t_start) to (t_end)
        Dim intWhichStep As Integer ' which step is currently being calculated (initial step parameter)
        Dim error_flag As Boolean
        Dim lngNumberOfPoints As Long
        ' Each array holds one of the four RK4 slopes for every equation index: the start of the
        ' interval, the two midpoint estimates, and the end of the interval.
        Dim sngBaseStep(), sngMidPoint1() As Double
        Dim sngMidPoint2(), sngEndOfInterval() As Double
        Dim K1, K2, K3 As Double
        Dim strStepSize As String
        Dim stepsize As Double
        Dim t_start, t_end As Double
        Dim strStarttime As String
        Dim strEndtime As String
        Dim strValueName As String
        Dim sngYLast() As Double
        Dim sngNextY() As Double
        ' sngOld keeps each variable's value from before the most recent step, so after the loop
        ' ends it holds the value at the last time point that was not overshot.
        Dim sngOld() As Double
        ' ReDim(6) makes slots 0 to 6, but every loop below uses only indices 0 to 5.
        ReDim sngOld(6)
        ReDim sngYLast(6)
        ReDim sngNextY(6)
        ReDim sngBaseStep(6)
        ReDim sngMidPoint1(6)
        ReDim sngMidPoint2(6)
        ReDim sngEndOfInterval(6)
        ' The equation objects are prepared before any values are parsed, because every later
        ' SetVariable and EvaluateEquation call goes to frmSystems.mEquation.
        SetSomeEquations()

        ' If the step, start or end text does not parse as a number, the method returns before any
        ' shared array is resized, so the previous results stay in place.
        If Not frmSystems.ValidNumber(frmSystems.mSystem.stepsize, strStepSize) Then Exit Sub
        stepsize = CDbl(strStepSize) '***

        If Not frmSystems.ValidNumber(frmSystems.mSystem.t_start, strStarttime) Then Exit Sub
        t_start = CDbl(strStarttime)
        If Not frmSystems.ValidNumber(frmSystems.mSystem.t_end, strEndtime) Then Exit Sub
        t_end = CDbl(strEndtime)

        ' The compare arrays get one column more than the highest pass index (0 to cboCompare,
        ' then +1), so column i can be written for every pass.
        SetSomeParameterValues()
        ' =================== set time point and value pool markers ========
        ReDim frmNumerics.mcompare_global_end_values(6, CInt(cboCompare.SelectedItem) + 1)
        ReDim frmNumerics.mcompare_global_comparison_times(CInt(cboCompare.SelectedItem) + 1)
        ' The loop bound is cboCompare's value. With 3 selected there are four passes, using h,
        ' h/2, h/4 and h/8.
        For i = 0 To cboCompare.SelectedItem
            mcompare_global_intWhichStep = i
            ' The step is computed from the parsed base step on every pass, not from the previous
            ' pass, so the sign flip made below for a backward run does not carry over. Example: a
            ' base step of 0.1 gives 0.1, 0.05, 0.025 and so on.
            stepsize = CDbl(strStepSize) / (2 ^ (i)) '***
            ' Once a halved step drops below 0.00001, the method stops before this pass stores
            ' anything. The pass index is moved back to the last pass that was completed. With a
            ' base of 0.1, pass 13 (about 1.2e-5) still runs and pass 14 stops.
            If stepsize < CDbl("0.00001") Then       ' check step size
                mcompare_global_intWhichStep = mcompare_global_intWhichStep - 1
                Exit Sub
            End If
            ' The +0.5 rounds the step count before it is stored in a Long. Example: t_start 0,
            ' t_end 1, step 0.3 gives 3.33 + 0.5 = 3.83, stored as 4.
            lngNumberOfPoints = ((t_end - t_start) / stepsize + 0.5)
            ' find number of integration steps
            If lngNumberOfPoints < 0 Then
                ' step can be negative
                lngNumberOfPoints = (0 - (lngNumberOfPoints)) + 1 '***
                ' When t_end is before t_start, the count comes out negative. It is mirrored and
                ' increased by one, and the step is negated so time moves backwards. Example:
                ' start 1, end 0, step 0.3 gives -2.83, stored as -3, which becomes 4 with a step
                ' of -0.3.
                stepsize = -stepsize
            End If
            ' K1 is the half step used for both midpoint stages, and K2 is the h/6 weight of the
            ' final RK4 combination.
            K1 = 0.5 * stepsize
            K2 = (stepsize / 6)
            num_steps = lngNumberOfPoints
            mcompare_global_number_of_steps = num_steps
            error_flag = False
            ' ================== set initial variables =============================
            For j = 0 To 5
                ' Each pass starts again from the parsed initial values, so passes with different
                ' step sizes integrate the same problem. Every active variable is pushed into
                ' every selected equation.
                If frmSystems.mSystem.selected(j) Then
                    For intWhichStep = 0 To 5
                        If frmSystems.mSystem.variables(intWhichStep) Then
                            If Not frmSystems.ValidNumber(frmSystems.mSystem.init_variables(intWhichStep), strValueName) Then Exit Sub
                            sngYLast(intWhichStep) = CDbl(strValueName) '***
                            Dim strName As String
                            strName = ConvertIndexToVariableName(intWhichStep)
                            frmSystems.mEquation(j).SetVariable(strName, sngYLast(intWhichStep))
                        End If
                    Next
                End If
            Next
            ' The loop bound allows up to num_steps + 1 steps. The tolerance test at the bottom
            ' usually ends the loop earlier, once the next time point would pass t_end.
            For intWhichStep = 0 To num_steps
                For j = 0 To 5
                    If frmSystems.mSystem.selected(j) Then
                        ' Stage 1: each selected equation sees the current time and the current
                        ' values of all active variables. Evaluating it gives the slope at the
                        ' start of the interval.
                        frmSystems.mEquation(j).SetVariable("t", t_start + intWhichStep * stepsize)
                        For k As Integer = 0 To 5   'iterate over variables
                            If frmSystems.mSystem.variables(k) Then
                                Dim strName As String
                                strName = ConvertIndexToVariableName(k)
                                frmSystems.mEquation(j).SetVariable(strName, sngYLast(k))
                            End If
                        Next
                    End If
                Next
                For j = 0 To 5
                    If frmSystems.mSystem.selected(j) Then
                        sngBaseStep(j) = frmSystems.mEquation(j).EvaluateEquation()
                    End If
                Next
                For j = 0 To 5
                    If frmSystems.mSystem.selected(j) Then
                        ' Stage 2: time moves half a step forward, and each variable moves half a
                        ' step along the start slope.
                        frmSystems.mEquation(j).SetVariable("t", t_start + intWhichStep * stepsize + K1)
                        For k As Integer = 0 To 5
                            If frmSystems.mSystem.variables(k) Then
                                If Not frmSystems.ValidNumber(frmSystems.mSystem.init_variables(k), strValueName) Then Exit Sub
                                Dim strName As String
                                strName = ConvertIndexToVariableName(k)
                                ' The slope computed for equation k is used as the rate of change
                                ' of variable k. Equations and variables are therefore paired by
                                ' index, so equation j must describe variable j.
                                frmSystems.mEquation(j).SetVariable(strName, sngYLast(k) + K1 * sngBaseStep(k))
                            End If
                        Next
                    End If
                Next
                For j = 0 To 5
                    If frmSystems.mSystem.selected(j) Then
                        sngMidPoint1(j) = frmSystems.mEquation(j).EvaluateEquation()
                    End If
                Next
                For j = 0 To 5
                    If frmSystems.mSystem.selected(j) Then
                        ' Stage 3: the same half step again, this time moving each variable along
                        ' the first midpoint slope.
                        frmSystems.mEquation(j).SetVariable("t", t_start + intWhichStep * stepsize + K1)
                        For k As Integer = 0 To 5
                            If frmSystems.mSystem.variables(k) Then
                                If Not frmSystems.ValidNumber(frmSystems.mSystem.init_variables(k), strValueName) Then Exit Sub
                                Dim strName As String
                                strName = ConvertIndexToVariableName(k)
                                frmSystems.mEquation(j).SetVariable(strName, sngYLast(k) + K1 * sngMidPoint1(k))
                            End If
                        Next
                    End If
                Next
                For j = 0 To 5
                    If frmSystems.mSystem.selected(j) Then
                        sngMidPoint2(j) = frmSystems.mEquation(j).EvaluateEquation()
                    End If
                Next
                For j = 0 To 5
                    If frmSystems.mSystem.selected(j) Then
                        ' Stage 4: time moves to the end of the interval, and each variable moves
                        ' a full step along the second midpoint slope.
                        frmSystems.mEquation(j).SetVariable("t", t_start + (intWhichStep + 1) * stepsize)
                        For k As Integer = 0 To 5
                            If frmSystems.mSystem.variables(k) Then
                                If Not frmSystems.ValidNumber(frmSystems.mSystem.init_variables(k), strValueName) Then Exit Sub
                                Dim strName As String
                                strName = ConvertIndexToVariableName(k)
                                frmSystems.mEquation(j).SetVariable(strName, sngYLast(k) + stepsize * sngMidPoint2(k))
                            End If
                        Next
                    End If
                Next
                For j = 0 To 5
                    If frmSystems.mSystem.selected(j) Then
                        sngEndOfInterval(j) = frmSystems.mEquation(j).EvaluateEquation()
                        ' Standard RK4 weighting: y + h/6·(k1 + 2k2 + 2k3 + k4). Example: slopes
                        ' 1, 2, 2 and 3 with h = 0.3 give y + 0.05·(1 + 8 + 3) = y + 0.6.
                        sngNextY(j) = sngYLast(j) + K2 * (sngBaseStep(j) + 2 * (sngMidPoint1(j) + sngMidPoint2(j)) + sngEndOfInterval(j))
                    End If
                Next
                ' The new values are committed only after every equation has used the old ones, so
                ' one equation's update cannot leak into another's stages within the same step.
                For j = 0 To 5
                    If frmSystems.mSystem.selected(j) Then
                        sngOld(j) = sngYLast(j)
                        sngYLast(j) = sngNextY(j)
                    End If
                Next
                ' DoEvents lets the abort button's handler run between steps. On cancel the method
                ' returns at once, leaving the arrays partly filled, and the caller then skips
                ' building the table.
                Application.DoEvents()
                If frmNumerics.mblnCancelCalculating = True Then
                    Exit Sub
                End If
                ' In this routine the progress bar tracks the pass index, not the step, so it
                ' advances only once per pass.
                SmoothProgressBar1.Value = i

                ' ============= set the time value marker when loop is over =============
                If (t_end > t_start) Then
                    ' The loop ends when the next time point would pass t_end by more than
                    ' mdblTolerance. Example: start 0, end 1, step 0.3. After step 3 the next
                    ' point would be 1.2, which is past 1, so the stored step count becomes 3.
                    If t_end + mdblTolerance < t_start + (intWhichStep + 1) * stepsize Then
                        ' check tolerance
                        mcompare_global_number_of_steps = intWhichStep
                        GoTo MarkEndValue
                    End If
                Else
                    If t_end - mdblTolerance > t_start + (intWhichStep + 1) * stepsize Then
                        mcompare_global_number_of_steps = intWhichStep
                        GoTo MarkEndValue
                    End If
                End If
            Next        ' next intWhichStep
' Control reaches this label either when the tolerance test jumps here or when every step of the
' loop has run.
MarkEndValue:
            For j = 0 To 5
                If frmSystems.mSystem.selected(j) Then
                    ' The value stored is the one from before the last step. In the example above
                    ' that is the value at t = 0.9, not at the overshooting 1.2.
                    frmNumerics.mcompare_global_end_values(j, i) = sngOld(j)
                End If
            Next

            ' The stored time matches the stored values: 0 + 3 × 0.3 = 0.9 in the example. For a
            ' backward run the step is negative, so this time lies below t_start.
            frmNumerics.mcompare_global_comparison_times(i) = t_start + frmNumerics.mcompare_global_number_of_steps * stepsize

            ' ======================================================================
            ShowProgress(i)
        Next      'next i
        ' After all passes, the optional expression is evaluated once at t_end, and its result is
        ' kept for the comparison display.
        If frmSystems.mSystem.expressionselected Then
            ' find last intWhichStep
            frmSystems.mExpression.SetVariable("t", t_end)
            mcompare_global_final_expression_value = frmSystems.mExpression.EvaluateEquation()
        End If
    End Sub
    ''' <summary>
    ''' Runs a single RK4 integration with the unhalved step, using the same stages, stopping rule
    ''' and cancel check as do_RK4_calc. The results go into the mresult_* arrays instead, and only
    ''' column 0 is used.
    ''' </summary>
    Private Sub do_RK4_result()
        Dim i As Integer ' envelope for time axis
        Dim j As Integer ' envelope forvariables

        Dim num_steps As Integer '// number of steps from (t_start) to (t_end)
        Dim intWhichStep As Integer ' which step is currently being calculated (initial step parameter)
        Dim error_flag As Boolean
        Dim lngNumberOfPoints As Long
        Dim sngBaseStep(), sngMidPoint1(), sngMidPoint2(), sngEndOfInterval() As Double
        Dim sngOld(), K1, K2, K3 As Double
        Dim strStepSize As String
        Dim stepsize As Double
        Dim t_start, t_end As Double
        Dim strStarttime As String
        Dim strEndtime As String
        Dim strValueName As String
        Dim sngYLast(), sngNextY() As Double
        ReDim sngOld(6)
        ReDim sngYLast(6)
        ReDim sngNextY(6)
        ReDim sngBaseStep(6)
        ReDim sngMidPoint1(6)
        ReDim sngMidPoint2(6)
        ReDim sngEndOfInterval(6)
        SetSomeEquations()

        If Not frmSystems.ValidNumber(frmSystems.mSystem.stepsize, strStepSize) Then Exit Sub
        stepsize = CDbl(strStepSize)

        If Not frmSystems.ValidNumber(frmSystems.mSystem.t_start, strStarttime) Then Exit Sub
        t_start = CDbl(strStarttime)
        If Not frmSystems.ValidNumber(frmSystems.mSystem.t_end, strEndtime) Then Exit Sub
        t_end = CDbl(strEndtime)

        SetSomeParameterValues()
        ' =================== set time point and value pool markers ========
        ReDim frmNumerics.mresult_global_end_values(6, 1)
        ' The result arrays get two columns, although only column 0 is written by the single pass
        ' below.
        ReDim frmNumerics.mresult_global_comparison_times(1)
        ' The loop runs once, with i = 0, so the step is the parsed base step unchanged.
        For i = 0 To 0
            stepsize = CDbl(strStepSize) / (2 ^ (i))
            If stepsize < CDbl("0.00001") Then       ' check step size
                ' This test can only trigger when the base step itself is below 0.00001.
                mresult_global_intWhichStep = mresult_global_intWhichStep - 1
                Exit Sub
            End If
            lngNumberOfPoints = ((t_end - t_start) / stepsize + 0.5)
            ' find number of integration steps
            If lngNumberOfPoints < 0 Then   ' step can be negative
                lngNumberOfPoints = (0 - (lngNumberOfPoints)) + 1
                stepsize = -stepsize
            End If
            K1 = 0.5 * stepsize
            K2 = (stepsize / 6)
            num_steps = lngNumberOfPoints
            mresult_global_number_of_steps = num_steps
            ' This call comes after the step count is known and before the first step is taken.
            Me.HideControls(num_steps)
            error_flag = False
            ' ================== set initial variables =============================
            For j = 0 To 5
                If frmSystems.mSystem.selected(j) Then
                    For intWhichStep = 0 To 5
                        If frmSystems.mSystem.variables(intWhichStep) Then
                            If Not frmSystems.ValidNumber(frmSystems.mSystem.init_variables(intWhichStep), strValueName) Then Exit Sub
                            sngYLast(intWhichStep) = CDbl(strValueName)
                            Dim strName As String
                            strName = ConvertIndexToVariableName(intWhichStep)
                            frmSystems.mEquation(j).SetVariable(strName, sngYLast(intWhichStep))
                        End If
                    Next
                End If
            Next
            ' The step loop is the same as in do_RK4_calc, except that the progress bar follows
            ' the step index.
            For intWhichStep = 0 To num_steps
                For j = 0 To 5
                    If frmSystems.mSystem.selected(j) Then
                        frmSystems.mEquation(j).SetVariable("t", t_start + intWhichStep * stepsize)
                        For k As Integer = 0 To 5   'iterate over variables
                            If frmSystems.mSystem.variables(k) Then
                                Dim strName As String
                                strName = ConvertIndexToVariableName(k)
                                frmSystems.mEquation(j).SetVariable(strName, sngYLast(k))
                            End If
                        Next
                    End If
                Next
                For j = 0 To 5
                    If frmSystems.mSystem.selected(j) Then
                        sngBaseStep(j) = frmSystems.mEquation(j).EvaluateEquation()
                    End If
                Next
                For j = 0 To 5
                    If frmSystems.mSystem.selected(j) Then
                        frmSystems.mEquation(j).SetVariable("t", t_start + intWhichStep * stepsize + K1)
                        For k As Integer = 0 To 5
                            If frmSystems.mSystem.variables(k) Then
                                If Not frmSystems.ValidNumber(frmSystems.mSystem.init_variables(k), strValueName) Then Exit Sub
                                Dim strName As String
                                strName = ConvertIndexToVariableName(k)
                                frmSystems.mEquation(j).SetVariable(strName, sngYLast(k) + K1 * sngBaseStep(k))
                            End If
                        Next
                    End If
                Next
                For j = 0 To 5
                    If frmSystems.mSystem.selected(j) Then
                        sngMidPoint1(j) = frmSystems.mEquation(j).EvaluateEquation()
                    End If
                Next
                For j = 0 To 5
                    If frmSystems.mSystem.selected(j) Then
                        frmSystems.mEquation(j).SetVariable("t", t_start + intWhichStep * stepsize + K1)
                        For k As Integer = 0 To 5
                            If frmSystems.mSystem.variables(k) Then
                                If Not frmSystems.ValidNumber(frmSystems.mSystem.init_variables(k), strValueName) Then Exit Sub
                                Dim strName As String
                                strName = ConvertIndexToVariableName(k)
                                frmSystems.mEquation(j).SetVariable(strName, sngYLast(k) + K1 * sngMidPoint1(k))
                            End If
                        Next
                    End If
                Next
                For j = 0 To 5
                    If frmSystems.mSystem.selected(j) Then
                        sngMidPoint2(j) = frmSystems.mEquation(j).EvaluateEquation()
                    End If
                Next
                For j = 0 To 5
                    If frmSystems.mSystem.selected(j) Then
                        frmSystems.mEquation(j).SetVariable("t", t_start + (intWhichStep + 1) * stepsize)
                        For k As Integer = 0 To 5
                            If frmSystems.mSystem.variables(k) Then
                                If Not frmSystems.ValidNumber(frmSystems.mSystem.init_variables(k), strValueName) Then Exit Sub
                                Dim strName As String
                                strName = ConvertIndexToVariableName(k)
                                frmSystems.mEquation(j).SetVariable(strName, sngYLast(k) + stepsize * sngMidPoint2(k))
                            End If
                        Next
                    End If
                Next
                For j = 0 To 5
                    If frmSystems.mSystem.selected(j) Then
                        sngEndOfInterval(j) = frmSystems.mEquation(j).EvaluateEquation()
                        sngNextY(j) = sngYLast(j) + K2 * (sngBaseStep(j) + 2 * (sngMidPoint1(j) + sngMidPoint2(j)) + sngEndOfInterval(j))
                    End If
                Next
                For j = 0 To 5
                    If frmSystems.mSystem.selected(j) Then
                        sngOld(j) = sngYLast(j)
                        sngYLast(j) = sngNextY(j)
                    End If
                Next
                Application.DoEvents()
                If frmNumerics.mblnCancelCalculating = True Then
                    Exit Sub
                End If
                ' The bar moves once per integration step here, rather than once per pass as in
                ' do_RK4_calc.
                SmoothProgressBar1.Value = intWhichStep

                ' ============= set the time value marker when loop is over =============
                If (t_end > t_start) Then
                    If t_end + mdblTolerance < t_start + (intWhichStep + 1) * stepsize Then
                        ' check tolerance
                        mresult_global_number_of_steps = intWhichStep
                        GoTo MarkEndValue
                    End If
                Else
                    If t_end - mdblTolerance > t_start + (intWhichStep + 1) * stepsize Then
                        mresult_global_number_of_steps = intWhichStep
                        GoTo MarkEndValue
                    End If
                End If
            Next        ' next intWhichStep
MarkEndValue:
            For j = 0 To 5
                If frmSystems.mSystem.selected(j) Then
                    ' The last value before the overshooting step is stored, which is the value at
                    ' the time stored in mresult_global_comparison_times(0).
                    frmNumerics.mresult_global_end_values(j, i) = sngOld(j)
                End If
            Next
            frmNumerics.mresult_global_comparison_times(i) = t_start + frmNumerics.mresult_global_number_of_steps * stepsize

            ' ======================================================================
        Next      'next i
        If frmSystems.mSystem.expressionselected Then
            ' find last intWhichStep
            frmSystems.mExpression.SetVariable("t", t_end)
            mresult_global_final_expression_value = frmSystems.mExpression.EvaluateEquation()
        End If
    End Sub

    ''' <summary>
    ''' Shows how many passes are done against cboCompare's value. It is called after pass i is
    ''' stored, so with 3 chosen, pass 1 shows "Finished 1 of 3".
    ''' </summary>
    Private Sub ShowProgress(ByVal WhichStep As Integer)
        lblFinished.Text = "Finished " & WhichStep.ToString & " of " & CInt(cboCompare.SelectedItem).ToString
    End Sub
    ''' <summary>
    ''' Shared routine that fills another form's table. It runs the Euler table calculation, then
    ''' writes a title and every mcboFrequency-th step using the shared step count, in the chosen
    ''' font size and weight.
    ''' </summary>
    Public Shared Sub FillEulerBox(ByVal F As frmNewton)
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        ' =============================================
        do_euler_table()
        F.lvwTable.Clear()

        ' font
        If mcboBold.Checked Then
            F.lvwTable.Font = New Font("Courier New", CType(mcboFontSize.SelectedItem, Single), System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Else
            F.lvwTable.Font = New Font("Courier New", CType(mcboFontSize.SelectedItem, Single), System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        End If

        MakeTitleForPrinting(F)

        Dim i As Integer
        For i = 0 To mtable_global_number_of_steps
            ' Only steps whose index divides evenly by the frequency get a row. A frequency of 5
            ' over steps 0 to 12 prints rows 0, 5 and 10.
            If (i Mod CType(mcboFrequency.SelectedItem, Integer)) = 0 Then
                MakeLineForPrinting(F, i)
            End If
        Next
        ' =============================================
        Dim Cols As System.Windows.Forms.ColumnHeader

        ' The first column keeps its width, and every other column is set to -1, which makes a
        ' ListView column size itself to its longest item.
        i = 0
        For Each Cols In F.lvwTable.Columns
            If i <> 0 Then
                Cols.Width = -1
            Else
                i = 1
            End If
        Next

        System.Windows.Forms.Cursor.Current = Cursors.Arrow
    End Sub
    ''' <summary>
    ''' Same flow as FillEulerBox, but with the Heun table calculation and a Heun form.
    ''' </summary>
    Public Shared Sub FillHeunBox(ByVal F As frmHeun)
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        ' =============================================
        do_heun_table()
        F.lvwTable.Clear()

        ' font
        If mcboBold.Checked Then
            F.lvwTable.Font = New Font("Courier New", CType(mcboFontSize.SelectedItem, Single), System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Else
            F.lvwTable.Font = New Font("Courier New", CType(mcboFontSize.SelectedItem, Single), System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        End If

        MakeTitleForPrinting(F)

        Dim i As Integer
        For i = 0 To mtable_global_number_of_steps
            If (i Mod CType(mcboFrequency.SelectedItem, Integer)) = 0 Then
                MakeLineForPrinting(F, i)
            End If
        Next
        ' =============================================
        Dim Cols As System.Windows.Forms.ColumnHeader

        i = 0
        For Each Cols In F.lvwTable.Columns
            If i <> 0 Then
                Cols.Width = -1
            Else
                i = 1
            End If
        Next

        System.Windows.Forms.Cursor.Current = Cursors.Arrow
    End Sub
    ''' <summary>
    ''' The cancel flag is cleared before the run, so an earlier abort does not stop this one.
    ''' </summary>
    Private Sub FillEulerResultTable()
        ' main procedure to fill Euler result table
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        mblnCancelCalculating = False
        do_euler_result() '***
        Me.ShowControls()
        System.Windows.Forms.Cursor.Current = Cursors.Arrow
        ' When the run was aborted, the result table is left unbuilt and mblnNoResultsCalculated
        ' records that no valid results exist.
        If mblnCancelCalculating = True Then
            mblnNoResultsCalculated = True
            Exit Sub
        Else
            mblnNoResultsCalculated = False
        End If
        ' =============================================
        If mcboBold.Checked Then
            lvwResult.Font = New Font("Courier New", CType(mcboFontSize.SelectedItem, Single), System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Else
            lvwResult.Font = New Font("Courier New", CType(mcboFontSize.SelectedItem, Single), System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        End If
        ' =============================================
        Me.MakeListViewResultTitle()
        ' The title is made before the lines, so the columns exist when the lines are added and
        ' when the widths are set below.
        Me.MakeNewListViewResultLines()
        ' =============================================
        Dim Cols As System.Windows.Forms.ColumnHeader
        Dim i As Integer
        i = 0
        For Each Cols In lvwResult.Columns
            If i <> 0 Then
                Cols.Width = -1
            Else
                i = 1
            End If
        Next
    End Sub
    ''' <summary>
    ''' Same sequence as FillEulerResultTable, but using the Heun result calculation.
    ''' </summary>
    Private Sub FillHeunResultTable()
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        mblnCancelCalculating = False
        do_heun_result() '***
        Me.ShowControls()
        System.Windows.Forms.Cursor.Current = Cursors.Arrow
        If mblnCancelCalculating = True Then
            mblnNoResultsCalculated = True
            Exit Sub
        Else
            mblnNoResultsCalculated = False
        End If
        ' =============================================
        If mcboBold.Checked Then
            lvwResult.Font = New Font("Courier New", CType(mcboFontSize.SelectedItem, Single), System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Else
            lvwResult.Font = New Font("Courier New", CType(mcboFontSize.SelectedItem, Single), System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        End If
        ' =============================================
        Me.MakeListViewResultTitle()
        Me.MakeNewListViewResultLines()
        ' =============================================
        Dim Cols As System.Windows.Forms.ColumnHeader
        Dim i As Integer
        i = 0
        For Each Cols In lvwResult.Columns
            If i <> 0 Then
                Cols.Width = -1
            Else
                i = 1
            End If
        Next
    End Sub
    ''' <summary>
    ''' Same sequence as FillEulerResultTable, but using do_RK4_result, so the lines come from the
    ''' mresult_* arrays it fills.
    ''' </summary>
    Private Sub FillRK4ResultTable()
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        mblnCancelCalculating = False
        do_RK4_result() '***
        Me.ShowControls()
        System.Windows.Forms.Cursor.Current = Cursors.Arrow
        If mblnCancelCalculating = True Then
            mblnNoResultsCalculated = True
            Exit Sub
        Else
            mblnNoResultsCalculated = False
        End If
        ' =============================================
        If mcboBold.Checked Then
            lvwResult.Font = New Font("Courier New", CType(mcboFontSize.SelectedItem, Single), System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Else
            lvwResult.Font = New Font("Courier New", CType(mcboFontSize.SelectedItem, Single), System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        End If
        ' =============================================
        Me.MakeListViewResultTitle()
        Me.MakeNewListViewResultLines()
        ' =============================================
        Dim Cols As System.Windows.Forms.ColumnHeader
        Dim i As Integer
        i = 0
        For Each Cols In lvwResult.Columns
            If i <> 0 Then
                Cols.Width = -1
            Else
                i = 1
            End If
        Next
    End Sub
    ''' <summary>
    ''' Locks the form with HideControls, runs the Euler comparison calculation, and unlocks the
    ''' form again. After that it builds one comparison line per completed pass, unless the run was
    ''' aborted.
    ''' </summary>
    Private Sub FillEulerComparison()
        ' main procedure to fill comparison table
        mblnCancelCalculating = False
        Me.HideControls()
        do_euler_calc() '***
        Me.ShowControls()
        ' mblnNoComparisonCalculated records whether the comparison data can be shown. It is set
        ' to True on abort, and the table is then not rebuilt.
        If mblnCancelCalculating = True Then
            mblnNoComparisonCalculated = True
            Exit Sub
        Else
            mblnNoComparisonCalculated = False
        End If
        ' =============================================
        If mcboBold.Checked Then
            lvwComparison.Font = New Font("Courier New", CType(mcboFontSize.SelectedItem, Single), System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Else
            lvwComparison.Font = New Font("Courier New", CType(mcboFontSize.SelectedItem, Single), System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        End If
        lblComparison.Text = "Comparison by step size (Euler)"
        ' =============================================
        Me.MakeListViewComparisonTitle()
        ' The last error value is set to NaN before the first line is made, so no value left from
        ' an earlier fill is there when the lines are built.
        mdblLastErrorValue = Double.NaN
        Dim i As Integer
        ' The row count comes from the last completed pass index, so a run stopped early by a
        ' too-small step shows only the passes that finished.
        For i = 0 To mcompare_global_intWhichStep
            Me.MakeListViewComparisonLine(i)
        Next
        ' =============================================
        Dim Cols As System.Windows.Forms.ColumnHeader
        i = 0
        For Each Cols In lvwComparison.Columns
            If i <> 0 Then
                Cols.Width = -1
            Else
                i = 1
            End If
        Next
    End Sub
    ''' <summary>
    ''' Same sequence as FillEulerComparison, but with the Heun calculation and label.
    ''' </summary>
    Private Sub FillHeunComparison()
        ' main procedure to fill comparison table
        mblnCancelCalculating = False
        Me.HideControls()
        do_heun_calc() '***
        Me.ShowControls()
        If mblnCancelCalculating = True Then
            mblnNoComparisonCalculated = True
            Exit Sub
        Else
            mblnNoComparisonCalculated = False
        End If
        ' =============================================
        If mcboBold.Checked Then
            lvwComparison.Font = New Font("Courier New", CType(mcboFontSize.SelectedItem, Single), System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Else
            lvwComparison.Font = New Font("Courier New", CType(mcboFontSize.SelectedItem, Single), System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        End If
        lblComparison.Text = "Comparison by step size (Heun)"
        ' =============================================
        Me.MakeListViewComparisonTitle()
        mdblLastErrorValue = Double.NaN
        Dim i As Integer
        For i = 0 To mcompare_global_intWhichStep
            Me.MakeListViewComparisonLine(i)
        Next
        ' =============================================
        Dim Cols As System.Windows.Forms.ColumnHeader
        i = 0
        For Each Cols In lvwComparison.Columns
            If i <> 0 Then
                Cols.Width = -1
            Else
                i = 1
            End If
        Next
    End Sub
    ''' <summary>
    ''' Same sequence as FillEulerComparison, but using do_RK4_calc, whose pass columns and end
    ''' times become the rows.
    ''' </summary>
    Private Sub FillRK4Comparison()
        ' main procedure to fill comparison table
        mblnCancelCalculating = False
        Me.HideControls()
        do_RK4_calc() '***
        Me.ShowControls()
        If mblnCancelCalculating = True Then
            mblnNoComparisonCalculated = True
            Exit Sub
        Else
            mblnNoComparisonCalculated = False
        End If
        ' =============================================
        If mcboBold.Checked Then
            lvwComparison.Font = New Font("Courier New", CType(mcboFontSize.SelectedItem, Single), System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Else
            lvwComparison.Font = New Font("Courier New", CType(mcboFontSize.SelectedItem, Single), System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        End If
        lblComparison.Text = "Comparison by step size (RK4)"
        ' =============================================
        Me.MakeListViewComparisonTitle()
        mdblLastErrorValue = Double.NaN
        Dim i As Integer
        For i = 0 To mcompare_global_intWhichStep
            Me.MakeListViewComparisonLine(i)
        Next
        ' =============================================
        Dim Cols As System.Windows.Forms.ColumnHeader
        i = 0
        For Each Cols In lvwComparison.Columns
            If i <> 0 Then
                Cols.Width = -1
            Else
                i = 1
            End If
        Next
    End Sub
    ''' <summary>
    ''' Prepares the form for a long calculation. It shows and resets the progress bar and the abort
    ''' button, and blanks the status label. It also disables the buttons that could start another
    ''' run or close the form.
    ''' </summary>
    Private Sub HideControls()
        SmoothProgressBar1.Visible = True
        Me.SmoothProgressBar1.Minimum = 0
        ' The range is cboCompare's value + 1, so a pass-indexed value from do_RK4_calc (0 to
        ' cboCompare) always fits within it.
        Me.SmoothProgressBar1.Maximum = CInt(cboCompare.SelectedItem) + 1
        Me.SmoothProgressBar1.Step = 1
        Me.SmoothProgressBar1.Value = 0
        ' ==========
        btnAbort.Visible = True
        lblFinished.Visible = True
        lblFinished.Text = ""
        btnApply.Enabled = False
        btnFocus.Enabled = False
        btnCancel.Enabled = False
        btnShowODEs.Enabled = False
        btnCloseTables.Enabled = False
        ' The window's close button is disabled along with the other buttons, which leaves abort
        ' as the only way to stop a run in progress.
        DisableCloseButton()
        ' ===========
    End Sub
End Class

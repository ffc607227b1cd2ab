' Integrates up to six first-order equations numerically, plots an explicit expression in t, clips
' points to the window border and draws direction-field marks, all through shared state on the
' form. Every plotting routine reads its step size, start time and end time from mSystem, loads
' parameter values through SetSomeParameterValues, then walks forward one step at a time and adds
' a line segment per step to the GraphicsPath it is given. mintXIndex and mintYIndex choose what
' each axis shows: 6 means time, and 0 to 5 name a state variable. A curve ends early when a point
' leaves the window or IsANumber rejects a value. SetSomeEquations has to be run before any
' evaluation so that the mEquation slots and mExpression hold their text.
Option Strict Off
Option Explicit On
Partial Public Class frmPlot1
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Loads equation text into each selected mEquation slot, and loads the expression text into
    ''' mExpression when that option is on. Unselected slots keep whatever equation they held
    ''' before.
    ''' </summary>
    Public Shared Sub SetSomeEquations()

        Dim d As Integer
        For d = 0 To 5
            If mSystem.selected(d) = True Then
                mEquation(d).SetEquation(mSystem.equation(d))
            End If
        Next d

        If mSystem.expressionselected = True Then
            mExpression.SetEquation(mSystem.expression)
        End If

    End Sub

    ''' <summary>
    ''' Sends every enabled parameter, of the 20 parameter indices, to each selected equation and
    ''' also to the expression. Values are set by name, using the name that
    ''' ConvertIndexToParameterName returns for the index.
    ''' </summary>
    Public Shared Sub SetSomeParameterValues()

        Dim c As Integer
        Dim d As Integer
        Dim pname As String
        Dim pval As String

        For d = 0 To 5
            If mSystem.selected(d) = True Then
                For c = 0 To 19
                    pname = frmNumerics.ConvertIndexToParameterName(c)
                    If mSystem.parameters(c) = True Then
                        ' An invalid parameter value ends the whole routine, so any equations and
                        ' parameters not yet reached keep their earlier values.
                        If frmSystems.ValidNumber(mSystem.init_parameters(c), pval) = 0 Then
                            Exit Sub
                        End If
                        mEquation(d).SetVariable(pname, CDbl(pval))
                        ' mExpression gets its parameters only inside the loop over selected
                        ' equation slots. If no slot is selected, the expression receives no
                        ' parameter values here.
                        If mSystem.expressionselected = True Then
                            mExpression.SetVariable(pname, CDbl(pval))
                        End If
                    End If
                Next c
            End If
        Next d
    End Sub

    ''' <summary>
    ''' Traces one solution curve with the explicit Euler method, starting from the initial values
    ''' in mSystem. Slot ij's equation serves as the rate of change of variable ij, because each
    ''' step adds that slope to the same index.
    ''' </summary>
    Public Shared Sub do_euler_method(ByVal PG As Graphics, _
    ByVal myPen As Pen, ByRef Solution As Drawing2D.GraphicsPath, ByVal World As Drawing2D.Matrix)

        Dim ij As Integer
        Dim i As Integer
        Dim j As Integer
        Dim k As Long
        Dim index As Integer
        Dim slope(6) As Double
        Dim oldvar_values(6) As Double
        Dim newvar_values(6) As Double
        Dim stepsize As Double
        Dim stepsize_string As String
        Dim oldtime As Double
        Dim lasttime As Double
        Dim pvar As String
        Dim xvalue0 As Double
        Dim yvalue0 As Double
        Dim xvalue1 As Double
        Dim yvalue1 As Double
        Dim variable_index(6) As Double

        ' ValidNumber returns 0 for bad input and otherwise passes back the checked text, which is
        ' reused here for all three time settings. A failure at any of them means nothing is
        ' drawn.
        If frmSystems.ValidNumber(mSystem.stepsize, stepsize_string) = 0 Then
            Exit Sub
        End If
        stepsize = CDbl(stepsize_string)

        If frmSystems.ValidNumber(mSystem.t_start, stepsize_string) = 0 Then
            Exit Sub
        End If
        oldtime = CDbl(stepsize_string)

        If frmSystems.ValidNumber(mSystem.t_end, stepsize_string) = 0 Then
            Exit Sub
        End If
        lasttime = CDbl(stepsize_string)
        ' The assignment to Long rounds to the nearest integer, with halves going to the even
        ' number. For example, t_start 0, t_end 2 and step 0.5 give 4 + 0.5 = 4.5, which becomes
        ' 4. A zero step size makes the quotient infinite or NaN, and the conversion then throws
        ' OverflowException.
        k = (lasttime - oldtime) / stepsize + 0.5
        ' If t_end and the step size point in opposite directions, the count is made positive and
        ' the step's sign is flipped so that time runs toward t_end. For example, t_start 0, t_end
        ' -2 and step 0.5 give -3.5, which becomes -4; k is then 5 and the step is -0.5.
        If (k < 0) Then
            k = -k + 1
            stepsize = -stepsize
        End If
        index = k
        '
        Call SetSomeParameterValues()
        '
        For ij = 0 To 5
            ' Every enabled variable is parsed into oldvar_values and sent to each selected
            ' equation. Variables whose slot is not selected are never updated later, so they stay
            ' constant for the whole curve.
            If (mSystem.selected(ij) = True) Then
                For i = 0 To 5
                    If (mSystem.variables(i) = True) Then
                        If frmSystems.ValidNumber(mSystem.init_variables(i), stepsize_string) = 0 Then
                            Exit Sub
                        End If
                        oldvar_values(i) = CDbl(stepsize_string)
                        pvar = frmNumerics.ConvertIndexToVariableName(i)
                        mEquation(ij).SetVariable(pvar, oldvar_values(i))
                    End If
                Next i
            End If
        Next ij

        ' An axis index of 6 plots time; any other value plots the variable at that index.
        If mintXIndex = 6 Then
            xvalue0 = oldtime
        Else
            xvalue0 = oldvar_values(mintXIndex)
        End If
        If mintYIndex = 6 Then
            yvalue0 = oldtime
        Else
            yvalue0 = oldvar_values(mintYIndex)
        End If

        ' The loop runs index + 1 times, and each pass draws one segment from time oldtime +
        ' i*step to oldtime + (i+1)*step. With the 0-to-2 example above, the last segment ends at
        ' t = 2.5.
        For i = 0 To index
            '
            If OutsideWindow(xvalue0, yvalue0) Then
                Exit Sub
            End If
            ' Each selected equation receives the current time and the full current state, because
            ' any equation may depend on any variable.
            For ij = 0 To 5
                If (mSystem.selected(ij) = True) Then
                    mEquation(ij).SetVariable("t", (oldtime + i * stepsize))
                    For j = 0 To 5
                        If (mSystem.variables(j) = True) Then
                            pvar = frmNumerics.ConvertIndexToVariableName(j)
                            mEquation(ij).SetVariable(pvar, oldvar_values(j))
                        End If
                    Next j
                End If
            Next ij
            '
            For ij = 0 To 5
                If (mSystem.selected(ij) = True) Then
                    ' The evaluation goes no further if IsANumber rejects the text form of a slope
                    ' or of a new value. Any segments already added stay in the path.
                    slope(ij) = mEquation(ij).EvaluateEquation()
                    If IsANumber(slope(ij).ToString) = False Then
                        Exit Sub
                    End If
                    ' For example, with dy/dt = y, y = 1 and step 0.1, the new value is 1 + 0.1*1
                    ' = 1.1.
                    newvar_values(ij) = oldvar_values(ij) + stepsize * slope(ij)
                    If IsANumber(newvar_values(ij).ToString) = False Then
                        Exit Sub
                    End If
                End If
            Next ij
            ' 
            For ij = 0 To 5
                If (mSystem.selected(ij) = True) Then
                    ' mFinalVariableValues and mFinalTime record the state at the start of this
                    ' step, not at its end. After the loop they therefore hold the last point from
                    ' which a step was taken.
                    variable_index(ij) = oldvar_values(ij)
                    oldvar_values(ij) = newvar_values(ij)
                    mFinalVariableValues(ij) = variable_index(ij)
                End If
            Next ij
            '
            '
            mFinalTime = (oldtime + i * stepsize)
            '
            If (mintXIndex = 6) Then
                ' When an axis is time, the segment's end uses the time at the end of the step, so
                ' that it matches newvar_values.
                xvalue1 = (oldtime + (i + 1) * stepsize)
            Else
                xvalue1 = newvar_values(mintXIndex)
            End If
            If (mintYIndex = 6) Then
                yvalue1 = (oldtime + (i + 1) * stepsize)
            Else
                yvalue1 = newvar_values(mintYIndex)
            End If
            '
            If OutsideWindow(xvalue1, yvalue1) Then
                Exit Sub
            End If
            ' A segment is added only when both of its ends are inside the window. The points are
            ' narrowed to Single for GraphicsPath.
            Solution.AddLine(CSng(xvalue0), CSng(yvalue0), CSng(xvalue1), CSng(yvalue1))
            ' The end of this segment becomes the start of the next one, which keeps the path
            ' continuous.
            xvalue0 = xvalue1
            yvalue0 = yvalue1
        Next i
    End Sub

    ''' <summary>
    ''' Traces a solution curve with Heun's method: an Euler predictor followed by the average of
    ''' the slopes at both ends of the step. The time setup, the axis choice and the stopping rules
    ''' are the same as in do_euler_method.
    ''' </summary>
    Public Shared Sub do_heun_method(ByVal PG As Graphics, _
    ByVal myPen As Pen, ByRef Solution As Drawing2D.GraphicsPath, ByVal World As Drawing2D.Matrix)

        Dim ij As Integer
        Dim i As Integer
        Dim j As Integer
        Dim k As Long
        Dim index As Integer
        Dim slope(6) As Double
        Dim predicted_slope(6) As Double
        Dim oldvar_values(6) As Double
        Dim newvar_values(6) As Double
        Dim stepsize As Double
        Dim stepsize_string As String
        Dim oldtime As Double
        Dim lasttime As Double
        Dim pvar As String
        Dim xvalue0 As Double
        Dim yvalue0 As Double
        Dim xvalue1 As Double
        Dim yvalue1 As Double
        Dim variable_index(6) As Double

        If frmSystems.ValidNumber(mSystem.stepsize, stepsize_string) = 0 Then
            Exit Sub
        End If
        stepsize = CDbl(stepsize_string)

        If frmSystems.ValidNumber(mSystem.t_start, stepsize_string) = 0 Then
            Exit Sub
        End If
        oldtime = CDbl(stepsize_string)

        If frmSystems.ValidNumber(mSystem.t_end, stepsize_string) = 0 Then
            Exit Sub
        End If
        ' With Option Strict Off, the string is converted implicitly to a Double here.
        lasttime = stepsize_string
        '
        k = (lasttime - oldtime) / stepsize + 0.5
        If (k < 0) Then
            k = -k + 1
            stepsize = -stepsize
        End If
        index = k
        ' The step count is also stored in global_number_of_steps for other code to read.
        global_number_of_steps = index

        ' Half the step size weights each of the two slopes in the trapezoid average.
        Dim delta_t As Double = 0.5 * stepsize
        Call SetSomeParameterValues()
        '
        '
        Dim bHasConverged As Boolean = False
        For ij = 0 To 5
            If (mSystem.selected(ij) = True) Then
                For i = 0 To 5
                    If (mSystem.variables(i) = True) Then
                        If frmSystems.ValidNumber(mSystem.init_variables(i), stepsize_string) = 0 Then
                            Exit Sub
                        End If
                        oldvar_values(i) = CDbl(stepsize_string)
                        pvar = frmNumerics.ConvertIndexToVariableName(i)
                        mEquation(ij).SetVariable(pvar, oldvar_values(i))
                    End If
                Next i
            End If
        Next ij

        If (mintXIndex = 6) Then
            xvalue0 = oldtime
        Else
            xvalue0 = oldvar_values(mintXIndex)
        End If
        If (mintYIndex = 6) Then
            yvalue0 = oldtime
        Else
            yvalue0 = oldvar_values(mintYIndex)
        End If

        For i = 0 To index
            '
            If OutsideWindow(xvalue0, yvalue0) Then
                Exit Sub
            End If
            '
            For ij = 0 To 5
                If (mSystem.selected(ij) = True) Then
                    mEquation(ij).SetVariable("t", (oldtime + i * stepsize))
                    For j = 0 To 5
                        If (mSystem.variables(j) = True) Then
                            pvar = frmNumerics.ConvertIndexToVariableName(j)
                            mEquation(ij).SetVariable(pvar, oldvar_values(j))
                        End If
                    Next j
                End If
            Next ij
            '
            '
            For ij = 0 To 5
                If (mSystem.selected(ij) = True) Then
                    slope(ij) = mEquation(ij).EvaluateEquation()
                    If IsANumber(slope(ij).ToString) = False Then
                        Exit Sub
                    End If
                End If
            Next ij
            For ij = 0 To 5
                If (mSystem.selected(ij) = True) Then
                    ' The predictor places every variable at old + step*slope(j) at the
                    ' end-of-step time. Variables whose slot is unselected have a slope of 0 in
                    ' this array, so they do not move.
                    mEquation(ij).SetVariable("t", (oldtime + (i + 1) * stepsize))
                    For j = 0 To 5
                        If (mSystem.variables(j) = True) Then
                            If frmSystems.ValidNumber(mSystem.init_variables(j), stepsize_string) = 0 Then
                                Exit Sub
                            End If
                            pvar = frmNumerics.ConvertIndexToVariableName(j)
                            mEquation(ij).SetVariable(pvar, oldvar_values(j) + stepsize * slope(j))
                        End If
                    Next j
                End If
            Next ij
            For ij = 0 To 5
                If (mSystem.selected(ij) = True) Then
                    predicted_slope(ij) = mEquation(ij).EvaluateEquation()
                    If IsANumber(predicted_slope(ij).ToString) = False Then
                        Exit Sub
                    End If
                    ' For example, with dy/dt = y, y = 1 and step 0.1, the slope is 1 and the
                    ' predicted y is 1.1, giving a predicted slope of 1.1. The new value is 1 +
                    ' 0.05*(1 + 1.1) = 1.105.
                    newvar_values(ij) = oldvar_values(ij) + delta_t * (slope(ij) + predicted_slope(ij))
                    If IsANumber(newvar_values(ij).ToString) = False Then
                        Exit Sub
                    End If
                End If
            Next ij
            For ij = 0 To 5
                If (mSystem.selected(ij) = True) Then
                    variable_index(ij) = oldvar_values(ij)
                    oldvar_values(ij) = newvar_values(ij)
                    mFinalVariableValues(ij) = variable_index(ij)
                End If
            Next ij

            ' As in the Euler routine, the recorded time and values belong to the start of the
            ' step.
            mFinalTime = (oldtime + i * stepsize)
            '
            If (mintXIndex = 6) Then
                xvalue1 = (oldtime + (i + 1) * stepsize)
            Else
                xvalue1 = newvar_values(mintXIndex)
            End If
            If (mintYIndex = 6) Then
                yvalue1 = (oldtime + (i + 1) * stepsize)
            Else
                yvalue1 = newvar_values(mintYIndex)
            End If
            '
            If OutsideWindow(xvalue1, yvalue1) Then
                Exit Sub
            End If
            Solution.AddLine(CSng(xvalue0), CSng(yvalue0), CSng(xvalue1), CSng(yvalue1))
            xvalue0 = xvalue1
            yvalue0 = yvalue1
        Next i
    End Sub

    ''' <summary>
    ''' Traces a solution curve with the classical fourth-order Runge-Kutta method. It takes four
    ''' slope evaluations per step and shares its setup, axis handling and stopping rules with the
    ''' other two solvers.
    ''' </summary>
    Public Shared Sub do_RK4_method(ByVal PG As Graphics, _
    ByVal myPen As Pen, ByRef Solution As Drawing2D.GraphicsPath, ByVal World As Drawing2D.Matrix)

        Dim ij As Integer
        Dim i As Integer
        Dim j As Integer
        Dim k As Long
        Dim index As Integer
        Dim slope(6) As Double
        Dim predicted_slope(6) As Double
        Dim predicted_slope1(6) As Double
        Dim predicted_slope2(6) As Double
        Dim oldvar_values(6) As Double
        Dim newvar_values(6) As Double
        Dim stepsize As Double
        Dim stepsize_string As String
        Dim oldtime As Double
        Dim lasttime As Double
        Dim pvar As String
        Dim xvalue0 As Double
        Dim yvalue0 As Double
        Dim xvalue1 As Double
        Dim yvalue1 As Double
        Dim variable_index(6) As Double

        If frmSystems.ValidNumber(mSystem.stepsize, stepsize_string) = 0 Then
            Exit Sub
        End If
        stepsize = CDbl(stepsize_string)

        If frmSystems.ValidNumber(mSystem.t_start, stepsize_string) = 0 Then
            Exit Sub
        End If
        oldtime = CDbl(stepsize_string)

        If frmSystems.ValidNumber(mSystem.t_end, stepsize_string) = 0 Then
            Exit Sub
        End If
        lasttime = stepsize_string

        k = (lasttime - oldtime) / stepsize + 0.5
        If (k < 0) Then
            k = -k + 1
            stepsize = -stepsize
        End If
        ' delta_t is half a step and is used for the two midpoint stages; delta_t1 is a sixth of a
        ' step and weights the final combination.
        Dim delta_t As Double = 0.5 * stepsize
        Dim delta_t1 As Double = stepsize / 6
        index = k
        global_number_of_steps = index

        Call SetSomeParameterValues()

        Dim bHasConverged As Boolean = False
        For ij = 0 To 5
            If (mSystem.selected(ij) = True) Then
                For i = 0 To 5
                    If (mSystem.variables(i) = True) Then
                        If frmSystems.ValidNumber(mSystem.init_variables(i), stepsize_string) = 0 Then
                            Exit Sub
                        End If
                        oldvar_values(i) = CDbl(stepsize_string)
                        pvar = frmNumerics.ConvertIndexToVariableName(i)
                        mEquation(ij).SetVariable(pvar, oldvar_values(i))
                    End If
                Next i
            End If
        Next ij

        If (mintXIndex = 6) Then
            xvalue0 = oldtime
        Else
            xvalue0 = oldvar_values(mintXIndex)
        End If
        If (mintYIndex = 6) Then
            yvalue0 = oldtime
        Else
            yvalue0 = oldvar_values(mintYIndex)
        End If

        For i = 0 To index
            '
            If OutsideWindow(xvalue0, yvalue0) Then
                Exit Sub
            End If

            '
            For ij = 0 To 5
                If (mSystem.selected(ij) = True) Then
                    mEquation(ij).SetVariable("t", (oldtime + i * stepsize))
                    For j = 0 To 5
                        If (mSystem.variables(j) = True) Then
                            pvar = frmNumerics.ConvertIndexToVariableName(j)
                            mEquation(ij).SetVariable(pvar, oldvar_values(j))
                        End If
                    Next j
                End If
            Next ij
            For ij = 0 To 5
                If (mSystem.selected(ij) = True) Then
                    slope(ij) = mEquation(ij).EvaluateEquation()
                    If IsANumber(slope(ij).ToString) = False Then
                        Exit Sub
                    End If
                End If
            Next ij
            For ij = 0 To 5
                If (mSystem.selected(ij) = True) Then
                    ' The second stage evaluates at the midpoint time, with the state advanced
                    ' half a step along the first slope.
                    mEquation(ij).SetVariable("t", (oldtime + i * stepsize + delta_t))
                    For j = 0 To 5
                        If (mSystem.variables(j) = True) Then
                            If frmSystems.ValidNumber(mSystem.init_variables(j), stepsize_string) = 0 Then
                                Exit Sub
                            End If
                            pvar = frmNumerics.ConvertIndexToVariableName(j)
                            mEquation(ij).SetVariable(pvar, oldvar_values(j) + delta_t * slope(j))
                        End If
                    Next j
                End If
            Next ij
            For ij = 0 To 5
                If (mSystem.selected(ij) = True) Then
                    predicted_slope(ij) = mEquation(ij).EvaluateEquation()
                    If IsANumber(predicted_slope(ij).ToString) = False Then
                        Exit Sub
                    End If
                End If
            Next ij
            For ij = 0 To 5
                If (mSystem.selected(ij) = True) Then
                    ' The third stage again uses the midpoint, but advances the state along the
                    ' second-stage slope.
                    mEquation(ij).SetVariable("t", (oldtime + i * stepsize + delta_t))
                    For j = 0 To 5
                        If (mSystem.variables(j) = True) Then
                            If frmSystems.ValidNumber(mSystem.init_variables(j), stepsize_string) = 0 Then
                                Exit Sub
                            End If
                            pvar = frmNumerics.ConvertIndexToVariableName(j)
                            mEquation(ij).SetVariable(pvar, oldvar_values(j) + delta_t * predicted_slope(j))
                        End If
                    Next j
                End If
            Next ij
            For ij = 0 To 5
                If (mSystem.selected(ij) = True) Then
                    predicted_slope1(ij) = mEquation(ij).EvaluateEquation()
                    If IsANumber(predicted_slope1(ij).ToString) = False Then
                        Exit Sub
                    End If
                End If
            Next ij
            For ij = 0 To 5
                If (mSystem.selected(ij) = True) Then
                    ' The fourth stage uses the end-of-step time, with the state advanced a full
                    ' step along the third-stage slope.
                    mEquation(ij).SetVariable("t", (oldtime + (i + 1) * stepsize))
                    For j = 0 To 5
                        If (mSystem.variables(j) = True) Then
                            If frmSystems.ValidNumber(mSystem.init_variables(j), stepsize_string) = 0 Then
                                Exit Sub
                            End If
                            pvar = frmNumerics.ConvertIndexToVariableName(j)
                            mEquation(ij).SetVariable(pvar, oldvar_values(j) + stepsize * predicted_slope1(j))
                        End If
                    Next j
                End If
            Next ij
            '
            For ij = 0 To 5
                If (mSystem.selected(ij) = True) Then
                    predicted_slope2(ij) = mEquation(ij).EvaluateEquation()
                    If IsANumber(predicted_slope2(ij).ToString) = False Then
                        Exit Sub
                    End If
                    ' For example, with dy/dt = y, y = 1 and step 0.1, the slopes are 1, 1.05,
                    ' 1.0525 and 1.10525. Their weighted sum is 6.31025, and y becomes 1 +
                    ' 0.1/6*6.31025 ≈ 1.1051708.
                    newvar_values(ij) = oldvar_values(ij) + delta_t1 * (slope(ij) + 2 * (predicted_slope(ij) + predicted_slope1(ij)) + predicted_slope2(ij))
                    If IsANumber(newvar_values(ij).ToString) = False Then
                        Exit Sub
                    End If
                End If
            Next ij
            For ij = 0 To 5
                If (mSystem.selected(ij) = True) Then
                    variable_index(ij) = oldvar_values(ij)
                    oldvar_values(ij) = newvar_values(ij)
                    mFinalVariableValues(ij) = variable_index(ij)
                End If
            Next ij

            '
            mFinalTime = (oldtime + i * stepsize)
            '
            If (mintXIndex = 6) Then
                xvalue1 = (oldtime + (i + 1) * stepsize)
            Else
                xvalue1 = newvar_values(mintXIndex)
            End If
            If (mintYIndex = 6) Then
                yvalue1 = (oldtime + (i + 1) * stepsize)
            Else
                yvalue1 = newvar_values(mintYIndex)
            End If
            '
            If OutsideWindow(xvalue1, yvalue1) Then
                Exit Sub
            End If
            Solution.AddLine(CSng(xvalue0), CSng(yvalue0), CSng(xvalue1), CSng(yvalue1))
            xvalue0 = xvalue1
            yvalue0 = yvalue1
        Next i
    End Sub

    ''' <summary>
    ''' Moves the second point along the line from (x1, y1) to the window edge it has crossed, using
    ''' the bounds typed into the four limit text boxes. Only x2 and y2 can change.
    ''' </summary>
    Public Shared Sub ChangePointToBorder(ByVal x1 As Double, _
    ByVal y1 As Double, ByRef x2 As Double, ByRef y2 As Double)

        'y = m (x - x1) + y1
        Dim m As Double
        Dim strXmin As String
        Dim strXmax As String

        'x2, y2 need to be checked for being outside the window
        If frmSystems.ValidNumber(mtxt_XMin.Text, strXmin) = 0 Then
            ' If any bound fails to parse, the routine returns and leaves the point as it was.
            Exit Sub
        End If
        If frmSystems.ValidNumber(mtxt_XMax.Text, strXmax) = 0 Then
            Exit Sub
        End If

        Dim strYmin As String
        Dim strYmax As String
        If frmSystems.ValidNumber(mtxt_YMin.Text, strYmin) = 0 Then
            Exit Sub
        End If
        If frmSystems.ValidNumber(mtxt_YMax.Text, strYmax) = 0 Then
            Exit Sub
        End If
        Dim Xmin As Double
        Dim Ymin As Double
        Dim Xmax As Double
        Dim Ymax As Double
        Xmin = CDbl(strXmin)
        Ymin = CDbl(strYmin)
        Xmax = CDbl(strXmax)
        Ymax = CDbl(strYmax)

        ' The branches are tested in a fixed order: top, bottom, right, left. Each one applies
        ' only when the other coordinate is already inside its range, so a point beyond a corner
        ' is left unchanged. For example, from (0,0) to (2,4) with Ymax 2, m is 2 and the point
        ' becomes (1,2).
        If ((y2 > Ymax) And (InWindow(x2, Xmin, Xmax))) Then
            ' A vertical segment has no finite slope, so only y is clamped.
            If (x1 = x2) Then
                y2 = Ymax
            Else
                m = (y2 - y1) / (x2 - x1)
                x2 = (Ymax - y1) / m + x1
                y2 = Ymax
            End If
        ElseIf ((y2 < Ymin) And (InWindow(x2, Xmin, Xmax))) Then
            If (x1 = x2) Then
                y2 = Ymin
            Else
                m = (y2 - y1) / (x2 - x1)
                x2 = (Ymin - y1) / m + x1
                y2 = Ymin
            End If
        ElseIf ((x2 > Xmax) And (InWindow(y2, Ymin, Ymax))) Then
            If (y1 = y2) Then
                x2 = Xmax
            Else
                m = (y2 - y1) / (x2 - x1)
                y2 = m * (Xmax - x1) + y1
                x2 = Xmax
            End If
        ElseIf ((x2 < Xmin) And (InWindow(y2, Ymin, Ymax))) Then
            If (y1 = y2) Then
                x2 = Xmin
            Else
                m = (y2 - y1) / (x2 - x1)
                y2 = m * (Xmin - x1) + y1
                x2 = Xmin
            End If
        End If
    End Sub

    ''' <summary>
    ''' Both bounds count as inside.
    ''' </summary>
    Public Shared Function InWindow(ByVal x As Double, ByVal xMin As Double, ByVal xMax As Double) As Boolean

        If ((x <= xMax) And (x >= xMin)) Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Reports whether two successive y values jump across the whole vertical range, from above
    ''' global_YMax to below global_YMin or the other way round.
    ''' </summary>
    Public Shared Function VerticalAsymptote(ByVal y1 As Double, ByVal y2 As Double) As Boolean

        If ((y1 > global_YMax) And (y2 < global_YMin)) Or ((y2 > global_YMax) And (y1 < global_YMin)) Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Plots mExpression as an explicit function of t. It uses the same step count as the solvers,
    ''' but evaluates one value per step and does not integrate.
    ''' </summary>
    Public Shared Sub PlotExpression(ByVal PG As Graphics, _
    ByVal myPen As Pen, ByRef Expression As Drawing2D.GraphicsPath, ByVal World As Drawing2D.Matrix)

        Dim i As Integer
        Dim index As Integer
        Dim k As Long
        Dim stepsize As Double
        Dim stepsize_string As String

        If frmSystems.ValidNumber(mSystem.stepsize, stepsize_string) = 0 Then
            Exit Sub
        End If
        stepsize = CDbl(stepsize_string)

        If frmSystems.ValidNumber(mSystem.t_start, stepsize_string) = 0 Then
            Exit Sub
        End If
        Dim oldtime As Double = CDbl(stepsize_string)

        If frmSystems.ValidNumber(mSystem.t_end, stepsize_string) = 0 Then
            Exit Sub
        End If
        Dim lasttime As Double = CDbl(stepsize_string)

        ' The step count and the sign flip follow the same rules as in the solvers.
        k = (lasttime - oldtime) / stepsize + 0.5
        If (k < 0) Then
            k = -k + 1
            stepsize = -stepsize
        End If
        index = k

        Call SetSomeParameterValues()

        ' The expression is evaluated once at t_start to give the first point before the loop
        ' begins.
        mExpression.SetVariable("t", oldtime)
        Dim expression_value As Double = mExpression.EvaluateEquation()
        If IsANumber(expression_value.ToString) = False Then
            Exit Sub
        End If

        Dim xvalue0 As Double
        ' Whichever axis is not time shows the expression value. If neither axis is time, both
        ' coordinates equal that value, and the curve lies on the diagonal.
        If (mintXIndex = 6) Then
            xvalue0 = oldtime
        Else
            xvalue0 = expression_value
        End If
        Dim xvalue1 As Double
        Dim yvalue0 As Double
        If (mintYIndex = 6) Then
            yvalue0 = oldtime
        Else
            yvalue0 = expression_value
        End If
        Dim yvalue1 As Double

        ' This loop starts at 1, so it draws index segments ending exactly at the sampled times.
        ' For example, t from 0 to 2 with step 0.5 gives points at 0, 0.5, 1, 1.5 and 2.
        For i = 1 To index
            '
            If OutsideWindow(xvalue0, yvalue0) Then
                Exit Sub
            End If
            ' Unlike in the solvers, mFinalTime here records the time at the end of the segment
            ' being drawn.
            mExpression.SetVariable("t", (oldtime + i * stepsize))
            expression_value = mExpression.EvaluateEquation()
            If IsANumber(expression_value.ToString) = False Then
                Exit Sub
            End If
            '
            mFinalTime = (oldtime + i * stepsize)
            '
            If (mintXIndex = 6) Then
                xvalue1 = (oldtime + i * stepsize)
            Else
                xvalue1 = expression_value
            End If
            If (mintYIndex = 6) Then
                yvalue1 = (oldtime + i * stepsize)
            Else
                yvalue1 = expression_value
            End If
            '
            If OutsideWindow(xvalue1, yvalue1) Then
                Exit Sub
            End If
            ' As in the solvers, a segment is added only when both ends lie inside the window.
            Expression.AddLine(CSng(xvalue0), CSng(yvalue0), CSng(xvalue1), CSng(yvalue1))
            xvalue0 = xvalue1
            yvalue0 = yvalue1
        Next i
    End Sub

    ''' <summary>
    ''' Draws a single direction-field mark centred on the last mouse position. It writes the mouse
    ''' coordinates into mSystem as temporary initial values, evaluates the selected equations
    ''' there, draws the mark, and then puts the saved initial values back.
    ''' </summary>
    Private Sub PlotSlope(ByVal PG As Graphics, ByVal myPen As Pen, _
    ByRef Slope As Drawing2D.GraphicsPath, ByVal World As Drawing2D.Matrix)

        Dim A As Single
        Dim B As Single
        Dim i As Integer
        Dim j As Integer
        Dim ij As Integer
        Dim slopes(6) As Double
        Dim tolerance As Double
        Dim oldvar_values(6) As Double
        Dim newvar_values(6) As Double
        Dim s2 As String
        Dim mag As Double
        Dim x_0 As Single
        Dim y_0 As Single
        Dim x_1 As Single
        Dim y_1 As Single
        Dim nunits As Single
        Dim mnum As Single
        Dim mnum1 As Single
        Dim x_dot As Single
        Dim y_dot As Single
        Dim pvar As String
        Dim ratio As Single

        Dim nunits_x As Integer = 10
        Dim nunits_y As Integer = 10
        Dim delta_x As Double
        Dim delta_y As Double
        Dim old_variable_values(6) As String
        Dim oldvar_string As String
        Dim scale As Double
        Dim xval As String
        Dim yval As String
        Dim oldvalue1 As Double
        Dim variable_values(6) As Double

        tolerance = 0.0000000001

        ' The initial values of enabled variables and the start time are saved as text so that
        ' they can be restored exactly at RestoreValues.
        For i = 0 To 5
            If mSystem.variables(i) = True Then
                old_variable_values(i) = mSystem.init_variables(i)
            End If
        Next i
        oldvar_string = mSystem.t_start

        ' The combo boxes hold the number of grid marks per axis; subtracting 1 gives the number
        ' of intervals between them.
        nunits_x = CInt(cboDirectionFieldX.SelectedItem) - 1
        nunits_y = CInt(cboDirectionFieldY.SelectedItem) - 1
        xval = mstrXMouseCoordinate
        yval = mstrYMouseCoordinate
        ' Half the spacing between grid marks is the most a mark may reach on either side of its
        ' centre. For example, a window from -5 to 5 with 11 marks gives 10/(2*10) = 0.5.
        delta_x = (global_XMax - global_XMin) / (2 * nunits_x)
        delta_y = (global_YMax - global_YMin) / (2 * nunits_y)

        ' The smaller of the two half-spacings is used, so marks do not overlap along either axis.
        If (delta_y > delta_x) Then
            scale = delta_x
        Else
            scale = delta_y
        End If
        ' When the window width equals its height within tolerance, the mark is shortened by 10%.
        If (Math.Abs(global_XMax - global_XMin - global_YMax + global_YMin) < tolerance) Then
            scale = 0.9 * scale
        End If
        Dim strXVariable As String
        Dim sngMouseX As Single
        Dim strYVariable As String
        Dim sngMouseY As Single
        sngMouseX = mstrXMouseCoordinate
        sngMouseY = mstrYMouseCoordinate
        ' The variable shown on each axis takes the mouse coordinate. Time goes to t_start, and u
        ' through z go to the initial values at indices 0 to 5.
        strXVariable = cboIndependentVariable.SelectedItem.ToString
        Select Case strXVariable
            Case "t"
                mSystem.t_start = mstrXMouseCoordinate
            Case "u"
                mSystem.init_variables(0) = mstrXMouseCoordinate
            Case "v"
                mSystem.init_variables(1) = mstrXMouseCoordinate
            Case "w"
                mSystem.init_variables(2) = mstrXMouseCoordinate
            Case "x"
                mSystem.init_variables(3) = mstrXMouseCoordinate
            Case "y"
                mSystem.init_variables(4) = mstrXMouseCoordinate
            Case "z"
                mSystem.init_variables(5) = mstrXMouseCoordinate
        End Select
        strYVariable = cboDependentVariable.SelectedItem.ToString
        Select Case strYVariable
            Case "t"
                mSystem.t_start = mstrYMouseCoordinate
            Case "u"
                mSystem.init_variables(0) = mstrYMouseCoordinate
            Case "v"
                mSystem.init_variables(1) = mstrYMouseCoordinate
            Case "w"
                mSystem.init_variables(2) = mstrYMouseCoordinate
            Case "x"
                mSystem.init_variables(3) = mstrYMouseCoordinate
            Case "y"
                mSystem.init_variables(4) = mstrYMouseCoordinate
            Case "z"
                mSystem.init_variables(5) = mstrYMouseCoordinate
        End Select
        ' Every failure from here on jumps to RestoreValues, so the temporary mouse values are
        ' always undone.
        If frmSystems.ValidNumber(mSystem.t_start, s2) = 0 Then
            GoTo RestoreValues
        End If
        oldvalue1 = CDbl(s2)

        Call SetSomeParameterValues()

        ' Each selected equation is loaded with the mouse time and the full state at the mouse
        ' point before any of them is evaluated.
        For i = 0 To 5
            If (mSystem.selected(i) = True) Then
                mEquation(i).SetVariable("t", oldvalue1)
                For j = 0 To 5
                    If (mSystem.variables(j) = True) Then
                        If frmSystems.ValidNumber(mSystem.init_variables(j), s2) = 0 Then
                            GoTo RestoreValues
                        End If
                        variable_values(j) = CDbl(s2)
                        pvar = frmNumerics.ConvertIndexToVariableName(j)
                        mEquation(i).SetVariable(pvar, variable_values(j))
                    End If
                Next j
            End If
        Next i

        For ij = 0 To 5
            If (mSystem.selected(ij) = True) Then
                slopes(ij) = mEquation(ij).EvaluateEquation()
            End If
        Next ij

        ' A and B are the rates of change of the two plotted quantities. An axis that shows time
        ' has a rate of 1.
        If (mintXIndex = 6) Then
            A = 1
        Else
            A = slopes(mintXIndex)
        End If

        If (mintYIndex = 6) Then
            B = 1
        Else
            B = slopes(mintYIndex)
        End If
        ' The extra 1 under the root makes mag at least 1. The half-length scale*sqrt(A²+B²)/mag
        ' therefore stays below scale, however steep the slope.
        mag = System.Math.Sqrt(A * A + B * B + 1)
        '
        If (Math.Abs(mag) > tolerance) Then
            ' For example, with scale 0.5, A = 1 and B = 1, mag is √3 and nunits ≈ 0.289. The ends
            ' are then about 0.289 world units from the centre on each axis.
            nunits = scale / mag
            '
            ConvertWorldToPixels(sngMouseX - A * nunits, sngMouseY - B * nunits, _
            x_0, y_0)
            ' The end at +A, +B points in the direction of increasing time.
            ConvertWorldToPixels(sngMouseX + A * nunits, sngMouseY + B * nunits, _
            x_1, y_1)
            '
            If (cboSameLength.Checked = False) Then
                '
                PG.DrawLine(myPen, x_0, y_0, x_1, y_1)
                '
                If (cboVector.Checked = True) Then

                    ' The brown dot on the forward end shows which way time runs along the mark.
                    Call PlotDot(PG, _
                                               x_1, _
                                               y_1, _
                                               MyColor.Brown, _
                                               4.0)
                    '
                End If
                '
            Else
                '
                ConvertWorldToPixels(sngMouseX, sngMouseY, x_dot, y_dot)
                ' In equal-length mode each half of the mark is stretched or shrunk to ratio
                ' pixels. For example, a 400-pixel-wide plot with 9 intervals gives 200/9 - 2 ≈
                ' 20.2 pixels.
                ratio = 0.5 * pboPlot.Width / System.Math.Min(nunits_x, nunits_y) - 2
                mnum = 1 / Math.Sqrt((x_0 - x_dot) ^ 2 + (y_0 - y_dot) ^ 2)
                mnum1 = 1 / Math.Sqrt((x_1 - x_dot) ^ 2 + (y_1 - y_dot) ^ 2)
                ' At a rest point both ends fall on the click and there is no direction to draw.
                If Single.IsInfinity(mnum) Or Single.IsInfinity(mnum1) Then GoTo RestoreValues
                ' Multiplying each pixel offset by its reciprocal length makes it a unit vector.
                ' Scaling it by ratio then draws both halves at the same length whatever the
                ' slope.
                PG.DrawLine(myPen, _
                    x_dot + ratio * (x_0 - x_dot) * mnum, _
                    y_dot + ratio * (y_0 - y_dot) * mnum, _
                    x_dot + ratio * (x_1 - x_dot) * mnum1, _
                    y_dot + ratio * (y_1 - y_dot) * mnum1)
                If (cboVector.Checked = True) Then

                    Call PlotDot(PG, x_dot + ratio * (x_1 - x_dot) * mnum1, _
                    y_dot + ratio * (y_1 - y_dot) * mnum1, _
                    MyColor.Brown, _
                    4.0)
                    '
                End If
                '
            End If
        End If
' Only the variables enabled at the start had their values saved, so only those are written back,
' along with t_start.
RestoreValues:
        For j = 0 To 5
            If (mSystem.variables(j) = True) Then
                mSystem.init_variables(j) = old_variable_values(j)
            End If
        Next j
        mSystem.t_start = oldvar_string
    End Sub
End Class

Option Strict Off
Option Explicit On
Partial Public Class frmPlot4
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Integrates the selected equations with fourth-order Runge-Kutta and adds each step to
	''' Solution as a line segment in world coordinates. Equation k must be the derivative of
	''' variable k, because the stage values k1 to k4 are indexed by equation but added to the
	''' variable with the same index. Returns early, keeping the segments added so far, on an
	''' invalid setting, a non-numeric stage value, or a point outside the view window.
	''' </summary>
	Public Sub do_RK4_method(ByVal PG As System.Drawing.Graphics, ByVal myPen As Pen, ByRef Solution As System.Drawing.Drawing2D.GraphicsPath, ByVal which As WhichToPlot, ByRef number_of_steps As Integer, ByRef FinalTime As Double)
		'Purpose: Calculates the solution using Fourth Order Runge-Kutta
		'         method, then plots the solution graphically
		
		Dim k, l, n As Integer
		Dim k1(6), k2(6), k3(6), k4(6), u(6), u1(6) As Double, N_steps As Integer
		Dim h As Long
		Dim PlotNumbers As Boolean
		Dim v1(6) As Double
		
		Dim strStepsize, strStartTime, strEndTime, strTemp, strName As String
		Dim dblStepsize, dblStartTime, dblEndTime As Double
		Dim half_h, sixth_h As Double
		Dim x_value, x_value2, y_value, y_value2, ymax, ymin, xmax, xmin As Double
		'UPGRADE_WARNING: Arrays in structure u1 may need to be initialized before they can be used. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="814DF224-76BD-4BD4-BE02-78CC59DD0A0D"'
		'UPGRADE_WARNING: Arrays in structure u may need to be initialized before they can be used. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="814DF224-76BD-4BD4-BE02-78CC59DD0A0D"'
		
		If Not frmSystems.ValidNumber(mSystem.stepsize, strStepsize) Then Exit Sub
		dblStepsize = CDbl(strStepsize)
		If Not frmSystems.ValidNumber(mSystem.t_start, strStartTime) Then Exit Sub
		dblStartTime = CDbl(strStartTime)
		If Not frmSystems.ValidNumber(mSystem.t_end, strEndTime) Then Exit Sub
		dblEndTime = CDbl(strEndTime)
		
		' The sum is rounded to the nearest whole number when stored in the Long, so adding 0.5
		' before rounding gives the step count. Example: t from 0 to 2 with step 0.3 gives 6.67 +
		' 0.5 = 7.17, which becomes 7.
		h = (dblEndTime - dblStartTime) / dblStepsize + 0.5
		' A negative count means t_end lies on the other side of t_start from the step direction.
		' The count is made positive and the step reversed so that time still moves toward t_end.
		' Example: t from 0 to -1 with step 0.3 gives -2.83, which becomes -3, so h = 4 and the
		' step is -0.3.
		If h < 0 Then
			h = -h + 1
			dblStepsize = -dblStepsize
		End If
		
		half_h = 0.5 * dblStepsize
		sixth_h = dblStepsize / 6.0
		
		N_steps = h 'the interval of integration [a,b] has been divided into N equal intervals of length h
		number_of_steps = N_steps
		
		SetSomeParameterValues()
		
		'********Enter initial conditions **************
		'Note that for most systems only the selected variables need to be initialized.
		PlotNumbers = False
		' Only equations marked selected get the starting values, and only variables marked in use
		' are read. u(n) keeps 0 for a variable that is not in use.
		For l = 0 To 5
			If mSystem.selected(l) = True Then
				For n = 0 To 5
					If mSystem.variables(n) = True Then
						If Not frmSystems.ValidNumber(mSystem.init_variables(n), strTemp) Then Exit Sub
						u(n) = CDbl(strTemp)
						strName = frmNumerics.ConvertIndexToVariableName(n)
						'UPGRADE_WARNING: Couldn't resolve default property of object mEquation(l). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
						mEquation(l).SetVariable(strName, u(n))
					End If
				Next 
			End If
		Next 
		With mSystem
			Select Case which
				Case WhichToPlot.one
					' Index 6 puts time on this axis. Indices 0 to 5 pick the variable u(0) to
					' u(5).
					If mintXIndex1 = 6 Then
						x_value = CDbl(dblStartTime)
					Else
						x_value = CDbl(u(mintXIndex1))
					End If
					If mintYIndex1 = 6 Then
						y_value = CDbl(dblStartTime)
					Else
						y_value = CDbl(u(mintYIndex1))
					End If
					xmax = global_XMax1
					xmin = global_XMin1
					ymax = global_YMax1
					ymin = global_YMin1
				Case WhichToPlot.two
					If mintXIndex2 = 6 Then
						x_value = CDbl(dblStartTime)
					Else
						x_value = CDbl(u(mintXIndex2))
					End If
					If mintYIndex2 = 6 Then
						y_value = CDbl(dblStartTime)
					Else
						y_value = CDbl(u(mintYIndex2))
					End If
					xmax = global_XMax2
					xmin = global_XMin2
					ymax = global_YMax2
					ymin = global_YMin2
				Case WhichToPlot.three
					If mintXIndex3 = 6 Then
						x_value = CDbl(dblStartTime)
					Else
						x_value = CDbl(u(mintXIndex3))
					End If
					If mintYIndex3 = 6 Then
						y_value = CDbl(dblStartTime)
					Else
						y_value = CDbl(u(mintYIndex3))
					End If
					xmax = global_XMax3
					xmin = global_XMin3
					ymax = global_YMax3
					ymin = global_YMin3
				Case WhichToPlot.four
					If mintXIndex4 = 6 Then
						x_value = CDbl(dblStartTime)
					Else
						x_value = CDbl(u(mintXIndex4))
					End If
					If mintYIndex4 = 6 Then
						y_value = CDbl(dblStartTime)
					Else
						y_value = CDbl(u(mintYIndex4))
					End If
					xmax = global_XMax4
					xmin = global_XMin4
					ymax = global_YMax4
					ymin = global_YMin4
			End Select
			
			'----------------------------------------
			For l = 0 To N_steps
				' One point outside the ranges ends the whole curve. A segment that comes back
				' into the window later is not drawn.
				If OutsideWindow(x_value, y_value, xmin, xmax, ymin, ymax) = True Then
					Exit Sub
				End If
				' Stage 1 takes its slope at the start of the step, time t_start + l*step, with
				' the current state u.
				For k = 0 To 5
					If mSystem.selected(k) = True Then
						'UPGRADE_WARNING: Couldn't resolve default property of object mEquation(k). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
						mEquation(k).SetVariable("t", dblStartTime + (l * dblStepsize))
						For n = 0 To 5
							If mSystem.variables(n) = True Then
								strName = frmNumerics.ConvertIndexToVariableName(n)
								'UPGRADE_WARNING: Couldn't resolve default property of object mEquation(k). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
								mEquation(k).SetVariable(strName, u(n))
							End If
						Next 
					End If
				Next 
				For k = 0 To 5
					If mSystem.selected(k) = True Then
						'UPGRADE_WARNING: Couldn't resolve default property of object mEquation.EvaluateEquation(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
						k1(k) = mEquation(k).EvaluateEquation()
						' If a derivative fails the Common.IsANumber test, the integration stops
						' here. Solution keeps the segments already added.
						If Not Common.IsANumber(k1(k).ToString) Then Exit Sub
					End If
				Next 
				
				' Stage 2 takes its slope at the midpoint of the step, using u + (h/2)*k1.
				For k = 0 To 5
					If mSystem.selected(k) = True Then
						'UPGRADE_WARNING: Couldn't resolve default property of object mEquation(k). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
						mEquation(k).SetVariable("t", dblStartTime + (l * dblStepsize) + half_h)
						For n = 0 To 5
							If mSystem.variables(n) = True Then
								If Not frmSystems.ValidNumber(mSystem.init_variables(n), strTemp) Then Exit Sub
								strName = frmNumerics.ConvertIndexToVariableName(n)
								'UPGRADE_WARNING: Couldn't resolve default property of object mEquation(k). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
								mEquation(k).SetVariable(strName, u(n) + half_h * k1(n))
							End If
						Next 
					End If
				Next 
				For k = 0 To 5
					If mSystem.selected(k) = True Then
						'UPGRADE_WARNING: Couldn't resolve default property of object mEquation.EvaluateEquation(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
						k2(k) = mEquation(k).EvaluateEquation()
						If Not Common.IsANumber(k2(k).ToString) Then Exit Sub
					End If
				Next 
				
				' Stage 3 also works at the midpoint, but uses the stage 2 slope: u + (h/2)*k2.
				For k = 0 To 5
					If mSystem.selected(k) = True Then
						'UPGRADE_WARNING: Couldn't resolve default property of object mEquation(k). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
						mEquation(k).SetVariable("t", dblStartTime + (l * dblStepsize) + half_h)
						For n = 0 To 5
							If mSystem.variables(n) = True Then
								If Not frmSystems.ValidNumber(mSystem.init_variables(n), strTemp) Then Exit Sub
								strName = frmNumerics.ConvertIndexToVariableName(n)
								'UPGRADE_WARNING: Couldn't resolve default property of object mEquation(k). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
								mEquation(k).SetVariable(strName, u(n) + half_h * k2(n))
							End If
						Next 
					End If
				Next 
				For k = 0 To 5
					If mSystem.selected(k) = True Then
						'UPGRADE_WARNING: Couldn't resolve default property of object mEquation.EvaluateEquation(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
						k3(k) = mEquation(k).EvaluateEquation()
						If Not Common.IsANumber(k3(k).ToString) Then Exit Sub
					End If
				Next 
				
				' Stage 4 takes its slope at the end of the step, time (l+1)*step, using u + h*k3.
				For k = 0 To 5
					If mSystem.selected(k) = True Then
						'UPGRADE_WARNING: Couldn't resolve default property of object mEquation(k). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
						mEquation(k).SetVariable("t", dblStartTime + ((l + 1) * dblStepsize))
						For n = 0 To 5
							If mSystem.variables(n) = True Then
								If Not frmSystems.ValidNumber(mSystem.init_variables(n), strTemp) Then Exit Sub
								strName = frmNumerics.ConvertIndexToVariableName(n)
								'UPGRADE_WARNING: Couldn't resolve default property of object mEquation(k). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
								mEquation(k).SetVariable(strName, u(n) + dblStepsize * k3(n))
							End If
						Next 
					End If
				Next 
				For k = 0 To 5
					If mSystem.selected(k) = True Then
						'UPGRADE_WARNING: Couldn't resolve default property of object mEquation.EvaluateEquation(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
						k4(k) = mEquation(k).EvaluateEquation()
						If Not Common.IsANumber(k4(k).ToString) Then Exit Sub
						' This is the standard weighted average of the four stages: u + h/6 * (k1
						' + 2*k2 + 2*k3 + k4).
						u1(k) = u(k) + sixth_h * (k1(k) + 2 * (k2(k) + k3(k)) + k4(k))
						If Not Common.IsANumber(u1(k).ToString) Then Exit Sub
					End If
				Next 
				
				' mFinalVariableValues gets the state from the start of this step, not the new
				' state. This matches FinalTime, which is also set to the start of step l.
				' mFinalVariableValues must already be sized to hold indices 0 to 5.
				For k = 0 To 5
					If mSystem.selected(k) = True Then
						v1(k) = u(k)
						u(k) = u1(k)
						mFinalVariableValues(k) = v1(k)
					End If
				Next 
				
				FinalTime = dblStartTime + (l * dblStepsize)
				Select Case which
					Case WhichToPlot.one
						If mintXIndex1 = 6 Then
							' The end point of the segment uses the time at the end of the step
							' and the new state in u1.
							x_value2 = dblStartTime + ((l + 1) * dblStepsize)
						Else
							x_value2 = CDbl(u1(mintXIndex1))
						End If
						If mintYIndex1 = 6 Then
							y_value2 = dblStartTime + ((l + 1) * dblStepsize)
						Else
							y_value2 = CDbl(u1(mintYIndex1))
						End If
					Case WhichToPlot.two
						If mintXIndex2 = 6 Then
							x_value2 = dblStartTime + ((l + 1) * dblStepsize)
						Else
							x_value2 = CDbl(u1(mintXIndex2))
						End If
						If mintYIndex2 = 6 Then
							y_value2 = dblStartTime + ((l + 1) * dblStepsize)
						Else
							y_value2 = CDbl(u1(mintYIndex2))
						End If
					Case WhichToPlot.three
						If mintXIndex3 = 6 Then
							x_value2 = dblStartTime + ((l + 1) * dblStepsize)
						Else
							x_value2 = CDbl(u1(mintXIndex3))
						End If
						If mintYIndex3 = 6 Then
							y_value2 = dblStartTime + ((l + 1) * dblStepsize)
						Else
							y_value2 = CDbl(u1(mintYIndex3))
						End If
					Case WhichToPlot.four
						If mintXIndex4 = 6 Then
							x_value2 = dblStartTime + ((l + 1) * dblStepsize)
						Else
							x_value2 = CDbl(u1(mintXIndex4))
						End If
						If mintYIndex4 = 6 Then
							y_value2 = dblStartTime + ((l + 1) * dblStepsize)
						Else
							y_value2 = CDbl(u1(mintYIndex4))
						End If
				End Select
				
				' A segment whose end point lies outside the window is dropped, and plotting
				' stops.
				If OutsideWindow(x_value2, y_value2, xmin, xmax, ymin, ymax) Then Exit Sub
				' When graph two is shown with cboUp unchecked, y is mirrored within its range.
				' Example: with ymin 0 and ymax 10, y = 3 is drawn at 7.
				If which = WhichToPlot.two And cboUp.Checked = False Then
					' plot the point
					Solution.AddLine(CSng(x_value), CSng(ymin + ymax - y_value), CSng(x_value2), CSng(ymin + ymax - y_value2))
				Else
					Solution.AddLine(CSng(x_value), CSng(y_value), CSng(x_value2), CSng(y_value2))
				End If
				' The end point becomes the start of the next segment, so the path stays
				' connected.
				x_value = x_value2
				y_value = y_value2
			Next l 'next time step
		End With
	End Sub
	''' <summary>
	''' Both bounds count as inside the window.
	''' </summary>
	Public Shared Function InWindow(ByVal x As Double, ByVal xMin As Double, ByVal xMax As Double) As Boolean
		
		'Purpose: Determines whether an x value is in the view window
		
		If x <= xMax And x >= xMin Then
			InWindow = True
		Else
			InWindow = False
		End If
		
	End Function
	''' <summary>
	''' Evaluates mExpression at each time step and joins the results with line segments; no
	''' integration is done. An axis with index 6 shows t. Any other axis shows the value of the
	''' expression, so both axes show that same value when neither index is 6.
	''' </summary>
	Public Shared Sub PlotExpression(ByVal PG As System.Drawing.Graphics, ByVal myPen As Pen, ByRef Expression As System.Drawing.Drawing2D.GraphicsPath, ByVal which As WhichToPlot)
		'Purpose: plots equations y' = f(t,y) without using numerical solution methods
		
		Dim k, n As Integer
		Dim temp_x, temp_y As Double
		Dim x_value, x_value2, y_value, y_value2, ymax, ymin, xmax, xmin As Double
		Dim i As Long
		Dim h As Double
		Dim strStepsize, strStartTime, strEndTime As String
		Dim dblStepsize, dblStartTime, dblEndTime As Double
		
		If Not frmSystems.ValidNumber(mSystem.stepsize, strStepsize) Then Exit Sub
		dblStepsize = CDbl(strStepsize)
		
		If Not frmSystems.ValidNumber(mSystem.t_start, strStartTime) Then Exit Sub
		dblStartTime = CDbl(strStartTime)
		If Not frmSystems.ValidNumber(mSystem.t_end, strEndTime) Then Exit Sub
		dblEndTime = CDbl(strEndTime)
		
		'we want positve increasing t for the solution no matter what
		i = (dblEndTime - dblStartTime) / dblStepsize + 0.5
		' The step count is rounded and reversed here in the same way as in do_RK4_method.
		If i < 0 Then
			i = -i + 1
			dblStepsize = -dblStepsize
		End If
		n = i
		
		Select Case which
			Case WhichToPlot.one
				xmax = global_XMax1
				xmin = global_XMin1
				ymax = global_YMax1
				ymin = global_YMin1
			Case WhichToPlot.two
				xmax = global_XMax2
				xmin = global_XMin2
				ymax = global_YMax2
				ymin = global_YMin2
			Case WhichToPlot.three
				xmax = global_XMax3
				xmin = global_XMin3
				ymax = global_YMax3
				ymin = global_YMin3
			Case WhichToPlot.four
				xmax = global_XMax4
				xmin = global_XMin4
				ymax = global_YMax4
				ymin = global_YMin4
		End Select
		
		SetSomeParameterValues()
		
		' initial condition
		mExpression.SetVariable("t", dblStartTime)
		temp_x = mExpression.EvaluateEquation()
		If Not Common.IsANumber(temp_x.ToString) Then Exit Sub
		Select Case which
			Case WhichToPlot.one
				If mintXIndex1 = 6 Then
					x_value = CDbl(dblStartTime)
				Else
					x_value = CDbl(temp_x)
				End If
				If mintYIndex1 = 6 Then
					y_value = CDbl(dblStartTime)
				Else
					y_value = CDbl(temp_x)
				End If
			Case WhichToPlot.two
				If mintXIndex2 = 6 Then
					x_value = CDbl(dblStartTime)
				Else
					x_value = CDbl(temp_x)
				End If
				If mintYIndex2 = 6 Then
					y_value = CDbl(dblStartTime)
				Else
					y_value = CDbl(temp_x)
				End If
			Case WhichToPlot.three
				If mintXIndex3 = 6 Then
					x_value = CDbl(dblStartTime)
				Else
					x_value = CDbl(temp_x)
				End If
				If mintYIndex3 = 6 Then
					y_value = CDbl(dblStartTime)
				Else
					y_value = CDbl(temp_x)
				End If
			Case WhichToPlot.four
				If mintXIndex4 = 6 Then
					x_value = CDbl(dblStartTime)
				Else
					x_value = CDbl(temp_x)
				End If
				If mintYIndex4 = 6 Then
					y_value = CDbl(dblStartTime)
				Else
					y_value = CDbl(temp_x)
				End If
		End Select
		
		' Draws n segments, starting at t_start and ending at t_start + n*step.
		For k = 1 To n
			If OutsideWindow(x_value, y_value, xmin, xmax, ymin, ymax) Then Exit Sub
			mExpression.SetVariable("t", dblStartTime + (k * dblStepsize))
			temp_x = mExpression.EvaluateEquation()
			If Not Common.IsANumber(temp_x.ToString) Then Exit Sub
			' After the loop, mFinalTime1 holds the last time that was evaluated and passed the
			' number test.
			mFinalTime1 = dblStartTime + (k * dblStepsize)
			Select Case which
				Case WhichToPlot.one
					If mintXIndex1 = 6 Then
						x_value2 = CDbl(dblStartTime + (k * dblStepsize))
					Else
						x_value2 = CDbl(temp_x)
					End If
					If mintYIndex1 = 6 Then
						y_value2 = CDbl(dblStartTime + (k * dblStepsize))
					Else
						y_value2 = CDbl(temp_x)
					End If
				Case WhichToPlot.two
					If mintXIndex2 = 6 Then
						x_value2 = CDbl(dblStartTime + (k * dblStepsize))
					Else
						x_value2 = CDbl(temp_x)
					End If
					If mintYIndex2 = 6 Then
						y_value2 = CDbl(dblStartTime + (k * dblStepsize))
					Else
						y_value2 = CDbl(temp_x)
					End If
				Case WhichToPlot.three
					If mintXIndex3 = 6 Then
						x_value2 = CDbl(dblStartTime + (k * dblStepsize))
					Else
						x_value2 = CDbl(temp_x)
					End If
					If mintYIndex3 = 6 Then
						y_value2 = CDbl(dblStartTime + (k * dblStepsize))
					Else
						y_value2 = CDbl(temp_x)
					End If
				Case WhichToPlot.four
					If mintXIndex4 = 6 Then
						x_value2 = CDbl(dblStartTime + (k * dblStepsize))
					Else
						x_value2 = CDbl(temp_x)
					End If
					If mintYIndex4 = 6 Then
						y_value2 = CDbl(dblStartTime + (k * dblStepsize))
					Else
						y_value2 = CDbl(temp_x)
					End If
			End Select
			If OutsideWindow(x_value2, y_value2, xmin, xmax, ymin, ymax) Then Exit Sub
			' plot the point
			Expression.AddLine(CSng(x_value), CSng(y_value), CSng(x_value2), CSng(y_value2))
			x_value = x_value2
			y_value = y_value2
		Next 
		
	End Sub
	''' <summary>
	''' Draws one direction-field slope segment at the clicked point of the first plot whose flag is
	''' True. To do this it briefly sets t_start and the initial values to the mouse coordinates,
	''' evaluates the derivatives there, and then puts the saved values back.
	''' </summary>
	Private Sub PlotSlope(ByVal PG As System.Drawing.Graphics, ByVal myPen As Pen, ByVal blnInPlot1 As Boolean, ByVal blnInPlot2 As Boolean, ByVal blnInPlot3 As Boolean, ByVal blnInPlot4 As Boolean)
		Dim dblXWidth, dblYWidth As Double
		Dim dblVectorLength As Double
		Dim j, i, intPlotXIndex, intPlotYIndex As Integer
		Dim sngPlotX, sngPlotY As Single
		Dim strPlotXIndex, strPlotYIndex As String
		Dim sngRelativeXOld, sngRelativeYNew, sngRelativeXCenter, sngRelativeYCenter As Single
		Dim sngXNew, sngYNew, sngXOld, sngXCenter, sngYOld, sngYCenter As Single
		Dim dblVectorRatio As Double
		Dim tempu(6) As Double
		Dim u() As Double
		Dim dblDistance As Double
		Dim MAX_ARROWS1, MAX_ARROWS2 As Integer, dblDifference As Double
		Dim cboPlotVars() As String
		Dim strXValue, strYValue, strStartTime As String
		Dim dblStartTime As Double
		Dim dblXViewMin, dblXViewMax, dblYViewMin, dblYViewMax As Double
		Dim dblMouseX, dblMouseY As Double
		Dim strVariableName As String
		Dim sngX, sngY As Single
		Dim intVector As Integer
		Dim strPlotXAxis, strPlotYAxis As String
		Dim blnChangeXValue, blnChangeYValue As Boolean
		Dim strMouseX, strMouseY, strPlotXMouse, strPlotYMouse As String
		Dim sngXCommon, sngYCommon As Single
		Dim intXCommon, intYCommon As Integer
		Dim sngUnitVectorLength As Single
		Dim intNumberOfVariables As Integer
		ReDim u(6)
		
		'UPGRADE_WARNING: Arrays in structure tempu may need to be initialized before they can be used. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="814DF224-76BD-4BD4-BE02-78CC59DD0A0D"'
		'UPGRADE_WARNING: Arrays in structure cboPlotVars may need to be initialized before they can be used. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="814DF224-76BD-4BD4-BE02-78CC59DD0A0D"'
		
		MAX_ARROWS1 = 10
		MAX_ARROWS2 = 10
		dblDifference = 1.0E-10
		ReDim cboPlotVars(6)
		
		intNumberOfVariables = 1
		'store the current values
		For i = 0 To 5
			If mSystem.variables(i) = True Then
				cboPlotVars(i) = mSystem.init_variables(i)
			End If
		Next 
		strStartTime = mSystem.t_start
		
		' The arrow count comes from the direction-field combo boxes, minus one, which replaces
		' the default of 10. Example: choosing 11 gives 10.
		MAX_ARROWS1 = CInt(cboDirectionFieldX.SelectedItem) - 1
		MAX_ARROWS2 = CInt(cboDirectionFieldY.SelectedItem) - 1
		
		Select Case True
			Case blnInPlot1
				dblXViewMin = global_XMin1
				dblXViewMax = global_XMax1
				dblYViewMin = global_YMin1
				dblYViewMax = global_YMax1
				strMouseX = mstrXMouseCoordinate1
				strMouseY = mstrYMouseCoordinate1
				sngRelativeXCenter = CSng(mstrXMouseCoordinate1)
				sngRelativeYCenter = CSng(mstrYMouseCoordinate1)
				strPlotXAxis = cboIndependentVariable1.SelectedItem.ToString
				strPlotYAxis = cboDependentVariable1.SelectedItem.ToString
				strPlotXMouse = mstrXMouseCoordinate1
				strPlotYMouse = mstrYMouseCoordinate1
				intPlotXIndex = mintXIndex1
				intPlotYIndex = mintYIndex1
			Case blnInPlot2
				dblXViewMin = global_XMin2
				dblXViewMax = global_XMax2
				dblYViewMin = global_YMin2
				dblYViewMax = global_YMax2
				strMouseX = mstrXMouseCoordinate2
				strMouseY = mstrYMouseCoordinate2
				sngRelativeXCenter = CSng(mstrXMouseCoordinate2)
				sngRelativeYCenter = CSng(mstrYMouseCoordinate2)
				strPlotXAxis = cboIndependentVariable2.SelectedItem.ToString
				strPlotYAxis = cboDependentVariable2.SelectedItem.ToString
				strPlotXMouse = mstrXMouseCoordinate2
				strPlotYMouse = mstrYMouseCoordinate2
				intPlotXIndex = mintXIndex2
				intPlotYIndex = mintYIndex2
			Case blnInPlot3
				dblXViewMin = global_XMin3
				dblXViewMax = global_XMax3
				dblYViewMin = global_YMin3
				dblYViewMax = global_YMax3
				strMouseX = mstrXMouseCoordinate3
				strMouseY = mstrYMouseCoordinate3
				sngRelativeXCenter = CSng(mstrXMouseCoordinate3)
				sngRelativeYCenter = CSng(mstrYMouseCoordinate3)
				strPlotXAxis = cboIndependentVariable3.SelectedItem.ToString
				strPlotYAxis = cboDependentVariable3.SelectedItem.ToString
				strPlotXMouse = mstrXMouseCoordinate3
				strPlotYMouse = mstrYMouseCoordinate3
				intPlotXIndex = mintXIndex3
				intPlotYIndex = mintYIndex3
			Case blnInPlot4
				dblXViewMin = global_XMin4
				dblXViewMax = global_XMax4
				dblYViewMin = global_YMin4
				dblYViewMax = global_YMax4
				strMouseX = mstrXMouseCoordinate4
				strMouseY = mstrYMouseCoordinate4
				sngRelativeXCenter = CSng(mstrXMouseCoordinate4)
				sngRelativeYCenter = CSng(mstrYMouseCoordinate4)
				strPlotXAxis = cboIndependentVariable4.SelectedItem.ToString
				strPlotYAxis = cboDependentVariable4.SelectedItem.ToString
				strPlotXMouse = mstrXMouseCoordinate4
				strPlotYMouse = mstrYMouseCoordinate4
				intPlotXIndex = mintXIndex4
				intPlotYIndex = mintYIndex4
		End Select
		
		'spacing between vectors
		dblXWidth = (dblXViewMax - dblXViewMin) / (2 * MAX_ARROWS1)
		dblYWidth = (dblYViewMax - dblYViewMin) / (2 * MAX_ARROWS2)
		
		'this will be used to patch up the problems caused by "thick" display pens.
		'the image on screen does not exactly match what gets sent to the printer
		'so the screen image tends to look a little bit worse than expected.
		
		If dblYWidth > dblXWidth Then
			dblVectorLength = dblXWidth
		Else
			dblVectorLength = dblYWidth
		End If
		
		' When the x and y ranges are equal to within 1e-10, the segment is shortened to 90%.
		If System.Math.Abs(dblXViewMax - dblXViewMin - dblYViewMax + dblYViewMin) < dblDifference Then
			dblVectorLength = 0.9 * dblVectorLength
		End If
		
		' The axis name chooses which value the click replaces. u to z map to indices 0 to 5, and
		' t replaces the start time. Variables not on either axis keep their initial-condition
		' values.
		Select Case strPlotXAxis
			Case "t"
				mSystem.t_start = strPlotXMouse
			Case "u"
				mSystem.init_variables(0) = strPlotXMouse
			Case "v"
				mSystem.init_variables(1) = strPlotXMouse
			Case "w"
				mSystem.init_variables(2) = strPlotXMouse
			Case "x"
				mSystem.init_variables(3) = strPlotXMouse
			Case "y"
				mSystem.init_variables(4) = strPlotXMouse
			Case "z"
				mSystem.init_variables(5) = strPlotXMouse
		End Select
		
		Select Case strPlotYAxis
			Case "t"
				mSystem.t_start = strPlotYMouse
			Case "u"
				mSystem.init_variables(0) = strPlotYMouse
			Case "v"
				mSystem.init_variables(1) = strPlotYMouse
			Case "w"
				mSystem.init_variables(2) = strPlotYMouse
			Case "x"
				mSystem.init_variables(3) = strPlotYMouse
			Case "y"
				mSystem.init_variables(4) = strPlotYMouse
			Case "z"
				mSystem.init_variables(5) = strPlotYMouse
		End Select
		
		If Not frmSystems.ValidNumber(mSystem.t_start, strXValue) Then GoTo RestoreValues
		dblStartTime = CDbl(strXValue)
		SetSomeParameterValues()
		
		'get the derivative values
		
		For j = 0 To 5
			If mSystem.selected(j) = True Then
				'UPGRADE_WARNING: Couldn't resolve default property of object mEquation().SetVariable(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
				mEquation(j).SetVariable("t", dblStartTime)
				For i = 0 To 5
					If mSystem.variables(i) = True Then
						If Not frmSystems.ValidNumber(mSystem.init_variables(i), strXValue) Then GoTo RestoreValues
						u(i) = CDbl(strXValue)
						strVariableName = frmNumerics.ConvertIndexToVariableName(i)
						'UPGRADE_WARNING: Couldn't resolve default property of object mEquation().SetVariable(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
						mEquation(j).SetVariable(strVariableName, u(i))
					End If
				Next 
			End If
		Next 
		
		'UPGRADE_WARNING: Arrays in structure tempu may need to be initialized before they can be used. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="814DF224-76BD-4BD4-BE02-78CC59DD0A0D"'
		
		For j = 0 To 5
			If mSystem.selected(j) = True Then
				'UPGRADE_WARNING: Couldn't resolve default property of object mEquation().EvaluateEquation(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
				tempu(j) = mEquation(j).EvaluateEquation()
			End If
		Next 
		
		'find the components of the slope vector
		If intPlotXIndex = 6 Then
			sngXCommon = 1
		Else
			sngXCommon = CSng(tempu(intPlotXIndex))
		End If
		If intPlotYIndex = 6 Then
			sngYCommon = 1
		Else
			sngYCommon = CSng(tempu(intPlotYIndex))
		End If
		
		' The +1 keeps the ratio at least 1, so the test below passes for finite components. A
		' slope of (0, 0) gives a ratio of 1. Example: components 3 and 4 give sqrt(26), about
		' 5.10.
		dblVectorRatio = System.Math.Sqrt((sngXCommon * sngXCommon) + (sngYCommon * sngYCommon) + 1)
		
		If System.Math.Abs(dblVectorRatio) > dblDifference Then
			'scale it down, with so that it fits in a little box
			
			sngPlotX = CSng(dblVectorLength / dblVectorRatio)
			' The ends are the center minus and plus the scaled slope, in world units. The end
			' marked New points forward along the slope.
			ConvertWorldToPixels(CSng(sngRelativeXCenter - (sngXCommon * sngPlotX)), CSng(sngRelativeYCenter - (sngYCommon * sngPlotX)), sngXOld, sngYOld, dblXViewMin, dblXViewMax, dblYViewMin, dblYViewMax)
			ConvertWorldToPixels(CSng(sngRelativeXCenter + (sngXCommon * sngPlotX)), CSng(sngRelativeYCenter + (sngYCommon * sngPlotX)), sngXNew, sngYNew, dblXViewMin, dblXViewMax, dblYViewMin, dblYViewMax)
			
			'draw with old colors, anything with this color is unaffected by a change in colors
			If cboSameLength.Checked = False Then
				PG.DrawLine(myPen, sngXOld, sngYOld, sngXNew, sngYNew)
				If cboVector.Checked = True Then
					PlotDot(PG, sngXNew, sngYNew, MyColor.Brown, 4)
				End If
			Else
				' The fixed length is in pixels and depends on mintPlotWidth. Example: a width of
				' 400 with 10 arrows gives 0.5*400/10 - 2 = 18.
				sngUnitVectorLength = CSng((0.5 * mintPlotWidth / System.Math.Min(MAX_ARROWS1, MAX_ARROWS2)) - 2)
				ConvertWorldToPixels(CSng(sngRelativeXCenter), CSng(sngRelativeYCenter), sngXCenter, sngYCenter, dblXViewMin, dblXViewMax, dblYViewMin, dblYViewMax)
				'unit vector
				sngRelativeXOld = CSng(1 / System.Math.Sqrt(System.Math.Pow(sngXOld - sngXCenter, 2) + System.Math.Pow(sngYOld - sngYCenter, 2)))
				sngRelativeYNew = CSng(1 / System.Math.Sqrt(System.Math.Pow(sngXNew - sngXCenter, 2) + System.Math.Pow(sngYNew - sngYCenter, 2)))
				' At a rest point both ends fall on the click and there is no direction to draw.
				If Single.IsInfinity(sngRelativeXOld) Or Single.IsInfinity(sngRelativeYNew) Then GoTo RestoreValues
				'draw with old colors, anything with this color is unaffected by a change in colors
				PG.DrawLine(myPen, sngXCenter + (sngUnitVectorLength * (sngXOld - sngXCenter) * sngRelativeXOld), sngYCenter + (sngUnitVectorLength * (sngYOld - sngYCenter) * sngRelativeXOld), sngXCenter + (sngUnitVectorLength * (sngXNew - sngXCenter) * sngRelativeYNew), sngYCenter + (sngUnitVectorLength * (sngYNew - sngYCenter) * sngRelativeYNew))
				If cboVector.Checked = True Then
					PlotDot(PG, sngXCenter + (sngUnitVectorLength * (sngXNew - sngXCenter) * sngRelativeYNew), sngYCenter + (sngUnitVectorLength * (sngYNew - sngYCenter) * sngRelativeYNew), MyColor.Brown, 4)
				End If
			End If
		End If
		
RestoreValues:
		'put v back
		For i = 0 To 5
			If mSystem.variables(i) = True Then
				mSystem.init_variables(i) = cboPlotVars(i)
			End If
		Next 
		mSystem.t_start = strStartTime
		
	End Sub
End Class

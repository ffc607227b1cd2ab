' Draws direction and vector fields, drives solution plotting across the four plot panes, saves
' the window's settings and screenshots, and keeps the context menus in step with whether the ODE
' system depends on t. PlotDirectionField writes grid values into the start values and start time
' held in mSystem, evaluates the selected equations there, and puts the saved text back before
' returning. PlotAll calls PlotSolution for the panes in the order 1, 3, 4, 2, pumping messages
' between panes so that a cancel flag can be set. IsAutonomous sets mIsAutonomous, which
' ShowContextMenuItems and CheckToAllowSlopeAndDirectionField then read, so it has to run before
' them.
Option Strict Off
Option Explicit On
Imports System.IO.Path
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports System.IO
Imports System.IO.StreamWriter
Partial Public Class frmPlot4
	Inherits System.Windows.Forms.Form

#Region "Painting"

	''' <summary>
	''' For one pane, chosen by the first True flag, samples a grid over that pane's current window
	''' and evaluates the selected right-hand sides at each point. It then draws a short segment
	''' through the point along the pair (horizontal rate, vertical rate). mSystem's start values
	''' serve as scratch input for the equations, and every exit passes through RestoreStart,
	''' including the GoTo taken when a value fails to parse.
	''' </summary>
	Private Sub PlotDirectionField(ByVal PG As Graphics, ByVal myPen As Pen, ByVal blnInPlot1 As Boolean, ByVal blnInPlot2 As Boolean, ByVal blnInPlot3 As Boolean, ByVal blnInPlot4 As Boolean)
		Dim stepX, stepY As Double
		Dim i, j, k As Integer
		Dim step_size As Double
		Dim Nxbar As Single
		Dim Nybar As Single
		Dim NVectorX As Single
		Dim NVectorY As Single
		Dim valarray(6) As Double
		Dim SaveX(6) As Double
		Dim SaveValue(6) As Double
		Dim Lam As Double
		Dim tol As Double = 0.0000000001
		Dim SaveStart(6) As String
		Dim strx, stry As String
		Dim strTstart As String
		Dim t As Double
		Dim value As String
		Dim Horz As Double
		Dim Vert As Double
		Dim nX, nY As Integer
		Dim xValue, yValue As Double
		Dim SolutionArray(6) As Double
		Dim variable As String
		Dim index As Integer
		Dim step_size1 As Double
		Dim Xstep As Single
		Dim YStep As Single
		Dim Xbar2 As Single
		Dim Ybar2 As Single
		Dim LengthOfBar As Single
		'Get the value of the step size.
		nX = CInt(cboDirectionFieldX.SelectedItem) - 1
		' Both selected counts are reduced by one: choosing 11 gives 10 intervals and 11 grid
		' points along that axis.
		nY = CInt(cboDirectionFieldY.SelectedItem) - 1
		'Dimension K so as to use it as an index for SaveStart and boolean arrays.
		k = 0
		' Only the start values of variables in use are saved, and the restore loop at the end
		' copies back exactly the same set.
		Do
			If mSystem.variables(k) = True Then
				SaveStart(k) = mSystem.init_variables(k)
			End If
			k += 1
		Loop Until k > 5
		' t_start is saved separately because the grid loop overwrites it whenever t is on one of
		' the axes.
		strTstart = mSystem.t_start
		Dim XMaxStart, XMinStart, YMaxStart, YMinStart As Double
		Dim IndependentVariableStart, DependentVariableStart As String
		Dim IVariableIndex, DVariableIndex As Integer
		Dim temp As Boolean = True
		' Select Case True picks the first pane whose flag is True, checking in order 1 to 4. That
		' pane's window limits, axis names and axis indexes drive the rest of the method.
		Select Case temp
			Case blnInPlot1
				XMinStart = global_XMin1
				XMaxStart = global_XMax1
				YMinStart = global_YMin1
				YMaxStart = global_YMax1
				strx = mstrXMouseCoordinate1
				stry = mstrYMouseCoordinate1
				IndependentVariableStart = cboIndependentVariable1.SelectedItem.ToString
				DependentVariableStart = cboDependentVariable1.SelectedItem.ToString
				IVariableIndex = mintXIndex1
				DVariableIndex = mintYIndex1
			Case blnInPlot2
				XMinStart = global_XMin2
				XMaxStart = global_XMax2
				YMinStart = global_YMin2
				YMaxStart = global_YMax2
				strx = mstrXMouseCoordinate2
				stry = mstrYMouseCoordinate2
				IndependentVariableStart = cboIndependentVariable2.SelectedItem.ToString
				DependentVariableStart = cboDependentVariable2.SelectedItem.ToString
				IVariableIndex = mintXIndex2
				DVariableIndex = mintYIndex2
			Case blnInPlot3
				XMinStart = global_XMin3
				XMaxStart = global_XMax3
				YMinStart = global_YMin3
				YMaxStart = global_YMax3
				strx = mstrXMouseCoordinate3
				stry = mstrYMouseCoordinate3
				IndependentVariableStart = cboIndependentVariable3.SelectedItem.ToString
				DependentVariableStart = cboDependentVariable3.SelectedItem.ToString
				IVariableIndex = mintXIndex3
				DVariableIndex = mintYIndex3
			Case blnInPlot4
				XMinStart = global_XMin4
				XMaxStart = global_XMax4
				YMinStart = global_YMin4
				YMaxStart = global_YMax4
				strx = mstrXMouseCoordinate4
				stry = mstrYMouseCoordinate4
				IndependentVariableStart = cboIndependentVariable4.SelectedItem.ToString
				DependentVariableStart = cboDependentVariable4.SelectedItem.ToString
				IVariableIndex = mintXIndex4
				DVariableIndex = mintYIndex4
		End Select
		'Compute the step size for the direction field. (REAL step size.)
		stepX = (XMaxStart - XMinStart) / (2 * nX)
		stepY = (YMaxStart - YMinStart) / (2 * nY)
		'Set up the "pixel" step size to pick the points at which the direction field 
		'(the slope of the line element) is computed.
		If stepY > stepX Then
			step_size = stepX
		Else
			step_size = stepY
		End If
		' When both axes span the same width, the segment is shortened by a further 10%.
		If Math.Abs(XMaxStart - XMinStart - YMaxStart + YMinStart) < tol Then
			step_size = 0.9 * step_size
		End If

		'Select the initial point for the vector field.
		For i = 1 To nX + 1
			' i runs from 1 to nX+1, so (2i-2)*stepX covers XMin through XMax inclusive.
			xValue = XMinStart + (2 * i - 2) * stepX
			' The grid value goes into the start slot of whichever variable is on the horizontal
			' axis. Variables are written with 15 fixed decimals, while t uses the default
			' conversion.
			Select Case IndependentVariableStart
				Case "t"
					mSystem.t_start = xValue.ToString
				Case "u"
					mSystem.init_variables(0) = xValue.ToString("F15")
				Case "v"
					mSystem.init_variables(1) = xValue.ToString("F15")
				Case "w"
					mSystem.init_variables(2) = xValue.ToString("F15")
				Case "x"
					mSystem.init_variables(3) = xValue.ToString("F15")
				Case "y"
					mSystem.init_variables(4) = xValue.ToString("F15")
				Case "z"
					mSystem.init_variables(5) = xValue.ToString("F15")
			End Select
			For j = 1 To nY + 1
				yValue = YMinStart + (2 * j - 2) * stepY
				' The same is done for the vertical axis, so at each point both plotted
				' coordinates come from the grid and every other variable keeps its saved start
				' value.
				Select Case DependentVariableStart
					Case "t"
						mSystem.t_start = yValue.ToString
					Case "u"
						mSystem.init_variables(0) = yValue.ToString("F15")
					Case "v"
						mSystem.init_variables(1) = yValue.ToString("F15")
					Case "w"
						mSystem.init_variables(2) = yValue.ToString("F15")
					Case "x"
						mSystem.init_variables(3) = yValue.ToString("F15")
					Case "y"
						mSystem.init_variables(4) = yValue.ToString("F15")
					Case "z"
						mSystem.init_variables(5) = yValue.ToString("F15")
				End Select
				' t_start is parsed again at every point because either axis may have just
				' replaced it. A parse failure abandons the rest of the field but still restores
				' the saved values.
				If Not frmSystems.ValidNumber(mSystem.t_start, value) Then
					GoTo RestoreStart
				End If
				t = CDbl(value)
				SetSomeParameterValues()
				'Set the variables in the array valarray (and the expression variable t) to 
				'the initial condition legible in mSystem.
				For k = 0 To 5
					' Each selected equation receives t and the current start value of every
					' variable in use. The evaluation below therefore sees the full point, not
					' only the two plotted coordinates.
					If mSystem.selected(k) = True Then
						mEquation(k).SetVariable("t", t)
						For index = 0 To 5
							'If an equation is selected and it gets to a variable that is
							'not selected, it is because IT NOT USED.  
							If mSystem.variables(index) = True Then
								If Not frmSystems.ValidNumber(mSystem.init_variables(index), value) Then
									GoTo RestoreStart
								End If
								valarray(index) = CDbl(value)
								variable = frmNumerics.ConvertIndexToVariableName(index)
								mEquation(k).SetVariable(variable, valarray(index))
							End If
						Next index
					End If
				Next k
				'Evaluate the equations selected at the initial point. Evaluate the next equation.
				For k = 0 To 5
					If mSystem.selected(k) = True Then
						' SolutionArray(k) holds the rate of variable k at this point. Entries for
						' unselected equations are never written and stay 0.
						SolutionArray(k) = mEquation(k).EvaluateEquation
					End If
				Next k

				' Index 6 lies outside the equation slots 0 to 5, so an axis with that index gets
				' a fixed rate of 1.
				If IVariableIndex = 6 Then
					Horz = 1
				Else
					Horz = SolutionArray(IVariableIndex)
				End If

				If DVariableIndex = 6 Then
					Vert = 1
				Else
					Vert = SolutionArray(DVariableIndex)
				End If

				' Lam = sqrt(H^2+V^2+1) is at least 1, so each half-segment stays shorter than
				' step_size while steep slopes still tilt the segment. Example: H 3, V 4 and
				' step_size 0.45 give Lam about 5.10 and step_size1 about 0.088, putting the ends
				' about (0.26, 0.35) from the grid point.
				Lam = Math.Sqrt(Horz * Horz + Vert * Vert + 1)
				If Math.Abs(Lam) > tol Then
					step_size1 = step_size / Lam
					' The two ends lie symmetrically about the grid point and are converted to
					' pixels using this pane's limits.
					ConvertWorldToPixels(xValue - Horz * step_size1, yValue - Vert * step_size1, Xstep, YStep, XMinStart, XMaxStart, YMinStart, YMaxStart)
					ConvertWorldToPixels(xValue + Horz * step_size1, yValue + Vert * step_size1, Xbar2, Ybar2, XMinStart, XMaxStart, YMinStart, YMaxStart)

					' With the box unchecked, segment length follows the size of the rate, and the
					' optional dot marks the end reached by moving forward along the rate.
					If cboSameLength.Checked = False Then
						PG.DrawLine(myPen, Xstep, YStep, Xbar2, Ybar2)
						If cboVector.Checked Then
							PlotDot(PG, Xbar2, Ybar2, MyColor.Brown, 4.0!)
						End If
					Else
						' Same-length mode keeps only the pixel direction: each end's offset from
						' the centre is divided by its own length and then scaled to LengthOfBar.
						ConvertWorldToPixels(xValue, yValue, Nxbar, Nybar, XMinStart, XMaxStart, YMinStart, YMaxStart)
						' Example: a plot width of 400 pixels with nX and nY both 10 gives
						' 0.5*400/10-2 = 18 pixels on each side of the centre.
						LengthOfBar = 0.5 * mintPlotWidth / Math.Min(nX, nY) - 2
						' A zero pixel distance makes these Singles infinite. The check below uses
						' that to skip the point, and its Continue For only moves on to the next
						' j.
						NVectorX = 1 / Math.Sqrt((Xstep - Nxbar) ^ 2 + (YStep - Nybar) ^ 2)
						NVectorY = 1 / Math.Sqrt((Xbar2 - Nxbar) ^ 2 + (Ybar2 - Nybar) ^ 2)
						' At a rest point both ends fall on the grid point and there is no direction to draw.
						If Single.IsInfinity(NVectorX) Or Single.IsInfinity(NVectorY) Then Continue For
						PG.DrawLine(myPen, Nxbar + LengthOfBar * (Xstep - Nxbar) * NVectorX, Nybar + LengthOfBar * (YStep - Nybar) * NVectorX, Nxbar + LengthOfBar * (Xbar2 - Nxbar) * NVectorY, Nybar + LengthOfBar * (Ybar2 - Nybar) * NVectorY)
						If cboVector.Checked Then
							PlotDot(PG, Nxbar + LengthOfBar * (Xbar2 - Nxbar) * NVectorY, Nybar + LengthOfBar * (Ybar2 - Nybar) * NVectorY, MyColor.Brown, 4.0!)
						End If
					End If
				End If
			Next
		Next i
' Reached on normal completion and through GoTo RestoreStart alike, so the caller gets mSystem's
' start values and start time back as they were.
RestoreStart:
		'Restore equation variables to original values.
		For k = 0 To 5
			If mSystem.variables(k) = True Then
				mSystem.init_variables(k) = SaveStart(k)
			End If
		Next k
		'Restore the independent variable?
		mSystem.t_start = strTstart

	End Sub

	Private Sub btnPlot_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPlot.Click, btnPlot1.Click
		PlotAll()
	End Sub

	''' <summary>
	''' Plots the panes in the order 1, 3, 4, 2 and advances the progress bar after each. DoEvents
	''' lets clicks be processed so mblnCancelCalculating can be set between panes. mblnStopPlotting
	''' is checked once, after pane 1, and if set skips the other three. The cancel flag is cleared
	''' at the end so the next run starts fresh.
	''' </summary>
	Private Sub PlotAll()
		mblnCancelCalculating = False
		ShowGroupBoxes(False)
		ShowProgressBar(3)
		System.Windows.Forms.Application.DoEvents()
		If mblnCancelCalculating = False Then
			PlotSolution(True, False, False, False)
			SmoothProgressBar1.Value = 1
			System.Windows.Forms.Application.DoEvents()
		End If

		If mblnStopPlotting = False Then
			If mblnCancelCalculating = False Then
				PlotSolution(False, False, True, False)
				SmoothProgressBar1.Value = 2
				System.Windows.Forms.Application.DoEvents()
			End If
			If mblnCancelCalculating = False Then
				PlotSolution(False, False, False, True)
				SmoothProgressBar1.Value = 3
				System.Windows.Forms.Application.DoEvents()
			End If
			If mblnCancelCalculating = False Then
				PlotSolution(False, True, False, False)
				SmoothProgressBar1.Value = 4
			End If
		End If
		mblnCancelCalculating = False
		HideProgressBar()
		ShowGroupBoxes(True)
		If mblnFocusT1 = True Then txtT1.Focus()
		If mblnFocusStepSize = True Then txtS.Focus()
	End Sub

	''' <summary>
	''' Runs the same pane selection four times, rotating the flags between passes so that a single
	''' True flag visits panes 1, 3, 4 and 2. With blnShowInit set, the initial point is dotted
	''' before each solution. The flags are ByVal here, so the rotation never reaches the caller.
	''' </summary>
	Private Sub PlotAll(ByVal blnShowInit As Boolean, ByVal blnInPlot1 As Boolean, ByVal blnInPlot2 As Boolean, ByVal blnInPlot3 As Boolean, ByVal blnInPlot4 As Boolean)
		Dim ii As Integer
		mblnCancelCalculating = False
		ShowGroupBoxes(False)
		ShowProgressBar(3)
		System.Windows.Forms.Application.DoEvents()
		For ii = 0 To 3
			If mblnStopPlotting = False Then
				If mblnCancelCalculating = False Then
					If blnShowInit = True Then PlotDot(blnInPlot1, blnInPlot2, blnInPlot3, blnInPlot4)
					PlotSolution(blnInPlot1, blnInPlot2, blnInPlot3, blnInPlot4)
					SmoothProgressBar1.Value = ii + 1
					System.Windows.Forms.Application.DoEvents()
					RotatePlots(blnInPlot1, blnInPlot2, blnInPlot3, blnInPlot4)
				End If
			End If
		Next
		HideProgressBar()
		ShowGroupBoxes(True)
		If mblnFocusT1 = True Then txtT1.Focus()
		If mblnFocusStepSize = True Then txtS.Focus()
	End Sub

	''' <summary>
	''' Moves each flag one step along the cycle 1 to 3 to 4 to 2 to 1. Four calls return the flags
	''' to where they started.
	''' </summary>
	Private Sub RotatePlots(ByRef blnInPlot1 As Boolean, ByRef blnInPlot2 As Boolean, ByRef blnInPlot3 As Boolean, ByRef blnInPlot4 As Boolean)
		Dim blnx1 As Boolean
		blnx1 = blnInPlot1
		blnInPlot1 = blnInPlot2
		blnInPlot2 = blnInPlot4
		blnInPlot4 = blnInPlot3
		blnInPlot3 = blnx1
	End Sub

	''' <summary>
	''' When no ODE is selected, shows a message and switches to tab index 2. When
	''' InitialPointVisible returns False, stops without a message. After drawing, enables the
	''' T1-to-T0 buttons and mnuContinuePlot, plus the items carrying that menu's text in the menus
	''' of panes 2 to 4.
	''' </summary>
	Private Sub PlotSolution(ByVal blnInPlot1 As Boolean, ByVal blnInPlot2 As Boolean, ByVal blnInPlot3 As Boolean, ByVal blnInPlot4 As Boolean)
		If AnyBoxesChecked() = False Then
			ShowMessage("No ODEs selected.")
			TabControl1.SelectedIndex = 2
			Exit Sub
		End If
		If InitialPointVisible(PlotTheDot.No, blnInPlot1, blnInPlot2, blnInPlot3, blnInPlot4) = False Then Exit Sub
		Plot(PlotType.Solution, blnInPlot1, blnInPlot2, blnInPlot3, blnInPlot4)
		btnT1toT0.Enabled = True
		btnT1toT0Again.Enabled = True
		mnuContinuePlot.Enabled = True
		ShowContext2SubMenuItems(True, mnuContinuePlot.Text, pboPlot2)
		ShowContext2SubMenuItems(True, mnuContinuePlot.Text, pboPlot3)
		ShowContext2SubMenuItems(True, mnuContinuePlot.Text, pboPlot4)
	End Sub

	''' <summary>
	''' The bounds scale the size of the limits, not their position: both limits of an axis are 5
	''' times the larger absolute value of its bounds. Example: Xmin -2 and Xmax 3 allow -15 to 15,
	''' and Xmin 0 with Xmax 1 allows -5 to 5. Values exactly on a limit count as inside.
	''' </summary>
	Public Shared Function OutsideWindow(ByVal x1 As Double, ByVal y1 As Double, ByVal Xmin As Double, ByVal Xmax As Double, ByVal Ymin As Double, ByVal Ymax As Double) As Boolean
		Const BarrierFactor = 5
		If x1 > BarrierFactor * Math.Max(Math.Abs(Xmax), Math.Abs(Xmin)) Or x1 < -BarrierFactor * Math.Max(Math.Abs(Xmax), Math.Abs(Xmin)) Then
			OutsideWindow = True
			Exit Function
		End If
		If y1 > BarrierFactor * Math.Max(Math.Abs(Ymax), Math.Abs(Ymin)) Or y1 < -BarrierFactor * Math.Max(Math.Abs(Ymax), Math.Abs(Ymin)) Then
			OutsideWindow = True
			Exit Function
		End If
		Return False
	End Function

	''' <summary>
	''' Each pane for which TisAVariable returns True gets its own expression plot. Any number of
	''' panes, from none to four, may be drawn.
	''' </summary>
	Private Sub btnPlotFT_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPlotFT.Click
		If TisAVariable(1) = True Then Plot(PlotType.Expression, True, False, False, False)
		If TisAVariable(2) = True Then Plot(PlotType.Expression, False, True, False, False)
		If TisAVariable(3) = True Then Plot(PlotType.Expression, False, False, True, False)
		If TisAVariable(4) = True Then Plot(PlotType.Expression, False, False, False, True)
	End Sub

#End Region

	Private Sub btnSaveEnvironment_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSaveEnvironment.Click
		SaveEnvironment()
	End Sub

	''' <summary>
	''' FileOps receives the environment extension, the title and the dialog. The saved text is the
	''' general four-pane environment block followed by this form's extra block, and the result of
	''' the save is not acted on.
	''' </summary>
	Private Sub SaveEnvironment()
		Dim FO As New FileOps(frmSystems.mstrFileExtensionEnv4, frmSystems.mstrTITLE, SaveFileDialog1)
		Dim temp As String
		temp = ConstructEnvStringToSave(4)
		temp &= AddExtraData4()
		FO.TextSave = temp
		If FO.FileSaveText() = True Then

		End If
	End Sub

	''' <summary>
	''' Asks for a file name, captures the form into the shared bmp field and writes it in the
	''' format picked by intFileType. Any other intFileType value writes nothing, and cancelling the
	''' dialog leaves bmp untouched.
	''' </summary>
	Private Sub SaveScreenToFile(ByVal strExtension As String, ByVal strFiler As String, ByVal intFileType As Integer)
		'intFileType = 0 --> Bitmap
		'intFileType = 1 --> GIF
		'intFileType = 2 --> JPEG
		'intFileType = 3 --> PNG
		'intFileType = 4 --> TIFF
		'intFileType = 5 --> WMF
		'To get WMF file, copy snapshot to clipboard, copy to WordPad, save as WMF.  
		'To convert it to GIF, open in "Paint" and save as a GIF.

		Dim myFileDialog As New SaveFileDialog
		myFileDialog.DefaultExt = strExtension
		myFileDialog.Filter = strFiler
		Dim drResults As Integer = myFileDialog.ShowDialog()
		If drResults = DialogResult.OK Then
			Dim strFilename As String = myFileDialog.FileName
			Application.DoEvents()
			Cursor.Current = Cursors.WaitCursor
			bmp = CreateScreenshot(captureArea.Form)
			Select Case intFileType
				Case 0
					bmp.Save(strFilename, System.Drawing.Imaging.ImageFormat.Bmp)
				Case 1
					bmp.Save(strFilename, System.Drawing.Imaging.ImageFormat.Gif)
				Case 2
					bmp.Save(strFilename, System.Drawing.Imaging.ImageFormat.Jpeg)
				Case 3
					bmp.Save(strFilename, System.Drawing.Imaging.ImageFormat.Png)
				Case 4
					bmp.Save(strFilename, System.Drawing.Imaging.ImageFormat.Tiff)
				Case 5
					bmp.Save(strFilename, System.Drawing.Imaging.ImageFormat.Wmf)
			End Select
			Cursor.Current = Cursors.Arrow
		End If
	End Sub

	''' <summary>
	''' Builds one value per line, each ended by Chr(13), so a value is identified only by its
	''' position. The order is the axis limits u through t, the window size, the axis choices of
	''' panes 1 to 4, then the tab, the options and the checkboxes. Inserting or removing a line
	''' shifts every value after it.
	''' </summary>
	Private Function AddExtraData4() As String
		Dim str As String
		' str starts as Nothing, which VB string concatenation treats as an empty string.
		str = str & txtUMin.Text & Chr(13)
		str = str & txtUMax.Text & Chr(13)
		str = str & txtVMin.Text & Chr(13)
		str = str & txtVMax.Text & Chr(13)
		str = str & txtWMin.Text & Chr(13)
		str = str & txtWMax.Text & Chr(13)
		str = str & txtXMin.Text & Chr(13)
		str = str & txtXMax.Text & Chr(13)
		str = str & txtYmin.Text & Chr(13)
		str = str & txtYMax.Text & Chr(13)
		str = str & txtZMin.Text & Chr(13)
		str = str & txtZMax.Text & Chr(13)
		str = str & txtTMin.Text & Chr(13)
		str = str & txtTMax.Text & Chr(13)
		str = str & Width.ToString & Chr(13)
		str = str & Height.ToString & Chr(13)
		str = str & cboDependentVariable1.SelectedIndex.ToString & Chr(13)
		str = str & cboIndependentVariable1.SelectedIndex.ToString & Chr(13)
		str = str & cboDependentVariable2.SelectedIndex.ToString & Chr(13)
		str = str & cboIndependentVariable2.SelectedIndex.ToString & Chr(13)
		str = str & cboDependentVariable3.SelectedIndex.ToString & Chr(13)
		str = str & cboIndependentVariable3.SelectedIndex.ToString & Chr(13)
		str = str & cboDependentVariable4.SelectedIndex.ToString & Chr(13)
		str = str & cboIndependentVariable4.SelectedIndex.ToString & Chr(13)
		str = str & TabControl1.SelectedIndex.ToString & Chr(13)
		' CheckState is written as its enum name, such as Checked, while the checkboxes further
		' down write True or False.
		str = str & chkCoordinates.CheckState.ToString & Chr(13)
		str = str & cboDecimals.SelectedIndex.ToString & Chr(13)
		' The integration method is coded 0 for Euler through 3 for ARK4. If none of the four
		' buttons is checked, no line is written and every later value moves up one position.
		If rbtEuler.Checked = True Then
			str = str & "0" & Chr(13)
		ElseIf rbtHeun.Checked = True Then
			str = str & "1" & Chr(13)
		ElseIf rbtRK4.Checked = True Then
			str = str & "2" & Chr(13)
		ElseIf rbtARK4.Checked = True Then
			str = str & "3" & Chr(13)
		End If
		' These combos are stored as selected indexes rather than item text.
		str = str & cboDirectionFieldX.SelectedIndex.ToString & Chr(13)
		str = str & cboDirectionFieldY.SelectedIndex.ToString & Chr(13)
		str = str & cboSolutionsH.SelectedIndex.ToString & Chr(13)
		str = str & cboSolutionsV.SelectedIndex.ToString & Chr(13)
		str = str & cboSameLength.Checked.ToString & Chr(13)
		str = str & cboVector.Checked.ToString & Chr(13)
		str = str & cboShowInit.Checked.ToString & Chr(13)
		str = str & cboPlotForwardAndBackward.Checked.ToString & Chr(13)
		str = str & cboUp.Checked.ToString & Chr(13)
		Return str
	End Function

	Private Sub btnAcceptSystem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAcceptSystem.Click
		UpdateCBOs()
	End Sub

	'EVENTS THAT BEGIN WITH 'cbo...'

	Private Sub cboDependentVariable_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboDependentVariable1.SelectedIndexChanged, cboIndependentVariable1.SelectedIndexChanged, cboIndependentVariable2.SelectedIndexChanged, cboDependentVariable2.SelectedIndexChanged, cboIndependentVariable3.SelectedIndexChanged, cboDependentVariable3.SelectedIndexChanged, cboIndependentVariable4.SelectedIndexChanged, cboDependentVariable4.SelectedIndexChanged
		' Changes raised while mblnOKNow is False are ignored.
		If mblnOKNow = False Then Exit Sub
		Dim strCBOName As String
		' All five stacks are cleared and the axis limits recomputed before any pane is redrawn.
		EmptyStacks()
		EmptyStacks1()
		EmptyStacks2()
		EmptyStacks3()
		EmptyStacks4()
		UpdateXYMaxAndMin()
		strCBOName = CType(sender, ComboBox).Name
		' The sender's name picks the pane to refresh; RefreshScreen's second to fifth arguments
		' flag panes 1 to 4.
		Select Case strCBOName
			Case "cboDependentVariable1"
				RefreshScreen(False, True, False, False, False)
			Case "cboIndependentVariable1"
				RefreshScreen(False, True, False, False, False)
			Case "cboDependentVariable2"
				' When this test passes, cboUp is forced on and locked, and the shared
				' LabelGenerate.mblnUP is set to match. Otherwise cboUp is only unlocked and keeps
				' its current state.
				If cboDependentVariable2.SelectedItem IsNot "t" Then
					cboUp.Checked = True
					cboUp.Enabled = False
					LabelGenerate.mblnUP = True
				Else
					cboUp.Enabled = True
				End If
				RefreshScreen(False, False, True, False, False)
			Case "cboIndependentVariable2"
				RefreshScreen(False, False, True, False, False)
			Case "cboDependentVariable3"
				RefreshScreen(False, False, False, True, False)
			Case "cboIndependentVariable3"
				RefreshScreen(False, False, False, True, False)
			Case "cboDependentVariable4"
				RefreshScreen(False, False, False, False, True)
			Case "cboIndependentVariable4"
				RefreshScreen(False, False, False, False, True)
		End Select
	End Sub

	''' <summary>
	''' IsAutonomous also updates mIsAutonomous, which ShowContextMenuItems reads.
	''' </summary>
	Private Sub ShowContextMenu()
		If IsAutonomous() Then
			ShowContextMenuItems(True)
		Else
			ShowContextMenuItems(False)
		End If
	End Sub

	''' <summary>
	''' How switches every field-related menu item and button at once, and when disabling, the tab
	''' at index 4 is removed if it exists. When enabling for an autonomous system, each pane with t
	''' on either axis loses slope, direction field and vector field. Pane 1 does this through the
	''' main menu items, and panes 2 to 4 through ShowContext2MenuItems by item text.
	''' </summary>
	Private Sub ShowContextMenuItems(ByVal How As Boolean)
		'Context Menu Strip Items
		Dim blnHide1, blnHide2, blnHide3, blnHide4 As Boolean
		Dim str1 As String = "Family of Solutions, same "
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
		' Only the tab at index 4 is removed, and only when the control has more than four tabs.
		If How = False AndAlso TabControl1.TabCount > 4 Then
			Dim tabPageToRemove As TabPage = TabControl1.TabPages(4)
			TabControl1.Controls.Remove(tabPageToRemove)
		End If

		'The "t" dependent or independent variable for PLOT 1
		If How = True And mIsAutonomous Then
			If cboDependentVariable1.SelectedItem.ToString = "t" Or cboIndependentVariable1.SelectedItem.ToString = "t" Then
				mnuSlope.Enabled = False
				mnuDirectionField.Enabled = False
				mnuVectorField.Enabled = False
				blnHide1 = False
			Else
				blnHide1 = True
			End If
			'The "t" dependent or independent variable for PLOT 2
			If cboDependentVariable2.SelectedItem.ToString = "t" Or cboIndependentVariable2.SelectedItem.ToString = "t" Then
				ShowContext2MenuItems(False, mnuSlope.Text, pboPlot2)
				ShowContext2MenuItems(False, mnuDirectionField.Text, pboPlot2)
				ShowContext2MenuItems(False, mnuVectorField.Text, pboPlot2)
				blnHide2 = False
			Else
				ShowContext2MenuItems(True, mnuSlope.Text, pboPlot2)
				ShowContext2MenuItems(True, mnuDirectionField.Text, pboPlot2)
				ShowContext2MenuItems(True, mnuVectorField.Text, pboPlot2)
				blnHide2 = True
			End If
			'The "t" dependent or independent variable for PLOT 3
			If cboDependentVariable3.SelectedItem.ToString = "t" Or cboIndependentVariable3.SelectedItem.ToString = "t" Then
				ShowContext2MenuItems(False, mnuSlope.Text, pboPlot3)
				ShowContext2MenuItems(False, mnuDirectionField.Text, pboPlot3)
				ShowContext2MenuItems(False, mnuVectorField.Text, pboPlot3)
				blnHide3 = False
			Else
				ShowContext2MenuItems(True, mnuSlope.Text, pboPlot3)
				ShowContext2MenuItems(True, mnuDirectionField.Text, pboPlot3)
				ShowContext2MenuItems(True, mnuVectorField.Text, pboPlot3)
				blnHide3 = True
			End If
			'The "t" dependent or independent variable for PLOT 4
			If cboDependentVariable4.SelectedItem.ToString = "t" Or cboIndependentVariable4.SelectedItem.ToString = "t" Then
				ShowContext2MenuItems(False, mnuSlope.Text, pboPlot4)
				ShowContext2MenuItems(False, mnuDirectionField.Text, pboPlot4)
				ShowContext2MenuItems(False, mnuVectorField.Text, pboPlot4)
				blnHide4 = False
			Else
				ShowContext2MenuItems(True, mnuSlope.Text, pboPlot4)
				ShowContext2MenuItems(True, mnuDirectionField.Text, pboPlot4)
				ShowContext2MenuItems(True, mnuVectorField.Text, pboPlot4)
				blnHide4 = True
			End If
			' blnHideN ends True for a pane with no t on its axes. The field buttons are disabled
			' only when all four panes use t.
			If blnHide1 = False And blnHide2 = False And blnHide3 = False And blnHide4 = False Then
				btnDirectionField.Enabled = False
				btnVectorField.Enabled = False
			Else
				btnDirectionField.Enabled = True
				btnVectorField.Enabled = True
			End If
		End If
	End Sub

	''' <summary>
	''' Returns True only for an autonomous system and a pane whose two axes both avoid t. An
	''' intWhichMenu outside 1 to 4 falls through and returns the Boolean default, False.
	''' </summary>
	Private Function CheckToAllowSlopeAndDirectionField(ByVal intWhichMenu As Integer) As Boolean
		If mIsAutonomous = False Then Return False
		Dim strT1Dep, strT1Ind As String
		Select Case intWhichMenu
			Case 1
				strT1Dep = cboDependentVariable1.SelectedItem.ToString
				strT1Ind = cboIndependentVariable1.SelectedItem.ToString
				If (strT1Dep = "t" Or strT1Ind = "t") Then
					Return False
				Else
					Return True
				End If
			Case 2
				strT1Dep = cboDependentVariable2.SelectedItem.ToString
				strT1Ind = cboIndependentVariable2.SelectedItem.ToString
				If (strT1Dep = "t" Or strT1Ind = "t") Then
					Return False
				Else
					Return True
				End If
			Case 3
				strT1Dep = cboDependentVariable3.SelectedItem.ToString
				strT1Ind = cboIndependentVariable3.SelectedItem.ToString
				If (strT1Dep = "t" Or strT1Ind = "t") Then
					Return False
				Else
					Return True
				End If
			Case 4
				strT1Dep = cboDependentVariable4.SelectedItem.ToString
				strT1Ind = cboIndependentVariable4.SelectedItem.ToString
				If (strT1Dep = "t" Or strT1Ind = "t") Then
					Return False
				Else
					Return True
				End If
		End Select
	End Function

	''' <summary>
	''' With exactly one selected ODE, returns True, which enables the menus, but leaves
	''' mIsAutonomous False. So ShowContextMenuItems skips its per-pane t checks and
	''' CheckToAllowSlopeAndDirectionField returns False. Otherwise, any selected equation that uses
	''' t makes the result False.
	''' </summary>
	Private Function IsAutonomous() As Boolean
		'Test if the system is autonomous EVEN IF THERE ARE NO 'T'S!!!
		Dim i As Integer
		If ExactlyOneODE() Then
			mIsAutonomous = False
			Return True
		End If
		For i = 0 To 5
			If (mSystem.selected(i) = True) And (TExists(i) = True) Then
				mIsAutonomous = False
				Return False
			End If
		Next
		mIsAutonomous = True
		Return True
	End Function

	Private Function TExists(ByVal WhichOne As Integer) As Boolean
		' Searches the used-variable text for the letter t. If it is absent, the function ends
		' without a Return and yields False.
		Dim str As String = mEquation(WhichOne).GetUsedVariables
		If str.IndexOf("t", 0) <> -1 Then
			Return True
		End If
	End Function

	''' <summary>
	''' Counts the selected equations among the six slots; zero or several give False.
	''' </summary>
	Private Function ExactlyOneODE() As Boolean
		Dim i, NumOdes As Integer
		NumOdes = 0
		For i = 0 To 5
			If mSystem.selected(i) = True Then NumOdes += 1
		Next
		If NumOdes = 1 Then
			Return True
		Else
			Return False
		End If
	End Function

	'SUBS or FUNCTIONS THAT BEGIN WITH THE prefix 'txt...' or 'mnu...'

	Private Sub mnuUndo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuUndo.Click
		' The mblnInPlot flags select the pane that these menu actions apply to.
		UndoZoom(mblnInPlot1, mblnInPlot2, mblnInPlot3, mblnInPlot4)
	End Sub

	Private Sub mnuZoomIn_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuZoomIn.Click
		ZoomInOrOut((ZoomHow.Inwards), mblnInPlot1, mblnInPlot2, mblnInPlot3, mblnInPlot4)
	End Sub

	Private Sub mnuZoomOut_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuZoomOut.Click
		ZoomInOrOut(ZoomHow.Outwards, mblnInPlot1, mblnInPlot2, mblnInPlot3, mblnInPlot4)
	End Sub

	Private Sub mnuNewInitialPoint_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuNewInitialPoint.Click
		FindNewPoint(mblnInPlot1, mblnInPlot2, mblnInPlot3, mblnInPlot4)
	End Sub

	Private Sub mnuDirectionField_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuDirectionField.Click
		' Both field items draw the same DirectionField plot. cboVector decides whether
		' PlotDirectionField adds a dot at the forward end of each segment.
		cboVector.Checked = False
		Plot(PlotType.DirectionField, mblnInPlot1, mblnInPlot2, mblnInPlot3, mblnInPlot4)
	End Sub

	Private Sub mnuVectorField_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuVectorField.Click
		cboVector.Checked = True
		Plot(PlotType.DirectionField, mblnInPlot1, mblnInPlot2, mblnInPlot3, mblnInPlot4)
	End Sub

	Private Sub mnuSelectAndPlot_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSelectAndPlot.Click
		SelectAndPlot(mblnInPlot1, mblnInPlot2, mblnInPlot3, mblnInPlot4)
	End Sub

End Class

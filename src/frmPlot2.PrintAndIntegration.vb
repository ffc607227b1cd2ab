Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System
Imports System.Windows.Forms
Imports System.Drawing
Imports System.Drawing.Bitmap
Imports System.Drawing.Imaging
Imports System.IO
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports System.Runtime.InteropServices
Partial Public Class frmPlot2
    Inherits System.Windows.Forms.Form
#Region "Global variables"
	''' <summary>
	''' Returns True only when both initial-condition texts for the chosen plot parse and the X
	''' value lies inside the window. The Y value must parse, but its range is not checked here.
	''' Plot 1 is used whenever blnInPlot1 is True, even if blnInPlot2 is also True.
	''' </summary>
	Private Function HorizontalPointInWindow(ByVal blnInPlot1 As Boolean, ByVal blnInPlot2 As Boolean) As Boolean
		' The bounds and parameters are refreshed first, so the test uses the window the user just
		' typed rather than the values from the last plot.
		UpdateXYMaxAndMin()
		UpdateParameters()
		'Finds out whether the point in textboxes
		'is in window. If not, it prints a message

        Dim XValue As Double
        Dim YValue As Double
        Dim XIndex As Integer
        Dim YIndex As Integer
		Dim value_string As String
        Dim XValueString As String, YValueString As String
        Dim XMin, XMax As Double
        Dim PointSetInPlot1 As Boolean = True

        ' PointSetInPlot1 is always True, so this branch means "blnInPlot1 is set" and the next
        ' one means "blnInPlot2 is set".
        If PointSetInPlot1 = blnInPlot1 Then
            XIndex = mintXIndex1 : YIndex = mintYIndex1
            XMin = global_XMin1 : XMax = global_XMax1
        ElseIf PointSetInPlot1 = blnInPlot2 Then
            XIndex = mintXIndex2 : YIndex = mintYIndex2
            XMin = global_XMin2 : XMax = global_XMax2
        Else
            MsgBox("Problem in VerticalPointInWindow")
        End If

		'Make sure initial Point is within user-set window
		If Not frmSystems.ValidNumber(mtxtInitial(XIndex).Text, value_string) Then Return False
		' A text that fails ValidNumber returns False without the not-in-window message.
		' value_string receives the parsed form that CDbl converts.
		XValue = CDbl(value_string)

		If Not frmSystems.ValidNumber(mtxtInitial(YIndex).Text, value_string) Then Return False
		YValue = CDbl(value_string)

		' The bounds are inclusive, so a value equal to XMin or XMax counts as inside the window.
		If XValue < XMin Or XValue > XMax Then
            ' Both texts are shown rounded to cboDecimals.SelectedIndex + 1 places, so index 0
            ' gives one decimal place.
            YValueString = FormatNumber(mtxtInitial(XIndex).Text, cboDecimals.SelectedIndex + 1)
            XValueString = FormatNumber(mtxtInitial(YIndex).Text, cboDecimals.SelectedIndex + 1)
			ShowMessageNotInPlottingWindow(YValueString, XValueString)
			Return False 'point not in window
		End If
		Return True
	End Function
	''' <summary>
	''' Returns True only when both initial-condition texts parse and the Y value lies inside the
	''' window. The X value must parse, but its range is not checked here.
	''' </summary>
	Private Function VerticalPointInWindow(ByVal blnInPlot1 As Boolean, ByVal blnInPlot2 As Boolean) As Boolean
		' The bounds are refreshed before reading them, so the test sees the current window.
		UpdateXYMaxAndMin()
        UpdateParameters()
        'Version of HorizontalPointInWindow for Y initial condition.
		'No way to share code for the two because
		'x and y need to return values.

		Dim XValue As Double
		Dim YValue As Double
		Dim XIndex As Integer
		Dim YIndex As Integer
		Dim value_string As String 'temporary holder
        Dim XValueString As String, YValueString As String
        Dim YMin, YMax As Double
		Dim PointSetInPlot1 As Boolean = True

		If PointSetInPlot1 = blnInPlot1 Then
			XIndex = mintXIndex1 : YIndex = mintYIndex1
			YMin = global_YMin1 : YMax = global_YMax1
		ElseIf PointSetInPlot1 = blnInPlot2 Then
			XIndex = mintXIndex2 : YIndex = mintYIndex2
			YMin = global_YMin2 : YMax = global_YMax2
		Else
			MsgBox("Problem in VerticalPointInWindow")
		End If

		'Make sure initial Point is within user-set window
		If Not frmSystems.ValidNumber(mtxtInitial(XIndex).Text, value_string) Then Return False
		XValue = CDbl(value_string)

		If Not frmSystems.ValidNumber(mtxtInitial(YIndex).Text, value_string) Then Return False
		YValue = CDbl(value_string)

		' The bounds are inclusive, so a value equal to YMin or YMax counts as inside the window.
		If YValue < YMin Or YValue > YMax Then
            XValueString = FormatNumber(mtxtInitial(XIndex).Text, cboDecimals.SelectedIndex + 1)
            YValueString = FormatNumber(mtxtInitial(YIndex).Text, cboDecimals.SelectedIndex + 1)
			ShowMessageNotInPlottingWindow(XValueString, YValueString)

			Return False 'point not in window
		End If
		Return True
	End Function


	''' <summary>
	''' Handle the MouseDown event to translate mouse position to plot point
	''' </summary>
	Private Sub TranslateMouse(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) _
	  Handles pboPlot2.MouseDown, pboPlot1.MouseDown
		' Only a left click with chkCoordinates checked translates the point; the right button
		' is left to the context menu.
		If e.Button = MouseButtons.Left And chkCoordinates.Checked Then
            'Transform mouse coordinates to plot coordinates
            Translate(mblnInPlot1, mblnInPlot2)
		End If
	End Sub
#End Region
#Region "Print screen and screen save"
    ''' <summary>
    ''' A copy of an object declared WithEvents cannot use the WithEvents
    ''' handling method; instead, it must use the AddHandler keyword,
    ''' which acts like WithEvents.
    ''' If a copy is not WithEvents and you do not add a handler, the event
    ''' will be ignored.
    ''' </summary>
    Private WithEvents PD As System.Drawing.Printing.PrintDocument
	''' <summary>
	''' Save screeen
	''' </summary>
	''' <param name="Capture"></param>
    Public Function CreateScreenshot(ByVal Capture As captureArea) As Bitmap
        ' Copies pixels from the screen device context, not from the controls. Anything covering
        ' the area on screen at that moment ends up in the bitmap. The caller owns the returned
        ' bitmap.
        Dim bmp As Bitmap
        Dim grGraph As Graphics
        Dim CapArea As Rectangle

        'Retrieve area for screen capture
        If Capture = captureArea.Form Then
            ' A top-level form's Left and Top are screen positions, so this rectangle is already
            ' in the same coordinates the screen context uses.
            CapArea = New Rectangle(Me.Left, Me.Top, Me.Width, Me.Height)
        ElseIf Capture = captureArea.Screen Then
            CapArea = Screen.PrimaryScreen.Bounds
        Else
            CapArea = New Rectangle(pnlMain.Left, pnlMain.Top, pnlMain.Width, pnlMain.Height)
        End If

        bmp = New Bitmap(CapArea.Width, CapArea.Height)

        grGraph = Graphics.FromImage(bmp)

        'Perform screen capture
        If Capture = captureArea.Form Then
            grGraph.CopyFromScreen(Me.Left, Me.Top, 0, 0, CapArea.Size)
        ElseIf Capture = captureArea.Screen Then
            grGraph.CopyFromScreen(Screen.PrimaryScreen.Bounds.Left, Screen.PrimaryScreen.Bounds.Top, 0, 0, New Size(CapArea.Right, CapArea.Bottom))
        Else 'Canvas Object
            grGraph.CopyFromScreen(pnlMain.Left, pnlMain.Top, 0, 0, CapArea.Size)
        End If
        grGraph.Dispose()

        CreateScreenshot = bmp
    End Function

	Private Sub btnPrintScreen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint.Click
		PrintScreen()

    End Sub
    ''' <summary>
    ''' The capture for printing is taken only after the dialog closes with OK. Cancel leaves the
    ''' bmp field unchanged.
    ''' </summary>
    Private Sub PrintScreen()
        Dim str_Title As String
        Dim print_dlg As New frmPrint

        'Dialog asks whether to print on printer or save to file
        str_Title = "Systems of ODEs"
        print_dlg.Text = str_Title
        print_dlg.Icon = Me.Icon

        ' This is set on the shared member before ShowDialog, so the dialog can read it while
        ' loading. Its value comes from the size test in FormResize.
        frmPrint.mblnHidePrintToPrinter = mblnHidePrintToPrinter ' Disable print to button
        print_dlg.ShowDialog(Me)

        If print_dlg.DialogResult <> Windows.Forms.DialogResult.OK Then Exit Sub
        If print_dlg.rdoToPrinter.Checked Then
            ' The capture reads screen pixels, so pending paints must finish first. Otherwise the
            ' closed dialog's outline can appear in the image.
            Application.DoEvents() 'Refresh form before capturing
            'Screen capture
            bmp = CreateScreenshot(captureArea.Form)
            'Print screen capture on printer (landscape)
            PrintBMP()
        ElseIf print_dlg.rdoPrintToFile.Checked Then
            'Determine output format
            Dim i As Integer = frmPrint.mcboFileType.SelectedIndex
            'File save format list
            Select Case i
                ' Case numbers follow mcboFileType.SelectedIndex. Reordering that list needs
                ' matching changes here. Any other index, including -1, saves nothing.
                Case 0 'bmp file
                    SaveScreenToFile("bmp", "Bitmap files (*.bmp)|*.bmp", i)
                Case 1 'gif file
                    SaveScreenToFile("gif", "Graphic Interchange Format files (*.gif)|*.gif", i)
                Case 2 'jpg file
                    SaveScreenToFile("jpg", "Joint Photographic Experts Group files (*.jpg)|*.jpg", i)
                Case 3 'png file
                    SaveScreenToFile("png", "Portable Network Graphics files (*.png)|*.png", i)
                Case 4 'tiff file
                    SaveScreenToFile("tiff", "Tagged Image File Format files (*.tiff)|*.tiff", i)
                Case 5 'wmf file
                    SaveScreenToFile("wmf", "Windows Meta Files (*.wmf)|*.wmf", i)
            End Select
        End If
    End Sub
    ''' <summary>
    ''' Prints the bmp field, which PrintScreen fills just before calling. Output happens only if
    ''' the user prints from the preview, which raises PrintPage.
    ''' </summary>
    Private Sub PrintBMP()
        ' Create a new PrintDocument.
        PD = New System.Drawing.Printing.PrintDocument()

        ' Let the user select the printer.
        Dim page_setup As New PageSetupDialog()
        ' Landscape is set before handing the settings to the dialog, so the dialog opens with
        ' landscape already selected.
        PD.DefaultPageSettings.Landscape = True
        page_setup.PageSettings = PD.DefaultPageSettings
        If page_setup.ShowDialog = DialogResult.OK Then
            ' Display a preview.
            Dim preview_dlg As New PrintPreviewDialog()
            ' PD is declared WithEvents, so assigning a new PrintDocument to it moves the Handles
            ' PD.PrintPage binding to the new instance.
            preview_dlg.Document = PD
            Common.ShowPrintPreview(preview_dlg)
        End If
    End Sub
    Private Sub PD_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) _
     Handles PD.PrintPage
        ' Center the picture.
        Dim pic As Image = bmp
        ' Example: a page 1100 wide and an image 800 wide give x = 150. Math.Max keeps an image
        ' larger than the page pinned at 0 instead of at a negative offset.
        Dim x As Integer = CInt(Math.Max(0, (e.PageSettings.Bounds.Width - pic.Width) / 2))
        Dim y As Integer = CInt(Math.Max(0, (e.PageSettings.Bounds.Height - pic.Height) / 2))

        e.Graphics.DrawImage(pic, x, y)
    End Sub
#End Region
	''' <summary>
	''' If form changes size, redraw and replace everything
	''' </summary>
    Private Sub FormResize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' Make small adjustments to the form's appearance so it looks right.
        If (Me.ClientRectangle.Width > 800) Or (Me.ClientRectangle.Height > 575) Then
            ' A client area over 800 wide or 575 high sets the flag that PrintScreen passes to the
            ' dialog to hide printing to a printer.
            mblnHidePrintToPrinter = True
            btnRestore.Enabled = True
        Else
            mblnHidePrintToPrinter = False
        End If

        ' Until mblnRepaint is set, a resize only updates the printer flag and does not rebuild
        ' the plots.
        If Not mblnRepaint Then
            Exit Sub
        End If
        ' The Bitmap constructor rejects a zero width or height, so the rebuild is skipped while
        ' either plot dimension is zero.
        If mintPlotWidth * mintPlotHeight = 0 Then
            Exit Sub
        End If

        ' Both bitmaps are replaced at the new size and their old contents are dropped. That is
        ' why both plots are redrawn below. The old bitmaps stay on screen until then.
        Dim old_bitmaps() As Bitmap = {mPbmp1, mPbmp2}
        mPbmp1 = New Bitmap(mintPlotWidth, mintPlotHeight)
        mPbmp2 = New Bitmap(mintPlotWidth, mintPlotHeight)
        Dim blnEraseBackground As Boolean = False
        ' The two boolean pairs select plot 1 and then plot 2.
        RefreshScreen(blnEraseBackground, True, False)
        RefreshScreen(blnEraseBackground, False, True)
        For Each old_bitmap As Bitmap In old_bitmaps
            If old_bitmap IsNot Nothing Then old_bitmap.Dispose()
        Next
        PlaceControls()

        'This causes form to repaint now, rather than waiting
        Application.DoEvents()

    End Sub

    ''' <summary>
    ''' Slots 0 to 5 hold the systems. An unselected slot keeps whatever equation it already had.
    ''' </summary>
    Public Shared Sub SetSomeEquations()
        'Copy only the selected system to first 6 (of 12) equations
        For system As Integer = 0 To 5
            If mSystem.selected(system) Then
                mEquation(system).SetEquation(mSystem.equation(system))
            End If
        Next
        If mSystem.expressionselected Then mExpression.SetEquation(mSystem.expression)
    End Sub

    ''' <summary>
    ''' Every valid parameter is written into each selected system and into the expression. The
    ''' first invalid parameter ends the whole copy, so earlier parameters are updated and later
    ''' ones keep their old values.
    ''' </summary>
    Public Shared Sub SetSomeParameterValues()
        'copy selected system's parameter values into the plotting equations

        Dim system_index As Integer
        Dim parameter_index As Integer
        Dim parameter_name As String
        Dim value_string As String


        For system_index = 0 To 5
            If mSystem.selected(system_index) Then
                For parameter_index = 0 To 19
                    parameter_name = frmNumerics.ConvertIndexToParameterName(parameter_index)

                    'Determine whether parameter has initial condition
                    If mSystem.parameters(parameter_index) Then
                        'Retrieve initial condition from form
                        If Not frmSystems.ValidNumber(mSystem.init_parameters(parameter_index), value_string) Then Exit Sub

                        mEquation(system_index).SetVariable(parameter_name, CDbl(value_string))
                        If mSystem.expressionselected Then mExpression.SetVariable(parameter_name, CDbl(value_string))
                    End If
                Next
            End If
        Next
    End Sub

    ''' <summary>
    ''' Builds the Euler solution as line segments in plot units inside Solution. It stops at the
    ''' first point outside the window or the first non-numeric value. number_of_steps reports the
    ''' planned count even when the run stops early.
    ''' </summary>
    Public Shared Sub do_euler_method(ByVal PG As Graphics, ByVal myPen As Pen, ByRef Solution As GraphicsPath, _
     ByVal which As WhichToPlot, ByRef number_of_steps As Integer, ByRef FinalTime As Double)
        'Perform iterations for Euler Method, draw portion (LineTo) to screen
        'Return number of steps and approximate time of last plot
        'Stop plotting and iterating if algorithm has produced
        'a point outside the window.

        Dim system_index, variable_index, step_index As Integer
        Dim y_prime_values(6) As Double 'array to hold approximate derivatives
        Dim y_values(6) As Double 'array to hold values computed by Euler Method
        Dim next_y_values(6) As Double 'array to hold values of the next Euler step
        Dim previous_y_values(6) As Double
        Dim variable_name As String
        Dim value_string As String
        Dim delta As Double, t_start As Double, t_end As Double, num_iterations As Long
        Dim XTemp1 As Double, YTemp1 As Double, XTemp2 As Double, YTemp2 As Double
        Dim Xmin As Double, Xmax As Double, Ymin As Double, Ymax As Double

        'Get initial values from form
        If Not frmSystems.ValidNumber(mSystem.stepsize, value_string) Then Exit Sub
        ' delta is a divisor below, so a zero step size gives a non-finite quotient.
        delta = CDbl(value_string)

        If Not frmSystems.ValidNumber(mSystem.t_start, value_string) Then Exit Sub
        t_start = CDbl(value_string)
        If Not frmSystems.ValidNumber(mSystem.t_end, value_string) Then Exit Sub
        t_end = CDbl(value_string)

        'Determine number of iterations of Euler Method
        'Round up if interval not multiple of stepsize by .5 steps
        num_iterations = CLng((t_end - t_start) / delta + 0.5)

        'Force a positive number of iterations.
        If num_iterations < 0 Then
            ' CLng rounds the quotient plus 0.5. Example: 0 to 1 with step 0.3 gives 3.83, so 4.
            ' When going backwards, 0 to -1 with step 0.3 gives -2.83, so -3; this becomes 4 steps
            ' with delta -0.3. The step loop runs from 0 to num_iterations inclusive, which is one
            ' more pass than the count.
            num_iterations = -num_iterations + 1
            delta = -delta
        End If

        number_of_steps = CInt(num_iterations)
        'copy current parameter values into equations
        SetSomeParameterValues()

        'Read initial conditions from TextBox and place into system
        For system_index = 0 To 5
            'Check if each system is "selected"
            If mSystem.selected(system_index) Then
                'Check if each variable is in set in corresponding to "selected"
                For variable_index = 0 To 5
                    'Subscripted TextBoxes:
                    '6 rows (systems), each with the same 5 columns (variables)
                    'Determine whether variable has initial condition
                    If mSystem.variables(variable_index) Then
                        'Retrieve initial condition from form
                        If Not frmSystems.ValidNumber(mSystem.init_variables(variable_index), value_string) Then Exit Sub
                        ' Values are stored by variable index. The update loop later writes them
                        ' back by system index, so system k must be the equation for variable k.
                        y_values(variable_index) = CDbl(value_string)

                        'copy initial value into equations
                        variable_name = frmNumerics.ConvertIndexToVariableName(variable_index)
                        mEquation(system_index).SetVariable(variable_name, y_values(variable_index))
                    End If
                Next
            End If
        Next

        'just compute values, don't draw
        Select Case which
            Case WhichToPlot.one
                ' Axis index 6 means time. Slot 6 of the value arrays is never filled, because the
                ' loops stop at 5.
                If mintXIndex1 = 6 Then 'time
                    XTemp1 = CDbl(t_start)
                Else
                    XTemp1 = CDbl(y_values(mintXIndex1))
                End If
                If mintYIndex1 = 6 Then 'time
                    YTemp1 = CDbl(t_start)
                Else
                    YTemp1 = CDbl(y_values(mintYIndex1))
                End If
                Xmin = global_XMin1 : Xmax = global_XMax1
                Ymin = global_YMin1 : Ymax = global_YMax1
            Case WhichToPlot.two
                If mintXIndex2 = 6 Then 'time
                    XTemp1 = CDbl(t_start)
                Else
                    XTemp1 = CDbl(y_values(mintXIndex2))
                End If
                If mintYIndex2 = 6 Then 'time
                    YTemp1 = CDbl(t_start)
                Else
                    YTemp1 = CDbl(y_values(mintYIndex2))
                End If
                Xmin = global_XMin2 : Xmax = global_XMax2
                Ymin = global_YMin2 : Ymax = global_YMax2
        End Select

        'Determine whether initial point is outside window
        For step_index = 0 To num_iterations
            'Evaluate each derivative using same Euler-step
            If OutsideWindow(XTemp1, YTemp1, Xmin, Xmax, Ymin, Ymax) Then Exit Sub

            ' t is computed from the step index rather than by adding delta repeatedly, so
            ' rounding error does not build up over many steps. Every selected system receives
            ' every checked variable, so any equation may depend on any variable.
            For system_index = 0 To 5
                If mSystem.selected(system_index) Then
                    'Before evaluating equations, set the parameters values
                    'Set the time value
                    mEquation(system_index).SetVariable("t", CDbl(t_start + step_index * delta))

                    'Set the variable values
                    For variable_index = 0 To 5
                        If mSystem.variables(variable_index) Then
                            variable_name = frmNumerics.ConvertIndexToVariableName(variable_index)
                            'All variables are set to current variable value here
                            'This allows any equation to depend on any variable
                            mEquation(system_index).SetVariable(variable_name, y_values(variable_index))
                        End If
                    Next
                End If
            Next

            'NOTE: this "For" loop is separate from the one above
            'to avoid updating variables in the middle of determining derivatives
            'Compute derivative for each system
            For system_index = 0 To 5
                'Check if each system is "selected"
                If mSystem.selected(system_index) Then
                    y_prime_values(system_index) = mEquation(system_index).EvaluateEquation()
                    ' A non-numeric derivative ends the run before any value is updated. The path
                    ' keeps only the segments already completed.
                    If Not IsANumber(y_prime_values(system_index).ToString) Then Exit Sub
                    'Derivative value is stored in equation, but derivative is used by other equations
                    'if they depend on other systems.
                    'Perform Euler Step to find the new variable value, store in next_y_values
                    'This still does not update the matrix of original or internally used variable values
                    'Do Euler Step
                    'new value = old value + delta * derivative
                    next_y_values(system_index) = y_values(system_index) + delta * y_prime_values(system_index)
                    If Not IsANumber(next_y_values(system_index).ToString) Then Exit Sub
                End If
            Next

            'Update values only after computing derivatives, so
            'each derivative depends only on the vector of variable values
            'at a single time, not mid-way through an Euler step
            For system_index = 0 To 5
                If mSystem.selected(system_index) Then
                    ' mFinalVariableValues records the value at the start of the step, which
                    ' matches FinalTime below.
                    previous_y_values(system_index) = y_values(system_index)
                    y_values(system_index) = next_y_values(system_index)
                    mFinalVariableValues(system_index) = previous_y_values(system_index)
                End If
            Next

            ' FinalTime is the start time of the step just taken. After a full run it is t_start +
            ' num_iterations * delta.
            FinalTime = CDbl(t_start + step_index * delta)
            Select Case which
                Case WhichToPlot.one
                    ' The segment end uses the new values. A time axis uses the end time of the
                    ' step.
                    If mintXIndex1 = 6 Then 'time
                        XTemp2 = CDbl(t_start + (step_index + 1) * delta)
                    Else
                        XTemp2 = CDbl(next_y_values(mintXIndex1))
                    End If
                    If mintYIndex1 = 6 Then 'time
                        YTemp2 = CDbl(t_start + (step_index + 1) * delta)
                    Else
                        YTemp2 = CDbl(next_y_values(mintYIndex1))
                    End If
                Case WhichToPlot.two
                    If mintXIndex2 = 6 Then 'time
                        XTemp2 = CDbl(t_start + (step_index + 1) * delta)
                    Else
                        XTemp2 = CDbl(next_y_values(mintXIndex2))
                    End If
                    If mintYIndex2 = 6 Then 'time
                        YTemp2 = CDbl(t_start + (step_index + 1) * delta)
                    Else
                        YTemp2 = CDbl(next_y_values(mintYIndex2))
                    End If
            End Select

            'New point outside window?
            If OutsideWindow(XTemp2, YTemp2, Xmin, Xmax, Ymin, Ymax) Then Exit Sub

            'draw line segment
            'Convert calculations into screen coordinates
            'Translate initial point to screen coordinates
            Solution.AddLine(CSng(XTemp1), CSng(YTemp1), CSng(XTemp2), CSng(YTemp2))
            ' The segment went into Solution in plot units as Single. Its end becomes the next
            ' start, and the next pass tests it against the window again at the top of the loop.
            XTemp1 = XTemp2
            YTemp1 = YTemp2
        Next

    End Sub
    ''' <summary>
    ''' Same contract as do_euler_method. Each step uses one slope at the start and one at the
    ''' Euler-predicted end, then averages them.
    ''' </summary>
    Public Shared Sub do_heun_method(ByVal PG As Graphics, ByVal myPen As Pen, ByRef Solution As GraphicsPath, _
     ByVal which As WhichToPlot, ByRef number_of_steps As Integer, ByRef FinalTime As Double)
        'Perform iterations for Heun Method, draw portion (LineTo) to screen
        'Return number of steps and approximate time of last plot
        'Stop plotting and iterating if algorithm has produced
        'a point outside the window.

        Dim system_index, variable_index, step_index As Integer
        Dim y_prime1_values(6) As Double 'array to hold approximate derivatives
        Dim y_prime2_values(6) As Double 'array to hold approximate derivatives
        Dim y_values(6) As Double 'array to hold values computed by Heun Method
        Dim next_y_values(6) As Double 'array to hold values of the next step
        Dim previous_y_values(6) As Double
        Dim variable_name As String
        Dim value_string As String
        Dim delta As Double, t_start As Double, t_end As Double, num_iterations As Long
        Dim halfdelta As Double
        Dim XTemp1 As Double, YTemp1 As Double, XTemp2 As Double, YTemp2 As Double
        Dim Xmin As Double, Xmax As Double, Ymin As Double, Ymax As Double
        Dim blnOKtoContinue As Boolean

        'Get initial values from form
        If Not frmSystems.ValidNumber(mSystem.stepsize, value_string) Then Exit Sub
        delta = CDbl(value_string)

        If Not frmSystems.ValidNumber(mSystem.t_start, value_string) Then Exit Sub
        t_start = CDbl(value_string)
        If Not frmSystems.ValidNumber(mSystem.t_end, value_string) Then Exit Sub
        t_end = CDbl(value_string)

        'Determine number of iterations of Heun Method
        'Round up if interval not multiple of stepsize by .5 steps
        num_iterations = CLng((t_end - t_start) / delta + 0.5)

        'Force a positive number of iterations.
        If num_iterations < 0 Then
            num_iterations = -num_iterations + 1
            delta = -delta
        End If

        ' Example: delta 0.2, first slope 1, second slope 3 gives next = y + 0.1 * (1 + 3) = y +
        ' 0.4.
        halfdelta = 0.5 * delta
        number_of_steps = CInt(num_iterations)
        'copy current parameter values into equations
        SetSomeParameterValues()

        'Read initial conditions from TextBox and place into system
        blnOKtoContinue = False
        For system_index = 0 To 5
            'Check if each system is "selected"
            If mSystem.selected(system_index) Then
                'Check if each variable is in set in corresponding to "selected"
                For variable_index = 0 To 5
                    'Subscripted TextBoxes:
                    '6 rows (systems), each with the same 5 columns (variables)
                    'Determine whether variable has initial condition
                    If mSystem.variables(variable_index) Then
                        'Retrieve initial condition from form
                        If Not frmSystems.ValidNumber(mSystem.init_variables(variable_index), value_string) Then Exit Sub
                        ' Slots are keyed by variable index here and by system index in the
                        ' update, so system k must describe variable k.
                        y_values(variable_index) = CDbl(value_string)

                        'copy initial value into equations
                        variable_name = frmNumerics.ConvertIndexToVariableName(variable_index)
                        mEquation(system_index).SetVariable(variable_name, y_values(variable_index))
                    End If
                Next
            End If
        Next

		'just compute values, don't draw
        Select Case which
            Case WhichToPlot.one
                If mintXIndex1 = 6 Then 'time
                    XTemp2 = CDbl(t_start + (step_index + 1) * delta)
                Else
                    XTemp2 = CDbl(next_y_values(mintXIndex1))
                End If
                If mintYIndex1 = 6 Then 'time
                    YTemp2 = CDbl(t_start + (step_index + 1) * delta)
                Else
                    YTemp2 = CDbl(next_y_values(mintYIndex1))
                End If
                If mintXIndex1 = 6 Then 'time
                    XTemp1 = CDbl(t_start)
                Else
                    XTemp1 = CDbl(y_values(mintXIndex1))
                End If
                If mintYIndex1 = 6 Then 'time
                    YTemp1 = CDbl(t_start)
                Else
                    YTemp1 = CDbl(y_values(mintYIndex1))
                End If
                Xmin = global_XMin1 : Xmax = global_XMax1
                Ymin = global_YMin1 : Ymax = global_YMax1
            Case WhichToPlot.two
                If mintXIndex2 = 6 Then 'time
                    XTemp2 = CDbl(t_start + (step_index + 1) * delta)
                Else
                    XTemp2 = CDbl(next_y_values(mintXIndex2))
                End If
                If mintYIndex2 = 6 Then 'time
                    YTemp2 = CDbl(t_start + (step_index + 1) * delta)
                Else
                    YTemp2 = CDbl(next_y_values(mintYIndex2))
                End If
                If mintXIndex2 = 6 Then 'time
                    XTemp1 = CDbl(t_start)
                Else
                    XTemp1 = CDbl(y_values(mintXIndex2))
                End If
                If mintYIndex2 = 6 Then 'time
                    YTemp1 = CDbl(t_start)
                Else
                    YTemp1 = CDbl(y_values(mintYIndex2))
                End If
                Xmin = global_XMin2 : Xmax = global_XMax2
                Ymin = global_YMin2 : Ymax = global_YMax2
        End Select

		'Determine whether initial point is outside window
		For step_index = 0 To num_iterations
			'Evaluate each derivative using same Euler-step
			If OutsideWindow(XTemp1, YTemp1, Xmin, Xmax, Ymin, Ymax) Then Exit Sub

			' t comes from the step index, so the time of step n is exact up to one
			' multiplication.
			For system_index = 0 To 5
				If mSystem.selected(system_index) Then
					'Before evaluating equations, set the parameters values
					'Set the time value
					mEquation(system_index).SetVariable("t", t_start + step_index * delta)

					'Set the variable values
					For variable_index = 0 To 5
						If mSystem.variables(variable_index) Then
							variable_name = frmNumerics.ConvertIndexToVariableName(variable_index)
							'All variables are set to current variable value here
							'This allows any equation to depend on any variable
							mEquation(system_index).SetVariable(variable_name, y_values(variable_index))
						End If
					Next
				End If
			Next

			'NOTE: this "For" loop is separate from the one above
			'to avoid updating variables in the middle of determining derivatives
			'Compute first value for each system
			For system_index = 0 To 5
				'Check if each system is "selected"
				If mSystem.selected(system_index) Then
					'Compute and store Euler Step value y(i+1) = y(i) + delta*f(t,y)
					y_prime1_values(system_index) = mEquation(system_index).EvaluateEquation()
					' A non-numeric first slope ends the run before any value changes.
					If Not IsANumber(y_prime1_values(system_index).ToString) Then Exit Sub
				End If
			Next

			'NOTE: this next "For" loop is separate from the one above
			'to avoid updating variables in the middle of determining derivatives
			'Compute second derivative for each system
			For system_index = 0 To 5
				'Check if each system is "selected"
				If mSystem.selected(system_index) Then
					'Before evaluating equations, set the parameters values
					'Set the time value to that of the next Euler step
					mEquation(system_index).SetVariable("t", t_start + (step_index + 1) * delta)

					'Set the variable values
					For variable_index = 0 To 5
						If mSystem.variables(variable_index) Then
							' Each initial-value text is validated again on every step. A text
							' that no longer parses ends the run mid-step, and y_values keep the
							' last completed step.
							If Not frmSystems.ValidNumber(mSystem.init_variables(variable_index), value_string) Then Exit Sub
							' The predictor reads the first slope by variable index, which relies
							' on slope k belonging to variable k.
							variable_name = frmNumerics.ConvertIndexToVariableName(variable_index)
							'Set equation value to the Euler Step value, + delta * f(t,y)
							'y(i+2) = y(i+1) + delta*f(t,y)
                            mEquation(system_index).SetVariable(variable_name, CDbl(y_values(variable_index) + delta * y_prime1_values(variable_index)))
						End If
					Next
				End If
			Next

			'Now evalutate the next derivatives at various time and 1-Euler-step
			'variable values.  Calculate both derivatives,then compute next
			'variable value.
			'NOTE: these 2 "For" loops are separate from the one above
			'to avoid updating variables in the middle of determining derivatives
			For system_index = 0 To 5
				'Check if each system is "selected"
				If mSystem.selected(system_index) Then
					' The second slope is taken at t + delta using the predicted values. Both
					' slopes must be complete before any y value changes.
					y_prime2_values(system_index) = mEquation(system_index).EvaluateEquation()
					If Not IsANumber(y_prime2_values(system_index).ToString) Then Exit Sub
					'Use the 2 previous derivative values to compute new y values
					'y(i+1) = y(i) + (1/2)*delta*(y'(i) + y'(i+1))
					next_y_values(system_index) = y_values(system_index) + halfdelta * (y_prime1_values(system_index) + y_prime2_values(system_index))
					If Not IsANumber(next_y_values(system_index).ToString) Then Exit Sub
				End If
			Next

			'Update values only after computing derivatives, so
			'each derivative depends only on the vector of variable values
			'at a single time, not mid-way through an Euler step
			For system_index = 0 To 5
				If mSystem.selected(system_index) Then
					' The start-of-step value is kept, matching the FinalTime set below.
					previous_y_values(system_index) = y_values(system_index)
					y_values(system_index) = next_y_values(system_index)
					mFinalVariableValues(system_index) = previous_y_values(system_index)
				End If
			Next

			' FinalTime is the start time of the last step taken, not its end.
			FinalTime = CDbl(t_start + step_index * delta)
			Select Case which
				Case WhichToPlot.one
					If mintXIndex1 = 6 Then 'time
                        XTemp2 = CDbl(t_start + (step_index + 1) * delta)
                    Else
                        XTemp2 = CDbl(next_y_values(mintXIndex1))
					End If
					If mintYIndex1 = 6 Then 'time
                        YTemp2 = CDbl(t_start + (step_index + 1) * delta)
                    Else
                        YTemp2 = CDbl(next_y_values(mintYIndex1))
					End If
				Case WhichToPlot.two
					If mintXIndex2 = 6 Then 'time
                        XTemp2 = CDbl(t_start + (step_index + 1) * delta)
                    Else
                        XTemp2 = CDbl(next_y_values(mintXIndex2))
					End If
					If mintYIndex2 = 6 Then 'time
                        YTemp2 = CDbl(t_start + (step_index + 1) * delta)
                    Else
                        YTemp2 = CDbl(next_y_values(mintYIndex2))
					End If
			End Select

			'New point outside window?
			If OutsideWindow(XTemp2, YTemp2, Xmin, Xmax, Ymin, Ymax) Then Exit Sub

			'draw line segment
			'Convert calculations into screen coordinates
			'Translate initial point to screen coordinates
			Solution.AddLine(CSng(XTemp1), CSng(YTemp1), CSng(XTemp2), CSng(YTemp2))
			XTemp1 = XTemp2
			YTemp1 = YTemp2
		Next

	End Sub
    ''' <summary>
    ''' Same contract as do_euler_method, using four slopes per step. The path starts from the
    ''' initial point held in XVar2 and YVar2.
    ''' </summary>
    Public Shared Sub do_RK4_method(ByVal PG As Graphics, ByVal myPen As Pen, ByRef Solution As GraphicsPath, _
     ByVal which As WhichToPlot, ByRef number_of_steps As Integer, ByRef FinalTime As Double)
#Region "local variables"
        'Perform iterations for Runge-Kutta Method, draw portion (LineTo) to screen
        'Return number of steps and approximate time of last plot
        'Stop plotting and iterating if algorithm has produced
        'a point outside the window.

        Dim system_index, variable_index, step_index As Integer
        Dim y_prime1_values(6) As Double 'array to hold approximate derivatives
        Dim y_prime2_values(6) As Double 'array to hold approximate derivatives
        Dim y_prime3_values(6) As Double 'array to hold approximate derivatives
        Dim y_prime4_values(6) As Double 'array to hold approximate derivatives
        Dim y_values(6) As Double 'array to hold values computed by Runge-Kutta Method
        Dim next_y_values(6) As Double 'array to hold values of the next step
        Dim previous_y_values(6) As Double
        Dim variable_name As String
		Dim value_string As String
		Dim delta As Double, t_start As Double, t_end As Double, num_iterations As Long
		Dim halfdelta As Double, dbldeltaover6 As Double
		Dim XVar1 As Double, YVar1 As Double, XVar2 As Double, YVar2 As Double
		Dim Xmin As Double, Xmax As Double, Ymin As Double, Ymax As Double
		Dim blnOKtoContinue As Boolean
#End Region
		'Get initial values from form
		If Not frmSystems.ValidNumber(mSystem.stepsize, value_string) Then Exit Sub
		delta = CDbl(value_string)

		If Not frmSystems.ValidNumber(mSystem.t_start, value_string) Then Exit Sub
		t_start = CDbl(value_string)
		If Not frmSystems.ValidNumber(mSystem.t_end, value_string) Then Exit Sub
		t_end = CDbl(value_string)

		'Determine number of iterations of Runge-Kutta Method
		'Round up if interval not multiple of stepsize by .5 steps
		num_iterations = CLng((t_end - t_start) / delta + 0.5)

		'Force a positive number of iterations.
		If num_iterations < 0 Then
			num_iterations = -num_iterations + 1
			delta = -delta
		End If

		' Example: delta 0.6 gives dbldeltaover6 = 0.1 and halfdelta = 0.3.
		halfdelta = 0.5 * delta
		dbldeltaover6 = delta / 6
		number_of_steps = CInt(num_iterations)
		'copy current parameter values into equations
		SetSomeParameterValues()

		'Read initial conditions from TextBox and place into system
		blnOKtoContinue = False
		For system_index = 0 To 5
			'Check if each system is "selected"
			If mSystem.selected(system_index) Then
				'Check if each variable is in set in corresponding to "selected"
				For variable_index = 0 To 5
					'Subscripted TextBoxes:
					'6 rows (systems), each with the same 5 columns (variables)
					'Determine whether variable has initial condition
					If mSystem.variables(variable_index) Then
						'Retrieve initial condition from form
						If Not frmSystems.ValidNumber(mSystem.init_variables(variable_index), value_string) Then Exit Sub
						y_values(variable_index) = CDbl(value_string)

						'copy initial value into equations
						variable_name = frmNumerics.ConvertIndexToVariableName(variable_index)
						mEquation(system_index).SetVariable(variable_name, y_values(variable_index))
					End If
				Next
			End If
		Next

		'just compute values, don't draw
        Select Case which
            Case WhichToPlot.one
                If mintXIndex1 = 6 Then 'time
                    XVar2 = CDbl(t_start)
                Else
                    XVar2 = CDbl(y_values(mintXIndex1))
                End If
                If mintYIndex1 = 6 Then 'time
                    YVar2 = CDbl(t_start)
                Else
                    YVar2 = CDbl(y_values(mintYIndex1))
                End If
                Xmin = global_XMin1 : Xmax = global_XMax1
                Ymin = global_YMin1 : Ymax = global_YMax1
            Case WhichToPlot.two
                If mintXIndex2 = 6 Then 'time
                    XVar2 = CDbl(t_start)
                Else
                    XVar2 = CDbl(y_values(mintXIndex2))
                End If
                If mintYIndex2 = 6 Then 'time
                    YVar2 = CDbl(t_start)
                Else
                    YVar2 = CDbl(y_values(mintYIndex2))
                End If
                Xmin = global_XMin2 : Xmax = global_XMax2
                Ymin = global_YMin2 : Ymax = global_YMax2
        End Select

		'Determine whether initial point is outside window
		For step_index = 0 To num_iterations
			'Evaluate each derivative using same Euler-step
            If OutsideWindow(XVar2, YVar2, Xmin, Xmax, Ymin, Ymax) Then Exit Sub

			' All selected systems get the step's start time and values before any slope is
			' evaluated.
			For system_index = 0 To 5
				If mSystem.selected(system_index) Then
					'Before evaluating equations, set the parameters values
					'Set the time value
					mEquation(system_index).SetVariable("t", t_start + step_index * delta)

					'Set the variable values
					For variable_index = 0 To 5
						If mSystem.variables(variable_index) Then
							variable_name = frmNumerics.ConvertIndexToVariableName(variable_index)
							'All variables are set to current variable value here
							'This allows any equation to depend on any variable
							mEquation(system_index).SetVariable(variable_name, y_values(variable_index))
						End If
					Next
				End If
			Next

			'NOTE: this "For" loop is separate from the one above
			'to avoid updating variables in the middle of determining derivatives
			'Compute first value for each system
			For system_index = 0 To 5
				'Check if each system is "selected"
                If mSystem.selected(system_index) Then
                    'Compute and store Euler Step value y(i+1) = y(i) + delta*f(t,y)
                    y_prime1_values(system_index) = mEquation(system_index).EvaluateEquation()
                    ' A non-numeric first slope ends the run before any value changes.
                    If Not IsANumber(y_prime1_values(system_index).ToString) Then Exit Sub
                End If
            Next

            'NOTE: this next "For" loop is separate from the one above
            'to avoid updating variables in the middle of determining derivatives
            'Compute second derivative for each system
            For system_index = 0 To 5
                'Check if each system is "selected"
                If mSystem.selected(system_index) Then
                    'Before evaluating equations, set the parameters values
                    'Set the time value to that of the midpoint of the next Euler step
                    mEquation(system_index).SetVariable("t", t_start + step_index * delta + halfdelta)

                    'Set the variable values
                    For variable_index = 0 To 5
                        ' The second slope is taken at the midpoint of the step, using y +
                        ' halfdelta times the first slope. The slopes are indexed by variable, so
                        ' slope k must belong to variable k.
                        If mSystem.variables(variable_index) Then
                            ' The initial-value texts are validated again on every step. A text
                            ' that no longer parses ends the run with the last completed step
                            ' kept.
                            If Not frmSystems.ValidNumber(mSystem.init_variables(variable_index), value_string) Then Exit Sub
                            variable_name = frmNumerics.ConvertIndexToVariableName(variable_index)
                            'Set equation value to the half Euler Step value, + halfdelta * f(t,y)
                            mEquation(system_index).SetVariable(variable_name, y_values(variable_index) + halfdelta * y_prime1_values(variable_index))
                        End If
                    Next
                End If
            Next

            'NOTE: this next "For" loop is separate from the one above
            'to avoid updating variables in the middle of determining derivatives
            'Compute second derivative for each system
            For system_index = 0 To 5
                'Check if each system is "selected"
                If mSystem.selected(system_index) Then
                    ' The second slope must be complete for every system before the third stage
                    ' changes the inputs.
                    y_prime2_values(system_index) = mEquation(system_index).EvaluateEquation()
                    If Not IsANumber(y_prime2_values(system_index).ToString) Then Exit Sub
                End If
            Next

            'NOTE: this next "For" loop is separate from the one above
            'to avoid updating variables in the middle of determining derivatives
            'Compute third derivative for each system
            For system_index = 0 To 5
                'Check if each system is "selected"
                If mSystem.selected(system_index) Then
                    'Before evaluating equations, set the parameters values
                    'Set the time value to that of the midpoint of the next Euler step
                    mEquation(system_index).SetVariable("t", t_start + step_index * delta + halfdelta)

                    'Set the variable values
                    For variable_index = 0 To 5
                        ' The third slope is also taken at the midpoint, but from y + halfdelta
                        ' times the second slope.
                        If mSystem.variables(variable_index) Then
                            If Not frmSystems.ValidNumber(mSystem.init_variables(variable_index), value_string) Then Exit Sub
                            variable_name = frmNumerics.ConvertIndexToVariableName(variable_index)
                            'This is the RK4 method, not RK6, so use halfdelta, not delta
                            mEquation(system_index).SetVariable(variable_name, y_values(variable_index) + halfdelta * y_prime2_values(variable_index))
                        End If
                    Next
                End If
            Next

            'NOTE: this next "For" loop is separate from the one above
            'to avoid updating variables in the middle of determining derivatives
            'Compute third derivative for each system
            For system_index = 0 To 5
                'Check if each system is "selected"
                If mSystem.selected(system_index) Then
                    ' The third slope must be complete before the full-step stage changes the
                    ' inputs.
                    y_prime3_values(system_index) = mEquation(system_index).EvaluateEquation()
                    If Not IsANumber(y_prime3_values(system_index).ToString) Then Exit Sub
                End If
            Next

            'NOTE: this next "For" loop is separate from the one above
            'to avoid updating variables in the middle of determining derivatives
            'Compute fourth derivative for each system
            For system_index = 0 To 5
                'Check if each system is "selected"
                If mSystem.selected(system_index) Then
                    'Before evaluating equations, set the parameters values
                    'Set the time value to that of the end of the _next_ Euler step
                    mEquation(system_index).SetVariable("t", t_start + (step_index + 1) * delta)

                    'Set the variable values
                    For variable_index = 0 To 5
                        ' The fourth slope is taken at the step's end, from y + delta times the
                        ' third slope.
                        If mSystem.variables(variable_index) Then
                            If Not frmSystems.ValidNumber(mSystem.init_variables(variable_index), value_string) Then Exit Sub
                            variable_name = frmNumerics.ConvertIndexToVariableName(variable_index)
                            'Set equation value to the Euler Step value, + delta * f(t,y)
                            mEquation(system_index).SetVariable(variable_name, y_values(variable_index) + delta * y_prime3_values(variable_index))
                        End If
                    Next
                End If
            Next

            'NOTE: this next "For" loop is separate from the one above
            'to avoid updating variables in the middle of determining derivatives
            'Compute fourth derivative for each system
            For system_index = 0 To 5
                'Check if each system is "selected"
                If mSystem.selected(system_index) Then
                    ' Example: with the slopes 1, 2, 2, 3 and delta 0.6, next = y + 0.1 * (1 + 2 *
                    ' 4 + 3) = y + 1.2.
                    y_prime4_values(system_index) = mEquation(system_index).EvaluateEquation()
                    If Not IsANumber(y_prime4_values(system_index).ToString) Then Exit Sub
                    'Use the 4 previous derivative values to compute new y values
                    'y(i+1) = y(i) + (1/6)*delta*(y'(i) + 2y'(i+1/2) + 2y'(i+1/2) + y'(i+1))
                    next_y_values(system_index) = y_values(system_index) + dbldeltaover6 * (y_prime1_values(system_index) + 2 * (y_prime2_values(system_index) + y_prime3_values(system_index)) + y_prime4_values(system_index))
                    If Not IsANumber(next_y_values(system_index).ToString) Then Exit Sub
                End If
            Next

            'Update values only after computing derivatives, so
            'each derivative depends only on the vector of variable values
            'at a single time, not mid-way through an Euler step
            For system_index = 0 To 5
                ' Values are updated only after all four slopes exist. The start-of-step value
                ' goes to mFinalVariableValues.
                If mSystem.selected(system_index) Then
                    previous_y_values(system_index) = y_values(system_index)
                    y_values(system_index) = next_y_values(system_index)
                    mFinalVariableValues(system_index) = previous_y_values(system_index)
                End If
            Next

            ' FinalTime is the start time of the step just taken.
            FinalTime = CDbl(t_start + step_index * delta)
            Select Case which
                Case WhichToPlot.one
                    If mintXIndex1 = 6 Then 'time
                        XVar1 = CDbl(t_start + (step_index + 1) * delta)
                    Else
                        XVar1 = CDbl(next_y_values(mintXIndex1))
                    End If
                    If mintYIndex1 = 6 Then 'time
                        YVar1 = CDbl(t_start + (step_index + 1) * delta)
                    Else
                        YVar1 = CDbl(next_y_values(mintYIndex1))
                    End If
                Case WhichToPlot.two
                    If mintXIndex2 = 6 Then 'time
                        XVar1 = CDbl(t_start + (step_index + 1) * delta)
                    Else
                        XVar1 = CDbl(next_y_values(mintXIndex2))
                    End If
                    If mintYIndex2 = 6 Then 'time
                        YVar1 = CDbl(t_start + (step_index + 1) * delta)
                    Else
                        YVar1 = CDbl(next_y_values(mintYIndex2))
                    End If
            End Select

            'New point outside window?
            If OutsideWindow(XVar1, YVar1, Xmin, Xmax, Ymin, Ymax) Then Exit Sub

            'draw line segment
            'Convert calculations into screen coordinates
            'Translate initial point to screen coordinates
            Solution.AddLine(CSng(XVar2), CSng(YVar2), CSng(XVar1), CSng(YVar1))
            ' The segment end becomes the next start and is tested against the window again at the
            ' top of the loop.
            XVar2 = XVar1
            YVar2 = YVar1
        Next

    End Sub
End Class

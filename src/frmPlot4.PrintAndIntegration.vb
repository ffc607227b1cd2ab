' Part of the four-plot form. It checks whether a plot's starting point lies inside that plot's
' vertical range, passes left clicks on a plot on for coordinate readout, and captures the form so
' it can be printed or saved. It also rebuilds the plot bitmaps on resize and integrates the
' selected ODE system with Euler or Heun steps into a GraphicsPath. The integrators read step
' size, time span, parameters and initial values as text from the shared mSystem record and load
' them into the evaluators in mEquation. They then add one line per step in plot coordinates and
' stop at the first point outside the window or the first non-numeric value. PrintScreen stores
' the capture in bmp before PrintBMP builds the PrintDocument, and the PrintPage handler draws
' from bmp. FormResize sets mblnHidePrintToPrinter, which PrintScreen passes to the print dialog.
Option Strict Off
Option Explicit On

Imports System.Drawing.Drawing2D

Imports System.Drawing
Imports System.IO
Imports System.Drawing.Printing

Partial Public Class frmPlot4
    Inherits System.Windows.Forms.Form
#Region "Variables"
    'a separate set of x and y Max's and Min's for each plot

    'index values into the variable arrays for the variables to be plotted

#End Region

#Region "Collect in p11"
    ''' <summary>
    ''' Returns True when the starting values typed for the chosen plot's X and Y variables parse as
    ''' numbers and the Y value lies within that plot's YMin..YMax. The first True flag picks the
    ''' plot, in the order 1, 2, 3, 4. Text that does not parse returns False with no message. An
    ''' out-of-range Y shows both values to the user and returns False.
    ''' </summary>
    Private Function VerticalPointInWindow(ByVal blnInPlot1 As Boolean, ByVal blnInPlot2 As Boolean, ByVal blnInPlot3 As Boolean, ByVal blnInPlot4 As Boolean) As Boolean
        Dim t As String
        Dim intXIndex As Integer
        Dim intYIndex As Integer
        Dim YMax, YMin As Double
        Dim XTestDouble, YTestDouble As Double
        Dim strTemp As String
        Dim xstring As String
        ' These two calls run before the per-plot bounds and indices are copied below, so any
        ' change they make is seen by this check.
        UpdateXYMaxAndMin()
        UpdateParameters()
        If blnInPlot1 Then
            intXIndex = mintXIndex1
            intYIndex = mintYIndex1
            YMin = global_YMin1
            YMax = global_YMax1
        ElseIf blnInPlot2 Then
            intXIndex = mintXIndex2
            intYIndex = mintYIndex2
            YMin = global_YMin2
            YMax = global_YMax2
        ElseIf blnInPlot3 Then
            intXIndex = mintXIndex3
            intYIndex = mintYIndex3
            YMin = global_YMin3
            YMax = global_YMax3
        ElseIf blnInPlot4 Then
            intXIndex = mintXIndex4
            intYIndex = mintYIndex4
            YMin = global_YMin4
            YMax = global_YMax4
        Else
            MsgBox("Problem in VerticalPointInWindow")
        End If
        ' ValidNumber hands back the cleaned numeric text through strTemp, and CDbl converts that
        ' text, not the raw text box contents.
        If frmSystems.ValidNumber(mtxtInitial(intXIndex).Text, strTemp) = False Then
            VerticalPointInWindow = False
            Exit Function
        End If
        XTestDouble = CDbl(strTemp)
        If frmSystems.ValidNumber(mtxtInitial(intYIndex).Text, strTemp) = False Then
            VerticalPointInWindow = False
            Exit Function
        End If
        YTestDouble = CDbl(strTemp)
        ' Only the Y value is compared with the window. The X text just has to parse. Both ends
        ' are inclusive, so a Y equal to YMin or YMax passes.
        If YTestDouble < YMin Or YTestDouble > YMax Then
            ' The decimals combo is zero-based, so SelectedIndex 2 gives 3 places: an input of
            ' 1.23456 is shown as 1.235.
            xstring = FormatNumber(mtxtInitial(intXIndex).Text, cboDecimals.SelectedIndex + 1)
            t = FormatNumber(mtxtInitial(intYIndex).Text, cboDecimals.SelectedIndex + 1)
            ShowMessageNotInPlottingWindow(xstring, t)
            VerticalPointInWindow = False
            Exit Function
        End If
        VerticalPointInWindow = True
    End Function

#End Region
#Region "Collect in p13"
#Region "Collect in p14"
    ''' <summary>
    ''' Shared MouseDown handler for all four picture boxes. It acts only on the left button and
    ''' only while the coordinates box is checked. The four in-plot flags tell Translate which plot
    ''' the pointer is over.
    ''' </summary>
    Private Sub TranslateMouse(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pboPlot1.MouseDown, pboPlot2.MouseDown, pboPlot3.MouseDown, pboPlot4.MouseDown
        'get xvalue and yvalue from xpixel and ypixel given the maximum and minimum values of x and y (ie. the viewing rectangle)
        If ((e.Button = System.Windows.Forms.MouseButtons.Left) And chkCoordinates.Checked = True) Then
            Translate(mblnInPlot1, mblnInPlot2, mblnInPlot3, mblnInPlot4)
        End If
    End Sub
#End Region
#Region "Collect in p15"

    'automatic printing
    Private WithEvents PD As PrintDocument


    ''' <summary>
    ''' Copies part of the screen into a new bitmap sized to that area. Form captures the window's
    ''' outer rectangle, Screen captures the primary display, and any other value captures the
    ''' rectangle given by pnlMain's Left, Top, Width and Height. The caller owns the returned
    ''' bitmap.
    ''' </summary>
    Public Function CreateScreenshot(ByVal Capture As captureArea) As Bitmap
        'Select what part of the screen we want to capture
        Dim ScreenSize As Rectangle
        If Capture = captureArea.Form Then
            ScreenSize = New Rectangle(Left, Top, Width, Height)
        ElseIf Capture = captureArea.Screen Then
            ScreenSize = Screen.PrimaryScreen.Bounds
        Else
            ScreenSize = New Rectangle(pnlMain.Left, pnlMain.Top, pnlMain.Width, pnlMain.Height)
        End If

        'Create a bitmap 
        Dim Scrn As Bitmap = New Bitmap(ScreenSize.Width, ScreenSize.Height)

        'Get the graphics from the image
        Dim grfxScreen As Graphics = Graphics.FromImage(Scrn)

        'Copy the screen to the image bitmap
        If Capture = captureArea.Form Then
            ' Left and Top of a top-level form are screen coordinates, which is what
            ' CopyFromScreen expects for its source corner.
            grfxScreen.CopyFromScreen(Left, Top, 0, 0, ScreenSize.Size)
        ElseIf Capture = captureArea.Screen Then
            grfxScreen.CopyFromScreen(Screen.PrimaryScreen.Bounds.Left, Screen.PrimaryScreen.Bounds.Top, 0, 0, New Size(ScreenSize.Right, ScreenSize.Bottom))
        Else : grfxScreen.CopyFromScreen(pnlMain.Left, pnlMain.Top, 0, 0, ScreenSize.Size)
        End If
        ' Only the Graphics is released here. The bitmap is returned and stays alive.
        grfxScreen.Dispose()

        'Return the image
        Return Scrn
    End Function
    Private Sub btnPrintScreen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint.Click
        PrintScreen()
    End Sub
    ''' <summary>
    ''' Shows the print options dialog modally and does nothing unless it closes with OK. Printing
    ''' goes through bmp and PrintBMP. Saving to a file maps the file-type combo index 0 to 5 onto
    ''' an extension and a save-dialog filter for SaveScreenToFile. Any other index does nothing.
    ''' </summary>
    Private Sub PrintScreen()

        Dim frmPrint As New frmPrint
        frmPrint.Text = "Systems of ODEs"
        frmPrint.Icon = Me.Icon
        ' The resize handler sets this flag when the client area is larger than 800 by 575, and
        ' the dialog receives it before it is shown.
        frmPrint.mblnHidePrintToPrinter = mblnHidePrintToPrinter
        frmPrint.ShowDialog(Me)
        If frmPrint.DialogResult <> System.Windows.Forms.DialogResult.OK Then
            Exit Sub
        End If
        If frmPrint.rdoToPrinter.Checked Then
            ' Lets pending paint messages run after the dialog closes, so the screen copy shows
            ' the form and not the area the dialog covered.
            Application.DoEvents()
            ' Kept in the form field bmp because PD_PrintPage reads the image from there when the
            ' preview renders pages.
            bmp = CreateScreenshot(captureArea.Form)
            PrintBMP()
        ElseIf frmPrint.rdoPrintToFile.Checked Then
            Select Case frmPrint.mcboFileType.SelectedIndex
                Case 0
                    SaveScreenToFile("bmp", "Bitmap files (*.bmp)|*.bmp", frmPrint.mcboFileType.SelectedIndex)
                Case 1
                    SaveScreenToFile("gif", "Graphic Interchange Format files (*.gif)|*.gif", frmPrint.mcboFileType.SelectedIndex)
                Case 2
                    SaveScreenToFile("jpg", "Joint Photographic Experts Group files (*.jpg)|*.jpg", frmPrint.mcboFileType.SelectedIndex)
                Case 3
                    SaveScreenToFile("png", "Portable Network Graphics files (*.png)|*.png", frmPrint.mcboFileType.SelectedIndex)
                Case 4
                    SaveScreenToFile("tiff", "Tagged Image File Format files (*.tiff)|*.tiff", frmPrint.mcboFileType.SelectedIndex)
                Case 5
                    SaveScreenToFile("wmf", "Windows Meta Files (*.wmf)|*.wmf", frmPrint.mcboFileType.SelectedIndex)
            End Select
        End If

    End Sub
    ''' <summary>
    ''' A new PrintDocument is assigned to the WithEvents field PD each time, so the PD.PrintPage
    ''' handler is attached to it. The page setup dialog edits the document's own
    ''' DefaultPageSettings, landscape by default. Pages are produced only if setup is confirmed and
    ''' the preview asks for them.
    ''' </summary>
    Private Sub PrintBMP()
        PD = New PrintDocument
        Dim myPageDialog As New PageSetupDialog
        PD.DefaultPageSettings.Landscape = True
        myPageDialog.PageSettings = PD.DefaultPageSettings
        If myPageDialog.ShowDialog() = DialogResult.OK Then
            Dim myPreviewDialog As New PrintPreviewDialog

            myPreviewDialog.Document = PD
            Common.ShowPrintPreview(myPreviewDialog)
        End If

    End Sub
    ''' <summary>
    ''' Draws bmp once, centred on the page. Page bounds are in hundredths of an inch, and a centre
    ''' offset below zero is clamped to the top-left. For a landscape page 1100 wide and an image
    ''' 800 wide, x = (1100 - 800) / 2 = 150. HasMorePages is left False, so the preview shows one
    ''' page.
    ''' </summary>
    Private Sub PD_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PD.PrintPage
        Dim img As Image
        Dim x, y As Integer
        img = bmp
        ' The / operator gives a Double, so CInt rounds the halved margin to the nearest whole
        ' unit.
        x = CInt(Math.Max(0, (e.PageSettings.Bounds.Width - img.Width) / 2))
        y = CInt(Math.Max(0, (e.PageSettings.Bounds.Height - img.Height) / 2))
        e.Graphics.DrawImage(img, x, y)
    End Sub
#End Region
#Region "Collect in p18"
    ''' <summary>
    ''' Runs on every resize of the form. It sets the flag that hides printing to a printer for
    ''' large windows. When repainting is enabled, it also replaces the four plot bitmaps with ones
    ''' of the current plot size, redraws each plot, releases the old bitmaps and moves the
    ''' right-hand controls.
    ''' </summary>
    Private Sub FormResize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        If Me.ClientRectangle.Width > 800 Or Me.ClientRectangle.Height > 575 Then
            mblnHidePrintToPrinter = True
        Else
            mblnHidePrintToPrinter = False
        End If
        If mblnRepaint = True Then

            ' A zero width or height would make the Bitmap constructor throw, so the method stops
            ' before any bitmap is swapped.
            If mintPlotWidth * mintPlotHeight = 0 Then
                Exit Sub
            End If
            ' The old bitmaps stay on screen until each plot's clear below puts up a new one.
            Dim old_bitmaps() As Bitmap = {mPbmp1, mPbmp2, mPbmp3, mPbmp4}
            mPbmp1 = New Bitmap(mintPlotWidth, mintPlotHeight)
            mPbmp2 = New Bitmap(mintPlotWidth, mintPlotHeight)
            mPbmp3 = New Bitmap(mintPlotWidth, mintPlotHeight)
            mPbmp4 = New Bitmap(mintPlotWidth, mintPlotHeight)
            ' One call per plot. The flag in positions two to five picks plot 1 to 4, and the
            ' first flag stays False.
            RefreshScreen(False, True, False, False, False)
            RefreshScreen(False, False, True, False, False)
            RefreshScreen(False, False, False, True, False)
            RefreshScreen(False, False, False, False, True)
            ' The old bitmaps are disposed only after all four plots have been redrawn.
            For Each old_bitmap As Bitmap In old_bitmaps
                If old_bitmap IsNot Nothing Then old_bitmap.Dispose()
            Next

            PlaceControls()
            Application.DoEvents()
        End If
    End Sub
    ''' <summary>
    ''' Keeps the controls for plots 3 and 4 lined up with the right-hand column, which starts one
    ''' plot width from pnlMain's left edge. Each "vs" label sits 48 pixels and each
    ''' independent-variable combo 72 pixels right of its dependent combo. The coordinate and
    ''' time-direction labels are right-aligned to pnlMain's right edge, with the time label 45
    ''' pixels left of the direction label.
    ''' </summary>
    Private Sub PlaceControls()
        cboDependentVariable3.Location = New Point(pnlMain.Location.X + mintPlotWidth, cboDependentVariable3.Location.Y)
        lblVS3.Location = New Point(cboDependentVariable3.Location.X + 48, lblVS3.Location.Y)
        cboIndependentVariable3.Location = New Point(cboDependentVariable3.Location.X + 72, cboIndependentVariable3.Location.Y)
        cboDependentVariable4.Location = New Point(pnlMain.Location.X + mintPlotWidth, cboDependentVariable4.Location.Y)
        lblVS4.Location = New Point(cboDependentVariable4.Location.X + 48, lblVS4.Location.Y)
        cboIndependentVariable4.Location = New Point(cboDependentVariable4.Location.X + 72, cboIndependentVariable4.Location.Y)

        lblCoordinates.Location = New Point(pnlMain.Location.X + pnlMain.Width - lblCoordinates.Size.Width, lblCoordinates.Location.Y)
        lblTimeDirection.Location = New Point(pnlMain.Location.X + pnlMain.Width - lblTimeDirection.Size.Width, lblTimeDirection.Location.Y)
        lblTime.Location = New Point(lblTimeDirection.Location.X - 45, lblTimeDirection.Location.Y)
    End Sub

#End Region
    ''' <summary>
    ''' Passes the text of each selected equation slot (0 to 5) to its evaluator, and the extra
    ''' expression's text when that is selected. Slots that are not selected keep whatever equation
    ''' they already held.
    ''' </summary>
    Public Shared Sub SetSomeEquations()
        For i As Integer = 0 To 5
            If mSystem.selected(i) = True Then
                mEquation(i).SetEquation(mSystem.equation(i))
            End If
        Next
        If mSystem.expressionselected = True Then
            mExpression.SetEquation(mSystem.expression)
        End If
    End Sub
    ''' <summary>
    ''' Sets each flagged parameter slot (0 to 19) on every selected equation's evaluator, and on
    ''' the expression's evaluator when the expression is selected. The first parameter value that
    ''' does not parse ends the whole routine, so evaluators set before it keep their new values and
    ''' later ones keep their old values.
    ''' </summary>
    Public Shared Sub SetSomeParameterValues()
        Dim i, j As Integer
        Dim strTemp, strName As String
        For i = 0 To 5
            If mSystem.selected(i) = True Then
                For j = 0 To 19
                    strName = frmNumerics.ConvertIndexToParameterName(j)
                    If mSystem.parameters(j) = True Then
                        If frmSystems.ValidNumber(mSystem.init_parameters(j), strTemp) = False Then
                            Exit Sub
                        End If
                        mEquation(i).SetVariable(strName, CDbl(strTemp))
                        If mSystem.expressionselected = True Then
                            mExpression.SetVariable(strName, CDbl(strTemp))
                        End If
                    End If
                Next
            End If
        Next
    End Sub

    ''' <summary>
    ''' Integrates the selected equations with the forward Euler method from t_start toward t_end
    ''' and adds one path segment per step for the chosen plot, in that plot's own coordinates.
    ''' Index 6 in a plot's X or Y index means time t, and indices 0 to 5 mean the state variables.
    ''' Equation i gives the derivative of variable i. On return, number_of_steps holds the planned
    ''' step count, and FinalTime with mFinalVariableValues holds the time and state at the start of
    ''' the last step computed.
    ''' </summary>
    Public Sub do_euler_method(ByVal PG As Graphics, ByVal myPen As Pen, ByRef Solution As GraphicsPath, ByVal which As WhichToPlot, ByRef number_of_steps As Integer, ByRef FinalTime As Double)
        Dim i, j, k As Integer
        Dim intSteps As Integer
        Dim lngSteps As Long
        Dim dblStep As Double
        Dim strTemp As String
        Dim tStart, tEnd As Double
        Dim strName As String
        Dim x1, x2, XMax, XMin, y1, y2 As Double
        Dim YMax, YMin As Double
        Dim dblOld(6) As Double
        Dim dblNew(6) As Double
        Dim dblSlope(6) As Double
        Dim dblPrevious(6) As Double

        ' Bad step size, start time or end time text returns at once, with no lines added and the
        ' ByRef outputs unchanged.
        If frmSystems.ValidNumber(mSystem.stepsize, strTemp) = False Then
            Exit Sub
        End If
        dblStep = CDbl(strTemp)
        If frmSystems.ValidNumber(mSystem.t_start, strTemp) = False Then
            Exit Sub
        End If
        tStart = CDbl(strTemp)
        If frmSystems.ValidNumber(mSystem.t_end, strTemp) = False Then
            Exit Sub
        End If
        tEnd = CDbl(strTemp)
        ' CLng rounds halves to even. With tStart 0, tEnd 10 and step 0.1, the quotient is 100,
        ' plus 0.5 gives 100.5, and that rounds to 100 steps. With tStart 0 and tEnd 1 at step
        ' 0.3, 3.33 + 0.5 rounds to 4 steps.
        lngSteps = CLng((tEnd - tStart) / dblStep + 0.5)
        ' A span running backward gives a negative count. For tStart 0, tEnd -1 and step 0.1, -10
        ' + 0.5 rounds to -10, which becomes 11 steps with step -0.1, so time moves toward tEnd.
        If lngSteps < 0 Then
            lngSteps = -lngSteps + 1
            dblStep = -dblStep
        End If
        intSteps = CInt(lngSteps)
        number_of_steps = intSteps
        ' Parameters are loaded before the initial values, and both before the first evaluation.
        SetSomeParameterValues()
        ' Starting values are read from text for each flagged variable and pushed into each
        ' selected equation's evaluator. One unparsable value aborts the run with nothing drawn.
        For i = 0 To 5
            If mSystem.selected(i) = True Then
                For j = 0 To 5
                    If mSystem.variables(j) = True Then
                        If frmSystems.ValidNumber(mSystem.init_variables(j), strTemp) = False Then
                            Exit Sub
                        End If
                        dblOld(j) = CDbl(strTemp)
                        strName = frmNumerics.ConvertIndexToVariableName(j)
                        mEquation(i).SetVariable(strName, dblOld(j))
                    End If
                Next
            End If
        Next
        ' Picks the plot's start point and window. An axis indexed 6 starts at tStart, and any
        ' other axis starts at that variable's initial value.
        Select Case which
            Case WhichToPlot.one
                If mintXIndex1 = 6 Then
                    x1 = tStart
                Else
                    x1 = dblOld(mintXIndex1)
                End If
                If mintYIndex1 = 6 Then
                    y1 = tStart
                Else
                    y1 = dblOld(mintYIndex1)
                End If
                XMin = global_XMin1
                XMax = global_XMax1
                YMin = global_YMin1
                YMax = global_YMax1
            Case WhichToPlot.two
                If mintXIndex2 = 6 Then
                    x1 = tStart
                Else
                    x1 = dblOld(mintXIndex2)
                End If
                If mintYIndex2 = 6 Then
                    y1 = tStart
                Else
                    y1 = dblOld(mintYIndex2)
                End If
                XMin = global_XMin2
                XMax = global_XMax2
                YMin = global_YMin2
                YMax = global_YMax2
            Case WhichToPlot.three
                If mintXIndex3 = 6 Then
                    x1 = tStart
                Else
                    x1 = dblOld(mintXIndex3)
                End If
                If mintYIndex3 = 6 Then
                    y1 = tStart
                Else
                    y1 = dblOld(mintYIndex3)
                End If
                XMin = global_XMin3
                XMax = global_XMax3
                YMin = global_YMin3
                YMax = global_YMax3
            Case WhichToPlot.four
                If mintXIndex4 = 6 Then
                    x1 = tStart
                Else
                    x1 = dblOld(mintXIndex4)
                End If
                If mintYIndex4 = 6 Then
                    y1 = tStart
                Else
                    y1 = dblOld(mintYIndex4)
                End If
                XMin = global_XMin4
                XMax = global_XMax4
                YMin = global_YMin4
                YMax = global_YMax4
        End Select
        ' The loop runs from k = 0 to intSteps, so it makes intSteps + 1 steps. Each step first
        ' checks that the current point is inside the window, so a start outside it draws nothing.
        For k = 0 To intSteps
            If OutsideWindow(x1, y1, XMin, XMax, YMin, YMax) Then
                Exit Sub
            End If
            ' Every selected evaluator gets the time and full state at the start of step k before
            ' any slope is computed.
            For i = 0 To 5
                If mSystem.selected(i) = True Then
                    mEquation(i).SetVariable("t", tStart + k * dblStep)
                    For j = 0 To 5
                        If mSystem.variables(j) = True Then
                            strName = frmNumerics.ConvertIndexToVariableName(j)
                            mEquation(i).SetVariable(strName, dblOld(j))
                        End If
                    Next
                End If
            Next
            ' All new values are computed from dblOld before any of them is stored, so every
            ' equation in a step sees the same state. A slope or new value that Common.IsANumber
            ' rejects ends the run. With y' = y, y = 1 and step 0.1, the slope is 1 and the new y
            ' is 1.1.
            For i = 0 To 5
                If mSystem.selected(i) = True Then
                    dblSlope(i) = mEquation(i).EvaluateEquation()
                    If Common.IsANumber(dblSlope(i).ToString) = False Then
                        Exit Sub
                    End If
                    dblNew(i) = dblOld(i) + dblStep * dblSlope(i)
                    If Common.IsANumber(dblNew(i).ToString) = False Then
                        Exit Sub
                    End If
                End If
            Next
            ' mFinalVariableValues and FinalTime get the state at the start of this step. They are
            ' set before the end-point window test, so an early stop leaves them at the last point
            ' that was inside the window.
            For i = 0 To 5
                If mSystem.selected(i) = True Then
                    dblPrevious(i) = dblOld(i)
                    dblOld(i) = dblNew(i)
                    mFinalVariableValues(i) = dblPrevious(i)
                End If
            Next
            FinalTime = tStart + k * dblStep
            ' The segment's end point comes from the new state. The time axis uses tStart + (k +
            ' 1) * step.
            Select Case which
                Case WhichToPlot.one
                    If mintXIndex1 = 6 Then
                        x2 = tStart + (k + 1) * dblStep
                    Else
                        x2 = dblNew(mintXIndex1)
                    End If
                    If mintYIndex1 = 6 Then
                        y2 = tStart + (k + 1) * dblStep
                    Else
                        y2 = dblNew(mintYIndex1)
                    End If
                Case WhichToPlot.two
                    If mintXIndex2 = 6 Then
                        x2 = tStart + (k + 1) * dblStep
                    Else
                        x2 = dblNew(mintXIndex2)
                    End If
                    If mintYIndex2 = 6 Then
                        y2 = tStart + (k + 1) * dblStep
                    Else
                        y2 = dblNew(mintYIndex2)
                    End If
                Case WhichToPlot.three
                    If mintXIndex3 = 6 Then
                        x2 = tStart + (k + 1) * dblStep
                    Else
                        x2 = dblNew(mintXIndex3)
                    End If
                    If mintYIndex3 = 6 Then
                        y2 = tStart + (k + 1) * dblStep
                    Else
                        y2 = dblNew(mintYIndex3)
                    End If
                Case WhichToPlot.four
                    If mintXIndex4 = 6 Then
                        x2 = tStart + (k + 1) * dblStep
                    Else
                        x2 = dblNew(mintXIndex4)
                    End If
                    If mintYIndex4 = 6 Then
                        y2 = tStart + (k + 1) * dblStep
                    Else
                        y2 = dblNew(mintYIndex4)
                    End If
            End Select
            If OutsideWindow(x2, y2, XMin, XMax, YMin, YMax) Then
                Exit Sub
            End If
            ' In plot 2, with cboUp unchecked, y is mirrored within the window as YMin + YMax - y.
            ' With YMin -2, YMax 4 and y 3, this gives -1.
            If which = WhichToPlot.two And Not cboUp.Checked Then
                Solution.AddLine(CSng(x1), CSng(YMin + YMax - y1), CSng(x2), CSng(YMin + YMax - y2))
            Else
                Solution.AddLine(CSng(x1), CSng(y1), CSng(x2), CSng(y2))
            End If
            ' The end point becomes the start of the next segment, so the segments join into one
            ' continuous polyline.
            x1 = x2
            y1 = y2
        Next
    End Sub

    ''' <summary>
    ''' Same flow as do_euler_method, but each step uses Heun's method. A first slope taken at t_k
    ''' predicts an Euler value, a second slope is taken at t_k+1 from that prediction, and the two
    ''' slopes are averaged. Step count, window checks, final values and the plot-2 mirroring all
    ''' work as in the Euler version.
    ''' </summary>
    Public Sub do_heun_method(ByVal PG As Graphics, ByVal myPen As Pen, ByRef Solution As GraphicsPath, ByVal which As WhichToPlot, ByRef number_of_steps As Integer, ByRef FinalTime As Double)
        Dim i, j, k As Integer
        Dim intSteps As Integer
        Dim lngSteps As Long
        Dim dblStep, dblHalfStep As Double
        Dim strTemp As String
        Dim tStart, tEnd As Double
        Dim strName As String
        Dim x1, x2, XMax, XMin, y1, y2 As Double
        Dim YMax, YMin As Double
        Dim dblOld(6) As Double
        Dim dblNew(6) As Double
        Dim dblSlope1(6) As Double
        Dim dblSlope2(6) As Double
        Dim dblPrevious(6) As Double

        If frmSystems.ValidNumber(mSystem.stepsize, strTemp) = False Then
            Exit Sub
        End If
        dblStep = CDbl(strTemp)
        If frmSystems.ValidNumber(mSystem.t_start, strTemp) = False Then
            Exit Sub
        End If
        tStart = CDbl(strTemp)
        If frmSystems.ValidNumber(mSystem.t_end, strTemp) = False Then
            Exit Sub
        End If
        tEnd = CDbl(strTemp)
        lngSteps = CLng((tEnd - tStart) / dblStep + 0.5)
        If lngSteps < 0 Then
            lngSteps = -lngSteps + 1
            dblStep = -dblStep
        End If
        ' Half the signed step, used to average the two slopes.
        dblHalfStep = 0.5 * dblStep
        intSteps = CInt(lngSteps)
        number_of_steps = intSteps
        SetSomeParameterValues()
        For i = 0 To 5
            If mSystem.selected(i) = True Then
                For j = 0 To 5
                    If mSystem.variables(j) = True Then
                        If frmSystems.ValidNumber(mSystem.init_variables(j), strTemp) = False Then
                            Exit Sub
                        End If
                        dblOld(j) = CDbl(strTemp)
                        strName = frmNumerics.ConvertIndexToVariableName(j)
                        mEquation(i).SetVariable(strName, dblOld(j))
                    End If
                Next
            End If
        Next
        Select Case which
            Case WhichToPlot.one
                If mintXIndex1 = 6 Then
                    x1 = tStart
                Else
                    x1 = dblOld(mintXIndex1)
                End If
                If mintYIndex1 = 6 Then
                    y1 = tStart
                Else
                    y1 = dblOld(mintYIndex1)
                End If
                XMin = global_XMin1
                XMax = global_XMax1
                YMin = global_YMin1
                YMax = global_YMax1
            Case WhichToPlot.two
                If mintXIndex2 = 6 Then
                    x1 = tStart
                Else
                    x1 = dblOld(mintXIndex2)
                End If
                If mintYIndex2 = 6 Then
                    y1 = tStart
                Else
                    y1 = dblOld(mintYIndex2)
                End If
                XMin = global_XMin2
                XMax = global_XMax2
                YMin = global_YMin2
                YMax = global_YMax2
            Case WhichToPlot.three
                If mintXIndex3 = 6 Then
                    x1 = tStart
                Else
                    x1 = dblOld(mintXIndex3)
                End If
                If mintYIndex3 = 6 Then
                    y1 = tStart
                Else
                    y1 = dblOld(mintYIndex3)
                End If
                XMin = global_XMin3
                XMax = global_XMax3
                YMin = global_YMin3
                YMax = global_YMax3
            Case WhichToPlot.four
                If mintXIndex4 = 6 Then
                    x1 = tStart
                Else
                    x1 = dblOld(mintXIndex4)
                End If
                If mintYIndex4 = 6 Then
                    y1 = tStart
                Else
                    y1 = dblOld(mintYIndex4)
                End If
                XMin = global_XMin4
                XMax = global_XMax4
                YMin = global_YMin4
                YMax = global_YMax4
        End Select
        For k = 0 To intSteps
            If OutsideWindow(x1, y1, XMin, XMax, YMin, YMax) Then
                Exit Sub
            End If
            For i = 0 To 5
                If mSystem.selected(i) = True Then
                    mEquation(i).SetVariable("t", tStart + k * dblStep)
                    For j = 0 To 5
                        If mSystem.variables(j) = True Then
                            strName = frmNumerics.ConvertIndexToVariableName(j)
                            mEquation(i).SetVariable(strName, dblOld(j))
                        End If
                    Next
                End If
            Next
            ' First slopes, all taken at the start-of-step state set just above.
            For i = 0 To 5
                If mSystem.selected(i) = True Then
                    dblSlope1(i) = mEquation(i).EvaluateEquation()
                    If Common.IsANumber(dblSlope1(i).ToString) = False Then
                        Exit Sub
                    End If
                End If
            Next
            ' Each evaluator is moved to t_k+1, with each flagged variable j set to its Euler
            ' prediction dblOld(j) + step * dblSlope1(j).
            For i = 0 To 5
                If mSystem.selected(i) = True Then
                    mEquation(i).SetVariable("t", tStart + (k + 1) * dblStep)
                    For j = 0 To 5
                        If mSystem.variables(j) = True Then
                            If frmSystems.ValidNumber(mSystem.init_variables(j), strTemp) = False Then
                                Exit Sub
                            End If
                            strName = frmNumerics.ConvertIndexToVariableName(j)
                            mEquation(i).SetVariable(strName, dblOld(j) + dblStep * dblSlope1(j))
                        End If
                    Next
                End If
            Next
            ' With y' = y, y = 1 and step 0.1, the first slope is 1, the prediction is 1.1, the
            ' second slope is 1.1, and the new y is 1 + 0.05 * 2.1 = 1.105.
            For i = 0 To 5
                If mSystem.selected(i) = True Then
                    dblSlope2(i) = mEquation(i).EvaluateEquation()
                    If Common.IsANumber(dblSlope2(i).ToString) = False Then
                        Exit Sub
                    End If
                    dblNew(i) = dblOld(i) + dblHalfStep * (dblSlope1(i) + dblSlope2(i))
                    If Common.IsANumber(dblNew(i).ToString) = False Then
                        Exit Sub
                    End If
                End If
            Next
            ' State is updated only after every selected equation has its new value, as in the
            ' Euler version.
            For i = 0 To 5
                If mSystem.selected(i) = True Then
                    dblPrevious(i) = dblOld(i)
                    dblOld(i) = dblNew(i)
                    mFinalVariableValues(i) = dblPrevious(i)
                End If
            Next
            FinalTime = tStart + k * dblStep
            Select Case which
                Case WhichToPlot.one
                    If mintXIndex1 = 6 Then
                        x2 = tStart + (k + 1) * dblStep
                    Else
                        x2 = dblNew(mintXIndex1)
                    End If
                    If mintYIndex1 = 6 Then
                        y2 = tStart + (k + 1) * dblStep
                    Else
                        y2 = dblNew(mintYIndex1)
                    End If
                Case WhichToPlot.two
                    If mintXIndex2 = 6 Then
                        x2 = tStart + (k + 1) * dblStep
                    Else
                        x2 = dblNew(mintXIndex2)
                    End If
                    If mintYIndex2 = 6 Then
                        y2 = tStart + (k + 1) * dblStep
                    Else
                        y2 = dblNew(mintYIndex2)
                    End If
                Case WhichToPlot.three
                    If mintXIndex3 = 6 Then
                        x2 = tStart + (k + 1) * dblStep
                    Else
                        x2 = dblNew(mintXIndex3)
                    End If
                    If mintYIndex3 = 6 Then
                        y2 = tStart + (k + 1) * dblStep
                    Else
                        y2 = dblNew(mintYIndex3)
                    End If
                Case WhichToPlot.four
                    If mintXIndex4 = 6 Then
                        x2 = tStart + (k + 1) * dblStep
                    Else
                        x2 = dblNew(mintXIndex4)
                    End If
                    If mintYIndex4 = 6 Then
                        y2 = tStart + (k + 1) * dblStep
                    Else
                        y2 = dblNew(mintYIndex4)
                    End If
            End Select
            If OutsideWindow(x2, y2, XMin, XMax, YMin, YMax) Then
                Exit Sub
            End If
            ' Plot 2 is mirrored vertically in its window when cboUp is unchecked, as in the Euler
            ' version.
            If which = WhichToPlot.two And Not cboUp.Checked Then
                Solution.AddLine(CSng(x1), CSng(YMin + YMax - y1), CSng(x2), CSng(YMin + YMax - y2))
            Else
                Solution.AddLine(CSng(x1), CSng(y1), CSng(x2), CSng(y2))
            End If
            x1 = x2
            y1 = y2
        Next
    End Sub

#End Region
End Class

' Validates the initial values and parameters the user typed in, draws plots on a bitmap shown in
' the picture box, converts between world coordinates and pixels, recentres the window on a mouse
' click, and captures the form for printing or saving. RefreshScreen, RefreshContinueScreen,
' TranslateMouse and FormResize all go through ClearGraphics, which swaps in a blank bitmap held
' in mPbmp, and then through Plot. Plot then draws on mPbmp with the matrix mWorld1. mWorld1, the
' ConvertXToScreenCooordinates and ConvertYToScreenCooordinates functions, and
' ConvertWorldToPixels all map global_XMin..global_XMax and global_YMin..global_YMax onto the box
' less two pixels, so paths and dots line up. UpdateXYMaxAndMin must refresh those globals before
' any of these read them. InitialPointVisible puts pixel positions in mgrid_x and mgrid_y, which
' Plot(Dot) uses as they stand.
#Region "Imports"
Imports System.IO
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.Convert
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports System.Resources
Imports System.Runtime.InteropServices
#End Region

Partial Public Class frmPlot1
    Inherits System.Windows.Forms.Form

#Region "Private Routines"
    ''' <summary>
    ''' Checks u, v, w, x, y and z in that order and reports only the first failure. A variable
    ''' fails when its derivative box holds text but its initial-value box is empty after spaces are
    ''' removed. Only the value boxes are stripped of spaces, so a derivative box holding nothing
    ''' but spaces still counts as filled.
    ''' </summary>
    Private Function InitialValuesOK() As Boolean
        Dim msg As String = "Please enter an initial value for "
        txtU.Text = frmSystems.RemoveSpaces(txtU.Text)
        If txtUDot.Text.Length <> 0 And txtU.Text.Length = 0 Then
            ShowMessage(msg + "'u'.")
            ' Tab index 1 is the page holding these boxes, so the user lands on the empty field.
            TabControl1.SelectedIndex = 1
            txtU.Focus()
            Return False
        End If
        txtV.Text = frmSystems.RemoveSpaces(txtV.Text)
        If txtVDot.Text.Length <> 0 And txtV.Text.Length = 0 Then
            ShowMessage(msg + "'v'.")
            TabControl1.SelectedIndex = 1
            txtV.Focus()
            Return False
        End If
        txtW.Text = frmSystems.RemoveSpaces(txtW.Text)
        If txtWDot.Text.Length <> 0 And txtW.Text.Length = 0 Then
            ShowMessage(msg + "'w'.")
            TabControl1.SelectedIndex = 1
            txtW.Focus()
            Return False
        End If
        txtX.Text = frmSystems.RemoveSpaces(txtX.Text)
        If txtXDot.Text.Length <> 0 And txtX.Text.Length = 0 Then
            ShowMessage(msg + "'x'.")
            TabControl1.SelectedIndex = 1
            txtX.Focus()
            Return False
        End If
        txtY.Text = frmSystems.RemoveSpaces(txtY.Text)
        If txtYDot.Text.Length <> 0 And txtY.Text.Length = 0 Then
            ShowMessage(msg + "'y'.")
            TabControl1.SelectedIndex = 1
            txtY.Focus()
            Return False
        End If
        txtZ.Text = frmSystems.RemoveSpaces(txtZ.Text)
        If txtZDot.Text.Length <> 0 And txtZ.Text.Length = 0 Then
            ShowMessage(msg + "'z'.")
            TabControl1.SelectedIndex = 1
            txtZ.Focus()
            Return False
        End If
        ' True also when every box is empty, since each check needs the derivative box to be
        ' non-empty.
        Return True
    End Function
    ' ParametersHaveValues() is to ensure that parameters that appear in the system entered
    ' have values. A message box is displayed and the cursor placed in the textbox if a
    ' parameter value is empty.
    Private Function ParametersHaveValues() As Boolean
        ' Walks the 20 flags in mSystem.parameters. For each set flag it validates the matching
        ' box with ParameterOK and copies its text into mSystem.init_parameters at the same index.
        ' Flags at index 4, 18 or 19 match no Case and so do nothing.
        For x As Integer = 0 To 19
            If mSystem.parameters(x) Then
                Select Case x
                    Case 0
                        ' The first failure returns at once, so entries written for lower indices
                        ' stay in init_parameters.
                        If Not ParameterOK(txtA, "a") Then Return False
                        mSystem.init_parameters(0) = txtA.Text
                    Case 1
                        If Not ParameterOK(txtB, "b") Then Return False
                        mSystem.init_parameters(1) = txtB.Text
                    Case 2
                        If Not ParameterOK(txtC, "c") Then Return False
                        mSystem.init_parameters(2) = txtC.Text
                    Case 3
                        If Not ParameterOK(txtD, "d") Then Return False
                        mSystem.init_parameters(3) = txtD.Text
                        ' case 4 is for the (non-existent) parameter, e
                    Case 5
                        If Not ParameterOK(txtF, "f") Then Return False
                        mSystem.init_parameters(5) = txtF.Text
                    Case 6
                        If Not ParameterOK(txtG, "g") Then Return False
                        mSystem.init_parameters(6) = txtG.Text
                    Case 7
                        If Not ParameterOK(txtH, "h") Then Return False
                        mSystem.init_parameters(7) = txtH.Text
                    Case 8
                        If Not ParameterOK(txtI, "i") Then Return False
                        mSystem.init_parameters(8) = txtI.Text
                    Case 9
                        If Not ParameterOK(txtJ, "j") Then Return False
                        mSystem.init_parameters(9) = txtJ.Text
                    Case 10
                        If Not ParameterOK(txtK, "k") Then Return False
                        mSystem.init_parameters(10) = txtK.Text
                    Case 11
                        If Not ParameterOK(txtL, "l") Then Return False
                        mSystem.init_parameters(11) = txtL.Text
                    Case 12
                        If Not ParameterOK(txtM, "m") Then Return False
                        mSystem.init_parameters(12) = txtM.Text
                    Case 13
                        If Not ParameterOK(txtN, "n") Then Return False
                        mSystem.init_parameters(13) = txtN.Text
                    Case 14
                        If Not ParameterOK(txtO, "o") Then Return False
                        mSystem.init_parameters(14) = txtO.Text
                    Case 15
                        If Not ParameterOK(txtP, "p") Then Return False
                        mSystem.init_parameters(15) = txtP.Text
                    Case 16
                        If Not ParameterOK(txtQ, "q") Then Return False
                        mSystem.init_parameters(16) = txtQ.Text
                    Case 17
                        If Not ParameterOK(txtR, "r") Then Return False
                        mSystem.init_parameters(17) = txtR.Text
                End Select
            End If
        Next x
        Return True
    End Function

#End Region

#Region "Private Declarations"
#End Region 'Private Declarations

#Region "Procedures/Functions as they appear in the .Designer code"
    Private Sub chkCoordinates_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles chkCoordinates.CheckedChanged
        ' Mirrors the check box into global_show_coordinates, which TranslateMouse also relies on
        ' through chkCoordinates.Checked.
        If chkCoordinates.Checked Then
            global_show_coordinates = True
        Else
            global_show_coordinates = False
        End If
        ' The menu caption is flipped rather than set from Checked, so it matches the box only if
        ' every change passes through here while mblnOKNow is True.
        If mblnOKNow Then   'mblnOKNow = allow plotting
            If mnuShowCoordinates.Text = "&Show Coordinates" Then
                mnuShowCoordinates.Text = "&Hide Coordinates"
            Else
                mnuShowCoordinates.Text = "&Show Coordinates"
            End If
            ShowContextMenu()
        End If
    End Sub 'chkCoordinates_CheckedChanged
    ''' <summary>
    ''' Draws one kind of item, chosen by plot_which, on top of whatever mPbmp already holds. The
    ''' window is re-read and the world-to-pixel matrix rebuilt on every call. Axes are drawn first
    ''' unless several solutions are being plotted. Any exception from the drawing step is caught,
    ''' so a bad calculation leaves a partly drawn plot rather than ending the program.
    ''' </summary>
    Private Sub Plot(ByVal plot_which As PlotType)
        Dim y_as_function_of_x As New GraphicsPath
        Dim x_as_function_of_y As New GraphicsPath
        Dim slopes_as_function_of_x As New GraphicsPath
        Dim plot_points_as_function_of_x As New GraphicsPath
        Dim expressionx As New GraphicsPath
        Dim mydirection_field As New GraphicsPath
        Dim graph_object As Graphics
        Dim penAxis As Pen = Nothing
        Dim number_of_steps As Integer
        Dim t_start As Double
        Dim t_end As Double
        Dim t_range As Double
        ' These refresh global_XMin and the other globals from the text boxes before they are
        ' copied into locals below.
        UpdateXYMaxAndMin()
        UpdateParameters()
        Dim ymin, ymax, xmin, xmax As Single


        If plot_which = PlotType.Solution Then ' if it's the solver...
            ' Returns the number of solver steps for the interval. The t_start and t_range it
            ' works with are then shown in the warning dialog.
            number_of_steps = Warning.TooManyPoints(mSystem.stepsize, mSystem.t_start, mSystem.t_end, _
                                            t_start, t_end, t_range)
            If number_of_steps = -1 Then  ' -1 indicates that a value is missing
                Exit Sub
            End If
            ' Once the user picks Proceed, mblnDeclinedWarning stops the dialog from appearing on
            ' later plots of over 1000 steps. The ChangeT1 and ChangeStepSize choices open tab 1,
            ' focus the box to edit and skip the plot, and Cancel skips it too.
            If number_of_steps > 1000 And Not mblnDeclinedWarning Then ' >1000 means slow plot

                Dim objWarning As New Warning(t_range.ToString, t_start.ToString, number_of_steps.ToString)
                Dim nextAction As Warning.WhichAction = objWarning.ShowWarning()
                Select Case nextAction
                    Case Warning.WhichAction.Proceed
                        mblnDeclinedWarning = True
                        ' Processes pending messages so the form can repaint where the dialog
                        ' stood before the long solve starts.
                        Application.DoEvents()
                    Case Warning.WhichAction.ChangeT1
                        TabControl1.SelectedIndex = 1
                        txtT1.Focus()
                        Exit Sub
                    Case Warning.WhichAction.ChangeStepSize
                        TabControl1.SelectedIndex = 1
                        txtS.Focus()
                        Exit Sub
                    Case Warning.WhichAction.Cancel
                        Exit Sub
                End Select
            End If
        End If

        Dim temporary_bitmap As New Bitmap(pboPlot.Width, pboPlot.Height)
        temporary_bitmap.Dispose()
        temporary_bitmap = New Bitmap(pboPlot.Width, pboPlot.Height)
        temporary_bitmap.Dispose()

        ' Drawing goes onto mPbmp, which ClearGraphics or FormResize must already have created.
        ' Showing it in pboPlot makes each stroke appear on the screen.
        pboPlot.Image = mPbmp ' set background bitmap
        graph_object = Graphics.FromImage(mPbmp)
        graph_object.SmoothingMode = SmoothingMode.HighQuality
        ymin = global_YMin ' can't use Global vars in a delg argmt
        ymax = global_YMax
        xmin = global_XMin
        xmax = global_XMax

        AddLabels(graph_object)

        ' Maps world (x, y) to ((x - xmin)·sx, (y - ymax)·sy), with sx = (Width-2)/(xmax-xmin) and
        ' sy = -(Height-2)/(ymax-ymin). For example, a 402x302 box with x in -10..10 and y in
        ' -5..5 gives sx = 20 and sy = -30, so the origin goes to (200, 150), the centre.
        mWorld1 = New Matrix ' world1 is used to trans world coords. to screen coords.
        mWorld1.Scale((pboPlot.Width - 2) / (xmax - xmin), -(pboPlot.Height - 2) / (ymax - ymin))

        ' Matrix.Translate prepends by default, so points are shifted by (-xmin, -ymax) before
        ' being scaled. The negative y scale flips the axis, so ymax lands on row 0 and ymin on
        ' row Height-2.
        mWorld1.Translate(-xmin, -ymax)



        ' In single-solution mode the axes are drawn on every call. In multiple-solution mode they
        ' are drawn only in the Clear branch, so axes are not painted again over curves already on
        ' the bitmap.
        If Not mblnPlotMultipleSolutions Then


            ' Axis paths are built in world coordinates, and Transform then converts them in place
            ' to pixels.
            x_as_function_of_y.AddLine(New PointF(0.0!, ymax), New PointF(0.0!, ymin))


            y_as_function_of_x.AddLine(New PointF(xmin, 0.0!), New PointF(xmax, 0.0!))

            y_as_function_of_x.Transform(mWorld1)

            ' penAxis refers to the shared mPenAxis object, so setting its width here changes that
            ' pen for every later use.
            penAxis = mPenAxis : penAxis.Width = 2.0!
            graph_object.DrawPath(penAxis, y_as_function_of_x)

            x_as_function_of_y.Transform(mWorld1)
            graph_object.DrawPath(penAxis, x_as_function_of_y)
        End If

        Try
            Select Case plot_which
                Case PlotType.Dot
                    ' mgrid_x and mgrid_y are already pixels, so the 8-pixel dot is drawn without
                    ' the matrix.
                    PlotDot(graph_object, mgrid_x, mgrid_y, MyColor.Violet, 8.0!)
                Case PlotType.Solution
                    ' Each solver fills plot_points_as_function_of_x in world coordinates and is
                    ' handed mWorld1 as well. penAxis is then pointed at that solver's pen, so the
                    ' curve is drawn in the method's own pen after the path is transformed below.
                    Cursor.Current = Cursors.WaitCursor
                    If rbtEuler.Checked Then
                        do_euler_method(graph_object, mPenEuler, plot_points_as_function_of_x, mWorld1)
                        penAxis = mPenEuler
                    ElseIf rbtHeun.Checked Then
                        do_heun_method(graph_object, mPenHeun, plot_points_as_function_of_x, mWorld1)
                        penAxis = mPenHeun
                    ElseIf rbtRK4.Checked Then
                        do_RK4_method(graph_object, mPenRK4, plot_points_as_function_of_x, mWorld1)
                        penAxis = mPenRK4
                    End If
                    Cursor.Current = Cursors.Arrow
                    plot_points_as_function_of_x.Transform(mWorld1)
                    graph_object.DrawPath(penAxis, plot_points_as_function_of_x)
                Case PlotType.Expression ' if it's a component of the equation of the solution curve
                    PlotExpression(graph_object, mPenExpression, expressionx, mWorld1)
                    expressionx.Transform(mWorld1)
                    graph_object.DrawPath(mPenExpression, expressionx)
                Case PlotType.Slope
                    PlotSlope(graph_object, mPenSlope, slopes_as_function_of_x, mWorld1)
                    slopes_as_function_of_x.Transform(mWorld1)
                    graph_object.DrawPath(mPenSlope, slopes_as_function_of_x)
                Case PlotType.DirectionField
                    ' No path is transformed or drawn here after the call, unlike the other
                    ' branches.
                    PlotDirectionField(graph_object, mPenSlope, mydirection_field, mWorld1)
                ' In single-solution mode the axes were already drawn above, so Clear adds
                ' nothing. In multiple-solution mode this is the only place the axes are drawn.
                Case Else 'if we're clearing the screen, clear it then plot the axes 
                    If mblnPlotMultipleSolutions Then 'if multiple solutions, plot axes 
                        y_as_function_of_x.AddLine(New PointF(xmin, 0.0!), New PointF(xmax, 0.0!))
                        x_as_function_of_y.AddLine(New PointF(0.0!, ymax), New PointF(0.0!, ymin))
                        y_as_function_of_x.Transform(mWorld1)
                        penAxis = mPenAxis : penAxis.Width = 2.0!
                        graph_object.DrawPath(penAxis, y_as_function_of_x)
                        x_as_function_of_y.Transform(mWorld1)
                        graph_object.DrawPath(penAxis, x_as_function_of_y)
                    End If
            End Select
        Catch ex As Exception
            ' In multiple-solution mode errors are swallowed with no message.
            If Not mblnPlotMultipleSolutions Then
                MsgBox("Sorry, that calculation generated a problem." + ControlChars.Cr + ex.Message)
            End If
        End Try

    End Sub 'Plot
    ''' <summary>
    ''' Replaces mPbmp with a blank bitmap the size of the picture box. The new bitmap is set as
    ''' pboPlot.Image before the old mPbmp is disposed, so the box is never left showing a disposed
    ''' image.
    ''' </summary>
    Private Sub ClearGraphics()
        Dim g As Graphics = pboPlot.CreateGraphics()

        ' A minimized or collapsed form gives a zero-sized box, and new Bitmap with a zero width
        ' or height throws ArgumentException. The check leaves mPbmp as it was.
        If pboPlot.Width * pboPlot.Height = 0 Then 'weird little fix for bug that doesn't seem to occur in versions < 3.5
            Exit Sub
        End If

        Dim temporary_bmp As New Bitmap(pboPlot.Width, pboPlot.Height)
        temporary_bmp.Dispose()
        temporary_bmp = New Bitmap(pboPlot.Width, pboPlot.Height)
        pboPlot.Image = temporary_bmp
        Dim temporary_graPhic_object As Graphics = Graphics.FromImage(temporary_bmp)
        If mPbmp IsNot Nothing Then mPbmp.Dispose()
        mPbmp = temporary_bmp

    End Sub 'ClearGraphics
    ''' <summary>
    ''' False clears the screen and draws only the axes. True plots the solution; when t is on
    ''' either axis and mblnUpdateTWindow is set, the screen is cleared once first and the flag is
    ''' reset.
    ''' </summary>
    Private Sub RefreshScreen(ByVal blnPlot As Boolean)
        'refresh the screen and show the results of latest changes. The new Plot is preceded with a clear of the screen only for multiple plots
        If Not blnPlot Then 'for the solver
            ClearGraphics()
            Plot(frmPlot1.PlotType.Clear)
        Else
            If cboIndependentVariable.SelectedItem Is "t" Or cboDependentVariable.SelectedItem Is "t" Then
                If mblnUpdateTWindow Then
                    mblnUpdateTWindow = False
                    ClearGraphics()
                    Plot(frmPlot1.PlotType.Clear)
                End If
            End If
            Plot(frmPlot1.PlotType.Solution)

        End If
    End Sub 'RefreshScreen
    ''' <summary>
    ''' Needs valid numbers in T0 and T1, and otherwise does nothing. The screen is cleared before
    ''' the solution is drawn only when t is on an axis and the solve interval equals the t window.
    ''' </summary>
    Private Sub RefreshContinueScreen()
        Dim endpoint As String
        Dim startpoint As String
        Dim num0 As String
        If Not frmSystems.ValidNumber(txtT0.Text, num0) Then Exit Sub
        Dim num2 As String
        If Not frmSystems.ValidNumber(txtT1.Text, num2) Then Exit Sub
        endpoint = txtT1.Text
        startpoint = txtT0.Text

        If (cboIndependentVariable.SelectedItem Is "t" Or cboDependentVariable.SelectedItem Is "t") Then
            ' This compares text, not numbers: with T1 "10" and TMax "10.0" the texts differ, so
            ' nothing is cleared and the new curve is drawn over the old one.
            If endpoint = txtTMax.Text And startpoint = txtTMin.Text Then
                ClearGraphics()
                Plot(frmPlot1.PlotType.Clear)
            End If
        End If
        Plot(frmPlot1.PlotType.Solution)

    End Sub 'RefreshContinueScreen
    'mgrid_x, mgrid_y are carefully placed coordinates on the plotting screen
    Private Sub PlotDot(ByVal G As Graphics, ByVal grid_x As Single, ByVal grid_y As Single, ByVal myPen As Pen)
        ' Draws a ring of pen width 4 in a 4x4 box whose corner is 3 pixels up and left of the
        ' point. For example, (100, 50) gives a box from (97, 47) to (101, 51).
        Dim i As Integer = 2
        G.DrawEllipse(New Pen(Color.Violet, 2 * i), grid_x - i - 1, grid_y - i - 1, 2 * i, 2 * i)
    End Sub 'PlotDot
    ''' <summary>
    ''' Fills a circle of diameter size centred on the pixel point, so size 8 at (100, 50) fills the
    ''' box from (96, 46) to (104, 54). Any MyColor other than Violet or Brown draws nothing.
    ''' </summary>
    Private Sub PlotDot(ByVal G As Graphics, ByVal grid_x As Single, ByVal grid_y As Single, ByVal myBrush As MyColor, ByVal size As Single)
        Select Case myBrush
            Case MyColor.Violet
                G.FillEllipse(Brushes.Violet, (grid_x - size / 2.0!), grid_y - size / 2.0!, size, size)
            Case MyColor.Brown
                G.FillEllipse(Brushes.Brown, grid_x - size / 2.0!, grid_y - size / 2.0!, size, size)
        End Select

    End Sub 'PlotDot
    ''' <summary>
    ''' Linear map in which global_XMin goes to 0 and global_XMax to Width-2. With Width 402 and x
    ''' in -10..10, x = 5 gives 400·15/20 = 300. If XMax equals XMin the Double division yields
    ''' infinity or NaN rather than an exception.
    ''' </summary>
    Private Function ConvertXToScreenCooordinates(ByVal x As Double) As Single
        'converts the worldcoordinates x input into screen coordinates to return as a single precision number
        ConvertXToScreenCooordinates = _
            (pboPlot.Width - 2) * (x - global_XMin) / (global_XMax - global_XMin)

    End Function 'ConvertXToScreenCooordinates
    ''' <summary>
    ''' Works out both pixel coordinates with the same mapping as mWorld1. For example, with Height
    ''' 302 and y in -5..5, y = 2 gives v = (2-5)·300/(-10) = 90, 60 pixels above centre.
    ''' </summary>
    Private Sub ConvertWorldToPixels(ByVal x As Double, ByVal y As Double, ByRef u As Single, ByRef v As Single)
        u = (x - global_XMin) * (pboPlot.Width - 2) / (global_XMax - global_XMin)
        v = (y - global_YMax) * (pboPlot.Height - 2) / (global_YMin - global_YMax)

    End Sub 'ConvertWorldToPixels
    ''' <summary>
    ''' Dividing by (YMin - YMax) flips the axis, so YMax goes to row 0 and YMin to row Height-2.
    ''' </summary>
    Private Function ConvertYToScreenCooordinates(ByVal y As Double) As Single
        ConvertYToScreenCooordinates = _
            (pboPlot.Height - 2) * (y - global_YMax) / (global_YMin - global_YMax)
    End Function 'ConvertYToScreenCooordinates
    Private Sub grpPlot_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub
    ''' <summary>
    ''' Reads the initial values in the boxes picked by mintXIndex and mintYIndex. It returns False,
    ''' after showing a message with cboDecimals.SelectedIndex+1 decimals, if either value is not a
    ''' number or lies outside the window. Otherwise it may plot the dot.
    ''' </summary>
    Private Function InitialPointVisible(ByVal DoPlot As PlotTheDot) As Boolean
        'true if the initial point is within the plotting window
        'if DoPlot then plot the initial point
        'InitialPointVisible = False if the initial point is outside the plotting window
        'InitialPointVisible = False if the inputs are not numbers
        UpdateXYMaxAndMin()
        UpdateParameters()
        Dim xzero As Double
        Dim yzero As Double
        Dim uString As String
        Dim u As String
        ' ValidNumber returns the accepted text in uString, which is converted to Double when it
        ' is assigned.
        If Not frmSystems.ValidNumber(mtxtInitial(mintXIndex).Text, uString) Then
            Return False
        Else
            xzero = uString
        End If

        If Not frmSystems.ValidNumber(mtxtInitial(mintYIndex).Text, uString) Then
            Return False
        Else
            yzero = uString
        End If

        ' Bounds are inclusive, so a point exactly on a window edge counts as visible.
        If xzero < global_XMin Or xzero > global_XMax Or _
            yzero < global_YMin Or yzero > global_YMax Then
            ' if outside window   
            u = FormatNumber(mtxtInitial(mintXIndex).Text, cboDecimals.SelectedIndex + 1)
            uString = FormatNumber(mtxtInitial(mintYIndex).Text, cboDecimals.SelectedIndex + 1)
            ShowMessageNotInPlottingWindow(u, uString)
            Return False
        End If

        If DoPlot = PlotTheDot.Yes Then
            ' When an axis index is 6, the dot is placed at mSystem.t_start, not at the box value
            ' used in the window check above.
            If mintXIndex = 6 Then
                If Not frmSystems.ValidNumber(mSystem.t_start, u) Then
                    Return False
                Else
                    xzero = u
                End If
            End If
            If mintYIndex = 6 Then
                If Not frmSystems.ValidNumber(mSystem.t_start, u) Then
                    Return False
                Else
                    yzero = u
                End If
            End If
            ' Stores pixel positions in the fields that Plot(Dot) draws, so they must be set
            ' before that call.
            mgrid_x = ConvertXToScreenCooordinates(xzero)
            mgrid_y = ConvertYToScreenCooordinates(yzero)
            Plot(frmPlot1.PlotType.Dot)
        End If
        Return True
    End Function 'InitialPointVisible
    ''' <summary>
    ''' Same parsing as InitialPointVisible, but only the x value is tested against the window, so
    ''' the y value may lie outside it. The message still shows both values.
    ''' </summary>
    Private Function HorizontalPointInWindow() As Boolean
        ' determines whether the bifurcation parameter is in the plotting window of a 1 dependent and 1 independent variable system
        UpdateXYMaxAndMin()
        UpdateParameters()
        Dim xzero As Double
        Dim yzero As Double
        Dim uString As String
        Dim u As String
        If Not frmSystems.ValidNumber(mtxtInitial(mintXIndex).Text, uString) Then
            Return False
        Else
            xzero = uString
        End If
        If Not frmSystems.ValidNumber(mtxtInitial(mintYIndex).Text, uString) Then
            Return False
        Else
            yzero = uString
        End If
        ' Tell the user if the bifurcation parameter is not in the plotting window.
        If xzero < global_XMin Or xzero > global_XMax Then ' if outside window   
            u = FormatNumber(mtxtInitial(mintXIndex).Text, cboDecimals.SelectedIndex + 1)
            uString = FormatNumber(mtxtInitial(mintYIndex).Text, cboDecimals.SelectedIndex + 1)
            ShowMessageNotInPlottingWindow(u, uString)
            Return False
        End If
        Return True
    End Function 'HorizontalPointInWindow

    ''' <summary>
    ''' Mirror of HorizontalPointInWindow: only the y value is tested against global_YMin and
    ''' global_YMax.
    ''' </summary>
    Private Function VerticalPointInWindow() As Boolean
        ' determines whether the bifurcation parameter is in the plotting window of a system
        ' if a system has 2 independent variables (including t)
        UpdateXYMaxAndMin()
        UpdateParameters()
        Dim xzero As Double
        Dim yzero As Double
        Dim uString As String
        Dim u As String
        If Not frmSystems.ValidNumber(mtxtInitial(mintXIndex).Text, uString) Then
            Return False
        Else
            xzero = uString
        End If
        If Not frmSystems.ValidNumber(mtxtInitial(mintYIndex).Text, uString) Then
            Return False
        Else
            yzero = uString
        End If

        ' tell the user if the bifurcation parameter is not in the plotting window.
        If yzero < global_YMin Or yzero > global_YMax Then 'if outside window   
            u = FormatNumber(mtxtInitial(mintXIndex).Text, cboDecimals.SelectedIndex + 1)
            uString = FormatNumber(mtxtInitial(mintYIndex).Text, cboDecimals.SelectedIndex + 1)
            ShowMessageNotInPlottingWindow(u, uString)
            Return False
        End If
        Return True
    End Function 'VerticalPointInWindow

    ''' <summary>
    ''' With the coordinates box checked, a left click moves the window so the clicked point becomes
    ''' its centre while width and height stay the same. The names are misleading: topOld and topNew
    ''' hold XMin and XMax, and bottomOld and bottomNew hold YMin and YMax.
    ''' </summary>
    Private Sub TranslateMouse(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pboPlot.MouseDown

        ' left-clicking the mouse on the screen allows you to center the display at that point by translating it there.
        ' updates world-window parameters, stack and 't'
        Dim decimals As Integer = 8
        Dim t As Double
        Dim w As Double
        Dim uleftright As Single
        Dim utopbelow As Single
        Dim topNew As String
        Dim topOld As String
        Dim bottomNew As String
        Dim bottomOld As String
        If e.Button = Windows.Forms.MouseButtons.Left And chkCoordinates.Checked Then 'if only box is checked
            If Not frmSystems.ValidNumber(mtxt_XMin.Text, topOld) Then ' if value = "" then exit sub
                ShowMessage("Invalid entry")
                Exit Sub
            End If
            If Not frmSystems.ValidNumber(mtxt_XMax.Text, topNew) Then
                ShowMessage("Invalid entry")
                Exit Sub
            End If
            If Not frmSystems.ValidNumber(mtxt_YMin.Text, bottomOld) Then
                ShowMessage("Invalid entry")
                Exit Sub
            End If
            If Not frmSystems.ValidNumber(mtxt_YMax.Text, bottomNew) Then
                ShowMessage("Invalid entry")
                Exit Sub
            End If
            ' Records the window as it was, before any of its boxes are rewritten.
            AddToStack(mtxt_XMin.Text, mtxt_XMax.Text, mtxt_YMin.Text, mtxt_YMax.Text)

            ' Turns the click pixel into world coordinates. For example, with x in -10..10, Width
            ' 402 and e.X 300, uleftright = 20·300/400 - 10 = 5; with y in -5..5, Height 302 and
            ' e.Y 75, utopbelow = -10·75/300 + 5 = 2.5.
            uleftright = CSng(CDec((CDbl(topNew) - CDbl(topOld)) * e.X / (pboPlot.Width - 2) + CDbl(topOld)))
            utopbelow = CSng(CDec(-(CDbl(bottomNew) - CDbl(bottomOld)) * e.Y / (pboPlot.Height - 2) + CDbl(bottomNew)))
            ' w and t are the current centres. Adding (click - centre) to each bound shifts the
            ' window, so the example gives x in -5..15 and y in -2.5..7.5.
            w = (CDbl(bottomNew) + CDbl(bottomOld)) * 0.5
            t = (CDbl(topNew) + CDbl(topOld)) * 0.5

            ' Eight decimals with TriState.False for digit grouping leaves no thousands
            ' separators. StripTrailingZeros then trims the padding.
            mtxt_XMin.Text = _
                FormatNumber((CDbl(topOld) + uleftright - t).ToString, decimals, , , TriState.False)

            mtxt_XMax.Text = _
                FormatNumber((CDbl(topNew) + uleftright - t).ToString, decimals, , , TriState.False)

            mtxt_YMin.Text = _
                FormatNumber((CDbl(bottomOld) + utopbelow - w).ToString, decimals, , , TriState.False)

            mtxt_YMax.Text = _
                FormatNumber((CDbl(bottomNew) + utopbelow - w).ToString, decimals, , , TriState.False)

            mtxt_XMin.Text = StripTrailingZeros(mtxt_XMin.Text)
            mtxt_XMax.Text = StripTrailingZeros(mtxt_XMax.Text)
            mtxt_YMin.Text = StripTrailingZeros(mtxt_YMin.Text)
            mtxt_YMax.Text = StripTrailingZeros(mtxt_YMax.Text)

            ' The globals must be refreshed from the new text before clearing, or Plot would build
            ' its matrix from the old window. Only the axes are redrawn, not earlier curves.
            UpdateXYMaxAndMin()
            ClearGraphics()
            Plot(PlotType.Clear)

            MoveCursorToControl(pboPlot)
        End If
    End Sub 'TranslateMouse

#Region " Print "

    ''' <summary>
    ''' WithEvents ties PD_PrintPage to whichever PrintDocument is assigned here, and PrintBMP
    ''' assigns a new one on each print.
    ''' </summary>
    Private WithEvents PD As System.Drawing.Printing.PrintDocument
#Region "New PrintScreenShot Prcedures which actually work!)"

    'take a screenshot 
    Public Function CreateScreenshot(ByVal Capture As captureArea) As Bitmap
        ' The Form choice uses the form's bounds, Screen the primary screen, and any other value
        ' the bounds of pnlPlot. The returned bitmap belongs to the caller.
        Dim bnds As Rectangle
        If Capture = captureArea.Form Then
            bnds = New Rectangle(Left, Top, Width, Height)
        ElseIf Capture = captureArea.Screen Then
            bnds = Screen.PrimaryScreen.Bounds
        Else
            bnds = New Rectangle(pnlPlot.Left, pnlPlot.Top, pnlPlot.Width, pnlPlot.Height)
        End If

        ' The bitmap is sized to the capture rectangle, and CopyFromScreen fills it starting at
        ' its top-left corner.
        Dim bmp As New Bitmap(bnds.Width, bnds.Height)
        'create the graphics object from the bitmap 
        Dim gr As Graphics = Graphics.FromImage(bmp)

        'and transfer the image 
        If Capture = captureArea.Form Then
            gr.CopyFromScreen(Left, Top, 0, 0, bnds.Size)
        ElseIf Capture = captureArea.Screen Then
            gr.CopyFromScreen(Screen.PrimaryScreen.Bounds.Left, Screen.PrimaryScreen.Bounds.Top, 0, 0, New Size(bnds.Right, bnds.Bottom))
        Else
            gr.CopyFromScreen(pnlPlot.Left, pnlPlot.Top, 0, 0, bnds.Size)
        End If
        gr.Dispose()

        Return bmp
    End Function 'CreateScreenshot
    Private Sub btnPrintScreen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint.Click
        PrintScreen()
    End Sub 'btnPrintScreen_Click
    ''' <summary>
    ''' Shows the print dialog modally and acts only on OK: either it captures the form and opens a
    ''' print preview, or it saves to a file in the format picked by index 0-5.
    ''' </summary>
    Private Sub PrintScreen()
        Dim objPrintForm As New frmPrint

        objPrintForm.Text = "Systems of ODEs"
        objPrintForm.Icon = Me.Icon
        ' FormResize sets mblnHidePrintToPrinter from this form's client size, and the print
        ' dialog reads it when it resizes.
        frmPrint.mblnHidePrintToPrinter = mblnHidePrintToPrinter ' for form resize event
        objPrintForm.ShowDialog(Me)

        If objPrintForm.DialogResult <> DialogResult.OK Then
            ' don't do anything
        ElseIf objPrintForm.rdoToPrinter.Checked Then
            ' Lets the form repaint where the modal dialog stood before its pixels are copied from
            ' the screen into bmp, which PD_PrintPage draws later.
            Application.DoEvents()
            bmp = CreateScreenshot(captureArea.Form)
            PrintBMP()
        ElseIf objPrintForm.rdoPrintToFile.Checked Then
            ' Each index passes a matching extension and file-dialog filter along with the index
            ' itself. Any other index saves nothing.
            Dim intFileType As Integer = frmPrint.mcboFileType.SelectedIndex
            Select Case intFileType
                Case 0
                    SaveScreenToFile("bmp", "Bitmap files (*.bmp)|*.bmp", intFileType)
                Case 1
                    SaveScreenToFile("gif", "Graphic Interchange Format files (*.gif)|*.gif", intFileType)
                Case 2
                    SaveScreenToFile("jpg", "Joint Photographic Experts Group files (*.jpg)|*.jpg", intFileType)
                Case 3
                    SaveScreenToFile("png", "Portable Network Graphics files (*.png)|*.png", intFileType)
                Case 4
                    SaveScreenToFile("tiff", "Tagged Image File Format files (*.tiff)|*.tiff", intFileType)
                Case 5
                    SaveScreenToFile("wmf", "Windows Meta Files (*.wmf)|*.wmf", intFileType)
                Case Else ' don't do anything
            End Select
        End If
    End Sub
    ''' <summary>
    ''' Builds a fresh landscape PrintDocument and lets the user adjust it in page setup. On OK it
    ''' shows a preview; rendering the preview raises PrintPage, which PD_PrintPage handles.
    ''' </summary>
    Private Sub PrintBMP()
        PD = New Drawing.Printing.PrintDocument
        Dim p As New PageSetupDialog
        PD.DefaultPageSettings.Landscape = True
        p.PageSettings = PD.DefaultPageSettings
        If p.ShowDialog() = DialogResult.OK Then
            Dim pp As PrintPreviewDialog = New PrintPreviewDialog
            pp.Document = PD
            Common.ShowPrintPreview(pp)
        End If
    End Sub 'PrintBMP
    ''' <summary>
    ''' Centres bmp on the page. For example, landscape bounds of 1100x850 hundredths of an inch and
    ''' an 800x600 image give x = 150 and y = 125. Math.Max pins an image larger than the page to
    ''' the top-left corner instead of giving a negative offset.
    ''' </summary>
    Private Sub PD_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PD.PrintPage
        'you can draw again, here, with the printer graphics object, if you want.
        'to change output for screen display, to center the image this code is added:
        Dim img As Image = bmp
        Dim x, y As Integer
        x = CInt(Math.Max(0, (e.PageSettings.Bounds.Width - img.Width) / 2))
        y = CInt(Math.Max(0, (e.PageSettings.Bounds.Height - img.Height) / 2))
        e.Graphics.DrawImage(img, x, y)
    End Sub 'PD_PrintPage
#End Region 'New PrintScreenShot Prcedures which actually work!)

#End Region

    ''' <summary>
    ''' The hide flag is set when the client area is wider than 800 or taller than 575.
    ''' </summary>
    Private Sub FormResize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Resize
        'hides and unhides print to printer button
        If Me.ClientRectangle.Width > 800 Or Me.ClientRectangle.Height > 575 Then
            mblnHidePrintToPrinter = True
        Else
            mblnHidePrintToPrinter = False
        End If

        ' mblnRepaint gates all redrawing on resize. Like ClearGraphics, the zero-size check stops
        ' new Bitmap from throwing while the form is minimized.
        If Not mblnRepaint Then Exit Sub
        If pboPlot.Width * pboPlot.Height = 0 Then Exit Sub
        ' The clear below puts up a new bitmap before anything is painted, so the old one can go.
        If mPbmp IsNot Nothing Then mPbmp.Dispose()
        mPbmp = New Bitmap(pboPlot.Width, pboPlot.Height)
        ' Redraws only the axes at the new size; earlier curves are not drawn again.
        RefreshScreen(False) ' clears screen and plots axes
        PlaceControls()

    End Sub
#End Region 'Procedures/Functions as they appear in the .Designer code

End Class

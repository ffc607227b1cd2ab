' Draws numerical solutions (Euler, Heun or RK4) and related figures into four picture-box
' bitmaps, each panel with its own world-to-pixel matrix built from that panel's global X and Y
' limits. Plot refreshes those limits and may warn before computing more than 1000 solution
' points. It then attaches mPbmp1 to mPbmp4 to the picture boxes, draws axes and labels, and sends
' a dot, solution, expression, slope or direction-field request to the first panel whose flag is
' True. ClearGraphics swaps in a blank bitmap for that panel, and the refresh routines clear
' before drawing a solution when a t axis needs it. The initial-point checks validate the starting
' values against the window and store their pixel position in mgrid_x and mgrid_y before asking
' Plot for a dot.
Partial Public Class frmPlot4
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds the four transforms afresh on every call, so mWorld1 to mWorld4 always match the
    ''' current limits. Only one panel receives the requested figure even when several flags are
    ''' True. When not plotting multiple solutions, axes go on all four panels.
    ''' </summary>
    Private Sub Plot(ByVal plot_which As PlotType, ByVal blnInPlot1 As Boolean, ByVal blnInPlot2 As Boolean, ByVal blnInPlot3 As Boolean, ByVal blnInPlot4 As Boolean)
        Dim PathX As New Drawing2D.GraphicsPath
        Dim xmin As Single
        Dim xmax As Single
        Dim ymin As Single
        Dim ymax As Single
        Dim PathY As New Drawing2D.GraphicsPath
        Dim PathX1 As New Drawing2D.GraphicsPath
        Dim PathY1 As New Drawing2D.GraphicsPath
        Dim PathX2 As New Drawing2D.GraphicsPath
        Dim PathY2 As New Drawing2D.GraphicsPath
        Dim PathX3 As New Drawing2D.GraphicsPath
        Dim PathY3 As New Drawing2D.GraphicsPath
        Dim PathX4 As New Drawing2D.GraphicsPath
        Dim PathY4 As New Drawing2D.GraphicsPath
        Dim PathV As New Drawing2D.GraphicsPath
        Dim PathV1 As New Drawing2D.GraphicsPath
        Dim PathV2 As New Drawing2D.GraphicsPath
        Dim PathV3 As New Drawing2D.GraphicsPath
        Dim PathV4 As New Drawing2D.GraphicsPath
        Dim PathZ As New Drawing2D.GraphicsPath
        Dim PathZ1 As New Drawing2D.GraphicsPath
        Dim PathZ2 As New Drawing2D.GraphicsPath
        Dim PathZ3 As New Drawing2D.GraphicsPath
        Dim PathZ4 As New Drawing2D.GraphicsPath
        Dim new_pbmp1 As Bitmap
        Dim new_pbmp2 As Bitmap
        Dim new_pbmp3 As Bitmap
        Dim new_pbmp4 As Bitmap
        ' A zero width or height would make each Bitmap constructor below throw, so nothing is
        ' drawn until the picture area has a size.
        If mintPlotWidth * mintPlotHeight = 0 Then
            Exit Sub
        End If
        new_pbmp1 = New Bitmap(mintPlotWidth, mintPlotHeight)
        new_pbmp2 = New Bitmap(mintPlotWidth, mintPlotHeight)
        new_pbmp3 = New Bitmap(mintPlotWidth, mintPlotHeight)
        new_pbmp4 = New Bitmap(mintPlotWidth, mintPlotHeight)
        new_pbmp1.Dispose() : new_pbmp2.Dispose() : new_pbmp3.Dispose() : new_pbmp4.Dispose()
        Dim PathE As New Drawing2D.GraphicsPath
        Dim PathF As New Drawing2D.GraphicsPath
        Dim PathF1 As New Drawing2D.GraphicsPath
        Dim PathF2 As New Drawing2D.GraphicsPath
        Dim PathF3 As New Drawing2D.GraphicsPath
        Dim PathF4 As New Drawing2D.GraphicsPath
        ' The global limits and parameters must be refreshed first, because they are copied into
        ' the transforms further down.
        Me.UpdateXYMaxAndMin()
        Me.UpdateParameters()
        ' These flags are cleared on every call and set again only when the user chooses, from the
        ' warning, to edit T1 or the step size.
        mblnStopPlotting = False
        mblnFocusStepSize = False
        mblnFocusT1 = False
        If plot_which = PlotType.Solution Then
            Dim myT1 As Double
            Dim myStepSize As Double
            Dim myNumberOfPoints As Double
            Dim number_of_points As Integer
            ' TooManyPoints works out the point count from the system's step size and time span. A
            ' result of -1 ends the call before any bitmap is touched.
            number_of_points = Warning.TooManyPoints(mSystem.stepsize, mSystem.t_start, mSystem.t_end, myT1, myStepSize, myNumberOfPoints)
            If number_of_points = -1 Then
                Exit Sub
            End If
            ' The dialog appears only above 1000 points, and only until the user has once chosen
            ' Proceed. After that, mblnDeclinedWarning keeps later plots from asking again.
            If (number_of_points > 1000) And Not mblnDeclinedWarning Then
                Dim myWarning As Warning
                myWarning = New Warning(myNumberOfPoints.ToString, myT1.ToString, number_of_points.ToString)
                Dim myWarningResponse As Warning.WhichAction
                myWarningResponse = myWarning.ShowWarning()
                Select Case myWarningResponse
                    Case Warning.WhichAction.Proceed
                        mblnDeclinedWarning = True
                        ' Lets pending window messages, such as the repaint after the dialog
                        ' closes, run before the calculation starts.
                        System.Windows.Forms.Application.DoEvents()
                    Case Warning.WhichAction.ChangeT1
                        ' Switches to the second tab so the T1 box can take focus. The stop flag
                        ' and the focus flag record why plotting halted.
                        Me.TabControl1.SelectedIndex = 1
                        txtT1.Focus()
                        mblnStopPlotting = True
                        mblnFocusT1 = True
                        Exit Sub
                    Case Warning.WhichAction.ChangeStepSize
                        Me.TabControl1.SelectedIndex = 1
                        txtS.Focus()
                        mblnStopPlotting = True
                        mblnFocusStepSize = True
                        Exit Sub
                    Case Warning.WhichAction.Cancel
                        Exit Sub
                End Select
            End If
        End If
        new_pbmp1 = New Bitmap(mintPlotWidth, mintPlotHeight)
        new_pbmp2 = New Bitmap(mintPlotWidth, mintPlotHeight)
        new_pbmp3 = New Bitmap(mintPlotWidth, mintPlotHeight)
        new_pbmp4 = New Bitmap(mintPlotWidth, mintPlotHeight)
        new_pbmp1.Dispose() : new_pbmp2.Dispose() : new_pbmp3.Dispose() : new_pbmp4.Dispose()
        ' The boxes display the persistent bitmaps. All drawing below goes into those bitmaps
        ' through Graphics.FromImage rather than onto the screen.
        pboPlot1.Image = mPbmp1
        pboPlot2.Image = mPbmp2
        pboPlot3.Image = mPbmp3
        pboPlot4.Image = mPbmp4
        Dim myG1 As System.Drawing.Graphics
        Dim myG2 As System.Drawing.Graphics
        Dim myG3 As System.Drawing.Graphics
        Dim myG4 As System.Drawing.Graphics
        myG1 = Graphics.FromImage(mPbmp1)
        myG2 = Graphics.FromImage(mPbmp2)
        myG3 = Graphics.FromImage(mPbmp3)
        myG4 = Graphics.FromImage(mPbmp4)
        ' Antialiasing smooths the axis lines and curves in all four panels.
        myG1.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
        myG2.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
        myG3.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
        myG4.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
        Dim myYMin1, myYMax2, myYMin3, myYMax4 As Single
        Dim myXMax1, myYMin2, myXMax3, myYMin4 As Single
        Dim myXMin1, myYMax1, myXMin3, myYMax3 As Single
        Dim myXMin2, myXMax2, myXMin4, myXMax4 As Single
        ' Local Single copies of each panel's limits; the matrices and the axis end points below
        ' use these.
        myYMin1 = global_YMin1
        myYMax1 = global_YMax1
        myXMin1 = global_XMin1
        myXMax1 = global_XMax1
        myYMin2 = global_YMin2
        myYMax2 = global_YMax2
        myXMin2 = global_XMin2
        myXMax2 = global_XMax2
        myYMin3 = global_YMin3
        myYMax3 = global_YMax3
        myXMin3 = global_XMin3
        myXMax3 = global_XMax3
        myYMin4 = global_YMin4
        myYMax4 = global_YMax4
        myXMin4 = global_XMin4
        myXMax4 = global_XMax4
        mWorld1 = New Drawing2D.Matrix

        ' Scale and Translate prepend by default, so a point is first shifted by (-xmin, -ymax)
        ' and then scaled. The negative y scale puts larger y higher on screen. With width 402,
        ' height 302, x from -2 to 2 and y from -3 to 3, the x scale is 400/4 = 100 and the y
        ' scale is -300/6 = -50. World (0, 0) then lands at pixel (200, 150), and (2, 3) lands at
        ' (400, 0). Subtracting two pixels keeps the far edge inside the bitmap.
        mWorld1.Scale(CSng(mintPlotWidth - 2) / (myXMax1 - myXMin1), -CSng(mintPlotHeight - 2) / (myYMax1 - myYMin1))
        mWorld1.Translate(-myXMin1, -myYMax1)

        mWorld2 = New Drawing2D.Matrix

        ' Same mapping for panel 2. Its reflected layout is handled where points are placed, as in
        ' the x-axis choice below and the dot reflection in InitialPointVisible.
        mWorld2.Scale(CSng(mintPlotWidth - 2) / (myXMax2 - myXMin2), -CSng(mintPlotHeight - 2) / (myYMax2 - myYMin2))
        mWorld2.Translate(-myXMin2, -myYMax2)

        mWorld3 = New Drawing2D.Matrix

        mWorld3.Scale(CSng(mintPlotWidth - 2) / (myXMax3 - myXMin3), -CSng(mintPlotHeight - 2) / (myYMax3 - myYMin3))
        mWorld3.Translate(-myXMin3, -myYMax3)

        mWorld4 = New Drawing2D.Matrix

        mWorld4.Scale(CSng(mintPlotWidth - 2) / (myXMax4 - myXMin4), -CSng(mintPlotHeight - 2) / (myYMax4 - myYMin4))
        mWorld4.Translate(-myXMin4, -myYMax4)

        Dim mypen As Pen

        ' In single-solution mode all four panels get axes here on every call. In
        ' multiple-solutions mode only the target panel gets axes, further down.
        If Not mblnPlotMultipleSolutions Then

            PathX1.AddLine(New PointF(myXMin1, 0), New PointF(myXMax1, 0))
            PathY1.AddLine(New PointF(0, myYMax1), New PointF(0, myYMin1))
            PathX1.Transform(mWorld1)
            ' mypen refers to the shared axis pen itself, so setting Width changes mPenAxis for
            ' every later use.
            mypen = mPenAxis
            mypen.Width = 2
            myG1.DrawPath(mypen, PathX1)
            PathY1.Transform(mWorld1)
            myG1.DrawPath(mypen, PathY1)
            ' With cboUp unchecked, panel 2 is drawn with y reflected as ymin + ymax - y, so the
            ' line y = 0 sits at world height ymax + ymin. With y from 0 to 10 it is placed at 10,
            ' which maps to the top row.
            If cboUp.Checked Then
                PathX2.AddLine(New PointF(myXMin2, 0), New PointF(myXMax2, 0))
            Else
                PathX2.AddLine(New PointF(myXMin2, myYMax2 + myYMin2), New PointF(myXMax2, myYMax2 + myYMin2))
            End If
            PathY2.AddLine(New PointF(0, myYMax2), New PointF(0, myYMin2))
            PathX2.Transform(mWorld2)
            myG2.DrawPath(mypen, PathX2)
            PathY2.Transform(mWorld2)
            myG2.DrawPath(mypen, PathY2)

            PathX3.AddLine(New PointF(myXMin3, 0), New PointF(myXMax3, 0))
            PathY3.AddLine(New PointF(0, myYMax3), New PointF(0, myYMin3))
            PathX3.Transform(mWorld3)
            myG3.DrawPath(mypen, PathX3)
            PathY3.Transform(mWorld3)
            myG3.DrawPath(mypen, PathY3)

            PathX4.AddLine(New PointF(myXMin4, 0), New PointF(myXMax4, 0))
            PathY4.AddLine(New PointF(0, myYMax4), New PointF(0, myYMin4))
            PathX4.Transform(mWorld4)
            myG4.DrawPath(mypen, PathX4)
            PathY4.Transform(mWorld4)
            myG4.DrawPath(mypen, PathY4)

            ' These lines use raw pixel coordinates, not the matrices, and run along row 1 at the
            ' top of panels 2 and 4 with the axis pen.
            myG2.DrawLine(mypen, 0, 1, mintPlotWidth, 1)
            myG4.DrawLine(mypen, 0, 1, mintPlotWidth, 1)
            ' LabelGenerate.mblnPlot2 is set to match blnInPlot2 before AddLabels draws the
            ' labels.
            If blnInPlot2 Then
                LabelGenerate.mblnPlot2 = True
            Else
                LabelGenerate.mblnPlot2 = False
            End If

            AddLabels(myG1, myG2, myG3, myG4)

        End If

        ' A Clear request stops after axes and labels. The Graphics objects are disposed here
        ' because this exit is outside the Try whose Finally would dispose them.
        If plot_which = PlotType.Clear Then
            myG1.Dispose()
            myG2.Dispose()
            myG3.Dispose()
            myG4.Dispose()
            Exit Sub
        End If

        Dim myMatrix As Drawing2D.Matrix
        Dim myGraphic As Graphics
        Dim myWhich As WhichToPlot
        Dim blnAsk As Boolean

        ' Comparing True with each flag in turn picks the first panel whose flag is set, in the
        ' order 1, 2, 3, 4. For example, flags False, True, True, False select panel 2. PathX,
        ' PathY, PathZ, PathV and PathF become references to that panel's own path objects.
        blnAsk = True
        If blnAsk = blnInPlot1 Then
            myGraphic = myG1
            PathZ = PathZ1
            myMatrix = mWorld1
            PathX = PathX1
            PathY = PathY1
            xmin = myXMin1
            xmax = myXMax1
            ymin = myYMin1
            ymax = myYMax1
            myWhich = WhichToPlot.one
            PathV = PathV1
            PathF = PathF1
        ElseIf blnAsk = blnInPlot2 Then
            myGraphic = myG2
            PathZ = PathZ2
            myMatrix = mWorld2
            PathX = PathX2
            PathY = PathY2
            xmin = myXMin2
            xmax = myXMax2
            ymin = myYMin2
            ymax = myYMax2
            myWhich = WhichToPlot.two
            PathV = PathV2
            PathF = PathF2
        ElseIf blnAsk = blnInPlot3 Then
            myGraphic = myG3
            PathZ = PathZ3
            myMatrix = mWorld3
            PathX = PathX3
            PathY = PathY3
            xmin = myXMin3
            xmax = myXMax3
            ymin = myYMin3
            ymax = myYMax3
            myWhich = WhichToPlot.three
            PathV = PathV3
            PathF = PathF3
        ElseIf blnAsk = blnInPlot4 Then
            myGraphic = myG4
            PathZ = PathZ4
            myMatrix = mWorld4
            PathX = PathX4
            PathY = PathY4
            xmin = myXMin4
            xmax = myXMax4
            ymin = myYMin4
            ymax = myYMax4
            myWhich = WhichToPlot.four
            PathV = PathV4
            PathF = PathF4
        End If

        ' Each case below ends with Exit Sub, yet the Finally block still runs and disposes all
        ' four Graphics objects.
        Try
            Select Case plot_which
                Case PlotType.Dot
                    ' mgrid_x and mgrid_y already hold pixel coordinates from the initial-point
                    ' checks, so no matrix is applied. The dot is a violet disc 8 pixels across.
                    PlotDot(myGraphic, mgrid_x, mgrid_y, MyColor.Violet, 8)
                    Exit Sub
                Case PlotType.Solution
                    Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                    ' The checked radio button picks the integration routine, which fills PathZ
                    ' and receives the step-count and final-time fields. PathZ is transformed
                    ' afterwards, so its points are in world units.
                    If rbtEuler.Checked Then
                        do_euler_method(myGraphic, mPenEuler, PathZ, myWhich, global_number_of_steps1, mFinalTime1)
                        mypen = mPenEuler
                    ElseIf rbtHeun.Checked Then
                        do_heun_method(myGraphic, mPenHeun, PathZ, myWhich, global_number_of_steps1, mFinalTime1)
                        mypen = mPenHeun
                    ElseIf rbtRK4.Checked Then
                        do_RK4_method(myGraphic, mPenRK4, PathZ, myWhich, global_number_of_steps1, mFinalTime1)
                        mypen = mPenRK4
                    End If
                    Cursor.Current = System.Windows.Forms.Cursors.Arrow

                    ' Transforming the whole path once maps every solution point to pixels before
                    ' a single DrawPath call.
                    PathZ.Transform(myMatrix)
                    myGraphic.DrawPath(mypen, PathZ)
                    Exit Sub
                Case PlotType.Expression
                    ' PlotExpression fills PathE in world units, and it is mapped and drawn the
                    ' same way as a solution.
                    PlotExpression(myGraphic, mPenExpression, PathE, myWhich)
                    PathE.Transform(myMatrix)
                    myGraphic.DrawPath(mPenExpression, PathE)
                    Exit Sub
                Case PlotType.Slope
                    ' Slope and direction-field drawing receive all four flags and draw with the
                    ' slope pen themselves; nothing is transformed here.
                    PlotSlope(myGraphic, mPenSlope, blnInPlot1, blnInPlot2, blnInPlot3, blnInPlot4)
                    Exit Sub
                Case PlotType.DirectionField
                    PlotDirectionField(myGraphic, mPenSlope, blnInPlot1, blnInPlot2, blnInPlot3, blnInPlot4)
                    Exit Sub
            End Select

            ' Reached only for a plot type matching none of the cases above, since each of those
            ' exits. Axes are then added to the target panel in multiple-solutions mode.
            If mblnPlotMultipleSolutions Then
                PathX.AddLine(New PointF(xmin, 0), New PointF(xmax, 0))
                PathY.AddLine(New PointF(0, ymax), New PointF(0, ymin))
                PathX.Transform(myMatrix)
                mypen = mPenAxis
                mypen.Width = 2
                myGraphic.DrawPath(mypen, PathX)
                PathY.Transform(myMatrix)
                myGraphic.DrawPath(mypen, PathY)
            End If
        Catch ex As Exception

            ' In multiple-solutions mode the exception is dropped with no message. Otherwise its
            ' text follows a carriage return in the dialog.
            If Not mblnPlotMultipleSolutions Then
                MsgBox("Sorry, that calculation generated a problem." + Chr(13) + ex.Message)
            End If

        Finally
            myG1.Dispose()
            myG2.Dispose()
            myG3.Dispose()
            myG4.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Replaces the first flagged panel's backing bitmap with a new blank one of the current plot
    ''' size. Axes are not redrawn here, which is why the callers follow it with a Clear plot.
    ''' </summary>
    Private Sub ClearGraphics(ByVal blnInPlot1 As Boolean, ByVal blnInPlot2 As Boolean, ByVal blnInPlot3 As Boolean, ByVal blnInPlot4 As Boolean)
        If mintPlotWidth * mintPlotHeight = 0 Then
            Exit Sub
        End If
        Dim myG1 As Graphics
        Dim myG2 As Graphics
        Dim myG3 As Graphics
        Dim myG4 As Graphics
        Dim new_bmp1 As Bitmap
        Dim new_bmp2 As Bitmap
        Dim new_bmp3 As Bitmap
        Dim new_bmp4 As Bitmap
        Dim blnAsk As Boolean

        blnAsk = True
        If blnAsk = blnInPlot1 Then
            new_bmp1 = New Bitmap(mintPlotWidth, mintPlotHeight)
            myG1 = pboPlot1.CreateGraphics()
            myG1.Dispose()
            new_bmp1.Dispose()

            new_bmp1 = New Bitmap(mintPlotWidth, mintPlotHeight)
            ' The picture box is pointed at the new bitmap before the old one is disposed, so it
            ' never holds a disposed image. mPbmp1 then owns the new bitmap, and Plot draws into
            ' it.
            pboPlot1.Image = new_bmp1
            myG1 = Graphics.FromImage(new_bmp1)
            myG1.Dispose()
            If mPbmp1 IsNot Nothing Then mPbmp1.Dispose()
            mPbmp1 = new_bmp1
        ElseIf blnAsk = blnInPlot2 Then
            new_bmp2 = New Bitmap(mintPlotWidth, mintPlotHeight)
            myG2 = pboPlot2.CreateGraphics()
            myG2.Dispose()
            new_bmp2.Dispose()
            new_bmp2 = New Bitmap(mintPlotWidth, mintPlotHeight)
            pboPlot2.Image = new_bmp2
            myG2 = Graphics.FromImage(new_bmp2)
            myG2.Dispose()
            If mPbmp2 IsNot Nothing Then mPbmp2.Dispose()
            mPbmp2 = new_bmp2
        ElseIf blnAsk = blnInPlot3 Then
            new_bmp3 = New Bitmap(mintPlotWidth, mintPlotHeight)
            myG3 = pboPlot3.CreateGraphics()
            myG3.Dispose()
            new_bmp3.Dispose()
            new_bmp3 = New Bitmap(mintPlotWidth, mintPlotHeight)
            pboPlot3.Image = new_bmp3
            myG3 = Graphics.FromImage(new_bmp3)
            myG3.Dispose()
            If mPbmp3 IsNot Nothing Then mPbmp3.Dispose()
            mPbmp3 = new_bmp3
        ElseIf blnAsk = blnInPlot4 Then
            new_bmp4 = New Bitmap(mintPlotWidth, mintPlotHeight)
            myG4 = pboPlot4.CreateGraphics()
            myG4.Dispose()
            new_bmp4.Dispose()
            new_bmp4 = New Bitmap(mintPlotWidth, mintPlotHeight)
            pboPlot4.Image = new_bmp4
            myG4 = Graphics.FromImage(new_bmp4)
            myG4.Dispose()
            If mPbmp4 IsNot Nothing Then mPbmp4.Dispose()
            mPbmp4 = new_bmp4
        Else
            MsgBox("Problem in Clear Graphics")
        End If

    End Sub

    ''' <summary>
    ''' With blnPlot False the panel is only cleared and given fresh axes and labels. Otherwise,
    ''' when any panel uses t on an axis and mblnUpdateTWindow is set, the panel is cleared once and
    ''' the flag is reset. Later refreshes then draw over the existing picture, and a solution is
    ''' plotted either way.
    ''' </summary>
    Private Sub RefreshScreen(ByVal blnPlot As Boolean, ByVal blnInPlot1 As Boolean, ByVal blnInPlot2 As Boolean, ByVal blnInPlot3 As Boolean, ByVal blnInPlot4 As Boolean)

        If Not blnPlot Then
            ClearGraphics(blnInPlot1, blnInPlot2, blnInPlot3, blnInPlot4)
            Plot(PlotType.Clear, blnInPlot1, blnInPlot2, blnInPlot3, blnInPlot4)
            Exit Sub
        End If

        If ((Me.cboIndependentVariable1.SelectedItem Is "t") Or (Me.cboDependentVariable1.SelectedItem Is "t") _
            Or (Me.cboIndependentVariable2.SelectedItem Is "t") Or (Me.cboDependentVariable2.SelectedItem Is "t") Or (Me.cboIndependentVariable3.SelectedItem Is "t") Or (Me.cboDependentVariable3.SelectedItem Is "t") Or (Me.cboIndependentVariable4.SelectedItem Is "t") Or (Me.cboDependentVariable4.SelectedItem Is "t")) _
             AndAlso mblnUpdateTWindow Then
            mblnUpdateTWindow = False
            ClearGraphics(blnInPlot1, blnInPlot2, blnInPlot3, blnInPlot4)
            Plot(PlotType.Clear, blnInPlot1, blnInPlot2, blnInPlot3, blnInPlot4)
        End If
        Plot(PlotType.Solution, blnInPlot1, blnInPlot2, blnInPlot3, blnInPlot4)

    End Sub

    ''' <summary>
    ''' Both time boxes must hold valid numbers, or nothing happens. The panel is cleared only when
    ''' a t axis is in use and T1 and T0 match the TMax and TMin boxes as text. For example, T1 "5"
    ''' against TMax "5" clears, but "5" against "5.0" does not, because the strings differ.
    ''' </summary>
    Private Sub RefreshContinueScreen(ByVal blnInPlot1 As Boolean, ByVal blnInPlot2 As Boolean, ByVal blnInPlot3 As Boolean, ByVal blnInPlot4 As Boolean)

        Dim t0 As String
        Dim strError As String
        Dim test_string As String
        If Not frmSystems.ValidNumber(Me.txtT0.Text, strError) Then
            Exit Sub
        End If
        If Not frmSystems.ValidNumber(txtT1.Text, strError) Then
            Exit Sub
        End If
        test_string = txtT1.Text
        t0 = txtT0.Text
        If ((Me.cboIndependentVariable1.SelectedItem Is "t") Or (Me.cboDependentVariable1.SelectedItem Is "t") _
           Or (Me.cboIndependentVariable2.SelectedItem Is "t") Or (Me.cboDependentVariable2.SelectedItem Is "t") _
           Or (Me.cboIndependentVariable3.SelectedItem Is "t") Or (Me.cboDependentVariable3.SelectedItem Is "t") _
           Or (Me.cboIndependentVariable4.SelectedItem Is "t") Or (Me.cboDependentVariable4.SelectedItem Is "t")) _
           AndAlso (test_string = Me.txtTMax.Text And t0 = Me.txtTMin.Text) Then
            ClearGraphics(blnInPlot1, blnInPlot2, blnInPlot3, blnInPlot4)
            Plot(PlotType.Clear, blnInPlot1, blnInPlot2, blnInPlot3, blnInPlot4)
        End If

        Plot(PlotType.Solution, blnInPlot1, blnInPlot2, blnInPlot3, blnInPlot4)

    End Sub

    ''' <summary>
    ''' Outlines a circle with a 4-pixel violet pen around a 4 by 4 box that starts three pixels up
    ''' and left of the point. For grid_x = 100 the box spans 97 to 101, so the ring is centred one
    ''' pixel left of the point.
    ''' </summary>
    Private Sub PlotDot(ByVal G As Graphics, ByVal grid_x As Single, ByVal grid_y As Single, ByVal myPen As Pen)
        Dim mysize As Integer
        mysize = 2
        Dim myPenDot As Pen
        myPenDot = New Pen(Color.Violet, 2 * mysize)
        G.DrawEllipse(myPenDot, grid_x - mysize - 1, grid_y - mysize - 1, 2 * mysize, 2 * mysize)
    End Sub

    ''' <summary>
    ''' Fills a disc of the given diameter centred on the point; size 8 at grid_x = 100 covers 96 to
    ''' 104. Only Violet and Brown draw; any other MyColor value draws nothing.
    ''' </summary>
    Private Sub PlotDot(ByVal G As Graphics, ByVal grid_x As Single, ByVal grid_y As Single, ByVal myBrush As MyColor, ByVal size As Single)

        Select Case myBrush
            Case MyColor.Violet
                G.FillEllipse(Brushes.Violet, grid_x - size / 2, grid_y - size / 2, size, size)
            Case MyColor.Brown
                G.FillEllipse(Brushes.Brown, grid_x - size / 2, grid_y - size / 2, size, size)
        End Select


    End Sub

    ''' <summary>
    ''' Gives the same horizontal pixel as the panel matrices in Plot, so dots line up with
    ''' transformed paths. With plot width 402 and x from -2 to 2, x = 1 maps to 400 * 3 / 4 = 300.
    ''' Equal limits give an infinite or NaN result rather than an exception, since the arithmetic
    ''' is floating point.
    ''' </summary>
    Private Function ConvertXToScreenCooordinates(ByVal x As Double, ByVal Xmin As Double, ByVal Xmax As Double, ByVal Ymin As Double, ByVal Ymax As Double) As Single
        Return (CSng(mintPlotWidth - 2) * (x - Xmin) / (Xmax - Xmin))

    End Function

    ''' <summary>
    ''' Computes both pixel coordinates at once with the same formulas as the single-axis
    ''' converters. Dividing by Ymin - Ymax puts y = Ymax at row 0 and y = Ymin at row height - 2.
    ''' </summary>
    Private Sub ConvertWorldToPixels(ByVal x As Double, ByVal y As Double, ByRef u As Single, ByRef v As Single, ByVal Xmin As Double, ByVal Xmax As Double, ByVal Ymin As Double, ByVal Ymax As Double)
        u = (x - Xmin) * (mintPlotWidth - 2) / (Xmax - Xmin)
        v = (y - Ymax) * (mintPlotHeight - 2) / (Ymin - Ymax)
    End Sub


    ''' <summary>
    ''' Vertical pixel with Ymax at row 0. With plot height 302 and y from -3 to 3, y = 0 gives 300
    ''' * (-3) / (-6) = 150, the middle row.
    ''' </summary>
    Private Function ConvertYToScreenCooordinates(ByVal y As Double, ByVal Xmin As Double, ByVal Xmax As Double, ByVal Ymin As Double, ByVal Ymax As Double) As Single
        Return (CSng(mintPlotHeight - 2) * (y - Ymax) / (Ymin - Ymax))

    End Function

    Private Sub grpPlot_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Takes the limits and the initial-value text box indexes of the first flagged panel. Returns
    ''' False when either value is not a number, or when the point lies outside the window, which
    ''' also shows a message. When DoPlot is Yes and the point is inside, its pixel position goes
    ''' into mgrid_x and mgrid_y and a dot is plotted.
    ''' </summary>
    Private Function InitialPointVisible(ByVal DoPlot As PlotTheDot, ByVal blnInPlot1 As Boolean, ByVal blnInPlot2 As Boolean, ByVal blnInPlot3 As Boolean, ByVal blnInPlot4 As Boolean) As Boolean
        Me.UpdateXYMaxAndMin()
        Me.UpdateParameters()

        Dim myX As Double
        Dim myY As Double
        Dim myXIndex, myYIndex As Integer
        Dim myXString, myYString As String
        Dim myXmin As Double
        Dim myXmax As Double
        Dim myYmin As Double
        Dim myYmax As Double
        Dim blnAsk As Boolean = True
        If blnAsk = blnInPlot1 Then
            myXmin = global_XMin1
            myXmax = global_XMax1
            myYmin = global_YMin1
            myYmax = global_YMax1
            myXIndex = mintXIndex1
            myYIndex = mintYIndex1
        ElseIf blnAsk = blnInPlot2 Then
            myXmin = global_XMin2
            myXmax = global_XMax2
            myYmin = global_YMin2
            myYmax = global_YMax2
            myXIndex = mintXIndex2
            myYIndex = mintYIndex2
        ElseIf blnAsk = blnInPlot3 Then
            myXmin = global_XMin3
            myXmax = global_XMax3
            myYmin = global_YMin3
            myYmax = global_YMax3
            myXIndex = mintXIndex3
            myYIndex = mintYIndex3
        ElseIf blnAsk = blnInPlot4 Then
            myXmin = global_XMin4
            myXmax = global_XMax4
            myYmin = global_YMin4
            myYmax = global_YMax4
            myXIndex = mintXIndex4
            myYIndex = mintYIndex4
        End If

        ' Check that the values of x0, t0, f0, and g0 are valid numbers

        If Not frmSystems.ValidNumber(mtxtInitial(myXIndex).Text, myXString) Then
            Return (False)
        End If
        ' ValidNumber's second argument is read back as the number, converted here from text to
        ' Double.
        myX = myXString
        If Not frmSystems.ValidNumber(mtxtInitial(myYIndex).Text, myXString) Then
            Return (False)
        End If
        myY = myXString
        'Display an error message if x0, t0, f0, or g0  lies
        'outside the current plotting window.
        If myX < myXmin Or myX > myXmax Or myY < myYmin Or myY > myYmax Then
            ' The message shows the typed values with one more decimal place than the selected
            ' index of cboDecimals, so index 2 gives three places.
            myXString = FormatNumber(mtxtInitial(myXIndex).Text, cboDecimals.SelectedIndex + 1)
            myYString = FormatNumber(mtxtInitial(myYIndex).Text, cboDecimals.SelectedIndex + 1)
            ShowMessageNotInPlottingWindow(myXString, myYString)
            Return (False)
        Else
            If DoPlot = PlotTheDot.Yes Then
                ' An axis index of 6 takes its coordinate from mSystem.t_start rather than from
                ' the text box.
                If myXIndex = 6 Then
                    If Not frmSystems.ValidNumber(mSystem.t_start, myXString) Then
                        Return (False)
                    End If
                    myX = myXString
                End If
                If myYIndex = 6 Then
                    If Not frmSystems.ValidNumber(mSystem.t_start, myXString) Then
                        Return (False)
                    End If
                    myY = myXString
                End If
                ' Panel 2 with cboUp unchecked is reflected as ymin + ymax - y, matching the axis
                ' placement in Plot. With y from 0 to 10, y = 2 is placed where 8 would normally
                ' go, near the top.
                If blnInPlot2 And Not cboUp.Checked Then
                    mgrid_y = ConvertYToScreenCooordinates(myYmin + myYmax - myY, myXmin, myXmax, myYmin, myYmax)
                Else
                    mgrid_y = ConvertYToScreenCooordinates(myY, myXmin, myXmax, myYmin, myYmax)
                End If
                mgrid_x = ConvertXToScreenCooordinates(myX, myXmin, myXmax, myYmin, myYmax)
                Plot(PlotType.Dot, blnInPlot1, blnInPlot2, blnInPlot3, blnInPlot4)
            End If
            Return (True)
        End If
    End Function

    ''' <summary>
    ''' Same checks and dot placement as InitialPointVisible, except that an axis index of 6 takes
    ''' its coordinate from the txtT0 box instead of mSystem.t_start.
    ''' </summary>
    Private Function InitialPointVisibleNew(ByVal DoPlot As PlotTheDot, ByVal blnInPlot1 As Boolean, ByVal blnInPlot2 As Boolean, ByVal blnInPlot3 As Boolean, ByVal blnInPlot4 As Boolean) As Boolean
        Me.UpdateXYMaxAndMin()
        Me.UpdateParameters()

        Dim myX As Double
        Dim myY As Double
        Dim myXIndex, myYIndex As Integer
        Dim myXString, myYString As String
        Dim myXmin As Double
        Dim myXmax As Double
        Dim myYmin As Double
        Dim myYmax As Double
        Dim blnAsk As Boolean = True
        If blnAsk = blnInPlot1 Then
            myXmin = global_XMin1
            myXmax = global_XMax1
            myYmin = global_YMin1
            myYmax = global_YMax1
            myXIndex = mintXIndex1
            myYIndex = mintYIndex1
        ElseIf blnAsk = blnInPlot2 Then
            myXmin = global_XMin2
            myXmax = global_XMax2
            myYmin = global_YMin2
            myYmax = global_YMax2
            myXIndex = mintXIndex2
            myYIndex = mintYIndex2
        ElseIf blnAsk = blnInPlot3 Then
            myXmin = global_XMin3
            myXmax = global_XMax3
            myYmin = global_YMin3
            myYmax = global_YMax3
            myXIndex = mintXIndex3
            myYIndex = mintYIndex3
        ElseIf blnAsk = blnInPlot4 Then
            myXmin = global_XMin4
            myXmax = global_XMax4
            myYmin = global_YMin4
            myYmax = global_YMax4
            myXIndex = mintXIndex4
            myYIndex = mintYIndex4
        End If

        ' Check that the values of x0, t0, f0, and g0 are valid numbers

        If Not frmSystems.ValidNumber(mtxtInitial(myXIndex).Text, myXString) Then
            Return (False)
        End If
        myX = myXString
        If Not frmSystems.ValidNumber(mtxtInitial(myYIndex).Text, myXString) Then
            Return (False)
        End If
        myY = myXString
        'Display an error message if x0, t0, f0, or g0  lies
        'outside the current plotting window.
        If myX < myXmin Or myX > myXmax Or myY < myYmin Or myY > myYmax Then
            myXString = FormatNumber(mtxtInitial(myXIndex).Text, cboDecimals.SelectedIndex + 1)
            myYString = FormatNumber(mtxtInitial(myYIndex).Text, cboDecimals.SelectedIndex + 1)
            ShowMessageNotInPlottingWindow(myXString, myYString)
            Return (False)
        Else
            If DoPlot = PlotTheDot.Yes Then
                If myXIndex = 6 Then
                    If Not frmSystems.ValidNumber(txtT0.Text, myXString) Then
                        Return (False)
                    End If
                    myX = myXString
                End If
                If myYIndex = 6 Then
                    If Not frmSystems.ValidNumber(txtT0.Text, myXString) Then
                        Return (False)
                    End If
                    myY = myXString
                End If
                If blnInPlot2 And Not cboUp.Checked Then
                    mgrid_y = ConvertYToScreenCooordinates(myYmin + myYmax - myY, myXmin, myXmax, myYmin, myYmax)
                Else
                    mgrid_y = ConvertYToScreenCooordinates(myY, myXmin, myXmax, myYmin, myYmax)

                End If
                mgrid_x = ConvertXToScreenCooordinates(myX, myXmin, myXmax, myYmin, myYmax)
                Plot(PlotType.Dot, blnInPlot1, blnInPlot2, blnInPlot3, blnInPlot4)
            End If
            Return (True)
        End If
    End Function

    ''' <summary>
    ''' Like the initial-point checks, but tests only the horizontal value against the first flagged
    ''' panel's X limits. The vertical value must parse as a number yet is not range-checked, and
    ''' nothing is drawn.
    ''' </summary>
    Private Function HorizontalPointInWindow(ByVal blnInPlot1 As Boolean, ByVal blnInPlot2 As Boolean, ByVal blnInPlot3 As Boolean, ByVal blnInPlot4 As Boolean) As Boolean
        Me.UpdateXYMaxAndMin()
        Me.UpdateParameters()

        Dim myX As Double
        Dim myY As Double
        Dim myXIndex, myYIndex As Integer
        Dim myXString, myYString As String
        Dim myXmin As Double
        Dim myXmax As Double
        Dim blnAsk As Boolean = True
        If blnAsk = blnInPlot1 Then
            myXIndex = mintXIndex1
            myYIndex = mintYIndex1
            myXmin = global_XMin1
            myXmax = global_XMax1
        ElseIf blnAsk = blnInPlot2 Then
            myXIndex = mintXIndex2
            myYIndex = mintYIndex2
            myXmin = global_XMin2
            myXmax = global_XMax2
        ElseIf blnAsk = blnInPlot3 Then
            myXIndex = mintXIndex3
            myYIndex = mintYIndex3
            myXmin = global_XMin3
            myXmax = global_XMax3
        ElseIf blnAsk = blnInPlot4 Then
            myXIndex = mintXIndex4
            myYIndex = mintYIndex4
            myXmin = global_XMin4
            myXmax = global_XMax4
        Else
            MsgBox("Problem in VerticalPointInWindow")
        End If

        ' Check that the values of x0, t0, f0, and g0 are valid numbers

        If Not frmSystems.ValidNumber(mtxtInitial(myXIndex).Text, myXString) Then
            Return (False)
        End If
        myX = myXString
        If Not frmSystems.ValidNumber(mtxtInitial(myYIndex).Text, myXString) Then
            Return (False)
        End If
        myY = myXString

        'Display an error message if x0, t0, f0, or g0  lies
        'outside the current plotting window.
        If myX < myXmin Or myX > myXmax Then
            myXString = FormatNumber(mtxtInitial(myXIndex).Text, cboDecimals.SelectedIndex + 1)
            myYString = FormatNumber(mtxtInitial(myYIndex).Text, cboDecimals.SelectedIndex + 1)
            ShowMessageNotInPlottingWindow(myXString, myYString)
            Return (False)
        Else

            Return (True)

        End If

    End Function


End Class

' Draws the phase-plane pictures for the ODE system and handles the form's plotting, saving and
' context-menu commands. PlotDirectionField walks a grid over the window, writes each grid point
' into the shared mSystem start values, evaluates the selected equations there and draws a short
' segment along the resulting slope, then puts the saved start values back. The solution commands
' load an initial point into the textboxes, from the mouse position or from a sweep across the
' vertical range, and call Plot, restoring the textboxes and start times afterward. The
' context-menu items are enabled according to whether the selected system contains t on any
' right-hand side.
Imports System.Math
Imports System.Drawing.Printing
Imports GraphingLibrary

Partial Public Class frmPlot1
    Inherits System.Windows.Forms.Form

    ' Index of the last equation; NUMBER_OF_ODES + 1 is t.
    Private Const NUMBER_OF_ODES As Integer = frmSystems.NO_VARIABLES - 1

#Region " Declarations "

    '____________________________________________________________
    ' The following sub gets called when the user
    ' presses the "Direction Field" button.  First, it saves the
    ' values of the initial point, then it draws the direction field.
    ' Considering Slope Of The Solution To The Auxilliary Equation:

    Private Sub PlotDirectionField(ByVal PG As Graphics, ByVal myPen As Pen, ByRef Slope As System.Drawing.Drawing2D.GraphicsPath, ByVal World As System.Drawing.Drawing2D.Matrix)
        Dim world_x, world_y As Double               'World Coordinates
        Dim new_x, new_y As Single
        Dim new_x1, new_y1 As Single
        Dim intRow, intColumn As Integer
        Dim KeepStandardGrid As Boolean              'Keep grid size
        Dim OldIndependentValue As Boolean           'New value for independent variable?
        Dim sngMagnitude As Double
        Dim increment As Double
        Dim OldValues() As String
        Dim RangeX As Double
        Dim RangeY As Double
        Dim Steps As Double
        Dim strT1, strT0 As String
        Dim pixelMouse_x, pixelMouse_Y As String

        Dim pixelNew_x As Single                     'Pixel coordinates
        Dim pixelNew_y As Single

        Dim Columns As Integer
        Dim Rows As Integer
        Dim factor As Double
        Dim mgrid_x, mgrid_y As Integer

        Dim dblSlope(NUMBER_OF_ODES + 1) As Double
        Dim dblOrigin(NUMBER_OF_ODES + 1) As Double
        Dim dblM(NUMBER_OF_ODES + 1) As Double
        Dim dblFactors(NUMBER_OF_ODES + 1) As Double
        Dim dblFactorX, dblFactorY As Double
        Dim dblIndex As Double
        Dim dblIncrement As Double
        Dim intStartingValue As Integer
        Dim strVariableName As String

        Dim Num As Double ' For Range Checking
        Dim ErrorMessage As String

        Dim intIndex As Integer
        Dim iX, iY, iXorig, iYorig As Single  'Pixel coordinates for Vectors
        Dim WorldFactor As Single  'Factor for converting world distance to pixel distance
        Dim ReductionRatio As Single            'Reduction ratio of length of the lines overall

        Const INT_INCREMENT As Integer = 1
        Const VectorReductionRatio As Single = 1.5   'Reduction if on same grid

        mgrid_x = 15
        mgrid_y = 15

        factor = 0.0000000001
        ' OldValues keeps the text of every active initial value so the grid sweep, which
        ' overwrites mSystem.init_variables, can put it back at RestoreValues.
        ReDim OldValues(NUMBER_OF_ODES + 1)

        Steps = 1

        '  Set the Maximum Number Of Grid Points:

        mgrid_x = CInt(cboDirectionFieldX.SelectedItem) - 1
        ' A combo choice of N grid points gives N - 1 intervals, so the loops below run mgrid_x +
        ' 1 columns and mgrid_y + 1 rows and reach both window edges.
        mgrid_y = CInt(cboDirectionFieldY.SelectedItem) - 1

        ' Only active variables are saved; the restore loop uses the same test, so inactive slots
        ' are never written back.
        For intStartingValue = 0 To NUMBER_OF_ODES
            If mSystem.variables(intStartingValue) Then
                OldValues(intStartingValue) = mSystem.init_variables(intStartingValue)
            End If
        Next
        strT0 = mSystem.t_start
        pixelMouse_x = mstrXMouseCoordinate
        pixelMouse_Y = mstrYMouseCoordinate

        ' Calculate Maximum Size of the nodes in both x and y
        RangeX = (global_XMax - global_XMin) / (2 * mgrid_x)
        ' RangeX and RangeY are half the spacing between grid points. Example: x from 0 to 10 with
        ' 11 points gives mgrid_x = 10, RangeX = 0.5, and columns at 0, 1, ..., 10.
        RangeY = (global_YMax - global_YMin) / (2 * mgrid_y)

        ' The smaller half-spacing bounds every segment's half-length, so neighbouring segments on
        ' either axis cannot run into each other.
        If RangeY > RangeX Then
            increment = RangeX
        Else
            increment = RangeY
        End If

        ' When the window is as wide as it is tall (to within factor), segments are shortened a
        ' further 10 percent.
        If Abs(global_XMax - global_XMin - global_YMax + global_YMin) < factor Then
            increment = 0.9 * increment
        End If

        Dim strIndependentVariable As String
        Dim strDependentVariable As String
        strIndependentVariable = cboIndependentVariable.SelectedItem.ToString
        strDependentVariable = cboDependentVariable.SelectedItem.ToString

        For intColumn = 1 To mgrid_x + 1

            ' (2 * intColumn - 2) * RangeX steps a full grid spacing per column, so column 1 sits
            ' on global_XMin and the last column on global_XMax.
            dblIndex = global_XMin + (2 * intColumn - 2) * RangeX

            ' The horizontal coordinate is written into whichever start value the
            ' independent-variable combo names; t is stored without the F15 format used for the
            ' others.
            Select Case strIndependentVariable

                Case "t"
                    mSystem.t_start = dblIndex.ToString
                Case "u"
                    mSystem.init_variables(0) = dblIndex.ToString("F15")
                Case "v"
                    mSystem.init_variables(1) = dblIndex.ToString("F15")
                Case "w"
                    mSystem.init_variables(2) = dblIndex.ToString("F15")
                Case "x"
                    mSystem.init_variables(3) = dblIndex.ToString("F15")
                Case "y"
                    mSystem.init_variables(4) = dblIndex.ToString("F15")
                Case "z"
                    mSystem.init_variables(5) = dblIndex.ToString("F15")
            End Select

            For intRow = 1 To mgrid_y + 1

                dblIncrement = global_YMin + (2 * intRow - 2) * RangeY

                ' The vertical coordinate replaces the start value named by the dependent-variable
                ' combo, so each grid point becomes a complete initial state together with the
                ' unchanged values of the other variables.
                Select Case strDependentVariable
                    Case "t"
                        mSystem.t_start = dblIncrement.ToString
                    Case "u"
                        mSystem.init_variables(0) = dblIncrement.ToString("F15")
                    Case "v"
                        mSystem.init_variables(1) = dblIncrement.ToString("F15")
                    Case "w"
                        mSystem.init_variables(2) = dblIncrement.ToString("F15")
                    Case "x"
                        mSystem.init_variables(3) = dblIncrement.ToString("F15")
                    Case "y"
                        mSystem.init_variables(4) = dblIncrement.ToString("F15")
                    Case "z"
                        mSystem.init_variables(5) = dblIncrement.ToString("F15")
                End Select

                ' On success ValidNumber leaves the number's text in its second argument, which
                ' CDbl turns into the t value; any invalid text jumps to RestoreValues, so no more
                ' segments are drawn but the saved start values still come back.
                If Not frmSystems.ValidNumber(mSystem.t_start, ErrorMessage) Then GoTo RestoreValues
                Num = CDbl(ErrorMessage)

                ' Set the appropriate parameter values:
                SetSomeParameterValues()

                ' Every selected equation receives the same t and the same current value of every
                ' active variable before any of them is evaluated.
                For intIndex = 0 To NUMBER_OF_ODES                          'NUMBER_OF_ODES is zero based

                    If mSystem.selected(intIndex) Then                            ' Only calculate for checked Expressions
                        mEquation(intIndex).SetVariable("t", Num)                   ' Note that t is the only time value here

                        For intStartingValue = 0 To NUMBER_OF_ODES                         ' Set the initial conditions

                            If mSystem.variables(intStartingValue) Then
                                If Not frmSystems.ValidNumber(mSystem.init_variables(intStartingValue), ErrorMessage) Then GoTo RestoreValues
                                dblOrigin(intStartingValue) = CDbl(ErrorMessage)
                                strVariableName = frmNumerics.ConvertIndexToVariableName(intStartingValue)
                                mEquation(intIndex).SetVariable(strVariableName, dblOrigin(intStartingValue))
                            End If
                        Next
                    End If
                Next

                ' dblM(i) is the right-hand side of equation i at this grid point, that is the
                ' rate of change of variable i.
                For intIndex = 0 To NUMBER_OF_ODES                                  ' Get the factors of the equations

                    If mSystem.selected(intIndex) Then
                        dblM(intIndex) = mEquation(intIndex).EvaluateEquation()
                    End If
                Next

                ' When the horizontal axis is t its rate is 1, so the segment shows dy/dt against
                ' t.
                If mintXIndex = NUMBER_OF_ODES + 1 Then                         'd/dt of t is assumed to be one
                    dblFactorX = 1.0#
                Else
                    dblFactorX = dblM(mintXIndex)
                End If
                If mintYIndex = NUMBER_OF_ODES + 1 Then                         'd/dt of t is assumed to be one
                    dblFactorY = 1.0#
                Else
                    dblFactorY = dblM(mintYIndex)
                End If

                ' Draw The Slope Of The Solution To The Auxilliary Equation:

                sngMagnitude = Sqrt(dblFactorX * dblFactorX + dblFactorY * dblFactorY + 1)

                If Abs(sngMagnitude) > factor Then
                    Steps = increment / sngMagnitude
                    'Handles both forward and backward:

                    ConvertWorldToPixels(dblIndex - dblFactorX * Steps, dblIncrement - dblFactorY * Steps, new_x1, new_y1)
                    ConvertWorldToPixels(dblIndex + dblFactorX * Steps, dblIncrement + dblFactorY * Steps, new_x, new_y)

                    If cboSameLength.Checked = False Then

                        PG.DrawLine(myPen, new_x1, new_y1, new_x, new_y)
                        ' With vectors turned on, a dot marks the forward end to show direction.
                        If cboVector.Checked Then PlotDot(PG, new_x, new_y, MyColor.Brown, 4)

                    Else
                        'Plot all on the same grid
                        Dim DistanceOrigin As Single
                        'Find the origins
                        ConvertWorldToPixels(dblIndex, dblIncrement, iXorig, iYorig)
                        'Find the distance between x and y grids

                        WorldFactor = CSng(0.5 * pboPlot.Width / Min(mgrid_x, mgrid_y) - 2)  'Factor for converting world distance to pixel distance

                        Dim length1, length2 As Single
                        ' length1 and length2 are the reciprocals of each half's pixel length,
                        ' turning (end - origin) into a unit vector.
                        length1 = CSng(1 / Math.Sqrt(((new_x1 - iXorig) ^ 2) + ((new_y1 - iYorig) ^ 2)))
                        length2 = CSng(1 / Math.Sqrt(((new_x - iXorig) ^ 2) + ((new_y - iYorig) ^ 2)))

                        ' A half of zero pixel length makes the reciprocal infinite; that grid
                        ' point is skipped and the loop moves to the next row.
                        If Single.IsInfinity(length1) Or Single.IsInfinity(length2) Then Continue For
                        PG.DrawLine(myPen, iXorig + WorldFactor * (new_x1 - iXorig) * length1, iYorig + WorldFactor * (new_y1 - iYorig) * length1, iXorig + WorldFactor * (new_x - iXorig) * length2, iYorig + WorldFactor * (new_y - iYorig) * length2)
                        If cboVector.Checked Then PlotDot(PG, iXorig + WorldFactor * (new_x - iXorig) * length2, iYorig + WorldFactor * (new_y - iYorig) * length2, MyColor.Brown, 4)
                    End If

                End If 'IF abs(sngMagnitude) > FACTOR

            Next intRow
        Next intColumn

' Reached after the full sweep or from an invalid number; both paths restore the active initial
' values and the start time.
RestoreValues:
        ' reset the init_variables for those used.
        For intStartingValue = 0 To NUMBER_OF_ODES

            If mSystem.variables(intStartingValue) Then
                mSystem.init_variables(intStartingValue) = OldValues(intStartingValue)  ' Tranfer back to old values
            End If
        Next intStartingValue

        mSystem.t_start = strT0

    End Sub

    Private Sub btnPlot_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPlot.Click, btnPlot1.Click
        PlotSolution()
    End Sub

    Private Sub PlotSolution()

        ' Nothing is plotted without a selected ODE; the user is sent to tab 2 to choose one.
        If Not AnyBoxesChecked() Then
            ShowMessage("No ODEs selected.")
            TabControl1.SelectedIndex = 2
            Exit Sub
        End If

        ' The solution is plotted only when InitialPointVisible accepts the initial point.
        If Not InitialPointVisible(PlotTheDot.No) Then Exit Sub

        Plot(PlotType.Solution)
        ' After a solution is drawn, the continue-from-T1 commands become available.
        btnT1toT0.Enabled = True
        btnT1toT0Again.Enabled = True
        mnuContinuePlot.Enabled = True

    End Sub
    ''' <summary>
    ''' Only points far beyond the window count as outside, so a curve may run somewhat off screen
    ''' first. Both limits of an axis are 5 times the larger absolute value of its bounds. Example:
    ''' global_XMin = 1 and global_XMax = 3 make x outside only above 15 or below -15.
    ''' </summary>
    Public Shared Function OutsideWindow(ByVal x1 As Double, ByVal y1 As Double) As Boolean
        ' Returns whether the x,y coordinates are outside the current window.

        ' If they are really far out, it's pointless to plot it!
        ' This may come in handy when a singularity occurs.

        Dim dblSigma As Double

        dblSigma = 5

        ' Else return whether it is off the screen

        If x1 > dblSigma * Max(Abs(global_XMax), Abs(global_XMin)) Or x1 < -dblSigma * Max(Abs(global_XMax), Abs(global_XMin)) Then
            Return True
        End If

        ' The y bounds are checked separately with the same factor of 5.
        If y1 > dblSigma * Max(Abs(global_YMax), Abs(global_YMin)) Or y1 < -dblSigma * Max(Abs(global_YMax), Abs(global_YMin)) Then
            Return True
        End If

        Return False

    End Function

    Private Sub btnPlotFT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPlotFT.Click

        Plot(PlotType.Expression)

    End Sub

    Private Sub btnSaveEnvironment_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveEnvironment.Click
        SaveEnvironment()
    End Sub
    Private Sub SaveEnvironment()
        Dim FileOps1 As FileOps
        Dim strEnvironment As String
        ' The environment text is the shared part built by Common.ConstructEnvStringToSave(1)
        ' followed by this form's extra settings.
        FileOps1 = New FileOps(Systems.frmSystems.mstrFileExtensionEnv1, Systems.frmSystems.mstrTITLE, Me.SaveFileDialog1)
        strEnvironment = Common.ConstructEnvStringToSave(1)
        strEnvironment &= AddExtraData()
        FileOps1.TextSave = strEnvironment
        If FileOps1.FileSaveText = True Then
        End If
    End Sub
    ''' <summary>
    ''' intFileType picks the image format: 0 BMP, 1 GIF, 2 JPEG, 3 PNG, 4 TIFF, 5 WMF; any other
    ''' value saves nothing.
    ''' </summary>
    Private Sub SaveScreenToFile(ByVal strExtension As String, ByVal strFiler As String, ByVal intFileType As Integer)
        Dim SaveFileDialog1 As New SaveFileDialog()
        Dim ExitValue As Integer
        SaveFileDialog1.DefaultExt = strExtension
        SaveFileDialog1.Filter = strFiler
        ExitValue = SaveFileDialog1.ShowDialog()
        Dim filepath As String
        If ExitValue = DialogResult.OK Then
            filepath = SaveFileDialog1.FileName
            ' Pending window messages are processed after the dialog closes, before the form is
            ' captured.
            Application.DoEvents()
            Cursor.Current = Cursors.WaitCursor
            ' The screenshot is taken of the whole form, and the chosen format decides how the
            ' file is encoded.
            bmp = CreateScreenshot(captureArea.Form)
            Select Case intFileType
                Case 0
                    bmp.Save(filepath, Imaging.ImageFormat.Bmp)
                Case 1
                    bmp.Save(filepath, Imaging.ImageFormat.Gif)
                Case 2
                    bmp.Save(filepath, Imaging.ImageFormat.Jpeg)
                Case 3
                    bmp.Save(filepath, Imaging.ImageFormat.Png)
                Case 4
                    bmp.Save(filepath, Imaging.ImageFormat.Tiff)
                Case 5
                    bmp.Save(filepath, Imaging.ImageFormat.Wmf)
            End Select
            Cursor.Current = Cursors.Arrow
        End If
    End Sub


    ''' <summary>
    ''' The function's own name is the accumulator; it starts as Nothing, which concatenates as an
    ''' empty string.
    ''' </summary>
    Private Function AddExtraData() As String
        ' Returns the extra data from form 1 to be saved.

        AddExtraData &= Me.txtUMin.Text & vbCr
        AddExtraData &= Me.txtUMax.Text & vbCr
        AddExtraData &= Me.txtVMin.Text & vbCr
        AddExtraData &= Me.txtVMax.Text & vbCr
        AddExtraData &= Me.txtWMin.Text & vbCr
        AddExtraData &= Me.txtWMax.Text & vbCr
        AddExtraData &= Me.txtXMin.Text & vbCr
        AddExtraData &= Me.txtXMax.Text & vbCr
        AddExtraData &= Me.txtYmin.Text & vbCr
        AddExtraData &= Me.txtYMax.Text & vbCr
        AddExtraData &= Me.txtZMin.Text & vbCr
        AddExtraData &= Me.txtZMax.Text & vbCr
        AddExtraData &= Me.txtTMin.Text & vbCr
        AddExtraData &= Me.txtTMax.Text & vbCr
        ' Window size is saved as whole pixels.
        AddExtraData &= Me.Width.ToString & vbCr
        AddExtraData &= Me.Height.ToString & vbCr
        AddExtraData &= Me.cboDependentVariable.SelectedIndex.ToString & vbCr
        AddExtraData &= Me.cboIndependentVariable.SelectedIndex.ToString & vbCr
        AddExtraData &= Me.TabControl1.SelectedIndex.ToString & vbCr
        ' The checkbox state is written by name through CheckState.ToString, not as a number.
        AddExtraData &= Me.chkCoordinates.CheckState.ToString & vbCr
        AddExtraData &= Me.cboDecimals.SelectedIndex.ToString & vbCr
        ' The integration method is stored as 0 Euler, 1 Heun, 2 RK4, 3 ARK4; when none is checked
        ' no line is written and every later value moves up one position.
        If rbtEuler.Checked Then AddExtraData &= "0" & vbCr Else If rbtHeun.Checked Then AddExtraData &= "1" & vbCr Else If rbtRK4.Checked Then AddExtraData &= "2" & vbCr Else If rbtARK4.Checked Then AddExtraData &= "3" & vbCr
        AddExtraData &= Me.cboDirectionFieldX.SelectedIndex.ToString & vbCr
        AddExtraData &= Me.cboDirectionFieldY.SelectedIndex.ToString & vbCr
        AddExtraData &= Me.cboSolutionsH.SelectedIndex.ToString & vbCr
        AddExtraData &= Me.cboSolutionsV.SelectedIndex.ToString & vbCr
        ' Checkbox values are written as True or False text.
        AddExtraData &= Me.cboSameLength.Checked.ToString & vbCr
        AddExtraData &= Me.cboVector.Checked.ToString & vbCr
        AddExtraData &= Me.cboShowInit.Checked.ToString & vbCr
        AddExtraData &= Me.cboPlotForwardAndBackward.Checked.ToString & vbCr
        Return AddExtraData

    End Function

    Private Sub btnAcceptSystem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAcceptSystem.Click
        UpdateCBOs()
    End Sub
    ''' <summary>
    ''' Handles both axis combos; the work runs only once mblnOKNow is set, so combo changes during
    ''' setup are ignored.
    ''' </summary>
    Private Sub cboDependentVariable_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboDependentVariable.SelectedIndexChanged, cboIndependentVariable.SelectedIndexChanged
        ' Platform to fix stuff when you do changes or the first time around
        If mblnOKNow = True Then
            ' Changing an axis clears the stacks, recomputes the window limits and redraws.
            EmptyStacks()
            UpdateXYMaxAndMin()
            RefreshScreen(False)
            Exit Sub
        End If
    End Sub

    Private Sub ShowContextMenu()
        ' Hide the unneeded parts if it's not an autonomous system
        If IsAutonomous() Then
            ShowContextMenuItems(True)
        Else
            ShowContextMenuItems(False)
        End If
    End Sub
    Private Sub ShowContextMenuItems(ByVal How As Boolean)
        Dim mnu As MenuItem
        ' Use for the common prefix "Family of Solutions, same "
        Dim CommonTextThing As String = "Family of Solutions, same "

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

        ' When direction tools are disabled, the tab at index 4 is removed; each such call removes
        ' one tab while more than four remain.
        If Not How AndAlso TabControl1.TabCount > 4 Then
            Dim tbp As TabPage
            tbp = TabControl1.TabPages.Item(4)
            TabControl1.Controls.Remove(tbp)
        End If

        ' Only a system of several ODEs with no t in them gets mIsAutonomous = True, so slope and
        ' field tools are turned off when t is on an axis. A single ODE keeps them enabled,
        ' because IsAutonomous returns True for it but leaves mIsAutonomous False.
        If How And mIsAutonomous Then
            If cboDependentVariable.SelectedItem.ToString = "t" Or cboIndependentVariable.SelectedItem.ToString = "t" Then
                mnuSlope.Enabled = False
                mnuDirectionField.Enabled = False
                mnuVectorField.Enabled = False
                btnDirectionField.Enabled = False
                btnVectorField.Enabled = False
            End If
        End If

    End Sub
    Private Function IsAutonomous() As Boolean
        ' A single selected ODE is always treated as plottable in the plane, whether or not t
        ' appears in it.
        If ExactlyOneODE() Then mIsAutonomous = False : Return True
        ' If t does not show up on the rhs of any of them, it's an autonomous system:
        For i As Integer = 0 To NUMBER_OF_ODES
            ' One selected equation that uses t is enough to make the system non-autonomous.
            If mSystem.selected(i) AndAlso TExists(i) Then mIsAutonomous = False : Return False
        Next
        mIsAutonomous = True
        Return True
    End Function

    Private Function TExists(ByVal WhichOne As Integer) As Boolean
        ' Checks to see if t appears in the Equation
        Dim strEqn As String
        strEqn = mEquation(WhichOne).GetUsedVariables()

        ' Any occurrence of the letter t in the used-variable text counts.
        If strEqn.IndexOf("t", 0) <> -1 Then Return True

        Return False
    End Function

    Private Function ExactlyOneODE() As Boolean
        ' Determines whether the user has selected exactly one ODE
        Dim intCounter As Integer = 0
        For i As Integer = 0 To NUMBER_OF_ODES
            ' Counts the selected equations; only a count of exactly 1 returns True.
            If mSystem.selected(i) Then intCounter += 1
        Next
        If intCounter = 1 Then Return True
        Return False
    End Function

    Private Sub mnuNewInitialPoint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuNewInitialPoint.Click
        FindNewPoint()
    End Sub
    Private Sub FindNewPoint()
        Dim pixelx As String
        Dim pixely As String
        Dim strChoice As String ' determines the variable being placed
        Dim dependentStr As String

        ' The mouse coordinate strings become the new initial values of the two plotted variables.
        pixelx = mstrXMouseCoordinate
        pixely = mstrYMouseCoordinate

        ' Place the values in the necessary textboxes
        strChoice = cboIndependentVariable.SelectedItem.ToString
        ' The horizontal mouse value goes to the textbox of the variable on the horizontal axis, t
        ' included.
        Select Case strChoice
            Case "t"
                txtT0.Text = pixelx
            Case "u"
                txtU.Text = pixelx
            Case "v"
                txtV.Text = pixelx
            Case "w"
                txtW.Text = pixelx
            Case "x"
                txtX.Text = pixelx
            Case "y"
                txtY.Text = pixelx
            Case "z"
                txtZ.Text = pixelx
        End Select
        dependentStr = cboDependentVariable.SelectedItem.ToString
        ' The vertical mouse value goes to the textbox of the variable on the vertical axis.
        Select Case dependentStr
            Case "t"
                txtT0.Text = pixely
            Case "u"
                txtU.Text = pixely
            Case "v"
                txtV.Text = pixely
            Case "w"
                txtW.Text = pixely
            Case "x"
                txtX.Text = pixely
            Case "y"
                txtY.Text = pixely
            Case "z"
                txtZ.Text = pixely
        End Select
        ' PlotDot marks the new initial point on the plot.
        PlotDot()

    End Sub

    Private Sub GetCoordintatedFromTooltip(ByVal strToolTip As String, ByRef strNewX As String, ByRef strNewY As String)
        ' Example: "(1.5,2.0)" splits into "", "1.5", "2.0", "", giving X = 1.5 and Y = 2.0. With
        ' fewer pieces the outputs keep their previous values.
        Dim separators As Char() = {"("c, ")"c, ","c}
        Dim values As String() = strToolTip.Split(separators)
        Dim count As Integer = 0
        For Each s As String In values
            If count = 1 Then
                strNewX = s
            End If
            If count = 2 Then
                strNewY = s
                Exit Sub
            End If
            count += 1
        Next
    End Sub
    Private Sub mnuDirectionField_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDirectionField.Click
        ' Turning off vectors makes the field draw plain segments with no end dots.
        cboVector.Checked = False
        Plot(PlotType.DirectionField)

    End Sub
    Private Sub mnuSelectAndPlot_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSelectAndPlot.Click
        SelectAndPlot()
    End Sub
    Private Sub SelectAndPlot()
        Dim strOldT0, strOldT1 As String
        ' The start and end times are kept so that plotting from the clicked point leaves txtT0
        ' and txtT1 as they were, unless t is an axis.
        SaveOriginalTimes(strOldT0, strOldT1)
        FindNewPoint()
        Plot(PlotType.Solution)
        btnT1toT0.Enabled = True
        mnuContinuePlot.Enabled = True
        RestoreOriginalTimes(strOldT0, strOldT1)
    End Sub
    Private Sub SelectAndPlotBothWays()
        Dim strT1OriginalValue As String
        Dim strMin, strMax As String
        Dim blnNewGraphNeeded As Boolean
        SaveOriginalTimes(strMin, strMax)
        ' The flag stays set for both plots and is cleared before returning.
        mblnPlotMultipleSolutions = True
        FindNewPoint()
        blnNewGraphNeeded = False
        ' When t is horizontal, the clicked position is compared with the centre of the window; if
        ' the test passes, T1 is set temporarily to the edge of the window.
        If cboIndependentVariable.SelectedItem Is "t" Then
            Select Case True
                Case lblTimeDirection.Text = mstrForward
                    If mgrid_x > ConvertXToScreenCooordinates((global_XMin + global_XMax) / 2) Then
                        strT1OriginalValue = txtT1.Text
                        txtT1.Text = global_XMin.ToString
                        blnNewGraphNeeded = True
                    End If
                Case lblTimeDirection.Text = mstrBackward
                    If mgrid_x < ConvertXToScreenCooordinates((global_XMin + global_XMax) / 2) Then
                        strT1OriginalValue = txtT1.Text
                        txtT1.Text = global_XMax.ToString
                        blnNewGraphNeeded = True
                    End If
            End Select
        End If
        ' The solution is plotted, Backwards is called, and it is plotted again. Unless T1 was
        ' replaced, Backwards is called a second time.
        Plot(PlotType.Solution)
        Application.DoEvents()
        Backwards()
        Plot(PlotType.Solution)
        Application.DoEvents()
        If Not blnNewGraphNeeded Then Backwards()

        mblnPlotMultipleSolutions = False
        RestoreOriginalTimes(strMin, strMax)
        ' The temporary T1 is replaced only when it was set above.
        If blnNewGraphNeeded Then txtT1.Text = strT1OriginalValue
    End Sub
    ''' <summary>
    ''' When t is on either axis the times are left alone and the ByRef outputs are not set;
    ''' RestoreOriginalTimes uses the same test, so it never writes those unset values back.
    ''' </summary>
    Private Sub SaveOriginalTimes(ByRef strMin As String, ByRef strMax As String)
        ' One of the things is truly time therefore should not change
        If cboIndependentVariable.SelectedItem Is "t" Or cboDependentVariable.SelectedItem Is "t" Then
            Exit Sub
        End If
        strMin = txtT0.Text
        strMax = txtT1.Text
    End Sub
    Private Sub RestoreOriginalTimes(ByVal strMin As String, ByVal strMax As String)
        ' One of the things is truly time therefore should not change
        If cboIndependentVariable.SelectedItem Is "t" Or cboDependentVariable.SelectedItem Is "t" Then
            Exit Sub
        End If
        txtT0.Text = strMin
        txtT1.Text = strMax
    End Sub

    Private Sub mnuMultipleSolutions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMultipleSolutions.Click
        MultipleSolutions_Click()
    End Sub
    Private Sub MultipleSolutionsV()
        Dim strT, strSave, strReplacement As String
        Dim dblStart, dblStep, dblEnd As Double
        Dim i As Integer
        Dim intTotalSteps As Integer
        Dim strError As String
        ' Solutions start from evenly spaced values of the vertical variable, at the midpoint of
        ' each of N equal slices of the window.
        intTotalSteps = CInt(cboSolutionsV.SelectedItem)
        ' On success ValidNumber returns the parsed text in its second argument; strError and strT
        ' hold the top and bottom of the vertical range.
        If Not frmSystems.ValidNumber(mtxt_YMax.Text, strError) Then Exit Sub
        dblEnd = CDbl(strError)
        If Not frmSystems.ValidNumber(mtxt_YMin.Text, strT) Then Exit Sub
        dblStart = CDbl(strT)
        dblStep = (dblEnd - dblStart) / intTotalSteps

        Dim strChoice As String
        ' The original textbox value of the vertical variable is kept so it can be put back on
        ' cancel or at the end.
        strChoice = cboDependentVariable.SelectedItem.ToString
        Select Case strChoice
            Case "t"
                strSave = txtT0.Text
            Case "u"
                strSave = txtU.Text
            Case "v"
                strSave = txtV.Text
            Case "w"
                strSave = txtW.Text
            Case "x"
                strSave = txtX.Text
            Case "y"
                strSave = txtY.Text
            Case "z"
                strSave = txtZ.Text
        End Select

        For i = 0 To intTotalSteps
            Dim dblVal As Double
            ' Example: YMin = 0, YMax = 10, N = 5 gives a step of 2 and values 1, 3, 5, 7, 9, 11.
            ' The last one, from i = N, reaches or passes dblEnd and fails the check below.
            dblVal = dblStart + dblStep / 2 + i * dblStep
            strReplacement = dblVal.ToString("F15")
            ' The value is compared after rounding to 15 decimals, the same text written into the
            ' textbox.
            If CDbl(strReplacement) < dblEnd Then
                Select Case strChoice
                    Case "t"
                        txtT0.Text = strReplacement
                    Case "u"
                        txtU.Text = strReplacement
                    Case "v"
                        txtV.Text = strReplacement
                    Case "w"
                        txtW.Text = strReplacement
                    Case "x"
                        txtX.Text = strReplacement
                    Case "y"
                        txtY.Text = strReplacement
                    Case "z"
                        txtZ.Text = strReplacement
                End Select
                ' Either PlotDot marks the point, or the limits and parameters are refreshed
                ' directly before plotting.
                If cboShowInit.Checked Then
                    PlotDot()
                Else
                    UpdateXYMaxAndMin()
                    UpdateParameters()
                End If

                Plot(PlotType.Solution)
            End If
            ' Processing window messages here lets a cancel request set mblnCancelCalculating
            ' between solutions.
            Application.DoEvents()
            ' On cancel, the original value is restored and the routine ends, leaving the continue
            ' commands as they were.
            If mblnCancelCalculating Then
                Select Case strChoice
                    Case "t"
                        txtT0.Text = strSave
                    Case "u"
                        txtU.Text = strSave
                    Case "v"
                        txtV.Text = strSave
                    Case "w"
                        txtW.Text = strSave
                    Case "x"
                        txtX.Text = strSave
                    Case "y"
                        txtY.Text = strSave
                    Case "z"
                        txtZ.Text = strSave
                End Select
                Exit Sub
            Else
                ' The progress bar advances once per loop pass, including the final pass that
                ' plots nothing.
                mintProgress += 1
                SmoothProgressBar1.Value = mintProgress
            End If
        Next
        ' After the sweep, the textbox shows the original initial value again.
        Select Case strChoice
            Case "t"
                txtT0.Text = strSave
            Case "u"
                txtU.Text = strSave
            Case "v"
                txtV.Text = strSave
            Case "w"
                txtW.Text = strSave
            Case "x"
                txtX.Text = strSave
            Case "y"
                txtY.Text = strSave
            Case "z"
                txtZ.Text = strSave
        End Select
        ' The continue-from-T1 commands are turned off because the latest plot came from a swept
        ' value, not from the current textbox.
        btnT1toT0.Enabled = False
        btnT1toT0Again.Enabled = False
        mnuContinuePlot.Enabled = False
    End Sub

    Private Sub mnuMultipleSolutionsH_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMultipleSolutionsH.Click
        MultipleSolutionsH_Click()
    End Sub

#End Region

End Class

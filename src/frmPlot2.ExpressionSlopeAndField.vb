Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic
Imports Microsoft.Win32
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.IO
Imports System.Threading.Thread


Partial Public Class frmPlot2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Moves (x2, y2) along the line from (x1, y1) onto one border of the plot window. The borders
    ''' are checked in this order: top, bottom, right, left. Only one border is applied per call. A
    ''' point beyond a corner, outside both ranges, matches no branch and is left as it is. Example:
    ''' from (0,0) to (2,4) with YMax 2 and x range -5..5 gives (1,2).
    ''' </summary>
    Public Shared Sub ChangePointToBorder(ByVal x1 As Double, ByVal y1 As Double, ByRef x2 As Double, ByRef y2 As Double)
        Dim slope As Double
        Dim sngXMin2 As String
        Dim sngXMax2 As String
        Dim sngYMin2 As String
        Dim sngYMax2 As String


        ' The bounds always come from the plot 1 limit boxes. If any box does not hold a valid
        ' number, the sub returns with x2 and y2 unchanged.
        If frmSystems.ValidNumber(mtxt_XMin1.Text, sngXMin2) = False Then
            Exit Sub
        End If
        If frmSystems.ValidNumber(mtxt_XMax1.Text, sngXMax2) = False Then
            Exit Sub
        End If

        If frmSystems.ValidNumber(mtxt_YMin1.Text, sngYMin2) = False Then
            Exit Sub
        End If
        If frmSystems.ValidNumber(mtxt_YMax1.Text, sngYMax2) = False Then
            Exit Sub
        End If

        Dim dblXMin As Double = CDbl(sngXMin2)
        Dim dblYMin As Double = CDbl(sngYMin2)

        Dim dblXMax As Double = CDbl(sngXMax2)
        Dim dblYMax As Double = CDbl(sngYMax2)

        If y2 > dblYMax And InWindow(x2, dblXMin, dblXMax) Then
            ' A vertical segment has no finite slope, so only y is clamped.
            If x1 = x2 Then
                y2 = dblYMax
            Else
                slope = (y2 - y1) / (x2 - x1)
                x2 = (dblYMax - y1) / slope + x1
                y2 = dblYMax
            End If

        ElseIf y2 < dblYMin And InWindow(x2, dblXMin, dblXMax) Then
            If x1 = x2 Then
                y2 = dblYMin
            Else
                slope = (y2 - y1) / (x2 - x1)
                x2 = (dblYMin - y1) / slope + x1
                y2 = dblYMin
            End If

        ElseIf x2 > dblXMax And InWindow(y2, dblYMin, dblYMax) Then
            ' A horizontal segment only needs x clamped. Example for the other branch: from (0,0)
            ' to (4,2) with XMax 2, the slope is 0.5, giving (2,1).
            If y1 = y2 Then
                x2 = dblXMax
            Else
                slope = (y2 - y1) / (x2 - x1)
                y2 = slope * (dblXMax - x1) + y1
                x2 = dblXMax
            End If

        ElseIf x2 < dblXMin And InWindow(y2, dblYMin, dblYMax) Then
            If y1 = y2 Then
                x2 = dblXMin
            Else
                slope = (y2 - y1) / (x2 - x1)
                y2 = slope * (dblXMin - x1) + y1
                x2 = dblXMin
            End If
        End If

    End Sub

    Public Shared Function InWindow(ByVal x As Double, ByVal xMin As Double, ByVal xMax As Double) As Boolean

        ' Both ends are inclusive, so a point exactly on a border counts as inside.
        If x <= xMax And x >= xMin Then
            Return True
        End If

        Return False

    End Function

    ''' <summary>
    ''' True when two consecutive y values lie on opposite sides of the whole window, one above the
    ''' top and the other below the bottom. Only the plot 1 limits are used.
    ''' </summary>
    Public Shared Function VerticalAsymptote(ByVal y1 As Double, ByVal y2 As Double) As Boolean

        If (y1 > global_YMax1 And y2 < global_YMin1) Or (y2 > global_YMax1 And y1 < global_YMin1) Then
            Return True
        End If
        Return False

    End Function

    'note** this the only plot in the code seems to be plotting the correct interval
    Public Shared Sub PlotExpression(ByVal PG As Graphics, ByVal myPen As Pen, ByRef Expression As GraphicsPath, ByVal which As frmPlot2.WhichToPlot)
        'notes** this function determines a set of points, (x1,y1)... to plot using the system equations
        'it stores these points in the graphicspath variable expression

        Dim intCounter As Integer
        Dim lonNumberOfPoints As Long
        Dim sngStepSize As Double
        Dim strInput As String
        Dim sngSlope As Double
        Dim sngX As Double
        Dim sngY As Double
        Dim sngTStart As Double
        Dim sngTEnd As Double
        Dim intMaxPointsPerPlot As Integer
        Dim extralongXMin As Double  'xmin is the global min to which we can zoom. extralongxmin goes way beyond the global min
        Dim extralongXMax As Double
        Dim extralongYMin As Double
        Dim extralongYMax As Double


        If (frmSystems.ValidNumber(mSystem.stepsize, strInput) = False) Then Exit Sub
        sngStepSize = CDbl(strInput)


        If (frmSystems.ValidNumber(mSystem.t_start, strInput) = False) Then Exit Sub
        sngTStart = CDbl(strInput)
        If (frmSystems.ValidNumber(mSystem.t_end, strInput) = False) Then Exit Sub
        sngTEnd = CDbl(strInput)

        ' Number of steps from t_start to t_end, rounded. Example: t from 0 to 1 with step 0.3
        ' gives 3.33 + 0.5 = 3.83, so 4 steps, and the last t is 1.2, past t_end.
        lonNumberOfPoints = CLng((sngTEnd - sngTStart) / sngStepSize + 0.5)

        'let's not plot backwards
        If (lonNumberOfPoints < 0) Then
            ' A negative count means the step points away from t_end. The count is made positive
            ' with one extra step, and the step sign is flipped so t moves toward t_end.
            lonNumberOfPoints = 0 - lonNumberOfPoints + 1
            sngStepSize = -sngStepSize
        End If

        ' CInt throws an OverflowException if the count exceeds Integer.MaxValue.
        intMaxPointsPerPlot = CInt(lonNumberOfPoints)

        Select Case which
            Case frmPlot2.WhichToPlot.one
                extralongXMin = global_XMin1
                extralongXMax = global_XMax1
                extralongYMin = global_YMin1
                extralongYMax = global_YMax1

            Case frmPlot2.WhichToPlot.two
                extralongXMin = global_XMin2
                extralongXMax = global_XMax2
                extralongYMin = global_YMin2
                extralongYMax = global_YMax2
        End Select


        '-----------------------------------------------------

        SetSomeParameterValues()

        'calculate slope and coordinates of first point
        mExpression.SetVariable("t", sngTStart)
        sngSlope = mExpression.EvaluateEquation()

        ' If the first value is not a number, nothing is added to the path.
        If (Common.IsANumber(sngSlope.ToString) = False) Then
            Exit Sub
        End If
        Select Case which
            Case frmPlot2.WhichToPlot.one
                ' An axis index of 6 puts t on that axis; any other index puts the expression
                ' value there.
                If (mintXIndex1 = 6) Then
                    sngX = CDbl(sngTStart)
                Else
                    sngX = CDbl(sngSlope)
                End If

                If (mintYIndex1 = 6) Then
                    sngY = CDbl(sngTStart)
                Else
                    sngY = CDbl(sngSlope)
                End If
            Case frmPlot2.WhichToPlot.two
                If (mintXIndex2 = 6) Then
                    sngX = CDbl(sngTStart)
                Else
                    sngX = CDbl(sngSlope)
                End If

                If (mintYIndex2 = 6) Then
                    sngY = CDbl(sngTStart)
                Else
                    sngY = CDbl(sngSlope)
                End If
        End Select


        'note** x and y are the first pair and x1 and y1 are the second pair
        'start calculating points on curve

        Dim sngX1 As Double
        Dim sngY1 As Double
        For intCounter = 1 To intMaxPointsPerPlot
            ' Stops at the first point far outside the window (see OutsideWindow). The segment
            ' leading to that point is never added.
            If OutsideWindow(sngX, sngY, extralongXMin, extralongXMax, extralongYMin, extralongYMax) Then Exit For

            ' t is recomputed as t_start + k*step each time rather than accumulated, so rounding
            ' errors do not build up over many steps.
            mExpression.SetVariable("t", sngTStart + intCounter * sngStepSize)
            sngSlope = mExpression.EvaluateEquation()

            If (Common.IsANumber(sngSlope.ToString) = False) Then
                Exit For
            End If
            ' Set before the window check below, so it can hold the t of a point that is then not
            ' drawn.
            mFinalTime1 = sngTStart + intCounter * sngStepSize
            Select Case which
                Case frmPlot2.WhichToPlot.one
                    If (mintXIndex1 = 6) Then
                        sngX1 = CDbl(sngTStart + intCounter * sngStepSize)
                    Else
                        sngX1 = CDbl(sngSlope)
                    End If

                    If (mintYIndex1 = 6) Then
                        sngY1 = CDbl(sngTStart + intCounter * sngStepSize)
                    Else
                        sngY1 = CDbl(sngSlope)
                    End If
                Case frmPlot2.WhichToPlot.two
                    If (mintXIndex2 = 6) Then
                        sngX1 = CDbl(sngTStart + intCounter * sngStepSize)
                    Else
                        sngX1 = CDbl(sngSlope)
                    End If

                    If (mintYIndex2 = 6) Then
                        sngY1 = CDbl(sngTStart + intCounter * sngStepSize)
                    Else
                        sngY1 = CDbl(sngSlope)
                    End If
            End Select


            If OutsideWindow(sngX1, sngY1, extralongXMin, extralongXMax, extralongYMin, extralongYMax) Then Exit For

            ' Points go into the path in world coordinates, not pixels, narrowed to Single.
            Expression.AddLine(CSng(sngX), CSng(sngY), CSng(sngX1), CSng(sngY1))

            sngX = sngX1
            sngY = sngY1

        Next

    End Sub

    'This is the slope field
    Private Sub PlotSlope(ByVal PG As Graphics, ByVal myPen As Pen, ByVal blnInPlot1 As Boolean, ByVal blnInPlot2 As Boolean)

        Dim dblDelX As Double     'width of small window
        Dim dblDelY As Double
        Dim sngDiameter As Single
        Dim dblDiameter As Double
        Dim dblDelC As Double     'tolerance for comparing two doubles
        Dim dblMinX As Double
        Dim dblMaxX As Double
        Dim dblMinY As Double
        Dim dblMaxY As Double

        Dim sngX1 As Single       'the coordinates of the center of the window
        Dim sngY1 As Single
        Dim sngX0 As Single
        Dim sngY0 As Single

        Dim intCounterI As Integer    'vertical grid coordinate
        Dim intCounterJ As Integer    'horizontal grid position
        Dim intXPosition As Integer   'the number of vertical slope fields
        Dim intYPosition As Integer

        Dim sngX As Single       'the coordinates translated to the physical screen (in pixels)
        Dim sngY As Single
        Dim sngX3 As Single
        Dim sngY3 As Single
        Dim extralongXMin As Double
        Dim extralongXMax As Double
        Dim extralongYMin As Double
        Dim extralongYMax As Double
        Dim strXMouseCoodinate As String
        Dim strYMouseCoordinate As String
        ' Saved before any overwrite and restored at the end.
        Dim strTstart As String = mSystem.t_start

        Dim strDependentVariable As String 'Z,Y,X,W,V,U,or T
        Dim strIndependentVariable As String
        Dim sngCustomXIC As Single   'x and y are the custom initial values
        Dim sngCustomYIC As Single
        Dim strVariable As String   ' a variable in Variables(n) e.g. Variables(0)
        Dim intCounter As Integer
        Dim intElement As Integer
        Dim dblT As Double
        Dim IntX As Integer 'these integers are temporary pointers. they point to x,y,w,z,y,t
        Dim intY As Integer
        Dim strInput As String
        Dim strInput2 As String
        Dim strInput3 As String
        Dim strInput4 As String
        Dim strInput5 As String
        Dim strInput6 As String
        Dim sngX2 As Single  'the next 4 variables will be used to translate world coordinate to physical screen for plotting
        Dim sngY2 As Single
        Dim sngX4 As Single
        Dim sngY4 As Single

        Dim sngLength As Single     'the derivative along the horizontal axis
        Dim dblY(6) As Double       'the solution current values
        Dim dblF(6) As Double
        Dim TempVariables(6) As Double   'the numeric values of Variables(i)
        Dim dblWork(6) As Double
        Dim blnInequality As Boolean   'true if the the initial value is not anumber or if it is not in the plot window
        Dim dblNorm As Double       'length of derivatives

        Dim sngScale As Single
        Dim sngScale2 As Single     'scales the arrow to window size
        Dim sngFactor1 As Single
        Dim sngFactor2 As Single

        'add some variables for continued plotting
        Dim TempSolutions(6) As String
        Dim intPlotCounter As Integer = 1

        intXPosition = 10 ' default values of the number of slope fields plotted across or down the plot window
        intYPosition = 10
        ' The combo item minus one gives the number of cells across and down. This replaces the
        ' defaults set just above.
        intXPosition = CInt(cboDirectionFieldX.SelectedItem) - 1  ' the direction field axis choices are 0,1,2,3,4
        intYPosition = CInt(cboDirectionFieldY.SelectedItem) - 1
        dblDelC = 1e-10 'tolerance for comparing two doubles

        'temporarily store variables
        For intElement = 0 To 5
            If mSystem.variables(intElement) = True Then
                TempSolutions(intElement) = mSystem.init_variables(intElement)
            End If
        Next

        If blnInPlot1 = True Then
            dblMinX = global_XMin1
            dblMaxX = global_XMax1
            dblMinY = global_YMin1
            dblMaxY = global_YMax1

            strXMouseCoodinate = mstrXMouseCoordinate1
            strYMouseCoordinate = mstrYMouseCoordinate1

            ' CSng throws if the stored mouse coordinate string is not numeric.
            sngX2 = CSng(mstrXMouseCoordinate1)
            sngY2 = CSng(mstrYMouseCoordinate1)

            strIndependentVariable = cboIndependentVariable1.SelectedItem.ToString
            strDependentVariable = cboDependentVariable1.SelectedItem.ToString
            strInput = mstrXMouseCoordinate1
            strInput2 = mstrYMouseCoordinate1
            IntX = mintXIndex1
            intY = mintYIndex1

        ElseIf blnInPlot2 = True Then

            dblMinX = global_XMin2
            dblMaxX = global_XMax2
            dblMinY = global_YMin2
            dblMaxY = global_YMax2

            strXMouseCoodinate = mstrXMouseCoordinate2
            strYMouseCoordinate = mstrYMouseCoordinate2

            sngX2 = CSng(mstrXMouseCoordinate2)
            sngY2 = CSng(mstrYMouseCoordinate2)

            strIndependentVariable = cboIndependentVariable2.SelectedItem.ToString
            strDependentVariable = cboDependentVariable2.SelectedItem.ToString
            strInput = mstrXMouseCoordinate2
            strInput2 = mstrYMouseCoordinate2
            IntX = mintXIndex2
            intY = mintYIndex2

        End If

        ' Half the width of one cell. Example: x from -5 to 5 with 10 cells gives 0.5.
        dblDelX = (dblMaxX - dblMinX) / (2 * intXPosition)
        dblDelY = (dblMaxY - dblMinY) / (2 * intYPosition)

        ' The smaller half-cell size bounds the segment, so it fits in both directions.
        If dblDelY > dblDelX Then ' find small smaller window
            dblDiameter = dblDelX
        Else
            dblDiameter = dblDelY
        End If


        ' When the x and y ranges are equal within dblDelC, the segment is shrunk to 90 percent.
        If Math.Abs(dblMaxX - dblMinX - dblMaxY + dblMinY) < dblDelC Then
            dblDiameter = 0.9 * dblDiameter
        End If

        ' Variable names map to indices u=0, v=1, w=2, x=3, y=4, z=5; t goes to t_start instead.
        ' If both axes show the same variable, the dependent assignment below wins.
        Select Case strIndependentVariable 'place selected x value into Variable(j), temporarily
            Case "t"
                mSystem.t_start = strInput
            Case "u"
                mSystem.init_variables(0) = strInput

            Case "v"
                mSystem.init_variables(1) = strInput

            Case "w"
                mSystem.init_variables(2) = strInput

            Case "x"
                mSystem.init_variables(3) = strInput

            Case "y"
                mSystem.init_variables(4) = strInput

            Case "z"
                mSystem.init_variables(5) = strInput

        End Select

        Select Case strDependentVariable
            Case "t"
                mSystem.t_start = strInput2
            Case "u"
                mSystem.init_variables(0) = strInput2

            Case "v"
                mSystem.init_variables(1) = strInput2

            Case "w"
                mSystem.init_variables(2) = strInput2

            Case "x"
                mSystem.init_variables(3) = strInput2

            Case "y"
                mSystem.init_variables(4) = strInput2

            Case "z"
                mSystem.init_variables(5) = strInput2

        End Select


        If frmSystems.ValidNumber(mSystem.t_start, strInput6) = False Then
            GoTo RestoreSlopeValues
        End If

        dblT = CDbl(strInput6)
        SetSomeParameterValues()
        ' Each selected equation gets t and every active variable. An invalid value anywhere ends
        ' the sub.
        For intCounterI = 0 To 5 'initialize the equations with current values in Variables(i)


            If mSystem.selected(intCounterI) = True Then
                mEquation(intCounterI).SetVariable("t", dblT)
                For intElement = 0 To 5
                    If mSystem.variables(intElement) = True Then
                        If frmSystems.ValidNumber(mSystem.init_variables(intElement), strInput6) = False Then
                            GoTo RestoreSlopeValues
                        Else
                            TempVariables(intElement) = CDbl(strInput6)  'bug fix 3/13/2005
                        End If
                        strVariable = frmNumerics.ConvertIndexToVariableName(intElement)
                        mEquation(intCounterI).SetVariable(strVariable, TempVariables(intElement))
                    End If
                Next
            End If
        Next


        For intCounterI = 0 To 5
            If mSystem.selected(intCounterI) = True Then
                dblY(intCounterI) = CDbl(mEquation(intCounterI).EvaluateEquation())   'find value of derivatives with current parameter values
            End If
        Next


        ' With t on an axis, its rate is 1, since dt/dt = 1.
        If IntX = 6 Then
            sngLength = 1
        Else
            sngLength = CSng(dblY(IntX))
        End If

        If intY = 6 Then
            sngScale = 1
        Else
            sngScale = CSng(dblY(intY))
        End If

        'calculate length of derivatives
        dblNorm = Math.Sqrt(sngLength * sngLength + sngScale * sngScale + 1) '  sqrt(x'*x'+y'*y'+1)
        ' The +1 inside the square root makes the norm at least 1. So the half length
        ' diameter/norm never exceeds the diameter, and this check always passes. Example: x' = 3
        ' and y' = 4 give sqrt(26) ≈ 5.10. With diameter 0.5 the ends then sit 0.29 and 0.39 from
        ' the center.
        If Math.Abs(dblNorm) > dblDelC Then
            sngDiameter = CSng(dblDiameter / dblNorm) 'make small segment of small line
            ' The ends are the center minus and plus the derivative, so the second end lies in the
            ' direction of increasing t. The dot is drawn at that end.
            ConvertWorldToPixels((sngX2 - sngLength * sngDiameter), (sngY2 - sngScale * sngDiameter), sngX, sngY, _
                                 dblMinX, dblMaxX, dblMinY, dblMaxY) 'convert to physcial units (pixels)
            ConvertWorldToPixels((sngX2 + sngLength * sngDiameter), (sngY2 + sngScale * sngDiameter), sngX3, sngY3, _
                                 dblMinX, dblMaxX, dblMinY, dblMaxY)
            If cboSameLength.Checked = False Then
                PG.DrawLine(myPen, sngX, sngY, sngX3, sngY3)
                If cboVector.Checked = True Then
                    Call PlotDot(PG, sngX3, sngY3, MyColor.Brown, 4.0F)
                End If

            Else
                ConvertWorldToPixels(sngX2, sngY2, sngX4, sngY4, _
                                     dblMinX, dblMaxX, dblMinY, dblMaxY) 'the height and width properties of the graphics are in pixels

                ' In same length mode each half is rescaled in pixels to sngScale2. Example: a
                ' plot 400 pixels wide with 10 cells gives 0.5*400/10 - 2 = 18 pixels per half.
                sngScale2 = CSng(0.5 * mintPlotWidth / Math.Min(intXPosition, intYPosition) - 2) 'this scales the arrow to window size. mintPlotWidth is in pixels

                ' Dividing by each half's pixel length turns both halves into unit vectors before
                ' they are scaled.
                sngFactor1 = CSng(1.0 / Math.Sqrt((sngX - sngX4) ^ 2 + (sngY - sngY4) ^ 2))
                sngFactor2 = CSng(1.0 / Math.Sqrt((sngX3 - sngX4) ^ 2 + (sngY3 - sngY4) ^ 2))
                ' At a rest point both ends fall on the click and there is no direction to draw.
                If Single.IsInfinity(sngFactor1) Or Single.IsInfinity(sngFactor2) Then GoTo RestoreSlopeValues
                PG.DrawLine(myPen, sngX4 + sngScale2 * (sngX - sngX4) * sngFactor1, sngY4 + sngScale2 * (sngY - sngY4) * sngFactor1, _
                                    sngX4 + sngScale2 * (sngX3 - sngX4) * sngFactor2, sngY4 + sngScale2 * (sngY3 - sngY4) * sngFactor2)
                If cboVector.Checked = True Then
                    Call PlotDot(PG, sngX4 + sngScale2 * (sngX3 - sngX4) * sngFactor2, sngY4 + sngScale2 * (sngY3 - sngY4) * sngFactor2, MyColor.Brown, 4.0F)
                End If
            End If
        End If

RestoreSlopeValues:
        'end of continued plotting
        'reset variables
        For intElement = 0 To 5
            If mSystem.variables(intElement) = True Then
                mSystem.init_variables(intElement) = TempSolutions(intElement)
            End If
        Next

        mSystem.t_start = strTstart

    End Sub

    'note** uses lengths instead of directions
    Private Sub PlotDirectionField(ByVal PG As Graphics, ByVal myPen As Pen, ByVal blnInPlot1 As Boolean, ByVal blnInPlot2 As Boolean)

        Dim dblDeltaX As Double     'width of small window
        Dim dblDeltaY As Double
        Dim dblDiameter As Double
        Dim dblSegment As Double
        Dim dblDelC As Double       'tolerance for comparing two doubles
        Dim dblMinX As Double
        Dim dblMaxX As Double
        Dim dblMinY As Double
        Dim dblMaxY As Double

        Dim dblX1 As Double       'the coordinates of the center of the window
        Dim dblY1 As Double
        Dim sngX0 As Single
        Dim sngY0 As Single

        Dim i As Integer    'vertical grid coordinate
        Dim j As Integer   'horizontal grid position
        Dim intXPosition As Integer   'the number of vertical slope fields
        Dim intYPosition As Integer

        Dim sngX As Single       'the coordinates translated to the physical screen (in pixels)
        Dim sngY As Single
        Dim sngX3 As Single
        Dim sngY3 As Single

        Dim dblY(6) As Double       'the solution current values
        Dim dblF(6) As Double       'the value of the derivatives as functions of t,x,y
        Dim TempVariables(6) As Double   'the numeric values of Variables(i)
        Dim dblWork(6) As Double
        Dim blnInequality As Boolean   'true if the the initial value is not anumber or if it is not in the plot window
        Dim strInput3 As String

        Dim sngScale As Single
        Dim sngDiameter As Single
        Dim dblT As Double          'length of derivatives

        Dim extralongXMin As Double
        Dim extralongXMax As Double
        Dim extralongYMin As Double
        Dim extralongYMax As Double
        Dim strXMouseCoodinate As String
        Dim strYMouseCoordinate As String
        Dim strDependentVariable As String 'Z,Y,X,W,V,U,or T
        Dim strIndependentVariable As String

        Dim sngCustomXIC As Single   'x and y are the custom initial values indep and dependent variable(coordinates of point clicked on screen)
        Dim sngCustomYIC As Single
        Dim strVariable As String   ' a variable in Variables(n) e.g. Variables(0)
        Dim strTIC As String
        Dim sngT As Double

        Dim intXStepSize As Integer
        Dim intYStepSize As Integer
        Dim strInput4 As String
        Dim strInput5 As String

        Dim sngX2 As Double  'the next 4 variables will be used to translate world coordinate to physical screen for plotting
        Dim sngY2 As Double
        Dim sngX4 As Single
        Dim sngY4 As Single
        Dim intXIndex, intYIndex As Integer
        Dim sngScale2 As Single
        Dim blnFirstPass As Boolean
        Dim blnVectorPlotted As Boolean
        Dim blnHit As Boolean
        Dim dblDx As Double
        Dim dblDy As Double
        Dim dblTempX As Double
        Dim dblTempY As Double
        Dim intCounter As Integer
        Dim intElement As Integer

        Dim TempSolutions(6) As String

        intXPosition = 15
        intYPosition = 15
        dblDelC = 1e-10 'tolerance for comparing two doubles
        intXStepSize = 1   'do a vector every 1 vectors along the x axis, this is not an option now. step size is always 1
        intXPosition = CInt(cboDirectionFieldX.SelectedItem) - 1  ' the direction field axis choices are 0,1,2,3,4
        intYPosition = CInt(cboDirectionFieldY.SelectedItem) - 1

        For intElement = 0 To 5
            If mSystem.variables(intElement) = True Then
                TempSolutions(intElement) = mSystem.init_variables(intElement)
            End If
        Next

        strTIC = mSystem.t_start  '(placeholder) used later in graphing solutions to reset t_init

        If blnInPlot1 = True Then
            dblMinX = global_XMin1
            dblMaxX = global_XMax1
            dblMinY = global_YMin1
            dblMaxY = global_YMax1


            strXMouseCoodinate = mstrXMouseCoordinate1
            strYMouseCoordinate = mstrYMouseCoordinate1

            strIndependentVariable = cboIndependentVariable1.SelectedItem.ToString
            strDependentVariable = cboDependentVariable1.SelectedItem.ToString
            intXIndex = mintXIndex1
            intYIndex = mintYIndex1

        ElseIf blnInPlot2 = True Then

            dblMinX = global_XMin2
            dblMaxX = global_XMax2
            dblMinY = global_YMin2
            dblMaxY = global_YMax2


            strXMouseCoodinate = mstrXMouseCoordinate2
            strYMouseCoordinate = mstrYMouseCoordinate2

            strIndependentVariable = cboIndependentVariable2.SelectedItem.ToString
            strDependentVariable = cboDependentVariable2.SelectedItem.ToString
            intXIndex = mintXIndex2
            intYIndex = mintYIndex2

        End If

        dblDeltaX = (dblMaxX - dblMinX) / (2 * intXPosition) 'convert grid position to actual coordinates
        dblDeltaY = (dblMaxY - dblMinY) / (2 * intYPosition) 'note** note that window changed depending upon snapshot 3/14/09

        If dblDeltaY > dblDeltaX Then ' find small smaller window
            dblDiameter = dblDeltaX
        Else
            dblDiameter = dblDeltaY
        End If

        If Math.Abs(dblMaxX - dblMinX - dblMaxY + dblMinY) < dblDelC Then
            dblDiameter = 0.9 * dblDiameter
        End If

        'start plotting
        For i = 1 To intXPosition + 1    'do a vector every 1 vectors along the x axis, this is not an option now. step is always 1

            ' Columns sit at xmin + (i-1)*range/n. Example: x from -5 to 5 with n = 10 gives -5,
            ' -4, ..., 5, stopping at the right edge.
            dblX1 = dblMinX + (2 * i - 2) * dblDeltaX
            ' The independent value is set once per column; the dependent value is set for each
            ' row inside.
            Select Case strIndependentVariable 'place selected x value into Variable(j), temporarily
                Case "t"
                    mSystem.t_start = dblX1.ToString
                Case "u"
                    ' F15 writes fixed-point with 15 decimals and never exponent notation, so
                    ' 0.00001 becomes 0.000010000000000 rather than 1E-05.
                    mSystem.init_variables(0) = dblX1.ToString("F15")

                Case "v"
                    mSystem.init_variables(1) = dblX1.ToString("F15")

                Case "w"
                    mSystem.init_variables(2) = dblX1.ToString("F15")

                Case "x"
                    mSystem.init_variables(3) = dblX1.ToString("F15")

                Case "y"
                    mSystem.init_variables(4) = dblX1.ToString("F15")

                Case "z"
                    mSystem.init_variables(5) = dblX1.ToString("F15")


            End Select

            For j = 1 To intYPosition + 1

                ' Rows run from ymin to ymax inclusive, n+1 rows in all.
                dblY1 = dblMinY + (2 * j - 2) * dblDeltaY

                Select Case strDependentVariable 'place selected y value into Variable(j), temporarily
                    Case "t"
                        mSystem.t_start = dblY1.ToString
                    Case "u"
                        mSystem.init_variables(0) = dblY1.ToString("F15")

                    Case "v"
                        mSystem.init_variables(1) = dblY1.ToString("F15")

                    Case "w"
                        mSystem.init_variables(2) = dblY1.ToString("F15")

                    Case "x"
                        mSystem.init_variables(3) = dblY1.ToString("F15")

                    Case "y"
                        mSystem.init_variables(4) = dblY1.ToString("F15")

                    Case "z"
                        mSystem.init_variables(5) = dblY1.ToString("F15")


                End Select


                ' The equations are primed again at every grid point because the strings in
                ' mSystem changed. Any invalid value ends the whole field.
                If frmSystems.ValidNumber(mSystem.t_start, strInput5) = False Then
                    GoTo RestoreFieldValues
                Else
                    sngT = CDbl(strInput5)
                End If

                SetSomeParameterValues()
                For intCounter = 0 To 5
                    If mSystem.selected(intCounter) = True Then
                        'changed 04/07/2006
                        mEquation(intCounter).SetVariable("t", sngT)

                        For intElement = 0 To 5
                            If mSystem.variables(intElement) = True Then
                                If frmSystems.ValidNumber(mSystem.init_variables(intElement), strInput5) = False Then
                                    GoTo RestoreFieldValues
                                Else
                                    TempVariables(intElement) = CDbl(strInput5)
                                End If
                                strVariable = frmNumerics.ConvertIndexToVariableName(intElement)
                                mEquation(intCounter).SetVariable(strVariable, TempVariables(intElement))
                            End If
                        Next
                    End If
                Next

                For intCounter = 0 To 5
                    If mSystem.selected(intCounter) = True Then
                        dblF(intCounter) = mEquation(intCounter).EvaluateEquation()   'find value of derivatives with current values
                    End If
                Next

                ' t on an axis has rate 1.
                If intXIndex = 6 Then
                    dblDx = 1
                Else
                    dblDx = dblF(intXIndex)
                End If
                If intYIndex = 6 Then
                    dblDy = 1
                Else
                    dblDy = dblF(intYIndex)
                End If

                'calculate length of derivatives
                dblT = Math.Sqrt(dblDx * dblDx + dblDy * dblDy + 1)

                'local variables for plotting function
                If Math.Abs(dblT) > dblDelC Then
                    ' dblT holds the norm sqrt(dx² + dy² + 1), which is at least 1.
                    dblSegment = dblDiameter / dblT 'make small segment of small line
                    ConvertWorldToPixels((dblX1 - dblDx * dblSegment), (dblY1 - dblDy * dblSegment), sngX, sngY, _
                                         dblMinX, dblMaxX, dblMinY, dblMaxY) 'convert to physcial units (pixels)
                    ConvertWorldToPixels((dblX1 + dblDx * dblSegment), (dblY1 + dblDy * dblSegment), sngX3, sngY3, _
                                         dblMinX, dblMaxX, dblMinY, dblMaxY)
                    If cboSameLength.Checked = False Then
                        PG.DrawLine(myPen, sngX, sngY, sngX3, sngY3)
                        If cboVector.Checked = True Then
                            Call PlotDot(PG, sngX3, sngY3, MyColor.Brown, 4.0F)
                        End If
                    Else
                        ConvertWorldToPixels(dblX1, dblY1, sngX4, sngY4, _
                                             dblMinX, dblMaxX, dblMinY, dblMaxY)

                        'this scales the arrow to window size. mintPlotWidth is in pixels
                        sngScale2 = CSng(0.5 * mintPlotWidth / Math.Min(intXPosition, intYPosition) - 2)

                        ' sngDiameter and sngScale are reused here as the reciprocal pixel lengths
                        ' of the two halves.
                        sngDiameter = CSng(1.0 / Math.Sqrt((sngX - sngX4) ^ 2 + (sngY - sngY4) ^ 2))
                        sngScale = CSng(1.0 / Math.Sqrt((sngX3 - sngX4) ^ 2 + (sngY3 - sngY4) ^ 2))
                        If Single.IsInfinity(sngDiameter) Or Single.IsInfinity(sngScale) Then Continue For
                        PG.DrawLine(myPen, sngX4 + sngScale2 * (sngX - sngX4) * sngDiameter, sngY4 + sngScale2 * (sngY - sngY4) * sngDiameter, _
                                            sngX4 + sngScale2 * (sngX3 - sngX4) * sngScale, sngY4 + sngScale2 * (sngY3 - sngY4) * sngScale)
                        If cboVector.Checked = True Then
                            Call PlotDot(PG, sngX4 + sngScale2 * (sngX3 - sngX4) * sngScale, sngY4 + sngScale2 * (sngY3 - sngY4) * sngScale, MyColor.Brown, 4.0F)
                        End If
                    End If
                End If
            Next
        Next

RestoreFieldValues:
        'end of continued plotting
        'reset variables
        For intElement = 0 To 5
            If mSystem.variables(intElement) = True Then
                mSystem.init_variables(intElement) = TempSolutions(intElement)
            End If
        Next

        ' Puts back the t_start saved before the grid loop.
        mSystem.t_start = strTIC

    End Sub
    Private Sub btnPlot_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPlot.Click, btnPlot1.Click
        Call PlotSolution(True, False)

        ' Checked after plot 1, so a stop during it also skips plot 2. DoEvents lets pending
        ' messages, such as painting, run between the two plots.
        If mblnStopPlotting = False Then
            System.Windows.Forms.Application.DoEvents()
            Call PlotSolution(False, True)
        End If
    End Sub
    Private Sub PlotSolution(ByVal blnInPlot1 As Boolean, ByVal blnInPlot2 As Boolean)
        'this function sets up the screen to do solution plotting.
        'the plot of the solution is done in plot

        If AnyBoxesChecked() = False Then
            ' Without a selected ODE the user is sent to tab index 2 and nothing is plotted.
            ShowMessage("No ODEs selected.")
            TabControl1.SelectedIndex = 2
            Exit Sub
        End If

        'determine if the mouse was clicked and if striplabel is visible
        If InitialPointVisible(frmPlot2.PlotTheDot.No, blnInPlot1, blnInPlot2) = False Then
            Exit Sub
        End If

        Plot(frmPlot2.PlotType.Solution, blnInPlot1, blnInPlot2)

        ' The continue controls are enabled only after a plot has been made.
        btnT1toT0.Enabled = True
        btnT1toT0Again.Enabled = True
        mnuContinuePlot.Enabled = True

        ShowContext2SubMenuItems(True, mnuContinuePlot.Text, pboPlot2)

    End Sub

    ''' <summary>
    ''' Returns True only when a coordinate is more than five times the larger bound size of its
    ''' axis. Example: with Xmin -2 and Xmax 3, x counts as inside anywhere from -15 to 15. Each
    ''' bound is taken as an absolute value, so with Xmin 0 and Xmax 1 the limits are -5 and 5.
    ''' </summary>
    Public Shared Function OutsideWindow(ByVal x1 As Double, ByVal y1 As Double, ByVal Xmin As Double, _
        ByVal Xmax As Double, ByVal Ymin As Double, ByVal Ymax As Double) As Boolean
        'note** this function is used to compute a double x1 that is outside the window.
        ' if x1 and y1 (first pair) are outside the window (Xmin,..,Ymax,...) the function
        'returns a value of true

        Dim LargeFactor As Double = 5.0  'sometimes doing this with large precision digits can give flawed results
        'so increase the n*max factor and the n*min factor.
        If x1 > LargeFactor * Math.Max(Math.Abs(Xmax), Math.Abs(Xmin)) Or x1 < -LargeFactor * Math.Max(Math.Abs(Xmax), Math.Abs(Xmin)) Then
            Return True
        End If
        If y1 > LargeFactor * Math.Max(Math.Abs(Ymax), Math.Abs(Ymin)) Or y1 < -LargeFactor * Math.Max(Math.Abs(Ymax), Math.Abs(Ymin)) Then
            Return True
        End If

        Return False   'the coordinate x1 is inside the window

    End Function
    Private Sub btnPlotFT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPlotFT.Click

        'plot dependent vs independent variables
        If TisAVariable(1) = True Then
            ' Each plot is drawn only when TisAVariable returns True for its number.
            Call Plot(frmPlot2.PlotType.Expression, True, False)
        End If
        If TisAVariable(2) = True Then
            Call Plot(frmPlot2.PlotType.Expression, False, True)
        End If
    End Sub
    Private Sub btnSaveEnvironment_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveEnvironment.Click
        Call SaveEnvironment()
    End Sub
    Private Sub SaveEnvironment()
        'purpose: saves the current environment --system, initial conditions, min and max values of indep and dependent variables,
        'numerical method, number of ics in slope field
        Dim FileObject As FileOps
        Dim strOutput As String

        FileObject = New FileOps(frmSystems.mstrFileExtensionEnv2, frmSystems.mstrTITLE, SaveFileDialog1)

        ' The common environment block comes first, and the fields from AddExtraData2 are appended
        ' after it.
        strOutput = Common.ConstructEnvStringToSave(2)
        strOutput = strOutput + AddExtraData2()

        FileObject.TextSave = strOutput
        If FileObject.FileSaveText() = True Then
        End If

    End Sub

    Private Sub SaveScreenToFile(ByVal strExtension As String, ByVal strFiler As String, ByVal intFileType As Integer)
        'purpose: to save the snapshot of the screen


        Dim strFilename As String
        Dim intFileID As Integer
        Dim SaveFileDialog As New System.Windows.Forms.SaveFileDialog()

        SaveFileDialog.DefaultExt = strExtension
        SaveFileDialog.Filter = strFiler
        intFileID = SaveFileDialog.ShowDialog()

        If intFileID = DialogResult.OK Then
            strFilename = SaveFileDialog.FileName  'gets the filename from the user
            ' DoEvents lets the form repaint after the dialog closes, before it is captured.
            System.Windows.Forms.Application.DoEvents()
            Cursor.Current = Cursors.WaitCursor

            If bmp IsNot Nothing Then bmp.Dispose()
            bmp = CreateScreenshot(captureArea.Form)

            ' Types 0 to 5 select BMP, GIF, JPEG, PNG, TIFF and WMF; any other value saves
            ' nothing.
            Select Case intFileType
                Case 0
                    bmp.Save(strFilename, ImageFormat.Bmp) ' need drawing and drawing.imaging declaration
                Case 1
                    bmp.Save(strFilename, ImageFormat.Gif)
                Case 2
                    bmp.Save(strFilename, ImageFormat.Jpeg)
                Case 3
                    bmp.Save(strFilename, ImageFormat.Png)
                Case 4
                    bmp.Save(strFilename, ImageFormat.Tiff)
                Case 5
                    bmp.Save(strFilename, ImageFormat.Wmf)
            End Select

            Cursor.Current = Cursors.Arrow
        End If
        SaveFileDialog.Dispose()


    End Sub

    Private Function AddExtraData2() As String
        'purpose: to take variables at end of env file and save them
        'Note: these numbers will all be converted to strings below

        Dim strOutput As String

        ' One field per line, each ended by vbCr (carriage return only). The order of these lines
        ' is the file format, so the reading side must follow it.
        strOutput = txtUMin.Text + vbCr
        strOutput = strOutput + txtUMax.Text + vbCr
        strOutput = strOutput + txtVMin.Text + vbCr
        strOutput = strOutput + txtVMax.Text + vbCr
        strOutput = strOutput + txtWMin.Text + vbCr
        strOutput = strOutput + txtWMax.Text + vbCr
        strOutput = strOutput + txtXMin.Text + vbCr
        strOutput = strOutput + txtXMax.Text + vbCr
        strOutput = strOutput + txtYmin.Text + vbCr
        strOutput = strOutput + txtYMax.Text + vbCr
        strOutput = strOutput + txtZMin.Text + vbCr
        strOutput = strOutput + txtZMax.Text + vbCr
        strOutput = strOutput + txtTMin.Text + vbCr
        strOutput = strOutput + txtTMax.Text + vbCr
        strOutput = strOutput + Me.Width.ToString + vbCr
        strOutput = strOutput + Me.Height.ToString + vbCr
        ' SelectedIndex is -1 when nothing is selected.
        strOutput = strOutput + cboDependentVariable1.SelectedIndex.ToString + vbCr
        strOutput = strOutput + cboIndependentVariable1.SelectedIndex.ToString + vbCr

        strOutput = strOutput + cboDependentVariable2.SelectedIndex.ToString + vbCr
        strOutput = strOutput + cboIndependentVariable2.SelectedIndex.ToString + vbCr

        strOutput = strOutput + TabControl1.SelectedIndex.ToString + vbCr

        ' CheckState.ToString writes the enum name, such as Checked, not a number. The Boolean
        ' fields below write True or False.
        strOutput = strOutput + chkCoordinates.CheckState.ToString + vbCr
        strOutput = strOutput + cboDecimals.SelectedIndex.ToString + vbCr
        'note** if you add more stuff to the env file, don't forget to add to the loading fct InitializeEnvironment2!!!!
        If rbtEuler.Checked = True Then
            ' Method codes are 0 Euler, 1 Heun, 2 RK4 and 3 ARK4. If no method button is checked,
            ' no line is written here and every later field moves up one line.
            strOutput = strOutput + "0" + vbCr

        ElseIf rbtHeun.Checked = True Then
            strOutput = strOutput + "1" + vbCr

        ElseIf rbtRK4.Checked = True Then
            strOutput = strOutput + "2" + vbCr
        ElseIf rbtARK4.Checked = True Then
            strOutput = strOutput + "3" + vbCr
        End If

        strOutput = strOutput + cboDirectionFieldX.SelectedIndex.ToString + vbCr
        strOutput = strOutput + cboDirectionFieldY.SelectedIndex.ToString + vbCr

        strOutput = strOutput + cboSolutionsH.SelectedIndex.ToString + vbCr
        strOutput = strOutput + cboSolutionsV.SelectedIndex.ToString + vbCr

        strOutput = strOutput + cboSameLength.Checked.ToString + vbCr
        strOutput = strOutput + cboVector.Checked.ToString + vbCr
        strOutput = strOutput + cboShowInit.Checked.ToString + vbCr


        'note** if you add more stuff, make sure you define the var in the other proc or at the beginning!!!
        strOutput = strOutput + cboPlotForwardAndBackward.Checked.ToString + vbCr


        Return strOutput


    End Function

    Private Sub btnAcceptSystem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAcceptSystem.Click

        UpdateCBOs()

    End Sub

    Private Sub cboDependentVariable_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
    cboDependentVariable1.SelectedIndexChanged, cboIndependentVariable1.SelectedIndexChanged, _
    cboDependentVariable2.SelectedIndexChanged, cboIndependentVariable2.SelectedIndexChanged

        ' Does nothing while mblnOKNow is False.
        If mblnOKNow = True Then
            ' All stacks of both plots are emptied, but only the plot whose combo changed is
            ' redrawn.
            Call EmptyStacks()
            Call EmptyStacks1()
            Call EmptyStacks2()
            Call UpdateXYMaxAndMin()

            Dim strName As String = CType(sender, System.Windows.Forms.ComboBox).Name

            Select Case strName
                Case "cboDependentVariable1"
                    Call RefreshScreen(False, True, False)
                Case "cboIndependentVariable1"
                    Call RefreshScreen(False, True, False)
                Case "cboDependentVariable2"
                    Call RefreshScreen(False, False, True)
                Case "cboIndependentVariable2"
                    Call RefreshScreen(False, False, True)
            End Select

        End If
    End Sub

    Private Sub ShowContextMenu()

        ' Autonomous systems show the extra context items; otherwise they are hidden.
        If IsAutonomous() = True Then
            ShowContextMenuItems(True)
            Exit Sub
        End If

        ShowContextMenuItems(False)

    End Sub

End Class

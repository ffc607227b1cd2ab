' Checks the user's equations, initial values and parameters, and draws axes, solution curves,
' expressions, slopes and dots into two plot bitmaps. AllVariablesOK rejects the letter 's' and
' requires a derivative for every variable used. It then clears and refills the mSystem flags,
' which InitialValuesOK and ParametersHaveValues use to demand values and to copy parameter text
' into mSystem.init_parameters. ClearGraphics swaps mPbmp1 or mPbmp2 for a blank bitmap. Plot then
' builds mWorld1 and mWorld2 from the global window bounds and draws axes and the requested item
' onto the chosen bitmap. InitialPointVisible stores the initial point's pixel position in mgrid_x
' and mgrid_y, which Plot reads for a dot.
Option Strict Off
Option Explicit On 

Imports Microsoft.VisualBasic
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging

Partial Public Class frmPlot2
    Inherits System.Windows.Forms.Form

#Region "Normal Plotting"
    ''' <summary>
    ''' Keeps each variable's checkbox in step with its equation box: a box with any text, even only
    ''' spaces, ticks its checkbox, and an empty box clears it. chkF follows the expression box
    ''' txtFt in the same way.
    ''' </summary>
    Private Sub CheckCHKs()
        If txtUDot.Text.Length = 0 Then
            chkU.Checked = False
        Else
            chkU.Checked = True
        End If

        If txtVDot.Text.Length = 0 Then
            chkV.Checked = False
        Else
            chkV.Checked = True
        End If

        If txtWDot.Text.Length = 0 Then
            chkW.Checked = False
        Else
            chkW.Checked = True
        End If

        If txtXDot.Text.Length = 0 Then
            chkX.Checked = False
        Else
            chkX.Checked = True
        End If

        If txtYDot.Text.Length = 0 Then
            chkY.Checked = False
        Else
            chkY.Checked = True
        End If

        If txtZDot.Text.Length = 0 Then
            chkZ.Checked = False
        Else
            chkZ.Checked = True
        End If

        If txtFt.Text.Length = 0 Then
            chkF.Checked = False
        Else
            chkF.Checked = True
        End If
    End Sub

    ''' <summary>
    ''' Returns False only when nothing is left after frmSystems.RemoveSpaces. Lower-casing has no
    ''' effect on the length, so it does not change the result.
    ''' </summary>
    Private Function CheckAnythingEntered(ByVal strText As String) As Boolean
        Dim strFormula As String
        strFormula = frmSystems.RemoveSpaces(strText)
        strFormula = strFormula.ToLower
        If strFormula.Length = 0 Then
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' An empty expression box counts as valid, so plotting can go ahead without f(t). On a parse
    ''' failure the box is focused and False is returned. On success, mExpression holds the parsed
    ''' expression, and the parameters it uses are flagged in mSystem.parameters.
    ''' </summary>
    Private Function ExpressionOK() As Boolean
        If CheckAnythingEntered(txtFt.Text) = False Then Return True
        If frmSystems.EquationValid(txtFt.Text, mExpression) = False Then
            txtFt.Focus()
            Return False
        Else
            Dim all As String
            all = mExpression.GetUsedVariables
            ' GetParameters only sets flags and never clears them, so this adds to any flags
            ' already set by AllVariablesOK.
            GetParameters(all)
            Return True
        End If

    End Function

    ''' <summary>
    ''' Returns True to mean "abort". It reads the used-variable letters from mEquation(whichEqn),
    ''' so mEquation must already hold the current equations; AllVariablesOK calls SetSomeEquations
    ''' first for this reason. The letters are also returned through strTest so the caller can build
    ''' one combined list.
    ''' </summary>
    Private Function SExists(ByVal whichEqn As Integer, ByVal txtText As System.Windows.Forms.TextBox, ByRef strTest As String) As Boolean
        strTest = mEquation(whichEqn).GetUsedVariables
        If strTest.IndexOf("s", 0) = -1 Then
            Return False 'no s-values!

        Else
            ShowMessage("The function contains the invalid parameter 's'.")
            txtText.Focus()
            Return True  'illegal variable present--abort!
        End If
    End Function

    ''' <summary>
    ''' Works like the indexed overload, but it parses the box text into mExpression itself instead
    ''' of reading a prepared equation. Its result therefore overwrites whatever mExpression held
    ''' before.
    ''' </summary>
    Private Function SExists(ByVal txtText As System.Windows.Forms.TextBox, ByRef strTest As String) As Boolean
        ' If parsing fails, the error is shown and True is returned, so the caller stops as it does
        ' for an 's'.
        If mExpression.SetEquation(txtText.Text) = False Then
            ShowMessage(mExpression.GetErrorMessage)
            txtText.Focus()
            Return True
        Else
            strTest = mExpression.GetUsedVariables
            If strTest.IndexOf("s", 0) = -1 Then
                Return False 'no s-values!

            Else
                ShowMessage("The function contains the invalid parameter s.")
                txtText.Focus()
                Return True  'illegal variable present--abort!
            End If
        End If
    End Function

    ''' <summary>
    ''' Runs its steps in a fixed order: refresh the equations, reject 's' in all six equations and
    ''' the expression, check that every used variable has a derivative, then rebuild the flag
    ''' arrays. On the first failure it returns False, and the earlier flags stay untouched.
    ''' </summary>
    Private Function AllVariablesOK() As Boolean
        Dim loopi As Integer, strTest As String
        Dim strAllVars As String

        SetSomeEquations()


        'first check variables names are good and valid equations...

        strAllVars = ""

        ' Indices 0 to 5 pair the equations with the u, v, w, x, y and z derivative boxes, in that
        ' order.
        If SExists(0, txtUDot, strTest) Then Return False
        strAllVars &= strTest

        If SExists(1, txtVDot, strTest) Then Return False
        strAllVars &= strTest

        If SExists(2, txtWDot, strTest) Then Return False
        strAllVars &= strTest

        If SExists(3, txtXDot, strTest) Then Return False
        strAllVars &= strTest

        If SExists(4, txtYDot, strTest) Then Return False
        strAllVars &= strTest

        If SExists(5, txtZDot, strTest) Then Return False
        strAllVars &= strTest

        If SExists(txtFt, strTest) Then Return False
        strAllVars &= strTest

        ' strAllVars may repeat letters (for example "auxa"); repeats are harmless, because both
        ' the checks and the flag setters only test whether a letter is present.
        If EquationsDefined(strAllVars) = False Then Return False

        'compile list of active variables in equations...
        For loopi = 0 To 19
            ' The flags are cleared before GetVariables and GetParameters run. Without this,
            ' letters used by an earlier system would still count as in use.
            mSystem.parameters(loopi) = False
        Next loopi

        For loopi = 0 To 5
            mSystem.variables(loopi) = False
        Next loopi

        GetVariables(strAllVars)
        GetParameters(strAllVars)

        Return True
    End Function

    ''' <summary>
    ''' Maps the letters 'a' to 's' onto indices 0 to 18 of mSystem.parameters; for example, 'c'
    ''' gives 99 - 97 = 2. Any other character is ignored, so 't' and the variables 'u' to 'z' never
    ''' set a parameter flag.
    ''' </summary>
    Public Shared Sub GetParameters(ByVal strTest As String)
        Dim intChar As Integer

        For intChar = 0 To strTest.Length - 1
            If strTest.Chars(intChar) >= "a"c And strTest.Chars(intChar) <= "s"c Then
                mSystem.parameters(Asc(strTest.Chars(intChar)) - Asc("a")) = True
            End If
        Next intChar
    End Sub

    ''' <summary>
    ''' Maps the letters 'u' to 'z' onto indices 0 to 5 of mSystem.variables; for example, 'x' gives
    ''' 120 - 117 = 3. Parameter letters and 't' are ignored.
    ''' </summary>
    Public Shared Sub GetVariables(ByVal strTest As String)
        Dim intChar As Integer

        For intChar = 0 To strTest.Length - 1
            If strTest.Chars(intChar) >= "u"c And strTest.Chars(intChar) <= "z"c Then
                mSystem.variables(Asc(strTest.Chars(intChar)) - Asc("u")) = True
            End If
        Next intChar
    End Sub

    ''' <summary>
    ''' Checks each variable letter found in allVariables against its derivative box, in order u to
    ''' z, and stops at the first one whose box is empty. For 'v' the message reads "The variable
    ''' 'v' is used, but 'dv/dt' is undefined." The test looks only at whether the box text is
    ''' empty.
    ''' </summary>
    Private Function EquationsDefined(ByVal allVariables As String) As Boolean
        Const ud As String = "The variable '"
        Const ud2 As String = "' is used, but 'd"
        Const ud3 As String = "/dt' is undefined."

        If allVariables.IndexOf("u", 0) <> -1 Then
            If txtUDot.Text.Length = 0 Then
                ShowMessage(ud & "u" & ud2 & "u" & ud3)
                txtUDot.Focus()
                Return False
            End If
        End If

        If allVariables.IndexOf("v", 0) <> -1 Then
            If txtVDot.Text.Length = 0 Then
                ShowMessage(ud & "v" & ud2 & "v" & ud3)
                txtVDot.Focus()
                Return False
            End If
        End If

        If allVariables.IndexOf("w", 0) <> -1 Then
            If txtWDot.Text.Length = 0 Then
                ShowMessage(ud & "w" & ud2 & "w" & ud3)
                txtWDot.Focus()
                Return False
            End If
        End If

        If allVariables.IndexOf("x", 0) <> -1 Then
            If txtXDot.Text.Length = 0 Then
                ShowMessage(ud & "x" & ud2 & "x" & ud3)
                txtXDot.Focus()
                Return False
            End If
        End If

        If allVariables.IndexOf("y", 0) <> -1 Then
            If txtYDot.Text.Length = 0 Then
                ShowMessage(ud & "y" & ud2 & "y" & ud3)
                txtYDot.Focus()
                Return False
            End If
        End If

        If allVariables.IndexOf("z", 0) <> -1 Then
            If txtZDot.Text.Length = 0 Then
                ShowMessage(ud & "z" & ud2 & "z" & ud3)
                txtZDot.Focus()
                Return False
            End If
        End If

        Return True
    End Function

    ''' <summary>
    ''' The check uses the raw box text, so a value made only of spaces passes. On failure it
    ''' switches to tab page 1, where the parameter boxes are, before focusing the box.
    ''' </summary>
    Private Function ParameterOK(ByVal txtParameter As System.Windows.Forms.TextBox, ByVal strName As String) As Boolean
        Dim strText As String

        strText = frmSystems.RemoveSpaces(txtParameter.Text)

        If txtParameter.Text.Length = 0 Then
            ShowMessage("Please give the parameter '" & strName & "' a value.")
            TabControl1.SelectedIndex = 1
            txtParameter.Focus()
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Each initial-value box is stripped of spaces and written back before the test, so the value
    ''' later read from the box is the stripped one. A value is required only for a variable whose
    ''' derivative box has text. The first missing value stops the check.
    ''' </summary>
    Private Function InitialValuesOK() As Boolean
        Const strMsg As String = "Please enter an initial value for "

        'check equation initial values are present here...

        txtU.Text = frmSystems.RemoveSpaces(txtU.Text)

        If txtUDot.Text.Length <> 0 And txtU.Text.Length = 0 Then
            ShowMessage(strMsg & "'u'.")
            TabControl1.SelectedIndex = 1
            txtU.Focus()
            Return False
        End If

        txtV.Text = frmSystems.RemoveSpaces(txtV.Text)

        If txtVDot.Text.Length <> 0 And txtV.Text.Length = 0 Then
            ShowMessage(strMsg & "'v'.")
            TabControl1.SelectedIndex = 1
            txtV.Focus()
            Return False
        End If

        txtW.Text = frmSystems.RemoveSpaces(txtW.Text)

        If txtWDot.Text.Length <> 0 And txtW.Text.Length = 0 Then
            ShowMessage(strMsg & "'w'.")
            TabControl1.SelectedIndex = 1
            txtW.Focus()
            Return False
        End If

        txtX.Text = frmSystems.RemoveSpaces(txtX.Text)

        If txtXDot.Text.Length <> 0 And txtX.Text.Length = 0 Then
            ShowMessage(strMsg & "'x'.")
            TabControl1.SelectedIndex = 1
            txtX.Focus()
            Return False
        End If

        txtY.Text = frmSystems.RemoveSpaces(txtY.Text)

        If txtYDot.Text.Length <> 0 And txtY.Text.Length = 0 Then
            ShowMessage(strMsg & "'y'.")
            TabControl1.SelectedIndex = 1
            txtY.Focus()
            Return False
        End If

        txtZ.Text = frmSystems.RemoveSpaces(txtZ.Text)

        If txtZDot.Text.Length <> 0 And txtZ.Text.Length = 0 Then
            ShowMessage(strMsg & "'z'.")
            TabControl1.SelectedIndex = 1
            txtZ.Focus()
            Return False
        End If

        Return True

    End Function

    ''' <summary>
    ''' Only parameters flagged by AllVariablesOK or ExpressionOK are checked. Each accepted value
    ''' is copied as text into mSystem.init_parameters at the same index. The first empty box
    ''' returns False, so later parameters are left neither checked nor copied.
    ''' </summary>
    Private Function ParametersHaveValues() As Boolean
        Dim intParam As Integer
        For intParam = 0 To 19
            If mSystem.parameters(intParam) Then
                Select Case intParam
                    Case 0
                        If ParameterOK(txtA, "a") = False Then Return False
                        mSystem.init_parameters(0) = txtA.Text
                    Case 1
                        If ParameterOK(txtB, "b") = False Then Return False
                        mSystem.init_parameters(1) = txtB.Text
                    Case 2
                        If ParameterOK(txtC, "c") = False Then Return False
                        mSystem.init_parameters(2) = txtC.Text
                    Case 3
                        If ParameterOK(txtD, "d") = False Then Return False
                        mSystem.init_parameters(3) = txtD.Text
                    Case 5
                        If ParameterOK(txtF, "f") = False Then Return False
                        mSystem.init_parameters(5) = txtF.Text
                    Case 6
                        If ParameterOK(txtG, "g") = False Then Return False
                        mSystem.init_parameters(6) = txtG.Text
                    Case 7
                        If ParameterOK(txtH, "h") = False Then Return False
                        mSystem.init_parameters(7) = txtH.Text
                    Case 8
                        If ParameterOK(txtI, "i") = False Then Return False
                        mSystem.init_parameters(8) = txtI.Text
                    Case 9
                        If ParameterOK(txtJ, "j") = False Then Return False
                        mSystem.init_parameters(9) = txtJ.Text
                    Case 10
                        If ParameterOK(txtK, "k") = False Then Return False
                        mSystem.init_parameters(10) = txtK.Text
                    Case 11
                        If ParameterOK(txtL, "l") = False Then Return False
                        mSystem.init_parameters(11) = txtL.Text
                    Case 12
                        If ParameterOK(txtM, "m") = False Then Return False
                        mSystem.init_parameters(12) = txtM.Text
                    Case 13
                        If ParameterOK(txtN, "n") = False Then Return False
                        mSystem.init_parameters(13) = txtN.Text
                    Case 14
                        If ParameterOK(txtO, "o") = False Then Return False
                        mSystem.init_parameters(14) = txtO.Text
                    Case 15
                        If ParameterOK(txtP, "p") = False Then Return False
                        mSystem.init_parameters(15) = txtP.Text
                    Case 16
                        If ParameterOK(txtQ, "q") = False Then Return False
                        mSystem.init_parameters(16) = txtQ.Text
                    Case 17
                        If ParameterOK(txtR, "r") = False Then Return False
                        mSystem.init_parameters(17) = txtR.Text
                    ' Indices 4, 18 and 19 have no case here, so a flagged parameter at those
                    ' indices is neither checked nor copied.
                    Case Else

                End Select
            End If
        Next intParam
        Return True
    End Function
#End Region

#Region "View"
#Region "Plot Coordinates"
    ''' <summary>
    ''' The global flag follows the checkbox at once, even while mblnOKNow is False. The menu text,
    ''' however, changes only once the form is ready.
    ''' </summary>
    Private Sub chkCoordinates_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkCoordinates.CheckedChanged
        If chkCoordinates.Checked = True Then
            global_show_coordinates = True
        Else
            global_show_coordinates = False
        End If
        If mblnOKNow = False Then Exit Sub
        ' The menu caption is flipped from its current text rather than set from the checkbox
        ' state. The new caption is then copied to the matching item in pboPlot2's context menu.
        If mnuShowCoordinates.Text = "&Show Coordinates" Then
            mnuShowCoordinates.Text = "&Hide Coordinates"
            RenameContext2SubMenuItem(mnuShowCoordinates.Text, pboPlot2)
        Else
            mnuShowCoordinates.Text = "&Show Coordinates"
            RenameContext2SubMenuItem(mnuShowCoordinates.Text, pboPlot2)
        End If
        ShowContextMenu()
    End Sub
#End Region

#End Region

#Region "Plotting"
    ''' <summary>
    ''' Draws one item (PlotType) onto plot 1 or plot 2. It reads the window bounds, builds the
    ''' matching world-to-pixel matrix, draws the axes unless several solutions are being overlaid,
    ''' and then draws the requested item. If both flags are True, plot 1 is used because Select
    ''' Case True takes the first match. An exception while drawing is reported only when not
    ''' plotting multiple solutions.
    ''' </summary>
    Private Sub Plot(ByVal plot_which As PlotType, ByVal blnInPlot1 As Boolean, ByVal blnInPlot2 As Boolean)
        ' Define variables.

        Dim path_sol, path_sol1, path_sol2 As New GraphicsPath

        Dim Ymin As Single
        Dim Ymax As Single
        Dim Xmin As Single
        Dim Xmax As Single

        Dim XminC As Single
        Dim YminC As Single
        Dim XmaxC As Single
        Dim YmaxC As Single

        Dim rgpath_axes As New GraphicsPath
        Dim rgpath_axes_x, rgpath_axes_y As New GraphicsPath
        Dim pen_axis As Pen

        Dim arbvar As New GraphicsPath
        Dim linesV As New GraphicsPath

        Dim pboBMP1, pboBMP2 As System.Drawing.Bitmap
        Dim G As Graphics
        Dim direction_field, direction_fieldv As New GraphicsPath
        Dim direction_field1, direction_fieldv1 As New GraphicsPath
        Dim direction_field2, direction_fieldv2 As New GraphicsPath

        Dim rgpath_arbvar As GraphicsPath = New GraphicsPath()
        pboBMP1 = New System.Drawing.Bitmap(pboPlot1.Width, pboPlot2.Height)
        pboBMP2 = New System.Drawing.Bitmap(pboPlot1.Width, pboPlot2.Height)
        Dim trans_mat_pixels As System.Drawing.Drawing2D.Matrix
        Dim path_expr As GraphicsPath = New GraphicsPath()

        Dim the_plot As WhichToPlot

        Dim Yminv As Single
        Dim Ymaxv As Single
        Dim Xminv As Single
        Dim Xmaxv As Single

        ' The bounds and parameters are refreshed first, so that the global_XMin1 and related
        ' values read below are current.
        UpdateXYMaxAndMin()
        UpdateParameters()

        mblnStopPlotting = False 'start by assuming all is OK.

        'CHECK TO SEE HOW MANY POINTS ARE GOING TO BE PLOTTED...
        'must account for more than one solution plotted...
        'at the same time...

        If plot_which = PlotType.Solution Then
            Dim p As Integer
            Dim maxnumber, pointsmain, timesteps As Double
            Dim warn As Warning

            ' A result of -1 stops the plot without a message. Above 1000 the user is asked once;
            ' after a Proceed, mblnDeclinedWarning stays True and later plots skip the dialog. The
            ' other three choices set mblnStopPlotting so that callers can tell the plot was
            ' abandoned.
            p = Warning.TooManyPoints(mSystem.stepsize, mSystem.t_start, mSystem.t_end, maxnumber, pointsmain, timesteps)
            If p = -1 Then Exit Sub
            If p > 1000 And mblnDeclinedWarning = False Then
                warn = New Warning(timesteps.ToString, maxnumber.ToString, p.ToString)
                Select Case warn.ShowWarning
                    Case Warning.WhichAction.Proceed
                        mblnDeclinedWarning = True
                        System.Windows.Forms.Application.DoEvents()
                    Case Warning.WhichAction.ChangeT1
                        TabControl1.SelectedIndex = 1
                        txtT1.Focus()
                        mblnStopPlotting = True
                        Exit Sub
                    Case Warning.WhichAction.ChangeStepSize
                        TabControl1.SelectedIndex = 1
                        txtS.Focus()
                        mblnStopPlotting = True
                        Exit Sub
                    Case Warning.WhichAction.Cancel
                        mblnStopPlotting = True
                        Exit Sub
                End Select
            End If
        End If
        '**********************************************************************

        pboBMP1 = New System.Drawing.Bitmap(pboPlot1.Width, pboPlot2.Height)
        pboBMP2 = New System.Drawing.Bitmap(pboPlot1.Width, pboPlot2.Height)

        ' Drawing goes into the stored bitmaps mPbmp1 and mPbmp2, which ClearGraphics replaces
        ' with blank ones. Without a clear, new drawing lands on top of what is already there.
        pboPlot1.Image = mPbmp1
        pboPlot2.Image = mPbmp2

        'Create a Graphics object to draw onto the image.
        Dim sng2 As Graphics
        sng2 = Graphics.FromImage(mPbmp1)
        Dim sng3 As Graphics
        sng3 = Graphics.FromImage(mPbmp2)

        'BMP SMOOTHING MODE
        sng2.SmoothingMode = SmoothingMode.HighQuality
        sng3.SmoothingMode = SmoothingMode.HighQuality

        'Labels...

        AddLabels(sng2, sng3)

        'change plot boundaries w.r.t. to new parameters--
        'these will apply to the entire time domain for a system
        Ymin = global_YMin1
        Ymax = global_YMax1
        Xmin = global_XMin1
        Xmax = global_XMax1

        Yminv = global_YMin2
        Ymaxv = global_YMax2
        Xminv = global_XMin2
        Xmaxv = global_XMax2


        ' Matrix.Scale and Translate prepend by default, so a point is first shifted by (-Xmin,
        ' -Ymax) and then scaled. The top-left corner (Xmin, Ymax) lands at pixel (0, 0), and the
        ' y axis is flipped. Example: Xmin = -10, Xmax = 10 and a width of 402 give 400 / 20 = 20
        ' px per unit, so x = 0 maps to 200.
        mWorld1 = New Matrix
        mWorld1.Scale((mintPlotWidth - 2) / (Xmax - Xmin), -(mintPlotHeight - 2) / (Ymax - Ymin))
        mWorld1.Translate(-Xmin, -Ymax)

        mWorld2 = New Matrix
        mWorld2.Scale((mintPlotWidth - 2) / (Xmaxv - Xminv), -(mintPlotHeight - 2) / (Ymaxv - Yminv))
        mWorld2.Translate(-Xminv, -Ymaxv)

        ' When solutions are overlaid, the axes are not drawn here. They are drawn in the Case
        ' Else branch below, and only on the chosen plot.
        If mblnPlotMultipleSolutions = False Then
            'just do original axes first!

            With rgpath_axes_x
                .AddLine(New PointF(Xmin, 0), New PointF(Xmax, 0))
            End With

            With rgpath_axes_y
                .AddLine(New PointF(0, Ymax), New PointF(0, Ymin))
            End With

            rgpath_axes_x.Transform(mWorld1)

            ' pen_axis refers to the same Pen object as mPenAxis, so setting its width changes the
            ' shared pen for every later use.
            pen_axis = mPenAxis
            pen_axis.Width = 2.0!

            sng2.DrawPath(pen_axis, rgpath_axes_x) ' draw here
            rgpath_axes_y.Transform(mWorld1)
            sng2.DrawPath(pen_axis, rgpath_axes_y) ' draw here

            With rgpath_axes
                .AddLine(New PointF(Xminv, 0), New PointF(Xmaxv, 0))
            End With

            With rgpath_arbvar
                .AddLine(New PointF(0, Ymaxv), New PointF(0, Yminv))
            End With

            rgpath_axes.Transform(mWorld2)
            sng3.DrawPath(pen_axis, rgpath_axes)
            rgpath_arbvar.Transform(mWorld2)
            sng3.DrawPath(pen_axis, rgpath_arbvar)

            ' Draws a full-width horizontal line one pixel below the top edge of plot 2.
            sng3.DrawLine(pen_axis, 0, 1, mintPlotWidth, 1)
        End If

        ' A Clear request ends here, after the axes are drawn, so a cleared plot shows only its
        ' axes.
        If plot_which = PlotType.Clear Then Exit Sub

        'choose the graphic to draw on:
        '1 -> 1st graphic
        '2 -> 2nd graphic

        Select Case True
            Case blnInPlot1
                'graph 1
                G = sng2
                path_sol = path_sol1
                trans_mat_pixels = mWorld1

                linesV = rgpath_axes_x
                arbvar = rgpath_axes_y

                XminC = Xmin
                XmaxC = Xmax
                YminC = Ymin
                YmaxC = Ymax

                the_plot = WhichToPlot.one

                direction_fieldv = direction_fieldv1
                direction_field = direction_field1

            Case blnInPlot2
                'graph 2
                G = sng3
                path_sol = path_sol2
                trans_mat_pixels = mWorld2

                linesV = rgpath_axes
                arbvar = rgpath_arbvar

                XminC = Xminv
                XmaxC = Xmaxv
                YminC = Yminv
                YmaxC = Ymaxv

                the_plot = WhichToPlot.two

                direction_fieldv = direction_fieldv2
                direction_field = direction_field2
        End Select

        Try
            Select Case plot_which
                Case PlotType.Dot

                    PlotDot(G, mgrid_x, mgrid_y, MyColor.Violet, 8.0!)

                ' Each integrator fills path_sol in world coordinates. The path is then converted
                ' to pixels with the same matrix used for the axes, so the curve and the axes line
                ' up. pen_axis is reused to remember which method's pen draws the path.
                Case PlotType.Solution
                    System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
                    If rbtEuler.Checked Then
                        do_euler_method(G, mPenEuler, path_sol, the_plot, global_number_of_steps1, mFinalTime1)
                        pen_axis = mPenEuler
                    ElseIf rbtHeun.Checked Then
                        do_heun_method(G, mPenHeun, path_sol, the_plot, global_number_of_steps1, mFinalTime1)
                        pen_axis = mPenHeun
                    ElseIf rbtRK4.Checked Then
                        do_RK4_method(G, mPenRK4, path_sol, the_plot, global_number_of_steps1, mFinalTime1)
                        pen_axis = mPenRK4
                    End If
                    System.Windows.Forms.Cursor.Current = Cursors.Arrow
                    path_sol.Transform(trans_mat_pixels)
                    G.DrawPath(pen_axis, path_sol)

                Case PlotType.Expression
                    PlotExpression(G, mPenExpression, path_expr, the_plot)
                    path_expr.Transform(trans_mat_pixels)
                    G.DrawPath(mPenExpression, path_expr)

                Case PlotType.Slope
                    PlotSlope(G, mPenSlope, blnInPlot1, blnInPlot2)

                Case PlotType.DirectionField
                    PlotDirectionField(G, mPenSlope, blnInPlot1, blnInPlot2)


                ' This branch covers any remaining PlotType values. It draws something only when
                ' several solutions are being overlaid, and then it draws the axes of the chosen
                ' plot from its own bounds.
                Case Else

                    If mblnPlotMultipleSolutions = True Then
                        'plot axes for the chosen graphic
                        With linesV
                            .AddLine(New PointF(XminC, 0), New PointF(XmaxC, 0))
                        End With

                        With arbvar
                            .AddLine(New PointF(0, YmaxC), New PointF(0, YminC))
                        End With

                        linesV.Transform(trans_mat_pixels)

                        pen_axis = mPenAxis
                        pen_axis.Width = 2.0!
                        G.DrawPath(pen_axis, linesV)
                        arbvar.Transform(trans_mat_pixels)
                        G.DrawPath(pen_axis, arbvar)
                    End If
            End Select
        Catch ex As Exception
            If mblnPlotMultipleSolutions = False Then
                MsgBox("Sorry, that calculation generated a problem." & vbCr & ex.Message)
            End If

        End Try


    End Sub

    ''' <summary>
    ''' Gives plot 1 or plot 2 a fresh blank bitmap of the current plot size and makes it both the
    ''' picture box image and mPbmp1 or mPbmp2. A zero width or height returns early, because a
    ''' Bitmap cannot be created with a zero dimension.
    ''' </summary>
    Private Sub ClearGraphics(ByVal blnInPlot1 As Boolean, ByVal blnInPlot2 As Boolean)

        'make sure we do not try to clear a zero size
        If mintPlotWidth * mintPlotHeight = 0 Then Exit Sub

        Dim G As Graphics
        Dim pbmp As Bitmap
        Dim G1, G2 As Graphics

        'create a graphics object and bitmap to draw on.
        Select Case True
            Case blnInPlot1
                'Create the bitmap.
                pbmp = New System.Drawing.Bitmap(mintPlotWidth, mintPlotHeight) 'base this on the picture we want to draw
                'Get a graphics object based on the picture box.
                G = pboPlot1.CreateGraphics
                pbmp.Dispose()
                pbmp = New System.Drawing.Bitmap(mintPlotWidth, mintPlotHeight)
                ' The picture box is pointed at the new bitmap before the old one is disposed, so
                ' the control never shows a disposed image.
                pboPlot1.Image = pbmp

                G1 = System.Drawing.Graphics.FromImage(pbmp)

                If mPbmp1 IsNot Nothing Then mPbmp1.Dispose()
                mPbmp1 = pbmp
            Case blnInPlot2
                'Create the bitmap.
                pbmp = New System.Drawing.Bitmap(mintPlotWidth, mintPlotHeight)   'base this on the picture we want to draw
                'Get a graphics object based on the picture box.
                G = pboPlot2.CreateGraphics
                pbmp.Dispose()
                pbmp = New System.Drawing.Bitmap(mintPlotWidth, mintPlotHeight)
                pboPlot2.Image = pbmp
                G2 = System.Drawing.Graphics.FromImage(pbmp)

                If mPbmp2 IsNot Nothing Then mPbmp2.Dispose()
                mPbmp2 = pbmp
            Case Else
                MsgBox("Problem in Clear Graphics")
        End Select

    End Sub

    ''' <summary>
    ''' With blnPlot False, the plot is cleared and only its axes are redrawn. Otherwise the window
    ''' is cleared once when any axis shows 't' and mblnUpdateTWindow is set. That flag is reset
    ''' first, so later refreshes overlay new solutions until it is set again. A solution is then
    ''' plotted.
    ''' </summary>
    Private Sub RefreshScreen(ByVal blnPlot As Boolean, ByVal blnInPlot1 As Boolean, ByVal blnInPlot2 As Boolean)
        'this procedure is called on initialization and when things change.
        'in either case, we assume we need to clear screen an start fresh--
        'so if time changes are made, they need to be incorporated here.

        If blnPlot = False Then
            ClearGraphics(blnInPlot1, blnInPlot2)
            Plot(PlotType.Clear, blnInPlot1, blnInPlot2)
        Else
            If (cboIndependentVariable1.SelectedItem Is "t" Or cboDependentVariable1.SelectedItem Is "t" Or cboIndependentVariable2.SelectedItem Is "t" Or cboDependentVariable2.SelectedItem Is "t") AndAlso mblnUpdateTWindow Then
                mblnUpdateTWindow = False
                ClearGraphics(blnInPlot1, blnInPlot2)
                Plot(PlotType.Clear, blnInPlot1, blnInPlot2)
            End If

            Plot(PlotType.Solution, blnInPlot1, blnInPlot2)
        End If

    End Sub


    ''' <summary>
    ''' Both time boxes must hold valid numbers, or nothing happens. The plot is cleared only when a
    ''' 't' axis is shown and the time range matches the window's t limits exactly as text. In every
    ''' other case the new solution is drawn over the existing picture.
    ''' </summary>
    Private Sub RefreshContinueScreen(ByVal blnInPlot1 As Boolean, ByVal blnInPlot2 As Boolean)
        'this procedure is called on initialization and when things change.
        'in either case, we assume we need to clear screen an start fresh--
        'so if time changes are made, they need to be incorporated here.

        Dim t_start, t_stop As String
        Dim tstart, tstop As String

        If frmSystems.ValidNumber(txtT0.Text, tstart) = False Then Exit Sub
        If frmSystems.ValidNumber(txtT1.Text, tstop) = False Then Exit Sub
        t_stop = txtT1.Text
        t_start = txtT0.Text
        If cboIndependentVariable1.SelectedItem Is "t" Or cboDependentVariable1.SelectedItem Is "t" Or cboIndependentVariable2.SelectedItem Is "t" Or cboDependentVariable2.SelectedItem Is "t" Then
            If t_stop = txtTMax.Text And t_start = txtTMin.Text Then
                ClearGraphics(blnInPlot1, blnInPlot2)
                Plot(PlotType.Clear, blnInPlot1, blnInPlot2)
            End If
        End If

        Plot(PlotType.Solution, blnInPlot1, blnInPlot2)

    End Sub

#Region "Plotting Dot"

    ''' <summary>
    ''' Draws a ring of radius 2 with a 4-pixel-wide violet pen, so it looks like a small filled
    ''' dot. The passed pen is not used. The box starts at grid_x - 3, one pixel left of and above a
    ''' box centred on the point.
    ''' </summary>
    Private Sub PlotDot(ByVal G As Graphics, ByVal grid_x As Single, ByVal grid_y As Single, ByVal myPen As Pen)
        Dim r As Integer = 2
        Dim myPen2 As New Pen(Color.Violet, 2 * r)
        G.DrawEllipse(myPen2, grid_x - r - 1, grid_y - r - 1, 2 * r, 2 * r)

    End Sub

    ''' <summary>
    ''' Fills a circle centred on (grid_x, grid_y). For size 8 it covers grid_x - 4 to grid_x + 4.
    ''' Colours other than Violet and Brown draw nothing.
    ''' </summary>
    Private Sub PlotDot(ByVal G As Graphics, ByVal grid_x As Single, ByVal grid_y As Single, ByVal myBrush As MyColor, ByVal size As Single)

        Select Case myBrush
            Case MyColor.Violet
                G.FillEllipse(System.Drawing.Brushes.Violet, grid_x - size / 2, grid_y - size / 2, size, size)
            Case MyColor.Brown
                G.FillEllipse(System.Drawing.Brushes.Brown, grid_x - size / 2, grid_y - size / 2, size, size)
        End Select

    End Sub

    ''' <summary>
    ''' Uses the same mapping as the x part of mWorld1 and mWorld2. For example, x = 0 in a window
    ''' from -10 to 10 with mintPlotWidth 402 gives 400 * 10 / 20 = 200. The y bounds are accepted
    ''' but not used.
    ''' </summary>
    Private Function ConvertXToScreenCooordinates(ByVal x As Double, ByVal Xmin As Double, ByVal Xmax As Double, ByVal Ymin As Double, ByVal Ymax As Double) As Single
        ConvertXToScreenCooordinates = (mintPlotWidth - 2) * (x - Xmin) / (Xmax - Xmin)
    End Function

    ''' <summary>
    ''' Gives both pixel coordinates in one call, using the same formulas as the two single-axis
    ''' converters. Dividing by (Ymin - Ymax) flips the y axis, so y = Ymax maps to 0 and y = Ymin
    ''' maps to mintPlotHeight - 2.
    ''' </summary>
    Private Sub ConvertWorldToPixels(ByVal x As Double, ByVal y As Double, ByRef u As Single, ByRef v As Single, ByVal Xmin As Double, ByVal Xmax As Double, ByVal Ymin As Double, ByVal Ymax As Double)
        u = (x - Xmin) * (mintPlotWidth - 2) / (Xmax - Xmin)
        v = (y - Ymax) * (mintPlotHeight - 2) / (Ymin - Ymax)
    End Sub

    ''' <summary>
    ''' Example: y = 0 with Ymin = -5, Ymax = 5 and mintPlotHeight 202 gives 200 * (0 - 5) / (-10) =
    ''' 100, the vertical middle.
    ''' </summary>
    Private Function ConvertYToScreenCooordinates(ByVal y As Double, ByVal Xmin As Double, ByVal Xmax As Double, ByVal Ymin As Double, ByVal Ymax As Double) As Single
        ConvertYToScreenCooordinates = (mintPlotHeight - 2) * (y - Ymax) / (Ymin - Ymax)
    End Function

#End Region
    Private Sub grpPlot_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub
    ''' <summary>
    ''' Returns True when the initial point selected by the plot's axis indices lies inside that
    ''' plot's window, and False when it lies outside or either value is not a number. When DoPlot
    ''' is Yes, it also stores the point's pixel position in mgrid_x and mgrid_y, which Plot reads
    ''' for the violet dot.
    ''' </summary>
    Private Function InitialPointVisible(ByVal DoPlot As PlotTheDot, ByVal blnInPlot1 As Boolean, ByVal blnInPlot2 As Boolean) As Boolean
        'check to see if any changes have been made in the PARAMETERS window
        'if so, parsers are updated--

        UpdateXYMaxAndMin()
        UpdateParameters()

        Dim newx, newy As Double
        Dim xp, yp As Integer

        Dim strY, strX As String
        Dim Xmin, Xmax, Ymin, Ymax As Double


        Select Case True
            Case blnInPlot1
                Xmin = global_XMin1
                Xmax = global_XMax1
                Ymin = global_YMin1
                Ymax = global_YMax1
                xp = mintXIndex1
                yp = mintYIndex1

            Case blnInPlot2
                Xmin = global_XMin2
                Xmax = global_XMax2
                Ymin = global_YMin2
                Ymax = global_YMax2
                xp = mintXIndex2
                yp = mintYIndex2
        End Select


        ' mtxtInitial is indexed by the axis selection indices xp and yp; index 6 is treated as t
        ' below.
        If frmSystems.ValidNumber(mtxtInitial(xp).Text, strX) = False Then Return False

        newx = CDbl(strX)

        If frmSystems.ValidNumber(mtxtInitial(yp).Text, strX) = False Then Return False
        newy = CDbl(strX)

        ' The bounds test includes the edges. When the point is outside, both values are formatted
        ' with one more decimal place than the cboDecimals index, and the x value is passed to the
        ' message first.
        If newx < Xmin Or newx > Xmax Or newy < Ymin Or newy > Ymax Then
            strY = FormatNumber(mtxtInitial(xp).Text, cboDecimals.SelectedIndex + 1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault)
            strX = FormatNumber(mtxtInitial(yp).Text, cboDecimals.SelectedIndex + 1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault)

            ShowMessageNotInPlottingWindow(strY, strX)
            Return False
        Else

            If DoPlot = PlotTheDot.Yes Then


                ' For a t axis, the dot is placed at mSystem.t_start rather than at the value used
                ' in the range check above.
                If xp = 6 Then
                    'Write t-start value...

                    If frmSystems.ValidNumber(mSystem.t_start, strY) = False Then Return False
                    newx = CDbl(strY)
                End If

                If yp = 6 Then
                    'Write t-start value...

                    If frmSystems.ValidNumber(mSystem.t_start, strY) = False Then Return False
                    newy = CDbl(strY)
                End If
                mgrid_x = ConvertXToScreenCooordinates(newx, Xmin, Xmax, Ymin, Ymax)
                mgrid_y = ConvertYToScreenCooordinates(newy, Xmin, Xmax, Ymin, Ymax)
                Plot(PlotType.Dot, blnInPlot1, blnInPlot2)
            End If

            Return True
        End If
    End Function


#End Region
End Class

Imports System.Math
Imports System.Drawing.Printing

Partial Public Class frmPlot1
    Inherits System.Windows.Forms.Form

#Region "frmPlot1: Update Parameters"
    Private Sub UpdateXYMaxAndMin()
        '*Purpose: Update global XY max/min values for the plot window
        '*Purpose: If a quantity is empty, return. Switch quantity values.

        Dim strMin As String
        Dim strMax As String
        Dim strTemp As String
        Dim strXQ As String
        Dim strYQ As String

        'Show quantity, remove element
        mblnRepaint = True
        strYQ = cboDependentVariable.SelectedItem.ToString()
        strXQ = CStr(cboIndependentVariable.SelectedItem)
        lblX.Text = strXQ
        lblY.Text = strYQ

        'Get limits of Y quantity
        mblnTimeUsed = False
        ' Each axis accepts t or u to z. The index is 0 to 5 for u to z and 6 for t. A failed
        ' LimitsOK exits at once, so the Y axis may already be updated while X keeps its old
        ' limits.
        Select Case strYQ
            'If entry was blank, exit. If backwards, swap 
            Case "t"
                If Not LimitsOK(txtTMin, txtTMax, "t min", "t max", strMin, strMax) Then Exit Sub
                If CDbl(strMin) > CDbl(strMax) Then
                    strTemp = strMin
                    strMin = strMax
                    strMax = strTemp
                    txtTMin.Text = strMin
                    txtTMax.Text = strMax
                End If
                UpdateLabels(lblYMinGraph, lblYMaxGraph, strMin, strMax)
                global_YMin = CDbl(strMin)
                global_YMax = CDbl(strMax)
                ' Keeps the text boxes themselves, so later edits of these limits can reach them.
                mtxt_YMin = txtTMin
                mtxt_YMax = txtTMax
                mblnTimeUsed = True
                mintYIndex = 6
            Case "u"
                If Not LimitsOK(txtUMin, txtUMax, "u min", "u max", strMin, strMax) Then Exit Sub
                UpdateLabels(lblYMinGraph, lblYMaxGraph, strMin, strMax)
                global_YMin = CDbl(strMin)
                global_YMax = CDbl(strMax)
                mtxt_YMin = txtUMin
                mtxt_YMax = txtUMax
                mintYIndex = 0
            Case "v"
                If Not LimitsOK(txtVMin, txtVMax, "v min", "v max", strMin, strMax) Then Exit Sub
                UpdateLabels(lblYMinGraph, lblYMaxGraph, strMin, strMax)
                global_YMin = CDbl(strMin)
                global_YMax = CDbl(strMax)
                mtxt_YMin = txtVMin
                mtxt_YMax = txtVMax
                mintYIndex = 1
            Case "w"
                If Not LimitsOK(txtWMin, txtWMax, "w min", "w max", strMin, strMax) Then Exit Sub
                UpdateLabels(lblYMinGraph, lblYMaxGraph, strMin, strMax)
                global_YMin = CDbl(strMin)
                global_YMax = CDbl(strMax)
                mtxt_YMin = txtWMin
                mtxt_YMax = txtWMax
                mintYIndex = 2
            Case "x"
                If Not LimitsOK(txtXMin, txtXMax, "x min", "x max", strMin, strMax) Then Exit Sub
                UpdateLabels(lblYMinGraph, lblYMaxGraph, strMin, strMax)
                global_YMin = CDbl(strMin)
                global_YMax = CDbl(strMax)
                mtxt_YMin = txtXMin
                mtxt_YMax = txtXMax
                mintYIndex = 3
            Case "y"
                If Not LimitsOK(txtYmin, txtYMax, "y min", "y max", strMin, strMax) Then Exit Sub
                UpdateLabels(lblYMinGraph, lblYMaxGraph, strMin, strMax)
                global_YMin = CDbl(strMin)
                global_YMax = CDbl(strMax)
                mtxt_YMin = txtYmin
                mtxt_YMax = txtYMax
                mintYIndex = 4
            Case "z"
                If Not LimitsOK(txtZMin, txtZMax, "z min", "z max", strMin, strMax) Then Exit Sub
                UpdateLabels(lblYMinGraph, lblYMaxGraph, strMin, strMax)
                global_YMin = CDbl(strMin)
                global_YMax = CDbl(strMax)
                mtxt_YMin = txtZMin
                mtxt_YMax = txtZMax
                mintYIndex = 5
        End Select
        ' The f(t) plot is offered only when t is on the X axis and f(t) is non-blank; every other
        ' case leaves it disabled.
        btnPlotFT.Enabled = False
        mnuPlotFt.Enabled = False
        Select Case strXQ
            'If entry was blank, exit. If backwards, swap
            Case "t"
                If Not LimitsOK(txtTMin, txtTMax, "t min", "t max", strMin, strMax) Then Exit Sub
                If CDbl(strMin) > CDbl(strMax) Then
                    strTemp = strMin
                    strMin = strMax
                    strMax = strTemp
                    txtTMin.Text = strMin
                    txtTMax.Text = strMax
                End If
                UpdateLabels(lblXMinGraph, lblXMaxGraph, strMin, strMax)
                global_XMin = CDbl(strMin)
                global_XMax = CDbl(strMax)
                mtxt_XMin = txtTMin
                mtxt_XMax = txtTMax
                mblnTimeUsed = True
                mintXIndex = 6
                If txtFt.Text.Length <> 0 Then
                    btnPlotFT.Enabled = True
                    mnuPlotFt.Enabled = True
                End If

            Case "u"
                If Not LimitsOK(txtUMin, txtUMax, "u min", "u max", strMin, strMax) Then Exit Sub
                UpdateLabels(lblXMinGraph, lblXMaxGraph, strMin, strMax)
                global_XMin = CDbl(strMin)
                global_XMax = CDbl(strMax)
                mtxt_XMin = txtUMin
                mtxt_XMax = txtUMax
                mintXIndex = 0
            Case "v"
                If Not LimitsOK(txtVMin, txtVMax, "v min", "v max", strMin, strMax) Then Exit Sub
                UpdateLabels(lblXMinGraph, lblXMaxGraph, strMin, strMax)
                global_XMin = CDbl(strMin)
                global_XMax = CDbl(strMax)
                mtxt_XMin = txtVMin
                mtxt_XMax = txtVMax
                mintXIndex = 1
            Case "w"
                If Not LimitsOK(txtWMin, txtWMax, "w min", "w max", strMin, strMax) Then Exit Sub
                UpdateLabels(lblXMinGraph, lblXMaxGraph, strMin, strMax)
                global_XMin = CDbl(strMin)
                global_XMax = CDbl(strMax)
                mtxt_XMin = txtWMin
                mtxt_XMax = txtWMax
                mintXIndex = 2
            Case "x"
                If Not LimitsOK(txtXMin, txtXMax, "x min", "x max", strMin, strMax) Then Exit Sub
                UpdateLabels(lblXMinGraph, lblXMaxGraph, strMin, strMax)
                global_XMin = CDbl(strMin)
                global_XMax = CDbl(strMax)
                mtxt_XMin = txtXMin
                mtxt_XMax = txtXMax
                mintXIndex = 3
            Case "y"
                If Not LimitsOK(txtYmin, txtYMax, "y min", "y max", strMin, strMax) Then Exit Sub
                UpdateLabels(lblXMinGraph, lblXMaxGraph, strMin, strMax)
                global_XMin = CDbl(strMin)
                global_XMax = CDbl(strMax)
                mtxt_XMin = txtYmin
                mtxt_XMax = txtYMax
                mintXIndex = 4
            Case "z"
                If Not LimitsOK(txtZMin, txtZMax, "z min", "z max", strMin, strMax) Then Exit Sub
                UpdateLabels(lblXMinGraph, lblXMaxGraph, strMin, strMax)
                global_XMin = CDbl(strMin)
                global_XMax = CDbl(strMax)
                mtxt_XMin = txtZMin
                mtxt_XMax = txtZMax
                mintXIndex = 5
        End Select

        SetTimeDirection()
        ShowContextMenu()
    End Sub

    ''' <summary>
    ''' Copies the box text as entered, with no checks, into mSystem.
    ''' </summary>
    Private Sub UpdateAllQuantities()

        Dim intQ As Integer

        'Get variables
        For intQ = 0 To 5

            mSystem.init_variables(intQ) = CStr(mtxtVariable(intQ).Text)
        Next

        'Get parameters
        For intQ = 0 To 17
            ' Parameter 4 is never read from a box, here or in CopyParameters; GetParameters maps
            ' "e" to this index.
            If intQ <> 4 Then
                'Get values from global boxes
                mSystem.init_parameters(intQ) = mtxtParameter(intQ).Text
            End If
        Next

        'Get time points
        mSystem.t_start = txtT0.Text
        mSystem.t_end = txtT1.Text
        mSystem.stepsize = txtS.Text

    End Sub

    Public Shared Function StepSizeHasValue(ByVal temptxtS As TextBox) As Boolean
        'Purpose: Check s value

        Dim sTemp As String

        'Remove spaces, check length
        temptxtS.Text = frmSystems.RemoveSpaces(temptxtS.Text)
        If temptxtS.Text.Length = 0 Then
            MsgBox("Please enter a value for 's'.")
            temptxtS.Focus()
            Return False
        End If

        'If not numeric, return
        If Not frmSystems.ValidNumber(temptxtS.Text, sTemp) Then
            temptxtS.Focus()
            Return False
        End If

        'If smaller than smallest positive value, reset it
        If CDbl(sTemp) < CDbl("0.00001") Then
            MsgBox("The step size is smaller than 0.00001 and has been reset to 0.00001.")
            temptxtS.Text = "0.00001".ToString
            temptxtS.Focus()
            Return False
        End If

        ' Stored only after all checks pass.
        mSystem.stepsize = temptxtS.Text
        Return True

    End Function

    Private Sub UpdateParameters()
        'Purpose: Read equation from box and parse it
        'Purpose: Get t0 and t1
        Dim strMin As String
        Dim strMax As String

        'Read in t0, t1. Return if there is a problem, otherwise save.
        If Not LimitsOK(txtT0, txtT1, "t0", "t1", strMin, strMax) Then Exit Sub
        ' Stores the raw text, not the ordered strMin and strMax, so a range entered with t0
        ' greater than t1 reaches mSystem reversed.
        mSystem.t_start = txtT0.Text
        mSystem.t_end = txtT1.Text
        If Not StepSizeHasValue(txtS) Then Exit Sub

        'Read in parameters. Return if there is a problem
        If Not ParametersHaveValues() Then Exit Sub

        'Read in initial values
        If Not InitialValuesOK() Then Exit Sub

        'Set and parse equation
        If Not ExpressionOK() Then Exit Sub
        If Not AllVariablesOK() Then Exit Sub
        Call CheckCHKs()
        ' Must follow CheckCHKs, since it reads the boxes CheckCHKs has just set. It also
        ' overwrites the six variable flags that AllVariablesOK set from the used letters, so
        ' afterwards variables(i) only says whether equation i is non-blank.
        Call UpdateCHKs()
        CopyToMSystem()
    End Sub

    ''' <summary>
    ''' Same steps as UpdateParameters, except the step size is checked by
    ''' frmSystems.StepSizeHasValue.
    ''' </summary>
    Private Sub UpdateParametersAndCBOs()
        'Purpose: Read equation from box and parse it
        'Purpose: Get t0 and t1
        Dim strMin As String
        Dim strMax As String

        'Read in t0, t1. Return if there is a problem, otherwise save.
        If Not LimitsOK(txtT0, txtT1, "t0", "t1", strMin, strMax) Then Exit Sub
        ' Stores the raw text, not the ordered strMin and strMax, so a reversed t0 and t1 reaches
        ' mSystem as entered.
        mSystem.t_start = txtT0.Text
        mSystem.t_end = txtT1.Text
        If Not frmSystems.StepSizeHasValue(txtS) Then Exit Sub

        'Read in parameters. Return if there is a problem
        If Not ParametersHaveValues() Then Exit Sub

        'Read in initial values
        If Not InitialValuesOK() Then Exit Sub

        'Set and parse equation
        If Not ExpressionOK() Then Exit Sub
        If Not AllVariablesOK() Then Exit Sub
        Call CheckCHKs()
        Call UpdateCHKs()
        CopyToMSystem()
    End Sub

    Private Sub UpdateCHKs()
        'Purpose: Copy checkbox results to quantities array

        If chkU.Checked Then
            mSystem.selected(0) = True
            mSystem.variables(0) = True
            txtU.Enabled = True
        Else
            mSystem.selected(0) = False
            mSystem.variables(0) = False
            txtU.Enabled = False
        End If

        If chkV.Checked Then
            mSystem.selected(1) = True
            mSystem.variables(1) = True
            txtV.Enabled = True

        Else
            mSystem.selected(1) = False
            mSystem.variables(1) = False
            txtV.Enabled = False

        End If

        If chkW.Checked Then
            mSystem.selected(2) = True
            mSystem.variables(2) = True
            txtW.Enabled = True

        Else
            mSystem.selected(2) = False
            mSystem.variables(2) = False
            txtW.Enabled = False

        End If

        If chkX.Checked Then
            mSystem.selected(3) = True
            mSystem.variables(3) = True
            txtX.Enabled = True

        Else
            mSystem.selected(3) = False
            mSystem.variables(3) = False
            txtX.Enabled = False

        End If

        If chkY.Checked Then
            mSystem.selected(4) = True
            mSystem.variables(4) = True
            txtY.Enabled = True

        Else
            mSystem.selected(4) = False
            mSystem.variables(4) = False
            txtY.Enabled = False

        End If

        If chkZ.Checked Then
            mSystem.selected(5) = True
            mSystem.variables(5) = True
            txtZ.Enabled = True
        Else
            mSystem.selected(5) = False
            mSystem.variables(5) = False
            txtZ.Enabled = False
        End If
    End Sub

    Private Sub UpdateCBOs()
        'Purpose: Update CBOs

        If AnyBoxesChecked() = False Then
            ShowMessage("No ODEs selected.")
            TabControl1.SelectedIndex = 2
            Exit Sub
        End If
    End Sub

    Private Sub UpdateFinalValues()
        'Purpose: Update global variables array and text boxes with final values

        Dim intQ As Integer
        Dim strTemp As String

        For intQ = 0 To 5

            ' Only selected variables take their final values; unselected ones keep their starting
            ' values. Both mSystem and the boxes are written, so the next run starts where this
            ' one ended.
            If mSystem.selected(intQ) Then
                'Display and update arrays
                Dim fmtTemp As New FormatNumbers(mFinalVariableValues(intQ), 15)
                strTemp = fmtTemp.NumberToString
                strTemp = frmSystems.StripTrailingZeros(strTemp)
                mSystem.init_variables(intQ) = strTemp

                Select Case intQ
                    Case 0 : txtU.Text = strTemp
                    Case 1 : txtV.Text = strTemp
                    Case 2 : txtW.Text = strTemp
                    Case 3 : txtX.Text = strTemp
                    Case 4 : txtY.Text = strTemp
                    Case 5 : txtZ.Text = strTemp
                End Select
            End If
        Next
    End Sub

    Private Function LimitsOK(ByVal txtXMin As TextBox, ByVal txtXmax As TextBox, ByVal strXMin As String, _
                            ByVal strXmax As String, ByRef strMin As String, ByRef strMax As String) As Boolean
        'Purpose: Read in two quantities, make sure they are not blank .
        'Purpose: Remove spaces, and return true if xmin and xmax are OK.

        'Make sure each quantity is entered
        If txtXMin.Text.Length = 0 Then
            ShowMessage("Please define " & strXMin & ".")
            ' Selects the limits tab before Focus, since a control on a hidden tab page cannot
            ' take focus.
            TabControl1.SelectedIndex = 3
            txtXMin.Focus()
            Return False
        End If
        If txtXmax.Text.Length = 0 Then
            ShowMessage("Please define " & strXmax & ".")
            TabControl1.SelectedIndex = 3
            txtXmax.Focus()
            Return False
        End If

        'Make sure are valid
        If Not frmSystems.ValidNumber(txtXMin.Text, strMin) Then
            TabControl1.SelectedIndex = 3
            txtXMin.Focus()
            Return False
        End If
        If Not frmSystems.ValidNumber(txtXmax.Text, strMax) Then
            TabControl1.SelectedIndex = 3
            txtXmax.Focus()
            Return False
        End If

        'Make sure they are different
        If CDbl(strMin) = CDbl(strMax) And Not mblnPlotMultipleSolutions Then
            ShowMessage(strXMin & " and " & strXmax & " are the same.")
            TabControl1.SelectedIndex = 3
            txtXMin.Focus()
            Return False
        End If

        'Make sure smaller is first
        If CDbl(strMin) > CDbl(strMax) Then
            Dim strTemp As String
            strTemp = strMin
            strMin = strMax
            strMax = strTemp
        End If


        MakeNumberPretty(strMin)
        MakeNumberPretty(strMax)
        Return True

    End Function

    ''' <summary>
    ''' chkF is not counted; only the six equation boxes are.
    ''' </summary>
    Private Function AnyBoxesChecked() As Boolean
        'Purpose: Return false if no boxes are checked

        If chkU.Checked = True Then Return True
        If chkV.Checked = True Then Return True
        If chkW.Checked = True Then Return True
        If chkX.Checked = True Then Return True
        If chkY.Checked = True Then Return True
        If chkZ.Checked = True Then Return True
        Return False

    End Function

    Private Sub MoveCursorToControl(ByVal target As Control)
        ' Set the Current cursor to move to the middle of the target

        Dim imgX As Integer
        Dim imgY As Integer
        ' Centre in client coordinates. A 100 x 25 control gives (50, 12), since CInt rounds 12.5
        ' to the even 12; PointToScreen then turns it into screen coordinates.
        imgX = CInt(target.Width / 2)
        imgY = CInt(target.Height / 2)
        System.Windows.Forms.Cursor. _
            Position = target.PointToScreen(New Point(imgX, imgY))

    End Sub

    Public Shared Sub ShowMessage(ByVal Message As String)
        'Purpose: Show message to user
        MsgBox(Message, MsgBoxStyle.OkOnly Or MsgBoxStyle.Information, "Systems")
    End Sub

    Private Sub CopyTimesFromParametersToWindow()
        txtTMin.Text = txtT0.Text
        txtTMax.Text = txtT1.Text
    End Sub

    Private Sub CopyTimesFromParametersToWindowBackwards()
        ' Puts t1 first and t0 second, then sorts, so the boxes end in ascending order whichever
        ' of t0 and t1 is larger.
        txtTMin.Text = txtT1.Text
        txtTMax.Text = txtT0.Text
        CheckOrderOfTMinAndTMax()
    End Sub
    Private Sub CheckOrderOfTMinAndTMax()
        'Purpose: If min>max, swap
        Dim strTemp As String

        'Make smaller first
        If CDbl(txtTMin.Text) > CDbl(txtTMax.Text) Then
            strTemp = txtTMin.Text
            txtTMin.Text = txtTMax.Text
            txtTMax.Text = strTemp
        End If

    End Sub
#End Region

    Private Sub chkU_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
                Handles chkZ.CheckedChanged, chkY.CheckedChanged, chkX.CheckedChanged, chkW.CheckedChanged, _
                chkV.CheckedChanged, chkU.CheckedChanged
        'Purpose: Update checked state (now multiple check checks are done
        'in the subroutine CheckCHKsOLD.

        Dim chkCurrentCheckBox As New CheckBox
        Dim intQcurrent As Integer
        ' Runs before the sender is read, so a box whose equation is blank is unchecked first.
        ' Changing Checked raises CheckedChanged, so this handler can re-enter for that box.
        Call CheckCHKsOld()

        'Determine variable to update
        chkCurrentCheckBox = DirectCast(sender, CheckBox)
        ' Maps the box name to its variable index by letter: chkW gives "w", and Asc("w") -
        ' Asc("u") = 2. Only chkU to chkZ are wired to this handler, so the index stays within 0
        ' to 5. A box named outside u to z would give an index out of range.
        intQcurrent = Asc(chkCurrentCheckBox.Name.Replace("chk", "").ToLower.Chars(0)) - Asc("u")

        'Check or uncheck
        If chkCurrentCheckBox.Checked Then
            mSystem.selected(intQcurrent) = True
            mSystem.variables(intQcurrent) = True
        Else
            mSystem.selected(intQcurrent) = False
            mSystem.variables(intQcurrent) = False
        End If
    End Sub

    Private Sub CheckCHKsOld()
        'Purpose: Check all quantities. Uncheck if necessary.

        If txtUDot.Text.Length = 0 Then
            chkU.Checked() = False
        End If

        If txtVDot.Text.Length = 0 Then
            chkV.Checked() = False
        End If

        If txtWDot.Text.Length = 0 Then
            chkW.Checked() = False
        End If

        If txtXDot.Text.Length = 0 Then
            chkX.Checked() = False
        End If

        If txtYDot.Text.Length = 0 Then
            chkY.Checked() = False
        End If

        If txtZDot.Text.Length = 0 Then
            chkZ.Checked() = False
        End If

        If txtFt.Text.Length = 0 Then
            chkF.Checked() = False
        End If
    End Sub

    Private Sub CopyToMSystem()
        'Purpose: Copy all fields to MSystem
        'May be different than initialized values in in the .MUF

        Call CopyEquations()
        Call CopyVariables()
        Call CopyParameters()
        Call CopyInitial()
        Call CopyExpression()
    End Sub

    Private Sub CopyEquations()
        'Purpose: Copy equations from global textboxes to SPB variables
        'May be different than initialized values in in the .MUF

        mSystem.equation(0) = CStr(txtUDot.Text)
        mSystem.equation(1) = CStr(txtVDot.Text)
        mSystem.equation(2) = CStr(txtWDot.Text)
        mSystem.equation(3) = CStr(txtXDot.Text)
        mSystem.equation(4) = CStr(txtYDot.Text)
        mSystem.equation(5) = CStr(txtZDot.Text)

    End Sub

   Private Sub CopyVariables()
        'Purpose: Copy variables from textboxes to SPB variables 
        'May be different than initialized values in in the .MUF
        mSystem.init_variables(0) = CStr(txtU.Text)
        mSystem.init_variables(1) = CStr(txtV.Text)
        mSystem.init_variables(2) = CStr(txtW.Text)
        mSystem.init_variables(3) = CStr(txtX.Text)
        mSystem.init_variables(4) = CStr(txtY.Text)
        mSystem.init_variables(5) = CStr(txtZ.Text)
    End Sub

    Private Sub CopyParameters()
        'Purpose: Copy parameters from textboxes to SPB variables
        'May be different than initialized values in in the .MUF

        mSystem.init_parameters(0) = CStr(txtA.Text)
        mSystem.init_parameters(1) = CStr(txtB.Text)
        mSystem.init_parameters(2) = CStr(txtC.Text)
        mSystem.init_parameters(3) = CStr(txtD.Text)
        mSystem.init_parameters(5) = CStr(txtF.Text)
        mSystem.init_parameters(6) = CStr(txtG.Text)
        mSystem.init_parameters(7) = CStr(txtH.Text)
        mSystem.init_parameters(8) = CStr(txtI.Text)
        mSystem.init_parameters(9) = CStr(txtJ.Text)
        mSystem.init_parameters(10) = CStr(txtK.Text)
        mSystem.init_parameters(11) = CStr(txtL.Text)
        mSystem.init_parameters(12) = CStr(txtM.Text)
        mSystem.init_parameters(13) = CStr(txtN.Text)
        mSystem.init_parameters(14) = CStr(txtO.Text)
        mSystem.init_parameters(15) = CStr(txtP.Text)
        mSystem.init_parameters(16) = CStr(txtQ.Text)
        mSystem.init_parameters(17) = CStr(txtR.Text)

        mSystem.stepsize = txtS.Text

        'Get time points
        mSystem.t_start = txtT0.Text
        mSystem.t_end = txtT1.Text
    End Sub

    Private Sub CopyInitial()
        'Purpose: Copy initial values

        'May be different than initialized values in in the .MUF
        mSystem.t_start = txtT0.Text
        mSystem.t_end = txtT1.Text


    End Sub

    Private Sub CopyExpression()
        'Purpose: Copy expression from textbox to SPB variable

        mSystem.expression = CStr(txtFt.Text)

        'Disable FT button if expression is blank
        If mSystem.expression.Length = 0 Then
            ' Only disables; the button is enabled again in UpdateXYMaxAndMin.
            btnPlotFT.Enabled = False
            mnuPlotFt.Enabled = False
        End If

    End Sub

    Private Sub CheckCHKs()
        'Purpose: Check or uncheck u through f CHKs

        'If textboxes or equations are blank, the function can't be plotted so uncheck
        If txtUDot.Text.Length = 0 Then
            chkU.Checked() = False
        Else
            chkU.Checked() = True
        End If

        If txtVDot.Text.Length = 0 Then
            chkV.Checked() = False
        Else
            chkV.Checked() = True
        End If

        If txtWDot.Text.Length = 0 Then
            chkW.Checked() = False
        Else
            chkW.Checked() = True
        End If

        If txtXDot.Text.Length = 0 Then
            chkX.Checked() = False
        Else
            chkX.Checked() = True
        End If

        If txtYDot.Text.Length = 0 Then
            chkY.Checked() = False
        Else
            chkY.Checked() = True
        End If

        If txtZDot.Text.Length = 0 Then
            chkZ.Checked() = False
        Else
            chkZ.Checked() = True
        End If

        If txtFt.Text.Length = 0 Then
            chkF.Checked() = False
        Else
            chkF.Checked() = True
        End If
    End Sub

    ''' <summary>
    ''' Returns False for text that is empty or holds only spaces.
    ''' </summary>
    Private Function CheckAnythingEntered(ByVal strText As String) As Boolean
        'Purpose: If zero, return false
        strText = frmSystems.RemoveSpaces(strText)
        strText = strText.ToLower
        If strText.Length = 0 Then Return False
        Return True
    End Function

    Private Function ExpressionOK() As Boolean
        'Purpose: Check to see if expression is OK

        Dim strUsedVariables As String

        ' f(t) is optional: a blank box, or one holding only spaces, counts as valid.
        If Not CheckAnythingEntered(txtFt.Text) Then Return True

        If Not frmSystems.EquationValid(txtFt.Text, mExpression) Then

            txtFt.Focus()
            Return False
        End If

        'Get and set the parameters used in the equation.
        strUsedVariables = mExpression.GetUsedVariables
        ' These marks are cleared and rebuilt when AllVariablesOK runs afterwards in
        ' UpdateParameters.
        GetParameters(strUsedVariables)
        Return True

    End Function

    Private Function SExists( _
            ByVal whichEqn As Integer, ByVal txtText As TextBox, _
            ByRef strTest As String) As Boolean
        'Purpose: Determine whether 's' is in the used variable
        'Purpose: If so, display message, return true

        strTest = (mEquation(whichEqn).GetUsedVariables)
        ' Any "s" in the used-variable string rejects the equation; otherwise GetParameters would
        ' map it to index 18.
        If strTest.IndexOf("s", 0) <> -1 Then
            ShowMessage _
                ("The function contains the invalid parameter 's'.")
            txtText.Focus()
            Return True
        End If

        Return False

    End Function

    Private Function SExists(ByVal txtText As TextBox, _
            ByRef strTest As String) As Boolean
        'Purpose: Determine whether 's' is in the used variable
        'Purpose: If so, display message, return true
        If Not mExpression.SetEquation(txtText.Text) Then
            ShowMessage(mExpression.GetErrorMessage)
            txtText.Focus()
            Return True
        End If

        strTest = (mExpression.GetUsedVariables)
        If strTest.IndexOf("s", 0) <> -1 Then
            ShowMessage _
                ("The function contains the invalid parameter s.")
            txtText.Focus()
            Return True
        End If

        Return False

    End Function

    Private Function AllVariablesOK() As Boolean
        'Purpose: Make sure all needed variables and parameters are defined
        'Purpose: Set parameters and variables arrays

        SetSomeEquations()

        Dim intQ As Integer
        Dim strUsedVariables As String = ""
        Dim strTemp As String

        'Make sure no function contains s
        If SExists(0, txtUDot, strTemp) Then Return False
        ' Collects the used letters of all six equations and of f(t), so a variable used only in
        ' f(t) is still marked and still needs its own equation.
        strUsedVariables &= strTemp
        If SExists(1, txtVDot, strTemp) Then Return False
        strUsedVariables &= strTemp
        If SExists(2, txtWDot, strTemp) Then Return False
        strUsedVariables &= strTemp
        If SExists(3, txtXDot, strTemp) Then Return False
        strUsedVariables &= strTemp
        If SExists(4, txtYDot, strTemp) Then Return False
        strUsedVariables &= strTemp
        If SExists(5, txtZDot, strTemp) Then Return False
        strUsedVariables &= strTemp
        If SExists(txtFt, strTemp) Then Return False
        strUsedVariables &= strTemp

        'Then check to see if all equations are defined
        If Not EquationsDefined(strUsedVariables) Then Return False

        'Set all parameters and variables to false
        For intQ = 0 To 19
            mSystem.parameters(intQ) = False
        Next
        For intQ = 0 To 5
            mSystem.variables(intQ) = False
        Next

        'Check variables
        GetVariables(strUsedVariables)

        'Check parameters
        GetParameters(strUsedVariables)
        Return True

    End Function

    Public Shared Sub GetParameters(ByVal strTest As String)
        Dim intQ As Integer

        For intQ = 0 To strTest.Length() - 1
            'If the character appears from a - s, set the corresponding
            'parameter to true  
            If strTest(intQ) >= "a"c And strTest(intQ) <= "s"c Then
                ' Letters a to s map to 0 to 18, e.g. "c" gives 2. Other characters, including t
                ' and u to z, are ignored.
                mSystem.parameters(Asc(strTest(intQ)) - Asc("a")) = True
            End If
        Next

    End Sub

    Public Shared Sub GetVariables(ByVal strTest As String)
        Dim intQ As Integer

        For intQ = 0 To strTest.Length() - 1
            'If the character appears from u - z, set the corresponding
            'VARIABLE to TRUE
            If strTest(intQ) >= "u"c And strTest(intQ) <= "z"c Then
                ' Letters u to z map to 0 to 5, e.g. "x" gives 3. Parameter letters and t are
                ' ignored.
                mSystem.variables(Asc(strTest(intQ)) - Asc("u")) = True
            End If
        Next
    End Sub

    Private Function EquationsDefined(ByVal allVariables As String) As Boolean
        'Purpose: Make sure equations are defined

        Dim strMessage1 As String = "The variable '"
        ' For x the message reads: The variable 'x' is used, but 'dx/dt' is undefined.
        Dim strMessage2 As String = "' is used, but 'd"
        Dim strMessage3 As String = "/dt' is undefined."

        'Check to make sure all equations are defined
        If allVariables.IndexOf("u", 0) <> -1 Then
            If txtUDot.Text.Length = 0 Then
                ShowMessage(strMessage1 & "u" & strMessage2 & "u" _
                    & strMessage3)
                txtUDot.Focus()
                Return False
            End If
        End If

        If allVariables.IndexOf("v", 0) <> -1 Then
            If txtVDot.Text.Length = 0 Then
                ShowMessage(strMessage1 & "v" & strMessage2 & "v" _
                    & strMessage3)
                txtVDot.Focus()
                Return False
            End If
        End If

        If allVariables.IndexOf("w", 0) <> -1 Then
            If txtWDot.Text.Length = 0 Then
                ShowMessage(strMessage1 & "w" & strMessage2 & "w" _
                    & strMessage3)
                txtWDot.Focus()
                Return False
            End If
        End If

        If allVariables.IndexOf("x", 0) <> -1 Then
            If txtXDot.Text.Length = 0 Then
                ShowMessage(strMessage1 & "x" & strMessage2 & "x" _
                    & strMessage3)
                txtXDot.Focus()
                Return False
            End If
        End If

        If allVariables.IndexOf("y", 0) <> -1 Then
            If txtYDot.Text.Length = 0 Then
                ShowMessage(strMessage1 & "y" & strMessage2 & "y" _
                    & strMessage3)
                txtYDot.Focus()
                Return False
            End If
        End If

        If allVariables.IndexOf("z", 0) <> -1 Then
            If txtZDot.Text.Length = 0 Then
                ShowMessage(strMessage1 & "z" & strMessage2 & "z" _
                    & strMessage3)
                txtZDot.Focus()
                Return False
            End If
        End If

        Return True

    End Function

    Private Function ParameterOK(ByVal txtParameter As TextBox, _
            ByVal strName As String) As Boolean
        'Purpose: Check to see if a parameter has been defined

        Dim strParameter As String

        strParameter = frmSystems.RemoveSpaces _
            (txtParameter.Text)

        If txtParameter.Text.Length = 0 Then
            ShowMessage("Please give the parameter '" & strName & _
                "' a value.")
            ' Selects the parameters tab before Focus, since a control on a hidden tab page cannot
            ' take focus.
            TabControl1.SelectedIndex = 1
            txtParameter.Focus()
            Return False
        End If
        Return True

    End Function

End Class

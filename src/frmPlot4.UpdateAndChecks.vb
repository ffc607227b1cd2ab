' Validates the plot form's inputs and copies them into the shared mSystem record before a plot is
' computed. UpdateParameters runs a fixed chain of checks: time limits, step size, parameter
' values, initial values, the f(t) expression, then the letters used by all the equations. It
' stops at the first failure, after showing a message and putting focus on the offending box. Only
' when every check passes are the check boxes re-derived from the equation boxes and the text
' boxes copied into mSystem. The selected, variables and parameters flag arrays in mSystem are
' shared state: AllVariablesOK rebuilds them from the parsed equations, ParametersHaveValues reads
' them, and the check-box handlers rewrite selected and variables.
Partial Public Class frmPlot4
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "
#Region " My Globals "
#End Region

#End Region

    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''


    Public Shared Function StepSizeHasValue(ByVal temptxtS As TextBox) As Boolean
        ' Spaces are stripped and written back into the box, so the caller sees the cleaned text
        ' even when validation then fails.
        temptxtS.Text = frmSystems.RemoveSpaces(temptxtS.Text)

        'The step size cannot be 0.
        Dim strNumber As String
        If temptxtS.Text.Length = 0 Then
            ' An empty box is refused with a plain MsgBox rather than ShowMessage, so this message
            ' has no "Systems" caption.
            MsgBox("Please enter a value for 's'.")
            temptxtS.Focus()
            Return False
        Else
            ' ValidNumber fills strNumber with the parsed form, which is used only for the minimum
            ' test; the box text is what is stored later.
            If Not frmSystems.ValidNumber(temptxtS.Text, strNumber) Then
                temptxtS.Focus()
                Return False 'Not a valid number.
            End If

            'Note: 0.00001 -> 0.00000999999999999999904811548220255949261057170669548213481903076171875
            '15 seems to be the maximum number of significant figures you may have.
            If CDbl(strNumber) < CDbl("0.00001") Then
                ' Anything under the minimum, including zero and negatives, is replaced by
                ' 0.00001; for example "0.000001" becomes "0.00001". False is still returned, so
                ' the caller's update chain stops and has to be run again with the new value.
                MsgBox("The step size is smaller than 0.00001 and has been reset to 0.00001.")
                temptxtS.Text = CStr("0.00001") 'Should now equal 0.00000999999999999999904811548220255949261057170669548213481903076171875.
                temptxtS.Focus()
                Return False 'Not a valid number.
            End If

            ' The cleaned box text, not the parsed strNumber, is what goes into mSystem.stepsize.
            mSystem.stepsize = temptxtS.Text
        End If
        Return True 'Number and so valid.

    End Function
    '-----------NON-GENERIC GLOBALS------------

#Region " Input Compute Output "


#Region " Update, check CHKs, copy around etc... "


    ''' <summary>
    ''' Runs the checks in order and returns at the first failure, which can leave mSystem partly
    ''' updated: t_start and t_end are written as soon as the limits pass, even if a later check
    ''' fails. ParametersHaveValues reads the parameters flags left by the previous AllVariablesOK
    ''' pass, because AllVariablesOK runs only further down this chain.
    ''' </summary>
    Private Sub UpdateParameters()
        Dim TMin, tMax As String

        ' LimitsOK only checks here; the times stored below come straight from the text boxes, so
        ' a t0 larger than t1 is stored as typed.
        If Not LimitsOK(txtT0, txtT1, "t0", "t1", tMax, TMin) Then Exit Sub

        mSystem.t_start = txtT0.Text
        mSystem.t_end = txtT1.Text

        If Not StepSizeHasValue(txtS) Then Exit Sub

        If Not ParametersHaveValues() Then Exit Sub

        If Not InitialValuesOK() Then Exit Sub
        If Not ExpressionOK() Then Exit Sub

        If Not AllVariablesOK() Then Exit Sub

        'Update CHKs
        CheckCHKs()
        ' CheckCHKs, just above, ticks each check box exactly when its equation box has text.
        ' UpdateCHKs then copies those ticks into selected and variables, overwriting the
        ' variables flags that AllVariablesOK has just set from the parsed letters.
        UpdateCHKs()

        ' Copying happens only after every check has passed, so this method never copies equations
        ' from a failed validation.
        CopyToMSystem()

    End Sub

    ''' <summary>
    ''' Runs the same chain as UpdateParameters, except that the step size is checked with
    ''' frmSystems.StepSizeHasValue instead of this class's shared copy.
    ''' </summary>
    Private Sub UpdateParametersAndCBOs()
        Dim TMin, tMax As String

        If Not LimitsOK(txtT0, txtT1, "t0", "t1", tMax, TMin) Then Exit Sub

        mSystem.t_start = txtT0.Text
        mSystem.t_end = txtT1.Text

        If Not frmSystems.StepSizeHasValue(txtS) Then Exit Sub

        If Not ParametersHaveValues() Then Exit Sub

        If Not InitialValuesOK() Then Exit Sub
        If Not ExpressionOK() Then Exit Sub

        If Not AllVariablesOK() Then Exit Sub

        'Update CHKs
        CheckCHKs()
        UpdateCHKs()

        CopyToMSystem()

    End Sub

    ''' <summary>
    ''' Each of the six check boxes u..z maps to index 0..5 of selected and variables. A ticked box
    ''' also enables the matching initial-value box, so starting values can be edited only for
    ''' active equations.
    ''' </summary>
    Private Sub UpdateCHKs()
        If chkU.Checked Then
            '#########################################################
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

    ''' <summary>
    ''' Only guards against an empty selection: with no check box ticked it warns and switches the
    ''' tab control to page index 2; otherwise it does nothing.
    ''' </summary>
    Private Sub UpdateCBOs()
        If Not AnyBoxesChecked() Then
            ShowMessage("No ODEs selected.")
            TabControl1.SelectedIndex = 2

            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Writes the end values of the last run back as the new starting values, both in
    ''' mSystem.init_variables and in the text boxes, so the next run continues from where this one
    ''' stopped. Variables that are not selected keep their old values.
    ''' </summary>
    Private Sub UpdateFinalValues()
        Dim strTemp As String
        Dim j As Integer
        For j = 0 To 5 'For each variable.
            If mSystem.selected(j) Then
                ' Each value is formatted through FormatNumbers with 15 as its second argument,
                ' then trailing zeros are stripped before it is stored.
                Dim objFormatNumbers As New FormatNumbers(mFinalVariableValues(j), 15)
                strTemp = objFormatNumbers.NumberToString
                strTemp = frmSystems.StripTrailingZeros(strTemp)
                mSystem.init_variables(j) = strTemp
                Select Case j
                    Case 0 'u
                        txtU.Text = strTemp
                    Case 1 'v
                        txtV.Text = strTemp
                    Case 2 'w
                        txtW.Text = strTemp
                    Case 3 'x
                        txtX.Text = strTemp
                    Case 4 'y
                        txtY.Text = strTemp
                    Case 5 'z
                        txtZ.Text = strTemp
                End Select ' Case selected
            End If
        Next j
    End Sub

    ''' <summary>
    ''' Returns the two limits through strMin and strMax in ascending order; the text boxes
    ''' themselves are not changed. Empty boxes and non-numbers fail, with focus on the bad box and
    ''' the tab control on page index 3.
    ''' </summary>
    Private Function LimitsOK(ByVal txtXMin As TextBox, ByVal txtXmax As TextBox, ByVal strXMin As String, ByVal strXmax As String, ByRef strMin As String, ByRef strMax As String) As Boolean
        If txtXMin.Text.Length = 0 Then
            ShowMessage("Please define " & strXMin & ".")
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

        ' Equal limits are refused unless mblnPlotMultipleSolutions is set.
        If CDbl(strMin) = CDbl(strMax) And Not mblnPlotMultipleSolutions Then
            'Do not plot if multiple solutions being plotted!!
            ShowMessage(strXMin & " and " & strXmax & " are the same.")
            TabControl1.SelectedIndex = 3
            txtXMin.Focus()
            Return False

        End If

        'Swap:
        If CDbl(strMin) > CDbl(strMax) Then
            ' Only the returned strings are swapped: t0 = 5 and t1 = 2 give strMin "2" and strMax
            ' "5".
            Dim temp As String
            temp = strMin
            strMin = strMax
            strMax = temp
        End If

        MakeNumberPretty(strMin)
        MakeNumberPretty(strMax)

        Return True
    End Function

    ''' <summary>
    ''' Checks the six ODE boxes u..z in order. chkF is not included, so an f(t) expression alone
    ''' does not count as a selection.
    ''' </summary>
    Private Function AnyBoxesChecked() As Boolean
        If chkU.Checked Then Return True
        If chkV.Checked Then Return True
        If chkW.Checked Then Return True
        If chkX.Checked Then Return True
        If chkY.Checked Then Return True
        If chkZ.Checked Then Return True

        'No CHKs are selected.
        Return False

    End Function


    ''' <summary>
    ''' Moves the mouse to the centre of the control: for a 100 by 20 control, the client point (50,
    ''' 10) is converted to screen coordinates.
    ''' </summary>
    Private Sub MoveCursorToControl(ByVal target As Control)
        System.Windows.Forms.Cursor.Position = target.PointToScreen(New Point(CInt(target.Width * 0.5), CInt(target.Height * 0.5)))
    End Sub

    ''' <summary>
    ''' Shared, so shared methods can call it without an instance; every message shown through it
    ''' uses the caption "Systems" and the information icon.
    ''' </summary>
    Public Shared Sub ShowMessage(ByVal Message As String)
        MsgBox(Message, MsgBoxStyle.Information, "Systems")
    End Sub

    ''' <summary>
    ''' Copies the parameter page's t0 and t1 straight into the window's t min and t max, with no
    ''' ordering or number check.
    ''' </summary>
    Private Sub CopyTimesFromParametersToWindow()
        txtTMin.Text = txtT0.Text
        txtTMax.Text = txtT1.Text
    End Sub

    ''' <summary>
    ''' Copies the times crosswise, t1 into t min and t0 into t max, and then reorders them. For t0
    ''' = 0 and t1 = 10, t min is first 10 and t max 0; the swap restores t min 0 and t max 10.
    ''' </summary>
    Private Sub CopyTimesFromParametersToWindowBackwards()
        txtTMin.Text = txtT1.Text
        txtTMax.Text = txtT0.Text

        'Adjust so that "t min" is less than "t max".
        CheckOrderOfTMinAndTMax()
    End Sub

    ''' <summary>
    ''' Both boxes must hold text that CDbl can convert; an empty or non-numeric box makes CDbl
    ''' throw. Equal values are left as they are.
    ''' </summary>
    Private Sub CheckOrderOfTMinAndTMax()
        If CDbl(txtTMin.Text) > CDbl(txtTMax.Text) Then
            Dim temp As String
            temp = txtTMin.Text
            txtTMin.Text = txtTMax.Text
            txtTMax.Text = temp
        End If
    End Sub

    ''' <summary>
    ''' One handler serves all six ODE check boxes, and the index comes from the control's name:
    ''' "chkX" becomes "x", and Asc("x") - Asc("u") = 3, so u..z map to 0..5. Renaming a check box
    ''' would break this mapping.
    ''' </summary>
    Private Sub chkU_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkZ.CheckedChanged, chkY.CheckedChanged, chkX.CheckedChanged, chkW.CheckedChanged, chkV.CheckedChanged, chkU.CheckedChanged
        Dim chk As New CheckBox
        Dim idx As Integer
        Dim strName As String
        Dim strIndex As String

        'Copy CHKs to boolean values.
        CheckCHKsOld()

        ' CheckCHKsOld, called first, unticks boxes whose equation is empty. Changing Checked
        ' raises CheckedChanged again for that box, so this handler can run for another index
        ' before it carries on with sender.
        chk = CType(sender, CheckBox)
        strName = chk.Name

        strIndex = strName.Replace("chk", "").ToLower()
        idx = Asc(strIndex.Chars(0)) - CInt(Asc("u"))

        '#########################################################
        If chk.Checked Then
            mSystem.selected(idx) = True
            mSystem.variables(idx) = True
        Else
            mSystem.selected(idx) = False
            mSystem.variables(idx) = False
        End If

    End Sub


    ''' <summary>
    ''' Only ever unticks: a box with an empty equation, or chkF with an empty f(t) box, is cleared,
    ''' but a filled box is left as the user set it. CheckCHKs, by contrast, also ticks.
    ''' </summary>
    Private Sub CheckCHKsOld()
        If txtUDot.Text.Length = 0 Then
            chkU.Checked = False
        End If

        If txtVDot.Text.Length = 0 Then
            chkV.Checked = False
        End If

        If txtWDot.Text.Length = 0 Then
            chkW.Checked = False
        End If

        If txtXDot.Text.Length = 0 Then
            chkX.Checked = False
        End If

        If txtYDot.Text.Length = 0 Then
            chkY.Checked = False
        End If

        If txtZDot.Text.Length = 0 Then
            chkZ.Checked = False
        End If

        If txtFt.Text.Length = 0 Then
            chkF.Checked = False
        End If

    End Sub

    ''' <summary>
    ''' Copies every page into mSystem in one pass. t_start and t_end are written by both
    ''' CopyParameters and CopyInitial, with the same values.
    ''' </summary>
    Private Sub CopyToMSystem()
        CopyEquations()
        CopyVariables()
        CopyParameters()
        CopyInitial()
        CopyExpression()
    End Sub

    Private Sub CopyEquations()
        mSystem.equation(0) = txtUDot.Text
        mSystem.equation(1) = txtVDot.Text
        mSystem.equation(2) = txtWDot.Text
        mSystem.equation(3) = txtXDot.Text
        mSystem.equation(4) = txtYDot.Text
        mSystem.equation(5) = txtZDot.Text
    End Sub

    Private Sub CopyVariables()
        mSystem.init_variables(0) = txtU.Text
        mSystem.init_variables(1) = txtV.Text
        mSystem.init_variables(2) = txtW.Text
        mSystem.init_variables(3) = txtX.Text
        mSystem.init_variables(4) = txtY.Text
        mSystem.init_variables(5) = txtZ.Text

    End Sub

    ''' <summary>
    ''' Parameter slots 0 to 3 and 5 to 17 take the boxes a–d and f–r; slot 4 is not written here.
    ''' The step size and time limits are copied raw, without the checks that StepSizeHasValue and
    ''' LimitsOK apply.
    ''' </summary>
    Private Sub CopyParameters()
        mSystem.init_parameters(0) = txtA.Text
        mSystem.init_parameters(1) = txtB.Text
        mSystem.init_parameters(2) = txtC.Text
        mSystem.init_parameters(3) = txtD.Text

        mSystem.init_parameters(5) = txtF.Text
        mSystem.init_parameters(6) = txtG.Text
        mSystem.init_parameters(7) = txtH.Text
        mSystem.init_parameters(8) = txtI.Text
        mSystem.init_parameters(9) = txtJ.Text
        mSystem.init_parameters(10) = txtK.Text
        mSystem.init_parameters(11) = txtL.Text
        mSystem.init_parameters(12) = txtM.Text
        mSystem.init_parameters(13) = txtN.Text
        mSystem.init_parameters(14) = txtO.Text
        mSystem.init_parameters(15) = txtP.Text
        mSystem.init_parameters(16) = txtQ.Text
        mSystem.init_parameters(17) = txtR.Text
        mSystem.stepsize = txtS.Text
        mSystem.t_start = txtT0.Text
        mSystem.t_end = txtT1.Text
    End Sub

    Private Sub CopyInitial()
        mSystem.t_start = txtT0.Text
        mSystem.t_end = txtT1.Text
    End Sub

    Private Sub CopyExpression()
        mSystem.expression = txtFt.Text

        ' An empty expression disables the f(t) plot button and hides the matching context-menu
        ' entry; nothing here re-enables them when text is present.
        If mSystem.expression.Length = 0 Then
            btnPlotFT.Enabled = False
            HideContextMenuFunction()
        End If

    End Sub

    ''' <summary>
    ''' Makes each check box mirror whether its equation box has text, ticking as well as unticking.
    ''' A box holding only spaces still counts as filled, because no spaces are removed here.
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

#End Region

#Region " Check stuff is valid "
    ''' <summary>
    ''' Spaces are removed before the length test, so a box holding only blanks counts as empty.
    ''' Lowercasing does not change the length.
    ''' </summary>
    Private Function CheckAnythingEntered(ByVal strText As String) As Boolean
        strText = frmSystems.RemoveSpaces(strText)
        strText = strText.ToLower
        If strText.Length = 0 Then
            Return False
        End If

        Return True
    End Function


    ''' <summary>
    ''' The f(t) expression is optional, so an empty box passes. A non-empty one must parse into
    ''' mExpression, and its letters then set parameter flags through GetParameters. The flags are
    ''' not cleared first, so earlier flags stay set.
    ''' </summary>
    Private Function ExpressionOK() As Boolean
        If Not CheckAnythingEntered(txtFt.Text) Then Return True
        If Not frmSystems.EquationValid(txtFt.Text, mExpression) Then
            txtFt.Focus()
            Return False
        End If

        'Must check for tuvxw.
        Dim strUsedVariables As String
        strUsedVariables = mExpression.GetUsedVariables()
        GetParameters(strUsedVariables)

        Return True
    End Function

    ''' <summary>
    ''' Returns True on failure, meaning the letter 's', which StepSizeHasValue uses for the step
    ''' size, appears among the letters used by equation whichEqn. strTest always receives the
    ''' used-letter string, so the caller can accumulate it.
    ''' </summary>
    Private Function SExists(ByVal whichEqn As Integer, ByVal txtText As TextBox, ByRef strTest As String) As Boolean
        strTest = mEquation(whichEqn).GetUsedVariables()
        If strTest.IndexOf("s", 0) <> -1 Then
            ShowMessage("The function contains the invalid parameter 's'.")
            txtText.Focus()
            Return True
        End If

        Return False
    End Function

    Private Function SExists(ByVal txtText As TextBox, ByRef strTest As String) As Boolean
        ' This overload parses the expression itself. A parse error shows the parser's message and
        ' returns True, so the caller stops.
        If Not mExpression.SetEquation(txtText.Text) Then
            ShowMessage(mExpression.GetErrorMessage())
            txtText.Focus()
            Return True
        End If

        ' After a successful parse, this overload also hands back the expression's used letters
        ' through strTest.
        strTest = mExpression.GetUsedVariables()

        If strTest.IndexOf("s", 0) <> -1 Then
            ShowMessage("The function contains the invalid parameter s.")
            txtText.Focus()
            Return True
        End If

        Return False
    End Function

    ''' <summary>
    ''' Builds one string of every letter used across the six equations and f(t), and rejects any
    ''' use of 's'. The string may repeat letters, which does no harm because GetVariables and
    ''' GetParameters only set flags to True. Both flag arrays are cleared first, so only letters
    ''' used now stay marked.
    ''' </summary>
    Private Function AllVariablesOK() As Boolean
        '#########################################################
        SetSomeEquations()

        Dim allVariables As String = ""
        Dim strTest As String
        ' SExists reads mEquation(0..5), and SetSomeEquations is called before these reads.
        If SExists(0, txtUDot, strTest) Then Return False
        allVariables += strTest

        If SExists(1, txtVDot, strTest) Then Return False
        allVariables += strTest

        If SExists(2, txtWDot, strTest) Then Return False
        allVariables += strTest

        If SExists(3, txtXDot, strTest) Then Return False
        allVariables += strTest

        If SExists(4, txtYDot, strTest) Then Return False
        allVariables += strTest

        If SExists(5, txtZDot, strTest) Then Return False
        allVariables += strTest

        ' The f(t) check parses txtFt again into mExpression, even when ExpressionOK has already
        ' done so.
        If SExists(txtFt, strTest) Then Return False
        allVariables += strTest

        ' Every variable letter used anywhere must have its own derivative box filled before the
        ' flags are rebuilt.
        If Not EquationsDefined(allVariables) Then Return False

        Dim i As Integer
        ' Slots 0 to 19 cover the letters a..s, in slots 0..18, written by GetParameters.
        For i = 0 To 19
            mSystem.parameters(i) = False
        Next i
        For i = 0 To 5 'Variables defined, find out which.
            mSystem.variables(i) = False
        Next i

        '#########################################################
        'Redo CHKs.
        GetVariables(allVariables) 'fills the variables array.
        GetParameters(allVariables)

        Return True

    End Function

    ''' <summary>
    ''' Maps each letter a..s to slot Asc(c) - Asc("a"): "k" sets parameters(10) and "s" sets
    ''' parameters(18). Upper-case letters and 't' fall outside this range and GetVariables' u..z
    ''' range, so time is never flagged. This method only sets flags; AllVariablesOK clears them
    ''' beforehand.
    ''' </summary>
    Public Shared Sub GetParameters(ByVal strTest As String)
        '#########################################################
        'Need to set all to false, then make true according to equations.
        Dim i As Integer
        For i = 0 To strTest.Length - 1
            If strTest.Chars(i) >= "a"c And strTest.Chars(i) <= "s"c Then mSystem.parameters(Asc(strTest.Chars(i)) - Asc("a")) = True
        Next i
    End Sub

    ''' <summary>
    ''' Maps u..z to variables slots 0..5, so for example "w" sets slot 2. As with GetParameters,
    ''' flags are only set, never cleared.
    ''' </summary>
    Public Shared Sub GetVariables(ByVal strTest As String)
        '#########################################################
        'Need to set all to false, then make true according to equations.
        Dim i As Integer
        For i = 0 To strTest.Length - 1
            If strTest.Chars(i) >= "u"c And strTest.Chars(i) <= "z"c Then mSystem.variables(Asc(strTest.Chars(i)) - Asc("u")) = True
        Next i
    End Sub

    ''' <summary>
    ''' Checks u..z in order and stops at the first variable used without its derivative box filled.
    ''' For 'u' the message reads "The variable 'u' is used, but 'du/dt' is undefined."
    ''' </summary>
    Private Function EquationsDefined(ByVal allVariables As String) As Boolean
        Dim strU As String = "The variable '"
        Dim strU2 As String = "' is used, but 'd"
        Dim strU3 As String = "/dt' is undefined."

        If allVariables.IndexOf("u", 0) <> -1 Then
            If txtUDot.Text.Length = 0 Then
                ShowMessage(strU & "u" & strU2 & "u" & strU3)
                txtUDot.Focus()
                Return False
            End If
        End If

        If allVariables.IndexOf("v", 0) <> -1 Then
            If txtVDot.Text.Length = 0 Then
                ShowMessage(strU & "v" & strU2 & "v" & strU3)
                txtVDot.Focus()
                Return False
            End If
        End If

        If allVariables.IndexOf("w", 0) <> -1 Then
            If txtWDot.Text.Length = 0 Then
                ShowMessage(strU & "w" & strU2 & "w" & strU3)
                txtWDot.Focus()
                Return False
            End If
        End If

        If allVariables.IndexOf("x", 0) <> -1 Then
            If txtXDot.Text.Length = 0 Then
                ShowMessage(strU & "x" & strU2 & "x" & strU3)
                txtXDot.Focus()
                Return False
            End If
        End If

        If allVariables.IndexOf("y", 0) <> -1 Then
            If txtYDot.Text.Length = 0 Then
                ShowMessage(strU & "y" & strU2 & "y" & strU3)
                txtYDot.Focus()
                Return False
            End If
        End If

        If allVariables.IndexOf("z", 0) <> -1 Then
            If txtZDot.Text.Length = 0 Then
                ShowMessage(strU & "z" & strU2 & "z" & strU3)
                txtZDot.Focus()
                Return False
            End If
        End If

        Return True

    End Function

#End Region

    ''' <summary>
    ''' Only requires a non-empty box after spaces are removed and written back; whether the text is
    ''' a valid number is not checked here.
    ''' </summary>
    Private Function ParameterOK(ByVal txtParameter As TextBox, ByVal strName As String) As Boolean
        txtParameter.Text = frmSystems.RemoveSpaces(txtParameter.Text)
        If txtParameter.Text.Length = 0 Then
            ShowMessage("Please give the parameter '" & strName & "' a value.")
            TabControl1.SelectedIndex = 1
            txtParameter.Focus()
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' An initial value is required only for a variable whose derivative box has text. The boxes
    ''' are checked u..z, and the first missing one stops the check with the tab control on page
    ''' index 1. Spaces are stripped from each initial-value box as it is reached.
    ''' </summary>
    Private Function InitialValuesOK() As Boolean
        'Note that if the box is empty, then the CHK isn't checked so you can't know
        'that some text has been entered.

        '#########################################################
        Dim strInitialValueU As String = "Please enter an initial value for "

        txtU.Text = frmSystems.RemoveSpaces(txtU.Text)
        If txtUDot.Text.Length <> 0 And txtU.Text.Length = 0 Then
            ShowMessage(strInitialValueU & "'u'.")
            TabControl1.SelectedIndex = 1
            txtU.Focus()
            Return False
        End If
        txtV.Text = frmSystems.RemoveSpaces(txtV.Text)
        If txtVDot.Text.Length <> 0 And txtV.Text.Length = 0 Then
            ShowMessage(strInitialValueU & "'v'.")
            TabControl1.SelectedIndex = 1
            txtV.Focus()
            Return False
        End If
        txtW.Text = frmSystems.RemoveSpaces(txtW.Text)
        If txtWDot.Text.Length <> 0 And txtW.Text.Length = 0 Then
            ShowMessage(strInitialValueU & "'w'.")
            TabControl1.SelectedIndex = 1
            txtW.Focus()
            Return False
        End If
        txtX.Text = frmSystems.RemoveSpaces(txtX.Text)
        If txtXDot.Text.Length <> 0 And txtX.Text.Length = 0 Then
            ShowMessage(strInitialValueU & "'x'.")
            TabControl1.SelectedIndex = 1
            txtX.Focus()
            Return False
        End If
        txtY.Text = frmSystems.RemoveSpaces(txtY.Text)
        If txtYDot.Text.Length <> 0 And txtY.Text.Length = 0 Then
            ShowMessage(strInitialValueU & "'y'.")
            TabControl1.SelectedIndex = 1
            txtY.Focus()
            Return False
        End If
        txtZ.Text = frmSystems.RemoveSpaces(txtZ.Text)
        If txtZDot.Text.Length <> 0 And txtZ.Text.Length = 0 Then
            ShowMessage(strInitialValueU & "'z'.")
            TabControl1.SelectedIndex = 1
            txtZ.Focus()
            Return False
        End If

        '#########################################################
        Return True
    End Function

    ''' <summary>
    ''' Walks the parameters flags 0 to 19 and, for each flagged slot with a case below, requires
    ''' its box to be filled and copies its text into init_parameters. Slots 4, 18 and 19 have no
    ''' case, so a flag there passes without a check.
    ''' </summary>
    Private Function ParametersHaveValues() As Boolean
        Dim i As Integer
        For i = 0 To 19
            If mSystem.parameters(i) Then
                Select Case i
                    Case 0
                        If Not ParameterOK(txtA, "a") Then Return False
                        'Copy text to parameters array.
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
        Next i

        Return True
    End Function

#End Region

    ''' <summary>
    ''' Sets the global coordinate flag from the check box. Once mblnOKNow is set, it also flips the
    ''' menu caption between "&amp;Show Coordinates" and "&amp;Hide Coordinates", based on the
    ''' current caption rather than on Checked, and pushes the same text to the context menus of the
    ''' three plot boxes.
    ''' </summary>
    Private Sub chkCoordinates_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkCoordinates.CheckedChanged
        If chkCoordinates.Checked Then
            global_show_coordinates = True
        Else
            global_show_coordinates = False
        End If

        'Update graphs:
        '#########################################################
        If mblnOKNow Then
            If mnuShowCoordinates.Text = "&Show Coordinates" Then
                mnuShowCoordinates.Text = "&Hide Coordinates"
                RenameContext2SubMenuItem(mnuShowCoordinates.Text, pboPlot2)
                RenameContext2SubMenuItem(mnuShowCoordinates.Text, pboPlot3)
                RenameContext2SubMenuItem(mnuShowCoordinates.Text, pboPlot4)
            Else
                mnuShowCoordinates.Text = "&Show Coordinates"
                RenameContext2SubMenuItem(mnuShowCoordinates.Text, pboPlot2)
                RenameContext2SubMenuItem(mnuShowCoordinates.Text, pboPlot3)
                RenameContext2SubMenuItem(mnuShowCoordinates.Text, pboPlot4)
            End If

            ShowContextMenu()
        End If
    End Sub

End Class

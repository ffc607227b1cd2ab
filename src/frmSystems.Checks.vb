' Validates the user's input on the systems form before any numerical run, and keeps the d/dt
' check boxes in step with the equation boxes. The equation text is parsed into EQParser objects:
' mEquation(0..5) for the u..z ODEs, mExpression for f(t), or a scratch parser. The letters each
' parser reports are then turned into shared flags in mSystem: variables(0..5) for u..z and
' parameters(0..19) for a onward. Later checks such as ParametersHaveValues, NoVariablesUsed and
' SelectODEs read those flags, so they only mean something after AllVariablesOK or
' EquationsConsistent has filled them. Numerics runs the checks in a fixed order and stops at the
' first failure, and each failing check has already shown a message and moved focus to the
' offending control.
Option Strict Off
Option Explicit On
Partial Public Class frmSystems
    Inherits System.Windows.Forms.Form

    Private WithEvents F5 As frmFunctionList

#Region "Windows Form Designer generated code "
#End Region

    ''' <summary>
    ''' Parses strEquation into the given parser. On failure it shows the parser's own error text
    ''' and returns False. On success the parser keeps the equation, so the caller can read
    ''' GetUsedVariables from it next.
    ''' </summary>
    Shared Function EquationValid(ByVal strEquation As String, ByVal eqn As EQParser) As Boolean

        If Not eqn.SetEquation(strEquation) Then
            MsgBox(eqn.GetErrorMessage.ToString)
            Return False
        Else
            Return True
        End If

    End Function

    ''' <summary>
    ''' Same check as EquationValid, but always against the shared mExpression parser, so it
    ''' replaces whatever expression that parser held before.
    ''' </summary>
    Shared Function ExpressionValid(ByVal strEquation As String) As Boolean

        If Not mExpression.SetEquation(strEquation) Then
            MsgBox(mExpression.GetErrorMessage.ToString)
            Return False
        Else
            Return True
        End If

    End Function
    ''' <summary>
    ''' Parses into slot WhichEqn of mEquation (0 = u through 5 = z). That slot keeps the parsed
    ''' equation, and SExists later reads its variables from it.
    ''' </summary>
    Shared Function EquationValid(ByVal strEquation As String, ByVal WhichEqn As Integer) As Boolean

        If Not mEquation(WhichEqn).SetEquation(strEquation) Then
            MsgBox(mEquation(WhichEqn).GetErrorMessage.ToString)
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Sets mSystem.variables for each letter u..z found in strTest, using the letter's distance
    ''' from 'u'. For example, "x*y" gives 'x'-'u' = 3 and 'y'-'u' = 4, and '*' is ignored. Flags
    ''' are only ever set here, never cleared, so callers that want a fresh set must clear the array
    ''' first. Upper-case letters fall outside the range and are not counted.
    ''' </summary>
    Shared Sub GetVariables(ByVal strTest As String)

        Dim i As Integer

        For i = 0 To strTest.Length - 1
            If strTest.Chars(i) >= "u"c And _
               strTest.Chars(i) <= "z"c Then
                mSystem.variables(Asc(strTest.Chars(i)) - Asc("u")) = True
            End If
        Next i

    End Sub

    ''' <summary>
    ''' Marks parameters the same way for letters a..s, so 'a' becomes index 0 and 's' becomes index
    ''' 18. No letter maps to index 19. Repeated letters simply set the same flag again.
    ''' </summary>
    Shared Sub GetParameters(ByVal strTest As String)

        Dim i As Integer

        For i = 0 To strTest.Length - 1
            If strTest.Chars(i) >= "a"c And _
               strTest.Chars(i) <= "s"c Then
                mSystem.parameters(Asc(strTest.Chars(i)) - Asc("a")) = True
            End If
        Next i

    End Sub
    ''' <summary>
    ''' Requires an initial value for every state variable whose d/dt box has text. The boxes are
    ''' checked in u..z order, and the first missing one gets the message and the focus. Spaces are
    ''' stripped from each initial-value box in place before the test, so a box holding only blanks
    ''' counts as empty and stays emptied.
    ''' </summary>
    Private Function InitialValuesOK() As Boolean
        Dim strMessage As String = "Please enter an initial value for "

        'check u
        txtU.Text = RemoveSpaces(txtU.Text)
        ' Not binds tighter than And here, so this reads "ODE text present and initial value
        ' empty". An ODE with no text needs no initial value.
        If Not txtUDot.Text.Length() = 0 And txtU.Text.Length() = 0 Then
            ShowMessage(strMessage & "'u'.")
            txtU.Focus()
            Return False
        End If

        'check v
        txtV.Text = RemoveSpaces(txtV.Text)
        If Not txtVDot.Text.Length() = 0 And txtV.Text.Length() = 0 Then
            ShowMessage(strMessage & "'v'.")
            txtV.Focus()
            Return False
        End If

        'check w
        txtW.Text = RemoveSpaces(txtW.Text)
        If Not txtWDot.Text.Length() = 0 And txtW.Text.Length() = 0 Then
            ShowMessage(strMessage & "'w'.")
            txtW.Focus()
            Return False
        End If

        'check x
        txtX.Text = RemoveSpaces(txtX.Text)
        If Not txtXDot.Text.Length() = 0 And txtX.Text.Length() = 0 Then
            ShowMessage(strMessage & "'x'.")
            txtX.Focus()
            Return False
        End If

        'check y
        txtY.Text = RemoveSpaces(txtY.Text)
        If Not txtYDot.Text.Length() = 0 And txtY.Text.Length() = 0 Then
            ShowMessage(strMessage & "'y'.")
            txtY.Focus()
            Return False
        End If

        'check z
        txtZ.Text = RemoveSpaces(txtZ.Text)
        If Not txtZDot.Text.Length() = 0 And txtZ.Text.Length() = 0 Then
            ShowMessage(strMessage & "'z'.")
            txtZ.Focus()
            Return False
        End If

        Return True

    End Function
    ''' <summary>
    ''' Passing True unlocks all six ODE boxes and the f(t) box for editing, and passing False makes
    ''' them read-only.
    ''' </summary>
    Private Sub EditODEs(ByVal how As Boolean)
        'This sub allows you to edit the equations
        txtUDot.ReadOnly = Not how
        txtVDot.ReadOnly = Not how
        txtWDot.ReadOnly = Not how
        txtXDot.ReadOnly = Not how
        txtYDot.ReadOnly = Not how
        txtZDot.ReadOnly = Not how
        txtFt.ReadOnly = Not how

    End Sub
    ''' <summary>
    ''' An f(t) box that is empty or only spaces is accepted as "no expression". Otherwise the text
    ''' must parse into mExpression, and the parameter letters it uses are then added to
    ''' mSystem.parameters without clearing the earlier flags.
    ''' </summary>
    Private Function ExpressionOK() As Boolean
        Dim strTest As String

        If Not CheckAnythingEntered(txtFt.Text()) Then Return True
        If Not EquationValid(txtFt.Text(), mExpression) Then
            txtFt.Focus()
            Return False
        End If

        strTest = mExpression.GetUsedVariables()
        GetParameters(strTest)

        Return True

    End Function
    ''' <summary>
    ''' The result is inverted: True means the t range is missing or unusable, and False means both
    ''' ends are valid numbers that differ. ValidNumber fills T0 and T1, and those are then compared
    ''' numerically. So "0" and "0.0" count as equal and are rejected, while "0" and "1" pass.
    ''' </summary>
    Private Function NoTsDefined() As Boolean
        Dim T0 As String
        Dim T1 As String

        If txtT0.Text.Length = 0 Then
            ShowMessage("Please define an initial 't'.") : txtT0.Focus() : Return True
        End If

        If txtT1.Text.Length = 0 Then
            ShowMessage("Please define a final 't'.") : txtT1.Focus() : Return True
        End If

        If Not ValidNumber(txtT0.Text(), T0) Then Return True
        If Not ValidNumber(txtT1.Text(), T1) Then Return True

        If Not CDbl(T0) = CDbl(T1) Then Return False
        ShowMessage("The initial and final t's must be different.")
        txtT1.Focus()
        Return True

    End Function

    ''' <summary>
    ''' Returns whether anything but spaces was entered. Lower-casing does not change the length, so
    ''' only the space removal affects the result.
    ''' </summary>
    Private Function CheckAnythingEntered(ByVal strText As String) As Boolean

        strText = RemoveSpaces(strText)
        strText = strText.ToLower

        If strText.Length = 0 Then
            Return False
        Else
            Return True
        End If

    End Function
    ''' <summary>
    ''' Unlike the string overload, this one writes the space-stripped, lower-cased text back into
    ''' the box, so the user sees the normalised text afterwards.
    ''' </summary>
    Private Function CheckAnythingEntered(ByVal txtText As TextBox) As Boolean

        txtText.Text = RemoveSpaces(txtText.Text)
        txtText.Text = txtText.Text.ToLower

        If txtText.Text.Length = 0 Then
            Return False
        Else
            Return True
        End If

    End Function
    ''' <summary>
    ''' An empty box passes without parsing, so mEquation(whichEqn) keeps whatever it held before.
    ''' Text that fails to parse gets the focus so the user can correct it.
    ''' </summary>
    Private Function EquationOK(ByVal txtText As TextBox, ByVal whichEqn As Integer) As Boolean

        If txtText.Text.Length() = 0 Then
            Return True
        End If

        If Not EquationValid(txtText.Text(), whichEqn) Then
            txtText.Focus()
            Return False
        End If

        Return True

    End Function
    ''' <summary>
    ''' The used-variable strings from the six ODE slots and from f(t) are concatenated into one
    ''' string. For example, "u*a" and "x+b" become "u*ax+b", which then drives both the flag arrays
    ''' and the EquationsDefined check.
    ''' </summary>
    Private Function AllVariablesOK() As Boolean
        'This function sets a string consisting of all the variables and
        'parameters used in the equations, and then tests that they have 
        'values.

        Dim strTotalEqn As String
        Dim strTest As String
        Dim i As Integer

        strTotalEqn = ""

        ' SExists returns True when it finds the forbidden letter 's', which is the name the step
        ' size is requested under. The mEquation slots must already hold the current text, because
        ' SExists reads them without re-parsing.
        If SExists(0, txtUDot, strTest) Then Return False
        strTotalEqn = strTotalEqn & strTest
        If SExists(1, txtVDot, strTest) Then Return False
        strTotalEqn = strTotalEqn & strTest
        If SExists(2, txtWDot, strTest) Then Return False
        strTotalEqn = strTotalEqn & strTest
        If SExists(3, txtXDot, strTest) Then Return False
        strTotalEqn = strTotalEqn & strTest
        If SExists(4, txtYDot, strTest) Then Return False
        strTotalEqn = strTotalEqn & strTest
        If SExists(5, txtZDot, strTest) Then Return False
        strTotalEqn = strTotalEqn & strTest
        ' The f(t) overload re-parses the text box into mExpression before reading its letters, so
        ' a parse error also stops here.
        If SExists(txtFt, strTest) Then Return False
        strTotalEqn = strTotalEqn & strTest

        ' Every state letter that appears anywhere must have its own d/dt text, or the system
        ' would refer to an undefined variable.
        If Not EquationsDefined(strTotalEqn) Then Return False

        'set the parameters and variables to false:
        For i = 0 To 19
            mSystem.parameters(i) = False
        Next i
        For i = 0 To 5
            mSystem.variables(i) = False
        Next i

        'set the variable and parameter true values.
        GetVariables(strTotalEqn)
        GetParameters(strTotalEqn)

        Return True

    End Function
    ''' <summary>
    ''' Looks only at the parameter flags, not the state variables, and returns True when no
    ''' parameter letter is marked.
    ''' </summary>
    Private Function NoVariablesUsed() As Boolean
        Dim i As Integer

        For i = 0 To 19
            If mSystem.parameters(i) = True Then Return False
        Next i

        Return True

    End Function
    ''' <summary>
    ''' For each state letter found in allVariables whose check box is clear, the user is asked
    ''' whether to tick it. Answering Yes sets Checked, which fires chkU_CheckedChanged and updates
    ''' mSystem.selected and mSystem.variables. Answering No moves focus to that box and returns
    ''' False.
    ''' </summary>
    Private Function CHKsDefined(ByVal allVariables As String) As Boolean
        'Check that the df/dt chks for used variables are 
        'selected.

        If allVariables.IndexOf("u", 0) <> -1 Then
            If Not chkU.Checked Then
                If MessageCheckCHK("u") Then
                    chkU.Checked = True
                Else
                    chkU.Focus()
                    Return False
                End If
            End If

        End If

        If allVariables.IndexOf("v", 0) <> -1 Then
            If Not chkV.Checked Then
                If MessageCheckCHK("v") Then
                    chkV.Checked = True
                Else
                    chkV.Focus()
                    Return False
                End If
            End If
        End If

        If allVariables.IndexOf("w", 0) <> -1 Then
            If Not chkW.Checked Then
                If MessageCheckCHK("w") Then
                    chkW.Checked = True
                Else
                    chkW.Focus()
                    Return False
                End If
            End If
        End If

        If allVariables.IndexOf("x", 0) <> -1 Then
            If Not chkX.Checked Then
                If MessageCheckCHK("x") Then
                    chkX.Checked = True
                Else
                    chkX.Focus()
                    Return False
                End If
            End If
        End If

        If allVariables.IndexOf("y", 0) <> -1 Then
            If Not chkY.Checked Then
                If MessageCheckCHK("y") Then
                    chkY.Checked = True
                Else
                    chkY.Focus()
                    Return False
                End If
            End If
        End If

        If allVariables.IndexOf("z", 0) <> -1 Then
            If Not chkZ.Checked Then
                If MessageCheckCHK("z") Then
                    chkZ.Checked = True
                Else
                    chkZ.Focus()
                    Return False
                End If
            End If
        End If

        Return True

    End Function
    Shared Function MessageCheckCHK(ByVal strText As String) As Boolean
        Dim strMessage As String

        strMessage = "The variable " & strText & " is used, but d" & strText & "/dt is not selected. Should I select it?"
        If MsgBox(strMessage, MsgBoxStyle.YesNo, mstrTITLE) = MsgBoxResult.Yes Then
            Return True
        Else
            Return False
        End If

    End Function
    ''' <summary>
    ''' Tests the raw text length without stripping spaces, so a box holding only blanks passes
    ''' here. The letters are scanned u..z, and the first undefined one gets the message and the
    ''' focus.
    ''' </summary>
    Private Function EquationsDefined(ByVal allVariables As String) As Boolean
        'Check that the equations for u v w x y z are defined.

        If allVariables.IndexOf("u", 0) <> -1 Then
            If txtUDot.Text.Length() = 0 Then
                ShowMessage("The variable '" & "u" & "' is used, but 'd" & "u" & "/dt' is undefined.")
                txtUDot.Focus()
                Return False
            End If
        End If

        If allVariables.IndexOf("v", 0) <> -1 Then
            If txtVDot.Text.Length() = 0 Then
                ShowMessage("The variable '" & "v" & "' is used, but 'd" & "v" & "/dt' is undefined.")
                txtVDot.Focus()
                Return False
            End If
        End If

        If allVariables.IndexOf("w", 0) <> -1 Then
            If txtWDot.Text.Length() = 0 Then
                ShowMessage("The variable '" & "w" & "' is used, but 'd" & "w" & "/dt' is undefined.")
                txtWDot.Focus()
                Return False
            End If
        End If

        If allVariables.IndexOf("x", 0) <> -1 Then
            If txtXDot.Text.Length() = 0 Then
                ShowMessage("The variable '" & "x" & "' is used, but 'd" & "x" & "/dt' is undefined.")
                txtXDot.Focus()
                Return False
            End If
        End If

        If allVariables.IndexOf("y", 0) <> -1 Then
            If txtYDot.Text.Length() = 0 Then
                ShowMessage("The variable '" & "y" & "' is used, but 'd" & "y" & "/dt' is undefined.")
                txtYDot.Focus()
                Return False
            End If
        End If

        If allVariables.IndexOf("z", 0) <> -1 Then
            If txtZDot.Text.Length() = 0 Then
                ShowMessage("The variable '" & "z" & "' is used, but 'd" & "z" & "/dt' is undefined.")
                txtZDot.Focus()
                Return False
            End If
        End If

        Return True

    End Function
    ''' <summary>
    ''' The result is inverted: True means 's' was found and the caller must stop. strTest is always
    ''' filled with the slot's used letters so the caller can append them, even when the result is
    ''' False.
    ''' </summary>
    Private Function SExists(ByVal whichEqn As Integer, ByVal txtText As TextBox, ByRef strTest As String) As Boolean
        'Check 1
        'Check if the parameter s is in the equations or ODEs
        'in other words, disallow it
        strTest = mEquation(whichEqn).GetUsedVariables
        If strTest.IndexOf("s", 0) <> -1 Then
            ShowMessage("The function contains the invalid parameter 's'.")
            txtText.Focus()
            Return True
        End If

        Return False

    End Function
    ''' <summary>
    ''' Parses txtText into mExpression first. A parse error is reported through ShowMessage, not
    ''' MsgBox, and is treated the same as finding 's', with a result of True.
    ''' </summary>
    Private Function SExists(ByVal txtText As TextBox, ByRef strTest As String) As Boolean

        'Check 1
        'Check if the parameter s is in the equations or ODEs
        'in other words, disallow it
        If Not mExpression.SetEquation(txtText.Text) Then
            ShowMessage(mExpression.GetErrorMessage)
            txtText.Focus()
            Return True
        End If

        strTest = mExpression.GetUsedVariables
        If strTest.IndexOf("s", 0) <> -1 Then
            ShowMessage("The function contains the invalid parameter s.")
            txtText.Focus()
            Return True
        End If

        Return False

    End Function
    ''' <summary>
    ''' Unchecking a box that was ticked fires the shared CheckedChanged handler for u..z, so the
    ''' selected and variable flags of those six are cleared too. chkF is not wired to that handler.
    ''' </summary>
    Private Sub HideCheckCHKs()

        'This procedure disables the check boxes, and it clears
        'them all.

        chkU.Checked = False : chkV.Checked = False : chkW.Checked = False : chkX.Checked = False : chkY.Checked = False : chkZ.Checked = False : chkF.Checked = False
        chkU.Enabled = False : chkV.Enabled = False : chkW.Enabled = False : chkX.Enabled = False : chkY.Enabled = False : chkZ.Enabled = False : chkF.Enabled = False

    End Sub

    ''' <summary>
    ''' Only enables the boxes and leaves their checked state as it was.
    ''' </summary>
    Private Sub ShowCheckCHKs()

        'This procedure enables the Check boxes

        chkU.Enabled = True : chkV.Enabled = True : chkW.Enabled = True : chkX.Enabled = True : chkY.Enabled = True : chkZ.Enabled = True : chkF.Enabled = True

    End Sub

    ''' <summary>
    ''' Only ever ticks boxes. A box whose ODE text is empty keeps whatever state it already had,
    ''' unlike CheckCHKs, which also clears them.
    ''' </summary>
    Private Sub SelectCheckCHKs()
        'This sub sets the checked true in the check boxes if the 
        'equations have been defined.

        If txtUDot.Text.Length <> 0 Then chkU.Checked = True
        If txtVDot.Text.Length <> 0 Then chkV.Checked = True
        If txtWDot.Text.Length <> 0 Then chkW.Checked = True
        If txtXDot.Text.Length <> 0 Then chkX.Checked = True
        If txtYDot.Text.Length <> 0 Then chkY.Checked = True
        If txtZDot.Text.Length <> 0 Then chkZ.Checked = True
        If txtFt.Text.Length <> 0 Then chkF.Checked = True

    End Sub
    ''' <summary>
    ''' Makes every ticked ODE's own variable count as used, even if no equation refers to it. For
    ''' example, ticking chkX calls GetVariables("x"), which sets variables(3).
    ''' </summary>
    Private Sub AddVariablesFromODE()
        'This sub sets the variables() value true for the
        'variables whose equations are selected.

        If chkU.Checked Then GetVariables("u")
        If chkV.Checked Then GetVariables("v")
        If chkW.Checked Then GetVariables("w")
        If chkX.Checked Then GetVariables("x")
        If chkY.Checked Then GetVariables("y")
        If chkZ.Checked Then GetVariables("z")

    End Sub
    ''' <summary>
    ''' Walks the 20 parameter flags and maps each set index back to its letter's text box, so index
    ''' 2 goes to txtC. The first flagged parameter with an empty box is reported and gets the
    ''' focus. Flags at indices 18 and 19 have no Case and pass without a check.
    ''' </summary>
    Private Function ParametersHaveValues() As Boolean
        'This function makes sure that the parameters
        'marked true have values assigned to them.
        'These parameters are read into mSystem.parameters through
        'GetParameters.

        Dim i As Integer
        Dim strMessage1 As String = "Please give the parameter '"
        Dim strMessage2 As String = "' a value."

        For i = 0 To 19
            If mSystem.parameters(i) = True Then
                Select Case i
                    Case 0
                        RemoveSpaces(txtA.Text)
                        If txtA.Text.Length = 0 Then
                            ShowMessage(strMessage1 & "a" & strMessage2)
                            txtA.Focus()
                            Return False
                        End If
                    Case 1
                        RemoveSpaces(txtB.Text)
                        If txtB.Text.Length = 0 Then
                            ShowMessage(strMessage1 & "b" & strMessage2)
                            txtB.Focus()
                            Return False
                        End If
                    Case 2
                        RemoveSpaces(txtC.Text)
                        If txtC.Text.Length = 0 Then
                            ShowMessage(strMessage1 & "c" & strMessage2)
                            txtC.Focus()
                            Return False
                        End If
                    Case 3
                        RemoveSpaces(txtD.Text)
                        If txtD.Text.Length = 0 Then
                            ShowMessage(strMessage1 & "d" & strMessage2)
                            txtD.Focus()
                            Return False
                        End If
                    Case 4
                    Case 5
                        RemoveSpaces(txtF.Text)
                        If txtF.Text.Length = 0 Then
                            ShowMessage(strMessage1 & "f" & strMessage2)
                            txtF.Focus()
                            Return False
                        End If
                    Case 6
                        RemoveSpaces(txtG.Text)
                        If txtG.Text.Length = 0 Then
                            ShowMessage(strMessage1 & "g" & strMessage2)
                            txtG.Focus()
                            Return False
                        End If
                    Case 7
                        RemoveSpaces(txtH.Text)
                        If txtH.Text.Length = 0 Then
                            ShowMessage(strMessage1 & "h" & strMessage2)
                            txtH.Focus()
                            Return False
                        End If
                    Case 8
                        RemoveSpaces(txtI.Text)
                        If txtI.Text.Length = 0 Then
                            ShowMessage(strMessage1 & "i" & strMessage2)
                            txtI.Focus()
                            Return False
                        End If
                    Case 9
                        RemoveSpaces(txtJ.Text)
                        If txtJ.Text.Length = 0 Then
                            ShowMessage(strMessage1 & "j" & strMessage2)
                            txtJ.Focus()
                            Return False
                        End If
                    Case 10
                        RemoveSpaces(txtK.Text)
                        If txtK.Text.Length = 0 Then
                            ShowMessage(strMessage1 & "k" & strMessage2)
                            txtK.Focus()
                            Return False
                        End If
                    Case 11
                        RemoveSpaces(txtL.Text)
                        If txtL.Text.Length = 0 Then
                            ShowMessage(strMessage1 & "l" & strMessage2)
                            txtL.Focus()
                            Return False
                        End If
                    Case 12
                        RemoveSpaces(txtM.Text)
                        If txtM.Text.Length = 0 Then
                            ShowMessage(strMessage1 & "m" & strMessage2)
                            txtM.Focus()
                            Return False
                        End If
                    Case 13
                        RemoveSpaces(txtN.Text)
                        If txtN.Text.Length = 0 Then
                            ShowMessage(strMessage1 & "n" & strMessage2)
                            txtN.Focus()
                            Return False
                        End If
                    Case 14
                        RemoveSpaces(txtO.Text)
                        If txtO.Text.Length = 0 Then
                            ShowMessage(strMessage1 & "o" & strMessage2)
                            txtO.Focus()
                            Return False
                        End If
                    Case 15
                        RemoveSpaces(txtP.Text)
                        If txtP.Text.Length = 0 Then
                            ShowMessage(strMessage1 & "p" & strMessage2)
                            txtP.Focus()
                            Return False
                        End If
                    Case 16
                        RemoveSpaces(txtQ.Text)
                        If txtQ.Text.Length = 0 Then
                            ShowMessage(strMessage1 & "q" & strMessage2)
                            txtQ.Focus()
                            Return False
                        End If
                    Case 17
                        RemoveSpaces(txtR.Text)
                        If txtR.Text.Length = 0 Then
                            ShowMessage(strMessage1 & "r" & strMessage2)
                            txtR.Focus()
                            Return False
                        End If
                End Select
            End If
        Next

        Return True

    End Function

    ''' <summary>
    ''' Shared so it can be called with any step-size box. It requires a non-empty, numeric value of
    ''' at least MINIMUM_STEPSIZE. A smaller value is replaced by the minimum in the given box and
    ''' in mtxtS, and in frmNumerics.mtxtS when the numeric button is hidden. It then returns False,
    ''' so the run stops and the user must start it again with the corrected value.
    ''' </summary>
    Shared Function StepSizeHasValue(ByVal temptxtS As TextBox) As Boolean
        'This sub makes sure that the step size has some value

        Dim strStepSize As String

        temptxtS.Text = RemoveSpaces(temptxtS.Text)
        If temptxtS.Text.Length = 0 Then
            MsgBox("Please enter a value for 's'.")
            temptxtS.Focus()
            Return False
        End If

        'Check that they are valid numbers
        If Not ValidNumber(temptxtS.Text, strStepSize) Then
            temptxtS.Focus()
            Return False
        End If

        If CDbl(strStepSize) < CDbl(MINIMUM_STEPSIZE) Then
            MsgBox("The step size is smaller than 0.00001 and has been reset to 0.00001.")
            temptxtS.Text = MINIMUM_STEPSIZE.ToString
            mtxtS.Text = MINIMUM_STEPSIZE.ToString
            If Not mblnShowNumericButton Then
                frmNumerics.mtxtS.Text = MINIMUM_STEPSIZE.ToString
            End If
            temptxtS.Focus()
            Return False
        Else
            ' Stores the space-stripped text, not the parsed number, and copies it into mtxtS so
            ' both boxes show the same step size.
            mSystem.stepsize = temptxtS.Text
            mtxtS.Text = mSystem.stepsize
        End If

        Return True

    End Function
    ''' <summary>
    ''' All six ODE flags are cleared before the ticked ones are set. mSystem.expressionselected is
    ''' only ever set to True here and is not cleared when chkF is unticked.
    ''' </summary>
    Private Sub SelectODEs()
        Dim i As Integer

        'Initialize the OK selected ODEs
        For i = 0 To 5
            mSystem.selected(i) = False
        Next i

        If chkU.Checked = True Then mSystem.selected(0) = True
        If chkV.Checked = True Then mSystem.selected(1) = True
        If chkW.Checked = True Then mSystem.selected(2) = True
        If chkX.Checked = True Then mSystem.selected(3) = True
        If chkY.Checked = True Then mSystem.selected(4) = True
        If chkZ.Checked = True Then mSystem.selected(5) = True
        If chkF.Checked = True Then mSystem.expressionselected = True

    End Sub
    ''' <summary>
    ''' The order matters. EquationsConsistent can tick extra boxes through CHKsDefined, so
    ''' SelectODEs and AddVariablesFromODE must run after it to see the final set of boxes. A failed
    ''' check exits without touching mSystem.selected. Cases 1 to 6 display a message naming the
    ''' method.
    ''' </summary>
    Private Sub Numerics(ByVal WhichOne As Integer)
        'WhichOne will denote which method to use:
        '0 - none
        '1 - heun
        '2 - runge-kutta 4th
        '3 - adams-bashforth-moulton 4th
        '4 to 6 - windows

        'check that the boxes are checked.
        If Not AnyBoxesChecked() Then
            ShowMessage("Please select the box alongside the ODEs you want to work with.")
            Exit Sub
        End If

        'make sure stepsize isn't empty and is a valid number.
        If Not StepSizeHasValue(mtxtS) Then Exit Sub

        'check that the equations are consistent.
        If Not EquationsConsistent() Then Exit Sub

        'select the ODEs in mSystem.selected() 
        SelectODEs()

        'add the possible variables from equations into the matrix
        AddVariablesFromODE()

        'Now perform the simulations.
        Select Case WhichOne
            Case 0  'nothing
                Exit Sub
            Case 1
                'Heun's Method
                ShowMessage("Heun's Method goes here")
            Case 2
                'Runge Kutta 4th
                ShowMessage("RK4 Method goes here")
            Case 3
                'Adams - Bashforth - Moulton 4th order
                ShowMessage("ARK4 Method goes here")
            Case 4
                'windows 1
                ShowMessage("Windows 1 Method goes here")
            Case 5
                'windows 2
                ShowMessage("Windows 2 Method goes here")
            Case 6
                'windows 4
                ShowMessage("Windows 4 Method goes here")
            Case Else
                ShowMessage("Nothing goes here")

        End Select

    End Sub
    ''' <summary>
    ''' Parses each ticked ODE in u..z order into a single fresh parser, so the module-level
    ''' mEquation slots are left unchanged. Variable flags are accumulated without being cleared
    ''' first. If CHKsDefined ticks a box, that ODE is validated in this same pass only when its
    ''' block comes later. For example, a u equation that uses z ticks chkZ, and z is then checked
    ''' further down.
    ''' </summary>
    Private Function EquationsConsistent() As Boolean
        'This boolean function checks if the input strings '
        'for the ODEs are consistent.                '

        Dim eqnTest As EQParser
        Dim strVars As String

        eqnTest = New EQParser

        InitializeEquation(eqnTest, True)

        If chkU.Checked = True Then
            'test u
            If Not EquationValid(txtUDot.Text(), eqnTest) Then Return False
            strVars = eqnTest.GetUsedVariables()
            GetVariables(strVars)
            If Not CHKsDefined(strVars) Then Return False
        End If
        If chkV.Checked = True Then
            'test v
            If Not EquationValid(txtVDot.Text(), eqnTest) Then Return False
            strVars = eqnTest.GetUsedVariables()
            GetVariables(strVars)
            If Not CHKsDefined(strVars) Then Return False
        End If
        If chkW.Checked = True Then
            'test w
            If Not EquationValid(txtWDot.Text(), eqnTest) Then Return False
            strVars = eqnTest.GetUsedVariables()
            GetVariables(strVars)
            If Not CHKsDefined(strVars) Then Return False
        End If
        If chkX.Checked = True Then
            'test x
            If Not EquationValid(txtXDot.Text(), eqnTest) Then Return False
            strVars = eqnTest.GetUsedVariables()
            GetVariables(strVars)
            If Not CHKsDefined(strVars) Then Return False
        End If
        If chkY.Checked = True Then
            'test y
            If Not EquationValid(txtYDot.Text(), eqnTest) Then Return False
            strVars = eqnTest.GetUsedVariables()
            GetVariables(strVars)
            If Not CHKsDefined(strVars) Then Return False
        End If
        If chkZ.Checked = True Then
            'test z
            If Not EquationValid(txtZDot.Text(), eqnTest) Then Return False
            strVars = eqnTest.GetUsedVariables()
            GetVariables(strVars)
            If Not CHKsDefined(strVars) Then Return False
        End If

        Return True

    End Function
    ''' <summary>
    ''' Only the six ODE boxes count, so an f(t) expression ticked on its own does not let a run
    ''' start.
    ''' </summary>
    Private Function AnyBoxesChecked() As Boolean

        If chkU.Checked Then Return True
        If chkV.Checked Then Return True
        If chkW.Checked Then Return True
        If chkX.Checked Then Return True
        If chkY.Checked Then Return True
        If chkZ.Checked Then Return True

        Return False

    End Function
    ''' <summary>
    ''' Only clears a box whose ODE text is empty and never ticks one. Each box it clears fires the
    ''' CheckedChanged handler for that box, apart from chkF.
    ''' </summary>
    Private Sub CheckCHKsOld()

        If txtUDot.Text.Length = 0 Then chkU.Checked = False
        If txtVDot.Text.Length = 0 Then chkV.Checked = False
        If txtWDot.Text.Length = 0 Then chkW.Checked = False
        If txtXDot.Text.Length = 0 Then chkX.Checked = False
        If txtYDot.Text.Length = 0 Then chkY.Checked = False
        If txtZDot.Text.Length = 0 Then chkZ.Checked = False
        If txtFt.Text.Length = 0 Then chkF.Checked = False

    End Sub
    ''' <summary>
    ''' Makes each box mirror whether its text box has content, ticking as well as clearing. The
    ''' same handler side effects apply as in CheckCHKsOld.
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
    ''' One handler serves the six u..z boxes. The sender's name with "chk" removed gives the
    ''' letter, and its distance from 'u' gives the index, so chkW gives 2. Only names chkU to chkZ
    ''' produce the valid range 0..5. If the user ticks a box whose ODE text is empty, CheckCHKsOld
    ''' unticks it and a nested call clears the flags. This outer call then reads Checked as False
    ''' and clears them again, so the box ends up unticked.
    ''' </summary>
    Private Sub chkU_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkU.CheckedChanged, chkY.CheckedChanged, chkX.CheckedChanged, chkW.CheckedChanged, chkV.CheckedChanged, chkZ.CheckedChanged
        Dim pCHK As New CheckBox
        Dim intWichOne As Integer
        Dim strTest As String
        Dim strtempU As String

        ' Runs before the sender's own state is read, so an untick made here on the sender is
        ' already visible in the If below.
        CheckCHKsOld()

        'This code handles all of the checkbox presses
        pCHK = CType(sender, CheckBox)

        'find which one:
        strtempU = pCHK.Name
        strTest = strtempU.Replace("chk", "").ToLower
        intWichOne = Asc(strTest.Chars(0)) - Asc("u")

        If pCHK.Checked Then
            'the variable is now checked.
            mSystem.selected(intWichOne) = True
            mSystem.variables(intWichOne) = True
        Else
            'the variable is now unchecked
            mSystem.selected(intWichOne) = False
            mSystem.variables(intWichOne) = False
        End If

        ' The flags are updated before these helpers are called, so the helpers see the new
        ' selection.
        ExposeVariables()
        OneODEChecked()

    End Sub
    ''' <summary>
    ''' If a list form already exists and has not been disposed, it is restored and brought to the
    ''' front instead of opening a second copy. Otherwise a new one is opened just below this form's
    ''' top edge, lined up with the parameter group. In both cases mblnFunctionListWindowOpen is
    ''' set.
    ''' </summary>
    Private Sub btnViewRecognizedFunctions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnViewRecognizedFunctions.Click

        If Not IsNothing(F5) Then
            If F5.IsDisposed = False Then
                mblnFunctionListWindowOpen = True
                F5.WindowState = FormWindowState.Normal
                F5.BringToFront()
                Exit Sub
            End If
        End If

        'This code displays the function list.
        F5 = New frmFunctionList
        F5.Icon = Me.Icon
        F5.Top = Me.Top + 2 : F5.Left = Me.Left + grpParameters.Left : mblnFunctionListWindowOpen = True : F5.Show()

    End Sub
    ''' <summary>
    ''' Closing a form opened with Show disposes it, so the next click on the function-list button
    ''' creates a fresh one.
    ''' </summary>
    Private Sub HideFunctionForm()

        'This sub closes and removes the function list from the screen.
        If Not IsNothing(F5) Then If Not F5.IsDisposed Then F5.Close()

    End Sub
    ''' <summary>
    ''' Routes on the button's caption text, so renaming a toolbar button changes which action it
    ''' runs. Any caption that is not listed just shows its own text in a message.
    ''' </summary>
    Private Sub ToolBar1_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar1.ButtonClick

        Select Case e.Button.Text
            Case "New"
                StartbtnNew_Click()
            Case "Open System"
                StartFileOpen()
            Case "Open Environment"
                StartEnvFileOpen()
            Case "Save System"
                StartFileSave()

            Case Else
                ShowMessage(e.Button.Text)
        End Select

    End Sub
End Class

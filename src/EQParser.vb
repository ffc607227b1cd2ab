''' <summary>
''' This parser holds registered functions, constants and variables together with one equation.
''' SetEquation formats, validates and brackets the equation. EvaluateEquation substitutes the
''' current variable values and solves it. Every constructor registers the standard functions and
''' constants.
''' </summary>
Public Class EQParser
    ''' <summary>
    ''' This is the default and also the largest number of decimal places kept by
    ''' ConvertDoubleToString. The constructor replaces any value above it, or any value at or below
    ''' 0, with it.
    ''' </summary>
    Const STD_DECIMAL_PLACE_ACCURACY As Integer = 12
    Const CONSTANT_ID_SIZE As Integer = 7
    Const VARIABLE_ID_SIZE As Integer = 7
    Const FUNCTION_ID_SIZE As Integer = 11
    'NUMERIC REPRESENTATION VALIDATION VALUES
    Const VALIDATION_ERROR As Short = 0
    ''' <summary>
    ''' Each character of the equation gets one of these codes. A token longer than one character
    ''' keeps the positive code on its first character and the negated code on the rest, so "pi" is
    ''' coded 1, -1. 0 also fills the two padding slots after the last character.
    ''' </summary>
    Const VALIDATION_CONSTANT As Short = 1
    Const VALIDATION_VARIABLE As Short = 2
    Const VALIDATION_OPERATOR As Short = 3
    Const VALIDATION_NEGATION As Short = 4
    Const VALIDATION_LEFTPAREN As Short = 5
    Const VALIDATION_RIGHTPAREN As Short = 6
    Const VALIDATION_NUMERIC As Short = 7
    Const VALIDATION_DECIMAL As Short = 8
    Const VALIDATION_COMMA As Short = 9
    Const VALIDATION_LEFTFUNCTION_BRACKET As Short = 10
    Const VALIDATION_RIGHTFUNCTION_BRACKET As Short = 11
    Const VALIDATION_EMPTY As Short = 12
    ''' <summary>
    ''' A function token uses this value plus the function's parameter count. With
    ''' MAX_USER_EQUATION_PARAMS = 25 the codes run from 13 to 38, or -13 to -38 on the later
    ''' characters of the name. A one-parameter function such as sin is coded 14, -14, -14.
    ''' </summary>
    Const VALIDATION_FUNCTION As Short = 13

    ''' <summary>
    ''' This is the upper bound of the function code range above. It matches the largest delegate
    ''' overload accepted by AddFunction.
    ''' </summary>
    Const MAX_USER_EQUATION_PARAMS = 25

    ''' <summary>
    ''' Line feed followed by carriage return. It is used to separate lines in the error messages.
    ''' </summary>
    Const newline = Chr(10) & Chr(13)
    Const tab = "    "

    Private m_equation As String
    Private m_decimalPlaceAccuracy As Integer

    Private m_errorMessage As String
    Private m_errorOccured As Boolean

    ''' <summary>
    ''' Holds one code per character of m_equation plus two padding slots. ReplaceSetValues reads it
    ''' by position in m_equation, so it is rebuilt every time m_equation changes.
    ''' </summary>
    Private m_numRep() As Short

    ''' <summary>
    ''' These count the used entries. Each add grows its array by one with ReDim Preserve. While a
    ''' count is 0 its array may be Nothing, and the loops from 0 to count - 1 never touch it.
    ''' </summary>
    Private m_functionListSize As Integer
    Private m_constantListSize As Integer
    Private m_variableListSize As Integer

    Private m_functionList() As FUNCTION_LIST
    Private m_constantList() As CONSTANT_LIST
    Private m_variableList() As VARIABLE_LIST

    ''' <summary>
    ''' s_presentInEQ is set by BuildNumericalRepresentation, cleared by SetEquation and read by
    ''' GetUsedVariables. s_variableValue stays 0 until SetVariable is called.
    ''' </summary>
    Structure VARIABLE_LIST
        Dim s_variableValue As Double
        Dim s_variableID As String
        Dim s_presentInEQ As Boolean
    End Structure
    Structure CONSTANT_LIST
        Dim s_constantValue As Double
        Dim s_constantID As String
    End Structure

    ''' <summary>
    ''' Built-in names pass through the same ValidateID check as user functions, so a user function,
    ''' constant or variable cannot reuse any of these names.
    ''' </summary>
    Private Sub AddStandardFunctions()
        m_functionListSize = 0
        AddFunction("cos", AddressOf System.Math.Cos)
        AddFunction("sin", AddressOf System.Math.Sin)
        AddFunction("tan", AddressOf System.Math.Tan)
        AddFunction("log", AddressOf lnUserFunc)
        AddFunction("log10", AddressOf System.Math.Log10)
        AddFunction("abs", AddressOf System.Math.Abs)
        AddFunction("acos", AddressOf System.Math.Acos)
        AddFunction("asin", AddressOf System.Math.Asin)
        AddFunction("atan", AddressOf System.Math.Atan)
        AddFunction("cosh", AddressOf System.Math.Cosh)
        AddFunction("sinh", AddressOf System.Math.Sinh)
        AddFunction("tanh", AddressOf System.Math.Tanh)
        AddFunction("exp", AddressOf System.Math.Exp)
        AddFunction("sqrt", AddressOf System.Math.Sqrt)
        AddFunction("ceil", AddressOf System.Math.Ceiling)
        AddFunction("floor", AddressOf System.Math.Floor)
    End Sub
    ''' <summary>
    ''' This is the natural logarithm, registered as "log". Base 10 is the separate "log10".
    ''' </summary>
    Private Function lnUserFunc(ByVal d As Double) As Double
        Return System.Math.Log(d, System.Math.E)
    End Function
    ''' <summary>
    ''' The constant "e" and the function "exp" can coexist because ValidateID compares whole IDs.
    ''' In "exp(1)" the tokenizer prefers the longer function name.
    ''' </summary>
    Private Sub AddStandardConstants()
        m_constantListSize = 0
        AddConstant("pi", System.Math.PI)
        AddConstant("e", System.Math.E)
    End Sub

    Private Function FindOperator(ByVal eqSegment As String, ByVal operationChar As Char) As Integer
        '--------------------------------------------------------
        'Purpose: To find the next operator of a specified level
        '         if possible
        '
        'Inputs:
        '   eqSegment -- a string containing the sub-equation    
        '
        'Outputs:
        '   returns the operators location
        '
        '
        'Preconditions:
        '
        '
        'Postconditions:
        '
        '
        'Modification history:
        '
        'Date      Reason
        '08/31/09  Initial Release
        '--------------------------------------------------------
    End Function

    ''' <summary>
    ''' Rounds to m_decimalPlaceAccuracy places, then converts the Double to text, for example 0.1 +
    ''' 0.2 = 0.30000000000000004 becomes "0.3". That text is parsed again later, so exponent forms
    ''' such as "1E-05" and the infinity or NaN texts must stay readable by SolveIndependentSegment.
    ''' The constructor keeps the place count between 1 and 12, inside the 0 to 15 range that
    ''' Math.Round accepts.
    ''' </summary>
    Private Function ConvertDoubleToString(ByVal number As Double) As String
        Dim dblNum As Double = System.Math.Round(number, m_decimalPlaceAccuracy)
        Return dblNum
    End Function
    Private Function ConvertStringToDouble(ByVal strNumber As String) As Double
        '-------------------------------------------------------
        'Purpose: This function converts a string into it's 
        '         numerical representation (double value)
        '
        'Inputs:
        '   strNumber -- a string containing the number to be
        '                converted
        '
        'Outputs:
        '   returns the converted string
        '
        '
        'Preconditions:
        '
        '
        'Postconditions:
        '
        '
        'Modification history:
        '
        'Date      Reason
        '08/30/09  Initial Release
        'This function was abandoned because strToDouble could be 
        'declared from other areas in the project.
        '-------------------------------------------------------
    End Function

    ''' <summary>
    ''' Removes only the ' ' character. A tab stays in the text and later gets coded as an error.
    ''' </summary>
    Private Function StripSpaces(ByVal eqSegment As String) As String
        '-------------------------------------------------------
        'Purpose: This function serves to strip away any 
        '         spaces in the equation
        '
        'Inputs:
        '   eqSegment -- a string containing the sub-equation 
        '                whose spaces need to be striped
        '                out.    
        '
        'Outputs:
        '   returns the validated string
        '
        'Preconditions:
        '
        'Postconditions:
        '
        'Modification history:
        '
        'Date      Reason
        '08/31/09  Initial Release
        '-------------------------------------------------------
        Dim tempString As String = eqSegment
        tempString = tempString.Replace(" ", "")
        Return tempString
    End Function

    ''' <summary>
    ''' Wraps each function argument list as "[(...)]". SolveSegment solves the parentheses and
    ''' leaves the brackets, and SolveIndependentSegment then finds the argument between '[' and
    ''' ']'. Examples: "sin(x)" becomes "sin[(x)]" and "sin2+1" becomes "sin[(2)]+1". It must run
    ''' after validation because PreValidation refuses '[' and ']' in user text.
    ''' </summary>
    Private Function AddFunctionBrackets(ByVal eqSegment As String) As String
        '-------------------------------------------------------
        'Purpose: To enclose all function parameters with
        '         bracket characters ("[" and "]")
        '
        'Inputs:
        '   eqSegment -- a string containing the sub-equation    
        '
        'Outputs:
        '   returns the equation with the function parameters
        '   enclosed by brackets
        '
        '
        'Preconditions:
        '   The eqSegment passed in should have gone through
        '   format and validation successfully
        '
        'Postconditions:
        '
        '
        'Modification history:
        '
        'Date      Reason
        '08/31/09  Initial Release
        '02/02/10  Modified to handle equations where
        '          function was declared without 
        '          parenthesis
        '-------------------------------------------------------

        Dim pointer As Integer
        Dim loc() As Integer
        Dim locCount As Integer
        Dim tempEQ As String = eqSegment
        Dim definedStartPosition As Integer = 0
        Dim numRepKey() As Short

        locCount = 0
        numRepKey = BuildNumericalRepresentation(tempEQ)
        ' The last character is never examined, because a function name there has nothing after it
        ' to wrap. The bound is read again on every pass, so it follows the string as it grows.
        While (pointer < tempEQ.Length - 1)
            ' Every character of a function name carries a function code. The insertion happens at
            ' the character whose successor opens the argument, which is the last character of the
            ' name.
            If (numRepKey(pointer) >= VALIDATION_FUNCTION And numRepKey(pointer) <= (VALIDATION_FUNCTION + MAX_USER_EQUATION_PARAMS)) _
                    Or (numRepKey(pointer) >= -(VALIDATION_FUNCTION + MAX_USER_EQUATION_PARAMS) And numRepKey(pointer) <= -VALIDATION_FUNCTION) Then
                ReDim Preserve loc(locCount)
                locCount += 1
                loc(locCount - 1) = IIf(numRepKey(pointer) > 0, (numRepKey(pointer) - VALIDATION_FUNCTION) - 1, -((numRepKey(pointer) - VALIDATION_FUNCTION) - 1))

                ' The next code decides the form. '(' means an explicit argument list. An operand
                ' means a bare argument, as in "sin2".
                Select Case numRepKey(pointer + 1)
                    Case VALIDATION_LEFTPAREN
                        'FUNCTION HAS ALL BRACKETS
                        Dim ptr1 As Integer
                        Dim ptr2 As Integer
                        Dim leftparencount As Integer = 0
                        ' The "[" goes in before the "(", and numRepKey is shifted by the same
                        ' amount so that its indexes still match the string.
                        tempEQ = tempEQ.Substring(0, pointer + 1) _
                            & "[" & tempEQ.Substring(pointer + 1)
                        ReDim Preserve numRepKey(numRepKey.GetUpperBound(0) + 1)
                        For ptr1 = numRepKey.GetUpperBound(0) To (pointer + 2) Step -1
                            numRepKey(ptr1) = numRepKey(ptr1 - 1)
                        Next
                        numRepKey(pointer + 1) = VALIDATION_LEFTFUNCTION_BRACKET

                        ' This scans for the ')' that brings the nesting count back to 0.
                        For ptr1 = pointer + 2 To numRepKey.GetUpperBound(0)
                            Select Case numRepKey(ptr1)
                                Case VALIDATION_LEFTPAREN
                                    leftparencount += 1
                                Case VALIDATION_RIGHTPAREN
                                    leftparencount -= 1
                                    If leftparencount = 0 Then
                                        tempEQ = tempEQ.Substring(0, ptr1 + 1) _
                                            & "]" & tempEQ.Substring(ptr1 + 1)
                                        ReDim Preserve numRepKey(numRepKey.GetUpperBound(0) + 1)
                                        For ptr2 = numRepKey.GetUpperBound(0) To (ptr1 + 3) Step -1
                                            numRepKey(ptr2) = numRepKey(ptr2 - 1)
                                        Next
                                        numRepKey(ptr1 + 2) = VALIDATION_RIGHTFUNCTION_BRACKET
                                        ' Moving ptr1 past the end stops the For loop once the
                                        ' bracket has been closed.
                                        ptr1 = tempEQ.Length
                                    End If
                                Case VALIDATION_FUNCTION To (VALIDATION_FUNCTION + MAX_USER_EQUATION_PARAMS)
                                    'do nothing
                                Case -(VALIDATION_FUNCTION + MAX_USER_EQUATION_PARAMS) To -VALIDATION_FUNCTION
                                    'do nothing
                            End Select
                        Next

                    Case VALIDATION_CONSTANT, VALIDATION_VARIABLE, VALIDATION_NEGATION, VALIDATION_NUMERIC, VALIDATION_FUNCTION To (VALIDATION_FUNCTION + MAX_USER_EQUATION_PARAMS), -VALIDATION_FUNCTION To (-VALIDATION_FUNCTION + -MAX_USER_EQUATION_PARAMS)
                        'FUNCTION DOES NOT HAVE ANY PARAMETERS

                        'Add brackets so that the explicit statement remains intact
                        tempEQ = tempEQ.Substring(0, pointer + 1) _
                            & "[(" & tempEQ.Substring(pointer + 1)

                        'Redim the numerical representation and insert the correct numbers
                        ReDim Preserve numRepKey(numRepKey.GetUpperBound(0) + 2)
                        Dim ptr1 As Integer
                        Dim ptr2 As Integer
                        ' This shifts the codes right by two to make room for the "[(" inserted
                        ' after the name. The two freed slots get the bracket and parenthesis
                        ' codes.
                        For ptr1 = numRepKey.GetUpperBound(0) To (pointer + 3) Step -1
                            numRepKey(ptr1) = numRepKey(ptr1 - 2)
                        Next
                        numRepKey(pointer + 1) = VALIDATION_LEFTFUNCTION_BRACKET
                        numRepKey(pointer + 2) = VALIDATION_LEFTPAREN

                        Dim leftparencount As Integer = 0
                        'This part used to just say "For intializer = pointer(current pointer) + 2"
                        'Due to updating to numRepKey the right hand bracket was not being added at all (I do not know why ... must think more)
                        'Deviced to do this for now ... its the simplest way (since we DO NOT NEED TO ADD PARENTHESIS HERE)
                        For ptr1 = (pointer + 2) To numRepKey.GetUpperBound(0)
                            Select Case numRepKey(ptr1)
                                Case VALIDATION_LEFTPAREN
                                    leftparencount += 1
                                Case VALIDATION_OPERATOR, VALIDATION_COMMA, VALIDATION_RIGHTFUNCTION_BRACKET
                                    tempEQ = tempEQ.Substring(0, ptr1) _
                                        & ")]" & tempEQ.Substring(ptr1)
                                    ReDim Preserve numRepKey(numRepKey.GetUpperBound(0) + 2)
                                    For ptr2 = numRepKey.GetUpperBound(0) To (ptr1 + 2) Step -1
                                        numRepKey(ptr2) = numRepKey(ptr2 - 2)
                                    Next
                                    numRepKey(ptr1 + 1) = VALIDATION_RIGHTFUNCTION_BRACKET
                                    numRepKey(ptr1) = VALIDATION_RIGHTPAREN
                                    ptr1 = tempEQ.Length
                                Case VALIDATION_RIGHTPAREN
                                    leftparencount -= 1
                                    If leftparencount = 0 Then
                                        tempEQ = tempEQ.Substring(0, ptr1) _
                                            & ")]" & tempEQ.Substring(ptr1)

                                        'Redim the numerical representation and insert the correct numbers
                                        ReDim Preserve numRepKey(numRepKey.GetUpperBound(0) + 2)
                                        For ptr2 = numRepKey.GetUpperBound(0) To (ptr1 + 2) Step -1
                                            numRepKey(ptr2) = numRepKey(ptr2 - 2)
                                        Next
                                        numRepKey(ptr1 + 1) = VALIDATION_RIGHTFUNCTION_BRACKET
                                        numRepKey(ptr1 + 0) = VALIDATION_RIGHTPAREN
                                        ptr1 = tempEQ.Length
                                    End If
                            End Select
                            ' If the end of the text is reached with no terminator, the argument
                            ' is closed at the end, so "sin2" becomes "sin[(2)]".
                            If ptr1 = tempEQ.Length - 1 Then
                                tempEQ = tempEQ.Substring(0, ptr1 + 1) _
                                    & ")]" & tempEQ.Substring(ptr1 + 1)

                                'Redim the numerical representation and insert the correct numbers
                                ReDim Preserve numRepKey(numRepKey.GetUpperBound(0) + 2)
                                For ptr2 = numRepKey.GetUpperBound(0) To (ptr1 + 3) Step -1
                                    numRepKey(ptr2) = numRepKey(ptr2 - 2)
                                Next
                                numRepKey(ptr1 + 2) = VALIDATION_RIGHTFUNCTION_BRACKET
                                numRepKey(ptr1 + 1) = VALIDATION_RIGHTPAREN
                                ptr1 = tempEQ.Length
                            End If
                        Next


                End Select

            End If

            If tempEQ.Chars(pointer) = "[" Or tempEQ.Chars(pointer) = "]" Then
                definedStartPosition += 1
            End If
            pointer += 1
        End While

        Return tempEQ
    End Function
    ''' <summary>
    ''' Inserts '*' between operands that stand next to each other: "3x" becomes "3*x", "2pi"
    ''' becomes "2*pi", "2(1+1)" becomes "2*(1+1)", "(a)(b)" becomes "(a)*(b)" and "2sin(x)" becomes
    ''' "2*sin(x)". Digits followed by digits or '.' are never split, so "12.5" stays as it is.
    ''' </summary>
    Private Function AddMultiplication(ByVal eqSegment As String) As String
        '-------------------------------------------------------
        'Purpose: Inserts a "*" where necessary
        '         ex. 3x -> 3*x
        '
        'Inputs:
        '   eqSegment -- a string containing the sub-equation
        '
        'Outputs:
        '   returns the validated string
        '
        '
        'Preconditions:
        '
        '
        'Postconditions:
        '
        '
        'Modification history:
        '
        'Date      Reason
        '09/14/09  Initial Release
        '-------------------------------------------------------

        Dim pointer As Integer
        Dim size As Integer
        Dim tempEQ As String = eqSegment
        Dim numRepKey() As Short

        ' The codes are built once, from the string before any insertion.
        numRepKey = BuildNumericalRepresentation(tempEQ)
        ' The array has two padding slots, so size is the length plus 1, and size - 2 is the last
        ' character.
        size = UBound(numRepKey) - LBound(numRepKey)

        ' Walking from the end means an insertion after position count only shifts characters that
        ' were already handled. numRepKey therefore still matches every position left to visit.
        ' The last character looks ahead into padding that holds 0, so nothing is ever added at
        ' the end.
        For count As Integer = size - 2 To 0 Step -1
            Select Case numRepKey(count)
                ' The negated codes cover the later characters of a multi-character name, so "pi2"
                ' becomes "pi*2". Inside "pi" the 'p' (code 1) is followed by -1, so nothing is
                ' inserted within the name.
                Case VALIDATION_CONSTANT, VALIDATION_VARIABLE, -VALIDATION_CONSTANT, -VALIDATION_VARIABLE
                    Select Case numRepKey(count + 1)
                        Case VALIDATION_CONSTANT, VALIDATION_VARIABLE, VALIDATION_LEFTPAREN, VALIDATION_NUMERIC, VALIDATION_DECIMAL, VALIDATION_FUNCTION To (VALIDATION_FUNCTION + MAX_USER_EQUATION_PARAMS), -VALIDATION_FUNCTION To (-VALIDATION_FUNCTION + -MAX_USER_EQUATION_PARAMS)
                            tempEQ = tempEQ.Substring(0, count + 1) & "*" & tempEQ.Substring(count + 1)
                    End Select
                Case VALIDATION_NUMERIC
                    Select Case numRepKey(count + 1)
                        Case VALIDATION_CONSTANT, VALIDATION_VARIABLE, VALIDATION_LEFTPAREN, VALIDATION_FUNCTION To (VALIDATION_FUNCTION + MAX_USER_EQUATION_PARAMS), -VALIDATION_FUNCTION To (-VALIDATION_FUNCTION + -MAX_USER_EQUATION_PARAMS)
                            tempEQ = tempEQ.Substring(0, count + 1) & "*" & tempEQ.Substring(count + 1)
                    End Select
                Case VALIDATION_RIGHTPAREN
                    Select Case numRepKey(count + 1)
                        Case VALIDATION_CONSTANT, VALIDATION_VARIABLE, VALIDATION_LEFTPAREN, VALIDATION_NUMERIC, VALIDATION_DECIMAL, VALIDATION_FUNCTION To (VALIDATION_FUNCTION + MAX_USER_EQUATION_PARAMS), -VALIDATION_FUNCTION To (-VALIDATION_FUNCTION + -MAX_USER_EQUATION_PARAMS)
                            tempEQ = tempEQ.Substring(0, count + 1) & "*" & tempEQ.Substring(count + 1)
                    End Select
                Case VALIDATION_DECIMAL
                    Select Case numRepKey(count + 1)
                        Case VALIDATION_CONSTANT, VALIDATION_VARIABLE, VALIDATION_LEFTPAREN, VALIDATION_FUNCTION To (VALIDATION_FUNCTION + MAX_USER_EQUATION_PARAMS), -VALIDATION_FUNCTION To (-VALIDATION_FUNCTION + -MAX_USER_EQUATION_PARAMS)
                            tempEQ = tempEQ.Substring(0, count + 1) & "*" & tempEQ.Substring(count + 1)
                    End Select

            End Select

        Next


        Return tempEQ
    End Function
    ''' <summary>
    ''' Spaces are removed before multiplication is inserted, so "3 x" becomes "3x" and then "3*x".
    ''' AddMultiplication builds its own codes from this string.
    ''' </summary>
    Private Function FormatEquation(ByVal eqSegment As String) As String
        '-------------------------------------------------------
        'Purpose: This function serves to format the string
        '         that was passed into form something that can
        '         be validated
        '
        'Inputs:
        '   eqSegment -- a string containing the sub-equation
        '                to be validated.  This could also 
        '                contain the entire equation
        '
        'Outputs:
        '   returns the validated string
        '
        '
        'Preconditions:
        'This routine assumes that m_numRep() has been
        '   properly initialized
        '
        'Postconditions:
        'GetErrorMessage is filled with relevant information
        '
        'Modification history:
        '
        'Date      Reason
        '08/30/09  Initial Release
        '-------------------------------------------------------
        Dim tempEQ As String = eqSegment
        ' This step must come first, or a space between two operands would stop the '*' from being
        ' inserted.
        tempEQ = StripSpaces(tempEQ)
        tempEQ = AddMultiplication(tempEQ)

        Return tempEQ

    End Function

    ''' <summary>
    ''' Runs on the raw text, before formatting. '[' and ']' are refused because AddFunctionBrackets
    ''' inserts them itself. '~' and ':' are also refused because the solving stage inserts them as
    ''' markers. On success the error state is left as it was, and ValidateEquation sets it next.
    ''' </summary>
    Private Function PreValidation(ByVal eqSegment As String) As Boolean
        '-------------------------------------------------------
        'Purpose: This function serves as a place to do 
        '         invalid characters in the string that was
        '         passed in.  This serves as the initial test.
        '
        'Inputs:
        '   eqSegment -- a string containing the sub-equation 
        '                to be validated.  This could also 
        '                contain the entire equation
        '
        'Outputs:
        '   returns True if no invalid characters are found,
        '   otherwise False (meaning errors were found).
        '
        'Preconditions:
        'This routine assumes that m_numRep() has been
        '   properly initialized
        '
        'Postconditions:
        'GetErrorMessage is filled with relevant information
        '
        'Modification history:
        '
        'Date      Reason
        '08/30/09  Initial Release
        '-------------------------------------------------------

        Dim invChars() As Char = {"&", "%", "$", "#", "@", "!", "~", "{", "}", _
            ":", ";", Chr(34), Chr(39), "?", "<", ">", "[", "]"}
        Dim count As Integer
        Dim foundErrors As Boolean = False
        Dim errors As String = mErrorsDuringValidation & newline

        For count = 0 To invChars.GetUpperBound(0)
            ' Each forbidden character is reported once, with no position, however often it
            ' appears.
            If eqSegment.IndexOf(invChars(count)) <> -1 Then
                foundErrors = True
                errors = errors & tab & mInvalidCharacter & "'" & invChars(count) & "'" & newline
            End If
        Next
        If foundErrors Then
            m_errorMessage = errors
            m_errorOccured = True
            Return False
        Else
            Return True
        End If
    End Function
    ''' <summary>
    ''' Reads m_numRep, not eqSegment. eqSegment is used only for the message text and for character
    ''' lookups, so m_numRep must have been built from this same string. Every error is collected
    ''' rather than stopping at the first one. Positions in the message are 1-based.
    ''' </summary>
    Private Sub ValidateEquation(ByVal eqSegment As String)
        '-------------------------------------------------------
        'Purpose: This function takes in a string containing
        '         a segment of the equation that the user entered
        '         and verifies it's validity.
        '
        'Inputs:
        '   eqSegment -- a string containing the sub-equation 
        '                to be validated.  This could also 
        '                contain the entire equation
        '
        'Outputs:
        '   returns True if the equation is valid, otherwise
        '      False.
        '
        'Preconditions:
        'This routine assumes that m_numRep() has been
        '   properly initialized
        '
        'Postconditions:
        'GetErrorMessage is filled with relevant information
        '
        'Modification history:
        '
        'Date      Reason
        '08/30/09  Initial Release
        '02/02/10  Added a rule that the first ChrA("-") or
        '          ChrA("~") is the only operator that can
        '          be allowed to be at the first of the 
        '          equation.
        '-------------------------------------------------------
        Dim tempEQ As String = eqSegment
        Dim errorFound As Boolean = False
        Dim parencount As Integer = 0
        Dim foundPeriod As Integer = 0
        Dim funcCount As Integer = 0
        ' These four arrays are stacks of open function calls, with the top at funcCount - 1.
        ' funcPar holds the commas still expected and funcOpenPar whether any are still expected.
        ' fParamCount marks the call as tracked. fParamCountUpdate holds the parenthesis depth
        ' inside the call, starting at -1 so that the call's own '(' brings it to 0.
        Dim funcOpenPar() As Boolean
        Dim funcPar() As Integer
        Dim fParamCount() As Boolean
        Dim fParamCountUpdate() As Integer

        ' One False slot is kept so that the comma check at index 0 works when no function is
        ' open.
        ReDim funcOpenPar(0)
        funcOpenPar(0) = False
        Dim errormsg As String
        errormsg = mErrorsDuringValidation & tempEQ & newline

        ' UBound is the length plus 1, so the loop stops at the last character. The read of
        ' m_numRep(count + 1) always stays in range and gets 0 past the end.
        For count As Integer = 0 To UBound(m_numRep) - 2
            Select Case m_numRep(count)
                Case VALIDATION_ERROR
                    errorFound = True
                    errormsg = errormsg & tab & mPosition & (count + 1).ToString & ", " _
                        & mInvalidCharacter & "'" & tempEQ.Chars(count) & "'" & newline
                ' Both signs match, so every character of a name enters here, but only the last
                ' one can be followed by '('.
                Case VALIDATION_FUNCTION To (VALIDATION_FUNCTION + MAX_USER_EQUATION_PARAMS), -(VALIDATION_FUNCTION + MAX_USER_EQUATION_PARAMS) To -VALIDATION_FUNCTION
                    foundPeriod = 0
                    If m_numRep(count + 1) = VALIDATION_OPERATOR Then
                        errorFound = True
                        errormsg = errormsg & tab & mPosition & (count + 2).ToString & ", " _
                            & mOperatorFollowingFunction & newline
                    End If
                    If m_numRep(count + 1) = VALIDATION_RIGHTPAREN Then
                        errorFound = True
                        errormsg = errormsg & tab & mPosition & (count + 2).ToString & ", " _
                            & mInvalidLocationClosingParenthesis & newline
                    End If
                    If m_numRep(count + 1) = VALIDATION_LEFTPAREN Then
                        ReDim Preserve funcOpenPar(funcCount)
                        ReDim Preserve fParamCountUpdate(funcCount)
                        ReDim Preserve fParamCount(funcCount)
                        ReDim Preserve funcPar(funcCount)
                        fParamCount(funcCount) = True
                        fParamCountUpdate(funcCount) = -1

                        ' This stores the number of commas the call expects, which is the
                        ' parameter count minus 1. A two-parameter function (code 15 or -15)
                        ' expects one comma.
                        If m_numRep(count) > 0 Then
                            funcPar(funcCount) = (m_numRep(count) - VALIDATION_FUNCTION) - 1
                        Else
                            funcPar(funcCount) = -((VALIDATION_FUNCTION + m_numRep(count)) + 1)
                        End If
                        ' A one-parameter function expects no commas, so a comma inside it is
                        ' reported as an invalid comma.
                        If funcPar(funcCount) <> 0 Then
                            funcOpenPar(funcCount) = True
                        End If
                        funcCount += 1
                    End If

                Case VALIDATION_CONSTANT, VALIDATION_VARIABLE
                    foundPeriod = 0

                Case -VALIDATION_CONSTANT, -VALIDATION_VARIABLE
                    foundPeriod = 0

                Case VALIDATION_OPERATOR
                    foundPeriod = 0
                    ' A '-' at position 0 still has the operator code, because
                    ' BuildNumericalRepresentation marks negation only after position 0. A leading
                    ' minus is therefore allowed, and every other leading operator is reported.
                    If count = 0 And tempEQ.Chars(count) <> ChrW(45) And tempEQ.Chars(count) <> "~" Then
                        errorFound = True
                        errormsg = errormsg & tab & mPosition & (count + 1).ToString & ", " _
                            & mOperatorLocatedAtBeginning & newline
                    End If
                    ' count equals the last character index here.
                    If count = UBound(m_numRep) - 2 Then
                        errorFound = True
                        errormsg = errormsg & tab & mPosition & tempEQ.Length.ToString & ", " _
                            & mOperatorLocatedAtEnd & newline
                    End If
                    If m_numRep(count + 1) = VALIDATION_OPERATOR Then
                        errorFound = True
                        errormsg = errormsg & tab & mPosition & (count + 2).ToString & ", " _
                            & mOperatorFollowingOperator & newline
                    End If
                    If m_numRep(count + 1) = VALIDATION_COMMA Then
                        errorFound = True
                        errormsg = errormsg & tab & mPosition & (count + 2).ToString & ", " _
                            & mCommaFollowingOperator & newline
                    End If

                Case VALIDATION_NEGATION
                    foundPeriod = 0
                    If m_numRep(count + 1) = VALIDATION_OPERATOR Then
                        errorFound = True
                        errormsg = errormsg & tab & mPosition & (count + 2).ToString & ", " _
                            & mOperatorFollowingNegation & newline
                    End If

                Case VALIDATION_LEFTPAREN
                    parencount += 1
                    foundPeriod = 0
                    ' This counts parentheses inside the innermost open call.
                    If funcCount > 0 Then
                        If fParamCount(funcCount - 1) Then
                            fParamCountUpdate(funcCount - 1) += 1
                        End If
                    End If

                    If m_numRep(count + 1) = VALIDATION_OPERATOR Then
                        errorFound = True
                        errormsg = errormsg & tab & mPosition & (count + 2).ToString & ", " _
                            & mOperatorFollowingOpenParenthesis & newline
                    End If

                Case VALIDATION_RIGHTPAREN
                    foundPeriod = 0

                    If funcCount > 0 Then
                        If fParamCount(funcCount - 1) Then
                            ' Depth 0 means this is the call's own ')'. Commas still expected mean
                            ' the argument count is wrong. The call is then popped and the stacks
                            ' shrink by one.
                            If fParamCountUpdate(funcCount - 1) = 0 Then
                                If funcPar(funcCount - 1) <> 0 Then
                                    errorFound = True
                                    errormsg = errormsg & tab & mPosition & (count + 2).ToString & ", " _
                                        & mFunctionWithoutProperNumberOfParameters & newline
                                End If
                                funcOpenPar(funcCount - 1) = False
                                fParamCount(funcCount - 1) = False
                                funcCount -= 1

                                ReDim Preserve funcOpenPar(funcCount)
                                ReDim Preserve fParamCount(funcCount)
                                ReDim Preserve funcPar(funcCount)
                                ReDim Preserve fParamCountUpdate(funcCount)
                            Else
                                fParamCountUpdate(funcCount - 1) -= 1
                            End If
                        End If
                    End If

                    If count > 0 Then
                        If (m_numRep(count - 1) = VALIDATION_OPERATOR Or m_numRep(count - 1) = VALIDATION_NEGATION) Then
                            errorFound = True
                            errormsg = errormsg & tab & mPosition _
                                & count.ToString & ", " _
                                & mOperatorPrecedingCloseParenthesis & newline
                        ElseIf m_numRep(count - 1) = VALIDATION_LEFTPAREN Then
                            errorFound = True
                            errormsg = errormsg & tab & mPosition _
                                & count.ToString & ", " _
                                & mEmptyParenthesis & newline
                        End If
                    End If

                    ' The check comes before the decrement, so the count still includes this
                    ' parenthesis's partner.
                    If parencount <= 0 Then
                        errorFound = True
                        errormsg = errormsg & tab & mPosition & (count + 1).ToString & ", " _
                            & mNoCorrespondingOpenParenthesis & newline
                    End If
                    parencount -= 1

                Case VALIDATION_EMPTY
                    'do nothing

                Case VALIDATION_DECIMAL
                    '.3 represents .3 validation rules
                    foundPeriod += 1
                    'Allowable numbers to the left are numeric and empty
                    If count > 0 Then
                        ' foundPeriod counts the '.' characters in the current number and is reset
                        ' by any code other than a digit. A second '.', or a '.' with no digit on
                        ' either side, is an error, so "1.2.3" is reported at position 4.
                        If (foundPeriod > 1 Or (((count > 0) And (m_numRep(count - 1) <> VALIDATION_NUMERIC) _
                                    And (m_numRep(count + 1) <> VALIDATION_NUMERIC)))) Then
                            errorFound = True
                            errormsg = errormsg & tab & mPosition & (count + 1).ToString & ", " _
                                & mInvalidUseOfDecimal & newline
                        End If
                    Else
                        ' At position 0 only an equation made of a single "." fails. ".5" passes.
                        If tempEQ.Length = 1 Then
                            errorFound = True
                            errormsg = errormsg & tab & mPosition & (count + 1).ToString & ", " _
                                & mInvalidUseOfDecimal & newline
                        End If
                    End If

                    'completely implicit case:
                    ' .    - this should actually fall under constant case

                Case VALIDATION_NUMERIC
                    'line previous to this line should handle all cases

                Case VALIDATION_COMMA
                    ' A comma inside a call that still expects commas uses one of them up. The
                    ' depth must then be back at 0, or a parenthesis inside that argument is
                    ' unmatched.
                    If funcCount > 0 Then
                        If funcOpenPar(funcCount - 1) Then
                            funcPar(funcCount - 1) -= 1
                            If funcPar(funcCount - 1) = 0 Then
                                funcOpenPar(funcCount - 1) = False
                            End If

                            If fParamCountUpdate(funcCount - 1) > 0 Then
                                errorFound = True
                                errormsg = errormsg & tab & mPosition _
                                    & (count + 1).ToString & ", " _
                                    & mNoClosingParenthesisInFunction & newline
                            ElseIf fParamCountUpdate(funcCount - 1) < 0 Then
                                errorFound = True
                                errormsg = errormsg & tab & mPosition _
                                    & (count + 1).ToString & ", " _
                                    & mNoOpenParenthesisInFunction & newline
                            End If

                        Else
                            errorFound = True
                            errormsg = errormsg & tab & mPosition _
                                & (count + 1).ToString & ", " _
                                & mInvalidUseOfComma & newline
                        End If
                    Else
                        ' A comma outside any function call is an error.
                        If funcOpenPar(0) = False Then
                            errorFound = True
                            errormsg = errormsg & tab & mPosition _
                                & (count + 1).ToString & ", " _
                                & mInvalidUseOfComma & newline
                        End If
                    End If

                    ' A comma must be followed by an operand.
                    If m_numRep(count + 1) = VALIDATION_OPERATOR Then
                        errorFound = True
                        errormsg = errormsg & tab & mPosition & (count + 2).ToString & ", " _
                            & mOperatorFollowingComma & newline
                    ElseIf m_numRep(count + 1) = VALIDATION_RIGHTPAREN Then
                        errorFound = True
                        errormsg = errormsg & tab & mPosition & (count + 2).ToString & ", " _
                            & mEmptyParameter & newline
                    End If
            End Select
        Next
        ' Some '(' was never closed.
        If parencount > 0 Then
            errorFound = True
            errormsg = errormsg & tab & mTooManyLeftHandParenthesis & newline
        End If
        ' The flag is cleared on success, so a valid equation wipes an earlier error state.
        If errorFound Then
            m_errorOccured = True
            m_errorMessage = errormsg
        Else
            m_errorOccured = False
        End If

    End Sub

    ''' <summary>
    ''' idType indexes invString: 0 is a function, 1 a constant, 2 a variable. The flag and message
    ''' are shared with equation validation, so a successful ID check also clears an earlier
    ''' equation error.
    ''' </summary>
    Private Function ValidateID(ByVal currentID As String, ByVal idType As Integer) As Boolean
        '--------------------------------------------------------
        'Purpose: To validate whether or not a new ID is valid
        '
        'Inputs:
        '   currentID -- the new ID to check whether valid or not 
        '   idType -- 0 = function, 1 = constant, 2 = variable    
        '
        'Outputs:
        '   True if the ID is fine, false otherwise
        '
        'NOTE:   m_errorMessage and m_errorOccured has to be handled by this function.
        '
        'Preconditions:
        '   m_numRep() has been initialized to the current equation.
        '
        'Postconditions:
        '
        'Modification history:
        '
        'Date      Reason
        '02/01/10  Initial Release
        '--------------------------------------------------------
        Dim invChars() As Char = {"*", "/", "^", Chr(45), "+", ")", "(", _
                                  "}", "{", "[", "]"}
        Dim invString() As String = {"function", "constant", "variable"}
        Dim errorFound As Boolean = False
        Dim errormsg As String
        Dim charCount As Integer
        Dim funcCount As Integer
        Dim constCount As Integer
        Dim varCount As Integer

        errormsg = "There was an error when validating the ID of the " _
            & invString(idType) & newline
        For charCount = LBound(invChars) To UBound(invChars)
            If currentID.IndexOf(invChars(charCount)) <> -1 Then
                errormsg = errormsg & tab & "Syntax Error: A " & _
                    invChars(charCount).ToString & " was found within the ID" & newline
                errorFound = True
            End If
        Next charCount
        ' An ID must be unique across all three lists. The match is exact and case-sensitive, so a
        ' variable named "pi" or "sin" is refused, while "Pi" is accepted.
        For funcCount = 0 To m_functionListSize - 1
            If m_functionList(funcCount).m_functionID.Equals(currentID) Then
                errormsg = errormsg & tab & "Naming Error: the ID has the same name as a current function" & newline
                errorFound = True
            End If
        Next
        For constCount = 0 To m_constantListSize - 1
            If m_constantList(constCount).s_constantID.Equals(currentID) Then
                errormsg = errormsg & tab & "Naming Error: the ID has the same name as a current constant" & newline
                errorFound = True
            End If
        Next
        For varCount = 0 To m_variableListSize - 1
            If m_variableList(varCount).s_variableID.Equals(currentID) Then
                errormsg = errormsg & tab & "Naming Error: the ID has the same name as a current variable" & newline
                errorFound = True
            End If
        Next

        ' BuildNumericalRepresentation codes digits and '.' before it looks up names, so an ID
        ' starting with either could never be matched.
        If (currentID.Chars(0) >= ChrW(48) And currentID.Chars(0) <= ChrW(57)) _
            Or currentID.Chars(0) = "." Then
            errormsg = errormsg & tab & "Syntax Error: the ID has starts with a numerical value: " & newline
            errorFound = True
        End If

        If errorFound Then
            m_errorOccured = True
            m_errorMessage = errormsg
            Return False
        Else
            m_errorOccured = False
            Return True
        End If
    End Function

    ''' <summary>
    ''' Character classes are tested before name lookup, so an ID that starts with a digit, operator
    ''' or parenthesis can never match. Functions are checked first, then constants, then variables,
    ''' and the longest match wins: "log10(" matches log10, not log. Any other character becomes a
    ''' one-character VALIDATION_ERROR. As a side effect, every variable that is found gets marked
    ''' as present.
    ''' </summary>
    Private Function BuildNumericalRepresentation(ByVal eqSegment As String) As Short()
        '-------------------------------------------------------
        'Purpose: This function serves to find and create
        '         a numerical representation of the equation
        '         expressed in e2s notation.  Everything here
        '         is treated as a single character (operators,
        '         variables, constants, etc).
        '
        'Inputs:
        '   eqSegment -- a string containing the sub-equation 
        '                to be validated.  This could also 
        '                contain the entire equation
        '
        'Outputs:
        '   returns numberal array of the created numerical representation
        '
        'Preconditions:
        '
        'Postconditions:
        '
        'Modification history:
        '
        'Date      Reason
        '08/30/09  Initial Release
        '04/17/10  Fixed a bug where a string was being 
        '          passed in which the numerical representation
        '          should have contained an error opposed to 
        '          a variable.
        '-------------------------------------------------------
        Dim size As Integer
        Dim charSize As Short
        Dim errorFlag As Short
        Dim numRep() As Short
        Dim tempEQ As String = eqSegment
        Dim varExists As Boolean = False
        Dim varPtr As Integer = 0

        ' The two extra slots stay 0, so a lookahead from the last character stays in range. An
        ' empty string gives just the two padding slots.
        ReDim numRep(tempEQ.Length + 1)

        For ptr As Integer = 0 To tempEQ.Length - 1
            size = 0
            charSize = 0
            varExists = False

            ' A '-' becomes a negation when it follows an operator, '(' or a function code. At
            ' position 0 it stays an operator.
            If ptr > 0 AndAlso (tempEQ(ptr) = "-" And (numRep(ptr - 1) = VALIDATION_OPERATOR _
                    Or numRep(ptr - 1) = VALIDATION_LEFTPAREN Or (numRep(ptr - 1) > VALIDATION_FUNCTION And numRep(ptr - 1) <= (VALIDATION_FUNCTION + MAX_USER_EQUATION_PARAMS)) _
                    Or (numRep(ptr - 1) < -VALIDATION_FUNCTION And numRep(ptr - 1) >= -(VALIDATION_FUNCTION + MAX_USER_EQUATION_PARAMS)))) Then
                size = 1
                charSize = VALIDATION_NEGATION
                varExists = True
            ElseIf IsOperator(tempEQ(ptr)) Then
                size = 1
                charSize = VALIDATION_OPERATOR
                varExists = True
            ElseIf tempEQ(ptr) = "(" Then
                size = 1
                charSize = VALIDATION_LEFTPAREN
                varExists = True
            ElseIf tempEQ(ptr) = ")" Then
                size = 1
                charSize = VALIDATION_RIGHTPAREN
                varExists = True
            ElseIf tempEQ(ptr) = "[" Then
                size = 1
                charSize = VALIDATION_LEFTFUNCTION_BRACKET
                varExists = True
            ElseIf tempEQ(ptr) = "]" Then
                size = 1
                charSize = VALIDATION_RIGHTFUNCTION_BRACKET
                varExists = True
            ElseIf IsNumeric(tempEQ(ptr)) Then
                size = 1
                charSize = VALIDATION_NUMERIC
                varExists = True
            ElseIf tempEQ(ptr) = "." Then
                size = 1
                charSize = VALIDATION_DECIMAL
                varExists = True
            ElseIf tempEQ(ptr) = "," Then
                size = 1
                charSize = VALIDATION_COMMA
                varExists = True
            Else
                ' The test "Length > size" lets a later list replace a match only with a strictly
                ' longer name.
                For ptr1 As Integer = 0 To (m_functionListSize - 1)
                    'Verify that we are not past a valid length
                    '   if we do go past the length of the string that cannot be a function
                    '   because the string wouldnt be long enough to hold it therefore....
                    If (ptr + m_functionList(ptr1).m_functionID.Length <= tempEQ.Length) Then
                        If tempEQ(ptr) = m_functionList(ptr1).m_functionID(0) AndAlso _
                                m_functionList(ptr1).m_functionID.Equals(tempEQ.Substring(ptr, _
                                m_functionList(ptr1).m_functionID.Length)) And _
                                m_functionList(ptr1).m_functionID.Length > size Then
                            size = m_functionList(ptr1).m_functionID.Length
                            charSize = VALIDATION_FUNCTION + m_functionList(ptr1).m_numParams
                            varExists = True
                        End If
                    End If
                Next ptr1
                'Do same things for constants
                For ptr1 As Integer = 0 To (m_constantListSize - 1)
                    'Verify that we are not past a valid length
                    '   if we do go past the length of the string that cannot be a function
                    '   because the string wouldnt be long enough to hold it therefore....
                    If ((ptr + m_constantList(ptr1).s_constantID.Length) <= tempEQ.Length) Then
                        If m_constantList(ptr1).s_constantID.Equals(tempEQ.Substring(ptr, _
                                m_constantList(ptr1).s_constantID.Length)) And _
                            m_constantList(ptr1).s_constantID.Length > size Then
                            size = m_constantList(ptr1).s_constantID.Length
                            charSize = VALIDATION_CONSTANT
                            varExists = True
                        End If
                    End If
                Next ptr1
                'Do same things for variables
                For ptr1 As Integer = 0 To (m_variableListSize - 1)
                    'Verify that we are not past a valid length
                    '   if we do go past the length of the string that cannot be a function
                    '   because the string wouldnt be long enough to hold it therefore....
                    If ((ptr + m_variableList(ptr1).s_variableID.Length) <= tempEQ.Length) Then
                        If m_variableList(ptr1).s_variableID.Equals(tempEQ.Substring(ptr, _
                                m_variableList(ptr1).s_variableID.Length)) And _
                            m_variableList(ptr1).s_variableID.Length > size Then
                            size = m_variableList(ptr1).s_variableID.Length
                            charSize = VALIDATION_VARIABLE
                            varPtr = ptr1
                            varExists = True
                        End If
                    End If
                Next ptr1

                If Not varExists Then
                    If Not varExists Then
                        size = 1
                        charSize = VALIDATION_ERROR
                        varExists = True
                    End If
                End If
            End If
            ' The first character keeps the positive code and the rest get the negated one. A
            ' one-parameter "sin" becomes 14, -14, -14.
            numRep(ptr) = charSize
            If numRep(ptr) = VALIDATION_VARIABLE Then
                m_variableList(varPtr).s_presentInEQ = True
            End If
            For ptr1 As Integer = 1 To (size - 1)
                numRep(ptr + ptr1) = -charSize
            Next ptr1
            ' This skips the rest of the token. Visual Basic allows assigning to the For variable,
            ' and Next adds the last 1.
            ptr += (size - 1)
        Next ptr
        Return numRep
    End Function

    ''' <summary>
    ''' Accepts only '0' to '9'. Inside this class the member hides Visual Basic's own IsNumeric.
    ''' </summary>
    Private Function IsNumeric(ByVal eqChar As Char) As Boolean
        '-------------------------------------------------------
        'Purpose: Determines if a passed in character is numeric
        '         or not
        '
        'Inputs:
        '   eqChar -- A char value to determine
        '   whether it is numeric or not
        '
        'Outputs:
        '   True if the character is an numeral, False otherwise
        '
        'Preconditions:
        '
        'Postconditions:
        '
        'Modification history:
        '
        'Date      Reason
        '08/31/09  Initial Release
        '-------------------------------------------------------
        If eqChar >= Chr(48) And eqChar <= Chr(57) Then
            Return True
        End If
        Return False

    End Function
    ''' <summary>
    ''' Compares the start of the text with the infinity and NaN texts that Double.ToString gives.
    ''' These show up when a value such as the result of 1/0 has been written back into the
    ''' equation.
    ''' </summary>
    Private Function IsNumberLimit(ByVal eqSegment As String) As Boolean
        '-------------------------------------------------------
        'Purpose: Determines if a given string is a number limit
        '         or not.  Number limits are "infinity" and "-infinity"
        '         "NAN".
        '
        'Inputs:
        '   eqSegment -- a string containing the number in question
        '                that is to be determined.
        '
        'Outputs:
        '   returns true if the string passed in was equivalent to
        '   a number limit.
        '
        '   returns false if the string is not a number limit determined
        '
        'Preconditions:
        '
        '
        'Postconditions:
        '
        '
        'Modification history:
        '
        'Date      Reason
        '02/03/10  Initial Release
        '-------------------------------------------------------
        Dim numberlimits() As String = {Double.PositiveInfinity.ToString, _
                                Double.NegativeInfinity.ToString, _
                                Double.NaN.ToString}
        Dim count As Integer

        For count = 0 To numberlimits.GetUpperBound(0)
            If eqSegment.Length >= numberlimits(count).Length AndAlso numberlimits(count).Equals(eqSegment.Substring(0, numberlimits(count).Length)) Then
                Return True
            End If
        Next

        Return False

    End Function
    ''' <summary>
    ''' Returns -1 when there is no match. Callers check IsNumberLimit first.
    ''' </summary>
    Private Function NumberLimitLength(ByVal eqsegment As String) As Integer
        '-------------------------------------------------------
        'Purpose: Returns the length of the number limit that is
        '         stored in the passed in string.
        '
        'Inputs:
        '   eqSegment -- a string containing the number in question
        '                that is to be determined.
        '
        'Outputs:
        '   returns the length of the number limit contained in
        '   the passed string.  If euqivalent a number limit was not
        '   found it returns empty (-1)
        'Preconditions:
        '
        '
        'Postconditions:
        '
        '
        'Modification history:
        '
        'Date      Reason
        '02/03/10  Initial Release
        '-------------------------------------------------------
        Dim numberlimits() As String = {Double.PositiveInfinity.ToString, _
                                Double.NegativeInfinity.ToString, _
                                Double.NaN.ToString}
        Dim count As Integer

        For count = 0 To numberlimits.GetUpperBound(0)
            If eqsegment.Length >= numberlimits(count).Length AndAlso numberlimits(count).Equals(eqsegment.Substring(0, numberlimits(count).Length)) Then
                Return numberlimits(count).Length
            End If
        Next
        Return -1
    End Function
    ''' <summary>
    ''' '-' is included, so negation is told apart from subtraction by the characters around it.
    ''' </summary>
    Private Function IsOperator(ByVal eqChar As Char) As Boolean
        '-------------------------------------------------------
        'Purpose: Determines if a character is an operator or
        '         not
        '
        'Inputs:
        '   eqChar -- A char value to determine
        '   whether it is an operator or not
        '
        'Outputs:
        '   True if the character is an operator, False otherwise
        '
        'Preconditions:
        '
        'Postconditions:
        '
        'Modification history:
        '
        'Date      Reason
        '08/31/09  Initial Release
        '-------------------------------------------------------
        If eqChar = "^" Or eqChar = "*" Or eqChar = "/" Or eqChar = "+" _
            Or eqChar = "-" Then
            Return True
        End If
        Return False

    End Function

    Private Function SolveSimple(ByVal eqVal1 As String, ByVal eqVal2 As String, _
            ByVal eqOperation As Char) As Double
        '--------------------------------------------------------
        'Purpose: To solve a value with a simple mathematical 
        '         expression
        '
        'Inputs:
        '   eqVal1 -- the first segment of the mathematical expression
        '   eqVal2 -- the second segment of the mathematical expression
        '   eqOperation -- operator determining what to do the values    
        '
        'Outputs:
        '   returns the evaluated value
        '
        '
        'Preconditions:
        '
        '
        'Postconditions:
        '
        '
        'Modification history:
        '
        'Date      Reason
        '08/31/09  Initial Release
        '--------------------------------------------------------

    End Function
    ''' <summary>
    ''' Variables are substituted into a copy on every call. m_equation keeps the IDs, so it can be
    ''' evaluated again after SetVariable.
    ''' </summary>
    Private Function SolveEquation(ByVal eqSegment As String) As Double

        Dim tempEQ As String = eqSegment
        Dim result As Double
        Dim tempresult As String

        ' ReplaceSetValues uses m_numRep, so eqSegment must be m_equation.
        tempEQ = ReplaceSetValues(tempEQ)

        tempresult = SolveSegment(tempEQ)
        'ALLOW THE USER TO READ BACK THIS VALUE AND ALSO PRESERVE THE ACCURACY DURING COMPUTATION
        'DOUBLE CONVERSION DOES NOT PARSE ALL POSSIBLE VALUES (EXAMPLE: 1.0822294359990878E-11)
        result = tempresult

        Return result

    End Function

    ''' <summary>
    ''' Returns text: either a rounded number, or for a comma list the arguments solved one by one,
    ''' each followed by ':'. Example: "2*(1-3)" solves "1-3" to "-2", rewrites itself as "2*~2",
    ''' and gives -4.
    ''' </summary>
    Private Function SolveSegment(ByVal eqSegment As String) As String
        'The below variable represents if the sub-equation that is currently being
        '   evaluated is not located within a function's parenthesis. (those that
        '   are located in functions do not need to be evaluated until that
        '   function is evaluated.  Also, those sub-equations that should not be
        '   evaluated are those that have comma's present in the sub-equation.
        '   (NOTE) only if there is only a single sub-equation in the funciton and
        '   the function is being evaluated, and not within the parenthesis
        '   of another function then that sub-equation should be evaluated)
        Dim solveable As Boolean = True 'The purpose of this is to prevent sub-equations
        '   within functions and/or with commas from being evaluated before hand
        Dim lastcharflag As Boolean = False 'If the last character is evaluated it is 
        '   a signal that if the the sub-equation is solveable then it has to be 
        '   resolved before the function call or the statements after continue ...
        'If the statement is not solvable then the equality for the last character is 
        'required, in this case it is not overridden.
        Dim count As Integer = 0
        Dim parencount As Integer = 0
        Dim commacount As Integer = 0
        Dim openparenloc As Integer = 0
        Dim startsub As Integer = 0
        Dim istring As String
        Dim tempEQ As String
        Dim tempvals() As String
        Dim tempEvals() As String
        Dim temp As String

        tempEQ = eqSegment

        While count < tempEQ.Length
            Select Case tempEQ.Chars(count)
                Case ","
                    ' Commas are counted only outside parentheses.
                    If solveable Then commacount += 1
                Case "("
                    'Record the frist open parenthesis
                    If openparenloc = 0 Then openparenloc = count + 1
                    parencount += 1    'increase the count for parenthesis
                    startsub += 1
                    solveable = False
                Case ")"
                    'When the first close parenthesis appears that means that we can now
                    '   evaluate what is enclosed within the parenthesis
                    If startsub = 1 Then
                        ' This is the text between the outermost '(' and this ')'. openparenloc is
                        ' one past the '('.
                        istring = (tempEQ.Substring(openparenloc, count - openparenloc))
                        temp = SolveSegment(istring)

                        'make sure to take into account negated value
                        If temp.Chars(0) = ChrW(45) Then
                            ' '~' marks a negative number so that SolveIndependentSegment does not
                            ' read it as subtraction: "2*(1-3)" becomes "2*~2".
                            temp = "~" & temp.Substring(1)
                        End If
                        'Update the current equation with the value of the enclosed parenthesis
                        tempEQ = tempEQ.Substring(0, openparenloc - 1) _
                            & temp & tempEQ.Substring(count + 1)

                        ' The text length has changed, so the scan state is reset and the scan
                        ' starts again.
                        count = 0
                        parencount = 0
                        openparenloc = 0
                        solveable = True
                        commacount = 0
                    End If
                    ' In this loop startsub is the parenthesis depth. Balanced text ends with it
                    ' at 0, and the comma branch below then uses it as a start index.
                    startsub -= 1
            End Select
            count += 1
        End While

        If parencount = 0 Then

            ' A comma list at the top level, such as "1,2" from "[(1,2)]", is solved one argument
            ' at a time into "1:2:". Any other text is a plain expression and is returned as a
            ' rounded number.
            If solveable And commacount <> 0 Then
                'this is a function that requires the solving of the top level
                '   expressions because a function not bracketed has been found
                'Get the two values in a string format
                count = 0
                While count < tempEQ.Length And (Not lastcharflag)
                    ' An argument ends at a comma or at the end of the text.
                    If tempEQ.Chars(count) = "," Or (count = tempEQ.Length - 1) Then
                        'if it is the last solveable subequation solve it too
                        '   this also applies to the substring

                        If (count = tempEQ.Length - 1) Then
                            istring = (tempEQ.Substring(startsub, (count - startsub) + 1))
                            lastcharflag = True
                        Else
                            istring = (tempEQ.Substring(startsub, (count - startsub)))
                        End If
                        ' Each argument is solved on its own and then followed by ':'.
                        ' SolveIndependentSegment reads ':' as the separator between function
                        ' arguments.
                        temp = SolveSegment(istring)

                        'This was added to make sure that the "functions" are solved comma by comma
                        temp = temp & ChrW(58)
                        'make sure to take into account negated value
                        If temp.Chars(0) = ChrW(45) Then
                            temp = "~" & temp.Substring(1)
                        End If
                        'Update the current equation with the value of the enclosed parenthesis
                        tempEQ = tempEQ.Substring(0, startsub) & temp & tempEQ.Substring(count + 1)
                        ' The next argument starts after the inserted text. Because the separator
                        ' is now ':', the scan does not stop at it again.
                        startsub += temp.Length
                        count = 0
                    End If
                    count += 1
                End While

            Else
                'this is the top level algorithm to solve an explicit mathematical statement
                '   it will be retured by the top most recursion routine which wraps the 
                '   entire equation.
                Return ConvertDoubleToString(SolveIndependentSegment(tempEQ))
            End If
        End If
        'If none of the if statements were called then it means that the if conditions
        '   must not have been met and that it is a sub-equation that must be evaluated
        '   when the function is evaluated.  In this loop this can occur because when
        '   recursion occurs the function evaluates the entire string regardless of
        '   whether it is solveable or not
        Return tempEQ
    End Function

    ''' <summary>
    ''' Solves text that has no parentheses left, where brackets hold already solved function
    ''' arguments. It builds parallel arrays in which operationChars(i) sits between valueOps(i) and
    ''' valueOps(i + 1). The markers 'n' (leading minus), 'm' (minus after another operator), 'f'
    ''' (function) and ':' (argument separator) take a placeholder value of 0. The passes run in
    ''' this order: 'm', functions, '^', 'n', then '*' and '/', then '+' and '-', each from left to
    ''' right. So "-2^2" = -4, "2^-1" = 0.5 and "2^3^2" = (2^3)^2 = 64.
    ''' </summary>
    Private Function SolveIndependentSegment(ByVal eqSegment As String) As Double

        Dim tempEQ As String
        Dim foundorrules As Boolean = False
        Dim foundpowerrules As Boolean = False
        Dim foundmultrules As Boolean = False
        Dim foundaddrules As Boolean = False
        Dim foundfunctionrules As Boolean = False
        Dim foundnegation As Boolean = False
        Dim negativeon As Boolean = False
        Dim count, count1, lastOpLoc, segSize, numParam, numElemInOp, segSize1 As Integer
        Dim lowVal As Integer = 0
        ' These arrays hold 101 entries, so one segment, after its parentheses are solved, can
        ' hold at most 100 operators and markers.
        Dim valueOps(100) As Double
        Dim operationChars(100) As Char
        Dim operationLoc(100) As Integer
        Dim funcCountIn As Integer = 0
        Dim funcCountOut As Integer = 0
        Dim valueOpCount As Integer = 0
        Dim count1InFunction As Boolean = False
        Dim nonNumericInString As Boolean = False
        Dim startFunctionPar() As Boolean


        Dim istring As String
        Dim temp As String
        Dim negatedtemp As String
        Dim valuestring As String
        Dim endstring As String
        Dim numberlimits() As String = {Double.PositiveInfinity.ToString, _
                                Double.NegativeInfinity.ToString, _
                                Double.NaN.ToString}

        lastOpLoc = -1

        tempEQ = eqSegment

        segSize = tempEQ.Length
        'Initially ask which operation has the highest precedence
        'There are two solution algorithms because the startegy here is
        '   3*4/2+(10-6) = A  ->  [3*4/2]+[10-6] = A --> 3*4/2 [store in [V1]] then 10-6 [store in [V2]]
        'then add [v1] and [V2] ...
        'Start from the lowest precedence to the highest

        For ptr As Integer = 0 To segSize - 1
            If IsOperator(tempEQ.Chars(ptr)) Then
                ' A '-' at the very start becomes the 'n' marker, with 0 as its placeholder value.
                If ptr = 0 And eqSegment.Chars(ptr) = ChrW(45) Then
                    valueOps(valueOpCount) = 0
                    operationChars(numElemInOp) = "n"
                    foundnegation = True
                    numElemInOp += 1
                    valueOpCount += 1
                    lastOpLoc = ptr
                ElseIf ptr <> 0 Then
                    ' A '-' that does not follow a digit or ']' is a sign, not subtraction. The
                    ' exception is a '-' after 'E', which is part of an exponent.
                    If ptr <> 0 And eqSegment.Chars(ptr) = ChrW(45) And (Not (eqSegment.Chars(ptr - 1) = ChrW(93) Or IsNumeric(eqSegment.Chars(ptr - 1)))) Then
                        'found negative numbers
                        If Not eqSegment.Chars(ptr - 1) = "E" Then
                            'Add an extra factor for negative number represenstations
                            valueOps(valueOpCount) = 0
                            ' This '-' follows another operator, as in "2*-3". It becomes the 'm'
                            ' marker and is applied before every other pass.
                            operationChars(numElemInOp) = "m"
                            negativeon = True
                            numElemInOp += 1
                            valueOpCount += 1
                            lastOpLoc = ptr
                        End If
                    Else
                        If ptr <> 0 And (eqSegment.Chars(ptr) <> ChrW(45) Or (Not IsOperator(tempEQ.Chars(ptr - 1)))) Then

                            ' An operator right after 'E' is the exponent sign of a number such as
                            ' "1E-05+3". It stays inside the number text, so "1E-05" is read as
                            ' one value.
                            If Not eqSegment.Chars(ptr - 1) = ChrW(69) Then


                                Select Case eqSegment.Chars(ptr)
                                    Case "^"
                                        foundpowerrules = True
                                    Case "/", "*"
                                        foundmultrules = True
                                    Case "+", "-"
                                        foundaddrules = True
                                End Select

                                'Record up to next operator into an array
                                'check for covering a [valid] negative sign such as '[-1] + 2'
                                'except for case of E:
                                'ex. "2.5E-5+3"
                                valuestring = tempEQ.Substring(lastOpLoc + 1, (ptr - lastOpLoc - 1) - (IIf(foundfunctionrules, 1, 0)))
                                'dont want to transfer a 1 because its negated if its a negation

                                foundfunctionrules = False
                                'If the length of the valuestring is 0 it means that there was
                                '   a number limit located in the string.  All number limits
                                '   start with a left bracket "[".  The code above was designed
                                '   so that the bracket will not be considered as an operation
                                '   symbol. (EXAMPLE: [1000000000000000000000000000000000] * x)
                                'Therefore since the length of the allotted string is zero
                                '   chances are it starts with [bar]
                                'TO ^THIS^ assumed case run the SolveSegment operation on
                                '   this segment, and assign that value
                                '   else only make the first char a number if not NULL

                                If valuestring <> "" Then
                                    ' '~' marks a negative number written back by SolveSegment or
                                    ' ReplaceSetValues. It is turned into '-' so that CDbl can
                                    ' read it.
                                    If valuestring.Chars(0) = ChrW(126) Then
                                        valuestring = "-" & valuestring.Substring(1)
                                    End If
                                Else
                                    ' The text is empty where a marker or ':' closes the previous
                                    ' value, for example after the last ':' in "[1:2:]". The 0
                                    ' fills the slot that the function result later overwrites.
                                    valuestring = "0"
                                End If


                                valueOps(valueOpCount) = CDbl(valuestring)
                                operationChars(numElemInOp) = tempEQ.Chars(ptr)
                                numElemInOp += 1
                                valueOpCount += 1
                                lastOpLoc = ptr
                            End If
                        End If
                    End If
                End If
            Else
                'Find and place the functions into the equations and continue
                'already know that there's no function in the last operation
                If (Not IsNumeric(tempEQ.Chars(ptr))) Then
                    If (Not tempEQ.Chars(ptr) = ChrW(46)) Then
                        If (Not tempEQ.Chars(ptr) = ChrW(126)) Then
                            If (Not tempEQ.Chars(ptr) = ChrW(69)) Then

                                ' The text for infinity or NaN begins with letters. It is skipped
                                ' whole so that its letters are not looked up as function names.
                                If IsNumberLimit(tempEQ.Substring(ptr)) Then
                                    ptr += (NumberLimitLength(tempEQ.Substring(ptr)) - 1)

                                ElseIf tempEQ.Chars(ptr) = "[" Then
                                    ' '[' opens a function argument. The value text starts after
                                    ' it.
                                    lastOpLoc = ptr
                                ElseIf tempEQ.Chars(ptr) = "]" Then
                                    ' The flag makes the next value text leave out this ']'.
                                    foundfunctionrules = True
                                ElseIf tempEQ.Chars(ptr) = ":" Then
                                    ' ':' ends one function argument and is recorded like an
                                    ' operator, so each argument gets its own slot in valueOps.
                                    valuestring = tempEQ.Substring(lastOpLoc + 1, (ptr - lastOpLoc - 1) - (IIf(foundfunctionrules, 1, 0)))
                                    foundfunctionrules = False
                                    If valuestring <> "" Then
                                        If valuestring.Chars(0) = ChrW(126) Then
                                            valuestring = "-" & valuestring.Substring(1)
                                        End If
                                    Else
                                        valuestring = "0"
                                    End If
                                    valueOps(valueOpCount) = CDbl(valuestring)
                                    operationChars(numElemInOp) = tempEQ.Chars(ptr)
                                    numElemInOp += 1
                                    valueOpCount += 1
                                    lastOpLoc = ptr
                                Else
                                    'Find out if characters constitute a funciton
                                    segSize1 = 0
                                    For function_List_Pointer As Integer = 0 To (m_functionListSize - 1)
                                        ' A name counts as a function only when it is followed by
                                        ' '-', '~', '[' or a digit. The longest matching name
                                        ' wins, so in "log10[" both "log" and "log10" match and
                                        ' "log10" is kept.
                                        If tempEQ.Chars(ptr) = m_functionList(function_List_Pointer).m_functionID.Chars(0) Then
                                            count1 = m_functionList(function_List_Pointer).m_functionID.Length
                                            If (ptr + count1) < tempEQ.Length Then
                                                If m_functionList(function_List_Pointer).m_functionID.Equals(tempEQ.Substring(ptr, count1)) And _
                                                        (tempEQ.Chars(ptr + count1) = ChrW(45) Or tempEQ.Chars(ptr + count1) = ChrW(126) Or tempEQ.Chars(ptr + count1) = ChrW(91) Or (tempEQ.Chars(ptr + count1) >= ChrW(48) And tempEQ.Chars(ptr + count1) <= ChrW(57))) Then
                                                    If count1 > segSize1 Then
                                                        'If the function follows correctly in the equation
                                                        'ex. min( 2,3 )
                                                        segSize1 = count1
                                                        operationChars(numElemInOp) = "f"
                                                        operationLoc(numElemInOp) = function_List_Pointer
                                                        'set the center value to the proper negative or positive value.
                                                        valueOps(valueOpCount) = 0
                                                    End If
                                                End If

                                            End If
                                        End If
                                    Next
                                    'dont forget to update for the new value
                                    numElemInOp += 1
                                    valueOpCount += 1
                                    ' This skips the rest of the name. lastOpLoc then points at
                                    ' its last character, so the argument text starts after it.
                                    ptr += (segSize1 - 1)
                                    'this section links to sections of this code in both "value up to"
                                    'as well as earlier in the same section
                                    lastOpLoc = ptr
                                    funcCountIn += 1
                                End If
                            End If
                        End If
                    End If
                End If

            End If
        Next
        'After finding the rules with the highest level of precedence find the initial value
        'Update in another loop because we want to move up in the opcount
        '   EX:  3+10/3(7)   Done here  --> 3+[10/3](7)   Done in next loop  --> [3+[10/3](7)]
        'Get the first value
        valuestring = tempEQ.Substring(lastOpLoc + 1, (segSize - lastOpLoc - 1) - (IIf(foundfunctionrules, 1, 0)))

        ' This is the value after the last operator or marker, which closes the arrays.
        If valuestring <> "" Then
            If valuestring.Chars(0) = ChrW(126) Then
                valuestring = "-" & valuestring.Substring(1)
            End If
        Else
            valuestring = "0"
        End If

        valueOps(valueOpCount) = CDbl(valuestring)

        'Perform function assignment first.
        If funcCountIn <> 0 Then
            For ptr As Integer = 0 To (numElemInOp - 1)
                ' Arguments sit in the slots after the 'f' entry. A one-parameter function writes
                ' its result over slot ptr + 1. For n > 1 the arguments are in ptr + 1 to ptr + n
                ' and the result goes into ptr + n + 1, the 0 slot after the last ':'. Example
                ' "f[1:2:]": values [0, 1, 2, 0] with ops ['f', ':', ':'] gives values(3) = f(1,
                ' 2). Three shifts then leave the result at index 0.
                If operationChars(ptr) = "f" Then
                    Select Case m_functionList(operationLoc(ptr)).m_numParams
                        Case 1
                            valueOps(ptr + 1) = m_functionList(operationLoc(ptr)).EvaluateFunction(valueOps(ptr + 1))
                        Case 2
                            valueOps(ptr + 3) = m_functionList(operationLoc(ptr)).EvaluateFunction(valueOps(ptr + 1), valueOps(ptr + 2))
                        Case 3
                            valueOps(ptr + 4) = m_functionList(operationLoc(ptr)).EvaluateFunction(valueOps(ptr + 1), valueOps(ptr + 2), valueOps(ptr + 3))
                        Case 4
                            valueOps(ptr + 5) = m_functionList(operationLoc(ptr)).EvaluateFunction(valueOps(ptr + 1), valueOps(ptr + 2), valueOps(ptr + 3), valueOps(ptr + 4))
                        Case 5
                            valueOps(ptr + 6) = m_functionList(operationLoc(ptr)).EvaluateFunction(valueOps(ptr + 1), valueOps(ptr + 2), valueOps(ptr + 3), valueOps(ptr + 4), valueOps(ptr + 5))
                        Case 25
                            valueOps(ptr + 26) = m_functionList(operationLoc(ptr)).EvaluateFunction(valueOps(ptr + 1), valueOps(ptr + 2), valueOps(ptr + 3), valueOps(ptr + 4), valueOps(ptr + 5), _
                                valueOps(ptr + 6), valueOps(ptr + 7), valueOps(ptr + 8), valueOps(ptr + 9), valueOps(ptr + 10), _
                                valueOps(ptr + 11), valueOps(ptr + 12), valueOps(ptr + 13), valueOps(ptr + 14), valueOps(ptr + 15), _
                                valueOps(ptr + 16), valueOps(ptr + 17), valueOps(ptr + 18), valueOps(ptr + 19), valueOps(ptr + 20), _
                                valueOps(ptr + 21), valueOps(ptr + 22), valueOps(ptr + 23), valueOps(ptr + 24), valueOps(ptr + 25))
                    End Select

                    numParam = m_functionList(operationLoc(ptr)).m_numParams
                    ' This removes the 'f' entry plus one ':' entry per argument. A one-parameter
                    ' function has no ':' entries, so only the marker is removed.
                    If numParam > 1 Then numParam += 1

                    For ptr1 As Integer = 0 To numParam - 1
                        For ptrRealign As Integer = ptr To (numElemInOp - 1)
                            operationChars(ptrRealign) = operationChars(ptrRealign + 1)
                            operationLoc(ptrRealign) = operationLoc(ptrRealign + 1)
                            valueOps(ptrRealign) = valueOps(ptrRealign + 1)
                        Next
                        'also need to make one value less
                        numElemInOp -= 1
                    Next
                    ' After the shift the next operator sits at this same index, so it is checked
                    ' again.
                    ptr -= 1
                End If
            Next
        End If

        'Perform negation operations next, on the values that the functions left
        If negativeon Then
            ' Worked example for "2*-3": values [2, 0, 3] with ops ['*', 'm'] becomes [2, -3] with
            ' ['*'] after this pass, and the multiply pass gives -6.
            For ptr As Integer = 0 To (numElemInOp - 1)
                If operationChars(ptr) = "m" Then
                    valueOps(ptr + 1) = -(valueOps(ptr + 1))
                    'loop to move all the values one to the left
                    For ptrRealign As Integer = ptr To (numElemInOp - 1)
                        operationChars(ptrRealign) = operationChars(ptrRealign + 1)
                        operationLoc(ptrRealign) = operationLoc(ptrRealign + 1)
                        valueOps(ptrRealign) = valueOps(ptrRealign + 1)
                    Next
                    'also need to make one value less
                    numElemInOp -= 1
                    ptr -= 1
                End If
            Next
        End If

        'Perform power rules next
        If foundpowerrules Then
            ' Powers are folded from left to right, so "2^3^2" is (2^3)^2 = 64.
            For ptr As Integer = 0 To (numElemInOp - 1)
                If operationChars(ptr) = "^" Then
                    valueOps(ptr + 1) = Math.Pow(valueOps(ptr), valueOps(ptr + 1))

                    For ptrRealign As Integer = ptr To (numElemInOp - 1)
                        operationChars(ptrRealign) = operationChars(ptrRealign + 1)
                        operationLoc(ptrRealign) = operationLoc(ptrRealign + 1)
                        valueOps(ptrRealign) = valueOps(ptrRealign + 1)
                    Next
                    'also need to make one value less
                    numElemInOp -= 1
                    ptr -= 1

                End If
            Next
        End If

        ' Leading negation runs after powers, so it applies to the whole power term: "-2^2" gives
        ' -(4).
        If foundnegation Then
            'Evaluate the first negation's
            For ptr As Integer = 0 To (numElemInOp - 1)
                If operationChars(ptr) = "n" Then
                    valueOps(ptr + 1) = -(valueOps(ptr + 1))
                    'to evaluate the next negative, we need to move all the values one to the left
                    For ptrRealign As Integer = ptr To (numElemInOp - 1)
                        operationChars(ptrRealign) = operationChars(ptrRealign + 1)
                        operationLoc(ptrRealign) = operationLoc(ptrRealign + 1)
                        valueOps(ptrRealign) = valueOps(ptrRealign + 1)
                    Next
                    'also need to make one value less
                    numElemInOp -= 1
                    ptr -= 1
                End If
            Next
        End If

        'Perform multiplication/division rules next
        If foundmultrules Then
            ' '*' and '/' share one pass from left to right, so "8/2*4" = 16, not 1.
            For ptr As Integer = 0 To (numElemInOp - 1)
                If operationChars(ptr) = "*" Then

                    valueOps(ptr + 1) = valueOps(ptr) * valueOps(ptr + 1)

                    'COPY EVERY OTHER VARIABLE

                    For ptrRealign As Integer = ptr To (numElemInOp - 1)
                        operationChars(ptrRealign) = operationChars(ptrRealign + 1)
                        operationLoc(ptrRealign) = operationLoc(ptrRealign + 1)
                        valueOps(ptrRealign) = valueOps(ptrRealign + 1)
                    Next
                    'also need to make one value less
                    numElemInOp -= 1
                    ptr -= 1
                ElseIf operationChars(ptr) = "/" Then
                    valueOps(ptr + 1) = valueOps(ptr) / valueOps(ptr + 1)
                    'loop to move all the values one to the left
                    For ptrRealign As Integer = ptr To (numElemInOp - 1)
                        operationChars(ptrRealign) = operationChars(ptrRealign + 1)
                        operationLoc(ptrRealign) = operationLoc(ptrRealign + 1)
                        valueOps(ptrRealign) = valueOps(ptrRealign + 1)
                    Next
                    'also need to make one value less
                    numElemInOp -= 1
                    ptr -= 1
                End If
            Next
        End If

        ' '+' and '-' share one pass from left to right, so "5-2+1" = 4.
        If foundaddrules Then
            For ptr As Integer = 0 To (numElemInOp - 1)
                If operationChars(ptr) = "+" Then
                    valueOps(ptr + 1) = valueOps(ptr) + valueOps(ptr + 1)

                    For ptrRealign As Integer = ptr To (numElemInOp - 1)
                        operationChars(ptrRealign) = operationChars(ptrRealign + 1)
                        operationLoc(ptrRealign) = operationLoc(ptrRealign + 1)
                        valueOps(ptrRealign) = valueOps(ptrRealign + 1)
                    Next
                    'also need to make one value less
                    numElemInOp -= 1
                    ptr -= 1
                ElseIf operationChars(ptr) = "-" Then
                    valueOps(ptr + 1) = valueOps(ptr) - valueOps(ptr + 1)
                    'to evaluate the next negative, we need to move all the values one to the left
                    For ptrRealign As Integer = ptr To (numElemInOp - 1)
                        operationChars(ptrRealign) = operationChars(ptrRealign + 1)
                        operationLoc(ptrRealign) = operationLoc(ptrRealign + 1)
                        valueOps(ptrRealign) = valueOps(ptrRealign + 1)
                    Next
                    'also need to make one value less
                    numElemInOp -= 1
                    ptr -= 1
                End If
            Next
        End If

        ' After every pass has folded its operators, the single remaining value is in slot 0.
        Return valueOps(0)

    End Function
    Private Function ReplaceStrings(ByVal eqSegment As String, ByVal replaceString _
            As String, ByVal replaceWith As String) As String
        '--------------------------------------------------------
        'Purpose: REplaces the string with their numerical values
        '
        'Inputs:
        '   eqSegment -- the segment of the equation that needs
        '                replacement
        '   replaceString -- the ID of the variable/constant that
        '                   needs to be replaced
        '   replaceWith -- the number that will replace the ID of
        '                  the variable/constant
        '
        'Outputs:
        '   returns evaluated string
        '
        '
        'Preconditions:
        '   All values are properly indexed and correspond to
        '   the equation itself.
        '
        'Postconditions:
        '
        '
        'Modification history:
        '
        'Date      Reason
        '08/31/09  Initial Release
        '--------------------------------------------------------

    End Function
    ''' <summary>
    ''' This is public, but it indexes m_numRep, so eqSegment must be the current m_equation with
    ''' the same positions. It walks from the end, so each replacement changes only text after ptr
    ''' and earlier positions still line up. Example: with x = -2, "3*x" becomes "3*~2". At 12
    ''' places "2*pi" becomes "2*3.14159265359".
    ''' </summary>
    Public Function ReplaceSetValues(ByVal eqSegment As String) As String
        Dim tempEQ As String = eqSegment
        Dim count As Integer = 1
        Dim eqLength As Integer
        Dim size As Integer
        Dim replacement As String
        Dim length As Integer

        Dim count1, count2, count3 As Integer

        eqLength = tempEQ.Length
        For ptr As Integer = eqLength - 1 To 0 Step -1
            ' count tallies the later characters of a variable token. At its first character,
            ' count equals the token's length.
            If m_numRep(ptr) = -VALIDATION_VARIABLE Then
                count += 1
            ElseIf m_numRep(ptr) = VALIDATION_VARIABLE Then
                For count1 = 0 To (m_variableListSize - 1)
                    size = m_variableList(count1).s_variableID.Length

                    If size + ptr - 1 > eqLength Then
                        Continue For
                    Else
                        ' Only IDs of exactly the token's length are compared. With variables "x"
                        ' and "xy", the token "xy" is checked only against "xy".
                        If size = count Then
                            replacement = ConvertDoubleToString(m_variableList(count1).s_variableValue)
                            'make sure to take into account negated value
                            If replacement.Chars(0) = ChrW(45) Then
                                ' A negative value is written with '~' so that it stays one number
                                ' after an operator.
                                replacement = "~" & replacement.Substring(1)
                            End If
                            length = replacement.Length
                            If m_variableList(count1).s_variableID.Equals(tempEQ.Substring(ptr, size)) Then
                                tempEQ = (tempEQ.Substring(0, ptr) & replacement & tempEQ.Substring(ptr + size))
                                count = 1
                            End If
                        End If
                    End If
                Next
            ElseIf m_numRep(ptr) = VALIDATION_CONSTANT Then
                ' Constants are substituted as their rounded text, just like variables.
                For count1 = 0 To (m_constantListSize - 1)
                    size = m_constantList(count1).s_constantID.Length
                    If (size + ptr) <= eqLength Then
                        replacement = ConvertDoubleToString(m_constantList(count1).s_constantValue)
                        If replacement.Chars(0) = ChrW(45) Then replacement = "~" & replacement.Substring(1)
                        length = replacement.Length
                        If m_constantList(count1).s_constantID.Equals(tempEQ.Substring(ptr, size)) Then
                            tempEQ = (tempEQ.Substring(0, ptr) & replacement & tempEQ.Substring(ptr + size))
                        End If
                    End If
                Next
            End If
        Next

        Return tempEQ

    End Function

    Public Sub ReplaceStrWithDouble(ByVal eqSegment As String, ByVal replaceString _
            As String, ByVal replaceWith As String, ByVal repValID As Integer)
        '--------------------------------------------------------
        'Purpose: Replaces a sub-equation with its numerical 
        '         equivalent to speed up the calculation process
        '
        'Inputs:
        '   eqSegment -- the segment of the equation that needs
        '                replacement
        '   replaceString -- the ID of the variable/constant that
        '                   needs to be replaced
        '   replaceWith -- this value is unneccessary at this time
        '   repVal -- the number that will replace the ID of
        '                  the variable/constant
        '
        'Outputs:
        '   returns evaluated string
        '
        '
        'Preconditions:
        '   All values are properly indexed and correspond to
        '   the equation itself.
        '
        'Postconditions:
        '
        '
        'Modification history:
        '
        'Date      Reason
        '09/01/09  Initial Release
        '--------------------------------------------------------

    End Sub

    ''' <summary>
    ''' This is shared, so it fills the messages for all instances and must run before any
    ''' validation message is built. The resource base name is "&lt;assembly
    ''' name&gt;.ErrorMessages". A missing key gives Nothing, which &amp; joins as empty text.
    ''' </summary>
    Public Shared Sub LoadErrorMessages()
        Dim dir As String = System.Reflection.Assembly.GetExecutingAssembly.GetName.Name + ".ErrorMessages"
        Dim errorMsgs As New System.Resources.ResourceManager(dir, System.Reflection.Assembly.GetExecutingAssembly)

        mPosition = errorMsgs.GetString("Position")
        mInvalidCharacter = errorMsgs.GetString("Invalid Character")
        mOperatorFollowingFunction = errorMsgs.GetString("Operator Following Function")
        mErrorsDuringValidation = errorMsgs.GetString("Errors During Validation")
        mOperatorLocatedAtBeginning = errorMsgs.GetString("Operator Located at Beginning")
        mOperatorLocatedAtEnd = errorMsgs.GetString("Operator Located at End")
        mInvalidLocationClosingParenthesis = errorMsgs.GetString("Invalid Location Closing Parenthesis")
        mOperatorFollowingOperator = errorMsgs.GetString("Operator Following Operator")
        mOperatorFollowingNegation = errorMsgs.GetString("Operator Following Negation")
        mOperatorFollowingOpenParenthesis = errorMsgs.GetString("Operator Following Open Parenthesis")
        mFunctionWithoutProperNumberOfParameters = errorMsgs.GetString("Function Without Proper Number of Parameters")
        mNoCorrespondingOpenParenthesis = errorMsgs.GetString("No Corresponding Open Parenthesis")
        mInvalidUseOfDecimal = errorMsgs.GetString("Invalid Use of Decimal")
        mNoClosingParenthesisInFunction = errorMsgs.GetString("No Corresponding Closing Parenthesis in Function")
        mNoOpenParenthesisInFunction = errorMsgs.GetString("No Corresponding Open Parenthesis in Function")
        mInvalidUseOfComma = errorMsgs.GetString("Invalid Use of Comma")
        mTooManyLeftHandParenthesis = errorMsgs.GetString("Too Many Left Hand Parenthesis")
        mOperatorPrecedingCloseParenthesis = errorMsgs.GetString("Operator Preceding Closing Parenthesis")
        mEmptyParenthesis = errorMsgs.GetString("Empty Parenthesis")
        mOperatorFollowingComma = errorMsgs.GetString("Operator Following Comma")
        mEmptyParameter = errorMsgs.GetString("Empty Parameter")
        mCommaFollowingOperator = errorMsgs.GetString("Comma Following Operator")

    End Sub
    ''' <summary>
    ''' Reflects whichever of PreValidation, ValidateEquation or ValidateID set the flag last.
    ''' </summary>
    Public Function ErrorOccured() As Boolean
        Return m_errorOccured
    End Function
    Public Function GetErrorMessage() As String
        Return m_errorMessage
    End Function

    ''' <summary>
    ''' Returns False, and sets the error state, for an invalid or duplicate ID. Functions must be
    ''' added before SetEquation, because the tokenizer only recognizes names that are already in
    ''' the lists.
    ''' </summary>
    Public Function AddFunction(ByVal functionID As String, ByVal userFunction As FUNCTION_LIST.UserFunc_1Param) As Boolean
        Dim valid As Boolean

        valid = ValidateID(functionID, 0)

        If Not valid Then
            Return False
        End If

        ReDim Preserve m_functionList(m_functionListSize)
        m_functionList(m_functionListSize) = New FUNCTION_LIST
        m_functionList(m_functionListSize).SetFunction(functionID, userFunction)
        m_functionListSize += 1

        Return True
    End Function
    Public Function AddFunction(ByVal functionID As String, ByVal userFunction As FUNCTION_LIST.UserFunc_2Param) As Boolean
        Dim valid As Boolean

        valid = ValidateID(functionID, 0)

        If Not valid Then
            Return False
        End If

        ReDim Preserve m_functionList(m_functionListSize)
        m_functionList(m_functionListSize) = New FUNCTION_LIST
        m_functionList(m_functionListSize).SetFunction(functionID, userFunction)
        m_functionListSize += 1

        Return True
    End Function
    Public Function AddFunction(ByVal functionID As String, ByVal userFunction As FUNCTION_LIST.UserFunc_3Param) As Boolean
        Dim valid As Boolean

        valid = ValidateID(functionID, 0)

        If Not valid Then
            Return False
        End If

        ReDim Preserve m_functionList(m_functionListSize)
        m_functionList(m_functionListSize) = New FUNCTION_LIST
        m_functionList(m_functionListSize).SetFunction(functionID, userFunction)
        m_functionListSize += 1

        Return True
    End Function
    Public Function AddFunction(ByVal functionID As String, ByVal userFunction As FUNCTION_LIST.UserFunc_4Param) As Boolean
        Dim valid As Boolean

        valid = ValidateID(functionID, 0)

        If Not valid Then
            Return False
        End If

        ReDim Preserve m_functionList(m_functionListSize)
        m_functionList(m_functionListSize) = New FUNCTION_LIST
        m_functionList(m_functionListSize).SetFunction(functionID, userFunction)
        m_functionListSize += 1

        Return True
    End Function
    Public Function AddFunction(ByVal functionID As String, ByVal userFunction As FUNCTION_LIST.UserFunc_5Param) As Boolean
        Dim valid As Boolean

        valid = ValidateID(functionID, 0)

        If Not valid Then
            Return False
        End If

        ReDim Preserve m_functionList(m_functionListSize)
        m_functionList(m_functionListSize) = New FUNCTION_LIST
        m_functionList(m_functionListSize).SetFunction(functionID, userFunction)
        m_functionListSize += 1

        Return True
    End Function
    ''' <summary>
    ''' The value is fixed when the constant is added, and it is substituted as rounded text at each
    ''' evaluation.
    ''' </summary>
    Public Function AddConstant(ByVal constantID As String, ByVal constantValue As Double) As Boolean
        Dim valid As Boolean

        valid = ValidateID(constantID, 1)

        If Not valid Then
            Return False
        End If

        ReDim Preserve m_constantList(m_constantListSize)

        m_constantList(m_constantListSize) = New CONSTANT_LIST
        m_constantList(m_constantListSize).s_constantID = constantID
        m_constantList(m_constantListSize).s_constantValue = constantValue
        m_constantListSize += 1

        Return True
    End Function


    ''' <summary>
    ''' The value stays 0 until SetVariable is called. Add the variable before SetEquation, or its
    ''' name is coded as an invalid character.
    ''' </summary>
    Public Function AddVariable(ByVal variableID As String) As Boolean
        Dim valid As Boolean

        valid = ValidateID(variableID, 2)

        If Not valid Then
            Return False
        End If

        ReDim Preserve m_variableList(m_variableListSize)
        m_variableList(m_variableListSize) = New VARIABLE_LIST
        m_variableList(m_variableListSize).s_variableID = variableID
        m_variableListSize += 1

        Return True
    End Function
    ''' <summary>
    ''' The ID match is exact and case-sensitive. This returns False for an ID that was never added.
    ''' The equation does not need to be set again, because values are read at evaluation time.
    ''' </summary>
    Public Function SetVariable(ByVal variableID As String, ByVal value As Double) As Boolean
        Dim count As Integer

        For count = 0 To m_variableListSize - 1
            If m_variableList(count).s_variableID.Equals(variableID) Then
                m_variableList(count).s_variableValue = value
                Return True
            End If
        Next

        Return False
    End Function

    ''' <summary>
    ''' The steps run in this order: check characters on the raw text, clear the presence flags,
    ''' format, build codes, validate, add brackets, then build codes again. The final m_equation is
    ''' what EvaluateEquation solves.
    ''' </summary>
    Public Function SetEquation(ByVal equation As String) As Boolean
        Dim count As Integer

        ' On this failure m_equation keeps its previous value. A later validation failure clears
        ' it to "", which EvaluateEquation turns into 0.
        If Not PreValidation(equation) Then
            Return False
        End If


        ' The flags are cleared so that GetUsedVariables reports only this equation.
        ' BuildNumericalRepresentation sets them again.
        For count = 0 To (m_variableListSize - 1)
            m_variableList(count).s_presentInEQ = False
        Next
        m_equation = FormatEquation(equation)
        ' Validation needs the codes of the formatted text, including the inserted '*' characters.
        m_numRep = BuildNumericalRepresentation(m_equation)
        ValidateEquation(m_equation)
        If m_errorOccured Then
            m_equation = ""
            Return False
        End If
        ' Brackets are added only to valid text. Validation never sees '[' or ']'.
        m_equation = AddFunctionBrackets(m_equation)
        ' The codes are rebuilt so that m_numRep matches the bracketed m_equation that
        ' ReplaceSetValues indexes.
        m_numRep = BuildNumericalRepresentation(m_equation)
        Return True


    End Function

    ''' <summary>
    ''' This is the largest arity. It matches MAX_USER_EQUATION_PARAMS and the top of the function
    ''' code range.
    ''' </summary>
    Public Function AddFunction(ByVal functionID As String, ByVal userFunction As FUNCTION_LIST.UserFunc_25Param) As Boolean

        Dim valid As Boolean

        valid = ValidateID(functionID, 0)

        If Not valid Then
            Return False
        End If

        ReDim Preserve m_functionList(m_functionListSize)
        m_functionList(m_functionListSize) = New FUNCTION_LIST
        m_functionList(m_functionListSize).SetFunction(functionID, userFunction)
        m_functionListSize += 1

        Return True

    End Function
    ''' <summary>
    ''' Returns the formatted text, not what was typed: "2sin(x)" comes back as "2*sin[(x)]". After
    ''' a failed validation it returns "".
    ''' </summary>
    Public Function GetEquation() As String
        Return m_equation
    End Function
    ''' <summary>
    ''' The result is semicolon-separated with one extra ';' at the end: "x;y;;" with two variables,
    ''' ";" with none.
    ''' </summary>
    Public Function GetUsedVariables() As String
        Dim usedVariables As String = ""
        Dim count As Integer

        For count = 0 To (m_variableListSize - 1)
            If m_variableList(count).s_presentInEQ Then
                usedVariables = usedVariables & m_variableList(count).s_variableID & ";"
            End If
        Next
        usedVariables = usedVariables & ";"

        Return usedVariables
    End Function

    ''' <summary>
    ''' SetEquation must have run first. With the parameterless constructor m_equation is Nothing
    ''' until then. Variable values are read at the time of this call.
    ''' </summary>
    Public Function EvaluateEquation() As Double
        Return SolveEquation(m_equation)
    End Function

    ''' <summary>
    ''' Standard functions are added before constants, and every ID is checked against the lists
    ''' already present.
    ''' </summary>
    Public Sub New()
        m_decimalPlaceAccuracy = STD_DECIMAL_PLACE_ACCURACY
        m_variableListSize = 0
        m_constantListSize = 0
        m_functionListSize = 0
        AddStandardFunctions()
        AddStandardConstants()
    End Sub
    ''' <summary>
    ''' SetEquation runs before any variable can be added, so any name other than the built-ins is
    ''' an error here. Its result is not returned, so check ErrorOccured afterward.
    ''' </summary>
    Public Sub New(ByVal equation As String)
        m_decimalPlaceAccuracy = STD_DECIMAL_PLACE_ACCURACY
        m_variableListSize = 0
        m_constantListSize = 0
        m_functionListSize = 0
        AddStandardFunctions()
        AddStandardConstants()
        SetEquation(equation)
    End Sub
    ''' <summary>
    ''' For example, 6 stays 6, while 20 or 0 becomes 12.
    ''' </summary>
    Public Sub New(ByVal equation As String, ByVal decimalPlaceAccuracy As Integer)
        m_decimalPlaceAccuracy = IIf(decimalPlaceAccuracy > STD_DECIMAL_PLACE_ACCURACY Or decimalPlaceAccuracy <= 0, STD_DECIMAL_PLACE_ACCURACY, decimalPlaceAccuracy)
        m_variableListSize = 0
        m_constantListSize = 0
        m_functionListSize = 0
        AddStandardFunctions()
        AddStandardConstants()
        SetEquation(equation)
    End Sub

    ''' <summary>
    ''' These are filled by LoadErrorMessages and are Nothing until it runs.
    ''' </summary>
    Public Shared mPosition As String
    Public Shared mInvalidCharacter As String
    Public Shared mOperatorFollowingFunction As String
    Public Shared mErrorsDuringValidation As String
    Public Shared mOperatorLocatedAtBeginning As String
    Public Shared mOperatorLocatedAtEnd As String
    Public Shared mInvalidLocationClosingParenthesis As String
    Public Shared mOperatorFollowingOperator As String
    Public Shared mOperatorFollowingNegation As String
    Public Shared mOperatorFollowingOpenParenthesis As String
    Public Shared mFunctionWithoutProperNumberOfParameters As String
    Public Shared mNoCorrespondingOpenParenthesis As String
    Public Shared mInvalidUseOfDecimal As String
    Public Shared mNoClosingParenthesisInFunction As String
    Public Shared mNoOpenParenthesisInFunction As String
    Public Shared mInvalidUseOfComma As String
    Public Shared mTooManyLeftHandParenthesis As String
    Public Shared mOperatorPrecedingCloseParenthesis As String
    Public Shared mEmptyParenthesis As String
    Public Shared mOperatorFollowingComma As String
    Public Shared mEmptyParameter As String
    Public Shared mCommaFollowingOperator As String
End Class

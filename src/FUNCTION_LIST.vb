''' <summary>
''' One registered function of EQParser: its name, its number of parameters and the delegate that
''' computes it. SetFunction fills all three, EvaluateFunction calls the delegate.
''' </summary>
Public Class FUNCTION_LIST
    ''' <summary>
    ''' The delegate type fixes the parameter count, and only 1 to 5 and 25 parameters have a type
    ''' here, so a function with any other count cannot be registered through these overloads.
    ''' </summary>
    Public Delegate Function UserFunc_1Param(ByVal a As Double) As Double
    Public Delegate Function UserFunc_2Param(ByVal a As Double, ByVal b As Double) As Double
    Public Delegate Function UserFunc_3Param(ByVal a As Double, ByVal b As Double, ByVal c As Double) As Double
    Public Delegate Function UserFunc_4Param(ByVal a As Double, ByVal b As Double, ByVal c As Double, ByVal d As Double) As Double
    Public Delegate Function UserFunc_5Param(ByVal a As Double, ByVal b As Double, ByVal c As Double, ByVal d As Double, ByVal e As Double) As Double
    Public Delegate Function UserFunc_25Param(ByVal a1 As Double, ByVal a2 As Double, ByVal a3 As Double, ByVal a4 As Double, ByVal a5 As Double, _
        ByVal a6 As Double, ByVal a7 As Double, ByVal a8 As Double, ByVal a9 As Double, ByVal a10 As Double, _
        ByVal a11 As Double, ByVal a12 As Double, ByVal a13 As Double, ByVal a14 As Double, ByVal a15 As Double, _
        ByVal a16 As Double, ByVal a17 As Double, ByVal a18 As Double, ByVal a19 As Double, ByVal a20 As Double, _
        ByVal a21 As Double, ByVal a22 As Double, ByVal a23 As Double, ByVal a24 As Double, ByVal a25 As Double) As Double

    ''' <summary>
    ''' m_numParams records the parameter count, so a caller can pick the EvaluateFunction overload
    ''' whose argument count matches the stored delegate.
    ''' </summary>
    Public m_functionID As String
    Public m_numParams As Integer
    ''' <summary>
    ''' The field is typed as System.Delegate so one field can hold any of the six delegate types.
    ''' EvaluateFunction recovers the concrete type with DirectCast.
    ''' </summary>
    Private m_function As System.Delegate

    ''' <summary>
    ''' The public overloads call this one with the count that belongs to their delegate type, so
    ''' the count and the stored delegate always agree. Calling SetFunction again replaces the name,
    ''' the count and the delegate together.
    ''' </summary>
    Private Sub SetFunction(ByVal functionID As String, ByVal numParams As Integer, ByVal userFunction As System.Delegate)
        m_functionID = functionID
        m_numParams = numParams
        m_function = userFunction
    End Sub
    ''' <summary>
    ''' Overload resolution on the delegate type chooses the count. For example, a function taking
    ''' two Doubles binds to the UserFunc_2Param overload and is stored with a count of 2.
    ''' </summary>
    Public Sub SetFunction(ByVal functionID As String, ByVal userFunction As UserFunc_1Param)
        SetFunction(functionID, 1, userFunction)
    End Sub
    Public Sub SetFunction(ByVal functionID As String, ByVal userFunction As UserFunc_2Param)
        SetFunction(functionID, 2, userFunction)
    End Sub
    Public Sub SetFunction(ByVal functionID As String, ByVal userFunction As UserFunc_3Param)
        SetFunction(functionID, 3, userFunction)
    End Sub
    Public Sub SetFunction(ByVal functionID As String, ByVal userFunction As UserFunc_4Param)
        SetFunction(functionID, 4, userFunction)
    End Sub
    Public Sub SetFunction(ByVal functionID As String, ByVal userFunction As UserFunc_5Param)
        SetFunction(functionID, 5, userFunction)
    End Sub
    Public Sub SetFunction(ByVal functionID As String, ByVal userFunction As UserFunc_25Param)
        SetFunction(functionID, 25, userFunction)
    End Sub

    ''' <summary>
    ''' Each overload casts to its own delegate type. If the stored delegate has a different arity,
    ''' DirectCast throws InvalidCastException. If SetFunction was never called, the cast gives
    ''' Nothing and the call fails with NullReferenceException.
    ''' </summary>
    Public Function EvaluateFunction(ByVal a As Double) As Double
        Return DirectCast(m_function, UserFunc_1Param)(a)
    End Function
    Public Function EvaluateFunction(ByVal a As Double, ByVal b As Double) As Double
        Return DirectCast(m_function, UserFunc_2Param)(a, b)
    End Function
    Public Function EvaluateFunction(ByVal a As Double, ByVal b As Double, ByVal c As Double) As Double
        Return DirectCast(m_function, UserFunc_3Param)(a, b, c)
    End Function
    Public Function EvaluateFunction(ByVal a As Double, ByVal b As Double, ByVal c As Double, ByVal d As Double) As Double
        Return DirectCast(m_function, UserFunc_4Param)(a, b, c, d)
    End Function
    Public Function EvaluateFunction(ByVal a As Double, ByVal b As Double, ByVal c As Double, ByVal d As Double, ByVal e As Double) As Double
        Return DirectCast(m_function, UserFunc_5Param)(a, b, c, d, e)
    End Function
    Public Function EvaluateFunction(ByVal a1 As Double, ByVal a2 As Double, ByVal a3 As Double, ByVal a4 As Double, ByVal a5 As Double, _
        ByVal a6 As Double, ByVal a7 As Double, ByVal a8 As Double, ByVal a9 As Double, ByVal a10 As Double, _
        ByVal a11 As Double, ByVal a12 As Double, ByVal a13 As Double, ByVal a14 As Double, ByVal a15 As Double, _
        ByVal a16 As Double, ByVal a17 As Double, ByVal a18 As Double, ByVal a19 As Double, ByVal a20 As Double, _
        ByVal a21 As Double, ByVal a22 As Double, ByVal a23 As Double, ByVal a24 As Double, ByVal a25 As Double) As Double
        ' The 25 arguments are passed on in the same positional order as they were received.
        Return DirectCast(m_function, UserFunc_25Param)(a1, a2, a3, a4, a5, a6, a7, a8, a9, a10, a11, a12, a13, a14, a15, _
            a16, a17, a18, a19, a20, a21, a22, a23, a24, a25)
    End Function
End Class

Public Class SystemOps

    'This function examines all six equations in a system to determines whether the
    'system is autonomous.  If all six equations contain no terms in t, then the 
    'system is said to be autonomous (for our purposes)

    Public Shared Function IsAutonomous(ByVal Equation() As EQParser) As Boolean
        Dim ct As Integer

        'Check all six equations to see whether there are any terms in t.
        For ct = 0 To 5
            ' Equation must hold at least six parsers, and a single t term in any of them makes
            ' the system non-autonomous.
            If TExists(Equation(ct)) = True Then Return False
        Next ct
        Return True
    End Function

    'This function determines whether a "t" term exists in the given equation.
    Public Shared Function TExists(ByVal Equation As EQParser) As Boolean
        If Equation.GetUsedVariables.IndexOf("t", 0) <> -1 Then
            Return True
        Else : Return False
        End If
    End Function

End Class

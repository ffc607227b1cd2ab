Public Class EQParserTests
    Private Shared Function Parse(ByVal equation As String, ByVal x As Double) As EQParser
        EQParser.LoadErrorMessages()
        Dim eqn As New EQParser
        eqn.AddVariable("x")
        eqn.AddFunction("hyp", Function(a As Double, b As Double) Math.Sqrt(a * a + b * b))
        eqn.SetVariable("x", x)
        eqn.SetEquation(equation)
        Return eqn
    End Function

    <Fact>
    Public Sub EvaluatesFunctionsOfOneAndSeveralParameters()
        Assert.Equal(Math.Sin(2) * 2 + 1, Parse("sin(x)*x+1", 2).EvaluateEquation(), 9)
        Assert.Equal(5.0, Parse("hyp(x,4)", 3).EvaluateEquation(), 9)
        Assert.Equal(Math.Log(Math.Exp(2) + 1), Parse("log(exp(x)+1)", 2).EvaluateEquation(), 9)
    End Sub

    <Theory>
    <InlineData("x*-sin(x)", -1.8185948536513634)>
    <InlineData("x+-sin(x)", 1.0907025731743183)>
    <InlineData("2*-exp(x)", -14.7781121978613)>
    <InlineData("x^-sin(x)", 0.532444321358)>
    <InlineData("2*-3*-4", 24.0)>
    <InlineData("2/-1/-2", 1.0)>
    <InlineData("x*(-sin(x))", -1.8185948536513634)>
    <InlineData("-sin(x)*x", -1.8185948536513634)>
    <InlineData("2*-hyp(x,4)", -8.94427191)>
    Public Sub MinusAfterAnOperatorNegatesWhatFollows(ByVal equation As String, ByVal expected As Double)
        Assert.Equal(expected, Parse(equation, 2).EvaluateEquation(), 4)
    End Sub

    <Fact>
    Public Sub InvalidEquationGivesMessageWithPosition()
        Dim eqn As EQParser = Parse("x*/y", 1)
        Assert.True(eqn.ErrorOccured())
        Assert.StartsWith("Errors in the equation x*/y", eqn.GetErrorMessage())
        Assert.Contains("Position 3, An operator follows another operator", eqn.GetErrorMessage())
    End Sub
End Class

''' <summary>
''' Tests EQParser by building a parser, registering its names, setting an equation and then
''' evaluating it. The Parse helper does these steps in a fixed order: it loads the error messages,
''' registers x and a two-argument function hyp, assigns x, and only then sets the equation. Most
''' tests go through Parse, while a few build a parser directly to control which names exist.
''' </summary>
Public Class EQParserTests
    ''' <summary>
    ''' hyp(a, b) is the length sqrt(a*a + b*b), so hyp(3, 4) gives 5, as the second assertion below
    ''' checks.
    ''' </summary>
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
        ' At x = 2 the first case is sin(2)*2 + 1, which is about 2.8186. These cases compare to 9
        ' decimal places.
        Assert.Equal(Math.Sin(2) * 2 + 1, Parse("sin(x)*x+1", 2).EvaluateEquation(), 9)
        Assert.Equal(5.0, Parse("hyp(x,4)", 3).EvaluateEquation(), 9)
        Assert.Equal(Math.Log(Math.Exp(2) + 1), Parse("log(exp(x)+1)", 2).EvaluateEquation(), 9)
    End Sub

    ''' <summary>
    ''' A minus right after an operator negates the next factor, and the cases are evaluated at x =
    ''' 2. For example x*-sin(x) is 2 * -0.9093 = -1.8186, 2*-3*-4 is 24, and 2*-hyp(2,4) is -2 *
    ''' sqrt(20) = -8.944.
    ''' </summary>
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

    ''' <summary>
    ''' At x = 3, hyp((3+1)*2, 4) is sqrt(64 + 16) = 8.944. The second case is sqrt(sin(3)^2 + 16) =
    ''' 4.00249.
    ''' </summary>
    <Theory>
    <InlineData("hyp((x+1)*2,4)", 8.94427191)>
    <InlineData("hyp(sin((x)),4)", 4.002488583)>
    Public Sub ParenthesesInsideAnArgumentAreAccepted(ByVal equation As String, ByVal expected As Double)
        Dim eqn As EQParser = Parse(equation, 3)
        ' The parser's message becomes the failure text, so a rejected equation shows why it was
        ' rejected.
        Assert.False(eqn.ErrorOccured(), eqn.GetErrorMessage())
        Assert.Equal(expected, eqn.EvaluateEquation(), 6)
    End Sub

    <Fact>
    Public Sub NegativeConstantStaysOneNumber()
        Dim eqn As New EQParser
        eqn.AddConstant("k", -2)
        ' k^2 giving 4 shows the constant squares as the single number -2, instead of being read
        ' as -(2^2) = -4.
        eqn.SetEquation("k^2")
        Assert.Equal(4.0, eqn.EvaluateEquation(), 9)
    End Sub

    <Fact>
    Public Sub ShortVariableAfterALongerOneIsSubstituted()
        Dim eqn As New EQParser
        eqn.AddVariable("abc")
        eqn.AddVariable("x")
        eqn.SetVariable("x", 3)
        eqn.SetEquation("2*x")
        ' The evaluation runs on a separate task and gets a 5-second wait. If the evaluation never
        ' returns, the test fails rather than hangs.
        Dim evaluation As Task(Of Double) = Task.Run(Function() eqn.EvaluateEquation())
        Assert.True(evaluation.Wait(5000))
        Assert.Equal(6.0, evaluation.Result, 9)
    End Sub

    <Fact>
    Public Sub FunctionOfTwentyFiveParametersIsCalled()
        Dim eqn As New EQParser
        eqn.AddFunction("s", Function(a1 As Double, a2 As Double, a3 As Double, a4 As Double, a5 As Double, a6 As Double, a7 As Double, _
                            a8 As Double, a9 As Double, a10 As Double, a11 As Double, a12 As Double, a13 As Double, a14 As Double, _
                            a15 As Double, a16 As Double, a17 As Double, a18 As Double, a19 As Double, a20 As Double, a21 As Double, _
                            a22 As Double, a23 As Double, a24 As Double, a25 As Double) a1 + a13 + a25)
        eqn.SetEquation("s(1,2,3,4,5,6,7,8,9,10,11,12,13,14,15,16,17,18,19,20,21,22,23,24,25)")
        ' The result is 1 + 13 + 25 = 39, which shows the first, middle and last arguments arrive
        ' in order.
        Assert.Equal(39.0, eqn.EvaluateEquation(), 9)
    End Sub

    <Fact>
    Public Sub InvalidEquationGivesMessageWithPosition()
        Dim eqn As EQParser = Parse("x*/y", 1)
        Assert.True(eqn.ErrorOccured())
        Assert.StartsWith("Errors in the equation x*/y", eqn.GetErrorMessage())
        Assert.Contains("Position 3, An operator follows another operator", eqn.GetErrorMessage())
    End Sub
End Class

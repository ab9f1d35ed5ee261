''' <summary>
''' Drives a shown FormMain through its own buttons, as a user would.
''' </summary>
Public Class FormMainTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds a new instance of this class for each test, so each test gets its own new form.
    ''' </summary>
    Private ReadOnly Form As New FormMain()

    Public Sub New()
        ' HelpFlag is not a member of the form, so it outlives each form and is reset here before
        ' every test.
        HelpFlag = False
        Form.Show()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Form.Dispose()
    End Sub

    ''' <summary>
    ''' Clears first, so that neither an earlier entry nor an error marker affects the result.
    ''' </summary>
    Private Function Evaluate(entry As String) As String
        Form.ButtonClear.PerformClick()
        Form.EntryTextBox.Text = entry
        Form.ButtonEqual.PerformClick()
        Return Form.AnswerTextBox.Text
    End Function

    Private Sub ClickMarker()
        ' OnClick is protected and labels have no PerformClick, so reflection raises the label's
        ' Click as a user click would.
        GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Form.LabelError, {EventArgs.Empty})
    End Sub

    Private Sub AssertMarker(text As String, back As Color)
        Assert.Equal(text, Form.LabelError.Text)
        Assert.Equal(back, Form.LabelError.BackColor)
    End Sub

    <Fact>
    Public Sub LoadSetsTheTitleFromTheAssembly()
        ' The title is a fixed prefix followed by the assembly version, so this test must change
        ' whenever the version does.
        Assert.Equal("関数電卓 1.0.0000.0", Form.Text)
    End Sub

    <Fact>
    Public Sub KeysAppendTheirTextAndEqualsStartsANewExpression()
        ' Each key is paired with the text it should append: function keys add their name with an
        ' opening bracket, and π and the full-width ｅ are constants.
        Dim keys = {(Form.Button0, "0"), (Form.Button1, "1"), (Form.Button2, "2"), (Form.Button3, "3"),
            (Form.Button4, "4"), (Form.Button5, "5"), (Form.Button6, "6"), (Form.Button7, "7"),
            (Form.Button8, "8"), (Form.Button9, "9"), (Form.ButtonPeriod, "."), (Form.ButtonComma, ","),
            (Form.ButtonAdd, "+"), (Form.ButtonSub, "-"), (Form.ButtonMulti, "*"), (Form.ButtonDiv, "/"),
            (Form.ButtonDivInt, "\"), (Form.ButtonPower, "^"), (Form.ButtonMod, "mod"),
            (Form.ButtonLeft, "("), (Form.ButtonRight, ")"), (Form.ButtonPie, "π"), (Form.ButtonE, "ｅ"),
            (Form.ButtonSin, "sin("), (Form.ButtonCos, "cos("), (Form.ButtonTan, "tan("),
            (Form.ButtonExp, "exp("), (Form.ButtonRad, "rad("), (Form.ButtonAsin, "asin("),
            (Form.ButtonAcos, "acos("), (Form.ButtonAtan, "atan("), (Form.ButtonLog, "log("),
            (Form.ButtonDeg, "deg("), (Form.ButtonSinh, "sinh("), (Form.ButtonCosh, "cosh("),
            (Form.ButtonTanh, "tanh("), (Form.ButtonLog10, "log10("), (Form.ButtonRound, "round("),
            (Form.ButtonSqrt, "sqrt("), (Form.ButtonInt, "int("), (Form.ButtonAtan2, "atan2(")}
        Dim expected As String = ""
        For Each key In keys
            key.Item1.PerformClick()
            expected &= key.Item2
        Next
        Assert.Equal(expected, Form.EntryTextBox.Text)

        ' CE removes only the last character, even of a multi-character key, so here only the "("
        ' of "atan2(" goes.
        Form.ButtonCE.PerformClick()
        Assert.Equal(expected.Substring(0, expected.Length - 1), Form.EntryTextBox.Text)

        Form.ButtonClear.PerformClick()
        Form.Button1.PerformClick()
        Form.ButtonAdd.PerformClick()
        Form.Button2.PerformClick()
        Form.ButtonEqual.PerformClick()
        Assert.Equal("3", Form.AnswerTextBox.Text)
        ' After Equals, the next key starts a new entry instead of appending to "1+2".
        Form.Button7.PerformClick()
        Assert.Equal("7", Form.EntryTextBox.Text)
    End Sub

    <Fact>
    Public Sub EqualsEvaluatesArithmeticFunctionsAndConstants()
        Assert.Equal("7", Evaluate("1+2*3"))
        ' Powers group from the right: 2^(3^2) = 2^9 = 512, not (2^3)^2 = 64.
        Assert.Equal("512", Evaluate("2^3^2"))
        Assert.Equal("3", Evaluate("7\2"))
        Assert.Equal("1", Evaluate("7mod3"))
        Assert.Equal("-6", Evaluate("2*-3"))
        Assert.Equal("4", Evaluate("sqrt(16)"))
        Assert.Equal("2.35", Evaluate("round(2.345,2)"))
        Assert.Equal(Math.PI / 4, CDbl(Evaluate("atan2(1,1)")), 0.000000000001)
        ' Functions that have no key, such as sec and cot, are still accepted when typed.
        Assert.Equal("1", Evaluate("sec(0)"))
        Assert.Equal(Math.PI / 4, CDbl(Evaluate("arccotan(1)")), 0.000000000001)
        Assert.Equal(Math.PI / 3, CDbl(Evaluate("arcsec(2)")), 0.000000000001)
        Assert.Equal(Math.PI / 6, CDbl(Evaluate("arccosec(2)")), 0.000000000001)
        Assert.Equal(1 / Math.Tan(1), CDbl(Evaluate("cot(1)")), 0.000000000001)
        Assert.Equal(Math.PI, CDbl(Evaluate("π")), 0.000000000001)
        Assert.Equal(Math.E, CDbl(Evaluate("ｅ")), 0.000000000001)
        Assert.Equal("150", Evaluate("1.5e2"))
        ' The answer goes through the same 16-character rounding as CmmonModule.Trim.
        Assert.Equal("0.33333333333333", Evaluate("1/3"))
        AssertMarker("?", Color.White)
    End Sub

    <Fact>
    Public Sub ErrorsShowTheMarkerAndLockTheKeysUntilClear()
        ' A failed evaluation shows the text it could read followed by "?", and the marker turns
        ' to a red "E".
        Assert.Equal("( )?", Evaluate("(1+2"))
        AssertMarker("E", Color.Red)
        ' While the marker shows the error, keys leave the entry unchanged.
        Form.Button1.PerformClick()
        Assert.Equal("(1+2", Form.EntryTextBox.Text)

        Assert.Equal("foo?", Evaluate("foo(1)"))
        AssertMarker("E", Color.Red)
        Form.ButtonClear.PerformClick()
        AssertMarker("?", Color.White)
        Assert.Equal("", Form.EntryTextBox.Text)
        Assert.Equal("", Form.AnswerTextBox.Text)
    End Sub

    <Fact>
    Public Sub MarkerShowsHelpForTheEnteredFunctionOrOperator()
        ' The marker shows help for the function at the end of the entry, and the next key
        ' replaces that help text instead of appending to it.
        Form.ButtonSin.PerformClick()
        ClickMarker()
        Assert.Equal("正弦関数sin(ラジアン)", Form.EntryTextBox.Text)
        Form.Button1.PerformClick()
        Assert.Equal("1", Form.EntryTextBox.Text)

        ' Help is found from the typed text, so it also works for cot, which has no key.
        Form.EntryTextBox.Text = "cot("
        ClickMarker()
        Assert.Equal("タンジェントの逆数cot(ラジアン)", Form.EntryTextBox.Text)
        Form.ButtonClear.PerformClick()

        Form.ButtonMod.PerformClick()
        ClickMarker()
        Assert.Equal("剰余(実数 mod 実数)", Form.EntryTextBox.Text)
    End Sub

    <Fact>
    Public Sub ClearDuringAnEvaluationStopsItAndKeepsTheAnswer()
        Assert.Equal("3", Evaluate("1+2"))
        Form.EntryTextBox.Text = "2*3"
        ' The queued Clear can only run while Equals is still working if the evaluation handles
        ' pending messages. The test expects it to stop that evaluation, so the previous answer 3
        ' stays, not 6.
        Form.BeginInvoke(New MethodInvoker(AddressOf Form.ButtonClear.PerformClick))
        Form.ButtonEqual.PerformClick()
        Assert.Equal("3", Form.AnswerTextBox.Text)
        AssertMarker("?", Color.White)
    End Sub

    <Fact>
    Public Sub EmptyBracketsAreAnErrorThatClearEnds()
        Evaluate("()")
        AssertMarker("E", Color.Red)
        Form.ButtonClear.PerformClick()
        Assert.Equal("", Form.EntryTextBox.Text)
        Assert.Equal("", Form.AnswerTextBox.Text)
    End Sub

    <Fact>
    Public Sub OperatorsBindAndSignsFold()
        Assert.Equal("8", Evaluate("8/2*2"))
        ' Multiplication binds tighter than integer division: 7\(2*2) = 7\4 = 1.
        Assert.Equal("1", Evaluate("7\2*2"))
        ' Integer division binds tighter than mod: 7 mod (3\2) = 7 mod 1 = 0.
        Assert.Equal("0", Evaluate("7mod3\2"))
        ' Mod binds tighter than addition: 1+(7 mod 3) = 1+1 = 2.
        Assert.Equal("2", Evaluate("1+7mod3"))
        Assert.Equal("5", Evaluate("2-(0-3)"))
        Assert.Equal(2 * Math.PI, CDbl(Evaluate("2π")), 0.000000000001)
        Assert.Equal(-Math.PI, CDbl(Evaluate("-π")), 0.000000000001)
    End Sub

    <Fact>
    Public Sub ExponentNotationErrors()
        Assert.Equal("0.002", Evaluate("2e-3"))
        ' The error answer shows the text up to the point where reading stopped, and an exponent
        ' that was read in full is shown with a capital E.
        Assert.Equal("1e+?", Evaluate("1e+"))
        Assert.Equal("e2?", Evaluate("e2"))
        Assert.Equal("2E3ab?", Evaluate("2e3ab5"))
        Assert.Equal("1e?", Evaluate("1e"))
        Assert.Equal("1E2x?", Evaluate("1e2x"))
    End Sub

    <Fact>
    Public Sub FunctionCallErrors()
        Assert.Equal("sin()?", Evaluate("sin()"))
        Assert.Equal("2sin", Evaluate("2sin(0)"))
        Assert.Equal("1,2?", Evaluate("sin(1,2)"))
        Assert.Equal("1?", Evaluate("atan2(1)"))
        ' With no digit count given, round uses zero digits, and 2.5 gives 3.
        Assert.Equal("3", Evaluate("round(2.5)"))
        Assert.Equal("7\0?", Evaluate("7\0"))
    End Sub

    <Fact>
    Public Sub CallsNestInsideArguments()
        ' atan2(1,1) = π/4 ≈ 0.785, which rounds to 0.79.
        Assert.Equal("0.79", Evaluate("round(atan2(1,1),2)"))
        Assert.Equal("1.284", Evaluate("round(cot(1)*2,3)"))
        ' harctan(0.3) is expected to equal ln(1.3/0.7)/2, that is ½·ln((1+x)/(1−x)) at x = 0.3.
        Assert.Equal(Math.Sin(Math.Log(1.3 / 0.7) / 2), CDbl(Evaluate("sin(harctan(0.1+0.2))")), 0.000000000001)
    End Sub

    <Fact>
    Public Sub ModCutShortByCEIsAnError()
        Form.ButtonClear.PerformClick()
        Form.Button7.PerformClick()
        Form.ButtonMod.PerformClick()
        ' CE removes only the "d" of "mod", leaving "7mo", which Equals rejects.
        Form.ButtonCE.PerformClick()
        Form.ButtonEqual.PerformClick()
        Assert.Equal("7mo?", Form.AnswerTextBox.Text)
        AssertMarker("E", Color.Red)
    End Sub
End Class

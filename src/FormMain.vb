''' <summary>
''' Keypad buttons build an expression in EntryTextBox; the = handler lowercases and evaluates that
''' text and shows the value or an error in AnswerTextBox. Evaluation repeatedly takes the first
''' function call that CheckFunction finds, or else the first bracket group. It computes that piece
''' with CalcFunction, CalcArgument or a TransFunc formula and splices the value back through Push
''' and Pop, until ReversePolish can finish the plain arithmetic. Failure and cancellation travel
''' through the shared ErrorFlag, ErrorMsg and Suspend, which are tested between steps. LabelError's
''' colour marks the idle, busy and error states, and SetFunction and SetTransFunction fill the
''' lookup tables at load.
''' </summary>
Public Class FormMain
    Private Sign As Integer ' +/- Symbol

    ''' <summary>
    ''' Fills the function tables and puts the display into its idle state. The flags reset here are
    ''' the ones every key handler tests, so the first key press is accepted.
    ''' </summary>
    Private Sub FormMain_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        'バージョン情報を設定
        Version = My.Application.Info.Version.ToString()
        ' Alternating GetBefore and GetFollow calls on "." fill the four version fields in turn,
        ' and each GetFollow result overwrites Version.
        MajorVersion = GetBefore(Version, "."c)
        Version = GetFollow(Version, "."c)
        MinorVersion = GetBefore(Version, "."c)
        Version = GetFollow(Version, "."c)
        EditionNo = GetBefore(Version, "."c)
        Version = GetFollow(Version, "."c)
        ' EditionNo is shown in the title with the "0000" format, so an edition of 12 appears as
        ' 0012, while the other three parts are shown as they are.
        RevisionNo = GetBefore(Version, "."c)

        'フォームタイトルに「アプリケーション名 ver」をセット
        Text = My.Application.Info.Title & " " & Format(MajorVersion) & "." &
            Format(MinorVersion) & "." & Format(EditionNo, "0000") & "." & Format(RevisionNo)

        ' CheckFunction, EvalFunction and LabelError_Click read Func and TransFunc but never fill
        ' them, so these setup calls must run before any key press can reach them.
        SetFunction()
        SetTransFunction()
        SetRound()

        EntryTextBox.Text = ""
        AnswerTextBox.Text = ""
        ' A white background with a black "?" is the idle state. ButtonClear_Click compares this
        ' colour with GreenYellow to tell a running calculation from an idle form.
        LabelError.Text = "?"
        LabelError.BackColor = Color.White
        LabelError.ForeColor = Color.Black
        ' Clearing ErrorFlag and EqualFlag lets the first key press append to the empty entry,
        ' instead of being ignored or wiping the entry first.
        ErrorFlag = False
        EqualFlag = False
    End Sub

    ''' <summary>
    ''' Runs the whole evaluation on the entry text and routes the outcome: the value, cut to 16
    ''' characters, goes to AnswerTextBox, or a red "E" appears with ErrorMsg when any stage set
    ''' ErrorFlag. Nothing happens while ErrorFlag is still set from an earlier error, so Clear has
    ''' to be pressed first.
    ''' </summary>
    Private Sub ButtonEqual_Click(sender As System.Object, _
                                 e As System.EventArgs) _
            Handles ButtonEqual.Click
        If ErrorFlag = False Then
            'エラーなし
            Dim c As String
            Dim s1 As String
            Dim Answer As Double
            Dim sAnswer As String
            Dim p As Integer
            Dim len As Integer

            Dim LR As Integer
            ' Lowercasing keeps user text free of the uppercase X placeholder that TransFunc
            ' expansions fill with Replace, and it lets names match the lowercase tables. An empty
            ' result skips evaluation but still sets EqualFlag below.
            GivenEq = LCase(DelSpace(EntryTextBox.Text))
            If GivenEq <> "" Then
                'Errorラベル消去
                LabelError.BackColor = Color.GreenYellow
                LabelError.ForeColor = Color.GreenYellow
                ' Suspend is cleared before the run, so a stop request left from an earlier run
                ' cannot end this one at once.
                Suspend = False

                '消去するアクティブ変数は、処理中なのでクリアキーにフォーカスする
                ButtonClear.Focus()

                '括弧チェック
                LR = 0
                sAnswer = ""
                len = GivenEq.Length
                ' Only the final count is tested: "(" adds one and ")" subtracts one. "sin((1)"
                ' ends at 1 and is rejected with the answer "( )?" before any evaluation.
                For p = 0 To len - 1
                    c = GivenEq.Substring(p, 1)
                    If c = "(" Then
                        LR = LR + 1
                    ElseIf c = ")" Then
                        LR = LR - 1
                    End If
                Next
                If LR = 0 Then
                    'Evaluationのために、等式をコピーする
                    s1 = GivenEq
                    ErrorFlag = False
                    ' Failure and cancellation both come back as an empty string, so ErrorFlag and
                    ' Suspend are what tell them apart from a result.
                    sAnswer = Evaluation(s1)
                    If ErrorFlag = False Then
                        'Errorラベル消去
                        LabelError.BackColor = Color.White
                        LabelError.ForeColor = Color.Black

                        ' A stop request unwinds Evaluation with an empty string but without
                        ' ErrorFlag. That makes this test necessary before the CDbl conversion
                        ' below, because CDbl of an empty string throws. The entry is left as
                        ' typed, and EqualFlag makes the next key press start afresh.
                        If Suspend = True Then
                            '一時中断中なので、中止したとき改めて繰り返せるよう
                            EqualFlag = True
                            HelpFlag = False
                            ButtonEqual.Focus() '===>戻るときに[=]キーにフォーカスする
                            Suspend = False
                            Exit Sub
                        End If
                        Answer = CDbl(sAnswer)

                        If sAnswer <> "" Then
                            ' Answers longer than 16 characters are passed to CmmonModule.Trim
                            ' with a limit of 16 before display; shorter ones are shown unchanged.
                            If sAnswer.Length > 16 Then
                                sAnswer = CmmonModule.Trim(sAnswer, 16)
                            End If
                        End If

                        AnswerTextBox.Text = sAnswer
                    Else
                        ' The error path leaves ErrorFlag set, which freezes the keypad handlers
                        ' until Clear. ErrorMsg holds the text of the failing piece followed by
                        ' "?", e.g. "foo?" for an unknown function name in "foo(1)".
                        ErrorFlag = True
                        LabelError.Text = "E"
                        LabelError.BackColor = Color.Red
                        LabelError.ForeColor = Color.White
                        AnswerTextBox.Text = ErrorMsg
                    End If
                Else
                    ErrorFlag = True
                    LabelError.Text = "E"
                    LabelError.BackColor = Color.Red
                    LabelError.ForeColor = Color.White
                    AnswerTextBox.Text = "( )?"
                End If
            End If
            ' Setting EqualFlag makes the next key handler clear the entry before appending, so a
            ' new expression replaces the finished one.
            EqualFlag = True
            HelpFlag = False
            ButtonEqual.Focus() '===>戻るときに[=]キーにフォーカスする
        End If
    End Sub
    ''' <summary>
    ''' Reduces the expression step by step. Each pass strips enclosing brackets and asks
    ''' CheckFunction for the first function call, or failing that the first bracket group, then
    ''' computes that piece and splices its value back. A built-in call or a TransFunc expansion
    ''' loops with the shorter text. A plain group, e.g. "2*(3+4)", is computed by CalcArgument to
    ''' 7, and the new text "2*7" goes to a recursive call. When only numbers and operators remain,
    ''' CalcEquation gives the result.
    ''' </summary>
    Private Function Evaluation(ByVal s0 As String) As String
        ' Stc is local to this call, and each Push below is matched by a Pop or a Clear before the
        ' next Push, so the stack holds at most one saved frame.
        Dim Stc As New Stack(Of StackForm)
        Dim s1 As String
        Dim s2 As String
        Dim s3 As String
        Dim tfc As FunctionType

        ' DoEvents lets pending clicks run, so a press of Clear during a long evaluation can set
        ' Suspend. The test right after turns that into an empty result and restores the idle
        ' label colours.
        Application.DoEvents()
        If Suspend = True Then
            LabelError.BackColor = Color.White
            LabelError.ForeColor = Color.Black
            Return ""
        End If

        s1 = s0
        Do
            ' DelParenthesis removes every bracket pair that encloses the whole text, so "((1+2))"
            ' becomes "1+2". On unbalanced text it sets ErrorFlag, which the test after
            ' CheckFunction then catches.
            s3 = DelParenthesis(s1)
            If s3 <> s1 Then
                s0 = s0.Replace(s1, s3)
                s1 = s3
            End If
            s2 = ""

            ' The filled fields pick the branch. A non-empty ExtEq means a TransFunc call, a Name
            ' alone means a built-in call, and Args alone means a bracket group with no name in
            ' front.
            tfc = CheckFunction(s1)
            If ErrorFlag = False Then
                If tfc.ExtEq = "" Then
                    'Transcendental Function ?
                    If tfc.Name = "" Then
                        'Normal ?
                        If tfc.Args = "" Then
                            'No Argument
                            s3 = CalcEquation(s1)
                            Return s3
                        Else
                            'Argument
                            Push(s1, "(" & tfc.Args & ")", "X", Stc)
                            s2 = CalcArgument(tfc.Args)
                            If ErrorFlag Or Suspend Then
                                Stc.Clear()
                                Return ("")
                            Else
                                s1 = Pop(s2, Stc)
                                ' A fresh call handles the shortened text, and its result is
                                ' returned as this call's result.
                                s3 = Evaluation(s1)
                                Return s3
                            End If
                        End If
                    Else
                        'Function
                        s2 = tfc.Name & "(" & tfc.Args & ")"
                        ' For a built-in call the saved text is the whole call. For "2*sin(0)",
                        ' CalcFunction computes "sin(0)" as 0, and Pop leaves "2*0" for the next
                        ' pass.
                        Push(s1, s2, "X", Stc)
                        s3 = CalcFunction(s2)
                        If ErrorFlag Or Suspend Then
                            Stc.Clear()
                            Return ("")
                        Else
                            ' The loop then rescans the shortened text, so built-in calls are
                            ' removed one per pass, always the first one CheckFunction finds.
                            s1 = Pop(s3, Stc)
                        End If
                    End If
                Else
                    'Function
                    s2 = tfc.Name & "(" & tfc.Args & ")"
                    ' For a TransFunc call the argument's value is computed first by a recursive
                    ' call. Pop then replaces the call text with the bracketed ExtEq and every X
                    ' with that value, so "cot(1+1)" becomes "(1/tan(2))", which later passes
                    ' reduce with the built-in tan.
                    Push(s1, tfc.Args, "X", Stc, s2, tfc.ExtEq)
                    s3 = Evaluation(tfc.Args) 'Function in arguments
                    If ErrorFlag Or Suspend Then
                        Stc.Clear()
                        Return ("")
                    Else
                        s1 = Pop(s3, Stc)
                    End If
                End If
            Else
                ' Exit Do is reached only when ErrorFlag is set, and the empty string returned
                ' below is what callers treat as no value.
                Exit Do
            End If
        Loop

        Return ""
    End Function
    ''' <summary>
    ''' Saves one frame on Stc: the expression, the text to be replaced, the "X" block template and,
    ''' for TransFunc calls, the call text and its expansion. The frame is consumed by Pop with the
    ''' same Stc.
    ''' </summary>
    Private Sub Push(ByVal Eq As String, ByVal Args As String, ByVal Parenthesis As String, ByRef Stc As Stack(Of StackForm), _
                     Optional ByVal fName As String = "", Optional ByVal Ext As String = "")
        Dim sf As New StackForm
        sf.Eq = Eq 'saved Eq
        sf.Args = Args 'saved Arg
        sf.Block = Parenthesis 'saved Block
        sf.fName = fName
        sf.Ext = Ext
        Stc.Push(sf)
    End Sub
    ''' <summary>
    ''' Takes the latest frame and rebuilds its expression with str in place of the saved piece.
    ''' Without fName, the saved Args text, such as "(3+4)" or "sin(0)", is replaced by the value.
    ''' With fName, the call text is replaced by "(" &amp; Ext &amp; ")" and each X by the value.
    ''' Both paths then merge sign pairs that a negative value leaves behind.
    ''' </summary>
    Private Function Pop(ByVal str As String, ByRef Stc As Stack(Of StackForm)) As String
        Dim sf As StackForm = Stc.Pop()

        If sf.fName = "" Then
            ' Every Push in this form passes "X" as the block, so after this Replace the block is
            ' just str.
            sf.Block = sf.Block.Replace("X", str)
            sf.Eq = sf.Eq.Replace(sf.Args, sf.Block)
            '--->"--"という部分の符号処理
            sf.Eq = sf.Eq.Replace("--", "+")
            sf.Eq = sf.Eq.Replace("+-", "-")
        Else
            sf.Block = sf.Block.Replace("X", str)
            ' Replace changes every occurrence of the call text, so the same call written twice,
            ' as in "cot(1)+cot(1)", is expanded at both places in one step.
            sf.Eq = sf.Eq.Replace(sf.fName, "(" & sf.Ext & ")")
            ' The entry was lowercased in ButtonEqual_Click, so the only uppercase X left in the
            ' text comes from the inserted formula.
            sf.Eq = sf.Eq.Replace("X", sf.Block)
            '--->"--"という部分の符号処理
            sf.Eq = sf.Eq.Replace("--", "+")
            sf.Eq = sf.Eq.Replace("+-", "-")
        End If
        Return sf.Eq
    End Function
    ''' <summary>
    ''' Computes one built-in call given as "name(args)". CheckFunction splits off the name and the
    ''' argument text, CalcArgument reduces the argument, or both arguments of round and atan2, to
    ''' numbers, and EvalFunction applies the function. An empty argument, as in "sin()", is an
    ''' error with ErrorMsg "sin()?".
    ''' </summary>
    Private Function CalcFunction(ByVal s0 As String) As String
        Dim s1 As String
        Dim s2 As String
        Dim s3 As String
        Dim fc As FunctionType

        Application.DoEvents()

        s1 = s0
        ' s0 starts with a name here, so DelParenthesis only checks bracket balance and returns
        ' the text as it is.
        s2 = DelParenthesis(s1)
        fc = CheckFunction(s2)
        If fc.Args = "" Then
            'is error
            ErrorFlag = True
            ErrorMsg = s0 & "?"
            Return ""
        End If
        s2 = CalcArgument(fc.Args)
        If ErrorFlag Or Suspend Then
            Return ("")
        End If
        ' CalcArgument returns one number as text, or two joined by a comma, which EvalFunction
        ' splits again.
        s3 = EvalFunction(s2, fc.Name)
        If ErrorFlag Or Suspend Then
            Return ("")
        End If
        Return s3
    End Function
    ''' <summary>
    ''' Evaluation calls this only after CheckFunction found neither a function call nor a bracket
    ''' group in the already stripped text. The first pass therefore reaches ReversePolish, which
    ''' computes the plain arithmetic.
    ''' </summary>
    Private Function CalcEquation(ByVal s0 As String) As String
        Dim s2 As String
        Dim s3 As String
        Dim tfc As FunctionType
        Dim eq As String

        Application.DoEvents()

        Do
            s2 = DelParenthesis(s0)
            tfc = CheckFunction(s2)
            If tfc.ExtEq = "" Then
                'Transcendental Function ?
                If tfc.Name = "" Then
                    'Normal ?
                    If tfc.Args = "" Then
                        'No Argument
                        s3 = ReversePolish(s2)
                        Return s3
                    Else
                        'Argument
                        s3 = CalcArgument(tfc.Args)
                        If ErrorFlag Or Suspend Then
                            Return ("")
                        End If
                    End If
                Else
                    'Function
                    s3 = CalcArgument(s2)
                    If ErrorFlag Or Suspend Then
                        Return ("")
                    End If
                End If
            Else
                'Function
                eq = DelSpace(UseFunction.ExtEq)
                s2 = s2.Replace("X", UseFunction.Args)
                '--->"--"という部分の符号処理
                s2 = s2.Replace("--", "+")
                s2 = s2.Replace("+-", "-")
            End If
        Loop

        Return ""
    End Function
    ''' <summary>
    ''' Turns argument text into values, one for each top-level part separated by commas, so "1+1,3"
    ''' gives "2,3". Each part is reduced in its own loop. Plain arithmetic goes to ReversePolish. A
    ''' bracket group or built-in call is worked out first and the rest of the part goes to
    ''' Evaluation. A TransFunc call is expanded as text, and the loop runs again on the result.
    ''' </summary>
    Private Function CalcArgument(ByVal s0 As String, Optional ByVal Num As Integer = 2) As String
        Dim Stc As New Stack(Of StackForm)
        Dim s1 As String
        Dim s2 As String
        Dim dev As String
        Dim fc As FunctionType

        Application.DoEvents()

        ' Brackets around the whole argument are removed first, so "(1,2)" splits like "1,2".
        s1 = DelParenthesis(s0)
        Dim separator As Char() = {","c}
        ' Only commas outside brackets split, so "atan2(1,1),2" gives two parts. The others are
        ' marked with vbNullChar while splitting and put back after.
        Dim LR As Integer = 0
        For i As Integer = 0 To s1.Length - 1
            If s1.Chars(i) = "(" Then LR = LR + 1
            If s1.Chars(i) = ")" Then LR = LR - 1
            ' Mid is 1-based, so Mid(s1, i + 1, 1) overwrites the character at 0-based index i.
            If s1.Chars(i) = "," And LR > 0 Then Mid(s1, i + 1, 1) = vbNullChar
        Next
        Dim s As String() = s1.Split(separator)
        For i As Integer = 0 To s.Length - 1
            s(i) = s(i).Replace(vbNullChar, ",")
        Next
        If s.Length = 0 Then
            ErrorMsg = "Num?"
            ErrorFlag = True
            Return ""
        End If
        If s.Length = 2 Then
            If Num <> 2 Then
                ErrorMsg = s0 & "?"
                ErrorFlag = True
                Return ""
            End If
        End If

        For i As Integer = 0 To s.Length - 1
            Do
                ' Stripping at the start of each pass also removes the brackets that a TransFunc
                ' expansion added in the previous pass.
                s1 = DelParenthesis(s(i))
                fc = CheckFunction(s1)
                If fc.ExtEq = "" Then
                    If fc.Name = "" Then
                        If fc.Args = "" Then
                            ' A part with no calls or brackets is computed directly, and its
                            ' numeric text replaces the part.
                            s(i) = ReversePolish(s1)
                            If ErrorFlag Or Suspend Then
                                Return ("")
                            End If
                            Exit Do
                        End If
                        ' A bracket group in the part is evaluated and put back by Pop, and then
                        ' the whole part is evaluated, so "(1+2)*3" becomes "3*3" and then 9.
                        Push(s1, "(" & fc.Args & ")", "X", Stc)
                        s2 = Evaluation(fc.Args)
                        s1 = Pop(s2, Stc)
                        s(i) = Evaluation(s1)
                        If ErrorFlag Or Suspend Then
                            Stc.Clear()
                            Return ("")
                        End If

                        Exit Do
                    End If
                    ' A built-in call in the part is computed by CalcFunction and spliced in, and
                    ' the whole part is evaluated again, so "sqrt(4)+1" becomes "2+1" and then 3.
                    s2 = fc.Name & "(" & fc.Args & ")"
                    Push(s1, s2, "X", Stc)
                    dev = CalcFunction(s2)
                    s1 = Pop(dev, Stc)
                    If ErrorFlag Or Suspend Then
                        Stc.Clear()
                        Return ("")
                    End If
                    s(i) = Evaluation(s1)
                    Exit Do
                Else
                    s2 = DelSpace(fc.ExtEq)
                    ' X takes the argument text itself in brackets, not its value. In "cot(1+1)*2"
                    ' the call becomes the bracketed expansion of cot with (1+1) written in for X,
                    ' and the Do loop then parses that text.
                    s1 = s1.Replace(fc.Name & "(" & fc.Args & ")", "(" & s2.Replace("X", "(" & fc.Args & ")") & ")")
                    '--->"--"という部分の符号処理
                    s1 = s1.Replace("--", "+")
                    s(i) = s1.Replace("+-", "-")
                End If
            Loop
        Next

        ' Two values go back joined by a comma for EvalFunction to split; otherwise only the first
        ' part's value is returned.
        If s.Length = 2 Then
            s(0) = s(0) & "," & s(1)
        End If
        Return s(0)
    End Function
    ''' <summary>
    ''' Finds the first function call in ss and describes it in a FunctionType: Name and Args for
    ''' any call, plus ExtEq for a TransFunc name. When GetFunctionName finds no call, only Args is
    ''' filled, with the contents of the first bracket group from Pos, or "" if there is none. An
    ''' unknown name sets ErrorFlag, e.g. ErrorMsg "foo?" for "foo(1)".
    ''' </summary>
    Private Function CheckFunction(ByVal ss As String, Optional ByVal Pos As Integer = 0) As FunctionType
        Dim fc As FunctionType
        Dim Pos1 As Integer
        Dim Name As String
        Dim i As Integer
        Dim FuncN As String()

        ' Every field starts empty because callers branch on which fields are filled, and an early
        ' error return must not look like a found call.
        fc.Name = ""
        fc.Args = ""
        fc.ArgsNo = 0
        fc.ExtEq = ""
        fc.Help = ""

        Name = GetFunctionName(ss, Pos)
        If ErrorFlag Or Suspend Then
            Return fc
        End If
        If Name <> "" Then
            Dim separator As Char() = {","c}
            ' GetFunctionName returns "name,index", where index is the position of the call's "("
            ' in ss, e.g. "sin,5" for "2*sin(0)". Any other shape is rejected.
            FuncN = Name.Split(separator)
            Name = FuncN(0)
            If FuncN.Length = 2 Then
                Pos1 = CInt(FuncN(1))
            Else
                ErrorFlag = True
                ErrorMsg = ss & "?"
                Return fc
            End If
            ' The two tables share no names, so searching TransFunc first does not change which
            ' entry matches. A TransFunc hit also copies its formula through DelSpace.
            For i = 0 To TransFunc.Length - 1
                If CheckFunctionName(Name, TransFunc(i).Name) Then
                    fc.Name = TransFunc(i).Name
                    ' GetArgument starts at the call's own "(", so the argument is the text up to
                    ' the matching ")", with nested brackets included.
                    fc.Args = GetArgument(Pos1, ss)
                    fc.ArgsNo = TransFunc(i).ArgsNo
                    fc.ExtEq = DelSpace(TransFunc(i).ExtEq)
                    fc.Help = TransFunc(i).Help
                    Return fc
                End If
            Next
            For i = 0 To Func.Length - 1
                If CheckFunctionName(Name, Func(i).Name) Then
                    fc.Name = Func(i).Name
                    fc.Args = GetArgument(Pos1, ss)
                    fc.ArgsNo = Func(i).ArgsNo
                    fc.ExtEq = ""
                    fc.Help = Func(i).Help
                    Return fc
                End If
            Next
            ErrorFlag = True
            ErrorMsg = Name & "?"
            Return fc
        Else
            ' Without a call, Args is the first bracket group at or after Pos, e.g. "3+4" for
            ' "2*(3+4)".
            fc.Args = GetArgument(Pos, ss)
        End If
        Return fc
    End Function
    ''' <summary>
    ''' Scans Str from Pos0 for the first run of letters that is directly followed by "(". After the
    ''' first letter, the digits 0, 1 and 2 are also allowed, as in log10 and atan2. Returns
    ''' "name,index of (" or "". A run broken by any other character is dropped, and the scan goes
    ''' on after that character.
    ''' </summary>
    Private Function GetFunctionName(ByVal Str As String, Optional ByVal Pos0 As Integer = 0) As String
        Dim s As String
        Dim Name As String = ""
        Dim i As Integer
        Dim j As Integer
        Dim k As Integer

        i = Pos0
        j = Str.Length
        While i < j
            s = Str.Substring(i, 1)
            i = i + 1

            Select Case s
                ' "m" is left out of the name-start range so that "mod" can be skipped as a whole
                ' below; no table name begins with m.
                Case "a" To "l", "n" To "z"
                    Name = s
                    ' k is the index of the character just before the name's first letter, since i
                    ' has already moved past that letter, or -1 when the name starts the text.
                    k = i - 2
                    'Loopのための読み
                    Do While i < j
                        s = Str.Substring(i, 1)
                        i = i + 1
                        Select Case s
                            Case "a" To "z", "1", "2", "0"
                                Name = Name & s
                            Case "("
                                ' The name must start the text, or the character before it must be
                                ' "(", "-", "\", the d of mod or another operator. "2sin(0)" is
                                ' rejected with ErrorMsg "2sin".
                                If k >= 0 Then
                                    s = Str.Substring(k, 1)
                                    ' CheckOperater strips a leading minus and knows neither "\" nor
                                    ' a lone "d", so these need their own tests.
                                    If s = "(" Or s = "-" Or s = "\" Or s = "d" Or CheckOperater(s) <> "" Then
                                        ' i - 1 is the 0-based index of the "(" just read, e.g.
                                        ' "sin,3" for "sin(0)".
                                        Name = Name & "," & (i - 1).ToString
                                        'Loop脱出のための読み
                                        Return Name
                                    Else
                                        ErrorFlag = True
                                        ErrorMsg = s & Name
                                        Return ""
                                    End If
                                Else
                                    Name = Name & "," & (i - 1).ToString
                                    'Loop脱出のための読み
                                    Return Name
                                End If
                            Case Else
                                Name = ""
                                Exit Do
                        End Select
                    Loop
                Case "m"
                    ' Mid is 1-based, so starting at i reads the "m" and the next two characters.
                    ' After "mod" the scan jumps past "od", so "o" and "d" are never taken as a
                    ' name start.
                    Name = Mid(Str, i, 3)
                    If Name = "mod" Then
                        i = i + 2
                        Name = ""
                    End If
                Case Else
                    Name = ""
            End Select
        End While

        ' Reached when no name is followed by "(", e.g. for "1+2" or for "sin" alone.
        Return ""
    End Function
    ''' <summary>
    ''' True only when the two names are equal: Name1 must start Name2 and be just as long, so "sin"
    ''' does not match "sinh".
    ''' </summary>
    Private Function CheckFunctionName(ByVal Name1 As String, ByVal Name2 As String) As Boolean
        Dim Pos As Integer

        CheckFunctionName = False

        Pos = Name2.IndexOf(Name1)
        If Pos = 0 Then
            If Name1.Length = Name2.Length Then
                CheckFunctionName = True
            Else
                CheckFunctionName = False
            End If
        Else
            CheckFunctionName = False
        End If
    End Function
    ''' <summary>
    ''' Returns the text inside the first bracket pair met from Pos, without the outer pair but with
    ''' nested ones, so GetArgument(0, "2*(3+(4))-1") gives "3+(4)". Text before that "(" is
    ''' skipped, and if no pair closes the result is "". With flag set, a "(" at depth 0 opens a
    ''' group only when bfop is empty or CheckOperater recognises it.
    ''' </summary>
    Private Function GetArgument(ByVal Pos As Integer, ByVal s0 As String, Optional ByVal flag As Boolean = False) As String
        Dim s As String
        Dim LR As Integer = 0
        Dim Arg As String = ""
        Dim bfop As String = ""

        While Pos < s0.Length
            s = s0.Substring(Pos, 1)
            Pos = Pos + 1

            Select Case s
                Case "("
                    If LR = 0 Then
                        If flag Then
                            If bfop = "" Or CheckOperater(bfop) <> "" Then
                                LR = LR + 1
                                If LR > 1 Then
                                    Arg = Arg & s
                                End If
                            End If
                        Else
                            LR = LR + 1
                            If LR > 1 Then
                                Arg = Arg & s
                            End If
                        End If
                    Else
                        LR = LR + 1
                        If LR > 1 Then
                            Arg = Arg & s
                        End If
                    End If
                Case ")"
                    LR = LR - 1
                    ' Returning at depth 0 drops the closing bracket and ignores anything after
                    ' it.
                    If LR = 0 Then
                        Return Arg
                    End If
                    Arg = Arg & s
                Case Else
                    bfop = s
                    If LR > 0 Then
                        Arg = Arg & s
                    End If

            End Select
        End While
        Return ""
    End Function
    ''' <summary>
    ''' First checks that the "(" and ")" counts match. Then, while the text begins with a "(" whose
    ''' matching ")" is the last character, it drops that pair, so "((2+3))" gives "2+3". "(1)+(2)"
    ''' is returned as it is, because its first "(" closes early.
    ''' </summary>
    Private Function DelParenthesis(ByVal str As String) As String
        Dim s As String
        Dim LR As Integer
        Dim len As Integer
        Dim i As Integer

        Dim s1 As String = str
        LR = 0
        Dim s2 As String = ""

        len = s1.Length
        For i = 0 To len - 1
            s = s1.Substring(i, 1)
            If s = "(" Then
                LR = LR + 1
            ElseIf s = ")" Then
                LR = LR - 1
            End If
        Next

        ' Unequal counts return "" with ErrorMsg set to the text plus "?", so "(1+2" gives
        ' "(1+2?".
        If LR <> 0 Then
            ErrorFlag = True
            ErrorMsg = str & "?"
            Return ""
        End If

        While (1)
            If Microsoft.VisualBasic.Left(s1, 1) = "(" Then
                len = s1.Length
                Dim j As Integer = 0
                LR = 0
                s2 = ""
                If len > 0 Then
                    While j < len
                        s = s1.Substring(j, 1)
                        j = j + 1
                        Select Case s
                            Case "("
                                If (LR > 0) Then
                                    s2 = s2 & s
                                End If
                                LR = LR + 1
                            Case ")"
                                LR = LR - 1
                                If LR = 0 Then
                                    If j = len Then
                                        If s1 = s2 Then
                                            Return s2
                                        Else
                                            ' One enclosing pair is removed, and the outer While
                                            ' tries again on the inner text.
                                            s1 = s2
                                            Exit While
                                        End If
                                    Else
                                        ' The first "(" closes before the end, so the brackets do
                                        ' not enclose the whole text and it is kept.
                                        Return s1
                                    End If
                                Else
                                    s2 = s2 & s
                                End If
                            Case Else
                                s2 = s2 & s
                        End Select
                    End While 'j<len
                Else
                    Return str
                End If
            Else
                Return s1
            End If
        End While
        Return ""
    End Function
    ''' <summary>
    ''' Reports which operator ss contains, testing in the fixed order ^, /, *, +, -, mod, comma, so
    ''' "2+3*4" gives "*", and "" means none. One leading "-" is dropped first, so a lone "-" or
    ''' "-5" gives "". The callers pass single characters to test whether a name or bracket follows
    ''' an operator.
    ''' </summary>
    Private Function CheckOperater(ByVal ss As String) As String
        If Microsoft.VisualBasic.Left(ss, 1) = "-" Then
            ss = ss.Substring(1)
        End If

        If ss.IndexOf("^") < 0 Then
            If ss.IndexOf("/") < 0 Then
                If ss.IndexOf("*") < 0 Then
                    If ss.IndexOf("+") < 0 Then
                        If ss.IndexOf("-") < 0 Then
                            If ss.IndexOf("mod") < 0 Then
                                If ss.IndexOf(",") < 0 Then
                                    Return ""
                                Else
                                    Return ","
                                End If
                            Else
                                Return "mod"
                            End If
                        Else
                            Return "-"
                        End If
                    Else
                        Return "+"
                    End If
                Else
                    Return "*"
                End If
            Else
                Return "/"
            End If
        Else
            Return "^"
        End If
    End Function
    ''' <summary>
    ''' Evaluates arithmetic with no brackets in two stages. A shunting-yard pass moves numbers to
    ''' queue q and operators through stack OpS, then the queue is run against number stack OPND.
    ''' From high to low the ranks are ^, then * and /, then \, then mod, then + and -. An arriving
    ''' operator first moves waiting operators of equal or higher rank to the queue. ^ moves none,
    ''' so "2^3^2" is 2^9 = 512.
    ''' </summary>
    Private Function ReversePolish(ByVal s0 As String) As String
        Dim v1 As String
        Dim v2 As Double
        Dim q As New Queue
        Dim keep As String
        Dim v As String
        Dim lenth As Integer
        Dim i As Integer
        Dim c As String
        Dim flag As Boolean
        Dim OpS As New Stack(Of String)
        Dim OPND As New Stack(Of Double)
        Dim opndCNT As Integer = 0
        Dim opCnt As Integer = 0
        Dim pm As String
        Dim step1 As Double
        Dim step2 As Double

        Application.DoEvents()

        i = 0
        v1 = ""
        flag = True
        lenth = s0.Length
        While i < lenth
            c = s0.Substring(i, 1)
            i = i + 1

            '数値判定
            Select Case c
                Case "0" To "9", "."
                    '実数
                    If v1.IndexOf("E") < 0 And v1.IndexOf("e") < 0 And keep <> "π" And keep <> "ｅ" Then
                        'EをTextboxに入力無し
                        v1 = v1 & c '連続入力対応
                        keep = c
                    Else
                        'Eが連続してある
                        ErrorFlag = True
                        ErrorMsg = s0 & "?"
                        Return ""
                    End If
                ' ^ is pushed without moving anything from OpS, which makes it the highest rank
                ' and makes it group from the right.
                Case "^" 'べき乗
                    If v1 <> "" Then
                        ' A binary operator needs a number before it, so an empty v1 here, as in
                        ' "*2", is rejected.
                        q.Enqueue(CDbl(v1))
                        opndCNT = opndCNT + 1
                        v1 = ""
                        OpS.Push(c)
                        opCnt = opCnt + 1
                        keep = c
                    Else
                        ErrorFlag = True
                        ErrorMsg = s0 & "?"
                        Return ""
                    End If
                Case "*", "/"
                    If v1 <> "" Then
                        q.Enqueue(CDbl(v1))
                        opndCNT = opndCNT + 1
                        v1 = ""
                        ' For * and /, waiting ^, * and / move to the queue first, so "8/2*2"
                        ' queues 8 2 / 2 * and gives 8. The first lower-ranked operator found is
                        ' pushed back and stops the move.
                        If opCnt > 0 Then
                            Do
                                Try
                                    keep = OpS.Pop()
                                    opCnt = opCnt - 1
                                Catch ex As Exception
                                    Exit Do
                                End Try
                                If keep = "^" Or keep = "/" Or keep = "*" Then
                                    If keep <> "" Then
                                        q.Enqueue(keep)
                                        opndCNT = opndCNT + 1
                                    End If
                                Else
                                    OpS.Push(keep)
                                    opCnt = opCnt + 1
                                    Exit Do
                                End If
                            Loop
                            OpS.Push(c)
                            opCnt = opCnt + 1
                        Else
                            OpS.Push(c)
                            opCnt = opCnt + 1
                        End If
                        keep = c
                    Else
                        ErrorFlag = True
                        ErrorMsg = s0 & "?"
                        Return ""
                    End If
                ' \ ranks below * and /. It moves ^, /, * and an earlier \ but stops at mod, + and
                ' -, so "7\2*3" is 7\6 = 1.
                Case "\" '整数商
                    If v1 <> "" Then
                        q.Enqueue(CDbl(v1))
                        opndCNT = opndCNT + 1
                        v1 = ""
                        If opCnt > 0 Then
                            Do
                                Try
                                    keep = OpS.Pop()
                                    opCnt = opCnt - 1
                                Catch ex As Exception
                                    Exit Do
                                End Try
                                If keep = "^" Or keep = "/" Or keep = "*" Or keep = "\" Then
                                    If keep <> "" Then
                                        q.Enqueue(keep)
                                        opndCNT = opndCNT + 1
                                    End If
                                Else
                                    OpS.Push(keep)
                                    opCnt = opCnt + 1
                                    Exit Do
                                End If
                            Loop
                            OpS.Push(c)
                            opCnt = opCnt + 1
                        Else
                            OpS.Push(c)
                            opCnt = opCnt + 1
                        End If
                        keep = c
                    Else
                        ErrorFlag = True
                        ErrorMsg = s0 & "?"
                        Return ""
                    End If
                Case "m" 'mod
                    ' i already points past the "m", so Mid(s0, i + 1, 2) reads the two characters
                    ' after it. Anything other than "mod" is an error.
                    c = c & Mid(s0, i + 1, 2)
                    If c = "mod" Then
                        If v1 <> "" Then
                            q.Enqueue(CDbl(v1))
                            opndCNT = opndCNT + 1
                            v1 = ""
                        End If
                    Else
                        ErrorFlag = True
                        ErrorMsg = s0 & "?"
                        Return ""
                    End If
                    i = i + 2 'ポインターは次の文字を示す
                    If opCnt > 0 Then
                        Do
                            Try
                                keep = OpS.Pop()
                                opCnt = opCnt - 1
                            Catch ex As Exception
                                Exit Do
                            End Try
                            ' mod moves every waiting operator except + and -, which ranks it just
                            ' below \.
                            If keep = "^" Or keep = "/" Or keep = "*" Or keep = "\" Or keep = "mod" Then
                                If keep <> "" Then
                                    q.Enqueue(keep)
                                    opndCNT = opndCNT + 1
                                End If
                            Else
                                OpS.Push(keep)
                                opCnt = opCnt + 1
                                Exit Do
                            End If
                        Loop
                        OpS.Push(c)
                        opCnt = opCnt + 1
                    Else
                        OpS.Push(c)
                        opCnt = opCnt + 1
                    End If
                    keep = c
                Case "+", "-"
                    ' A sign with no number before it starts the next number instead. "2*-3" reads
                    ' -3 as one operand, and "-2^2" gives 4.
                    If v1 = "" Then
                        v1 = c
                    Else
                        q.Enqueue(CDbl(v1))
                        opndCNT = opndCNT + 1
                        v1 = ""
                        If opCnt > 0 Then
                            Do
                                Try
                                    keep = OpS.Pop()
                                    opCnt = opCnt - 1
                                Catch ex As Exception
                                    Exit Do
                                End Try

                                ' + and - rank lowest and move every waiting operator, which keeps
                                ' them grouping from the left: "5-2-1" queues 5 2 - 1 - and gives
                                ' 2.
                                If keep = "^" Or keep = "/" Or keep = "*" Or keep = "\" Or keep = "mod" Or keep = "+" Or keep = "-" Then
                                    If keep <> "" Then
                                        q.Enqueue(keep)
                                        opndCNT = opndCNT + 1
                                    End If
                                Else
                                    OpS.Push(keep)
                                    opCnt = opCnt + 1
                                    Exit Do
                                End If
                            Loop
                            OpS.Push(c)
                            opCnt = opCnt + 1
                        Else
                            OpS.Push(c)
                            opCnt = opCnt + 1
                        End If
                        keep = c
                    End If
                ' π after a number means multiplication: the number is queued and an implicit * is
                ' pushed with the same moves as a typed *, so "2π" multiplies. A sign before π
                ' becomes its sign, and v1 ends as that sign followed by the text of Pi.
                Case "π"
                    If v1.IndexOf("E") >= 0 Or v1.IndexOf("e") >= 0 Then
                        ErrorFlag = True
                        ErrorMsg = s0 & "?"
                        Return ""
                    End If
                    pm = ""
                    If v1 <> "-" And v1 <> "+" Then
                        If v1 <> "" Then
                            q.Enqueue(CDbl(v1))
                            opndCNT = opndCNT + 1
                            v1 = ""
                            If opCnt > 0 Then
                                Do
                                    Try
                                        keep = OpS.Pop()
                                        opCnt = opCnt - 1
                                    Catch ex As Exception
                                        Exit Do
                                    End Try
                                    If keep = "^" Or keep = "/" Or keep = "*" Then
                                        If keep <> "" Then
                                            q.Enqueue(keep)
                                            opndCNT = opndCNT + 1
                                        End If
                                    Else
                                        OpS.Push(keep)
                                        opCnt = opCnt + 1
                                        Exit Do
                                    End If
                                Loop
                                OpS.Push("*")
                                opCnt = opCnt + 1
                            Else
                                OpS.Push("*")
                                opCnt = opCnt + 1
                            End If
                            keep = "*"
                        Else
                            v1 = Pi
                        End If
                    Else
                        If v1 = "-" Then
                            pm = "-"
                        End If
                    End If
                    v1 = pm & Pi
                    keep = c
                ' ｅ, the full-width letter from ButtonE, follows the same rules as π but uses the
                ' text of CmmonModule.e. The ASCII e and E are exponent markers instead.
                Case "ｅ"
                    If v1.IndexOf("E") >= 0 Or v1.IndexOf("e") >= 0 Then
                        ErrorFlag = True
                        ErrorMsg = s0 & "?"
                        Return ""
                    End If
                    pm = ""
                    If v1 <> "-" And v1 <> "+" Then
                        If v1 <> "" Then
                            q.Enqueue(CDbl(v1))
                            opndCNT = opndCNT + 1
                            v1 = ""
                            If opCnt > 0 Then
                                Do
                                    Try
                                        keep = OpS.Pop()
                                        opCnt = opCnt - 1
                                    Catch ex As Exception
                                        Exit Do
                                    End Try
                                    If keep = "^" Or keep = "/" Or keep = "*" Then
                                        If keep <> "" Then
                                            q.Enqueue(keep)
                                            opndCNT = opndCNT + 1
                                        End If
                                    Else
                                        OpS.Push(keep)
                                        opCnt = opCnt + 1
                                        Exit Do
                                    End If
                                Loop
                                OpS.Push("*")
                                opCnt = opCnt + 1
                            Else
                                OpS.Push("*")
                                opCnt = opCnt + 1
                            End If
                            keep = "*"
                        End If
                    Else
                        If v1 = "-" Then
                            pm = "-"
                        End If
                    End If
                    v1 = pm & CmmonModule.e
                    keep = c
                ' Exponent: the character right after E is taken as the exponent's sign or first
                ' digit. More digits are collected until an operator or "mod", and v1 becomes the
                ' number times 10 ^ exponent, as text. "2e3+1" reads 2000 and then adds 1, and
                ' results that ToString writes as "1E+20" are read the same way.
                Case "e", "E"
                    If v1 <> "" Then
                        c = Mid(s0, i + 1, 1)
                        i = i + 1
                        v = c
                        While i < lenth
                            c = s0.Substring(i, 1)
                            i = i + 1
                            Select Case c
                                Case "0" To "9"
                                    v = v & c
                                Case "^", "/", "*", "\", "+", "-"
                                    ' Stepping i back un-reads the operator, so the main loop
                                    ' handles it.
                                    i = i - 1
                                    Exit While
                                Case Else
                                    c = Mid(s0, i, 3)
                                    If c <> "mod" Then
                                        c = Microsoft.VisualBasic.Left(c, 2)
                                        ErrorFlag = True
                                        ErrorMsg = v1 & "E" & v & c & "?"
                                        Return ""
                                    Else
                                        i = i - 1
                                        Exit While
                                    End If
                            End Select
                        End While
                        Try
                            ' CInt fails on an empty or non-numeric exponent, as in "2e" at the
                            ' end, and the failure is reported as an error on the whole text.
                            Dim x As Integer = CInt(v)
                            step1 = 10 ^ x
                            step2 = CDbl(v1) * step1
                            v1 = step2.ToString()
                        Catch ex As Exception
                            ErrorFlag = True
                            ErrorMsg = s0 & "?"
                            Return ""
                        End Try
                    Else
                        ErrorFlag = True
                        ErrorMsg = s0 & "?"
                        Return ""
                    End If
                Case Else
                    ErrorFlag = True
                    ErrorMsg = c & "?"
                    Return ""
            End Select
        End While
        '最後
        If v1 <> "" Then
            ' A leftover lone sign is not numeric and is queued as text. It is then read as an
            ' operator and fails for lack of operands, so "-" gives the error "-?".
            If IsNumeric(v1) Then
                q.Enqueue(CDbl(v1))
            Else
                q.Enqueue(v1)
            End If
            opndCNT = opndCNT + 1
            v1 = ""
        End If

        ' The remaining operators leave OpS top first, which keeps the rank order: "2+3*4" queues
        ' 2 3 4 * + and gives 14.
        Do
            Try
                keep = OpS.Pop()
                opCnt = opCnt - 1
                q.Enqueue(keep)
                opndCNT = opndCNT + 1
            Catch ex As Exception
                Exit Do
            End Try
        Loop

        OPND.Clear()
        While (1)
            Try
                ' q is a non-generic Queue, so each item is read back as text, and numbers are
                ' told from operators by IsNumeric. Dequeue on the empty queue throws, which ends
                ' the loop.
                v1 = q.Dequeue()
                If v1 <> "" And v1 <> " " Then
                    If IsNumeric(v1) Then
                        OPND.Push(CDbl(v1))
                        v1 = ""
                    ElseIf v1 = "^" Or v1 = "/" Or v1 = "*" Or v1 = "\" Or v1 = "mod" Or v1 = "+" Or v1 = "-" Then
                        Try
                            ' The first value popped is the right operand, so for 7 3 - step1 is 7
                            ' and step2 is 3.
                            step2 = OPND.Pop()
                            step1 = OPND.Pop()
                        Catch ex As Exception
                            ErrorFlag = True
                            ErrorMsg = s0 & "?"
                            Return ""
                        End Try
                        Try
                            If v1 = "^" Then '7.0 <- ^3
                                v2 = step1 ^ step2
                            ElseIf v1 = "/" Then '7.0 <- /2
                                v2 = step1 / step2
                            ElseIf v1 = "*" Then '7.0 <- *5
                                v2 = step1 * step2
                            ElseIf v1 = "\" Then '7.0 <- \5
                                ' \ converts both operands with CLng, which rounds to the nearest
                                ' whole number with ties to even, so 7.5\2 is 8\2 = 4. Integer
                                ' division by zero throws and is reported as an error.
                                v2 = CLng(step1) \ CLng(step2)
                            ElseIf v1 = "mod" Then ' 7.0 <- mod 3
                                v2 = step1 Mod step2
                            ElseIf v1 = "+" Then '7.0 <- +3
                                v2 = step1 + step2
                            ElseIf v1 = "-" Then '7.0 <- -3
                                v2 = step1 - step2
                            Else
                                ErrorFlag = True
                                ErrorMsg = s0 & "?"
                                Return ""
                            End If
                        Catch ex As Exception
                            ErrorFlag = True
                            ErrorMsg = s0 & "?"
                            Return ""
                        End Try
                        OPND.Push(v2)
                    Else
                        ErrorFlag = True
                        ErrorMsg = s0 & "?"
                        Return ""
                    End If
                End If
            Catch ex As Exception
                Exit While
            End Try
        End While

        ' The value on top of OPND, once the queue is used up, is the result and is formatted with
        ' ToString.
        If OPND.Count > 0 Then
            v2 = OPND.Pop()
            v1 = v2.ToString()
            Return v1
        Else
            ErrorFlag = True
            ErrorMsg = s0 & "?"
            Return ""
        End If
    End Function
    ''' <summary>
    ''' Applies the built-in named fName to the numeric text s0, which holds one value or two
    ''' separated by a comma. ArgsNo from Func decides whether the second value is read, and a
    ''' second value given to a one-argument function is an error. Each name set by SetFunction has
    ''' a case below, and the result returns as text.
    ''' </summary>
    Private Function EvalFunction(ByVal s0 As String, ByVal fName As String) As String
        Dim Fnc As String()
        Dim ArgsNo As Integer
        Dim i As Integer
        Dim MyV As Double
        Dim MyV1 As Double
        Dim MyV2 As Double
        Dim d As Integer
        Dim myException As Exception

        'Function search
        For i = 0 To Func.Length - 1
            If Func(i).Name = fName Then
                ArgsNo = Func(i).ArgsNo
            End If
        Next
        Dim separator As Char() = {","c}
        Try
            'Analysis form
            Fnc = s0.Split(separator)
            ' A first part that is not a number makes CDbl throw, and the outer Catch reports it
            ' with the whole text and "?".
            MyV1 = CDbl(Fnc(0))
            If ArgsNo = 2 Then
                ' round may leave out its digit count: for "round(2.5)" there is no second part,
                ' reading it fails, and MyV2 becomes 0. For atan2 the same failure is an error.
                Try
                    MyV2 = CDbl(Fnc(1))
                Catch myException
                    If fName <> "round" Then
                        '桁数の省略はroundのみ許可
                        ErrorFlag = True
                        ErrorMsg = s0 & "?"
                        Return ""
                    Else
                        MyV2 = 0
                    End If
                End Try
            ElseIf Fnc.Length = 2 Then
                '二つの引数を必要としない関数に二つの引数がある
                ErrorFlag = True
                ErrorMsg = s0 & "?"
                Return ""
            End If
        Catch myException
            ErrorFlag = True
            ErrorMsg = s0 & "?"
            Return ""
        End Try

        Try
            Select Case fName
                Case "sin"
                    MyV = Math.Sin(MyV1)
                Case "cos"
                    MyV = Math.Cos(MyV1)
                Case "tan"
                    MyV = Math.Tan(MyV1)
                Case "exp"
                    MyV = Math.Exp(MyV1)
                Case "log"
                    MyV = Math.Log(MyV1)
                Case "int"
                    ' Int rounds down, so int(-2.5) gives -3.
                    MyV = Int(MyV1)
                Case "asin"
                    MyV = Math.Asin(MyV1)
                Case "acos"
                    MyV = Math.Acos(MyV1)
                Case "atan"
                    MyV = Math.Atan(MyV1)
                Case "sinh"
                    MyV = Math.Sinh(MyV1)
                Case "cosh"
                    MyV = Math.Cosh(MyV1)
                Case "tanh"
                    MyV = Math.Tanh(MyV1)
                Case "sqrt"
                    MyV = Math.Sqrt(MyV1)
                Case "round"
                    ' The digit count is rounded down to a whole number first, so round(1.26,1.9)
                    ' uses one digit and gives 1.3.
                    d = CInt(Int(MyV2))
                    MyV = Round(MyV1, d)
                Case "rad"
                    ' Degrees are converted with Pi / 180, and deg below applies the inverse
                    ' factor.
                    MyV = (MyV1) / 180 * Pi
                Case "deg"
                    MyV = (MyV1) * 180 / Pi
                Case "log10"
                    MyV = Math.Log10(MyV1)
                Case "atan2"
                    ' atan2 takes y first and x second, the order Math.Atan2 expects.
                    MyV = Math.Atan2(MyV1, MyV2)
                Case "sgn"
                    ' sgn gives -1, 0 or 1, which the TransFunc formulas use to carry the
                    ' argument's sign.
                    If MyV1 = 0 Then
                        MyV = 0
                    ElseIf MyV1 > 0 Then
                        MyV = 1
                    Else
                        MyV = -1
                    End If
                Case Else
                    Return ""
            End Select
        Catch myException
            ErrorFlag = True
            ErrorMsg = s0 & "?"
            Return ""
        End Try

        Return MyV.ToString()
    End Function
    ''' <summary>
    ''' Rounds Val to Dig decimal places by scaling with 10 ^ Dig. Mode 1 rounds down, Mode 2 (the
    ''' default, used by EvalFunction) adds 0.5 and rounds down, Mode 3 rounds up, and Mode 0
    ''' returns Val unchanged. Halves go up: 2.5 gives 3 and -2.5 gives -2. A negative Dig rounds
    ''' left of the point, so Round(1234, -2) scales to 12.34 and gives 1200.
    ''' </summary>
    Private Function Round(ByVal Val As Double, Optional ByVal Dig As Integer = 0, Optional ByVal Mode As Integer = 2) As Double
        Dim a As Double
        Dim MyVal As Double

        a = 10 ^ Dig
        MyVal = Val * a

        Select Case Mode
            Case Is = 0
                MyVal = Val
            Case Is = 1
                MyVal = Math.Floor(MyVal) / a
            Case Is = 2
                MyVal = Math.Floor(MyVal + 0.5) / a
            Case Is = 3
                MyVal = Math.Ceiling(MyVal) / a
        End Select

        Return CDbl(MyVal.ToString())
    End Function
    ''' <summary>
    ''' Fills Func with 19 built-ins in slots 0 to 18. Name is what the parser and EvalFunction
    ''' match, ArgsNo tells EvalFunction to read a second value (2 only for round and atan2), and
    ''' Help is what LabelError_Click shows. All lookups compare whole names, so the slot order does
    ''' not matter.
    ''' </summary>
    Private Sub SetFunction()
        '名前                   'Name
        Func(0).Name = "round"
        Func(0).ArgsNo = 2
        Func(0).Help = "四捨五入round(実数, 整数オプション)"
        '
        Func(1).Name = "log10"
        Func(1).ArgsNo = 1
        Func(1).Help = "１０を底とする常用対数log10(実数)"
        '
        Func(2).Name = "atan2"
        Func(2).ArgsNo = 2
        Func(2).Help = "逆正接関数atan2(ｙ座標, x 座標)"
        '
        Func(3).Name = "asin"
        Func(3).ArgsNo = 1
        Func(3).Help = "逆正弦関数asin(実数)"
        '
        Func(4).Name = "acos"
        Func(4).ArgsNo = 1
        Func(4).Help = "逆余弦関数acos(実数)"
        '
        Func(5).Name = "atan"
        Func(5).ArgsNo = 1
        Func(5).Help = "逆正接関数atan(実数)"
        '
        Func(6).Name = "sinh"
        Func(6).ArgsNo = 1
        Func(6).Help = "ハイパボリックサインsinh(実数)"
        '
        Func(7).Name = "cosh"
        Func(7).ArgsNo = 1
        Func(7).Help = "ハイパボリックコサインcosh(実数)"
        '
        Func(8).Name = "tanh"
        Func(8).ArgsNo = 1
        Func(8).Help = "ハイパボリックタンジェントtanh(実数)"
        '
        Func(9).Name = "sqrt"
        Func(9).ArgsNo = 1
        Func(9).Help = "平方根sqrt(正の実数)"
        '
        Func(10).Name = "sin"
        Func(10).ArgsNo = 1
        Func(10).Help = "正弦関数sin(ラジアン)"
        '
        Func(11).Name = "cos"
        Func(11).ArgsNo = 1
        Func(11).Help = "余弦関数cos(ラジアン)"
        '
        Func(12).Name = "tan"
        Func(12).ArgsNo = 1
        Func(12).Help = "正接関数tan(ラジアン)"
        '
        Func(13).Name = "exp"
        Func(13).ArgsNo = 1
        Func(13).Help = "指数関数exp(実数)"
        '
        Func(14).Name = "log"
        Func(14).ArgsNo = 1
        Func(14).Help = "ネイピア数ｅを底とする自然対数log(実数)"
        '
        Func(15).Name = "int"
        Func(15).ArgsNo = 1
        Func(15).Help = "整数化int(実数)"
        '
        Func(16).Name = "rad"
        Func(16).ArgsNo = 1
        Func(16).Help = "ラジアン変換rad(度の実数)"
        '
        Func(17).Name = "deg"
        Func(17).ArgsNo = 1
        Func(17).Help = "度変換deg(ラジアン)"
        '
        Func(18).Name = "sgn"
        Func(18).ArgsNo = 1
        Func(18).Help = "符号関数sgn(実数)"
    End Sub
    ''' <summary>
    ''' Fills TransFunc with 20 functions in slots 0 to 19, each defined by an ExtEq formula with X
    ''' for the argument. X stays uppercase because user text is lowercased, so the two cannot
    ''' clash. The formulas call only built-ins from Func, so an expansion never brings in another
    ''' TransFunc name. Evaluation puts the argument's value in for X, and CalcArgument puts in the
    ''' bracketed argument text.
    ''' </summary>
    Private Sub SetTransFunction()
        '名前                   'Name
        TransFunc(0).Name = "harccotan"
        TransFunc(0).ArgsNo = 1
        ' For harccotan(3), Evaluation computes the argument 3 and replaces the call with this
        ' formula in brackets with 3 for each X, which reduces to log(4 / 2) / 2.
        TransFunc(0).ExtEq = "log((X + 1) / (X - 1)) / 2"
        TransFunc(0).Help = "双曲線アークコタンジェント harccotan(実数)"
        '
        TransFunc(1).Name = "harccosec"
        TransFunc(1).ArgsNo = 1
        TransFunc(1).ExtEq = "log((sgn(X) * sqrt(X * X + 1) +1) / X)"
        TransFunc(1).Help = "双曲線アークコセカント harccosec(実数)"
        '
        TransFunc(2).Name = "arccosec"
        TransFunc(2).ArgsNo = 1
        TransFunc(2).ExtEq = "atan(sgn(X) / sqrt(X * X - 1))"
        TransFunc(2).Help = "アークコセカント arccosec(実数)"
        '
        TransFunc(3).Name = "arccotan"
        TransFunc(3).ArgsNo = 1
        TransFunc(3).ExtEq = "2 * atan(1) - atan(X)"
        TransFunc(3).Help = "アークコタンジェント arccotan(実数)"
        '
        TransFunc(4).Name = "harcsec"
        TransFunc(4).ArgsNo = 1
        TransFunc(4).ExtEq = "log((sqrt(-X * X + 1) + 1) / X)"
        TransFunc(4).Help = "双曲線アークセカント harcsec(実数)"
        '
        TransFunc(5).Name = "harctan"
        TransFunc(5).ArgsNo = 1
        TransFunc(5).ExtEq = "log((1 + X) / (1 - X)) / 2"
        TransFunc(5).Help = "双曲線アークタンジェント harctan(実数)"
        '
        TransFunc(6).Name = "harccos"
        TransFunc(6).ArgsNo = 1
        TransFunc(6).ExtEq = "log(X + sqrt(X * X - 1))"
        TransFunc(6).Help = "双曲線アークコサイン harccos(実数)"
        '
        TransFunc(7).Name = "harcsin"
        TransFunc(7).ArgsNo = 1
        TransFunc(7).ExtEq = "log(X + sqrt(X * X + 1))"
        TransFunc(7).Help = "双曲線アークサイン harcsin(実数)"
        '
        TransFunc(8).Name = "hcosec"
        TransFunc(8).ArgsNo = 1
        ' For hcosec(-2), "-X" becomes "--2", and Pop's sign merge turns it into "+2", so exp(-X)
        ' is read as exp(+2).
        TransFunc(8).ExtEq = "2 / (exp(X) - exp(-X))"
        TransFunc(8).Help = "双曲線コセカント hcosec(実数)"
        '
        TransFunc(9).Name = "hcotan"
        TransFunc(9).ArgsNo = 1
        TransFunc(9).ExtEq = "(exp(X) + exp(-X)) / (exp(X) - exp(-X))"
        TransFunc(9).Help = "双曲線コタンジェント hcotan(実数)"
        '
        TransFunc(10).Name = "arccos"
        TransFunc(10).ArgsNo = 1
        TransFunc(10).ExtEq = "atan(-X / sqrt(-X * X + 1)) + 2 * atan(1)"
        TransFunc(10).Help = "アークコサイン arccos(実数)"
        '
        TransFunc(11).Name = "arcsec"
        TransFunc(11).ArgsNo = 1
        TransFunc(11).ExtEq = "2 * atan(1) - atan(sgn(X) / sqrt(X * X - 1))"
        TransFunc(11).Help = "アークセカント arcsec(実数)"
        '
        TransFunc(12).Name = "arcsin"
        TransFunc(12).ArgsNo = 1
        TransFunc(12).ExtEq = "atan(X / sqrt(-X *X + 1))"
        TransFunc(12).Help = "アークサイン arcsin(実数)"
        '
        TransFunc(13).Name = "cosec"
        TransFunc(13).ArgsNo = 1
        TransFunc(13).ExtEq = "1 / sin(X)"
        TransFunc(13).Help = "サインの逆数コセカントcosec(ラジアン)"
        '
        TransFunc(14).Name = "hsin"
        TransFunc(14).ArgsNo = 1
        TransFunc(14).ExtEq = "(exp(X) - exp(-X)) / 2"
        TransFunc(14).Help = "双曲線サイン hsin(実数)"
        '
        TransFunc(15).Name = "hcos"
        TransFunc(15).ArgsNo = 1
        TransFunc(15).ExtEq = "(exp(X) + exp(-X)) / 2"
        TransFunc(15).Help = "双曲線コサイン hcos(実数)"
        '
        TransFunc(16).Name = "htan"
        TransFunc(16).ArgsNo = 1
        TransFunc(16).ExtEq = "(exp(X) - exp(-X)) / (exp(X) + exp(-X))"
        TransFunc(16).Help = "双曲線タンジェント htan(実数)"
        '
        TransFunc(17).Name = "hsec"
        TransFunc(17).ArgsNo = 1
        TransFunc(17).ExtEq = "2 / (exp(X) + exp(-X))"
        TransFunc(17).Help = "双曲線セカント hsec(実数)"
        '
        TransFunc(18).Name = "sec"
        TransFunc(18).ArgsNo = 1
        TransFunc(18).ExtEq = "1 / cos(X)"
        TransFunc(18).Help = "コサインの逆数セカントsec(ラジアン)"
        '
        TransFunc(19).Name = "cot"
        TransFunc(19).ArgsNo = 1
        TransFunc(19).ExtEq = "1 / tan(X)"
        TransFunc(19).Help = "タンジェントの逆数cot(ラジアン)"

    End Sub
    ''' <summary>
    ''' Fills RoundStyle with 11 styles: "Float" with RoundSize -1, then "Round0" to "Round9", each
    ''' with RoundSize equal to its digit.
    ''' </summary>
    Private Sub SetRound()
        '名前                   
        RoundStyle(0).Name = "Float"
        RoundStyle(0).RoundSize = -1
        '
        RoundStyle(1).Name = "Round0"
        RoundStyle(1).RoundSize = 0
        '
        RoundStyle(2).Name = "Round1"
        RoundStyle(2).RoundSize = 1
        '
        RoundStyle(3).Name = "Round2"
        RoundStyle(3).RoundSize = 2
        '
        RoundStyle(4).Name = "Round3"
        RoundStyle(4).RoundSize = 3
        '
        RoundStyle(5).Name = "Round4"
        RoundStyle(5).RoundSize = 4
        '
        RoundStyle(6).Name = "Round5"
        RoundStyle(6).RoundSize = 5
        '
        RoundStyle(7).Name = "Round6"
        RoundStyle(7).RoundSize = 6
        '
        RoundStyle(8).Name = "Round7"
        RoundStyle(8).RoundSize = 7
        '
        RoundStyle(9).Name = "Round8"
        RoundStyle(9).RoundSize = 8
        '
        RoundStyle(10).Name = "Round9"
        RoundStyle(10).RoundSize = 9
    End Sub

    'Texbox
    Private Sub LabelError_Click(sender As Object, _
                                 e As System.EventArgs) _
            Handles LabelError.Click
        Dim s1 As String
        Dim p1 As Integer
        Dim MyString As String
        Dim i As Integer

        ' Clicking the error label shows help in the entry box. The text before the first "(" is
        ' looked up as a function name, in Func first and then in TransFunc, and a match puts its
        ' Help text in the entry. Otherwise the whole entry is compared with mod, \, ^, π and ｅ.
        ' HelpFlag then makes the next key press clear the help text.
        MyString = EntryTextBox.Text

        If MyString <> "" Then
            p1 = MyString.IndexOf("(")
            If p1 >= 0 Then
                ' For "sinh(0.5)" this keeps "sinh", and the table names are compared with it
                ' exactly.
                MyString = MyString.Substring(0, p1)
                For i = 0 To Func.Length - 1
                    If MyString = Func(i).Name Then
                        EntryTextBox.Text = Func(i).Help
                        HelpFlag = True
                        Exit For
                    End If
                Next
                ' HelpFlag, set by a match, also keeps the later searches from running.
                If HelpFlag = False Then
                    For i = 0 To TransFunc.Length - 1
                        If MyString = TransFunc(i).Name Then
                            EntryTextBox.Text = TransFunc(i).Help
                            HelpFlag = True
                            Exit For
                        End If
                    Next
                End If
            End If
        End If
        If HelpFlag = False Then
            ' An entry without "(" reaches this point whole, so an entry of just "mod" shows the
            ' help for mod.
            s1 = MyString
            If s1 = "mod" Then '整数割り
                EntryTextBox.Text = "剰余(実数 mod 実数)"
                HelpFlag = True
            ElseIf s1 = "\" Then '整数商
                EntryTextBox.Text = "整数商(実数 \ 実数)"
                HelpFlag = True
            ElseIf s1 = "^" Then 'べき乗
                EntryTextBox.Text = "べき乗(実数 ^ 実数)"
                HelpFlag = True
            ElseIf s1 = "π" Then '円周率
                EntryTextBox.Text = "円周率"
                HelpFlag = True
            ElseIf s1 = "ｅ" Then '自然対数の底
                EntryTextBox.Text = "自然対数の底,ネイピア数"
                HelpFlag = True
            End If
        End If
    End Sub
    ''' <summary>
    ''' Each keypad handler follows this pattern. Leaving help mode clears the help text, nothing is
    ''' appended while ErrorFlag is set, and after "=" the finished expression is cleared so the key
    ''' starts a new one. The key's token is then appended to the end of the entry.
    ''' </summary>
    Private Sub Button0_Click(sender As System.Object, _
                              e As System.EventArgs) _
                Handles Button0.Click
        If HelpFlag = True Then
            'ヘルプモード終了
            EntryTextBox.Text = ""
            HelpFlag = False
        End If

        If ErrorFlag = False Then
            If EqualFlag = True Then
                EntryTextBox.Text = ""
                EqualFlag = False
            End If
            EntryTextBox.Text &= "0"
        End If
    End Sub
    Private Sub Button1_Click(sender As System.Object, _
                              e As System.EventArgs) _
                Handles Button1.Click
        If HelpFlag = True Then
            'ヘルプモード終了
            EntryTextBox.Text = ""
            HelpFlag = False
        End If

        If ErrorFlag = False Then
            If EqualFlag = True Then
                EntryTextBox.Text = ""
                EqualFlag = False
            End If
            EntryTextBox.Text &= "1"
        End If
    End Sub
    Private Sub Button2_Click(sender As System.Object, _
                              e As System.EventArgs) _
                Handles Button2.Click
        If HelpFlag = True Then
            'ヘルプモード終了
            EntryTextBox.Text = ""
            HelpFlag = False
        End If

        If ErrorFlag = False Then
            If EqualFlag = True Then
                EntryTextBox.Text = ""
                EqualFlag = False
            End If
            EntryTextBox.Text &= "2"
        End If
    End Sub
    Private Sub Button3_Click(sender As System.Object, _
                              e As System.EventArgs) _
                Handles Button3.Click
        If HelpFlag = True Then
            'ヘルプモード終了
            EntryTextBox.Text = ""
            HelpFlag = False
        End If

        If ErrorFlag = False Then
            If EqualFlag = True Then
                EntryTextBox.Text = ""
                EqualFlag = False
            End If
            EntryTextBox.Text &= "3"
        End If
    End Sub
    Private Sub Button4_Click(sender As System.Object, _
                              e As System.EventArgs) _
                Handles Button4.Click
        If HelpFlag = True Then
            'ヘルプモード終了
            EntryTextBox.Text = ""
            HelpFlag = False
        End If

        If ErrorFlag = False Then
            If EqualFlag = True Then
                EntryTextBox.Text = ""
                EqualFlag = False
            End If
            EntryTextBox.Text &= "4"
        End If
    End Sub
    Private Sub Button5_Click(sender As System.Object, _
                              e As System.EventArgs) _
                Handles Button5.Click
        If HelpFlag = True Then
            'ヘルプモード終了
            EntryTextBox.Text = ""
            HelpFlag = False
        End If

        If ErrorFlag = False Then
            If EqualFlag = True Then
                EntryTextBox.Text = ""
                EqualFlag = False
            End If
            EntryTextBox.Text &= "5"
        End If
    End Sub
    Private Sub Button6_Click(sender As System.Object, _
                              e As System.EventArgs) _
                Handles Button6.Click
        If HelpFlag = True Then
            'ヘルプモード終了
            EntryTextBox.Text = ""
            HelpFlag = False
        End If

        If ErrorFlag = False Then
            If EqualFlag = True Then
                EntryTextBox.Text = ""
                EqualFlag = False
            End If
            EntryTextBox.Text &= "6"
        End If
    End Sub
    Private Sub Button7_Click(sender As System.Object, _
                              e As System.EventArgs) _
                Handles Button7.Click
        If HelpFlag = True Then
            'ヘルプモード終了
            EntryTextBox.Text = ""
            HelpFlag = False
        End If

        If ErrorFlag = False Then
            If EqualFlag = True Then
                EntryTextBox.Text = ""
                EqualFlag = False
            End If
            EntryTextBox.Text &= "7"
        End If
    End Sub
    Private Sub Button8_Click(sender As System.Object, _
                              e As System.EventArgs) _
                Handles Button8.Click
        If HelpFlag = True Then
            'ヘルプモード終了
            EntryTextBox.Text = ""
            HelpFlag = False
        End If

        If ErrorFlag = False Then
            If EqualFlag = True Then
                EntryTextBox.Text = ""
                EqualFlag = False
            End If
            EntryTextBox.Text &= "8"
        End If
    End Sub
    Private Sub Button9_Click(sender As System.Object, _
                              e As System.EventArgs) _
                Handles Button9.Click
        If HelpFlag = True Then
            'ヘルプモード終了
            EntryTextBox.Text = ""
            HelpFlag = False
        End If

        If ErrorFlag = False Then
            If EqualFlag = True Then
                EntryTextBox.Text = ""
                EqualFlag = False
            End If
            EntryTextBox.Text &= "9"
        End If
    End Sub
    Private Sub ButtonPeriod_Click(sender As System.Object, _
                                   e As System.EventArgs) _
            Handles ButtonPeriod.Click
        If HelpFlag = True Then
            'ヘルプモード終了
            EntryTextBox.Text = ""
            HelpFlag = False
        End If

        If ErrorFlag = False Then
            If EqualFlag = True Then
                EntryTextBox.Text = ""
                EqualFlag = False
            End If
            ' The period joins the digits around it into one number in ReversePolish, e.g. "1.5".
            EntryTextBox.Text &= "."
        End If
    End Sub
    ''' <summary>
    ''' The comma separates the two arguments of round and atan2. CalcArgument splits only at commas
    ''' outside nested brackets.
    ''' </summary>
    Private Sub ButtonComma_Click(sender As Object, _
                                  e As System.EventArgs) _
            Handles ButtonComma.Click
        If HelpFlag = True Then
            'ヘルプモード終了
            EntryTextBox.Text = ""
            HelpFlag = False
        End If

        If ErrorFlag = False Then
            If EqualFlag = True Then
                EntryTextBox.Text = ""
                EqualFlag = False
            End If
            EntryTextBox.Text &= ","
        End If
    End Sub
    Private Sub ButtonDiv_Click(sender As System.Object, _
                                e As System.EventArgs) _
            Handles ButtonDiv.Click
        If HelpFlag = True Then
            'ヘルプモード終了
            EntryTextBox.Text = ""
            HelpFlag = False
        End If

        If ErrorFlag = False Then
            If EqualFlag = True Then
                EntryTextBox.Text = ""
                EqualFlag = False
            End If
            EntryTextBox.Text &= "/"
        End If
    End Sub
    Private Sub ButtonMulti_Click(sender As System.Object, _
                                  e As System.EventArgs) _
            Handles ButtonMulti.Click
        If HelpFlag = True Then
            'ヘルプモード終了
            EntryTextBox.Text = ""
            HelpFlag = False
        End If

        If ErrorFlag = False Then
            If EqualFlag = True Then
                EntryTextBox.Text = ""
                EqualFlag = False
            End If
            EntryTextBox.Text &= "*"
        End If
    End Sub
    ''' <summary>
    ''' A "-" at the start or after another operator becomes the sign of the next number in
    ''' ReversePolish, so this key also negates.
    ''' </summary>
    Private Sub ButtonSub_Click(sender As System.Object, _
                                e As System.EventArgs) _
            Handles ButtonSub.Click
        If HelpFlag = True Then
            'ヘルプモード終了
            EntryTextBox.Text = ""
            HelpFlag = False
        End If

        If ErrorFlag = False Then
            If EqualFlag = True Then
                EntryTextBox.Text = ""
                EqualFlag = False
            End If
            EntryTextBox.Text &= "-"
        End If
    End Sub
    Private Sub ButtonAdd_Click(sender As System.Object, _
                                e As System.EventArgs) _
            Handles ButtonAdd.Click
        If HelpFlag = True Then
            'ヘルプモード終了
            EntryTextBox.Text = ""
            HelpFlag = False
        End If

        If ErrorFlag = False Then
            If EqualFlag = True Then
                EntryTextBox.Text = ""
                EqualFlag = False
            End If
            EntryTextBox.Text &= "+"
        End If
    End Sub
    ''' <summary>
    ''' π is the single character that ReversePolish replaces with the text of Pi. Typed after a
    ''' number it multiplies, so "2π" works without "*".
    ''' </summary>
    Private Sub ButtonPie_Click(sender As System.Object, _
                                e As System.EventArgs) _
            Handles ButtonPie.Click
        If HelpFlag = True Then
            'ヘルプモード終了
            EntryTextBox.Text = ""
            HelpFlag = False
        End If

        If ErrorFlag = False Then
            If EqualFlag = True Then
                EntryTextBox.Text = ""
                EqualFlag = False
            End If
            EntryTextBox.Text &= "π"
        End If
    End Sub
    ''' <summary>
    ''' Appends the full-width "ｅ", which ReversePolish reads as a constant, while an ASCII "e"
    ''' after a number is an exponent.
    ''' </summary>
    Private Sub ButtonE_Click(sender As System.Object, _
                              e As System.EventArgs) _
            Handles ButtonE.Click
        If HelpFlag = True Then
            'ヘルプモード終了
            EntryTextBox.Text = ""
            HelpFlag = False
        End If

        If ErrorFlag = False Then
            If EqualFlag = True Then
                EntryTextBox.Text = ""
                EqualFlag = False
            End If
            EntryTextBox.Text &= "ｅ"
        End If
    End Sub
    ''' <summary>
    ''' A bracket with no name before it makes a group that Evaluation computes first, as in
    ''' "2*(3+4)".
    ''' </summary>
    Private Sub ButtonLeft_Click(sender As System.Object, _
                                 e As System.EventArgs) _
            Handles ButtonLeft.Click
        If HelpFlag = True Then
            'ヘルプモード終了
            EntryTextBox.Text = ""
            HelpFlag = False
        End If

        If ErrorFlag = False Then
            If EqualFlag = True Then
                EntryTextBox.Text = ""
                EqualFlag = False
            End If
            EntryTextBox.Text &= "("
        End If
    End Sub
    Private Sub ButtonRight_Click(sender As System.Object, _
                                  e As System.EventArgs) _
            Handles ButtonRight.Click
        If HelpFlag = True Then
            'ヘルプモード終了
            EntryTextBox.Text = ""
            HelpFlag = False
        End If

        If ErrorFlag = False Then
            If EqualFlag = True Then
                EntryTextBox.Text = ""
                EqualFlag = False
            End If
            EntryTextBox.Text &= ")"
        End If
    End Sub
    ''' <summary>
    ''' Function keys append only the name and its "(", and the argument and ")" are typed
    ''' afterwards. sin, cos and tan pass the value to Math.Sin, Math.Cos and Math.Tan, which take
    ''' radians, and rad( converts from degrees.
    ''' </summary>
    Private Sub ButtonSin_Click(sender As System.Object, _
                                e As System.EventArgs) _
            Handles ButtonSin.Click
        If HelpFlag = True Then
            'ヘルプモード終了
            EntryTextBox.Text = ""
            HelpFlag = False
        End If

        If ErrorFlag = False Then
            If EqualFlag = True Then
                EntryTextBox.Text = ""
                EqualFlag = False
            End If
            EntryTextBox.Text &= "sin("
        End If
    End Sub
    Private Sub ButtonCos_Click(sender As System.Object, _
                                e As System.EventArgs) _
            Handles ButtonCos.Click
        If HelpFlag = True Then
            'ヘルプモード終了
            EntryTextBox.Text = ""
            HelpFlag = False
        End If

        If ErrorFlag = False Then
            If EqualFlag = True Then
                EntryTextBox.Text = ""
                EqualFlag = False
            End If
            EntryTextBox.Text &= "cos("
        End If
    End Sub
    Private Sub ButtonTan_Click(sender As System.Object, _
                                e As System.EventArgs) _
            Handles ButtonTan.Click
        If HelpFlag = True Then
            'ヘルプモード終了
            EntryTextBox.Text = ""
            HelpFlag = False
        End If

        If ErrorFlag = False Then
            If EqualFlag = True Then
                EntryTextBox.Text = ""
                EqualFlag = False
            End If
            EntryTextBox.Text &= "tan("
        End If
    End Sub
    Private Sub ButtonExp_Click(sender As System.Object, _
                                e As System.EventArgs) _
            Handles ButtonExp.Click
        If HelpFlag = True Then
            'ヘルプモード終了
            EntryTextBox.Text = ""
            HelpFlag = False
        End If

        If ErrorFlag = False Then
            If EqualFlag = True Then
                EntryTextBox.Text = ""
                EqualFlag = False
            End If
            EntryTextBox.Text &= "exp("
        End If
    End Sub
    Private Sub ButtonRad_Click(sender As System.Object, _
                                e As System.EventArgs) _
            Handles ButtonRad.Click
        If HelpFlag = True Then
            'ヘルプモード終了
            EntryTextBox.Text = ""
            HelpFlag = False
        End If

        If ErrorFlag = False Then
            If EqualFlag = True Then
                EntryTextBox.Text = ""
                EqualFlag = False
            End If
            EntryTextBox.Text &= "rad("
        End If
    End Sub
    Private Sub ButtonAsin_Click(sender As System.Object, _
                                 e As System.EventArgs) _
            Handles ButtonAsin.Click
        If HelpFlag = True Then
            'ヘルプモード終了
            EntryTextBox.Text = ""
            HelpFlag = False
        End If

        If ErrorFlag = False Then
            If EqualFlag = True Then
                EntryTextBox.Text = ""
                EqualFlag = False
            End If
            EntryTextBox.Text &= "asin("
        End If
    End Sub
    Private Sub ButtonAcos_Click(sender As System.Object, _
                                 e As System.EventArgs) _
            Handles ButtonAcos.Click
        If HelpFlag = True Then
            'ヘルプモード終了
            EntryTextBox.Text = ""
            HelpFlag = False
        End If

        If ErrorFlag = False Then
            If EqualFlag = True Then
                EntryTextBox.Text = ""
                EqualFlag = False
            End If
            EntryTextBox.Text &= "acos("
        End If
    End Sub
    Private Sub ButtonAtan_Click(sender As System.Object, _
                                 e As System.EventArgs) _
            Handles ButtonAtan.Click
        If HelpFlag = True Then
            'ヘルプモード終了
            EntryTextBox.Text = ""
            HelpFlag = False
        End If

        If ErrorFlag = False Then
            If EqualFlag = True Then
                EntryTextBox.Text = ""
                EqualFlag = False
            End If
            EntryTextBox.Text &= "atan("
        End If
    End Sub
    ''' <summary>
    ''' log is the natural logarithm through Math.Log; log10 has its own key.
    ''' </summary>
    Private Sub ButtonLog_Click(sender As System.Object, _
                                e As System.EventArgs) _
            Handles ButtonLog.Click
        If HelpFlag = True Then
            'ヘルプモード終了
            EntryTextBox.Text = ""
            HelpFlag = False
        End If

        If ErrorFlag = False Then
            If EqualFlag = True Then
                EntryTextBox.Text = ""
                EqualFlag = False
            End If
            EntryTextBox.Text &= "log("
        End If
    End Sub
    Private Sub ButtonDeg_Click(sender As System.Object, _
                                e As System.EventArgs) _
            Handles ButtonDeg.Click
        If HelpFlag = True Then
            'ヘルプモード終了
            EntryTextBox.Text = ""
            HelpFlag = False
        End If

        If ErrorFlag = False Then
            If EqualFlag = True Then
                EntryTextBox.Text = ""
                EqualFlag = False
            End If
            EntryTextBox.Text &= "deg("
        End If
    End Sub
    Private Sub ButtonSinh_Click(sender As System.Object, _
                            e As System.EventArgs) _
    Handles ButtonSinh.Click
        If HelpFlag = True Then
            'ヘルプモード終了
            EntryTextBox.Text = ""
            HelpFlag = False
        End If

        If ErrorFlag = False Then
            If EqualFlag = True Then
                EntryTextBox.Text = ""
                EqualFlag = False
            End If
            EntryTextBox.Text &= "sinh("
        End If
    End Sub
    Private Sub ButtonCosh_Click(sender As System.Object, _
                                 e As System.EventArgs) _
            Handles ButtonCosh.Click
        If HelpFlag = True Then
            'ヘルプモード終了
            EntryTextBox.Text = ""
            HelpFlag = False
        End If

        If ErrorFlag = False Then
            If EqualFlag = True Then
                EntryTextBox.Text = ""
                EqualFlag = False
            End If
            EntryTextBox.Text &= "cosh("
        End If
    End Sub
    Private Sub ButtonTanh_Click(sender As System.Object, _
                                 e As System.EventArgs) _
            Handles ButtonTanh.Click
        If HelpFlag = True Then
            'ヘルプモード終了
            EntryTextBox.Text = ""
            HelpFlag = False
        End If

        If ErrorFlag = False Then
            If EqualFlag = True Then
                EntryTextBox.Text = ""
                EqualFlag = False
            End If
            EntryTextBox.Text &= "tanh("
        End If
    End Sub
    Private Sub ButtonLog10_Click(sender As System.Object, _
                                  e As System.EventArgs) _
            Handles ButtonLog10.Click
        If HelpFlag = True Then
            'ヘルプモード終了
            EntryTextBox.Text = ""
            HelpFlag = False
        End If

        If ErrorFlag = False Then
            If EqualFlag = True Then
                EntryTextBox.Text = ""
                EqualFlag = False
            End If
            EntryTextBox.Text &= "log10("
        End If
    End Sub
    ''' <summary>
    ''' round( takes a value and an optional digit count after a comma. "round(3.14159,2)" gives
    ''' 3.14, and without the count the value is rounded to a whole number.
    ''' </summary>
    Private Sub ButtonRound_Click(sender As System.Object, _
                                  e As System.EventArgs) _
            Handles ButtonRound.Click
        If HelpFlag = True Then
            'ヘルプモード終了
            EntryTextBox.Text = ""
            HelpFlag = False
        End If

        If ErrorFlag = False Then
            If EqualFlag = True Then
                EntryTextBox.Text = ""
                EqualFlag = False
            End If
            EntryTextBox.Text &= "round("
        End If
    End Sub
    Private Sub ButtonSqrt_Click(sender As System.Object, _
                                 e As System.EventArgs) _
            Handles ButtonSqrt.Click
        If HelpFlag = True Then
            'ヘルプモード終了
            EntryTextBox.Text = ""
            HelpFlag = False
        End If

        If ErrorFlag = False Then
            If EqualFlag = True Then
                EntryTextBox.Text = ""
                EqualFlag = False
            End If
            EntryTextBox.Text &= "sqrt("
        End If
    End Sub
    Private Sub ButtonInt_Click(sender As System.Object, _
                                e As System.EventArgs) _
            Handles ButtonInt.Click
        If HelpFlag = True Then
            'ヘルプモード終了
            EntryTextBox.Text = ""
            HelpFlag = False
        End If

        If ErrorFlag = False Then
            If EqualFlag = True Then
                EntryTextBox.Text = ""
                EqualFlag = False
            End If
            EntryTextBox.Text &= "int("
        End If
    End Sub
    ''' <summary>
    ''' atan2 needs both values, y first and then x, separated with the comma key, e.g.
    ''' "atan2(1,1)".
    ''' </summary>
    Private Sub ButtonAtan2_Click(sender As System.Object, _
                                  e As System.EventArgs) _
            Handles ButtonAtan2.Click
        If HelpFlag = True Then
            'ヘルプモード終了
            EntryTextBox.Text = ""
            HelpFlag = False
        End If

        If ErrorFlag = False Then
            If EqualFlag = True Then
                EntryTextBox.Text = ""
                EqualFlag = False
            End If
            EntryTextBox.Text &= "atan2("
        End If
    End Sub
    ''' <summary>
    ''' Appends the three letters "mod". GetFunctionName skips them, and ReversePolish reads them as
    ''' one operator ranked above + and -, so "7mod3" gives 1.
    ''' </summary>
    Private Sub ButtonMod_Click(sender As System.Object, _
                                e As System.EventArgs) _
            Handles ButtonMod.Click
        If HelpFlag = True Then
            'ヘルプモード終了
            EntryTextBox.Text = ""
            HelpFlag = False
        End If

        If ErrorFlag = False Then
            If EqualFlag = True Then
                EntryTextBox.Text = ""
                EqualFlag = False
            End If
            EntryTextBox.Text &= "mod"
        End If
    End Sub
    Private Sub ButtonPower_Click(sender As System.Object, _
                                  e As System.EventArgs) _
            Handles ButtonPower.Click
        If HelpFlag = True Then
            'ヘルプモード終了
            EntryTextBox.Text = ""
            HelpFlag = False
        End If

        If ErrorFlag = False Then
            If EqualFlag = True Then
                EntryTextBox.Text = ""
                EqualFlag = False
            End If
            EntryTextBox.Text &= "^"
        End If
    End Sub
    Private Sub ButtonDivInt_Click(sender As System.Object, _
                                   e As System.EventArgs) _
            Handles ButtonDivInt.Click
        If HelpFlag = True Then
            'ヘルプモード終了
            EntryTextBox.Text = ""
            HelpFlag = False
        End If

        If ErrorFlag = False Then
            If EqualFlag = True Then
                EntryTextBox.Text = ""
                EqualFlag = False
            End If
            EntryTextBox.Text &= "\"
        End If
    End Sub
    ''' <summary>
    ''' Has two roles, chosen by LabelError's colour. While ButtonEqual_Click runs, the colour is
    ''' GreenYellow, the click arrives through a DoEvents call and only sets Suspend, and the
    ''' evaluation methods unwind with an empty result. Otherwise the click resets the error state
    ''' and empties both boxes. The digit, operator and = handlers ignore input while ErrorFlag is
    ''' set, so this reset is what re-enables them after an error.
    ''' </summary>
    Private Sub ButtonClear_Click(sender As Object, _
                                  e As System.EventArgs) _
            Handles ButtonClear.Click
        If LabelError.BackColor = Color.GreenYellow Then
            '数式処理中なので一時中断
            Suspend = True
            Exit Sub
        End If

        ErrorFlag = False
        LabelError.Text = "?"
        LabelError.BackColor = Color.White
        LabelError.ForeColor = Color.Black

        EntryTextBox.Text = ""
        AnswerTextBox.Text = ""
    End Sub
    ''' <summary>
    ''' Removes only the last character, so a function key's token is undone one character at a time
    ''' and "sin(" becomes "sin". Nothing happens while ErrorFlag is set or the entry is empty.
    ''' Leaving help mode first means help text is cleared rather than shortened.
    ''' </summary>
    Private Sub ButtonCE_Click(sender As System.Object, _
                               e As System.EventArgs) _
            Handles ButtonCE.Click
        If HelpFlag = True Then
            'ヘルプモード終了
            EntryTextBox.Text = ""
            HelpFlag = False
        End If

        If ErrorFlag = False Then
            Dim s As String
            Dim len As Integer

            s = EntryTextBox.Text
            len = s.Length
            If s <> "" Then
                s = s.Substring(0, len - 1)
                EntryTextBox.Text = s
            End If
        End If
    End Sub
End Class

''' <summary>
''' Holds the evaluator's shared state: version numbers, the expression being evaluated, the table
''' of registered functions, parser flags, rounding styles and the constants pi and e. It also holds
''' string helpers used across the program. DelSpace removes blanks outside quoted text. Trim
''' shortens a numeric string to a character budget, and RoundTrim does the rounding for it.
''' GetBefore, GetFollow and GetFollowLast split a string at a given character.
''' </summary>
Module CmmonModule
    '共有変数･データ
    Public Version As String
    Public MajorVersion As Integer
    Public MinorVersion As Integer
    Public EditionNo As Integer
    Public RevisionNo As Integer
    Public GivenEq As String    '評価する式
    Public Suspend As Boolean   '作業を中断するか否か
    Public UsedFunct As FunctionType
    '登録されている関数の型
    Structure FunctionType
        Dim Name As String  '関数名
        Dim ArgsNo As Integer   '引数の数
        Dim Args As String  '引数のリスト（引数のコンマ区切り）
        Dim ExtEq As String '式
        Dim Help As String  'ヘルプ
    End Structure
    '丸めの型
    Structure RoundType
        Dim Name As String
        Dim RoundSize As Integer
    End Structure
    Structure StackForm
        Dim Eq As String
        Dim Args As String
        Dim Block As String
        Dim fName As String
        Dim Ext As String
    End Structure
    '登録されている関数
    Public Functions() As FunctionType
    Public FunctionCount As Integer   '登録されている関数の数
    '使用関数
    Public UseFunction As FunctionType
    '//////////////　共有　関数　//////////////
    Public Function DelSpace(ByVal ss As String) As String
        Dim str As String = ""
        Dim s As Char
        Dim i, len As Integer
        Dim flag As Boolean

        If ss <> "" Then
            flag = False
            len = ss.Length
            For i = 0 To len - 1
                s = ss.Chars(i)
                ' Each double quote flips the inside-quotes flag and is itself dropped. Half-width
                ' and full-width spaces are kept only inside quotes, so a "b c" d becomes ab cd.
                If s = """" Then
                    flag = Not flag
                ElseIf s <> " " And s <> "　" Then
                    str += s
                ElseIf flag = True Then
                    str += s
                End If
            Next
        Else
            ss = ""
        End If

        DelSpace = str
    End Function
    '切捨て
    Public Function Trim(ByVal str As String, ByVal cn As Integer) As String
        Dim s_exponent, s_mantissa As String
        Dim ex, len As Integer

        len = str.Length

        ' With an exponent, the mantissa gets what is left of the cn characters after the
        ' exponent. For 1.23456789E+10 and cn 10, the exponent E+10 takes 4, so the mantissa
        ' 1.23456 is rounded to 6 characters, giving 1.2346E+10.
        ex = str.IndexOf("E")
        If ex >= 0 And len > cn Then
            s_exponent = str.Substring(ex)
            s_mantissa = str.Substring(0, cn - s_exponent.Length + 1)
            str = RoundTrim(s_mantissa, cn - s_exponent.Length) + s_exponent
        Else
            ' A string that already fits in cn characters is returned unchanged.
            If len > cn Then
                str = RoundTrim(str, cn)
            End If
        End If

        Trim = str
    End Function
    '四捨五入
    Private Function RoundTrim(ByVal str As String, ByVal cn As Integer) As String
        Dim s_left, s_right As String
        Dim v As Integer

        ' s_right is the first character past the cn kept ones, so the caller must pass a string
        ' longer than cn; Trim does this.
        s_right = str.Substring(cn, 1)

        s_left = str.Substring(0, cn)

        ' The cases compare strings, so each digit from 5 to 9 rounds the value up and anything
        ' else truncates it. For 2.71828 and cn 4, the digit 8 leads to rounding 2.718 to 4-2=2
        ' decimals, giving 2.72.
        Select Case s_right
            Case "5" To "9"
                ' Decimal rounding carries through 9s and the decimal point: 0.0999…9 gives 0.1000…0.
                v = InStr(s_left, ".")
                str = Decimal.Round(CDec(str.Substring(0, cn + 1)), If(v > 0, cn - v, 0), MidpointRounding.AwayFromZero).ToString()
            Case Else
                str = s_left
        End Select

        Return str

    End Function

    Public Function GetBefore(ByVal str As String, ByVal cd As Char) As String
        Dim l As Integer
        Dim r As String

        If str <> "" Then
            ' InStr is 1-based, so l - 1 characters precede the match. Without a match, the whole
            ' string is returned.
            l = InStr(str, cd)
            If l > 0 Then
                r = Microsoft.VisualBasic.Left(str, l - 1)
            Else
                r = str
            End If
        Else
            r = ""
        End If

        GetBefore = r
    End Function

    Public Function GetFollow(ByVal str As String, ByVal cd As Char) As String
        Dim l As Integer
        Dim r As String

        If str <> "" Then
            ' Returns the text after the first match, or an empty string when cd is absent.
            l = InStr(str, cd)
            If l > 0 Then
                r = Microsoft.VisualBasic.Right(str, Len(str) - l)
            Else
                r = ""
            End If
        Else
            r = ""
        End If

        Return r
    End Function

    Public Sub DebugOutputString(ByVal Str As String, ByVal FileName As String)
        Dim ss As String = FileName
        ' Any extension other than txt or csv gets .txt added.
        If GetFollowLast(FileName, "."c) <> "txt" And GetFollowLast(FileName, "."c) <> "csv" Then
            ss = ss + ".txt"
        End If
        ss = "C:\Documents and Settings\syrovia\My Documents\" + ss
        ' The second argument False makes the writer overwrite an existing file rather than append
        ' to it, and the text is written in the system's default encoding.
        Dim outstr As System.IO.TextWriter = My.Computer.FileSystem.OpenTextFileWriter(ss, False, System.Text.Encoding.Default)

        outstr.WriteLine(Str)
        outstr.Close()
    End Sub

    Public Function GetFollowLast(ByVal str As String, ByVal cd As Char) As String
        Dim l As Integer
        Dim r As String

        If str <> "" Then
            ' Searches from the end, so only the text after the last cd is returned. Without a
            ' match, the whole string comes back.
            l = InStrRev(str, cd)
            If l > 0 Then
                r = Microsoft.VisualBasic.Right(str, Len(str) - l)
            Else
                r = str
            End If
        Else
            r = ""
        End If

        GetFollowLast = r
    End Function

    'パーサー関連
    Public ErrorFlag As Boolean
    Public ErrorMsg As String
    Public EqualFlag As Boolean
    Public FuncFlag As Boolean
    Public HelpFlag As Boolean  '====================== ヘルプの画面を出すかどうか
    ''' <summary>
    ''' VB array bounds are upper indices, so Func has 19 slots, TransFunc 20 and RoundStyle 11.
    ''' </summary>
    Public Func(18) As FunctionType
    Public TransFunc(19) As FunctionType
    Public RoundStyle(10) As RoundType
    ''' <summary>
    ''' Pi and e are kept as strings so they can be put into expression text directly.
    ''' </summary>
    Public Pi As String = "3.1415926535897932"
    Public e As String = "2.7182818284590452"
End Module

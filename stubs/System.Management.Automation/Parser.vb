' Stand-in for Windows PowerShell (see Api.vb): reads the script forms that the program writes into
' a tree of Nodes. Commands are read in argument mode (barewords are strings), the rest in
' expression mode.
Namespace System.Management.Automation

    Friend Class Node
        Friend Kind As String
        Friend Text As String
        Friend Value As Object
        Friend ReadOnly Kids As New List(Of Node)
        Friend Line As Integer

        Friend Sub New(ByVal kind As String, ByVal line As Integer, Optional ByVal text As String = Nothing, Optional ByVal value As Object = Nothing)
            Me.Kind = kind
            Me.Line = line
            Me.Text = text
            Me.Value = value
        End Sub

        Friend Function Add(ByVal ParamArray kids As Node()) As Node
            Me.Kids.AddRange(kids)
            Return Me
        End Function
    End Class

    Friend Class Parser
        Private Const Dashes As String = "-–—"
        Private Const SingleQuotes As String = "'‘’‚‛"
        Private Const DoubleQuotes As String = """“”„"
        Private Shared ReadOnly Operators As String() = {"-eq", "-ne", "-like", "-notlike", "-lt", "-le", "-gt", "-ge", "-and", "-or"}
        Private ReadOnly _s As String
        Private _p As Integer

        Private Sub New(ByVal script As String)
            _s = script.Replace(vbCrLf, vbLf).Replace(vbCr, vbLf)
        End Sub

        Friend Shared Function Parse(ByVal script As String) As Node
            Dim p As New Parser(script)
            Dim block As Node = p.ParseBlock(Nothing)
            ' Parsing stops at the first syntax error, which is thrown as a RuntimeException with
            ' its line; PowerShell's parser instead collects every error into one ParseException.
            If p._p < p._s.Length Then p.Fail("Unexpected token '" & p.Cur & "' in expression or statement.")
            Return block
        End Function

        ''' <summary>The text of a script line, for the position message of an error.</summary>
        Friend Shared Function LineText(ByVal script As String, ByVal line As Integer) As String
            Dim lines As String() = script.Replace(vbCrLf, vbLf).Replace(vbCr, vbLf).Split(CChar(vbLf))
            Return If(line >= 1 AndAlso line <= lines.Length, lines(line - 1), "")
        End Function

        Private ReadOnly Property Cur As Char
            Get
                Return If(_p < _s.Length, _s(_p), ChrW(0))
            End Get
        End Property

        Private Function Ahead(ByVal n As Integer) As Char
            Return If(_p + n < _s.Length, _s(_p + n), ChrW(0))
        End Function

        Private ReadOnly Property Line As Integer
            Get
                Return _s.Substring(0, Math.Min(_p, _s.Length)).Count(Function(c) c = vbLf) + 1
            End Get
        End Property

        Private Sub Fail(ByVal message As String)
            Dim e As New RuntimeException(message)
            e.SetPosition(Line, LineText(_s, Line))
            Throw e
        End Sub

        Private Sub Expect(ByVal c As Char)
            SkipSpace()
            If Cur <> c Then Fail("Missing '" & c & "' in statement.")
            _p += 1
        End Sub

        ''' <summary>Skips blanks, comments and backtick line continuations, not line ends.</summary>
        Private Sub SkipSpace()
            Do
                If Cur = " "c OrElse Cur = vbTab Then
                    _p += 1
                ElseIf Cur = "`"c AndAlso Ahead(1) = vbLf Then
                    _p += 2
                ElseIf Cur = "#"c Then
                    While _p < _s.Length AndAlso Cur <> vbLf
                        _p += 1
                    End While
                Else
                    Exit Do
                End If
            Loop
        End Sub

        Private Sub SkipSpaceAndLines()
            Do
                SkipSpace()
                If Cur <> vbLf Then Exit Do
                _p += 1
            Loop
        End Sub

        Private Function AtWord(ByVal word As String) As Boolean
            Return String.Compare(_s, _p, word, 0, word.Length, StringComparison.OrdinalIgnoreCase) = 0 AndAlso Not (Char.IsLetterOrDigit(Ahead(word.Length)) OrElse Ahead(word.Length) = "-"c)
        End Function

        Private Function AtEndOfStatement() As Boolean
            Return _p >= _s.Length OrElse ";|)}".IndexOf(Cur) >= 0 OrElse Cur = vbLf
        End Function

        Private Function ParseBlock(ByVal terminator As Char?) As Node
            Dim block As New Node("block", Line)
            Do
                Do
                    SkipSpaceAndLines()
                    If Cur <> ";"c Then Exit Do
                    _p += 1
                Loop
                If _p >= _s.Length OrElse (terminator.HasValue AndAlso Cur = terminator.Value) Then Exit Do
                block.Add(ParseStatement())
                SkipSpace()
                If Not (AtEndOfStatement() AndAlso Cur <> "|"c AndAlso Cur <> ")"c) AndAlso Not (terminator.HasValue AndAlso Cur = terminator.Value) Then Fail("Unexpected token '" & Cur & "' in expression or statement.")
            Loop
            Return block
        End Function

        Private Function ParseStatement() As Node
            SkipSpace()
            Dim line As Integer = Me.Line
            If AtWord("if") Then
                _p += 2
                Dim node As New Node("if", line)
                Expect("("c)
                node.Add(ParseStatement())
                Expect(")"c)
                node.Add(ParseBraced())
                Dim save As Integer = _p
                SkipSpaceAndLines()
                ' PowerShell's elseif is not read: AtWord refuses it because a letter follows
                ' else, so it never joins this if node.
                If AtWord("else") Then
                    _p += 4
                    node.Add(ParseBraced())
                Else
                    _p = save
                End If
                Return node
            ElseIf AtWord("for") Then
                _p += 3
                Dim node As New Node("for", line)
                Expect("("c)
                node.Add(ParseStatement())
                Expect(";"c)
                node.Add(ParseStatement())
                Expect(";"c)
                node.Add(ParseStatement())
                Expect(")"c)
                Return node.Add(ParseBraced())
            End If
            Return ParsePipeline()
        End Function

        Private Function ParseBraced() As Node
            Expect("{"c)
            Dim block As Node = ParseBlock("}"c)
            Expect("}"c)
            Return block
        End Function

        Private Function ParsePipeline() As Node
            SkipSpace()
            Dim pipe As New Node("pipe", Line)
            If Char.IsLetter(Cur) Then
                pipe.Add(ParseCommand())
            Else
                Dim first As Node = ParseExpression()
                SkipSpace()
                ' Only =, += and postfix ++ are read; PowerShell's -=, *=, /=, %= and -- are not,
                ' and with no indexing $a[0] can be neither read nor assigned.
                If Cur = "="c OrElse (Cur = "+"c AndAlso Ahead(1) = "="c) Then
                    Dim op As String = If(Cur = "="c, "=", "+=")
                    _p += op.Length
                    If first.Kind <> "var" AndAlso first.Kind <> "member" Then Fail("The assignment expression is not valid.")
                    Return New Node("assign", first.Line, op).Add(first, ParseStatement())
                ElseIf Cur = "+"c AndAlso Ahead(1) = "+"c Then
                    _p += 2
                    Return New Node("inc", first.Line).Add(first)
                End If
                pipe.Add(first)
            End If
            Do
                SkipSpace()
                If Cur <> "|"c Then Exit Do
                _p += 1
                SkipSpaceAndLines()
                If Not Char.IsLetter(Cur) Then Fail("Expressions are only allowed as the first element of a pipeline.")
                pipe.Add(ParseCommand())
            Loop
            Return pipe
        End Function

        Private Function ReadBareword() As String
            Dim start As Integer = _p
            While _p < _s.Length AndAlso Not (Char.IsWhiteSpace(Cur) OrElse ",;|(){}".IndexOf(Cur) >= 0)
                _p += 1
            End While
            Return _s.Substring(start, _p - start)
        End Function

        Private Function ParseCommand() As Node
            Dim command As New Node("cmd", Line, ReadBareword())
            Do
                SkipSpace()
                If AtEndOfStatement() Then Exit Do
                If Dashes.IndexOf(Cur) >= 0 AndAlso Char.IsLetter(Ahead(1)) Then
                    _p += 1
                    Dim start As Integer = _p
                    While Char.IsLetterOrDigit(Cur) OrElse Cur = "_"c
                        _p += 1
                    End While
                    Dim param As New Node("param", Line, _s.Substring(start, _p - start))
                    If Cur = ":"c Then
                        _p += 1
                        param.Add(ParseArgument())
                    End If
                    command.Add(param)
                Else
                    command.Add(ParseArgumentList())
                End If
            Loop
            Return command
        End Function

        Private Function ParseArgumentList() As Node
            Dim first As Node = ParseArgument()
            SkipSpace()
            If Cur <> ","c Then Return first
            Dim list As New Node("array", first.Line)
            list.Add(first)
            While Cur = ","c
                _p += 1
                SkipSpaceAndLines()
                list.Add(ParseArgument())
                SkipSpace()
            End While
            Return list
        End Function

        ''' <summary>One command argument: an expression primary with its members, or a bareword.</summary>
        Private Function ParseArgument() As Node
            If "$(@{[".IndexOf(Cur) >= 0 OrElse SingleQuotes.IndexOf(Cur) >= 0 OrElse DoubleQuotes.IndexOf(Cur) >= 0 Then Return ParsePostfix(ParsePrimary())
            Dim line As Integer = Me.Line
            Dim word As String = ReadBareword()
            If word = "" Then Fail("Missing argument in parameter list.")
            Dim number As Object = ParseNumber(word)
            Return New Node("const", line, value:=If(number, word))
        End Function

        ''' <summary>Numbers with an optional KB, MB or GB multiplier, or Nothing.</summary>
        Private Shared Function ParseNumber(ByVal word As String) As Object
            ' Only kb, mb and gb are read; PowerShell's tb, pb, 0x hexadecimal and exponent forms
            ' are not numbers here.
            Dim m As Global.System.Text.RegularExpressions.Match = Global.System.Text.RegularExpressions.Regex.Match(word, "^(\d+(\.\d+)?)(kb|mb|gb)?$", Global.System.Text.RegularExpressions.RegexOptions.IgnoreCase)
            If Not m.Success Then Return Nothing
            Dim value As Decimal = Decimal.Parse(m.Groups(1).Value, Globalization.CultureInfo.InvariantCulture)
            Select Case m.Groups(3).Value.ToLowerInvariant()
                Case "kb" : value *= 1024D
                Case "mb" : value *= 1024D * 1024D
                Case "gb" : value *= 1024D * 1024D * 1024D
            End Select
            If value = Decimal.Truncate(value) Then
                If value <= Integer.MaxValue Then Return CInt(value)
                Return CLng(value)
            End If
            Return CDbl(value)
        End Function

        Private Function ParseExpression() As Node
            Dim left As Node = ParseUnary()
            Do
                SkipSpace()
                ' All binary operators share one precedence and group from the left, so $a -eq 1
                ' -and $b -eq 2 reads as (($a -eq 1) -and $b) -eq 2, where PowerShell binds -and
                ' and -or more loosely; only these ten operators and + exist.
                Dim op As String = Operators.FirstOrDefault(Function(o) Dashes.IndexOf(Cur) >= 0 AndAlso AtWordAfterDash(o.Substring(1)))
                If op IsNot Nothing Then
                    _p += op.Length
                ElseIf Cur = "+"c AndAlso Ahead(1) <> "="c AndAlso Ahead(1) <> "+"c Then
                    op = Cur
                    _p += 1
                Else
                    Return left
                End If
                SkipSpaceAndLines()
                left = New Node("bin", left.Line, op).Add(left, ParseUnary())
            Loop
        End Function

        Private Function AtWordAfterDash(ByVal word As String) As Boolean
            _p += 1
            Dim result As Boolean = AtWord(word)
            _p -= 1
            Return result
        End Function

        Private Function ParseUnary() As Node
            SkipSpace()
            Dim line As Integer = Me.Line
            ' PowerShell's ! operator is not read, only -not.
            If Dashes.IndexOf(Cur) >= 0 AndAlso AtWordAfterDash("not") Then
                _p += 4
                Return New Node("not", line).Add(ParseUnary())
            End If
            Dim first As Node = ParsePostfix(ParsePrimary())
            ' A type literal without :: is always a cast that needs an operand, so [string] alone,
            ' which is a value in PowerShell, fails here.
            If first.Kind = "type" AndAlso Not (Cur = ":"c AndAlso Ahead(1) = ":"c) Then
                SkipSpace()
                Return New Node("cast", line, first.Text).Add(ParseUnary())
            End If
            SkipSpace()
            If Cur <> ","c Then Return first
            Dim list As New Node("array", line)
            list.Add(first)
            While Cur = ","c
                _p += 1
                SkipSpaceAndLines()
                list.Add(ParsePostfix(ParsePrimary()))
                SkipSpace()
            End While
            Return list
        End Function

        Private Function ParsePostfix(ByVal target As Node) As Node
            Do
                If Cur = "."c AndAlso (Char.IsLetter(Ahead(1)) OrElse Ahead(1) = "_"c) OrElse (Cur = ":"c AndAlso Ahead(1) = ":"c) Then
                    Dim isStatic As Boolean = Cur = ":"c
                    _p += If(isStatic, 2, 1)
                    Dim start As Integer = _p
                    While Char.IsLetterOrDigit(Cur) OrElse Cur = "_"c
                        _p += 1
                    End While
                    Dim name As String = _s.Substring(start, _p - start)
                    If Cur = "("c Then
                        _p += 1
                        Dim invoke As New Node(If(isStatic, "static", "call"), target.Line, name)
                        invoke.Add(target)
                        SkipSpaceAndLines()
                        If Cur <> ")"c Then
                            Dim args As Node = ParseExpression()
                            If args.Kind = "array" Then invoke.Kids.AddRange(args.Kids) Else invoke.Add(args)
                        End If
                        Expect(")"c)
                        target = invoke
                    Else
                        If isStatic Then Fail("Missing '(' after method name.")
                        target = New Node("member", target.Line, name).Add(target)
                    End If
                Else
                    Return target
                End If
            Loop
        End Function

        Private Function ParsePrimary() As Node
            SkipSpace()
            Dim line As Integer = Me.Line
            Dim c As Char = Cur
            If c = "$"c Then
                _p += 1
                Dim start As Integer = _p
                While Char.IsLetterOrDigit(Cur) OrElse Cur = "_"c OrElse (Cur = ":"c AndAlso Char.IsLetter(Ahead(1)))
                    _p += 1
                End While
                If _p = start Then Fail("Variable reference is not valid.")
                Return New Node("var", line, _s.Substring(start, _p - start))
            ElseIf c = "("c Then
                _p += 1
                SkipSpaceAndLines()
                Dim inner As Node = ParseStatement()
                SkipSpaceAndLines()
                Expect(")"c)
                Return New Node("paren", line).Add(inner)
            ElseIf c = "@"c AndAlso Ahead(1) = "("c Then
                _p += 2
                Dim block As Node = ParseBlock(")"c)
                Expect(")"c)
                Return New Node("sub", line).Add(block)
            ElseIf c = "@"c AndAlso Ahead(1) = "{"c Then
                _p += 2
                Dim hash As New Node("hash", line)
                Do
                    Do
                        SkipSpaceAndLines()
                        If Cur <> ";"c Then Exit Do
                        _p += 1
                    Loop
                    If Cur = "}"c Then Exit Do
                    If SingleQuotes.IndexOf(Cur) >= 0 OrElse DoubleQuotes.IndexOf(Cur) >= 0 Then
                        hash.Add(ParsePrimary())
                    Else
                        Dim start As Integer = _p
                        While Char.IsLetterOrDigit(Cur) OrElse Cur = "_"c
                            _p += 1
                        End While
                        If _p = start Then Fail("Missing key before '=' in hash literal.")
                        hash.Add(New Node("const", line, value:=_s.Substring(start, _p - start)))
                    End If
                    Expect("="c)
                    hash.Add(ParseStatement())
                Loop
                _p += 1
                Return hash
            ElseIf c = "{"c Then
                Return New Node("sblock", line).Add(ParseBraced())
            ElseIf c = "["c Then
                ' The first ] ends the name, so [string[]] gives the name string[ and a stray ],
                ' where PowerShell reads an array type.
                Dim close As Integer = _s.IndexOf("]"c, _p)
                If close < 0 Then Fail("Missing ']' after type name.")
                Dim typeName As String = _s.Substring(_p + 1, close - _p - 1).Trim()
                _p = close + 1
                Return New Node("type", line, typeName)
            ElseIf SingleQuotes.IndexOf(c) >= 0 Then
                Dim text As New Global.System.Text.StringBuilder()
                _p += 1
                Do
                    If _p >= _s.Length Then Fail("The string is missing the terminator: '.")
                    If SingleQuotes.IndexOf(Cur) >= 0 Then
                        If SingleQuotes.IndexOf(Ahead(1)) < 0 Then Exit Do
                        _p += 1
                    End If
                    text.Append(Cur)
                    _p += 1
                Loop
                _p += 1
                Return New Node("const", line, value:=text.ToString())
            ElseIf DoubleQuotes.IndexOf(c) >= 0 Then
                Return ParseExpandable()
            ElseIf Char.IsDigit(c) Then
                Dim start As Integer = _p
                While Char.IsLetterOrDigit(Cur) OrElse Cur = "."c AndAlso Char.IsDigit(Ahead(1))
                    _p += 1
                End While
                Dim number As Object = ParseNumber(_s.Substring(start, _p - start))
                If number Is Nothing Then Fail("Unexpected token '" & _s.Substring(start, _p - start) & "' in expression or statement.")
                Return New Node("const", line, value:=number)
            End If
            Fail(If(_p >= _s.Length, "You must provide a value expression following the operator.", "Unexpected token '" & c & "' in expression or statement."))
            Return Nothing
        End Function

        ''' <summary>A "double-quoted" string: backtick escapes, doubled quotes, and $variables expanded.</summary>
        Private Function ParseExpandable() As Node
            Dim node As New Node("expand", Line)
            Dim text As New Global.System.Text.StringBuilder()
            _p += 1
            Do
                If _p >= _s.Length Then Fail("The string is missing the terminator: "".")
                Dim c As Char = Cur
                If c = "`"c Then
                    _p += 1
                    Dim escaped As Char = Cur
                    ' Only `n, `r and `t are translated; any other escaped character stands for
                    ' itself, so `0 and `a give 0 and a instead of PowerShell's null and alert
                    ' characters.
                    text.Append(If(escaped = "n"c, vbLf, If(escaped = "r"c, vbCr, If(escaped = "t"c, vbTab, CStr(escaped)))))
                    _p += 1
                ElseIf DoubleQuotes.IndexOf(c) >= 0 Then
                    If DoubleQuotes.IndexOf(Ahead(1)) < 0 Then Exit Do
                    text.Append(c)
                    _p += 2
                ElseIf c = "$"c AndAlso (Char.IsLetter(Ahead(1)) OrElse Ahead(1) = "_"c) Then
                    node.Add(New Node("const", Line, value:=text.ToString()))
                    text.Clear()
                    node.Add(ParsePrimary())
                Else
                    text.Append(c)
                    _p += 1
                End If
            Loop
            _p += 1
            Return node.Add(New Node("const", Line, value:=text.ToString()))
        End Function
    End Class

End Namespace

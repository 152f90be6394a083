' Stand-in for Windows PowerShell (see Api.vb): runs a parsed script. Every run reads the tenant,
' runs the statements, hands their output to the added commands (Out-String) and writes the tenant
' back when something changed.
Imports System.Collections
Imports System.Reflection

Namespace System.Management.Automation

    Friend Class ScriptBlock
        Friend ReadOnly Body As Node

        Friend Sub New(ByVal body As Node)
            Me.Body = body
        End Sub
    End Class

    ''' <summary>What Format-Table and Format-List give Out-String to lay out.</summary>
    Friend Class FormatData
        Friend IsList As Boolean
        Friend Properties As List(Of String)
        Friend ReadOnly Items As New List(Of Object)
    End Class

    Friend Module Engine
        Private Const PolicyKey As String = "Software\Microsoft\PowerShell\1\ShellIds\Microsoft.PowerShell"

        ''' <summary>An installed PowerShell has this key; the value ExecutionPolicy is set by hand.</summary>
        Friend Sub CreatePolicyKey()
            Microsoft.Win32.Registry.LocalMachine.CreateSubKey(PolicyKey).Close()
        End Sub

        Friend Function ScriptsDisabled() As Boolean
            Using key As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(PolicyKey)
                ' Only a value of Restricted in this one key disables scripts, and a missing key
                ' or value allows them; PowerShell also weighs the other scopes and Group Policy,
                ' and on Windows client editions an unset policy means Restricted.
                Return key IsNot Nothing AndAlso String.Equals(CStr(key.GetValue("ExecutionPolicy", "")), "Restricted", StringComparison.OrdinalIgnoreCase)
            End Using
        End Function

        Friend Function Invoke(ByVal scripts As List(Of String), ByVal commands As List(Of String)) As List(Of Object)
            Dim host As New Interpreter(String.Join(vbLf, scripts))
            Try
                Dim output As List(Of Object) = host.Run()
                For Each command As String In commands
                    output = host.RunCommand(New Node("cmd", 0, command), output)
                Next
                Return output
            Finally
                host.Tenant.Save()
            End Try
        End Function

        ''' <summary>Items of a PowerShell array; anything else is one item, $null none.</summary>
        Friend Function Items(ByVal value As Object) As List(Of Object)
            If TypeOf value Is List(Of Object) Then Return DirectCast(value, List(Of Object))
            If TypeOf value Is Object() Then Return DirectCast(value, Object()).ToList()
            Dim result As New List(Of Object)
            If value IsNot Nothing Then result.Add(value)
            Return result
        End Function

        ''' <summary>A pipeline's output as a value: $null, the one item, or an array.</summary>
        Friend Function Unwrap(ByVal output As List(Of Object)) As Object
            If output.Count = 0 Then Return Nothing
            If output.Count = 1 Then Return output(0)
            Return output
        End Function

        Friend Function ToText(ByVal value As Object) As String
            If value Is Nothing Then Return ""
            If TypeOf value Is List(Of Object) Then Return String.Join(" ", DirectCast(value, List(Of Object)).Select(AddressOf ToText))
            ' PowerShell turns a date into text with the invariant culture's general pattern, with
            ' a two-digit month and a 24-hour clock; this stub uses a 12-hour pattern with AM/PM
            ' instead.
            If TypeOf value Is Date Then Return CDate(value).ToString("M/d/yyyy h:mm:ss tt", Globalization.CultureInfo.InvariantCulture)
            If TypeOf value Is IFormattable Then Return DirectCast(value, IFormattable).ToString(Nothing, Globalization.CultureInfo.InvariantCulture)
            Return value.ToString()
        End Function

        Friend Function ToBool(ByVal value As Object) As Boolean
            If value Is Nothing Then Return False
            If TypeOf value Is Boolean Then Return CBool(value)
            If TypeOf value Is String Then Return CStr(value).Length > 0
            If TypeOf value Is List(Of Object) Then
                Dim list As List(Of Object) = DirectCast(value, List(Of Object))
                Return list.Count > 1 OrElse (list.Count = 1 AndAlso ToBool(list(0)))
            End If
            If IsNumeric(value) Then Return CDbl(value) <> 0
            Return True
        End Function
    End Module

    Friend Class Interpreter
        Friend ReadOnly Tenant As New Tenant()
        Friend ReadOnly Variables As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
        Friend SessionImported As Boolean
        Friend MsolConnected As Boolean
        Friend ReadOnly Sessions As New List(Of PSObj)
        Private ReadOnly _script As String

        Friend Sub New(ByVal script As String)
            _script = script
        End Sub

        Friend Function Run() As List(Of Object)
            Dim output As New List(Of Object)
            ExecBlock(Parser.Parse(_script), output)
            Return output
        End Function

        Friend Sub ExecBlock(ByVal block As Node, ByVal output As List(Of Object))
            For Each statement As Node In block.Kids
                Try
                    Exec(statement, output)
                Catch ex As RuntimeException When ex.ErrorRecord.InvocationInfo.PositionMessage = ""
                    ex.SetPosition(statement.Line, Parser.LineText(_script, statement.Line))
                    Throw
                Catch ex As Exception When Not TypeOf ex Is RuntimeException
                    Dim inner As Exception = If(TypeOf ex Is TargetInvocationException AndAlso ex.InnerException IsNot Nothing, ex.InnerException, ex)
                    Dim wrapped As New RuntimeException(inner.Message)
                    wrapped.SetPosition(statement.Line, Parser.LineText(_script, statement.Line))
                    Throw wrapped
                End Try
            Next
        End Sub

        Private Sub Exec(ByVal node As Node, ByVal output As List(Of Object))
            Select Case node.Kind
                Case "assign"
                    Dim value As Object = Unwrap(RunStatement(node.Kids(1)))
                    If node.Text = "+=" Then value = Binary("+", Eval(node.Kids(0)), value)
                    Assign(node.Kids(0), value)
                Case "inc"
                    Assign(node.Kids(0), Binary("+", Eval(node.Kids(0)), 1))
                Case "if"
                    If ToBool(Unwrap(RunStatement(node.Kids(0)))) Then
                        ExecBlock(node.Kids(1), output)
                    ElseIf node.Kids.Count > 2 Then
                        ExecBlock(node.Kids(2), output)
                    End If
                Case "for"
                    Exec(node.Kids(0), output)
                    While ToBool(Unwrap(RunStatement(node.Kids(1))))
                        ExecBlock(node.Kids(3), output)
                        Exec(node.Kids(2), output)
                    End While
                Case Else
                    output.AddRange(RunStatement(node))
            End Select
        End Sub

        ''' <summary>Runs a statement and gives its output.</summary>
        Private Function RunStatement(ByVal node As Node) As List(Of Object)
            If node.Kind <> "pipe" Then
                Dim output As New List(Of Object)
                Exec(node, output)
                Return output
            End If
            Dim items As List(Of Object) = Nothing
            For Each element As Node In node.Kids
                If element.Kind = "cmd" Then
                    items = RunCommand(element, items)
                Else
                    items = New List(Of Object)(Engine.Items(Eval(element)))
                End If
            Next
            Return items
        End Function

        Private Sub Assign(ByVal target As Node, ByVal value As Object)
            If target.Kind = "var" Then
                Variables(target.Text) = value
            Else
                SetMember(Eval(target.Kids(0)), target.Text, value)
            End If
        End Sub

        ''' <summary>Runs a script block with $_ set to the item, and gives its output.</summary>
        Friend Function InvokeBlock(ByVal block As ScriptBlock, ByVal item As Object) As List(Of Object)
            Dim saved As Object = Nothing
            Dim hadSaved As Boolean = Variables.TryGetValue("_", saved)
            Variables("_") = item
            Try
                Dim output As New List(Of Object)
                ExecBlock(block.Body, output)
                Return output
            Finally
                If hadSaved Then Variables("_") = saved Else Variables.Remove("_")
            End Try
        End Function

        Friend Function Eval(ByVal node As Node) As Object
            Select Case node.Kind
                Case "const"
                    Return node.Value
                Case "var"
                    Select Case node.Text.ToLowerInvariant()
                        Case "true" : Return True
                        Case "false" : Return False
                        Case "null" : Return Nothing
                    End Select
                    Dim value As Object = Nothing
                    Variables.TryGetValue(node.Text, value)
                    Return value
                Case "expand"
                    Return String.Concat(node.Kids.Select(Function(k) ToText(Eval(k))))
                Case "member"
                    Return GetMember(Eval(node.Kids(0)), node.Text)
                Case "call"
                    Dim target As Object = Eval(node.Kids(0))
                    If target Is Nothing Then Throw New RuntimeException("You cannot call a method on a null-valued expression.")
                    Return CallMethod(target, target.GetType(), node.Text, node.Kids.Skip(1).Select(AddressOf Eval).ToArray())
                Case "static"
                    Dim type As Type = ResolveType(node.Kids(0).Text)
                    Dim args As Object() = node.Kids.Skip(1).Select(AddressOf Eval).ToArray()
                    ' For a non-COM argument this returns 0, whereas Marshal.ReleaseComObject
                    ' itself throws ArgumentException on an object that is not a COM object.
                    If node.Text.Equals("ReleaseComObject", StringComparison.OrdinalIgnoreCase) AndAlso args.Length = 1 AndAlso Not Runtime.InteropServices.Marshal.IsComObject(If(args(0), New Object())) Then Return 0
                    Return CallMethod(Nothing, type, node.Text, args)
                Case "bin"
                    Dim left As Object = Eval(node.Kids(0))
                    If node.Text = "-and" Then Return ToBool(left) AndAlso ToBool(Eval(node.Kids(1)))
                    If node.Text = "-or" Then Return ToBool(left) OrElse ToBool(Eval(node.Kids(1)))
                    Return Binary(node.Text.ToLowerInvariant(), left, Eval(node.Kids(1)))
                Case "not"
                    Return Not ToBool(Eval(node.Kids(0)))
                Case "array"
                    Return node.Kids.Select(AddressOf Eval).ToList()
                Case "paren"
                    Return Unwrap(RunStatement(node.Kids(0)))
                Case "sub"
                    Dim output As New List(Of Object)
                    ExecBlock(node.Kids(0), output)
                    Return output
                Case "hash"
                    Dim hash As New Hashtable(StringComparer.OrdinalIgnoreCase)
                    For i As Integer = 0 To node.Kids.Count - 1 Step 2
                        hash(ToText(Eval(node.Kids(i)))) = Unwrap(RunStatement(node.Kids(i + 1)))
                    Next
                    Return hash
                Case "sblock"
                    Return New ScriptBlock(node.Kids(0))
                Case "cast"
                    Dim value As Object = Eval(node.Kids(0))
                    If node.Text.Equals("array", StringComparison.OrdinalIgnoreCase) Then Return New List(Of Object)(Engine.Items(value))
                    Return Convert.ChangeType(value, ResolveType(node.Text), Globalization.CultureInfo.InvariantCulture)
            End Select
            Throw New RuntimeException("Unexpected token in expression or statement.")
        End Function

        Friend Shared Function Binary(ByVal op As String, ByVal left As Object, ByVal right As Object) As Object
            Select Case op
                Case "+"
                    If TypeOf left Is List(Of Object) Then Return DirectCast(left, List(Of Object)).Concat(Engine.Items(right)).ToList()
                    If left Is Nothing Then Return right
                    If TypeOf left Is String Then Return CStr(left) & ToText(right)
                    Return Number(CDec(left) + CDec(right))
                Case "-eq", "-ne", "-like", "-notlike", "-lt", "-le", "-gt", "-ge"
                    If TypeOf left Is List(Of Object) Then Return DirectCast(left, List(Of Object)).Where(Function(item) CBool(Binary(op, item, right))).ToList()
                    Select Case op
                        Case "-eq" : Return AreEqual(left, right)
                        Case "-ne" : Return Not AreEqual(left, right)
                        Case "-like" : Return IsLike(ToText(left), ToText(right))
                        Case "-notlike" : Return Not IsLike(ToText(left), ToText(right))
                    End Select
                    Dim order As Integer
                    If IsNumeric(left) AndAlso Not TypeOf left Is String AndAlso IsNumeric(right) Then
                        order = CDec(left).CompareTo(CDec(right))
                    ElseIf TypeOf left Is Date Then
                        order = CDate(left).CompareTo(CDate(right))
                    Else
                        order = String.Compare(ToText(left), ToText(right), StringComparison.OrdinalIgnoreCase)
                    End If
                    Return (op = "-lt" AndAlso order < 0) OrElse (op = "-le" AndAlso order <= 0) OrElse (op = "-gt" AndAlso order > 0) OrElse (op = "-ge" AndAlso order >= 0)
            End Select
            ' Operators other than + and the eight comparisons end here, such as -, *, -match or
            ' -contains, which PowerShell supports.
            Throw New RuntimeException("The operator '" & op & "' is not supported.")
        End Function

        Private Shared Function Number(ByVal value As Decimal) As Object
            If value = Decimal.Truncate(value) AndAlso Math.Abs(value) <= Integer.MaxValue Then Return CInt(value)
            If value = Decimal.Truncate(value) Then Return CLng(value)
            Return CDbl(value)
        End Function

        ''' <summary>-eq: the right side is converted to the left side's type; text without case.</summary>
        Private Shared Function AreEqual(ByVal left As Object, ByVal right As Object) As Boolean
            If left Is Nothing OrElse right Is Nothing Then Return left Is Nothing AndAlso right Is Nothing
            If TypeOf left Is Boolean Then Return CBool(left) = ToBool(right)
            If IsNumeric(left) AndAlso Not TypeOf left Is String Then Return IsNumeric(right) AndAlso CDec(left) = CDec(right)
            Return String.Equals(ToText(left), ToText(right), StringComparison.OrdinalIgnoreCase)
        End Function

        Friend Shared Function IsLike(ByVal text As String, ByVal pattern As String) As Boolean
            ' Only * and ? are wildcards; brackets are escaped and match literally, whereas -like
            ' treats [abc] as a character set.
            Dim regex As String = "^" & Global.System.Text.RegularExpressions.Regex.Escape(pattern).Replace("\*", ".*").Replace("\?", ".") & "$"
            Return Global.System.Text.RegularExpressions.Regex.IsMatch(text, regex, Global.System.Text.RegularExpressions.RegexOptions.IgnoreCase Or Global.System.Text.RegularExpressions.RegexOptions.Singleline)
        End Function

        ''' <summary>A property of an object: $null on $null or when missing; of every item of an array.</summary>
        Friend Shared Function GetMember(ByVal target As Object, ByVal name As String) As Object
            If target Is Nothing Then Return Nothing
            If TypeOf target Is PSObj Then Return DirectCast(target, PSObj)(name)
            If TypeOf target Is IDictionary AndAlso DirectCast(target, IDictionary).Contains(name) Then Return DirectCast(target, IDictionary)(name)
            If TypeOf target Is List(Of Object) Then
                Dim list As List(Of Object) = DirectCast(target, List(Of Object))
                If name.Equals("Count", StringComparison.OrdinalIgnoreCase) OrElse name.Equals("Length", StringComparison.OrdinalIgnoreCase) Then Return list.Count
                Return Unwrap(list.SelectMany(Function(item) Engine.Items(GetMember(item, name))).ToList())
            End If
            Dim flags As BindingFlags = BindingFlags.Public Or BindingFlags.Instance Or BindingFlags.IgnoreCase
            Dim prop As PropertyInfo = target.GetType().GetProperty(name, flags)
            If prop IsNot Nothing AndAlso prop.GetIndexParameters().Length = 0 Then Return prop.GetValue(target)
            Dim field As FieldInfo = target.GetType().GetField(name, flags)
            If field IsNot Nothing Then Return field.GetValue(target)
            If name.Equals("Count", StringComparison.OrdinalIgnoreCase) Then Return 1
            Return Nothing
        End Function

        Private Shared Sub SetMember(ByVal target As Object, ByVal name As String, ByVal value As Object)
            If target Is Nothing Then Throw New RuntimeException("The property '" & name & "' cannot be found on this object. Verify that the property exists and can be set.")
            If TypeOf target Is PSObj Then
                Dim obj As PSObj = DirectCast(target, PSObj)
                ' Setting a name the object lacks adds a new property, whereas PowerShell throws
                ' when assigning a property that a custom object does not have.
                obj(If(obj.Has(name), obj.RealName(name), name)) = value
                Return
            End If
            If TypeOf target Is IDictionary Then
                DirectCast(target, IDictionary)(name) = value
                Return
            End If
            Dim prop As PropertyInfo = target.GetType().GetProperty(name, BindingFlags.Public Or BindingFlags.Instance Or BindingFlags.IgnoreCase)
            If prop Is Nothing OrElse Not prop.CanWrite Then Throw New RuntimeException("The property '" & name & "' cannot be found on this object. Verify that the property exists and can be set.")
            prop.SetValue(target, ConvertTo(value, prop.PropertyType))
        End Sub

        Private Shared Function ConvertTo(ByVal value As Object, ByVal type As Type) As Object
            If value Is Nothing OrElse type.IsInstanceOfType(value) Then Return value
            If type Is GetType(Boolean) Then Return ToBool(value)
            If type Is GetType(String) Then Return ToText(value)
            Return Convert.ChangeType(value, type, Globalization.CultureInfo.InvariantCulture)
        End Function

        ''' <summary>Calls a method by name without regard to case, picking the overload whose
        ''' parameter count fits.</summary>
        Friend Shared Function CallMethod(ByVal target As Object, ByVal type As Type, ByVal name As String, ByVal args As Object()) As Object
            Dim flags As BindingFlags = BindingFlags.Public Or If(target Is Nothing, BindingFlags.Static, BindingFlags.Instance)
            ' The first overload with the right count wins, regardless of argument types, whereas
            ' PowerShell picks the overload whose parameter types fit the arguments best.
            Dim method As MethodInfo = type.GetMethods(flags).FirstOrDefault(Function(m) m.Name.Equals(name, StringComparison.OrdinalIgnoreCase) AndAlso m.GetParameters().Length = args.Length)
            If method Is Nothing Then Throw New RuntimeException("Method invocation failed because [" & type.FullName & "] does not contain a method named '" & name & "'.")
            Dim parameters As ParameterInfo() = method.GetParameters()
            Dim converted As Object() = args.Select(Function(a, i) ConvertTo(a, parameters(i).ParameterType)).ToArray()
            Try
                Return method.Invoke(target, converted)
            Catch ex As TargetInvocationException
                Throw New RuntimeException("Exception calling """ & name & """: """ & ex.InnerException.Message & """")
            End Try
        End Function

        ''' <summary>A .NET type by its full name, without regard to case, from the loaded assemblies.</summary>
        Friend Shared Function ResolveType(ByVal name As String) As Type
            Dim found As Type = AppDomain.CurrentDomain.GetAssemblies().Select(Function(a) a.GetType(name, False, True)).FirstOrDefault(Function(t) t IsNot Nothing)
            ' Only a full name or one after System. is found; PowerShell's type accelerators, such
            ' as int or hashtable, fail here with the error below.
            If found Is Nothing Then found = Type.GetType("System." & name, False, True)
            If found Is Nothing Then Throw New RuntimeException("Unable to find type [" & name & "].")
            Return found
        End Function

        ''' <summary>Runs a command with its arguments bound; an Office 365 error is written and the
        ''' command gives nothing.</summary>
        Friend Function RunCommand(ByVal node As Node, ByVal input As List(Of Object)) As List(Of Object)
            Dim info As CmdletInfo = Cmdlets.Find(node.Text, Me)
            Dim c As New CmdCall(info, Me, input)
            Dim args As List(Of Node) = node.Kids
            Dim positional As Integer = 0
            Dim i As Integer = 0
            While i < args.Count
                Dim arg As Node = args(i)
                If arg.Kind = "param" Then
                    Dim name As String = info.Resolve(arg.Text)
                    If arg.Kids.Count > 0 Then
                        c.Bound(name) = Eval(arg.Kids(0))
                    ElseIf info.IsSwitch(name) Then
                        c.Bound(name) = True
                    ElseIf i + 1 < args.Count AndAlso args(i + 1).Kind <> "param" Then
                        i += 1
                        c.Bound(name) = Eval(args(i))
                    Else
                        Throw New ParameterBindingException("Missing an argument for parameter '" & name & "'. Specify a parameter of the required type and try again.")
                    End If
                Else
                    Dim value As Object = Eval(arg)
                    If positional >= info.Positional.Length Then Throw New ParameterBindingException("A positional parameter cannot be found that accepts argument '" & ToText(value) & "'.")
                    c.Bound(info.Positional(positional)) = value
                    positional += 1
                End If
                i += 1
            End While
            Try
                Return info.Run(c).ToList()
            Catch ex As CmdletError
                ' The error goes to the process's standard error rather than to the pipeline's
                ' error stream or $Error, and $ErrorActionPreference is not consulted.
                Console.Error.WriteLine(node.Text & " : " & ex.Message)
                Return New List(Of Object)
            End Try
        End Function
    End Class

End Namespace

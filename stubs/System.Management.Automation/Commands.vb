' Stand-in for Windows PowerShell (see Api.vb): the command table, parameter binding and the
' built-in commands that the program's scripts use, with the Out-String layout its parsers read.
Imports System.Collections

Namespace System.Management.Automation

    Friend Delegate Function CmdletBody(ByVal c As CmdCall) As IEnumerable(Of Object)

    Friend Class CmdletInfo
        Friend ReadOnly Name As String
        Friend ReadOnly Parameters As New List(Of String)
        Friend ReadOnly Switches As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
        Friend ReadOnly Positional As String()
        Friend ReadOnly Body As CmdletBody
        ''' <summary>"exchange" (needs the imported session), "msol" (needs Connect-MsolService) or "".</summary>
        Friend ReadOnly Service As String

        Friend Sub New(ByVal name As String, ByVal parameters As String, ByVal positional As String, ByVal body As CmdletBody, ByVal service As String)
            Me.Name = name
            For Each p As String In parameters.Split({" "c}, StringSplitOptions.RemoveEmptyEntries)
                If p.StartsWith("!") Then Switches.Add(p.Substring(1))
                Me.Parameters.Add(p.TrimStart("!"c))
            Next
            Me.Positional = positional.Split({" "c}, StringSplitOptions.RemoveEmptyEntries)
            Me.Body = body
            Me.Service = service
        End Sub

        ''' <summary>A parameter by its name or a unique beginning of it, without regard to case.</summary>
        Friend Function Resolve(ByVal typed As String) As String
            Dim exact As String = Parameters.FirstOrDefault(Function(p) p.Equals(typed, StringComparison.OrdinalIgnoreCase))
            If exact IsNot Nothing Then Return exact
            Dim matches As List(Of String) = Parameters.Where(Function(p) p.StartsWith(typed, StringComparison.OrdinalIgnoreCase)).ToList()
            If matches.Count = 1 Then Return matches(0)
            If matches.Count > 1 Then Throw New ParameterBindingException("Parameter cannot be processed because the parameter name '" & typed & "' is ambiguous. Possible matches include: -" & String.Join(" -", matches) & ".")
            Throw New ParameterBindingException("A parameter cannot be found that matches parameter name '" & typed & "'.")
        End Function

        Friend Function IsSwitch(ByVal name As String) As Boolean
            Return Switches.Contains(name)
        End Function

        Friend Function Run(ByVal c As CmdCall) As IEnumerable(Of Object)
            If Service = "msol" AndAlso Not c.Host.MsolConnected Then Throw New CmdletError("You must call the Connect-MsolService cmdlet before calling any other cmdlets.")
            Return Body(c)
        End Function
    End Class

    ''' <summary>One call of a command: its bound parameters and its pipeline input.</summary>
    Friend Class CmdCall
        Friend ReadOnly Info As CmdletInfo
        Friend ReadOnly Host As Interpreter
        Friend ReadOnly Input As List(Of Object)
        Friend ReadOnly Bound As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)

        Friend Sub New(ByVal info As CmdletInfo, ByVal host As Interpreter, ByVal input As List(Of Object))
            Me.Info = info
            Me.Host = host
            Me.Input = If(input, New List(Of Object))
        End Sub

        Friend ReadOnly Property Tenant As Tenant
            Get
                Return Host.Tenant
            End Get
        End Property

        Friend Function Has(ByVal name As String) As Boolean
            Return Bound.ContainsKey(name)
        End Function

        Friend Function Value(ByVal name As String) As Object
            Return If(Bound.ContainsKey(name), Bound(name), Nothing)
        End Function

        Friend Function Text(ByVal name As String) As String
            Return ToText(Value(name))
        End Function

        Friend Function Flag(ByVal name As String) As Boolean
            Return ToBool(Value(name))
        End Function

        ''' <summary>A mandatory parameter: missing, $null or empty is a binding error.</summary>
        Friend Function Required(ByVal name As String) As Object
            If Not Has(name) Then Throw New ParameterBindingException("Cannot process command because of one or more missing mandatory parameters: " & name & ".")
            If Value(name) Is Nothing Then Throw New ParameterBindingException("Cannot validate argument on parameter '" & name & "'. The argument is null. Provide a valid value for the argument, and then try running the command again.")
            If Text(name) = "" Then Throw New ParameterBindingException("Cannot bind argument to parameter '" & name & "' because it is an empty string.")
            Return Value(name)
        End Function

        ''' <summary>The parameter's value, or else one value from each pipeline item: the item's
        ''' property of that name, or the item itself.</summary>
        Friend Function PerItem(ByVal name As String) As List(Of Object)
            If Has(name) Then Return New List(Of Object) From {Required(name)}
            If Input.Count = 0 Then Required(name)
            Return Input.Select(Function(item) If(TypeOf item Is PSObj AndAlso DirectCast(item, PSObj).Has(name), DirectCast(item, PSObj)(name), item)).ToList()
        End Function
    End Class

    Partial Friend Class Cmdlets
        Private Shared ReadOnly Table As New Dictionary(Of String, CmdletInfo)(StringComparer.OrdinalIgnoreCase)
        ''' <summary>
        ''' Only these six aliases exist here; PowerShell's others, such as % and ? or gci, give
        ''' CommandNotFoundException in this stub.
        ''' </summary>
        Private Shared ReadOnly Aliases As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase) From {
            {"echo", "Write-Output"}, {"ft", "Format-Table"}, {"fl", "Format-List"}, {"select", "Select-Object"}, {"where", "Where-Object"}, {"foreach", "ForEach-Object"}}

        Shared Sub New()
            Add("Write-Output", "InputObject", "InputObject", Function(c) Items(c.Value("InputObject")).Concat(c.Input))
            ' Out-String takes no -Width or -Stream here, and the layout below is fixed at 120
            ' characters.
            Add("Out-String", "", "", Function(c) {Format.OutString(c.Input)})
            Add("Out-Null", "", "", Function(c) New Object() {})
            Add("Format-Table", "Property", "Property", Function(c) FormatAs(c, False))
            Add("Format-List", "Property", "Property", Function(c) FormatAs(c, True))
            ' Only -Property and -ExpandProperty exist here, so Select-Object's -First, -Last and
            ' -Unique are rejected as unknown parameters.
            Add("Select-Object", "Property ExpandProperty", "Property", AddressOf SelectObject)
            Add("Where-Object", "FilterScript", "FilterScript", Function(c) c.Input.Where(Function(item) ToBool(Unwrap(c.Host.InvokeBlock(Block(c, "FilterScript"), item)))).ToList())
            ' Only -Process is bound; ForEach-Object's -Begin, -End and member-name forms fail
            ' here as unknown parameters.
            Add("ForEach-Object", "Process", "Process", Function(c) c.Input.SelectMany(Function(item) c.Host.InvokeBlock(Block(c, "Process"), item)).ToList())
            Add("Export-Csv", "Path !NoTypeInformation", "Path", AddressOf ExportCsv)
            Add("Import-Csv", "Path", "Path", AddressOf ImportCsv)
            Add("Start-Sleep", "Seconds", "Seconds", AddressOf StartSleep)
            Add("Get-Item", "LiteralPath", "", AddressOf GetItem)
            Add("Remove-Item", "Path", "Path", AddressOf RemoveItem)
            Add("New-Object", "TypeName ArgumentList ComObject", "TypeName ArgumentList", AddressOf NewObject)
            Add("ConvertTo-SecureString", "String !AsPlainText !Force", "String", AddressOf ConvertToSecureString)
            Add("Import-Module", "Name", "Name", AddressOf ImportModule)
            Add("New-PSSession", "ConfigurationName ConnectionUri Credential Authentication !AllowRedirection", "", AddressOf NewPSSession)
            Add("Import-PSSession", "Session !AllowClobber", "Session", AddressOf ImportPSSession)
            Add("Get-PSSession", "", "", Function(c) c.Host.Sessions.ToList())
            Add("Remove-PSSession", "Session", "Session", AddressOf RemovePSSession)
            Add("Connect-MsolService", "Credential", "", AddressOf ConnectMsolService)
            Add("Out-GridView", "Title", "", AddressOf OutGridView)
            AddOffice365()
        End Sub

        Private Shared Sub Add(ByVal name As String, ByVal parameters As String, ByVal positional As String, ByVal body As CmdletBody, Optional ByVal service As String = "")
            Table(name) = New CmdletInfo(name, parameters, positional, body, service)
        End Sub

        ''' <summary>A command by name or alias; an Exchange cmdlet only once the session is imported.</summary>
        Friend Shared Function Find(ByVal name As String, ByVal host As Interpreter) As CmdletInfo
            Dim info As CmdletInfo = Nothing
            If Aliases.ContainsKey(name) Then name = Aliases(name)
            If Not Table.TryGetValue(name, info) OrElse (info.Service = "exchange" AndAlso Not host.SessionImported) Then Throw New CommandNotFoundException(name)
            Return info
        End Function

        Private Shared Function Block(ByVal c As CmdCall, ByVal name As String) As ScriptBlock
            If Not TypeOf c.Value(name) Is ScriptBlock Then Throw New ParameterBindingException("Cannot bind parameter '" & name & "'. A script block is required.")
            Return DirectCast(c.Value(name), ScriptBlock)
        End Function

        Private Shared Function FormatAs(ByVal c As CmdCall, ByVal isList As Boolean) As IEnumerable(Of Object)
            Dim data As New FormatData With {.IsList = isList}
            If c.Has("Property") Then data.Properties = Items(c.Value("Property")).Select(AddressOf ToText).ToList()
            data.Items.AddRange(c.Input)
            Return {data}
        End Function

        Private Shared Function SelectObject(ByVal c As CmdCall) As IEnumerable(Of Object)
            If c.Has("ExpandProperty") Then Return c.Input.SelectMany(Function(item) Items(Interpreter.GetMember(item, c.Text("ExpandProperty")))).ToList()
            Dim result As New List(Of Object)
            For Each item As Object In c.Input
                Dim selected As New PSObj("Selected")
                For Each spec As Object In Items(c.Value("Property"))
                    If TypeOf spec Is IDictionary Then
                        Dim hash As IDictionary = DirectCast(spec, IDictionary)
                        Dim expression As Object = If(hash("expression"), hash("e"))
                        ' Calculated properties take the keys name, n, label, expression and e;
                        ' PowerShell also accepts l for the label, which gives an empty name here.
                        selected(ToText(If(hash("name"), If(hash("n"), hash("label"))))) = If(TypeOf expression Is ScriptBlock, Unwrap(c.Host.InvokeBlock(DirectCast(expression, ScriptBlock), item)), Interpreter.GetMember(item, ToText(expression)))
                    Else
                        Dim name As String = ToText(spec)
                        If TypeOf item Is PSObj AndAlso DirectCast(item, PSObj).Has(name) Then name = DirectCast(item, PSObj).RealName(name)
                        selected(name) = Interpreter.GetMember(item, name)
                    End If
                Next
                result.Add(selected)
            Next
            Return result
        End Function

        Private Shared Function CsvField(ByVal value As Object) As String
            Return """" & ToText(value).Replace("""", """""") & """"
        End Function

        Private Shared Function ExportCsv(ByVal c As CmdCall) As IEnumerable(Of Object)
            Dim lines As New List(Of String)
            ' Input that is not a PSObj is dropped, whereas Export-Csv writes the properties of
            ' any object it receives.
            Dim rows As List(Of PSObj) = c.Input.OfType(Of PSObj).ToList()
            If rows.Count > 0 Then
                ' The type line names the stub's kind, not a full .NET type name as Export-Csv
                ' writes.
                If Not c.Flag("NoTypeInformation") Then lines.Add("#TYPE " & rows(0).Kind)
                lines.Add(String.Join(",", rows(0).Names.Select(AddressOf CsvField)))
                lines.AddRange(rows.Select(Function(r) String.Join(",", rows(0).Names.Select(Function(n) CsvField(r(n))))))
            End If
            IO.File.WriteAllText(c.Text("Path"), String.Concat(lines.Select(Function(l) l & vbCrLf)))
            Return New Object() {}
        End Function

        ''' <summary>Splits CSV text into rows of fields: quoted fields, doubled quotes.</summary>
        Friend Shared Function ParseCsv(ByVal text As String, ByVal separators As String) As List(Of List(Of String))
            Dim rows As New List(Of List(Of String))
            For Each line As String In text.Replace(vbCr, "").Split(CChar(vbLf))
                If line.Trim() = "" Then Continue For
                Dim fields As New List(Of String)
                Dim field As New Global.System.Text.StringBuilder()
                Dim quoted As Boolean = False
                For i As Integer = 0 To line.Length - 1
                    Dim ch As Char = line(i)
                    If ch = """"c AndAlso quoted AndAlso i + 1 < line.Length AndAlso line(i + 1) = """"c Then
                        field.Append(ch)
                        i += 1
                    ElseIf ch = """"c Then
                        quoted = Not quoted
                    ElseIf Not quoted AndAlso separators.IndexOf(ch) >= 0 Then
                        fields.Add(field.ToString())
                        field.Clear()
                    Else
                        field.Append(ch)
                    End If
                Next
                fields.Add(field.ToString())
                rows.Add(fields)
            Next
            Return rows
        End Function

        Private Shared Function ImportCsv(ByVal c As CmdCall) As IEnumerable(Of Object)
            Dim path As String = ToText(c.Required("Path"))
            If Not IO.File.Exists(path) Then Throw New CmdletError("Could not find file '" & path & "'.")
            Dim rows As List(Of List(Of String)) = ParseCsv(IO.File.ReadAllText(path), ",").Where(Function(r) Not r(0).StartsWith("#TYPE")).ToList()
            Dim result As New List(Of Object)
            For Each row As List(Of String) In rows.Skip(1)
                Dim obj As New PSObj("CSV")
                For i As Integer = 0 To rows(0).Count - 1
                    obj(rows(0)(i)) = If(i < row.Count, row(i), Nothing)
                Next
                result.Add(obj)
            Next
            Return result
        End Function

        Private Shared Function StartSleep(ByVal c As CmdCall) As IEnumerable(Of Object)
            Threading.Thread.Sleep(CInt(CDbl(c.Required("Seconds")) * 1000))
            Return New Object() {}
        End Function

        Private Shared Function GetItem(ByVal c As CmdCall) As IEnumerable(Of Object)
            Dim path As String = ToText(c.Required("LiteralPath"))
            ' Only files are found; a directory gives this not-found error, unlike Get-Item, and
            ' the result is a PSObj with four properties instead of a FileInfo.
            If Not IO.File.Exists(path) Then Throw New CmdletError("Cannot find path '" & path & "' because it does not exist.")
            Dim file As New IO.FileInfo(path)
            Dim item As New PSObj("FileInfo")
            item("Name") = file.Name
            item("BaseName") = IO.Path.GetFileNameWithoutExtension(file.Name)
            item("FullName") = file.FullName
            item("Length") = file.Length
            Return {item}
        End Function

        Private Shared Function RemoveItem(ByVal c As CmdCall) As IEnumerable(Of Object)
            Dim path As String = ToText(c.Required("Path"))
            ' Only paths on the variable: drive are removed; any file path gives the not-found
            ' error, whereas Remove-Item deletes files.
            If Not path.StartsWith("variable:", StringComparison.OrdinalIgnoreCase) OrElse Not c.Host.Variables.Remove(path.Substring(9)) Then Throw New CmdletError("Cannot find path '" & path & "' because it does not exist.")
            Return New Object() {}
        End Function

        ''' <summary>A .NET object by type name, or with -ComObject the class whose ProgId fits.</summary>
        Private Shared Function NewObject(ByVal c As CmdCall) As IEnumerable(Of Object)
            If c.Has("ComObject") Then
                Dim progId As String = c.Text("ComObject")
                ' The ProgId is looked up among the types of loaded assemblies, not in the COM
                ' registration that New-Object -ComObject uses.
                Dim found As Type = AppDomain.CurrentDomain.GetAssemblies().SelectMany(Function(a) a.GetTypes()).FirstOrDefault(Function(t) t.GetCustomAttributes(GetType(Runtime.InteropServices.ProgIdAttribute), False).Cast(Of Runtime.InteropServices.ProgIdAttribute).Any(Function(p) p.Value.Equals(progId, StringComparison.OrdinalIgnoreCase)))
                If found Is Nothing Then Throw New CmdletError("Retrieving the COM class factory for component with CLSID {" & progId & "} failed: Class not registered.")
                Return {Activator.CreateInstance(found, True)}
            End If
            Dim type As Type = Interpreter.ResolveType(ToText(c.Required("TypeName")))
            Return {Activator.CreateInstance(type, Items(c.Value("ArgumentList")).ToArray())}
        End Function

        Private Shared Function ConvertToSecureString(ByVal c As CmdCall) As IEnumerable(Of Object)
            Dim secure As New Security.SecureString()
            ' -AsPlainText and -Force are ignored and the text is always taken as plain, whereas
            ' ConvertTo-SecureString without -AsPlainText expects an encrypted standard string.
            For Each ch As Char In ToText(c.Required("String"))
                secure.AppendChar(ch)
            Next
            Return {secure}
        End Function

        Private Shared Sub CheckScriptsEnabled(ByVal what As String)
            If ScriptsDisabled() Then Throw New CmdletInvocationException("File " & what & " cannot be loaded because running scripts is disabled on this system.")
        End Sub

        Private Shared Function ImportModule(ByVal c As CmdCall) As IEnumerable(Of Object)
            CheckScriptsEnabled("MSOnline.psm1")
            ' Any module but MSOnline is reported as not found, without any search of module
            ' directories as Import-Module does.
            If Not c.Text("Name").Equals("MSOnline", StringComparison.OrdinalIgnoreCase) Then Throw New CmdletError("The specified module '" & c.Text("Name") & "' was not loaded because no valid module file was found in any module directory.")
            Return New Object() {}
        End Function

        ''' <summary>Is the credential one of the tenant's admin accounts?</summary>
        Private Shared Function SignIn(ByVal c As CmdCall) As Boolean
            Dim credential As PSCredential = TryCast(c.Required("Credential"), PSCredential)
            If credential Is Nothing Then Throw New ParameterBindingException("Cannot bind parameter 'Credential'. The value is not a PSCredential.")
            Dim password As String = New Net.NetworkCredential("", credential.Password).Password
            Return c.Tenant.OfKind("Admin").Any(Function(a) a.Text("Name").Equals(credential.UserName, StringComparison.OrdinalIgnoreCase) AndAlso a.Text("Password") = password)
        End Function

        Private Shared Function NewPSSession(ByVal c As CmdCall) As IEnumerable(Of Object)
            If Not SignIn(c) Then Throw New CmdletError("[ps.outlook.com] Connecting to remote server ps.outlook.com failed with the following error message : Access is denied.")
            Dim session As New PSObj("PSSession")
            session("Id") = c.Host.Sessions.Count + 1
            session("Name") = "Session" & session("Id").ToString()
            ' ComputerName is fixed, and -ConnectionUri and -Authentication are not read, so any
            ' URI opens the same session once the admin sign-in passes.
            session("ComputerName") = "ps.outlook.com"
            session("State") = "Opened"
            session("ConfigurationName") = c.Text("ConfigurationName")
            c.Host.Sessions.Add(session)
            Return {session}
        End Function

        Private Shared Function ImportPSSession(ByVal c As CmdCall) As IEnumerable(Of Object)
            Dim session As PSObj = TryCast(c.Required("Session"), PSObj)
            CheckScriptsEnabled("tmp_Exchange.psm1")
            If session Is Nothing OrElse session.Text("State") <> "Opened" Then Throw New ParameterBindingException("Cannot validate argument on parameter 'Session'. The session is not open.")
            ' Unlike Import-PSSession, no proxy commands are made; this flag alone lets Find
            ' return the command table's Exchange entries for this interpreter.
            c.Host.SessionImported = True
            Return {PSObj.Make("PSModuleInfo", "Name", "tmp_Exchange")}
        End Function

        Private Shared Function RemovePSSession(ByVal c As CmdCall) As IEnumerable(Of Object)
            For Each session As PSObj In c.PerItem("Session").OfType(Of PSObj)()
                session("State") = "Closed"
                c.Host.Sessions.Remove(session)
            Next
            c.Host.SessionImported = False
            Return New Object() {}
        End Function

        Private Shared Function ConnectMsolService(ByVal c As CmdCall) As IEnumerable(Of Object)
            If Not SignIn(c) Then Throw New CmdletError("Authentication Error: Bad username or password.")
            c.Host.MsolConnected = True
            Return New Object() {}
        End Function

        Private Shared Function OutGridView(ByVal c As CmdCall) As IEnumerable(Of Object)
            Dim window As New GridWindow(If(c.Text("Title") = "", "Out-GridView", c.Text("Title")))
            Dim objects As List(Of PSObj) = c.Input.Select(Function(item) If(TryCast(item, PSObj), PSObj.Make("Value", "Value", item))).ToList()
            Dim names As List(Of String) = objects.SelectMany(Function(o) o.Names).Distinct(StringComparer.OrdinalIgnoreCase).ToList()
            window.Fill(names, objects.Select(Function(o) names.Select(Function(n) Format.Display(o(n))).ToArray()))
            window.Show()
            Return New Object() {}
        End Function
    End Class

    ''' <summary>Out-String: strings one a line; objects as a table (Format-Table, or up to 4
    ''' properties) or a list (Format-List, or 5 or more); lines end in CR LF.</summary>
    Friend Module Format
        Private Const LineWidth As Integer = 120

        Friend Function Display(ByVal value As Object) As String
            If TypeOf value Is List(Of Object) Then Return "{" & String.Join(", ", DirectCast(value, List(Of Object)).Select(AddressOf ToText)) & "}"
            Return ToText(value)
        End Function

        Friend Function OutString(ByVal items As List(Of Object)) As String
            Dim lines As New List(Of String)
            Dim i As Integer = 0
            While i < items.Count
                Dim data As FormatData = TryCast(items(i), FormatData)
                Dim obj As PSObj = TryCast(items(i), PSObj)
                If data IsNot Nothing Then
                    Dim objects As List(Of PSObj) = data.Items.OfType(Of PSObj).ToList()
                    lines.AddRange(data.Items.Where(Function(o) Not TypeOf o Is PSObj).Select(AddressOf ToText))
                    If objects.Count > 0 Then Layout(lines, objects, If(data.Properties, objects(0).Names), data.IsList)
                    i += 1
                ElseIf obj IsNot Nothing Then
                    Dim group As List(Of PSObj) = items.Skip(i).TakeWhile(Function(o) TypeOf o Is PSObj AndAlso DirectCast(o, PSObj).Names.SequenceEqual(obj.Names)).Cast(Of PSObj).ToList()
                    Layout(lines, group, obj.Names, obj.Names.Count >= 5)
                    i += group.Count
                Else
                    If items(i) IsNot Nothing Then lines.Add(ToText(items(i)))
                    i += 1
                End If
            End While
            Return String.Concat(lines.Select(Function(l) l & vbCrLf))
        End Function

        Private Sub Layout(ByVal lines As List(Of String), ByVal objects As List(Of PSObj), ByVal names As List(Of String), ByVal isList As Boolean)
            lines.Add("")
            If isList Then
                Dim width As Integer = names.Max(Function(n) n.Length)
                For Each obj As PSObj In objects
                    lines.AddRange(names.Select(Function(n) n.PadRight(width) & " : " & Display(obj(n))))
                    lines.Add("")
                Next
            Else
                Dim share As Integer = LineWidth \ names.Count
                lines.Add(Row(names, share))
                lines.Add(Row(names.Select(Function(n) New String("-"c, n.Length)).ToList(), share))
                lines.AddRange(objects.Select(Function(obj) Row(names.Select(Function(n) Display(obj(n))).ToList(), share)))
                lines.Add("")
            End If
            lines.Add("")
        End Sub

        ''' <summary>A table row: each cell cut to its share (ending in "...") and padded, but the last.</summary>
        Private Function Row(ByVal cells As List(Of String), ByVal share As Integer) As String
            Dim text As New Global.System.Text.StringBuilder()
            For i As Integer = 0 To cells.Count - 1
                Dim cell As String = cells(i).Replace(vbCr, "").Replace(vbLf, " ")
                If cell.Length > share - 1 Then cell = cell.Substring(0, share - 4) & "..."
                text.Append(If(i < cells.Count - 1, cell.PadRight(share), cell))
            Next
            Return text.ToString()
        End Function
    End Module

End Namespace

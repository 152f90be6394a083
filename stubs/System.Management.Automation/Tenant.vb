' Stand-in for Office 365 (part of the stand-in for Windows PowerShell, see Api.vb): the tenant is
' one XML file of property bags. Its path is the environment variable O365_TENANT, else tenant.xml
' beside this assembly.
Imports System.Xml.Linq

Namespace System.Management.Automation

    ''' <summary>A PowerShell object: named properties in order, names case-insensitive.</summary>
    Friend Class PSObj
        Friend Kind As String
        Friend ReadOnly Names As New List(Of String)
        Private ReadOnly _values As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)

        Friend Sub New(ByVal kind As String)
            Me.Kind = kind
        End Sub

        Default Friend Property Item(ByVal name As String) As Object
            Get
                Dim value As Object = Nothing
                _values.TryGetValue(name, value)
                Return value
            End Get
            Set(ByVal value As Object)
                If Not _values.ContainsKey(name) Then Names.Add(name)
                _values(name) = value
            End Set
        End Property

        ''' <summary>A new object from name and value pairs.</summary>
        Friend Shared Function Make(ByVal kind As String, ByVal ParamArray pairs As Object()) As PSObj
            Dim obj As New PSObj(kind)
            For i As Integer = 0 To pairs.Length - 1 Step 2
                obj(CStr(pairs(i))) = pairs(i + 1)
            Next
            Return obj
        End Function

        Friend Function Has(ByVal name As String) As Boolean
            Return _values.ContainsKey(name)
        End Function

        ''' <summary>The name under which the property is stored, in its own case.</summary>
        Friend Function RealName(ByVal name As String) As String
            Return Names.First(Function(n) String.Equals(n, name, StringComparison.OrdinalIgnoreCase))
        End Function

        Friend Function Text(ByVal name As String) As String
            Return If(Me(name), "").ToString()
        End Function

        Friend Function List(ByVal name As String) As List(Of Object)
            Dim value As Object = Me(name)
            If TypeOf value Is List(Of Object) Then Return DirectCast(value, List(Of Object))
            Dim result As New List(Of Object)
            If value IsNot Nothing Then result.Add(value)
            Me(name) = result
            Return result
        End Function

        Friend Function Flag(ByVal name As String) As Boolean
            Return TypeOf Me(name) Is Boolean AndAlso CBool(Me(name))
        End Function

        Public Overrides Function ToString() As String
            If Has("Name") Then Return Text("Name")
            Return If(Names.Count > 0, Text(Names(0)), "")
        End Function
    End Class

    ''' <summary>The tenant: every record of the XML file, read at the start of a run and written
    ''' back at its end when something changed.</summary>
    Friend Class Tenant
        Friend ReadOnly Records As New List(Of PSObj)
        Friend Changed As Boolean
        Private ReadOnly _path As String

        Friend Sub New()
            _path = Environment.GetEnvironmentVariable("O365_TENANT")
            If String.IsNullOrEmpty(_path) Then _path = IO.Path.Combine(IO.Path.GetDirectoryName(GetType(Tenant).Assembly.Location), "tenant.xml")
            For Each element As XElement In XDocument.Load(_path).Root.Elements()
                Dim record As New PSObj(element.Name.LocalName)
                For Each p As XElement In element.Elements()
                    Select Case CStr(p.Attribute("type"))
                        Case "bool" : record(p.Name.LocalName) = CBool(p.Value)
                        Case "int" : record(p.Name.LocalName) = CLng(p.Value)
                        Case "date" : record(p.Name.LocalName) = Date.Parse(p.Value, Globalization.CultureInfo.InvariantCulture)
                        Case "list" : record(p.Name.LocalName) = p.Elements().Select(Function(v) CObj(v.Value)).ToList()
                        Case Else : record(p.Name.LocalName) = p.Value
                    End Select
                Next
                Records.Add(record)
            Next
        End Sub

        Friend Sub Save()
            If Not Changed Then Exit Sub
            Dim root As New XElement("Tenant")
            For Each record As PSObj In Records
                Dim element As New XElement(record.Kind)
                For Each name As String In record.Names
                    Dim value As Object = record(name)
                    If value Is Nothing Then Continue For
                    Dim p As New XElement(name)
                    If TypeOf value Is List(Of Object) Then
                        p.SetAttributeValue("type", "list")
                        For Each v As Object In DirectCast(value, List(Of Object))
                            p.Add(New XElement("v", v))
                        Next
                    ElseIf TypeOf value Is Boolean Then
                        p.SetAttributeValue("type", "bool")
                        p.Value = value.ToString()
                    ElseIf TypeOf value Is Long Then
                        p.SetAttributeValue("type", "int")
                        p.Value = value.ToString()
                    ElseIf TypeOf value Is Date Then
                        p.SetAttributeValue("type", "date")
                        p.Value = CDate(value).ToString("s")
                    Else
                        ' Integer, Double and other types get no type attribute, so they reload as
                        ' strings, because the loader converts only bool, int, date and list;
                        ' Office 365 keeps a property's type.
                        p.Value = value.ToString()
                    End If
                    element.Add(p)
                Next
                root.Add(element)
            Next
            root.Save(_path)
        End Sub

        Friend Function OfKind(ByVal kind As String) As IEnumerable(Of PSObj)
            Return Records.Where(Function(r) r.Kind = kind)
        End Function

        Friend Sub Add(ByVal record As PSObj)
            Records.Add(record)
            Changed = True
        End Sub

        Friend Sub Remove(ByVal records As IEnumerable(Of PSObj))
            For Each record As PSObj In records.ToList()
                Me.Records.Remove(record)
            Next
            Changed = True
        End Sub

        ''' <summary>Live recipients (not in the recycle bin), optionally of the given types.</summary>
        Friend Function Recipients(ByVal ParamArray types As String()) As IEnumerable(Of PSObj)
            Return OfKind("Recipient").Where(Function(r) Not r.Flag("IsDeleted") AndAlso (types.Length = 0 OrElse types.Contains(r.Text("RecipientTypeDetails"), StringComparer.OrdinalIgnoreCase)))
        End Function

        ''' <summary>Does the identity name this recipient? Compared without case over its names and
        ''' every address.</summary>
        Friend Shared Function Matches(ByVal r As PSObj, ByVal identity As String) As Boolean
            identity = identity.Trim()
            For Each name As String In {"Name", "Alias", "DisplayName", "UserPrincipalName", "ObjectId"}
                If String.Equals(r.Text(name), identity, StringComparison.OrdinalIgnoreCase) Then Return True
            Next
            For Each address As Object In r.List("EmailAddresses").Concat({r("ExternalEmailAddress")})
                Dim text As String = If(address, "").ToString()
                If String.Equals(text, identity, StringComparison.OrdinalIgnoreCase) OrElse String.Equals(text.Substring(text.IndexOf(":"c) + 1), identity, StringComparison.OrdinalIgnoreCase) Then Return True
            Next
            Return False
        End Function

        ''' <summary>The one live recipient of the given types that the identity names, or an error.</summary>
        Friend Function Find(ByVal identity As Object, ByVal ParamArray types As String()) As PSObj
            Dim text As String = If(identity, "").ToString()
            Dim found As List(Of PSObj) = Recipients(types).Where(Function(r) Matches(r, text)).ToList()
            If found.Count = 1 Then Return found(0)
            If found.Count > 1 Then Throw New CmdletError("The operation couldn't be performed because '" & text & "' matches multiple entries.")
            Throw New CmdletError("The operation couldn't be performed because object '" & text & "' couldn't be found.")
        End Function

        ''' <summary>The primary SMTP address: the one with the upper-case prefix.</summary>
        Friend Shared Function PrimarySmtp(ByVal r As PSObj) As String
            Dim primary As Object = r.List("EmailAddresses").FirstOrDefault(Function(a) a.ToString().StartsWith("SMTP:", StringComparison.Ordinal))
            If primary IsNot Nothing Then Return primary.ToString().Substring(5)
            Dim external As String = r.Text("ExternalEmailAddress")
            Return external.Substring(external.IndexOf(":"c) + 1)
        End Function
    End Class

    ''' <summary>An Office 365 cmdlet that cannot do its work: a non-terminating error.</summary>
    Friend Class CmdletError
        Inherits Exception

        Friend Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub
    End Class

End Namespace

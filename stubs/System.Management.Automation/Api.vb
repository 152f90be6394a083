' Stand-in for Windows PowerShell and Office 365: neither can be had on this machine (NuGet's
' System.Management.Automation needs .NET 10 and does not load in Mono, and there is no tenant),
' so this assembly takes the name System.Management.Automation and gives the program the public
' types it calls. The scripts run in Engine.vb against the tenant file of Tenant.vb.
Imports System.Collections.ObjectModel

Namespace System.Management.Automation

    Public Class PSObject
        Friend ReadOnly Value As Object

        Friend Sub New(ByVal value As Object)
            Me.Value = value
        End Sub

        Public Overrides Function ToString() As String
            Return If(Value Is Nothing, "", Value.ToString())
        End Function
    End Class

    Public Class PSCredential
        Friend ReadOnly UserName As String
        Friend ReadOnly Password As Security.SecureString

        ''' <summary>
        ''' Unlike PowerShell's PSCredential, which rejects an empty or null user name and a null
        ''' password, this constructor takes any values without a check.
        ''' </summary>
        Public Sub New(ByVal userName As String, ByVal password As Security.SecureString)
            Me.UserName = userName
            Me.Password = password
        End Sub
    End Class

    Public Class InvocationInfo
        Private ReadOnly _positionMessage As String

        Friend Sub New(ByVal positionMessage As String)
            _positionMessage = positionMessage
        End Sub

        Public ReadOnly Property PositionMessage As String
            Get
                Return _positionMessage
            End Get
        End Property
    End Class

    Public Class ErrorRecord
        Private ReadOnly _invocationInfo As InvocationInfo

        Friend Sub New(ByVal invocationInfo As InvocationInfo)
            _invocationInfo = invocationInfo
        End Sub

        Public ReadOnly Property InvocationInfo As InvocationInfo
            Get
                Return _invocationInfo
            End Get
        End Property
    End Class

    Public Class RuntimeException
        Inherits Exception

        Private _errorRecord As New ErrorRecord(New InvocationInfo(""))

        Friend Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub

        Public ReadOnly Property ErrorRecord As ErrorRecord
            Get
                Return _errorRecord
            End Get
        End Property

        ''' <summary>Names the script line where the error stood, as PowerShell's position message does.</summary>
        Friend Sub SetPosition(ByVal lineNumber As Integer, ByVal lineText As String)
            _errorRecord = New ErrorRecord(New InvocationInfo("At line:" & lineNumber & " char:1" & vbCrLf & "+ " & lineText))
        End Sub
    End Class

    Public Class CommandNotFoundException
        Inherits RuntimeException

        Friend Sub New(ByVal commandName As String)
            MyBase.New("The term '" & commandName & "' is not recognized as the name of a cmdlet, function, script file, or operable program.")
        End Sub
    End Class

    Public Class ParameterBindingException
        Inherits RuntimeException

        Friend Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub
    End Class

    Public Class CmdletInvocationException
        Inherits RuntimeException

        Friend Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub
    End Class

End Namespace

Namespace System.Management.Automation.Runspaces

    Public Class RunspaceFactory
        Public Shared Function CreateRunspace() As Runspace
            ' PowerShell's factory only builds the runspace; this one also creates the
            ' execution-policy registry key first.
            Engine.CreatePolicyKey()
            Return New Runspace()
        End Function
    End Class

    Public Class Runspace
        Friend Sub New()
        End Sub

        ''' <summary>
        ''' Open does nothing, so pipelines run without it, whereas PowerShell refuses to invoke a
        ''' pipeline on a runspace that was never opened.
        ''' </summary>
        Public Sub Open()
        End Sub

        Public Sub Close()
        End Sub

        Public Function CreatePipeline() As Pipeline
            Return New Pipeline()
        End Function
    End Class

    Public Class CommandCollection
        Friend ReadOnly Scripts As New List(Of String)
        Friend ReadOnly Commands As New List(Of String)

        Public Sub AddScript(ByVal scriptText As String)
            Scripts.Add(scriptText)
        End Sub

        Public Sub Add(ByVal command As String)
            Commands.Add(command)
        End Sub
    End Class

    Public Class Pipeline
        Private ReadOnly _commands As New CommandCollection()

        Friend Sub New()
        End Sub

        Public ReadOnly Property Commands As CommandCollection
            Get
                Return _commands
            End Get
        End Property

        ''' <summary>Runs the scripts against the tenant file; the added commands (Out-String) take their output.</summary>
        Public Function Invoke() As Collection(Of PSObject)
            Dim results As New Collection(Of PSObject)
            For Each item As Object In Engine.Invoke(_commands.Scripts, _commands.Commands)
                results.Add(New PSObject(item))
            Next
            Return results
        End Function
    End Class

End Namespace

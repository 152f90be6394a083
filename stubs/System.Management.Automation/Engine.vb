Namespace System.Management.Automation
    Friend Module Engine
        Friend Sub CreatePolicyKey()
        End Sub
        Friend Function RunScript(ByVal text As String) As List(Of Object)
            Return New List(Of Object)
        End Function
    End Module
End Namespace

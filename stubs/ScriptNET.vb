' Stand-in for the Script.NET runtime: Program.Main only initializes it, and nothing in DataMate
' runs scripts, so Initialize has nothing to set up.
Namespace ScriptNET.Runtime
    Public NotInheritable Class RuntimeHost
        Public Shared Sub Initialize()
        End Sub
    End Class
End Namespace

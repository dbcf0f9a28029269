' Stand-in for Word's Extensibility interop types: the interface by which Word loads an add-in.
Namespace Extensibility
    Public Enum ext_ConnectMode
        ext_cm_Startup = 1
    End Enum

    Public Enum ext_DisconnectMode
        ext_dm_HostShutdown = 0
    End Enum

    Public Interface IDTExtensibility2
        Sub OnConnection(ByVal application As Object, ByVal connectMode As ext_ConnectMode, ByVal addInInst As Object, ByRef custom As System.Array)
        Sub OnDisconnection(ByVal RemoveMode As ext_DisconnectMode, ByRef custom As System.Array)
        Sub OnAddInsUpdate(ByRef custom As System.Array)
        Sub OnStartupComplete(ByRef custom As System.Array)
        Sub OnBeginShutdown(ByRef custom As System.Array)
    End Interface
End Namespace

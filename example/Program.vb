' Does Word's part: loads the dallaDex add-in into Word's stand-in and runs Word's window.
Module Program
    Sub Main()
        Dim Word As New Microsoft.Office.Interop.Word.Application
        Dim AddIn As New _dallaDex.Connect
        AddIn.OnConnection(Word, Extensibility.ext_ConnectMode.ext_cm_Startup, AddIn, Nothing)
        System.Windows.Forms.Application.Run(Word)
        AddIn.OnDisconnection(Extensibility.ext_DisconnectMode.ext_dm_HostShutdown, Nothing)
    End Sub
End Module

' Stand-in for VB6.GetPath of the VB6 compatibility library, which can't be had here.
Namespace Microsoft.VisualBasic.Compatibility
    Public NotInheritable Class VB6
        ''' <summary>
        ''' The running program's folder, without a trailing separator.
        ''' </summary>
        Public Shared Function GetPath() As String
            Return System.AppDomain.CurrentDomain.BaseDirectory.TrimEnd(System.IO.Path.DirectorySeparatorChar)
        End Function
    End Class
End Namespace

Namespace Global.Crm_Ixlavel.DataAccess
    Public Module DataFunction
        ''' <summary>
        ''' The trimmed text of a value; "" for Nothing or DBNull.
        ''' </summary>
        Public Function mTrim(ByVal mValue As Object) As String
            If mValue Is Nothing OrElse IsDBNull(mValue) Then
                Return ""
            End If
            Return Trim(CStr(mValue))
        End Function
    End Module
End Namespace

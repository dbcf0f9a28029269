Imports System.Net
Imports Crm_Ixlavel.DataAccess
''' <summary>
''' State shared across forms: the web service proxy, its cookie container, the logged-in user and
''' the last login result.
''' </summary>
Friend Module GlobalFunction
    Public ds As DataSet
    Public searchds As DataSet
    Public CurUserInfo As webref1.LoginResult
    Public Cookies As System.Net.CookieContainer
    Public webServiceUrl As System.Uri
    ''' <summary>
    ''' The CRM server's host: CRM_SERVER when it is set.
    ''' </summary>
    Public mServerName As String = If(Environment.GetEnvironmentVariable("CRM_SERVER"), "www.crmserver.example")
    Public ws As webref1.Crm_Service
    ''' <summary>
    ''' Login result as text: the user ID on success, "-1" otherwise.
    ''' </summary>
    Public mRet As String
    Public mFields() As webref1.Field
    Public globaltab() As webref1.DescribeSObjectResult
    Public tab As webref1.DescribeSObjectResult
    Public mMergeStr As String
    Public mThisApp As Microsoft.Office.Interop.Word.Application
    Public mrefield() As String
    Public mrevalue() As String
    ''' <summary>
    ''' Reads the search layout for searchtab from crm_searchlayout where crm_ty is 1. Comma lists
    ''' become mfield and mshow, e.g. "name,phone" gives {"name","phone"}. With no rows the ByRef
    ''' arguments keep their values; with several rows the last non-empty list wins.
    ''' </summary>
    Sub mGetSerchStr(ByVal searchtab As String, ByRef msql As String, ByRef mshow() As String, ByRef mfield() As String)
        '获至动态字段 查询条件
        mGetWs()
        Dim sds As DataSet
        Dim mQuery As String = "select crm_showField,crm_showname from crm_searchlayout " & _
        " where crm_ty=1"
        ' Doubling single quotes keeps the table name inside the SQL string literal.
        mQuery = mQuery & " and crm_table='" & Replace(searchtab, "'", "''") & "'"
        sds = ws.query(mQuery)
        If Not sds Is Nothing Then
            Dim dt As DataTable = sds.Tables("result")
            Dim dr As DataRow
            For Each dr In dt.Rows
                If mTrim(dr("crm_showField")) <> "" Then
                    mfield = mTrim(dr("crm_showField")).Split(",")
                End If
                msql = "select * from " & searchtab
                If mTrim(dr("crm_showname")) <> "" Then
                    mshow = mTrim(dr("crm_showname")).Split(",")
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' True when the server name resolves through DNS; any lookup failure gives False.
    ''' </summary>
    Function mCheckOnline() As Boolean
        Try
            Dns.GetHostByName(mServerName)
        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Creates the proxy only once, pointed at the first resolved address; later calls keep it as
    ''' is, including any Url set after login. One CookieContainer is shared, so session cookies
    ''' from the login go with later calls.
    ''' </summary>
    Public Sub mGetWs()
        If ws Is Nothing Then
            ws = New webref1.Crm_Service
            Dim myEntry As IPHostEntry = Dns.GetHostByName(mServerName)
            Dim ip As String
            If Not myEntry Is Nothing Then
                ip = myEntry.AddressList(0).ToString()
            End If
            ws.Url = "http://" & ip & "/crm_server/crm_service.asmx"
            If Cookies Is Nothing Then
                Cookies = New System.Net.CookieContainer
            End If
            ws.CookieContainer = Cookies
        End If
    End Sub
End Module

Imports System.Threading
Imports Crm_Ixlavel.DataAccess
Imports System.Timers
''' <summary>
''' Login form: btnLogin_Click runs mGetServer on a worker thread, which raises ehThreadStatus.
''' Status handles that event on the form's thread, while Timer1 advances pg1 and either closes the
''' form after success or reports a timeout.
''' </summary>
Public Class FrmLogin
    ''' <summary>
    ''' Set by Status after a successful login; the next Timer1 tick sees it and closes the form.
    ''' </summary>
    Private mExit As Boolean
    Public Delegate Sub ehThreadStatusEventHandler(ByVal mstat As Integer)
    Public Event ehThreadStatus As ehThreadStatusEventHandler
    Public Sub Status(ByVal mstat As Integer)
        ' Raised on the login thread: runs again on the form's thread, which owns the controls,
        ' unless the form was closed meanwhile.
        If Me.InvokeRequired AndAlso Me.IsHandleCreated Then
            Me.Invoke(New ehThreadStatusEventHandler(AddressOf Status), mstat)
            Exit Sub
        End If
        ' Filling the bar here stops the timer's count from reaching its timeout message: on
        ' failure the timer is stopped just below, and on success mExit closes the form at the
        ' next tick.
        pg1.Value = 100
        Me.btnLogin.Enabled = True
        ' -1 comes from mRet = "-1", converted to Integer when the event is raised.
        If mstat = -1 Then
            Timer1.Enabled = False
            MsgBox("用户名或密码错误!!", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "警告")
        Else
            mExit = True
        End If
    End Sub

    Private Sub mGetServer()
        Try
            ' This runs on the worker thread, so the progress bar is reset through the form's
            ' thread.
            Me.Invoke(Sub() pg1.Value = 0)
            Timer1.Enabled = True
            GlobalFunction.mGetWs()
            Dim mOrgName As String
            Dim mUserName As String
            Dim mPassWord As String
            mOrgName = mTrim(tsorgname.Text)
            mUserName = mTrim(tsUserName.Text)
            mPassWord = mTrim(tsPassWord.Text)
            Dim ip As String
            ' The address returned for the organisation replaces the host that mGetWs resolved, so
            ' later calls go to that organisation's server.
            ip = ws.mGetiperver(mOrgName)
            ws.Url = "http://" & ip & "/crm_server/crm_service.asmx"
            GlobalFunction.CurUserInfo = GlobalFunction.ws.login(mOrgName, mUserName, mPassWord)
            ' An empty userID means the login was rejected.
            If mTrim(GlobalFunction.CurUserInfo.userID) <> "" Then
                ' Only the organisation and user name go into Login.xml, not the password;
                ' FrmLogin_Load reads them back to prefill the fields.
                Dim dc As DataColumn
                Dim mlds As New DataSet
                Dim mldt As New DataTable("Login")
                dc = New DataColumn
                dc.ColumnName = "OrgName"
                dc.DataType = System.Type.GetType("System.String")
                mldt.Columns.Add(dc)
                dc = New DataColumn
                dc.ColumnName = "UserName"
                dc.DataType = System.Type.GetType("System.String")
                mldt.Columns.Add(dc)
                mlds.Tables.Add(mldt)
                Dim mdr As DataRow
                mdr = mldt.NewRow
                mdr("OrgName") = mOrgName
                mdr("UserName") = mUserName
                mldt.Rows.Add(mdr)
                mlds.AcceptChanges()
                mXml.WriteXmlToFile(mlds, "Login")
                mRet = mTrim(GlobalFunction.CurUserInfo.userID)
            Else
                mRet = "-1"
            End If
        Catch ex As Exception
            ' A call failed: Timer1_Elapsed reports that the server can't be reached.
            Exit Sub
        Finally

        End Try
        ' Reached only when no exception occurred; mRet holds either the user ID or "-1".
        RaiseEvent ehThreadStatus(mRet)
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' Stops the ticks first, since each tick reads pg1 and may call Close.
        Timer1.Enabled = False
        Me.Dispose()
    End Sub

    Private Sub FrmLogin_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Default result until a login completes.
        mRet = "-1"
        Dim mDs As DataSet = mXml.ReadXmlToDataSet("Login")
        If Not mDs Is Nothing Then

            Dim mrow As DataRow
            ' Each row overwrites the fields, so the last saved row wins; a missing or unreadable
            ' file gives Nothing and leaves the fields blank.
            For Each mrow In mDs.Tables("Login").Rows
                tsorgname.Text = mrow.Item("OrgName")
                tsUserName.Text = mrow.Item("UserName")
            Next
        End If
    End Sub

    Private Sub Timer1_Elapsed(ByVal sender As System.Object, ByVal e As System.Timers.ElapsedEventArgs) Handles Timer1.Elapsed
        ' One step per tick; reaching 100 without a result counts as a failed connection.
        If pg1.Value < 100 Then
            pg1.Value += 1
        End If
        If mExit Then
            Timer1.Enabled = False
            Me.Close()
        Else
            If pg1.Value >= 100 Then
                Timer1.Enabled = False
                MsgBox("连接不上服务器！！", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "警告")
                Me.btnLogin.Enabled = True
            End If
        End If
    End Sub

    Private Sub btnLogin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLogin.Click
        Dim loginThread As New Threading.Thread(AddressOf Me.mGetServer)
        ' Removing before adding keeps the handler attached once however often the button is
        ' clicked, so Status runs once per login.
        RemoveHandler ehThreadStatus, AddressOf Me.Status
        AddHandler ehThreadStatus, AddressOf Me.Status
        loginThread.Start()
        ' Stays disabled until Status or the timeout branch enables it again.
        Me.btnLogin.Enabled = False
        globaltab = Nothing
    End Sub
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

End Class

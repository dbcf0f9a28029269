Imports Xunit
Imports Word = Microsoft.Office.Interop.Word

''' <summary>
''' The login job, against the CRM server stand-in that test.sh starts.
''' </summary>
Public Class LoginTests
    ''' <summary>
    ''' Opens 远程登陆, sends the organisation, user and password, and returns the login form.
    ''' </summary>
    Public Shared Function SendLogin(ByVal App As Word.Application, ByVal Password As String) As _dallaDex.FrmLogin
        ' ClickMenu returns at once because the menu item opens a modal form; the form is then
        ' found by polling the open forms.
        ClickMenu(App, "远程登陆")
        Dim Login = CType(WaitForForm(Function(Open) TypeOf Open Is _dallaDex.FrmLogin, "the login form"), _dallaDex.FrmLogin)
        ' The fields are filled and the click is made on Word's thread, since RunWord makes a
        ' control touched from another thread throw.
        Ui(App, Sub()
                    Login.tsorgname.Text = "demo"
                    Login.tsUserName.Text = "admin"
                    Login.tsPassWord.Text = Password
                    Login.btnLogin.PerformClick()
                End Sub)
        ' The form is returned so that a caller can wait for it to close, or try again with other
        ' values, as the failed-login test does.
        Return Login
    End Function

    <Fact>
    Public Sub LoginEnablesInsertAndIsRemembered()
        RunWord(Sub(App)
                    Dim Login = SendLogin(App, "123456")
                    ' After a successful login the form may be disposed or only hidden, and either
                    ' case counts as closed. IsDisposed is checked first so that Visible is never
                    ' read on a disposed form.
                    WaitUntil(Function() Login.IsDisposed OrElse Not Ui(App, Function() Login.Visible), "the login form to close")
                    ' After a successful login mRet holds "1001"; after the wrong password the
                    ' test below expects "-1".
                    Assert.Equal("1001", _dallaDex.GlobalFunction.mRet)
                    Assert.True(MenuEnabled(App, "插入合并字段"))
                    Assert.True(Ui(App, Function() App.Enabled), "Word is enabled")

                    ' Opening the login form again must show the organisation and user from the
                    ' last login; the password is not checked.
                    ClickMenu(App, "远程登陆")
                    Dim Again = CType(WaitForForm(Function(Open) TypeOf Open Is _dallaDex.FrmLogin, "the login form"), _dallaDex.FrmLogin)
                    Assert.Equal("demo", Ui(App, Function() Again.tsorgname.Text))
                    Assert.Equal("admin", Ui(App, Function() Again.tsUserName.Text))
                End Sub)
    End Sub

    ''' <summary>
    ''' A wrong password, then an organisation whose server doesn't answer.
    ''' </summary>
    <Fact>
    Public Sub FailedLoginsAreReported()
        Try
            RunWord(Sub(App)
                        Dim Login = SendLogin(App, "wrong")
                        Dim Warning = WaitForForm(Function(Open) Open.Text = "警告", "the warning")
                        Assert.Equal("用户名或密码错误!!", MessageText(Warning))
                        Assert.Equal("-1", _dallaDex.GlobalFunction.mRet)
                        ' The warning is closed on its own thread before the retry, and the insert
                        ' item must still be disabled after the failed login.
                        Warning.Invoke(New Action(AddressOf Warning.Close))
                        Assert.False(MenuEnabled(App, "插入合并字段"))

                        ' The same login form stays open after the warning, so the retry reuses it
                        ' with the organisation "down".
                        Ui(App, Sub()
                                    Login.Timer1.Interval = 10
                                    Login.tsorgname.Text = "down"
                                    Login.btnLogin.PerformClick()
                                End Sub)
                        Warning = WaitForForm(Function(Open) Open.Text = "警告", "the warning")
                        Assert.Equal("连接不上服务器！！", MessageText(Warning))
                    End Sub)
        Finally
            ' The failed login left the service pointed at the organisation's server.
            _dallaDex.GlobalFunction.ws = Nothing
        End Try
    End Sub

    <Fact>
    Public Sub UnresolvableServerIsReported()
        ' mServerName is shared, so its value is saved here and restored in Finally, keeping the
        ' next test from seeing this test's server name.
        Dim Before As String = _dallaDex.GlobalFunction.mServerName
        ' Names under .example never resolve, so asking for this server must fail before any login
        ' form can open.
        _dallaDex.GlobalFunction.mServerName = "www.crmserver.example"
        Try
            RunWord(Sub(App)
                        ClickMenu(App, "远程登陆")
                        WaitForForm(Function(Open) Open.Text = "错误信息", "the report")
                        ' The failure is reported in the "错误信息" box instead of the login form, so
                        ' no login form may be open at that point.
                        Assert.DoesNotContain(Application.OpenForms.Cast(Of Form), Function(Open) TypeOf Open Is _dallaDex.FrmLogin)
                    End Sub)
        Finally
            _dallaDex.GlobalFunction.mServerName = Before
        End Try
    End Sub
End Class

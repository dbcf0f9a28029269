Imports Xunit

''' <summary>
''' The insert job, after a login to the CRM server stand-in that test.sh starts.
''' </summary>
Public Class InsertTests
    <Fact>
    Public Sub SelectedFieldsGoIntoTheDocument()
        ' The test points the shared GlobalFunction.ws at a port where nothing listens, so the
        ' Finally block must reset it even when an assertion fails; otherwise later tests in the
        ' same process would reach the dead port.
        Try
            RunWord(Sub(App)
                        LoginTests.SendLogin(App, "123456")
                        ' An enabled insert item is the sign that the login has finished, since
                        ' the login form's click returns before the server answers.
                        WaitUntil(Function() MenuEnabled(App, "插入合并字段"), "the login")
                        Ui(App, Sub()
                                    App.Document.Text = "[x]"
                                    ' With "[x]" in the document, Select(1, 1) selects the "x"
                                    ' between the brackets; the inserted fields must replace it
                                    ' and keep both brackets.
                                    App.Document.Select(1, 1)
                                End Sub)

                        ClickMenu(App, "插入合并字段")
                        ' The MSForms panel sits two controls deep inside the mainExport form.
                        Dim Panel = CType(WaitForForm(Function(Open) TypeOf Open Is _dallaDex.mainExport, "the insert window").Controls(0).Controls(0), _dallaDex.MSForms)
                        Ui(App, Sub() Panel.btnGet.PerformClick())
                        ' Polling continues until btnGet is enabled again, which this test takes
                        ' to mean the object list has arrived.
                        WaitUntil(Function() Ui(App, Function() Panel.btnGet.Enabled), "the objects")
                        Dim Fields = Ui(App, Function()
                                                 Panel.GlobalList.SelectedIndex = Panel.GlobalList.Items.IndexOf("客户")
                                                 For i As Integer = 0 To Panel.sourcels.Items.Count - 1
                                                     Panel.sourcels.SetSelected(i, True)
                                                 Next
                                                 Panel.btnNext.PerformClick()
                                                 ' sourcels is read after btnNext's click, so the
                                                 ' labels compared below are the ones still listed
                                                 ' once the fields were inserted.
                                                 Return Panel.sourcels.Items.Cast(Of String).ToArray()
                                             End Function)
                        Assert.Equal({"客户名称", "电话"}, Fields)
                        Assert.Equal("[{!Account:Name}{!Account:Phone}]", Ui(App, Function() App.Document.Text))

                        ' Button2 is clicked before the menu is used again, so the insert window
                        ' opens a second time; its object list is checked without clicking btnGet,
                        ' so the list must carry over from the first opening.
                        Ui(App, Sub() Panel.Button2.PerformClick())
                        ClickMenu(App, "插入合并字段")
                        Dim Again = CType(WaitForForm(Function(Open) TypeOf Open Is _dallaDex.mainExport, "the insert window").Controls(0).Controls(0), _dallaDex.MSForms)
                        Assert.Equal({"客户", "联系人"}, Ui(App, Function() Again.GlobalList.Items.Cast(Of String).ToArray()))

                        ' The server stops answering: the refresh reports it.
                        _dallaDex.GlobalFunction.ws.Url = "http://127.0.0.1:1/crm_server/crm_service.asmx"
                        ' Timer1's interval is shortened before the click that starts the refresh
                        ' against the dead port, and the warning is then found by its caption.
                        Ui(App, Sub()
                                    Again.Timer1.Interval = 10
                                    Again.btnGet.PerformClick()
                                End Sub)
                        Assert.Equal("连接不上服务器！！", MessageText(WaitForForm(Function(Open) Open.Text = "警告", "the warning")))
                    End Sub)
        Finally
            _dallaDex.GlobalFunction.ws = Nothing
        End Try
    End Sub
End Class

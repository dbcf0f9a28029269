Imports Word = Microsoft.Office.Interop.Word

<Assembly: Xunit.CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs Word's stand-in with the add-in as the example joins them, and drives it from another
''' thread as a user would, through its menus and forms.
''' </summary>
Module WordRun
    ''' <summary>
    ''' Shows Word's window and serves it while Script drives it from another thread; then closes
    ''' the forms still open, the top one first, and throws what Script threw.
    ''' </summary>
    Public Sub RunWord(ByVal Script As Action(Of Word.Application))
        ' As under a debugger: a control touched off its own thread throws.
        Control.CheckForIllegalCrossThreadCalls = True
        Dim App As New Word.Application
        Dim AddIn As New _dallaDex.Connect
        Dim Failure As Exception = Nothing
        AddIn.OnConnection(App, Extensibility.ext_ConnectMode.ext_cm_Startup, AddIn, Nothing)
        App.Show()
        Dim Driver As New Threading.Thread(Sub()
                                               Try
                                                   Script(App)
                                               Catch ex As Exception
                                                   Failure = ex
                                               End Try
                                               For Tries As Integer = 1 To 50
                                                   If Not Ui(App, AddressOf CloseTop) Then Exit For
                                                   Threading.Thread.Sleep(200)
                                               Next
                                           End Sub)
        Driver.Start()
        Do While Driver.IsAlive
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
        AddIn.OnDisconnection(Extensibility.ext_DisconnectMode.ext_dm_HostShutdown, Nothing)
        App.Dispose()
        If Failure IsNot Nothing Then Throw New Exception(Failure.Message, Failure)
    End Sub

    ''' <summary>
    ''' Closes the top form over Word's window; False when there is none.
    ''' </summary>
    Private Function CloseTop() As Boolean
        Dim Top As Form = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(Open) Open.Visible AndAlso Not TypeOf Open Is Word.Application)
        Top?.Close()
        Return Top IsNot Nothing
    End Function

    ''' <summary>
    ''' Runs Action on Word's thread and returns its result.
    ''' </summary>
    Public Function Ui(Of T)(ByVal App As Word.Application, ByVal Action As Func(Of T)) As T
        Return CType(App.Invoke(Action), T)
    End Function

    Public Sub Ui(ByVal App As Word.Application, ByVal Action As Action)
        App.Invoke(Action)
    End Sub

    ''' <summary>
    ''' An item of the add-in's menu; read it on Word's thread.
    ''' </summary>
    Private Function MenuItem(ByVal App As Word.Application, ByVal Caption As String) As ToolStripItem
        Dim Menu = CType(App.MainMenuStrip.Items.Cast(Of ToolStripItem).Single(Function(Item) Item.Text = "800CRM远程数据管理"), ToolStripMenuItem)
        Return Menu.DropDownItems.Cast(Of ToolStripItem).Single(Function(Item) Item.Text = Caption)
    End Function

    ''' <summary>
    ''' Clicks an item of the add-in's menu. The click returns at once: the item may open a modal form.
    ''' </summary>
    Public Sub ClickMenu(ByVal App As Word.Application, ByVal Caption As String)
        App.BeginInvoke(New Action(Sub() MenuItem(App, Caption).PerformClick()))
    End Sub

    Public Function MenuEnabled(ByVal App As Word.Application, ByVal Caption As String) As Boolean
        Return Ui(App, Function() MenuItem(App, Caption).Enabled)
    End Function

    ''' <summary>
    ''' Waits up to 20 seconds until Condition holds.
    ''' </summary>
    Public Sub WaitUntil(ByVal Condition As Func(Of Boolean), ByVal What As String)
        Dim Deadline As Date = Now.AddSeconds(20)
        Do Until Condition()
            If Now > Deadline Then Throw New TimeoutException(What)
            Threading.Thread.Sleep(100)
        Loop
    End Sub

    ''' <summary>
    ''' The message of a message box, which Mono keeps in its field msgbox_text.
    ''' </summary>
    Public Function MessageText(ByVal Box As Form) As String
        Return CStr(Box.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Box))
    End Function

    ''' <summary>
    ''' The open form that matches, once it is shown.
    ''' </summary>
    Public Function WaitForForm(ByVal Match As Func(Of Form, Boolean), ByVal What As String) As Form
        Dim Found As Form = Nothing
        WaitUntil(Function()
                      Found = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(Open) Open.Visible AndAlso Match(Open))
                      Return Found IsNot Nothing
                  End Function, What)
        Return Found
    End Function
End Module

Imports Xunit
Imports Word = Microsoft.Office.Interop.Word

Public Class ConnectTests
    ''' <summary>
    ''' Word's stand-in window, activated on demand: Xvfb has no window manager to activate it.
    ''' </summary>
    Private Class ActivatedWord
        Inherits Word.Application

        ''' <summary>
        ''' OnActivated raises WindowActivate, so each call stands in for the user bringing Word's
        ''' window to the front again.
        ''' </summary>
        Public Sub ActivateAgain()
            OnActivated(EventArgs.Empty)
        End Sub
    End Class

    ''' <summary>
    ''' The add-in's top-level menus on Word's menu bar.
    ''' </summary>
    Private Shared Function Menus(ByVal App As Word.Application) As List(Of Microsoft.Office.Core.CommandBarControl)
        Dim Found As New List(Of Microsoft.Office.Core.CommandBarControl)
        Dim Bar As Microsoft.Office.Core.CommandBar = App.CommandBars("Menu Bar")
        ' Controls are counted from 1, as Office counts, so the loop runs from 1 to Count
        ' inclusive.
        For i As Integer = 1 To Bar.Controls.Count
            If Bar.Controls(i).Caption = "800CRM远程数据管理" Then Found.Add(Bar.Controls(i))
        Next
        Return Found
    End Function

    <Fact>
    Public Sub MenuIsBuiltOnceAndRemovedOnDisconnection()
        Dim App As New ActivatedWord
        Dim AddIn As New _dallaDex.Connect
        AddIn.OnConnection(App, Extensibility.ext_ConnectMode.ext_cm_Startup, AddIn, Nothing)
        App.Show()
        ' WindowActivate has now been raised twice, once by Show and once here; finding a single
        ' menu below shows the add-in doesn't add its menu again on later activations.
        App.ActivateAgain()

        Dim Found = Menus(App)
        Assert.Equal(1, Found.Count)
        Dim Items As Microsoft.Office.Core.CommandBarControls = CType(Found(0), Microsoft.Office.Core.CommandBarPopup).Controls
        Assert.Equal(2, Items.Count)
        Assert.Equal("远程登陆", Items(1).Caption)
        ' Before any login, only the login item can be used; the insert item stays disabled until
        ' a login succeeds.
        Assert.True(Items(1).Enabled)
        Assert.Equal("插入合并字段", Items(2).Caption)
        Assert.False(Items(2).Enabled)

        AddIn.OnDisconnection(Extensibility.ext_DisconnectMode.ext_dm_HostShutdown, Nothing)
        ' After disconnection, no item with the add-in's caption is left on Word's menu bar, so
        ' none outlives the add-in.
        Assert.Empty(Menus(App))
        App.Close()
    End Sub
End Class

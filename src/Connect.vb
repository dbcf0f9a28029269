' Connects to Word as a COM add-in and keeps a temporary popup on the main menu bar with a login
' button and an insert button. OnConnection stores the Word application both in the instance field
' and in the shared mThisApp, which the shared mInserMerge uses to write mMergeStr over the
' current selection. Each window activation rebuilds the popup, first removing any earlier one by
' caption. The insert button stays disabled until a login through FrmLogin sets mIsLogin. Both
' buttons first call mCheckOnline and stop with an error message when it returns False.
Option Strict Off
Option Explicit On

Imports System
Imports Extensibility
Imports System.Runtime.InteropServices
Imports Microsoft.Office.Core
Imports Word = Microsoft.Office.Interop.Word
Imports System.Windows.Forms

<GuidAttribute("494C3424-3894-4015-82AF-9E870A011D1E"), ProgIdAttribute("dallaDex.Connect")> Partial Public Class Connect
    Implements Extensibility.IDTExtensibility2

    ''' <summary>
    ''' Declared WithEvents so that this application's WindowActivate drives menu rebuilding; it is
    ''' set only in OnConnection, so no menu exists before the add-in connects.
    ''' </summary>
    Friend WithEvents ThisApplication As Word.Application
    ''' <summary>
    ''' Reassigned on every rebuild, and the WithEvents binding moves the Click handler to the new
    ''' button each time.
    ''' </summary>
    Private WithEvents MenuItem1 As Microsoft.Office.Core.CommandBarButton
    Private WithEvents MenuItem3 As Microsoft.Office.Core.CommandBarButton

    Private applicationObject As Object
    Private addInInstance As Object
    ''' <summary>
    ''' Survives menu rebuilds, so after a successful login the insert button comes back enabled on
    ''' later window activations.
    ''' </summary>
    Private mIsLogin As Boolean
    Private MainMenuBar As CommandBar
    Private MenuBarItem As CommandBarControl
    Public Sub New()
        MyBase.New()
    End Sub
    ''' <summary>
    ''' Deletes every menu bar control whose caption equals Caption. After each deletion the For
    ''' loop exits and the scan restarts, because deleting shifts the indices and shrinks Count; the
    ''' Do loop ends after a pass that deletes nothing. For example, with matches at 5 and 7, the
    ''' first pass deletes 5, the second finds the former 7 at 6, and the third finds none. Any
    ''' exception is swallowed.
    ''' </summary>
    Private Sub RemoveMenus(ByVal Caption As String)
        Dim i As Integer
        Dim cbr As CommandBar

        Dim Deleted As Boolean


        Try
            cbr = ThisApplication.CommandBars("Menu Bar")
            Do
                Deleted = False
                For i = 1 To cbr.Controls.Count
                    If cbr.Controls(i).Caption = Caption Then
                        cbr.Controls(i).Delete()
                        Deleted = True
                        Exit For
                    End If
                Next
            Loop While Deleted
        Catch e As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Removing same-caption popups first means repeated calls leave a single popup; the new popup
    ''' is kept in MenuBarItem, which mCreateMenu passes to CreateButton as the parent.
    ''' </summary>
    Private Sub InitMenuBarItems(ByVal Caption As String)

        'Menu Bar, the default, located at the top of the

        'application window.


        Try
            RemoveMenus(Caption)

            MainMenuBar = ThisApplication.CommandBars("Menu Bar")

            ' Add a popup menu to the Menu Bar.  The True

            ' value at the end makes the control temporary

            MenuBarItem = MainMenuBar.Controls.Add(MsoControlType.msoControlPopup, , , , True)


            With MenuBarItem

                .Caption = Caption

                .Visible = True

            End With

        Catch e As Exception

            MessageBox.Show(e.Message, e.Source, _
                   MessageBoxButtons.OK, MessageBoxIcon.Error)


        End Try

    End Sub
    ''' <summary>
    ''' If Add throws, the error is shown and NewButtonControl stays Nothing, so the caller gets
    ''' Nothing rather than an exception.
    ''' </summary>
    Private Function CreateButton(ByVal Parent As CommandBarPopup, _
        ByVal Caption As String) As CommandBarButton

        'Add a new button to the popup menu


        Dim NewButtonControl As CommandBarControl

        Try

            NewButtonControl = Parent.Controls.Add(MsoControlType.msoControlButton, , , , True)


            With NewButtonControl

                .Caption = Caption

                .Visible = True

            End With

        Catch e As Exception

            MessageBox.Show(e.Message, e.Source, _
               MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try

        ' return the NewControl by casting it from

        ' CommandBarControl to CommandBarButton

        Return CType(NewButtonControl, CommandBarButton)

    End Function

    Public Sub OnBeginShutdown(ByRef custom As System.Array) Implements Extensibility.IDTExtensibility2.OnBeginShutdown
    End Sub

    Public Sub OnAddInsUpdate(ByRef custom As System.Array) Implements Extensibility.IDTExtensibility2.OnAddInsUpdate
    End Sub

    Public Sub OnStartupComplete(ByRef custom As System.Array) Implements Extensibility.IDTExtensibility2.OnStartupComplete
    End Sub

    ''' <summary>
    ''' Removes popups under either caption; the first is the one mCreateMenu builds.
    ''' </summary>
    Public Sub OnDisconnection(ByVal RemoveMode As Extensibility.ext_DisconnectMode, ByRef custom As System.Array) Implements Extensibility.IDTExtensibility2.OnDisconnection
        RemoveMenus("800CRM远程数据管理")
        RemoveMenus("远程数据管理")

    End Sub

    Public Sub OnConnection(ByVal application As Object, ByVal connectMode As Extensibility.ext_ConnectMode, ByVal addInInst As Object, ByRef custom As System.Array) Implements Extensibility.IDTExtensibility2.OnConnection
        applicationObject = application
        addInInstance = addInInst

        Me.ThisApplication = application
        ' The shared copy lets the shared mInserMerge reach Word without a Connect instance.
        mThisApp = Me.ThisApplication

    End Sub
    ''' <summary>
    ''' Called from MSForms.btnNext_Click after it builds mMergeStr, and replaces the text of Word's
    ''' current selection with that string.
    ''' </summary>
    Public Shared Sub mInserMerge()
        Dim objmyRange As Word.Selection
        objmyRange = mThisApp.Selection
        objmyRange.Text = mMergeStr


    End Sub
    Private Sub MenuItem1_Click(ByVal Ctrl As Microsoft.Office.Core.CommandBarButton, ByRef CancelDefault As Boolean) Handles MenuItem1.Click

        If mCheckOnline() = False Then
            MessageBox.Show("不能连接上服务器,请检查您的网络是否连接上Internet", "错误信息", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub

        End If
        ' The form is shown modeless and only the local reference is dropped, so the form stays
        ' open on its own.
        Dim Frm As New mainExport
        Frm.Show()
        Frm = Nothing

    End Sub
 
    Private Sub MenuItem3_Click(ByVal Ctrl As Microsoft.Office.Core.CommandBarButton, ByRef CancelDefault As Boolean) Handles MenuItem3.Click
        If mCheckOnline() = False Then
            MessageBox.Show("不能连接上服务器,请检查您的网络是否连接上Internet", "错误信息", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub


        End If

        Dim Frm As New FrmLogin
        Frm.ShowDialog()
        ' mRet is set during the login dialog; any value other than "-1" counts as a successful
        ' login, and enabling MenuItem1 here matches what mCreateMenu later derives from mIsLogin.
        If mRet <> "-1" Then
            mIsLogin = True
            MenuItem3.Enabled = True
            MenuItem1.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Builds the add-in's menu anew: login, and insert, which is enabled only after a login.
    ''' </summary>
    Private Sub mCreateMenu()
        InitMenuBarItems("800CRM远程数据管理")
        MenuItem3 = CreateButton(MenuBarItem, "远程登陆")
        MenuItem1 = CreateButton(MenuBarItem, "插入合并字段")
        MenuItem1.Enabled = mIsLogin
    End Sub

    ''' <summary>
    ''' Runs on every window activation, so the popup is rebuilt and both buttons are reassigned
    ''' each time.
    ''' </summary>
    Private Sub ThisApplication_WindowActivate(ByVal Doc As Microsoft.Office.Interop.Word.Document, ByVal Wn As Microsoft.Office.Interop.Word.Window) Handles ThisApplication.WindowActivate
        mCreateMenu()
    End Sub
End Class

' Lets the user pick a data object and its fields from a web service, then turns the chosen fields
' into merge text that is inserted into Word. btnGet_Click starts mGetServer on a worker thread.
' That thread fills globaltab and GlobalList in the same order using describeGlobal and
' describeSObject, while Timer1 advances pg1 one step per tick as a timeout. The worker reports
' through ehThreadStatus to Status, which re-enables btnGet and sets mExit so the timer stops; if
' pg1 reaches 100 first, Timer1_Elapsed reports that the server is unreachable. btnNext_Click
' builds mMergeStr from the selected fields and calls Connect.mInserMerge.
Option Strict Off
Option Explicit On 
Imports System.Exception
Imports System.Threading
Imports _dallaDex.webref1

Public Class MSForms
    Inherits System.Windows.Forms.UserControl
    ''' <summary>
    ''' Holds object names parallel by index to GlobalList and globaltab, grown one slot at a time.
    ''' </summary>
    Private mTabValue() As String
    Public Event ehThreadStatus(ByVal mstat As Integer)
    ''' <summary>
    ''' Set by Status after a successful fetch; the next timer tick sees it and stops Timer1.
    ''' </summary>
    Private mExit As Boolean
    Public Sub Status(ByVal mstat As Integer)
        ' Raised on the fetch thread: runs again on the control's thread, which owns the controls.
        If Me.InvokeRequired Then
            Me.Invoke(New ehThreadStatusEventHandler(AddressOf Status), mstat)
            Exit Sub
        End If
        pg1.Value = 100
        btnGet.Enabled = True
        ' On -1 the timer is stopped here; otherwise mExit lets the next tick stop it, and because
        ' pg1 is already 100 that tick does not go on to the timeout branch.
        If mstat = -1 Then
            Timer1.Enabled = False
            MsgBox("没有可访问对象!!", vbCritical, "警告")
        Else


            mExit = True


        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the list from a globaltab left by an earlier fetch, so reopening needs no server
    ''' call; if there is none, only the button text changes and btnNext stays disabled.
    ''' </summary>
    Private Sub MSForms_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        CType(Me.ParentForm, mainExport).AcceptButton = Me.btnGet
        CType(Me.ParentForm, mainExport).CancelButton = Me.Button2

        If Not (IsNothing(globaltab)) Then
            Erase mTabValue
            Dim mDescribeSObject As DescribeSObjectResult
            For Each mDescribeSObject In globaltab
                If mTabValue Is Nothing Then
                    ReDim Preserve mTabValue(0)
                Else
                    ' ReDim to the current Length adds one element; for example, Length 2 gives
                    ' indices 0 to 2, and the name goes into index 2.
                    ReDim Preserve mTabValue(mTabValue.Length)
                End If
                mTabValue(mTabValue.Length - 1) = mDescribeSObject.name
                GlobalList.Items.Add(mDescribeSObject.label)
            Next


        Else
            btnGet.Text = "得到数据对象"
        End If
        If GlobalList.Items.Count < 1 Then
            Me.btnNext.Enabled = False
        End If
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        CType(Me.ParentForm, mainExport).mClose()
    End Sub
    ''' <summary>
    ''' Runs on the worker thread, so control updates go through Me.Invoke; each object type costs
    ''' one describeSObject call.
    ''' </summary>
    Private Sub mGetServer()
        Try
            mGetWs()

            Me.Invoke(Sub() pg1.Value = 0)
            Timer1.Enabled = True
            Dim mObjectName As String
            Erase mTabValue
            Dim mDescribeGlobal As DescribeGlobalResult
            mDescribeGlobal = ws.describeGlobal

            If Not mDescribeGlobal Is Nothing Then
                If Not mDescribeGlobal.types Is Nothing Then
                    Dim mDescribeSObject As DescribeSObjectResult
                    For Each mObjectName In mDescribeGlobal.types


                        If mTabValue Is Nothing Then
                            ReDim Preserve mTabValue(0)
                            ' globaltab grows in step with GlobalList, so a list index selects the
                            ' matching DescribeSObjectResult in GlobalList_SelectedIndexChanged.
                            ReDim Preserve globaltab(0)
                        Else
                            ReDim Preserve mTabValue(mTabValue.Length)
                            ReDim Preserve globaltab(globaltab.Length)
                        End If


                        mDescribeSObject = ws.describeSObject(mObjectName)
                        mTabValue(mTabValue.Length - 1) = mDescribeSObject.name

                        ' Invoke waits for the UI thread, so the lambda reads this iteration's
                        ' mDescribeSObject before the loop reassigns it.
                        Me.Invoke(Sub() GlobalList.Items.Add(mDescribeSObject.label))
                        globaltab(globaltab.Length - 1) = mDescribeSObject


                    Next

                End If

            End If


            If GlobalList.Items.Count < 1 Then
                Me.Invoke(Sub() Me.btnNext.Enabled = False)
                ' -1 makes Status report that no objects are accessible.
                RaiseEvent ehThreadStatus(-1)

            Else
                Me.Invoke(Sub() Me.btnNext.Enabled = True)

                RaiseEvent ehThreadStatus(1)

            End If
        Catch ex As Exception
            ' A call failed: Timer1_Elapsed reports that the server can't be reached.
        End Try

    End Sub

    Private Sub btnGet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGet.Click
        Dim gThread As System.Threading.Thread

        ' Erasing globaltab first makes GlobalList_SelectedIndexChanged exit while the list is
        ' being refilled.
        Erase globaltab
        GlobalList.Items.Clear()

        gThread = New System.Threading.Thread(AddressOf Me.mGetServer)
        mExit = False
        ' Removing before adding keeps exactly one Status subscription, however many times the
        ' button is clicked.
        RemoveHandler ehThreadStatus, AddressOf Me.Status
        AddHandler ehThreadStatus, AddressOf Me.Status

        gThread.Start()

        ' Stays disabled until Status or the timeout branch in Timer1_Elapsed re-enables it.
        btnGet.Enabled = False
    End Sub

    ''' <summary>
    ''' Advances pg1 by 1 per tick, capped at 100; starting from 0, a timeout is reported after 100
    ''' ticks if mExit has not been set.
    ''' </summary>
    Private Sub Timer1_Elapsed(ByVal sender As System.Object, ByVal e As System.Timers.ElapsedEventArgs) Handles Timer1.Elapsed
        If pg1.Value < 100 Then pg1.Value = pg1.Value + 1
        If mExit = True Then
            Timer1.Enabled = False

        Else
            If pg1.Value >= 100 Then
                MsgBox("连接不上服务器！！", vbCritical, "警告")
                btnGet.Enabled = True
                Timer1.Enabled = False
            End If
        End If

    End Sub


    Private Sub GlobalList_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GlobalList.SelectedIndexChanged

        '得到对象
        If GlobalList.SelectedIndex < 0 OrElse IsNothing(globaltab) Then Exit Sub
        ' The selected object is stored in the shared tab, which btnNext_Click later reads; only
        ' selectable fields are listed, by their labels.
        tab = globaltab(GlobalList.SelectedIndex)
        If Not (IsNothing(tab)) Then
            If Not (IsNothing(tab.fields)) Then
                sourcels.Items.Clear()
                Dim field As Field
                For Each field In tab.fields
                    If field.selectable = True Then
                        sourcels.Items.Add(field.label)
                    End If

                Next

            End If
        End If

    End Sub

    ''' <summary>
    ''' For each selected label, finds the first field in tab with that label and appends "{!", the
    ''' object name, ":", the field's nameField and "}". For example, two selected fields give two
    ''' tokens joined without a separator. The whole string is then written over Word's selection.
    ''' </summary>
    Private Sub btnNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNext.Click
        Dim i As Integer
        Dim mField, mField1 As Field
        mMergeStr = ""

        For Each i In sourcels.SelectedIndices
            For Each mField In tab.fields
                If mField.label = sourcels.Items.Item(i) Then
                    mField1 = mField
                    Exit For
                End If
            Next
            mMergeStr = mMergeStr & "{!" & tab.name & ":" & mField1.nameField & "}"
        Next
        Connect.mInserMerge()

    End Sub

End Class

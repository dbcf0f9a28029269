''' <summary>
''' Hosts content in mainPanel: loading calls mOpen("1"), which clears the panel and adds a new
''' MSForms control. Any other name leaves the panel empty. mClose clears the panel and disposes the
''' form.
''' </summary>
Public Class mainExport

    Public Sub New()
        MyBase.New()

        '该调用是 Windows 窗体设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化

    End Sub

    Public Sub mClose()
        mainPanel.Controls.Clear()
        Dispose()
    End Sub

    Public Sub mOpen(ByVal mName As String)
        mainPanel.Controls.Clear()
        Select Case mName
            Case "1"
                Dim MSForms As MSForms = New _dallaDex.MSForms
                mainPanel.Controls.Add(MSForms)
            Case Else
        End Select

    End Sub

    Private Sub mainExport_Load( _
        ByVal sender As System.Object, _
        ByVal e As System.EventArgs) _
    Handles MyBase.Load
        mOpen("1")
    End Sub

End Class

Partial Class mainExport
    Inherits System.Windows.Forms.Form

    '窗体重写 dispose 以清理组件列表。
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    Friend WithEvents mainPanel As System.Windows.Forms.Panel
    '注: 以下过程是 Windows 窗体设计器所必需的
    '不要使用代码编辑器修改它
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.mainPanel = New System.Windows.Forms.Panel
        Me.SuspendLayout()
        '
        'mainPanel
        '
        Me.mainPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.mainPanel.Location = New System.Drawing.Point(0, 0)
        Me.mainPanel.Name = "mainPanel"
        Me.mainPanel.Size = New System.Drawing.Size(448, 405)
        Me.mainPanel.TabIndex = 0
        '
        'mainExport
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 14)
        Me.ClientSize = New System.Drawing.Size(448, 405)
        Me.ControlBox = False
        Me.Controls.Add(Me.mainPanel)
        Me.Name = "mainExport"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "插入合并字段"
        Me.TopMost = True
        Me.ResumeLayout(False)

    End Sub

End Class

Option Strict Off
Option Explicit On
Partial Class MSForms
#Region "Windows Form Designer generated code "
	Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
        InitializeComponent()
	End Sub
	'UserControl overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
    Friend WithEvents GlobalList As System.Windows.Forms.ListBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents btnGet As System.Windows.Forms.Button
    Friend WithEvents btnNext As System.Windows.Forms.Button
    Friend WithEvents pg1 As System.Windows.Forms.ProgressBar
    Friend WithEvents Timer1 As System.Timers.Timer
    Friend WithEvents sourcels As System.Windows.Forms.ListBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.btnNext = New System.Windows.Forms.Button
        Me.GlobalList = New System.Windows.Forms.ListBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Button2 = New System.Windows.Forms.Button
        Me.btnGet = New System.Windows.Forms.Button
        Me.pg1 = New System.Windows.Forms.ProgressBar
        Me.Timer1 = New System.Timers.Timer
        Me.sourcels = New System.Windows.Forms.ListBox
        Me.Label2 = New System.Windows.Forms.Label
        CType(Me.Timer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnNext
        '
        Me.btnNext.Location = New System.Drawing.Point(168, 303)
        Me.btnNext.Name = "btnNext"
        Me.btnNext.Size = New System.Drawing.Size(96, 24)
        Me.btnNext.TabIndex = 0
        Me.btnNext.Text = "插入合并字段"
        '
        'GlobalList
        '
        Me.GlobalList.ItemHeight = 12
        Me.GlobalList.Location = New System.Drawing.Point(40, 32)
        Me.GlobalList.Name = "GlobalList"
        Me.GlobalList.Size = New System.Drawing.Size(184, 256)
        Me.GlobalList.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(16, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(120, 16)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "选择对象"
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(352, 304)
        Me.Button2.Name = "Button2"
        Me.Button2.TabIndex = 3
        Me.Button2.Text = "关闭窗口"
        '
        'btnGet
        '
        Me.btnGet.Location = New System.Drawing.Point(40, 304)
        Me.btnGet.Name = "btnGet"
        Me.btnGet.Size = New System.Drawing.Size(96, 23)
        Me.btnGet.TabIndex = 4
        Me.btnGet.Text = "刷新数据对象"
        '
        'pg1
        '
        Me.pg1.Location = New System.Drawing.Point(24, 344)
        Me.pg1.Name = "pg1"
        Me.pg1.Size = New System.Drawing.Size(408, 23)
        Me.pg1.TabIndex = 40
        '
        'Timer1
        '
        Me.Timer1.Interval = 1000
        Me.Timer1.SynchronizingObject = Me
        '
        'sourcels
        '
        Me.sourcels.ItemHeight = 12
        Me.sourcels.Location = New System.Drawing.Point(240, 32)
        Me.sourcels.Name = "sourcels"
        Me.sourcels.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.sourcels.Size = New System.Drawing.Size(184, 256)
        Me.sourcels.TabIndex = 41
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(240, 8)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(120, 16)
        Me.Label2.TabIndex = 42
        Me.Label2.Text = "选择字段"
        '
        'MSForms
        '
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.sourcels)
        Me.Controls.Add(Me.pg1)
        Me.Controls.Add(Me.btnGet)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.GlobalList)
        Me.Controls.Add(Me.btnNext)
        Me.Name = "MSForms"
        Me.Size = New System.Drawing.Size(456, 376)
        CType(Me.Timer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
#End Region
End Class

Partial Class FrmLogin
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnLogin As System.Windows.Forms.Button
    Friend WithEvents Timer1 As System.Timers.Timer
    Friend WithEvents pg1 As System.Windows.Forms.ProgressBar
    Friend WithEvents tsPassWord As System.Windows.Forms.TextBox
    Friend WithEvents tsUserName As System.Windows.Forms.TextBox
    Friend WithEvents tsorgname As System.Windows.Forms.TextBox
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.Label3 = New System.Windows.Forms.Label
        Me.tsorgname = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.tsUserName = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.tsPassWord = New System.Windows.Forms.TextBox
        Me.btnLogin = New System.Windows.Forms.Button
        Me.Button2 = New System.Windows.Forms.Button
        Me.pg1 = New System.Windows.Forms.ProgressBar
        Me.Timer1 = New System.Timers.Timer
        CType(Me.Timer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(24, 16)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(64, 23)
        Me.Label3.TabIndex = 36
        Me.Label3.Text = "组织名称"
        '
        'tsorgname
        '
        Me.tsorgname.Location = New System.Drawing.Point(88, 16)
        Me.tsorgname.Name = "tsorgname"
        Me.tsorgname.TabIndex = 31
        Me.tsorgname.Text = ""
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(24, 48)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(64, 23)
        Me.Label2.TabIndex = 35
        Me.Label2.Text = "用户名称"
        '
        'tsUserName
        '
        Me.tsUserName.Location = New System.Drawing.Point(88, 48)
        Me.tsUserName.Name = "tsUserName"
        Me.tsUserName.TabIndex = 32
        Me.tsUserName.Text = ""
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(24, 72)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(56, 23)
        Me.Label1.TabIndex = 34
        Me.Label1.Text = "密码"
        '
        'tsPassWord
        '
        Me.tsPassWord.Location = New System.Drawing.Point(88, 72)
        Me.tsPassWord.Name = "tsPassWord"
        Me.tsPassWord.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.tsPassWord.TabIndex = 33
        Me.tsPassWord.Text = ""
        '
        'btnLogin
        '
        Me.btnLogin.Location = New System.Drawing.Point(40, 112)
        Me.btnLogin.Name = "btnLogin"
        Me.btnLogin.TabIndex = 37
        Me.btnLogin.Text = "登陆服务器"
        '
        'Button2
        '
        Me.Button2.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Button2.Location = New System.Drawing.Point(160, 112)
        Me.Button2.Name = "Button2"
        Me.Button2.TabIndex = 38
        Me.Button2.Text = "取消"
        '
        'pg1
        '
        Me.pg1.Location = New System.Drawing.Point(24, 144)
        Me.pg1.Name = "pg1"
        Me.pg1.Size = New System.Drawing.Size(216, 23)
        Me.pg1.TabIndex = 39
        '
        'Timer1
        '
        Me.Timer1.Interval = 1000
        Me.Timer1.SynchronizingObject = Me
        '
        'FrmLogin
        '
        Me.AcceptButton = Me.btnLogin
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 14)
        Me.CancelButton = Me.Button2
        Me.ClientSize = New System.Drawing.Size(264, 173)
        Me.ControlBox = False
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.btnLogin)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.tsorgname)
        Me.Controls.Add(Me.tsUserName)
        Me.Controls.Add(Me.tsPassWord)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.pg1)
        Me.Name = "FrmLogin"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "远程登陆"
        CType(Me.Timer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class

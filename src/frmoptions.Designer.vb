Partial Class frmoptions

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Chkautorefresh As System.Windows.Forms.CheckBox
    Friend WithEvents Chkopenbroad As System.Windows.Forms.CheckBox
    Friend WithEvents Chkminimsize As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Rdotray As System.Windows.Forms.RadioButton
    Friend WithEvents Rdoexit As System.Windows.Forms.RadioButton
    Friend WithEvents Chkshowmsg As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Cmbinterface As System.Windows.Forms.ComboBox
    Friend WithEvents Btnpicture As System.Windows.Forms.Button
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents Chksavebroad As System.Windows.Forms.CheckBox
    Friend WithEvents Txtbroadsavepath As System.Windows.Forms.TextBox
    Friend WithEvents Btnbroadsavepath As System.Windows.Forms.Button
    Friend WithEvents Chksaverecbroad As System.Windows.Forms.CheckBox
    Friend WithEvents Txtrecbroadsavepath As System.Windows.Forms.TextBox
    Friend WithEvents Btnrecbroadsavepath As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Txtfilesavepath As System.Windows.Forms.TextBox
    Friend WithEvents Btnfilesavepath As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Chkautorefresh = New System.Windows.Forms.CheckBox
        Me.Chkopenbroad = New System.Windows.Forms.CheckBox
        Me.Chkminimsize = New System.Windows.Forms.CheckBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.Rdotray = New System.Windows.Forms.RadioButton
        Me.Rdoexit = New System.Windows.Forms.RadioButton
        Me.Chkshowmsg = New System.Windows.Forms.CheckBox
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.Cmbinterface = New System.Windows.Forms.ComboBox
        Me.Btnpicture = New System.Windows.Forms.Button
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.Chksavebroad = New System.Windows.Forms.CheckBox
        Me.Txtbroadsavepath = New System.Windows.Forms.TextBox
        Me.Btnbroadsavepath = New System.Windows.Forms.Button
        Me.Chksaverecbroad = New System.Windows.Forms.CheckBox
        Me.Txtrecbroadsavepath = New System.Windows.Forms.TextBox
        Me.Btnrecbroadsavepath = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.Txtfilesavepath = New System.Windows.Forms.TextBox
        Me.Btnfilesavepath = New System.Windows.Forms.Button
        Me.Button1 = New System.Windows.Forms.Button
        Me.Button2 = New System.Windows.Forms.Button
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.AddRange(New System.Windows.Forms.Control() {Me.Chkautorefresh, Me.Chkopenbroad, Me.Chkminimsize})
        Me.GroupBox1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox1.Location = New System.Drawing.Point(8, 8)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(336, 88)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.Text = "启动"
        '
        'Chkautorefresh
        '
        Me.Chkautorefresh.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Chkautorefresh.Location = New System.Drawing.Point(16, 20)
        Me.Chkautorefresh.Name = "Chkautorefresh"
        Me.Chkautorefresh.Size = New System.Drawing.Size(300, 20)
        Me.Chkautorefresh.TabIndex = 1
        Me.Chkautorefresh.Text = "启动时自动刷新网络"
        '
        'Chkopenbroad
        '
        Me.Chkopenbroad.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Chkopenbroad.Location = New System.Drawing.Point(16, 42)
        Me.Chkopenbroad.Name = "Chkopenbroad"
        Me.Chkopenbroad.Size = New System.Drawing.Size(300, 20)
        Me.Chkopenbroad.TabIndex = 2
        Me.Chkopenbroad.Text = "启动时打开广播记录"
        '
        'Chkminimsize
        '
        Me.Chkminimsize.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Chkminimsize.Location = New System.Drawing.Point(16, 64)
        Me.Chkminimsize.Name = "Chkminimsize"
        Me.Chkminimsize.Size = New System.Drawing.Size(300, 20)
        Me.Chkminimsize.TabIndex = 3
        Me.Chkminimsize.Text = "启动后最小化到系统托盘"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.AddRange(New System.Windows.Forms.Control() {Me.Rdotray, Me.Rdoexit, Me.Chkshowmsg})
        Me.GroupBox2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox2.Location = New System.Drawing.Point(8, 100)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(336, 88)
        Me.GroupBox2.TabIndex = 4
        Me.GroupBox2.Text = "关闭主窗口时"
        '
        'Rdotray
        '
        Me.Rdotray.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Rdotray.Location = New System.Drawing.Point(16, 20)
        Me.Rdotray.Name = "Rdotray"
        Me.Rdotray.Size = New System.Drawing.Size(300, 20)
        Me.Rdotray.TabIndex = 5
        Me.Rdotray.Text = "最小化到系统托盘"
        '
        'Rdoexit
        '
        Me.Rdoexit.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Rdoexit.Location = New System.Drawing.Point(16, 42)
        Me.Rdoexit.Name = "Rdoexit"
        Me.Rdoexit.Size = New System.Drawing.Size(300, 20)
        Me.Rdoexit.TabIndex = 6
        Me.Rdoexit.Text = "退出程序"
        '
        'Chkshowmsg
        '
        Me.Chkshowmsg.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Chkshowmsg.Location = New System.Drawing.Point(16, 64)
        Me.Chkshowmsg.Name = "Chkshowmsg"
        Me.Chkshowmsg.Size = New System.Drawing.Size(300, 20)
        Me.Chkshowmsg.TabIndex = 7
        Me.Chkshowmsg.Text = "最小化到系统托盘时显示提示"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.AddRange(New System.Windows.Forms.Control() {Me.Cmbinterface, Me.Btnpicture})
        Me.GroupBox3.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox3.Location = New System.Drawing.Point(8, 192)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(336, 52)
        Me.GroupBox3.TabIndex = 8
        Me.GroupBox3.Text = "界面"
        '
        'Cmbinterface
        '
        Me.Cmbinterface.Location = New System.Drawing.Point(16, 20)
        Me.Cmbinterface.Name = "Cmbinterface"
        Me.Cmbinterface.Size = New System.Drawing.Size(232, 20)
        Me.Cmbinterface.TabIndex = 9
        Me.Cmbinterface.Items.AddRange(New Object() {"tree", "red", "green", "stone", "skin"})
        '
        'Btnpicture
        '
        Me.Btnpicture.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Btnpicture.Location = New System.Drawing.Point(256, 18)
        Me.Btnpicture.Name = "Btnpicture"
        Me.Btnpicture.Size = New System.Drawing.Size(64, 24)
        Me.Btnpicture.TabIndex = 10
        Me.Btnpicture.Text = "图片..."
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.AddRange(New System.Windows.Forms.Control() {Me.Chksavebroad, Me.Txtbroadsavepath, Me.Btnbroadsavepath, Me.Chksaverecbroad, Me.Txtrecbroadsavepath, Me.Btnrecbroadsavepath, Me.Label1, Me.Txtfilesavepath, Me.Btnfilesavepath})
        Me.GroupBox4.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox4.Location = New System.Drawing.Point(8, 248)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(336, 160)
        Me.GroupBox4.TabIndex = 11
        Me.GroupBox4.Text = "记录和文件"
        '
        'Chksavebroad
        '
        Me.Chksavebroad.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Chksavebroad.Location = New System.Drawing.Point(16, 18)
        Me.Chksavebroad.Name = "Chksavebroad"
        Me.Chksavebroad.Size = New System.Drawing.Size(300, 20)
        Me.Chksavebroad.TabIndex = 12
        Me.Chksavebroad.Text = "保存我发布的广播，位置："
        '
        'Txtbroadsavepath
        '
        Me.Txtbroadsavepath.Location = New System.Drawing.Point(16, 40)
        Me.Txtbroadsavepath.Name = "Txtbroadsavepath"
        Me.Txtbroadsavepath.Size = New System.Drawing.Size(232, 21)
        Me.Txtbroadsavepath.TabIndex = 13
        Me.Txtbroadsavepath.Text = ""
        '
        'Btnbroadsavepath
        '
        Me.Btnbroadsavepath.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Btnbroadsavepath.Location = New System.Drawing.Point(256, 38)
        Me.Btnbroadsavepath.Name = "Btnbroadsavepath"
        Me.Btnbroadsavepath.Size = New System.Drawing.Size(64, 24)
        Me.Btnbroadsavepath.TabIndex = 14
        Me.Btnbroadsavepath.Text = "浏览..."
        '
        'Chksaverecbroad
        '
        Me.Chksaverecbroad.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Chksaverecbroad.Location = New System.Drawing.Point(16, 64)
        Me.Chksaverecbroad.Name = "Chksaverecbroad"
        Me.Chksaverecbroad.Size = New System.Drawing.Size(300, 20)
        Me.Chksaverecbroad.TabIndex = 15
        Me.Chksaverecbroad.Text = "保存我接收的广播，位置："
        '
        'Txtrecbroadsavepath
        '
        Me.Txtrecbroadsavepath.Location = New System.Drawing.Point(16, 86)
        Me.Txtrecbroadsavepath.Name = "Txtrecbroadsavepath"
        Me.Txtrecbroadsavepath.Size = New System.Drawing.Size(232, 21)
        Me.Txtrecbroadsavepath.TabIndex = 16
        Me.Txtrecbroadsavepath.Text = ""
        '
        'Btnrecbroadsavepath
        '
        Me.Btnrecbroadsavepath.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Btnrecbroadsavepath.Location = New System.Drawing.Point(256, 84)
        Me.Btnrecbroadsavepath.Name = "Btnrecbroadsavepath"
        Me.Btnrecbroadsavepath.Size = New System.Drawing.Size(64, 24)
        Me.Btnrecbroadsavepath.TabIndex = 17
        Me.Btnrecbroadsavepath.Text = "浏览..."
        '
        'Label1
        '
        Me.Label1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label1.Location = New System.Drawing.Point(16, 112)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(300, 16)
        Me.Label1.TabIndex = 18
        Me.Label1.Text = "接收的文件保存在："
        '
        'Txtfilesavepath
        '
        Me.Txtfilesavepath.Location = New System.Drawing.Point(16, 130)
        Me.Txtfilesavepath.Name = "Txtfilesavepath"
        Me.Txtfilesavepath.Size = New System.Drawing.Size(232, 21)
        Me.Txtfilesavepath.TabIndex = 19
        Me.Txtfilesavepath.Text = ""
        '
        'Btnfilesavepath
        '
        Me.Btnfilesavepath.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Btnfilesavepath.Location = New System.Drawing.Point(256, 128)
        Me.Btnfilesavepath.Name = "Btnfilesavepath"
        Me.Btnfilesavepath.Size = New System.Drawing.Size(64, 24)
        Me.Btnfilesavepath.TabIndex = 20
        Me.Btnfilesavepath.Text = "浏览..."
        '
        'Button1
        '
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Button1.Location = New System.Drawing.Point(184, 420)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(72, 24)
        Me.Button1.TabIndex = 21
        Me.Button1.Text = "确　定"
        '
        'Button2
        '
        Me.Button2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Button2.Location = New System.Drawing.Point(272, 420)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(72, 24)
        Me.Button2.TabIndex = 22
        Me.Button2.Text = "取　消"
        '
        'frmoptions
        '
        Me.AcceptButton = Me.Button1
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 14)
        Me.CancelButton = Me.Button2
        Me.ClientSize = New System.Drawing.Size(352, 456)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.GroupBox1, Me.GroupBox2, Me.GroupBox3, Me.GroupBox4, Me.Button1, Me.Button2})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmoptions"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "选项"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class

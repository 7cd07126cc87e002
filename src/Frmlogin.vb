''' <summary>
''' Registration: the user name and registration code are stored only when login's check accepts them.
''' </summary>
Public Class Frmlogin
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Both fields must be non-empty before the pair is checked. Nothing is stored unless
    ''' login.check accepts the pair.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If Txtusername.Text = "" Or Txtregcode.Text = "" Then
            MessageBox.Show("请输入用户名和注册码！", "LAN Messenger", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        Dim log As New login
        If Not log.check(Txtusername.Text, Txtregcode.Text) Then
            MessageBox.Show("注册码不正确，注册失败！", "LAN Messenger", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        ' The pair is written as username and regcode under the settings key, where login.registok
        ' reads it at later checks. The main window's register item is then disabled.
        Dim reg As New operatereg
        reg.keyname = "software\dorsazo\LAN Messenger"
        reg.writereg("username", Txtusername.Text)
        reg.writereg("regcode", Txtregcode.Text)
        MessageBox.Show("注册成功，感谢您的支持！", "LAN Messenger", MessageBoxButtons.OK, MessageBoxIcon.Information)
        frmmain.defform.help_register.Enabled = False
        Me.Close()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub
End Class

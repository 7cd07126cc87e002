''' <summary>
''' The reminder: at a clock time or after a number of minutes, frmmain's Timer1 shows the text.
''' </summary>
Public Class Frmtimeset
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The picker starts at the current time, so the clock-time option defaults to now.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitializeComponent()
        DateTimePicker1.Value = DateTime.Now
    End Sub

    Private Shared defaultInstance As Frmtimeset
    ''' <summary>
    ''' This is the same single shared instance as Frmcontacter.defform: a disposed form is replaced
    ''' by a new one whose picker starts at the current time again.
    ''' </summary>
    Public Shared Property defform() As Frmtimeset
        Get
            If defaultInstance Is Nothing OrElse defaultInstance.IsDisposed = True Then
                defaultInstance = New Frmtimeset
            End If
            Return defaultInstance
        End Get
        Set(ByVal Value As Frmtimeset)
            defaultInstance = Value
        End Set
    End Property

    ' Timer1 keeps the current time shown while the form is.
    Private Sub Frmtimeset_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.VisibleChanged
        ' The label's clock runs only while the form is visible. Hiding or closing the form stops
        ' Timer1.
        Timer1.Enabled = Me.Visible
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Lblnow.Text = "现在时间：" + DateTime.Now.ToLongTimeString
    End Sub

    ''' <summary>
    ''' Everything frmmain's Timer1 uses is set before that timer starts. RadioButton1 checked means
    ''' the clock-time mode, and the time is passed as a short time string along with the minute
    ''' count. timepassed is reset to 0 so that an earlier reminder's count does not carry over.
    ''' PictureBox1 is shown while a reminder is set.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If Txtmsg.Text = "" Then
            MessageBox.Show("请输入提醒的内容！", "LAN Messenger", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        With frmmain.defform
            .setforclock = RadioButton1.Checked
            .timesetclock = DateTimePicker1.Value.ToShortTimeString
            .timesetvalue = NumericUpDown1.Value
            .timepassed = 0
            .msg = Txtmsg.Text
            .PictureBox1.Visible = True
            .Timer1.Enabled = True
        End With
        Me.Close()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub
End Class

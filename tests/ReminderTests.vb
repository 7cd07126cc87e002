''' <summary>
''' Sets reminders through the Setting menu's dialog and drives the main window's Timer1 by hand,
''' reading the message boxes each step raises. remind fills Frmtimeset.defform and confirms it with
''' Button1; tick raises Timer1's OnTick once and returns what it shows. A set reminder shows
''' PictureBox1 and enables Timer1; when the reminder fires, its text is shown and both are turned
''' off. A reminder without text is refused and leaves the dialog open.
''' </summary>
Public Class ReminderTests
    Private ReadOnly main As frmmain = App.program()

    ''' <summary>Sets the reminder through Setting > Reminder, as a user fills in the dialog.</summary>
    Private Function remind(ByVal fill As Action(Of Frmtimeset)) As String()
        ' The menu click opens the dialog, the caller fills it, and Button1 confirms; any refusal
        ' comes back in the returned array.
        Return answers(Sub()
                           main.set_timeset.PerformClick()
                           fill(Frmtimeset.defform)
                           Frmtimeset.defform.Button1.PerformClick()
                       End Sub)
    End Function

    ''' <summary>One tick of the main window's Timer1, as its interval ends.</summary>
    Private Function tick() As String()
        Return answers(Sub() raise(main.Timer1, "OnTick", EventArgs.Empty))
    End Function

    <Fact>
    Public Sub ReminderAfterMinutesShowsItsTextAtTheLastTick()
        Assert.Empty(remind(Sub(f)
                                ' RadioButton2 counts down in minutes; at 2, the first tick shows
                                ' nothing and the second shows the text.
                                f.RadioButton2.Checked = True
                                f.NumericUpDown1.Value = 2
                                f.Txtmsg.Text = "stretch your legs"
                            End Sub))
        Assert.True(ui(Function() main.PictureBox1.Visible))
        Assert.True(ui(Function() main.Timer1.Enabled))
        Assert.Empty(tick())
        Assert.Equal({"stretch your legs"}, tick())
        Assert.False(ui(Function() main.PictureBox1.Visible))
        Assert.False(ui(Function() main.Timer1.Enabled))
    End Sub

    <Fact>
    Public Sub ReminderAtAClockTimeShowsItsTextInThatMinute()
        ' In the last three seconds of a minute it waits 4 seconds, so the time set and the tick
        ' fall in the same minute.
        If Date.Now.Second >= 57 Then Threading.Thread.Sleep(4000)
        Assert.Empty(remind(Sub(f)
                                f.RadioButton1.Checked = True
                                f.DateTimePicker1.Value = Date.Now
                                f.Txtmsg.Text = "call home"
                            End Sub))
        Assert.Equal({"call home"}, tick())
        Assert.False(ui(Function() main.PictureBox1.Visible))
    End Sub

    <Fact>
    Public Sub ReminderWithoutTextIsRefused()
        Assert.Equal({"请输入提醒的内容！"}, remind(Sub(f) f.Txtmsg.Text = ""))
        Assert.False(ui(Function() main.PictureBox1.Visible))
        ' The refusal leaves the dialog open, so it is closed here.
        ui(Sub() Frmtimeset.defform.Close())
    End Sub
End Class

Public Class StartTests
    <Fact>
    Public Sub StartListsTheRemoteContactsAndShowsTheUnregisteredNotice()
        Dim main As frmmain = App.program()
        Assert.Equal({"faraway"}, ui(Function() main.ListBox2.Items.Cast(Of String)().ToArray()))
        Assert.EndsWith("远程： 1 人", ui(Function() main.StatusBar1.Panels(2).Text))
        Assert.Contains("软件尚未注册，您将不能使用部分功能!", App.atstart)
    End Sub

    <Fact>
    Public Sub MessageToLocalhostShowsAsSentAndAsReceived()
        Dim main As frmmain = App.program()
        ui(Sub()
               main.RTxtmessenge.Clear()
               main.Txtcontacter.Text = "localhost"
               main.Txtmessenge.Text = "hello over udp"
               main.Btnsendmsg.PerformClick()
           End Sub)
        Assert.True(waitfor(Function() conversation().Contains("localhost 说：")), conversation() + "|" + ui(Function() main.Visible.ToString() + main.Enabled.ToString() + main.Btnsendmsg.CanSelect.ToString()) + "|" + String.Join("|", messages()))
        Assert.Contains(Environment.MachineName + " 说：", conversation())
        Assert.Equal(2, conversation().Split({"hello over udp"}, StringSplitOptions.None).Length - 1)
        Assert.Equal("", ui(Function() main.Txtmessenge.Text))
    End Sub
End Class

Public Class StartTests
    <Fact>
    Public Sub StartListsTheContactsAppliesTheOptionsAndShowsTheUnregisteredNotice()
        Dim main As frmmain = App.program()
        Assert.Equal({"faraway"}, ui(Function() main.ListBox2.Items.Cast(Of String)().ToArray()))
        Assert.Contains("软件尚未注册，您将不能使用部分功能!", App.atstart)
        ' The options of this start: the red skin loads without the error that resets it, the LAN
        ' list is refreshed, and Timer1's first tick sends the window to the notification area.
        Assert.DoesNotContain("加载自定义图片错误！将使用默认界面形式", App.atstart)
        Assert.Equal({"starthost"}, App.lanatstart)
        Assert.True(App.hiddenatstart)
        Assert.Equal("局域网： 1 人   远程： 1 人", App.statusatstart)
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
        ' Sent, and received by the program's own listener.
        Assert.True(waitfor(Function() conversation().Split({"hello over udp"}, StringSplitOptions.None).Length = 3), conversation())
        Assert.Contains("localhost 说：" + vbCr + "hello over udp", conversation())
        Assert.Contains(Environment.MachineName + " 说：", conversation())
        Assert.Equal("", ui(Function() main.Txtmessenge.Text))
    End Sub
End Class

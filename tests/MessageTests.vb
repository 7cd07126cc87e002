Imports System.Drawing
Imports System.Net
Imports Microsoft.Win32

Public Class MessageTests
    Private ReadOnly main As frmmain = App.program()

    ''' <summary>
    ''' Fills the contact and message boxes that every send path reads.
    ''' </summary>
    Private Sub write(ByVal contact As String, ByVal text As String)
        main.Txtcontacter.Text = contact
        main.Txtmessenge.Text = text
    End Sub

    <Fact>
    Public Sub SendRefusesAnEmptyContactAnEmptyMessageAndAContactThatCannotBeReached()
        ' An empty contact is refused before the message is looked at.
        Assert.Equal({"你要给谁发消息？"}, answers(Sub()
                                                 write("", "to nobody")
                                                 main.Btnsendmsg.PerformClick()
                                             End Sub))
        ' The toolbar's send button (index 5) takes the same way.
        Assert.Equal({"没有可以发送的消息"}, answers(Sub()
                                                 write("localhost", "")
                                                 ' The protected OnButtonClick is raised with
                                                 ' ToolBarsend as the clicked button, so the
                                                 ' toolbar's own dispatch is exercised.
                                                 raise(main.ToolBar1, "OnButtonClick", New ToolBarButtonClickEventArgs(main.ToolBarsend))
                                             End Sub))
        Assert.Equal({"无法传送消息，无此联系人或联系人不在线!"}, answers(Sub()
                                                              write("no-such-host.invalid", "lost")
                                                              main.operation_send.PerformClick()
                                                          End Sub))
        ' An unreachable send adds nothing to the conversation.
        Assert.DoesNotContain("lost", conversation())
    End Sub

    <Fact>
    Public Sub SendToARemoteContactWarnsAndGoesToItsStoredAddress()
        ' faraway is stored at 127.0.0.2, where the program's own listener hears it too.
        Dim shown As String() = answers(Sub()
                                            write("faraway", "to the stored address")
                                            main.Btnsendmsg.PerformClick()
                                        End Sub)
        ' A remote contact brings up exactly one warning box before sending.
        Assert.StartsWith("    您正试图向一个远程联系人发送消息或文件", Assert.Single(shown))
        ' Three pieces after the split mean the text appears twice: once as the sender's own copy
        ' and once as received by the program's listener at 127.0.0.2.
        Assert.True(waitfor(Function() conversation().Split({"to the stored address"}, StringSplitOptions.None).Length = 3), conversation())
    End Sub

    <Fact>
    Public Sub ReceivedMessageShowsUnderTheStoredNameOfARemoteContactAtThatAddress()
        App.setting("nearby", "127.0.0.1", "\remotelist")
        Try
            Dim conn As New connection
            conn.sendmessenge("from a known address", "localhost")
            Assert.True(waitfor(Function() conversation().Contains("nearby 说：" + vbCr + "from a known address")), conversation())
        Finally
            ' Removed in the Finally so that no other test sees the name nearby.
            Registry.CurrentUser.OpenSubKey(App.settings + "\remotelist", True).DeleteValue("nearby")
        End Try
    End Sub

    <Fact>
    Public Sub MessageToTheHiddenWindowRaisesThePopUpAndFlickersTheTrayIcon()
        ' Closing goes to the notification area while "closed" is not set.
        ui(Sub() main.Close())
        ' Close only hides the window, so the test waits for it to become invisible.
        Assert.True(waitfor(Function() Not ui(Function() main.Visible)))
        Dim conn As New connection
        conn.sendmessenge("while away", "localhost")
        Dim popup As Frmscroll = Nothing
        Assert.True(waitfor(Function()
                                ' Polls the open forms until the pop-up created for the message
                                ' appears.
                                popup = ui(Function() Application.OpenForms.OfType(Of Frmscroll)().FirstOrDefault())
                                Return popup IsNot Nothing
                            End Function))
        ' Received text is shown as "name 说：", a carriage return, then the message.
        Assert.Equal("localhost 说：" + vbCr + "while away", ui(Function() popup.Lblmsg.Text))
        Assert.True(ui(Function() main.Timer2.Enabled))
        Assert.True(ui(Function() main.NotifyIcon1.Visible))
        ' The tray icon takes turns between the same two icons.
        ui(Sub() main.Timer2.Enabled = False)
        Dim icons As New List(Of Icon)
        ' With the timer stopped, each manual tick swaps the icon exactly once: ticks one and
        ' three give the same icon, tick two gives the other.
        For turn As Integer = 1 To 3
            ui(Sub() raise(main.Timer2, "OnTick", EventArgs.Empty))
            icons.Add(ui(Function() main.NotifyIcon1.Icon))
        Next
        Assert.NotSame(icons(0), icons(1))
        Assert.Same(icons(0), icons(2))
        ' A second message to the pop-up while it is up rises from the same place.
        Assert.True(waitfor(Function() ui(Function() popup.Timer2.Enabled)))
        Dim top As Integer = ui(Function() popup.Top)
        ui(Sub() popup.scrollshow("again"))
        Assert.True(waitfor(Function() ui(Function() Not popup.Timer1.Enabled)))
        ' Once Timer1 has stopped, the pop-up stands where it stood before, so the second message
        ' did not move its resting place.
        Assert.Equal(top, ui(Function() popup.Top))
        ' Clicking the pop-up brings the window back.
        ui(Sub() raise(popup.Lblmsg, "OnClick", EventArgs.Empty))
        ' The window is visible again and the tray icon is gone.
        Assert.True(ui(Function() main.Visible))
        Assert.False(ui(Function() main.NotifyIcon1.Visible))
        ui(Sub() popup.Close())
    End Sub

    <Fact>
    Public Sub FontAndColourChosenAreStoredAndShowTheNextMessageSent()
        ' A 16-point bold serif font, checked below by name, size and weight.
        Dim chosen As New Font(FontFamily.GenericSerif, 16, FontStyle.Bold)
        ui(Sub()
               main.FontDialog1.Font = chosen
               main.FontDialog1.Color = Color.Red
               main.Button1.PerformClick()
           End Sub)
        Dim reg As New operatereg
        reg.keyname = App.settings
        ' The colour is stored as its ARGB integer in text; for red that is -65536.
        Assert.Equal(Color.Red.ToArgb().ToString(), reg.getreg("color"))
        Assert.NotEmpty(CStr(reg.getreg("font")))

        ui(Sub()
               write("localhost", "in red")
               main.Btnsendmsg.PerformClick()
           End Sub)
        ui(Sub()
               ' LastIndexOf finds the header of this machine's latest message, and IndexOf
               ' searches from there, so an earlier "in red" is not selected; 6 is the length of
               ' "in red".
               Dim sent As Integer = main.RTxtmessenge.Text.LastIndexOf(Environment.MachineName + " 说：")
               main.RTxtmessenge.Select(main.RTxtmessenge.Text.IndexOf("in red", sent), 6)
               Assert.Equal(Color.Red.ToArgb(), main.RTxtmessenge.SelectionColor.ToArgb())
               Assert.Equal(chosen.Name, main.RTxtmessenge.SelectionFont.Name)
               Assert.Equal(16.0F, main.RTxtmessenge.SelectionFont.Size)
               Assert.True(main.RTxtmessenge.SelectionFont.Bold)
           End Sub)
        ' Removes the stored font so that later tests send in the default one.
        Registry.CurrentUser.OpenSubKey(App.settings, True).DeleteValue("font")
    End Sub

    <Fact>
    Public Sub ShowsThisMachinesIPAddresses()
        Dim shown As String = Assert.Single(answers(Sub() main.operation_scanip.PerformClick()))
        Assert.Contains("本机的IP地址", shown)
        ' Every address DNS reports for this host must appear in the one box shown.
        For Each address As IPAddress In Dns.GetHostAddresses(Dns.GetHostName())
            Assert.Contains(address.ToString(), shown)
        Next
    End Sub

    <Fact>
    Public Sub SavedConversationOpensInTheRecordWindow()
        ' A new file name for every run, so an older record cannot satisfy the checks.
        App.filepath = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") + ".rtf")
        ui(Sub()
               main.RTxtmessenge.AppendText("a line to keep" + vbCrLf)
               main.file_save.PerformClick()
           End Sub)
        Dim saved As String = File.ReadAllText(App.filepath)
        ' The conversation is saved as RTF, whose text starts with "{\rtf".
        Assert.StartsWith("{\rtf", saved)
        Assert.Contains("a line to keep", saved)

        ui(Sub() main.file_open.PerformClick())
        ' Single also requires that exactly one record window is open.
        Dim record As Frmopenfile = ui(Function() Application.OpenForms.OfType(Of Frmopenfile)().Single())
        Assert.Contains("a line to keep", ui(Function() record.RichTextBox1.Text))
        ui(Sub() record.Close())
    End Sub

    <Fact>
    Public Sub MessengerServiceSendsToALanContactAndRefusesARemoteOne()
        Dim log As String = Path.GetTempFileName()
        ' The program writes each messenger-service send to the file this variable names, as
        ' "contact: text" followed by a line feed.
        Environment.SetEnvironmentVariable("NET_SEND_LOG", log)
        Assert.Empty(answers(Sub()
                                 write("vm", "by the messenger service")
                                 main.operation_ltrsvc.PerformClick()
                             End Sub))
        Assert.True(waitfor(Function() File.ReadAllText(log) = "vm: by the messenger service" + vbLf))
        ' A successful send clears the message box.
        Assert.Equal("", ui(Function() main.Txtmessenge.Text))

        Assert.Equal({"只能在局域网范围内使用Windows信使服务！"}, answers(Sub()
                                                              write("faraway", "not this way")
                                                              main.operation_ltrsvc.PerformClick()
                                                          End Sub))
        ' Waits half a second so that a late write would have reached the log; the log still holds
        ' only the first line, so the refused send wrote nothing.
        Threading.Thread.Sleep(500)
        Assert.Equal("vm: by the messenger service" + vbLf, File.ReadAllText(log))
    End Sub
End Class

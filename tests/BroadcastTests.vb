Imports System.Text

Public Class BroadcastTests
    ''' <summary>
    ''' Every test shares the one running program. App.program starts it on the first call only.
    ''' </summary>
    Private ReadOnly main As frmmain = App.program()

    <Fact>
    Public Sub BroadcastToLocalhostIsShownAndLoggedOnBothSidesAndSeenInTheLogs()
        ' Fresh folders for the sent and received logs ensure that every log file checked below
        ' comes from this test alone.
        Dim sent As String = tempfolder(), received As String = tempfolder()
        App.setting("savebroad", 1)
        App.setting("broadsavepath", sent)
        App.setting("saverecbroad", 1)
        App.setting("recbroadsavepath", received)
        Dim hosts As String = Path.GetTempFileName()
        ' Two contacts, both this program.
        File.WriteAllText(hosts, "127.0.0.1 localhost 127.0.0.2" + vbLf)
        ' The program takes its LAN list from the file that LANMSG_HOSTS names. The variable is
        ' cleared right after the dialog runs, so later refreshes do not see these hosts.
        Environment.SetEnvironmentVariable("LANMSG_HOSTS", hosts)
        ' The dialog itself, as the licence check would open it: refresh, tick all, send.
        ui(Sub()
               Dim dialog As New Frmsendtoall
               dialog.Show()
               dialog.Button3.PerformClick()
               dialog.RadioButton1.PerformClick()
               dialog.Txtbrdmsg.Text = "to everyone"
               dialog.Button1.PerformClick()
           End Sub)
        Environment.SetEnvironmentVariable("LANMSG_HOSTS", Nothing)
        ' One broadcast is reported and logged once, however many it went to.
        Assert.Equal(2, conversation().Split({"已完成广播！"}, StringSplitOptions.None).Length)
        Assert.Equal(2, File.ReadAllText(Path.Combine(sent, "broadcast.txt"), Encoding.Unicode).Split({vbCrLf + "to everyone" + vbCrLf}, StringSplitOptions.None).Length)

        ' Each of the two receivers shows the text in its own message box, so exactly two answered
        ' boxes contain it. waitfor gives the datagrams time to arrive.
        Assert.True(waitfor(Function() messages().Count(Function(m) m.Contains("to everyone")) = 2), String.Join("|", messages()))
        Assert.Contains("localhost 广播  说：" + vbCr + "to everyone", conversation())
        ' The notices show before the records are written; a read is refused while the program holds the log.
        Dim log As String = ""
        ' Three pieces means two sender headers, one for each received copy. succeeds turns a
        ' refused read into a retry rather than a failure.
        Assert.True(waitfor(Function() succeeds(Sub() log = File.ReadAllText(Path.Combine(received, "recbroadcast.txt"), Encoding.Unicode)) _
                                AndAlso log.Split({"广播人： "}, StringSplitOptions.None).Length = 3), log)
        Assert.StartsWith("广播人： localhost   ", log)
        Assert.Contains(vbCrLf + "to everyone" + vbCrLf, log)

        ' The logs' viewer shows both logs on their tabs.
        ui(Sub() main.operation_brdlist.PerformClick())
        Dim logs As Frmshowbroad = ui(Function() Application.OpenForms.OfType(Of Frmshowbroad)().Single())
        Assert.Contains("to everyone", ui(Function() logs.RichTextBox1.Text))
        Assert.Contains("广播人： localhost", ui(Function() logs.RichTextBox2.Text))

        ' Export writes the tab's log beside it; opening the file can't work here, so its error follows.
        Assert.Equal({"创建WORD文件时出错！"}, answers(Sub()
                                                    logs.TabControl1.SelectedIndex = 1
                                                    logs.Button1.PerformClick()
                                                End Sub))
        ' Tab 1 is the received log, so only recbroadcast.doc is written, holding RTF text, and no
        ' broadcast.doc is made.
        Assert.StartsWith("{\rtf", File.ReadAllText(Path.Combine(received, "recbroadcast.doc")))
        Assert.False(File.Exists(Path.Combine(sent, "broadcast.doc")))

        ' Clear empties the chosen log only after Yes.
        App.reply = DialogResult.No
        ' Either answer shows exactly one confirmation. Yes empties the received log to zero bytes
        ' and clears its tab, while the sent log keeps its contents.
        Assert.Single(answers(Sub() logs.Button4.PerformClick()))
        Assert.NotEqual(0, New FileInfo(Path.Combine(received, "recbroadcast.txt")).Length)
        App.reply = DialogResult.Yes
        Assert.Single(answers(Sub() logs.Button4.PerformClick()))
        Assert.Equal(0, New FileInfo(Path.Combine(received, "recbroadcast.txt")).Length)
        Assert.Equal("", ui(Function() logs.RichTextBox2.Text))
        Assert.NotEqual(0, New FileInfo(Path.Combine(sent, "broadcast.txt")).Length)
        ui(Sub() logs.Close())
    End Sub

    <Fact>
    Public Sub LogsViewerSaysWhenALogIsMissing()
        App.setting("broadsavepath", tempfolder())
        App.setting("recbroadsavepath", tempfolder())
        ' Building the viewer alone raises both missing-log notices, in this order, because both
        ' folders are new and empty. The viewer is disposed straight away.
        Dim shown As String() = answers(Sub() Call New Frmshowbroad().Dispose())
        Assert.Equal({"未能找到保存的广播记录", "未能找到保存的接收广播记录"}, shown)
    End Sub

    <Fact>
    Public Sub BroadcastRefusesAnEmptyText()
        ' The empty-text notice must be the only box shown. The dialog is then closed so it does
        ' not stay open for other tests.
        Assert.Equal({"没有可以发送的消息"}, answers(Sub()
                                                 Dim dialog As New Frmsendtoall
                                                 dialog.Show()
                                                 dialog.Txtbrdmsg.Text = ""
                                                 dialog.Button1.PerformClick()
                                                 dialog.Close()
                                             End Sub))
    End Sub

    <Fact>
    Public Sub EveryWayIntoTheBroadcastDialogIsRefusedWhileUnregistered()
        Dim opened As Integer = 0
        ' Any broadcast dialog that does appear is counted and closed. The four ways in are the
        ' label, the menu item, the toolbar button and the tray menu item. Each must give the
        ' unregistered notice instead, four notices in all with none opened. onform is cleared in
        ' Finally so that later tests' forms are not handled here.
        App.onform = Sub(f)
                         If TypeOf f Is Frmsendtoall Then
                             opened += 1
                             f.Close()
                         End If
                     End Sub
        Try
            Dim shown As String() = answers(Sub()
                                                raise(main.Label3, "OnClick", EventArgs.Empty)
                                                main.operation_sendtoall.PerformClick()
                                                raise(main.ToolBar1, "OnButtonClick", New ToolBarButtonClickEventArgs(main.ToolBartoall))
                                                main.conmnsendtoall.PerformClick()
                                            End Sub)
            Assert.Equal(Enumerable.Repeat("很抱歉，此功能目前不可用，因为您尚未进行注册!", 4), shown)
            Assert.Equal(0, opened)
        Finally
            App.onform = Nothing
        End Try
    End Sub
End Class

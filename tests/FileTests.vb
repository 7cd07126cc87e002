Imports System.Net.Sockets

Public Class FileTests
    ''' <summary>
    ''' The program's main form, whose progress bar, transfer listener and send connection the tests
    ''' below inspect.
    ''' </summary>
    Private ReadOnly main As frmmain = App.program()
    Private ReadOnly inbox As String = tempfolder()

    ''' <summary>
    ''' Points the program's receive folder at this instance's own new temp folder. xUnit builds a
    ''' new instance for every test, so each test receives into an empty folder, and the
    ''' empty-folder check after a refusal depends on that.
    ''' </summary>
    Public Sub New()
        App.setting("filesavepath", inbox)
    End Sub

    ''' <summary>
    ''' Writes size pseudo-random bytes to photo.bin in a new temp folder. Seeding Random with size
    ''' makes equal sizes give equal content, and the fresh folder keeps one test's offer from
    ''' meeting another's file.
    ''' </summary>
    Private Shared Function newfile(ByVal size As Integer) As String
        Dim folder As String = tempfolder()
        ' VB array bounds are inclusive, so size - 1 yields exactly size bytes; newfile(10) gives
        ' ten.
        Dim bytes(size - 1) As Byte
        Call New Random(size).NextBytes(bytes)
        Dim file As String = Path.Combine(folder, "photo.bin")
        IO.File.WriteAllBytes(file, bytes)
        Return file
    End Function

    ''' <summary>Offers the file to the contact from the send-file dialog, as its licence check would open it.</summary>
    Private Function offer(ByVal file As String, ByVal contact As String) As String()
        ' The dialog is filled and sent inside answers, so every message box raised by the
        ' dialog's checks or by the send is returned in order.
        Return answers(Sub()
                           frmsendfile.defform.Show()
                           frmsendfile.defform.Txtfilename.Text = file
                           frmsendfile.defform.ComboBox1.Text = contact
                           frmsendfile.defform.Button2.PerformClick()
                           frmsendfile.defform.Close()
                       End Sub)
    End Function

    <Fact>
    Public Sub AcceptedFileArrivesWholeInTheReceiveFolder()
        Dim file As String = newfile(20000)
        Dim shows As Integer = 0
        ' Counts each time the bar turns visible, since by the end of the transfer it is hidden
        ' again.
        AddHandler main.ProgressBar1.VisibleChanged, Sub(s, e) If main.ProgressBar1.Visible Then shows += 1
        ' Another program has the file open for writing meanwhile.
        Dim other As New FileStream(file, FileMode.Open, FileAccess.ReadWrite, FileShare.Read)
        ' The stream opened above holds write access and shares only reading, so the program's
        ' send succeeds only if it opens the file for reading while letting others write.
        offer(file, "localhost")
        Assert.Contains("已经向 localhost 发出发送文件的邀请，请等待对方接受...", conversation())
        Assert.True(waitfor(Function() conversation().Contains("文件已成功接收并保存在：" + inbox + "\photo.bin")), conversation())
        Dim arrived As String = Path.Combine(inbox, "photo.bin")
        other.Close()
        ' The invitation states the size in K: 20000 / 1024 = 19.53.
        Assert.Contains("localhost 要给你发送文件: photo.bin (19.53K)" + vbCr + "你要接收吗？", messages())
        ' The program closes the file just after its report; a read is refused while it holds it.
        Dim bytes As Byte() = Nothing
        ' Retries the read until it stops throwing, so the byte comparison sees the finished file.
        Assert.True(waitfor(Function() succeeds(Sub() bytes = IO.File.ReadAllBytes(arrived))))
        Assert.Equal(IO.File.ReadAllBytes(file), bytes)
        Assert.True(waitfor(Function() conversation().Contains("文件已成功发送！")))
        Assert.True(shows >= 1)
        Assert.False(ui(Function() main.ProgressBar1.Visible))
        ' "!endread!" and "!endsend!" close both sides' streams.
        Assert.True(waitfor(Function() Not ui(Function() main.clientsend.Connected)))
    End Sub

    <Fact>
    Public Sub RefusedFileIsReportedToTheSender()
        ' The receiving side's question is answered No; the Finally puts Yes back so that later
        ' tests accept.
        App.reply = DialogResult.No
        Try
            offer(newfile(100), "localhost")
            Assert.True(waitfor(Function() conversation().Contains("localhost 拒绝接收文件！")), conversation())
        Finally
            App.reply = DialogResult.Yes
        End Try
        Assert.Empty(Directory.GetFiles(inbox))
    End Sub

    <Fact>
    Public Sub FileOfTheSameNameInTheReceiveFolderIsNotOverwritten()
        IO.File.WriteAllText(Path.Combine(inbox, "photo.bin"), "kept")
        offer(newfile(300), "localhost")
        Assert.True(waitfor(Function() messages().Contains("文件 photo.bin 已经存在！")))
        ' The existing file keeps its content, so the transfer stopped before writing anything.
        Assert.Equal("kept", IO.File.ReadAllText(Path.Combine(inbox, "photo.bin")))
        ' Nothing listens on TCP 9105 any more.
        Assert.True(waitfor(Function() Not succeeds(Sub() Call New TcpClient("127.0.0.1", 9105).Close())))
    End Sub

    <Fact>
    Public Sub FileCutShortBySenderIsReportedUnfinished()
        ' The program's own "!accepted!" finds no file to send; this test sends 100 of the 1000 bytes.
        mainmodule.filename = Path.Combine(inbox, "absent.bin")
        ' Announces cut.bin as 1000 bytes, so the receiver expects 900 more than it gets.
        Call New connection().sendmessenge("!invitation!|cut.bin|1000", "localhost")
        ' Connecting before the transfer listener is bound would be refused.
        Assert.True(waitfor(Function() main.listener.Server.IsBound))
        Dim sender As New TcpClient("127.0.0.1", 9105)
        sender.GetStream().Write(New Byte(99) {}, 0, 100)
        sender.Close()
        Assert.True(waitfor(Function() conversation().Contains("文件接收未完成，对方已断开：" + inbox + "\cut.bin")), conversation())
        ' The 100 bytes that did arrive stay on disk.
        Assert.True(waitfor(Function() New FileInfo(Path.Combine(inbox, "cut.bin")).Length = 100))
    End Sub

    <Fact>
    Public Sub FailedSendIsNotReportedAsSentAndLetsGoOfTheFile()
        ' Split gives one more piece than there are occurrences, so an unchanged count means no
        ' new success report.
        Dim sends As Func(Of Integer) = Function() conversation().Split({"文件已成功发送！"}, StringSplitOptions.None).Length
        Dim before As Integer = sends()
        ' At 16 MiB (16777216 bytes) the file is large enough that the send is still writing when
        ' the receiver resets the connection.
        mainmodule.filename = newfile(16 * 1024 * 1024)
        Dim receiver As New TcpListener(Net.IPAddress.Loopback, 9105)
        ' Retries Start until port 9105 is free for this listener.
        Assert.True(waitfor(Function() succeeds(AddressOf receiver.Start)))
        ' The receiver breaks the connection at once, then nothing listens.
        Dim boxes As Integer = messages().Length
        Call New connection().sendmessenge("!accepted!", "localhost")
        Assert.True(waitfor(AddressOf receiver.Pending))
        Dim taken As Socket = receiver.AcceptSocket()
        ' A zero linger time makes Close reset the connection instead of closing it gracefully, so
        ' the program's write fails with an IOException. After Stop, the second "!accepted!"
        ' cannot connect and ends in a SocketException.
        taken.LingerState = New LingerOption(True, 0)
        taken.Close()
        receiver.Stop()
        Call New connection().sendmessenge("!accepted!", "localhost")
        ' The listener handles one message at a time: once this one shows, both sends have ended.
        Call New connection().sendmessenge("after the failures", "localhost")
        Assert.True(waitfor(Function() conversation().Contains("after the failures")))
        Dim shown As String() = messages().Skip(boxes).ToArray()
        Assert.Contains(shown, Function(m) m.StartsWith("System.IO.IOException"))
        Assert.Contains(shown, Function(m) m.StartsWith("System.Net.Sockets.SocketException"))
        Assert.Equal(before, sends())
        ' Opening with FileShare.None succeeds only once the program has let go of the file;
        ' DeleteOnClose then removes the large file.
        Call New FileStream(mainmodule.filename, FileMode.Open, FileAccess.ReadWrite, FileShare.None, 4096, FileOptions.DeleteOnClose).Close()
    End Sub

    <Fact>
    Public Sub OfferRefusesNoFileAMissingFileAndAContactThatCannotBeReached()
        Assert.Equal({"你要传送什么文件？"}, offer("", "localhost"))
        Dim missing As String() = offer(Path.Combine(inbox, "nothing.bin"), "localhost")
        Assert.Equal("文件 " + Path.Combine(inbox, "nothing.bin") + " 不存在！", missing.Last())
        ' The .invalid top-level name is reserved and never resolves, so the contact cannot be
        ' reached.
        Assert.Equal({"无法传送文件，无此联系人或联系人不在线!"}, offer(newfile(10), "no-such-host.invalid"))
    End Sub
End Class

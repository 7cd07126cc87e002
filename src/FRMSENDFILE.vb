''' <summary>
''' Lets the user pick a file and a recipient, then sends that recipient an invitation carrying the
''' file's name and byte length. Recipients come from the main form's list, which is copied into the
''' combo box at construction and again after a network search, and the combo starts with the main
''' form's current contact text. The shared defform property hands out one live instance and builds
''' a new one once the previous one is disposed. After the invitation is sent, the chosen path is
''' kept in filename, a note is added to the main form's message box and the form closes.
''' </summary>
Public Class frmsendfile
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        ComboBox1.Text = frmmain.defform.Txtcontacter.Text
        refreshcombolist()
    End Sub

    Private Shared defaultInstance As frmsendfile
    Public Shared Property defform() As frmsendfile
        Get
            If defaultInstance Is Nothing OrElse defaultInstance.IsDisposed = True Then
                defaultInstance = New frmsendfile
            End If
            Return defaultInstance
        End Get
        Set(ByVal Value As frmsendfile)
            defaultInstance = Value
        End Set
    End Property

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Me.Close()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim fileDialog As New OpenFileDialog()
        With fileDialog
            ' RestoreDirectory puts the process's current directory back after the dialog closes,
            ' so each browse starts from the same place.
            .InitialDirectory = System.Environment.CurrentDirectory
            .Filter = "所有文件(*.*)|*.*"
            .FilterIndex = 1
            .RestoreDirectory = True
            .Title = "选择要发送的文件"
        End With

        If fileDialog.ShowDialog() = DialogResult.OK Then
            Me.Txtfilename.Text = fileDialog.FileName
        End If
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim mycon As New connection
        Dim regi As New operatereg
        regi.keyname = "software\dorsazo\LAN Messenger\remotelist"
        ' An empty recipient stops here, before any file or network work.
        If ComboBox1.Text = "" Then
            MessageBox.Show("你要给谁传送文件？", "LAN Messenger", MessageBoxButtons.OK, MessageBoxIcon.Question)
            Exit Sub
        End If
        If Txtfilename.Text <> "" Then
            Dim mystream As System.IO.FileStream
            Dim myexc As Exception
            Try
                ' The file is opened only to prove it opens and to read its length. FileMode.Open
                ' throws if the file is missing; reading alone serves a read-only file or one open elsewhere.
                mystream = New System.IO.FileStream(Txtfilename.Text, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.ReadWrite)
            Catch myexc
                ' Whatever the open failed on, the raw exception is shown first and then the same
                ' does-not-exist message.
                MessageBox.Show(myexc.ToString)
                MessageBox.Show("文件 " & Txtfilename.Text & " 不存在！", "LAN Messenger", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End Try
            Dim myMsg As String
            ' The invitation is tag, name, length joined by bars, so a 2048-byte file gives
            ' "!invitation!|" plus what getfilename returns for the path, then "|2048".
            myMsg = "!invitation!|" & mycon.getfilename(Txtfilename.Text) & "|" & mystream.Length.ToString
            mystream.Close()
            Try
                ' Names stored under the remotelist registry key are reached by the address saved
                ' there on port 8000, while other names go to the overload taking the name itself.
                ' Any exception in either branch, including a stored value that does not parse as
                ' an address, shows the unreachable message and leaves the form open.
                If regi.exist(ComboBox1.Text) Then
                    frmmain.defform.showsendtoremotemsg()
                    Dim remoteip As System.Net.IPAddress
                    Dim remoteep As System.Net.IPEndPoint
                    remoteip = System.Net.IPAddress.Parse(CStr(regi.getreg(ComboBox1.Text)))
                    remoteep = New System.Net.IPEndPoint(remoteip, 8000)
                    mycon.sendmessenge(myMsg, remoteep)
                Else
                    mycon.sendmessenge(myMsg, ComboBox1.Text)
                End If
            Catch
                MessageBox.Show("无法传送文件，无此联系人或联系人不在线!", "LAN Messenger", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End Try
            With frmmain.defform.RTxtmessenge
                .SelectionColor = Color.Blue
                .AppendText("已经向 " & Me.ComboBox1.Text & " 发出发送文件的邀请，请等待对方接受...")
                .AppendText(vbCr)
            End With
            ' The path is stored only once the invitation has gone out without error.
            filename = Txtfilename.Text
            MyBase.Close()
        Else
            MessageBox.Show("你要传送什么文件？", "LAN Messenger", MessageBoxButtons.OK, MessageBoxIcon.Question)
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the combo from scratch, so repeated calls do not duplicate entries, copying the
    ''' main form's list items in their order.
    ''' </summary>
    Private Sub refreshcombolist()
        ComboBox1.Items.Clear()
        Dim i As Short
        For i = 0 To frmmain.defform.ListBox1.Items.Count - 1
            ComboBox1.Items.Add(frmmain.defform.ListBox1.Items(i))
        Next
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        ' The combo is refilled as soon as findcomputersinnet returns, so it holds exactly what
        ' the main list contains at that moment.
        frmmain.defform.findcomputersinnet()
        refreshcombolist()
    End Sub
End Class

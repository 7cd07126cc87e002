' Sends one text to contacts the user picks from a checklist copied from the main window's host
' list. The list is copied when the form is built and again on refresh. Each checked entry is sent
' on its own connection, and each failure is reported separately. Once any send succeeds, the main
' window's log gets a completion line, the text is saved to a file if the registry setting asks
' for it, and the form closes.
Imports System.data
Imports System.Data.SqlClient
Imports system.Io
Imports System.Text
Imports system.threading
Public Class Frmsendtoall
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        '该调用是 Windows 窗体设计器所必需的。
        InitializeComponent()

        '在 InitializeComponent() 调用之后添加任何初始化

        addlist()
        ' Starts with the text already typed in the main window's message box.
        Txtbrdmsg.Text = frmmain.defform.Txtmessenge.Text
    End Sub

    Private i, j As Int16
    Private Sub refreshlist()
        ' Clearing first keeps the refreshed copy from piling onto the old entries.
        checkedlistbox1.Items.clear()
        frmmain.defform.findcomputersinnet()
        addlist()
    End Sub
    Private Sub addlist()
        ' Copies the items in order, so checklist indices match ListBox1.
        For i As Int16 = 0 To frmmain.defform.ListBox1.Items.count - 1

            checkedlistbox1.Items.add(frmmain.defform.ListBox1.Items.Item(i))

        Next
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        refreshlist()
    End Sub

    ''' <summary>
    ''' Unchecks every current item; entries added by a later refresh start unchecked.
    ''' </summary>
    Private Sub RadioButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton2.Click
        For i As Integer = 0 To checkedlistbox1.Items.count - 1
            checkedlistbox1.SetItemChecked(i, False)
        Next
    End Sub

    Private Sub RadioButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton1.Click
        For i As Integer = 0 To checkedlistbox1.Items.count - 1
            checkedlistbox1.SetItemChecked(i, True)
        Next
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        broadcast()
    End Sub
    Private Sub broadcast()
        ' Empty text is rejected before any connection is opened.
        If Txtbrdmsg.Text = "" Then
            MessageBox.Show("没有可以发送的消息", "LAN Messenger", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        ' Set once a contact has been sent to: the broadcast is then reported and logged once.
        Dim sent As Boolean = False
        For i As Int16 = 0 To checkedlistbox1.Items.count - 1
            If checkedlistbox1.GetItemChecked(i) = True Then
                Try
                    Dim conn As New connection
                    ' The payload is "!broadcast!|" plus the text, so "hi" becomes
                    ' "!broadcast!|hi". The item's display string is used as the target.
                    conn.sendmessenge("!broadcast!" & "|" & Txtbrdmsg.Text, checkedlistbox1.Items(i).ToString)
                    sent = True
                Catch
                    MessageBox.Show("无法传送消息给 " & checkedlistbox1.Items.Item(i).ToString & " " & ControlChars.NewLine & "无此联系人或联系人不在线!", "LAN Messenger", MessageBoxButtons.OK, MessageBoxIcon.Stop)

                End Try

            End If
        Next
        ' If nothing was checked or every send failed, the form stays open and nothing is logged.
        If sent Then
            With frmmain.defform.RTxtmessenge
                .SelectionFont = New Font("宋体", 10)
                .SelectionColor = Color.Blue
                .AppendText("已完成广播！" & vbCrLf)
            End With
            Dim op As New operatereg
            op.keyname = "software\dorsazo\LAN Messenger"

            If CType(op.getreg("savebroad"), Boolean) = True Then
                writebroadcast(Txtbrdmsg.Text)
            End If
            Me.Close()
        End If
    End Sub
    Private Sub writebroadcast(ByVal message As String)
        Dim op As New operatereg
        op.keyname = "software\dorsazo\LAN Messenger"
        ' The log file is always broadcast.txt inside the folder stored in broadsavepath.
        Dim path As String = op.getreg("broadsavepath") + "\" + "broadcast.txt"
        Dim fs As FileStream
        Try
            fs = New FileStream(path, FileMode.Append)
            Dim info As Byte()
            Dim str As String
            ' Each record is a timestamp, the message and a blank line, encoded as UTF-16 by
            ' Encoding.Unicode.
            str = Date.Now & ControlChars.NewLine & message & ControlChars.NewLine & ControlChars.NewLine
            info = Encoding.Unicode.GetBytes(str.ToCharArray)
            fs.Write(info, 0, info.Length)
            fs.Close()
        Catch
            ' After this error, broadcast still closes the form.
            MessageBox.Show("写入广播记录时出错!", "LAN Messenger", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
End Class

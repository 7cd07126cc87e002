' Shows two saved broadcast logs, one per tab, and lets the user export, print or clear whichever
' tab is selected. The constructor builds each log's file path from a folder read through
' operatereg and loads the text into RichTextBox1 and RichTextBox2. The buttons then act on the
' box and file that match TabControl1.SelectedIndex: 0 is the first log and anything else is the
' second. Printing keeps a character offset in a field across PrintPage calls, so that one Print
' call can spread the text over several pages.
Imports System.IO
Public Class Frmshowbroad
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        '该调用是 Windows Form 设计器所必需的。
        InitializeComponent()

        ' This runs after InitializeComponent because loading appends text to the rich text boxes,
        ' which must exist by then.
        loadbroadcast()
    End Sub

    ''' <summary>
    ''' This instance is shared by the export and clear buttons, while loadbroadcast creates its own
    ''' instance.
    ''' </summary>
    Private regopr As New operatereg
    ''' <summary>
    ''' These paths are overwritten by every load, export and clear, so they only hold the last path
    ''' that was built.
    ''' </summary>
    Private filepath, filepathrec As String
    Private fs As FileStream
    Shared showbroadInstance As Frmshowbroad
    Public Shared Property defform() As Frmshowbroad
        Get
            ' Closing a form disposes it, so a fresh instance is made whenever the cached one is
            ' gone and a closed window is never handed back.
            If showbroadInstance Is Nothing OrElse showbroadInstance.IsDisposed = True Then
                showbroadInstance = New Frmshowbroad
            End If
            Return showbroadInstance
        End Get
        Set(ByVal Value As Frmshowbroad)
            showbroadInstance = Value
        End Set
    End Property
    Private Sub loadbroadcast()
        Dim i As Integer
        Dim operatereg As New operatereg
        ' The file is read in 1024-byte chunks and each chunk is decoded as UTF-16, so 1024 bytes
        ' decode to 512 characters.
        Dim bytes(1023) As Byte
        Dim encoding As System.Text.Encoding = System.Text.Encoding.Unicode
        operatereg.keyname = "software\dorsazo\LAN Messenger"
        filepath = operatereg.getreg("broadsavepath") + "\" + "broadcast.txt"
        Try
            Dim fs As New FileStream(filepath, FileMode.Open)
            Dim chars As String
            With fs
                ' The loop stops once the position reaches the length. For example, a 2500-byte
                ' file is read as 1024, 1024 and then 452 bytes. An empty file appends nothing.
                While fs.Position <> fs.Length
                    i = fs.Read(bytes, 0, bytes.Length)
                    chars = encoding.GetString(bytes, 0, i)
                    RichTextBox1.AppendText(chars)
                End While
                fs.Close()
            End With
        Catch ex As Exception
            MessageBox.Show("未能找到保存的广播记录", "错误", MessageBoxButtons.OK, MessageBoxIcon.Error)
            RichTextBox1.Text = ""
        End Try
        ' The second log is loaded the same way, but from its own folder setting and file name
        ' into the second box.
        operatereg.keyname = "software\dorsazo\LAN Messenger"
        filepathrec = operatereg.getreg("recbroadsavepath") + "\" + "recbroadcast.txt"
        Try
            Dim fs As New FileStream(filepathrec, FileMode.Open)
            Dim chars As String
            With fs
                While fs.Position <> fs.Length
                    i = fs.Read(bytes, 0, bytes.Length)
                    chars = encoding.GetString(bytes, 0, i)
                    RichTextBox2.AppendText(chars)
                End While
                fs.Close()
            End With
        Catch ex As Exception
            MessageBox.Show("未能找到保存的接收广播记录", "错误", MessageBoxButtons.OK, MessageBoxIcon.Error)
            RichTextBox2.Text = ""
        End Try
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    Private Sub Frmshowbroad_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        regopr.keyname = "software\dorsazo\LAN Messenger"
        If TabControl1.SelectedIndex = 0 Then
            ' The box is saved as RTF under a .doc name, so the shell opens it with whatever
            ' program handles that extension.
            filepath = regopr.getreg("broadsavepath") + "\" + "broadcast.doc"
        Else
            filepath = regopr.getreg("recbroadsavepath") + "\" + "recbroadcast.doc"
        End If
        Try
            If TabControl1.SelectedIndex = 0 Then
                RichTextBox1.SaveFile(filepath, RichTextBoxStreamType.RichText)
            Else
                RichTextBox2.SaveFile(filepath, RichTextBoxStreamType.RichText)
            End If
            ' Process.Start opens the saved file with its associated program. Failing to save or
            ' to open it ends in the same error message.
            Diagnostics.Process.Start(filepath)
        Catch ex As Exception
            MessageBox.Show("创建WORD文件时出错！", "LAN Messenger", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        PrintDocument1.Print()
    End Sub
    ''' <summary>
    ''' This is the 0-based index of the first character not yet printed. It carries over between
    ''' PrintPage calls in one print job and goes back to 0 once the job ends.
    ''' </summary>
    Dim OffsetPositionInStringToContinuePrinting As Integer

    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        Dim CharsFit As Integer
        Dim LinesFilledPerPage As Integer
        Dim i As Integer

        Dim PrintFont As Font = New Font("Microsoft Sans Serif", 10)
        Dim PrintArea As RectangleF
        Dim MarginX As Int32
        Dim MarginY As Int32
        Dim PageHeight As Int32
        Dim PageWidth As Int32
        With PrintDocument1
            With .DefaultPageSettings
                ' PaperSize and Margins are in hundredths of an inch. For example, 850 by 1100
                ' paper with 100 margins gives a printable width of 650 and a height of 900.
                PageHeight = .PaperSize.Height - .Margins.Top - .Margins.Bottom
                PageWidth = .PaperSize.Width - .Margins.Left - .Margins.Right

                MarginX = .Margins.Left
                MarginY = .Margins.Top
            End With
            ' In landscape the paper is turned, so the printable width and height swap places.
            If .DefaultPageSettings.Landscape = True Then
                i = PageHeight
                PageHeight = PageWidth
                PageWidth = i
            End If

            ' This value is replaced by the line count that MeasureString returns below.
            LinesFilledPerPage = PageHeight / PrintFont.Height

            With PrintDocument1.DefaultPageSettings
                PrintArea = New RectangleF(MarginX, MarginY, PageWidth, PageHeight)
            End With

            If TabControl1.SelectedIndex = 0 Then

                Dim textFormat As StringFormat = New StringFormat(StringFormatFlags.LineLimit)
                ' LineLimit makes MeasureString count only the characters on whole lines that fit
                ' the page, and it returns that count in CharsFit. Mid is 1-based, which is why
                ' the offset gets 1 added.
                e.Graphics.MeasureString(Mid(RichTextBox1.Text, OffsetPositionInStringToContinuePrinting + 1), PrintFont, New SizeF(PageWidth, PageHeight), textFormat, CharsFit, LinesFilledPerPage)
                'Printing is performed here.
                e.Graphics.DrawString(Mid(RichTextBox1.Text, OffsetPositionInStringToContinuePrinting + 1), PrintFont, Brushes.Black, PrintArea, textFormat)

                'When this method (PrintPage) exits, if 'HasMorePages' is True,
                'it will be called again until the entire text is printed.

                OffsetPositionInStringToContinuePrinting += CharsFit
                ' For empty text, CharsFit is 0, the offset stays at 0 and nothing is below 0, so
                ' a single blank page ends the job.
                If OffsetPositionInStringToContinuePrinting < RichTextBox1.Text.Length Then
                    e.HasMorePages = True
                Else
                    e.HasMorePages = False
                    'Rewind to start printing the text again from the beginning
                    'for the next button click.
                    OffsetPositionInStringToContinuePrinting = 0
                End If
            Else

                Dim textFormat As StringFormat = New StringFormat(StringFormatFlags.LineLimit)
                e.Graphics.MeasureString(Mid(RichTextBox2.Text, OffsetPositionInStringToContinuePrinting + 1), PrintFont, New SizeF(PageWidth, PageHeight), textFormat, CharsFit, LinesFilledPerPage)
                'Printing is performed here.
                e.Graphics.DrawString(Mid(RichTextBox2.Text, OffsetPositionInStringToContinuePrinting + 1), PrintFont, Brushes.Black, PrintArea, textFormat)

                'When this method (PrintPage) exits, if 'HasMorePages' is True,
                'it will be called again until the entire text is printed.

                OffsetPositionInStringToContinuePrinting += CharsFit
                If OffsetPositionInStringToContinuePrinting < RichTextBox2.Text.Length Then
                    e.HasMorePages = True
                Else
                    e.HasMorePages = False
                    'Rewind to start printing the text again from the beginning
                    'for the next button click.
                    OffsetPositionInStringToContinuePrinting = 0
                End If

            End If

        End With
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        regopr.keyname = "software\dorsazo\LAN Messenger"

        If TabControl1.SelectedIndex = 0 Then
            filepath = regopr.getreg("broadsavepath") + "\" + "broadcast.txt"
        Else
            filepath = regopr.getreg("recbroadsavepath") + "\" + "recbroadcast.txt"
        End If
        If TabControl1.SelectedIndex = 0 Then
            ' No is the default button, so pressing Enter by accident keeps the log.
            If MessageBox.Show("确实要清空吗？清空后的记录将无法恢复！", "警告", MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                RichTextBox1.Clear()
            Else
                Exit Sub
            End If

        Else
            If MessageBox.Show("确实要清空吗？清空后的记录将无法恢复！", "警告", MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                RichTextBox2.Clear()
            Else
                Exit Sub
            End If

        End If
        ' Opening the file with append set to False shortens it to zero length, or creates it if
        ' it is missing. Only the .txt log is emptied this way, and an exported .doc file is left
        ' as it is.
        Dim SW As New StreamWriter(filepath, False)
        SW.Write("")
        SW.Close()

    End Sub
End Class

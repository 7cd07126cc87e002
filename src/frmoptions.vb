''' <summary>
''' Options: every setting that the program reads from its settings key. OK writes them (1 or 0 for
''' the switches), Cancel writes nothing; the skin and the start options apply at the next start.
''' </summary>
Public Class frmoptions
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' One operatereg, pointed at the settings key in the constructor, serves both the reads there
    ''' and the writes on OK.
    ''' </summary>
    Private reg As New operatereg

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        reg.keyname = "software\dorsazo\LAN Messenger"
        ' A switch is on only when its stored value is 1. A missing value comes back as Nothing,
        ' which compares as 0, so on a first run every switch starts off.
        Chkautorefresh.Checked = reg.getreg("autorefresh") = 1
        Chkopenbroad.Checked = reg.getreg("openbroad") = 1
        Chkminimsize.Checked = reg.getreg("minimsize") = 1
        ' A stored 1 for closed means exit on close. The tray option is simply its opposite, so
        ' exactly one of the two radio buttons is checked.
        Rdoexit.Checked = reg.getreg("closed") = 1
        Rdotray.Checked = Not Rdoexit.Checked
        Chkshowmsg.Checked = reg.getreg("showmsg") = 1
        ' The text fields take the stored values as they are. Cmbinterface holds either a typed
        ' skin name, such as red, or an image path chosen through Btnpicture.
        Cmbinterface.Text = reg.getreg("interface")
        Chksavebroad.Checked = reg.getreg("savebroad") = 1
        Txtbroadsavepath.Text = reg.getreg("broadsavepath")
        Chksaverecbroad.Checked = reg.getreg("saverecbroad") = 1
        Txtrecbroadsavepath.Text = reg.getreg("recbroadsavepath")
        Txtfilesavepath.Text = reg.getreg("filesavepath")
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' IIf turns each switch into 1 or 0, matching the constructor's = 1 tests. The text fields
        ' are written as typed, even when empty.
        reg.writereg("autorefresh", IIf(Chkautorefresh.Checked, 1, 0))
        reg.writereg("openbroad", IIf(Chkopenbroad.Checked, 1, 0))
        reg.writereg("minimsize", IIf(Chkminimsize.Checked, 1, 0))
        reg.writereg("closed", IIf(Rdoexit.Checked, 1, 0))
        reg.writereg("showmsg", IIf(Chkshowmsg.Checked, 1, 0))
        reg.writereg("interface", Cmbinterface.Text)
        reg.writereg("savebroad", IIf(Chksavebroad.Checked, 1, 0))
        reg.writereg("broadsavepath", Txtbroadsavepath.Text)
        reg.writereg("saverecbroad", IIf(Chksaverecbroad.Checked, 1, 0))
        reg.writereg("recbroadsavepath", Txtrecbroadsavepath.Text)
        reg.writereg("filesavepath", Txtfilesavepath.Text)
        Me.Close()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    Private Sub Btnpicture_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btnpicture.Click
        Dim openfile As New OpenFileDialog
        openfile.Filter = "图片文件(*.bmp;*.jpg;*.gif;*.png)|*.bmp;*.jpg;*.gif;*.png|所有文件(*.*)|*.*"
        openfile.Title = "选择界面图片"
        ' The box changes only on OK, so cancelling the dialog keeps the previous skin.
        If openfile.ShowDialog() = DialogResult.OK Then
            Cmbinterface.Text = openfile.FileName
        End If
    End Sub

    ''' <summary>
    ''' One handler serves the three folder buttons. The sender selects the matching text box, and
    ''' any sender other than the first two falls back to the file-save box. The dialog opens at the
    ''' box's current path and changes it only on OK.
    ''' </summary>
    Private Sub Btnfolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btnbroadsavepath.Click, Btnrecbroadsavepath.Click, Btnfilesavepath.Click
        Dim box As TextBox
        If sender Is Btnbroadsavepath Then
            box = Txtbroadsavepath
        ElseIf sender Is Btnrecbroadsavepath Then
            box = Txtrecbroadsavepath
        Else
            box = Txtfilesavepath
        End If
        Dim folder As New FolderBrowserDialog
        folder.SelectedPath = box.Text
        If folder.ShowDialog() = DialogResult.OK Then
            box.Text = folder.SelectedPath
        End If
    End Sub
End Class

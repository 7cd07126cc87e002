''' <summary>
''' Drives the options, registration and About dialogs through the main form's menus, and checks the
''' window's close behaviour, by reading the settings stored in the registry. withform sets
''' App.onform so that the modal form opened by a menu item is handed to the test's action, and
''' clears it afterwards. The options test records what the dialog shows, changes the fields,
''' confirms with Button1 and compares every stored value, then cancels a second change with Button2
''' and checks that nothing was written. Tests that change closed, showmsg or openbroad set them
''' back, because other test classes depend on those values.
''' </summary>
Public Class OptionsTests
    Private ReadOnly main As frmmain = App.program()
    ''' <summary>
    ''' Reads the settings key; its key name is set in the constructor before any use.
    ''' </summary>
    Private ReadOnly reg As New operatereg

    Public Sub New()
        reg.keyname = App.settings
    End Sub

    ''' <summary>Clicks the menu item; the program's form it opens modally is handed to the action.</summary>
    Private Sub withform(ByVal item As MenuItem, ByVal action As Action(Of Form))
        ' Cleared in the Finally so that a later modal form is not passed to this action.
        App.onform = action
        Try
            ui(Sub() item.PerformClick())
        Finally
            App.onform = Nothing
        End Try
    End Sub

    <Fact>
    Public Sub OptionsShowTheStoredValuesOkWritesThemAndCancelWritesNothing()
        ' The picture that the picture button chooses, in a folder of this test's own.
        Dim folder As String = tempfolder()
        ' App.filepath is the picture the picture button chooses, so interface should end up
        ' stored as this path.
        App.filepath = Path.Combine(folder, "picture.bmp")
        ' A copy of blank.bmp gives the button a real picture file inside this test's own folder.
        File.Copy(Path.Combine(App.root, "src", "blank.bmp"), App.filepath)
        Try
            chooseandwrite(folder)
        Finally
            ' Deletes the folder and the picture copy whatever the outcome.
            Directory.Delete(folder, True)
        End Try
    End Sub

    Private Sub chooseandwrite(ByVal folder As String)
        Dim shown As New List(Of Object)
        withform(main.set_option, Sub(f)
                                      Dim options As frmoptions = CType(f, frmoptions)
                                      ' The values shown before any change must equal the stored
                                      ' defaults: "red", True, True, True, False.
                                      shown.AddRange({options.Cmbinterface.Text, options.Chkautorefresh.Checked, options.Chkminimsize.Checked, options.Rdotray.Checked, options.Chkshowmsg.Checked})
                                      options.Btnpicture.PerformClick()
                                      options.Chkminimsize.Checked = False
                                      options.Chkopenbroad.Checked = True
                                      options.Rdoexit.Checked = True
                                      options.Chkshowmsg.Checked = True
                                      options.Chksavebroad.Checked = True
                                      options.Txtbroadsavepath.Text = folder
                                      options.Chksaverecbroad.Checked = True
                                      options.Txtrecbroadsavepath.Text = folder
                                      options.Txtfilesavepath.Text = folder
                                      ' Button1 confirms and writes all the fields.
                                      options.Button1.PerformClick()
                                  End Sub)
        Assert.Equal(New Object() {"red", True, True, True, False}, shown.ToArray())
        ' Check boxes are stored as 1 or 0, and choosing Rdoexit stores closed as 1.
        Dim expected As New Dictionary(Of String, Object) From {
            {"interface", App.filepath}, {"autorefresh", 1}, {"openbroad", 1}, {"minimsize", 0}, {"closed", 1}, {"showmsg", 1},
            {"savebroad", 1}, {"broadsavepath", folder}, {"saverecbroad", 1}, {"recbroadsavepath", folder}, {"filesavepath", folder}}
        For Each pair In expected
            ' Values are compared as text, since the registry may hold a number or a string.
            Assert.Equal(pair.Value.ToString(), reg.getreg(pair.Key).ToString())
        Next

        withform(main.conmnoption, Sub(f)
                                       Dim options As frmoptions = CType(f, frmoptions)
                                       options.Rdotray.Checked = True
                                       options.Cmbinterface.Text = "green"
                                       ' Button2 cancels, so closed remains 1 and interface
                                       ' remains the picture path despite the changes.
                                       options.Button2.PerformClick()
                                   End Sub)
        Assert.Equal("1", reg.getreg("closed").ToString())
        Assert.Equal(App.filepath, reg.getreg("interface"))
        ' Back to the settings that the other tests rely on.
        App.setting("closed", 0)
        ' Puts showmsg and openbroad back to 0 for the other tests.
        App.setting("showmsg", 0)
        App.setting("openbroad", 0)
    End Sub

    <Fact>
    Public Sub ClosingGoesToTheNotificationAreaWithAndWithoutTheNotice()
        ' With closed at 0, closing hides the window to the tray; with showmsg at 0, no notice is
        ' shown.
        App.setting("closed", 0)
        App.setting("showmsg", 0)
        Dim notices As Integer = 0
        ' Counts each notice form and clicks its Button1 to dismiss it.
        App.onform = Sub(f)
                         If TypeOf f Is Frmshowmsg Then
                             notices += 1
                             CType(f, Frmshowmsg).Button1.PerformClick()
                         End If
                     End Sub
        Try
            ui(Sub() main.Close())
            Assert.False(ui(Function() main.Visible))
            Assert.True(ui(Function() main.NotifyIcon1.Visible))
            Assert.Equal(0, notices)
            ' A double click on the tray icon brings the window back.
            ui(Sub() raise(main.NotifyIcon1, "OnDoubleClick", EventArgs.Empty))
            ' Restored windows hide the tray icon again.
            Assert.True(ui(Function() main.Visible))
            Assert.False(ui(Function() main.NotifyIcon1.Visible))

            App.setting("showmsg", 1)
            ui(Sub() main.Close())
            ' With showmsg at 1, closing shows exactly one notice.
            Assert.Equal(1, notices)
            Assert.False(ui(Function() main.Visible))
            ' The tray menu's main-form item also restores the window.
            ui(Sub() main.conmnmainform.PerformClick())
            Assert.True(ui(Function() main.Visible))
        Finally
            App.onform = Nothing
            App.setting("showmsg", 0)
        End Try
    End Sub

    <Fact>
    Public Sub RegistrationRefusesAnEmptyFieldAndAWrongCode()
        Dim before As Integer = messages().Length
        withform(main.help_register, Sub(f)
                                         Dim dialog As Frmlogin = CType(f, Frmlogin)
                                         ' The username alone brings the empty-field message;
                                         ' adding a wrong code brings the refusal; Button2 then
                                         ' closes the dialog.
                                         dialog.Txtusername.Text = "someone"
                                         dialog.Button1.PerformClick()
                                         dialog.Txtregcode.Text = "0123456789ABCDEF0123"
                                         dialog.Button1.PerformClick()
                                         dialog.Button2.PerformClick()
                                     End Sub)
        Assert.Equal({"请输入用户名和注册码！", "注册码不正确，注册失败！"}, messages().Skip(before))
        ' A failed registration stores neither the username nor the code, and the register item
        ' stays enabled.
        Assert.False(reg.exist("username"))
        Assert.False(reg.exist("regcode"))
        Assert.True(ui(Function() main.help_register.Enabled))
        Assert.False(New login().registok)
    End Sub

    <Fact>
    Public Sub AboutShowsTheProgramsNameAndVersion()
        Dim shown As String() = Nothing
        withform(main.help_about, Sub(f)
                                      Dim about As Frmabout = CType(f, Frmabout)
                                      shown = {about.Label1.Text, about.Label2.Text}
                                      about.Button1.PerformClick()
                                  End Sub)
        ' The version is read from the program's assembly, so the label must follow any change to
        ' it.
        Assert.Equal({"LAN Messenger", "版本 " + GetType(frmmain).Assembly.GetName().Version.ToString()}, shown)
    End Sub
End Class

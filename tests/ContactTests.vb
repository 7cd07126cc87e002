Imports System.Reflection

Public Class ContactTests
    ''' <summary>
    ''' All tests share the running program. reg points at the remote contact key, so the tests can
    ''' see what the forms wrote.
    ''' </summary>
    Private ReadOnly main As frmmain = App.program()
    Private ReadOnly reg As New operatereg

    Public Sub New()
        reg.keyname = App.settings + "\remotelist"
    End Sub

    Private Function remotes() As String()
        Return ui(Function() main.ListBox2.Items.Cast(Of String)().ToArray())
    End Function

    ''' <summary>Right-clicks the list (the menu's source control) with the contact selected in it.</summary>
    Private Sub rightclick(ByVal list As ListBox, ByVal contact As String)
        ' Setting the private src_control field makes the menu's handlers treat this list as the
        ' one the menu was opened over, without a real mouse click.
        list.SelectedItem = contact
        GetType(ContextMenu).GetField("src_control", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(main.Cntmnu2, list)
    End Sub

    <Fact>
    Public Sub AddedAndDeletedContactsShowInTheMainListAtOnce()
        Dim contacts As Frmcontacter = Nothing
        ui(Sub()
               main.set_contacterlist.PerformClick()
               ' defform returns the instance that the menu item opened, so the fields filled here
               ' belong to the form on screen.
               contacts = Frmcontacter.defform
               contacts.Txtname.Text = "office"
               contacts.Txtaddress.Text = "127.0.0.3"
               contacts.Button1.PerformClick()
           End Sub)
        ' Four places must agree after an add: the registry value, the main list, the status bar's
        ' remote count (which must equal the list length), and the dialog's two columns.
        Assert.Equal("127.0.0.3", reg.getreg("office"))
        Assert.Contains("office", remotes())
        Assert.EndsWith("远程： " + remotes().Length.ToString() + " 人", ui(Function() main.StatusBar1.Panels(2).Text))
        Assert.Contains(ui(Function() contacts.ListView1.Items.Cast(Of ListViewItem)().Select(Function(i) i.Text + "=" + i.SubItems(1).Text).ToArray()), Function(s) s = "office=127.0.0.3")

        ui(Sub()
               ' Selecting the row and pressing Button2 must remove the value, drop the name from
               ' both lists and update the count.
               contacts.ListView1.Items.Cast(Of ListViewItem)().Single(Function(i) i.Text = "office").Selected = True
               contacts.Button2.PerformClick()
           End Sub)
        Assert.False(reg.exist("office"))
        Assert.DoesNotContain("office", remotes())
        Assert.EndsWith("远程： " + remotes().Length.ToString() + " 人", ui(Function() main.StatusBar1.Panels(2).Text))
        Assert.DoesNotContain("office", ui(Function() contacts.ListView1.Items.Cast(Of ListViewItem)().Select(Function(i) i.Text).ToArray()))
        ui(Sub() contacts.Close())
    End Sub

    <Fact>
    Public Sub ContactWithoutANameOrWithAnInvalidAddressIsRefused()
        Dim before As Integer = messages().Length
        ' The dialog opened from the tray menu is driven from onform. The steps are a blank name
        ' with a valid address, then a name with an address whose first part exceeds 255, then
        ' close. Exactly those two notices may appear, in that order, and nothing may be stored.
        App.onform = Sub(f)
                         Dim contacts As Frmcontacter = CType(f, Frmcontacter)
                         contacts.Txtaddress.Text = "127.0.0.4"
                         contacts.Button1.PerformClick()
                         contacts.Txtname.Text = "nowhere"
                         contacts.Txtaddress.Text = "300.1.2.3"
                         contacts.Button1.PerformClick()
                         contacts.Button3.PerformClick()
                     End Sub
        Try
            ui(Sub() main.conmnlist.PerformClick())
        Finally
            App.onform = Nothing
        End Try
        ' Counting from before isolates this test's notices from the boxes already shown by
        ' earlier tests.
        Assert.Equal({"请输入联系人的名称！", "IP地址 300.1.2.3 不正确！"}, messages().Skip(before))
        Assert.False(reg.exist("nowhere"))
        Assert.DoesNotContain("nowhere", remotes())
    End Sub

    <Fact>
    Public Sub ContextMenuSendsToTheRemoteContactThatWasRightClicked()
        Assert.Same(main.Cntmnu2, main.ListBox1.ContextMenu)
        Assert.Same(main.Cntmnu2, main.ListBox2.ContextMenu)
        Dim shown As String() = answers(Sub()
                                            main.ListBox1.Items.Add("stale")
                                            main.ListBox1.SelectedItem = "stale"
                                            rightclick(main.ListBox2, "faraway")
                                            main.Txtmessenge.Text = "from the menu"
                                            main.cntmnu2_send.PerformClick()
                                        End Sub)
        Assert.Equal("faraway", ui(Function() main.Txtcontacter.Text))
        ui(Sub() main.ListBox1.Items.Remove("stale"))
        Assert.StartsWith("    您正试图向一个远程联系人发送消息或文件", Assert.Single(shown))
        Assert.True(waitfor(Function() conversation().Contains("localhost 说：" + vbCr + "from the menu")), conversation())
    End Sub

    <Fact>
    Public Sub ContextMenuShowsDetailsAndDeletesARemoteContact()
        ' The contact is written straight to the registry, so loadremotelist has to run before it
        ' can show. The details item gives name and address in one box, and delete removes both
        ' the value and the list entry.
        App.setting("spare", "127.0.0.5", "\remotelist")
        ui(Sub() main.loadremotelist())
        Assert.Equal({"联系人：spare" + vbCrLf + "IP地址：127.0.0.5"}, answers(Sub()
                                                                             rightclick(main.ListBox2, "spare")
                                                                             main.cntmnu2_viewinf.PerformClick()
                                                                         End Sub))
        ui(Sub()
               rightclick(main.ListBox2, "spare")
               main.cntmnu2_del.PerformClick()
           End Sub)
        Assert.False(reg.exist("spare"))
        Assert.DoesNotContain("spare", remotes())
    End Sub
End Class

Imports Microsoft.Win32

Public Class LanListTests
    ''' <summary>
    ''' Turns list items into their display strings so that they compare as plain arrays.
    ''' </summary>
    Private Shared Function names(ByVal items As IEnumerable) As String()
        Return items.Cast(Of Object)().Select(Function(o) o.ToString()).ToArray()
    End Function

    <Fact>
    Public Sub RefreshListsTheIPv4HostNamesOfTheNeighbourhood()
        Dim main As frmmain = App.program()
        Dim hosts As String = Path.GetTempFileName()
        ' Two lines name alpha, one host is IPv6 only, and beta carries a trailing # comment. The
        ' expected list, alpha then beta, shows that IPv6 entries are skipped, comments are cut
        ' off and repeated names appear once in first-seen order.
        File.WriteAllText(hosts, "192.168.7.1 alpha" + vbLf + "::1 ip6only" + vbLf + "192.168.7.2 beta # office" + vbLf + "192.168.7.3 alpha" + vbLf)
        ' The program reads its neighbourhood from the file this variable names, so the test
        ' controls what the refresh finds.
        Environment.SetEnvironmentVariable("LANMSG_HOSTS", hosts)
        ui(Sub() main.operation_refresh.PerformClick())
        Assert.Equal({"alpha", "beta"}, ui(Function() names(main.ListBox1.Items)))
        ' The third status panel starts with the count of listed hosts, here 2.
        Assert.StartsWith("局域网： 2 人", ui(Function() main.StatusBar1.Panels(2).Text))
        ' The refresh also stores each name as a value under the LANlist key.
        Dim lanlist As RegistryKey = Registry.CurrentUser.OpenSubKey(App.settings + "\LANlist")
        Assert.Contains("alpha", lanlist.GetValueNames())
        Assert.Contains("beta", lanlist.GetValueNames())

        ' The broadcast and send-file dialogs copy the list when they open; their refresh asks again.
        ' A button clicks only on a form that is shown.
        File.WriteAllText(hosts, "10.0.0.3 gamma" + vbLf)
        ' The hosts file now names only gamma, so a list still holding alpha or beta would show
        ' that the dialog copied it rather than asking again.
        Assert.Equal({"gamma"}, ui(Function()
                                       Dim dialog As New Frmsendtoall
                                       dialog.Show()
                                       dialog.Button3.PerformClick()
                                       Dim listed As String() = names(dialog.CheckedListBox1.Items)
                                       dialog.Dispose()
                                       Return listed
                                   End Function))
        File.WriteAllText(hosts, "10.0.0.4 delta" + vbLf)
        Assert.Equal({"delta"}, ui(Function()
                                       frmsendfile.defform.Show()
                                       frmsendfile.defform.Button4.PerformClick()
                                       Dim listed As String() = names(frmsendfile.defform.ComboBox1.Items)
                                       frmsendfile.defform.Dispose()
                                       Return listed
                                   End Function))
        ' Clears the variable so that later tests do not read this temporary file.
        Environment.SetEnvironmentVariable("LANMSG_HOSTS", Nothing)
    End Sub
End Class

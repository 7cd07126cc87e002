Imports System.Reflection
Imports System.Threading
Imports Microsoft.Win32

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Starts the program once per test process as its Sub Main does, on a UI thread of its own, and
''' answers its modal dialogs from another thread: a message box gets OK, or reply where it asks a
''' question, and its text goes into shown; a file dialog gets filepath; another common dialog gets
''' OK; any other new form (not frmmain) is handed to onform when that is set.
''' </summary>
Public Module App
    Public Const settings As String = "software\dorsazo\LAN Messenger"
    Public ReadOnly shown As New List(Of String)
    Public atstart As String()
    Public reply As DialogResult = DialogResult.Yes
    Public filepath As String
    Public onform As Action(Of Form)
    Private main As frmmain
    Private started As Boolean
    Private ReadOnly answered As New List(Of Form)
    Private ReadOnly any As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public

    ''' <summary>
    ''' The main window, started with a clean settings key that holds one remote contact, faraway at
    ''' 127.0.0.2, and, written through the options dialog, the skin red, the LAN list refreshed at start
    ''' (from the hosts file starthosts) and the window going to the notification area at Timer1's first
    ''' tick; from there the tray menu brings it back.
    ''' </summary>
    Public Function program() As frmmain
        If Not started Then
            started = True
            Registry.CurrentUser.DeleteSubKeyTree(settings, False)
            ' Mono's file dialogs remember their last folder there; one that an earlier run removed sends them to a
            ' Desktop folder that may not exist, where they refuse every file.
            File.Delete(Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.Personal), ".mono", "mwf_config"))
            setting("faraway", "127.0.0.2", "\remotelist")
            Dim stubs As String = Path.Combine(root, "stubs", "bin")
            Environment.SetEnvironmentVariable("PATH", stubs + ":" + Environment.GetEnvironmentVariable("PATH"))
            File.WriteAllText(starthosts, "192.0.2.7 starthost" + vbLf)
            Environment.SetEnvironmentVariable("LANMSG_HOSTS", starthosts)
            Dim answerer As New Thread(AddressOf answer)
            answerer.IsBackground = True
            answerer.Start()
            Dim uithread As New Thread(AddressOf start)
            uithread.IsBackground = True
            uithread.SetApartmentState(ApartmentState.STA)
            uithread.Start()
            Assert.True(waitfor(Function() mainmodule.mainwindow IsNot Nothing AndAlso mainmodule.mainwindow.IsHandleCreated, 30))
            main = mainmodule.mainwindow
            hiddenatstart = waitfor(Function() ui(Function() main.NotifyIcon1.Visible AndAlso Not main.Visible))
            lanatstart = ui(Function() main.ListBox1.Items.Cast(Of String)().ToArray())
            statusatstart = ui(Function() main.StatusBar1.Panels(2).Text)
            atstart = messages()
            ui(Sub() main.conmnmainform.PerformClick())
            Assert.True(waitfor(Function() ui(Function() main.Btnsendmsg.CanSelect)))
        End If
        Assert.NotNull(main)
        Return main
    End Function

    Public ReadOnly starthosts As String = Path.GetTempFileName()
    Public hiddenatstart As Boolean
    Public lanatstart As String()
    Public statusatstart As String

    Private Sub start()
        Dim options As New frmoptions
        options.Show()
        options.Cmbinterface.Text = "red"
        options.Chkautorefresh.Checked = True
        options.Chkminimsize.Checked = True
        options.Button1.PerformClick()
        mainmodule.Main()
    End Sub

    ''' <summary>A new, empty folder in the temp folder.</summary>
    Public Function tempfolder() As String
        Dim folder As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(folder)
        Return folder
    End Function

    ''' <summary>The repository, four levels above the tests' output folder.</summary>
    Public ReadOnly root As String = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", ".."))

    Public Sub setting(ByVal name As String, ByVal value As Object, Optional ByVal subkey As String = "")
        Dim reg As New operatereg
        reg.keyname = settings + subkey
        reg.writereg(name, value)
    End Sub

    ''' <summary>Runs the action on the program's UI thread, and returns once it, with any modal dialog it opened, has ended.</summary>
    Public Sub ui(ByVal action As Action)
        main.Invoke(action)
    End Sub

    Public Function ui(Of T)(ByVal getter As Func(Of T)) As T
        Return CType(main.Invoke(getter), T)
    End Function

    ''' <summary>Raises an event the way the control itself does, through its own OnEvent method (a click on a label, the tray icon's double click, a timer's tick).</summary>
    Public Sub raise(ByVal target As Object, ByVal onevent As String, ByVal e As EventArgs)
        target.GetType().GetMethod(onevent, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(target, {e})
    End Sub

    Public Function waitfor(ByVal condition As Func(Of Boolean), Optional ByVal seconds As Integer = 10) As Boolean
        Dim ends As Date = Date.Now.AddSeconds(seconds)
        While Date.Now < ends
            If condition() Then Return True
            Thread.Sleep(50)
        End While
        Return condition()
    End Function

    ''' <summary>Whether the action runs without an exception.</summary>
    Public Function succeeds(ByVal action As Action) As Boolean
        Try
            action()
            Return True
        Catch
            Return False
        End Try
    End Function

    ''' <summary>Runs the action on the UI thread and returns the text of the message boxes it showed.</summary>
    Public Function answers(ByVal action As Action) As String()
        Dim before As Integer = messages().Length
        ui(action)
        Return messages().Skip(before).ToArray()
    End Function

    Public Function messages() As String()
        SyncLock shown
            Return shown.ToArray()
        End SyncLock
    End Function

    ''' <summary>The conversation as the main window shows it.</summary>
    Public Function conversation() As String
        Return ui(Function() main.RTxtmessenge.Text)
    End Function

    Private Sub answer()
        Do
            Thread.Sleep(50)
            Dim forms() As Form
            Try
                forms = Application.OpenForms.Cast(Of Form)().ToArray()
            Catch
                Continue Do
            End Try
            For Each f As Form In forms
                Try
                    answerform(f)
                Catch ex As InvalidOperationException
                    ' The form closed while it was being answered.
                End Try
            Next
        Loop
    End Sub

    Private Sub answerform(ByVal f As Form)
        If answered.Contains(f) OrElse TypeOf f Is frmmain OrElse Not f.IsHandleCreated OrElse Not f.Visible Then Return
        Dim typename As String = f.GetType().Name
        Dim handler As Action(Of Form) = onform
        If typename = "MessageBoxForm" Then
            ' The first box, the unregistered notice at the start, is answered after Timer1's first tick, as a person would.
            If messages().Length = 0 Then Thread.Sleep(1500)
            SyncLock shown
                shown.Add(CStr(f.GetType().GetField("msgbox_text", any).GetValue(f)))
            End SyncLock
            Dim question As Boolean = CType(f.GetType().GetField("msgbox_buttons", any).GetValue(f), MessageBoxButtons) <> MessageBoxButtons.OK
            f.BeginInvoke(New Action(Sub() f.DialogResult = If(question, reply, DialogResult.OK)))
        ElseIf typename = "DialogForm" Then
            f.BeginInvoke(New Action(Sub() closedialog(f)))
        ElseIf handler IsNot Nothing Then
            f.BeginInvoke(New Action(Sub() handler(f)))
        Else
            Return
        End If
        answered.Add(f)
    End Sub

    Private Sub closedialog(ByVal f As Form)
        Dim owner As Object = f.GetType().GetField("owner", any).GetValue(f)
        If TypeOf owner Is FileDialog Then
            CType(field(owner, "fileNameComboBox"), ComboBox).Text = filepath
            CType(field(owner, "openSaveButton"), Button).PerformClick()
        Else
            ' The font dialog's OK button, or the print dialog's.
            Dim ok As FieldInfo = If(owner.GetType().GetField("okButton", any), owner.GetType().GetField("accept_button", any))
            CType(ok.GetValue(owner), Button).PerformClick()
        End If
    End Sub

    Private Function field(ByVal owner As Object, ByVal name As String) As Object
        Return GetType(FileDialog).GetField(name, any).GetValue(owner)
    End Function
End Module

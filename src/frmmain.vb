Imports System.ComponentModel
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading
Imports System.Text
Imports Microsoft.Win32
Imports System.Management
Imports System.Runtime.InteropServices
Imports System.Environment
Imports System.Resources
Imports System.Reflection
Imports System.DirectoryServices
Imports System.Data.OleDb
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Drawing.Printing
Public Class frmmain
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Texture brush made from the skin bitmap in loadskin. OnPaint tiles it over the whole client
    ''' area, so it has to exist before the form paints for the first time.
    ''' </summary>
    Public txbrush As TextureBrush
    ''' <summary>
    ''' Skin bitmap picked by loadskin, either from the embedded resources or from an image file
    ''' whose path is stored in the registry.
    ''' </summary>
    Public img As Bitmap
    ''' <summary>
    ''' Set to True once findcomputersinnet has finished walking the network enumeration.
    ''' </summary>
    Dim found As Boolean
    ''' <summary>
    ''' Vertical gap in pixels that the resize and location handlers put between Panel1, Panel3,
    ''' Label3 and Label6 when they stack them.
    ''' </summary>
    Public panelspacing As Int16 = 10
    ''' <summary>
    ''' Shared sender. send uses it for chat text, and recmessenge uses it for the transfer replies
    ''' "!accepted!" and "!denied!".
    ''' </summary>
    Dim connection As New connection
    ''' <summary>
    ''' Name and length text from the latest "!invitation!". They are kept as fields because
    ''' receivefile reads them later, on its own thread, after the user has answered the prompt.
    ''' </summary>
    Dim filenamerec As String
    Dim filelenrec As String
    ''' <summary>
    ''' Name of the sender of the most recent datagram, set by recmessenge. closesendstream sends
    ''' "!endsend!" to whatever this holds at that moment.
    ''' </summary>
    Dim hostname As String
    ''' <summary>
    ''' Chunk size in bytes for the copy loops in sendfile and receivefile. It must fit in Int16,
    ''' because retlen in both loops is Int16.
    ''' </summary>
    Dim buflenth As Int16 = 8192
    ''' <summary>
    ''' Streams and clients shared across threads: sendfile opens the send side and closesendstream
    ''' closes it; receivefile opens the read side and closereadstream or receivefile itself closes
    ''' it.
    ''' </summary>
    Public fssend As System.IO.FileStream
    Public fsread As System.IO.FileStream
    Public nssend As System.Net.Sockets.NetworkStream
    Public nsread As System.Net.Sockets.NetworkStream
    ''' <summary>
    ''' TCP listener for incoming files on port 9105, the same port sendfile connects to.
    ''' recmessenge starts it before replying "!accepted!", and the receive path stops it when it
    ''' ends.
    ''' </summary>
    Public listener As New System.Net.Sockets.TcpListener(9105)
    Public clientsend As System.Net.Sockets.TcpClient
    Public clientread As System.Net.Sockets.TcpClient
    ''' <summary>
    ''' False until Timer1 first ticks. The first tick handles the startup minimize, and every later
    ''' tick drives the reminder countdown.
    ''' </summary>
    Dim timeruseformsg As Boolean = False
    ''' <summary>
    ''' Thread running receivefile. A new invitation aborts a still-running instance before starting
    ''' another.
    ''' </summary>
    Private listenthread As Threading.Thread
#Region " Windows 窗体设计器生成的代码 "

    ''' <summary>
    ''' The order matters: InitializeComponent creates the controls that start() touches, and
    ''' start() in turn launches the receive thread and loads the skin brush used by OnPaint.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        '该调用是 Windows 窗体设计器所必需的。
        InitializeComponent()
        ' Writes the visual-style manifest beside the executable if one is missing, so that it
        ' takes effect on a later start.
        setxpstyle()
        start()

    End Sub

#End Region
    ''' <summary>
    ''' One resource manager for the whole class, reading the embedded "icons" resources of the
    ''' running assembly. It supplies the skins, the menu icons and the two tray icons under the
    ''' keys that addicon writes.
    ''' </summary>
    Public Shared rsm As New System.Resources.ResourceManager("windowsapplication3.icons", System.Reflection.Assembly.GetExecutingAssembly())
    ''' <summary>
    ''' Receive buffer for the asynchronous UDP path (listen, setupreceivecallback, onreceivedata).
    ''' The bound 4096 is inclusive in VB, so it holds 4097 bytes and is reused for every datagram.
    ''' </summary>
    Dim bufferrec(4096) As Byte
    ''' <summary>
    ''' Sender endpoint that EndReceiveFrom fills in for each datagram on the asynchronous path.
    ''' </summary>
    Dim fromep As EndPoint
    Dim sendsocket As Socket
    Dim strtrans As String


    ''' <summary>
    ''' Win32 network enumeration. The handle comes back through the ByRef argument and has to be
    ''' released with WNetCloseEnum.
    ''' </summary>
    <DllImport("mpr.dll", CharSet:=CharSet.Auto, SetLastError:=True)> _
    Private Shared Function WNetOpenEnum(ByVal scope As Integer, _
        ByVal type As Integer, _
        ByVal usage As Integer, _
        <[In]()> ByRef rsc As Integer, _
        ByRef handle As IntPtr) As Integer
    End Function 'WNetOpenEnum

    ''' <summary>
    ''' Fills the unmanaged buffer with an array of network resource structures. On entry, count =
    ''' -1 asks for as many as fit; on return it holds the number written, and size holds the buffer
    ''' size.
    ''' </summary>
    <DllImport("mpr.dll", CharSet:=CharSet.Auto, SetLastError:=True)> _
     Private Shared Function WNetEnumResource(ByVal handle As IntPtr, _
        ByRef count As Integer, _
        ByVal buffer As IntPtr, _
        ByRef size As Integer) As Integer
    End Function 'WNetEnumResource

    ''' <summary>
    ''' Closes the handle from WNetOpenEnum. findcomputersinnet calls it after the buffer has been
    ''' freed.
    ''' </summary>
    <DllImport("mpr.dll", CharSet:=CharSet.Auto, SetLastError:=True)> _
    Private Shared Function WNetCloseEnum(ByVal handle As IntPtr) As Integer
    End Function 'WNetCloseEnum

    ''' <summary>
    ''' Managed mirror of the native network resource structure. Sequential layout and this exact
    ''' field order are what let PtrToStructure read each array element. The four strings are native
    ''' pointers, marshalled as LPTStr and copied into managed strings.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Auto)> _
    Public Class NetResource
        Public Scope As Integer
        Public RType As Integer
        Public Display As Integer
        Public Usage As Integer
        <MarshalAs(UnmanagedType.LPTStr)> _
        Public LocalName As String
        <MarshalAs(UnmanagedType.LPTStr)> _
        Public RemoteName As String
        <MarshalAs(UnmanagedType.LPTStr)> _
        Public Comment As String
        <MarshalAs(UnmanagedType.LPTStr)> _
        Public Provider As String
    End Class 'NetResource

    'Only font data may be read back from the stored settings
    Private NotInheritable Class FontOnlyBinder
        Inherits System.Runtime.Serialization.SerializationBinder
        ''' <summary>
        ''' Resolves the type named in the serialized stream and lets through only Font, FontStyle
        ''' and GraphicsUnit. Any other type throws, so converttofont fails instead of building that
        ''' object.
        ''' </summary>
        Public Overrides Function BindToType(ByVal assemblyName As String, ByVal typeName As String) As Type
            ' If the name cannot be resolved, Type.GetType returns Nothing; that matches none of
            ' the three types and ends in the throw below.
            Dim t As Type = Type.GetType(typeName + ", " + assemblyName)
            If t Is GetType(System.Drawing.Font) OrElse t Is GetType(FontStyle) OrElse t Is GetType(GraphicsUnit) Then
                Return t
            End If
            Throw New System.Runtime.Serialization.SerializationException("Unexpected type: " + typeName)
        End Function
    End Class

    ''' <summary>
    ''' Backing field for defform. It is created on first use and again after the form has been
    ''' disposed, so callers always get a live instance.
    ''' </summary>
    Private Shared defaultInstance As frmmain
    ''' <summary>
    ''' Shared access to the main window. Other forms and the background threads in this class reach
    ''' the form through it, for example to show it again from the tray or to set up the progress
    ''' bar.
    ''' </summary>
    Public Shared Property defform() As frmmain
        Get
            If defaultInstance Is Nothing OrElse defaultInstance.IsDisposed Then
                defaultInstance = New frmmain()
            End If
            Return defaultInstance
        End Get
        Set(ByVal Value As frmmain)
            defaultInstance = Value
        End Set
    End Property
    ''' <summary>
    ''' Writes an application manifest next to the executable that asks for version 6 of the common
    ''' controls, so that visual styles apply. It only acts when no manifest exists. On Error Resume
    ''' Next means any failing statement is skipped silently.
    ''' </summary>
    Private Sub setxpstyle()
        On Error Resume Next
        Dim path As String
        path = Application.ExecutablePath
        ' Start of the file name inside the full path. For example, with path C:\app\x.exe and
        ' StartupPath C:\app (6 characters), length is 7 and the Substring gives "x.exe".
        Dim length As Integer = (Application.StartupPath.Length + 1)
        Dim filename As String
        filename = path.Substring(length, (path.Length - length))
        Dim manifestfilename As String
        ' Only the bare file name is used, so the manifest path is relative to the current
        ' directory rather than to StartupPath.
        manifestfilename = filename + ".manifest"
        ' An existing manifest is left untouched, so edits to the text below only reach machines
        ' where no manifest exists yet.
        If File.Exists(manifestfilename) Then

        Else
            Dim filenum As Object

            ' FreeFile hands out an unused file number for the legacy VB file functions used
            ' below.
            filenum = FreeFile()
            ' In Binary mode, FilePut writes each string as raw characters with no length prefix,
            ' so the lines join into one plain XML document.
            FileOpen(filenum, manifestfilename, OpenMode.Binary) ' Open file.
            FilePut(filenum, ("<?xml version='1.0' encoding='UTF-8' standalone='yes'?>" + Environment.NewLine))
            FilePut(filenum, ("<assembly xmlns='urn:schemas-microsoft-com:asm.v1' manifestVersion='1.0'>" + Environment.NewLine))
            FilePut(filenum, ("<assemblyIdentity version='1.0.0.0' processorArchitecture='X86' name='zx.exe' type='win32' />" + Environment.NewLine))
            FilePut(filenum, ("<description>zxapplication</description>" + Environment.NewLine))
            FilePut(filenum, ("<dependency>" + Environment.NewLine))
            FilePut(filenum, ("<dependentAssembly>" + Environment.NewLine))
            FilePut(filenum, ("<assemblyIdentity type='win32' name='Microsoft.Windows.Common-Controls' version='6.0.0.0' processorArchitecture='X86' publicKeyToken='6595b64144ccf1df' language='*' />" + Environment.NewLine))
            FilePut(filenum, ("</dependentAssembly>" + Environment.NewLine))
            FilePut(filenum, ("</dependency>" + Environment.NewLine))
            FilePut(filenum, ("</assembly>" + Environment.NewLine))


            FileClose(filenum) ' Close file.
        End If
    End Sub
    ''' <summary>
    ''' Paints only the skin texture over the client area. MyBase.OnPaint is not called, so Paint
    ''' handlers attached to the form itself are not raised. txbrush must already be set, which
    ''' start() ensures through loadskin.
    ''' </summary>
    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim g As Graphics
        g = e.Graphics
        g.FillRectangle(txbrush, Me.ClientRectangle)
    End Sub
    ''' <summary>
    ''' Startup sequence, run from the constructor. It sets up the status bar, attaches the toolbar
    ''' handler, starts the UDP receive thread, then, according to registry flags, scans the LAN and
    ''' opens the broadcast list. Finally it loads the skin, the remote contacts and the
    ''' registration state.
    ''' </summary>
    Sub start()
        Label1.BackColor = Color.Transparent
        Panel2.BackColor = Color.Transparent

        ' Shows the contact counts of both lists. refreshstatusbar rewrites the same panel after
        ' every list change.
        StatusBar1.Panels(2).Text = "局域网: " + ListBox1.Items.Count.ToString + " 人     远程: " + ListBox2.Items.Count.ToString + " 人"

        ' Attached here by hand because toolBar1_ButtonClick has no Handles clause.
        AddHandler ToolBar1.ButtonClick, AddressOf toolBar1_ButtonClick
        Dim rectthread As Threading.Thread
        ' recmessenge blocks on Receive in an endless loop, so it gets its own thread.
        ' IsBackground is not set; the exit paths use End, which ends the whole process.
        rectthread = New Threading.Thread(AddressOf recmessenge)
        rectthread.Start()
        Dim reg As New operatereg
        reg.keyname = "software\dorsazo\LAN Messenger"
        If reg.getreg("scanremote") = 1 Then

        End If
        ' The LAN scan runs synchronously on the constructing thread, so the form is not shown
        ' until the network enumeration returns.
        If reg.getreg("autorefresh") = 1 Then
            findcomputersinnet()
        End If
        ' ShowDialog is modal, so the rest of startup waits until the broadcast list window is
        ' closed.
        If reg.getreg("openbroad") = 1 Then
            openbroad()
        End If
        ' Must run before the form is first painted, because OnPaint fills with txbrush.
        loadskin()
        loadremotelist()
        showreginfo()
    End Sub

    ''' <summary>
    ''' Picks the skin from the registry value "interface". The names tree, red, green, stone and
    ''' skin select embedded bitmaps; any other value is treated as an image file path. Any failure
    ''' shows a notice, falls back to "skin" and writes "skin" back, so the next start does not fail
    ''' the same way.
    ''' </summary>
    Private Sub loadskin()
        Dim reg As New operatereg
        reg.keyname = "software\dorsazo\LAN Messenger"
        Try
            Dim skinstyle As Object
            skinstyle = reg.getreg("interface")
            ' The Object returned by getreg is compared with each string through late binding.
            Select Case skinstyle
                Case "tree"
                    img = rsm.GetObject("tree")
                Case "red"
                    img = rsm.GetObject("red")
                Case "green"
                    img = rsm.GetObject("green")
                Case "stone"
                    img = rsm.GetObject("stone")
                Case "skin"
                    img = rsm.GetObject("skin")
                ' Every value not listed above, including a missing one, lands here. If the path
                ' cannot be opened as an image, New Bitmap throws and the Catch applies the
                ' fallback.
                Case Else
                    Dim imgpath As String = reg.getreg("interface")
                    img = New Bitmap(imgpath)
            End Select
        Catch e As Exception
            MsgBox("加载自定义图片错误！将使用默认界面形式")
            img = rsm.GetObject("skin")
            reg.writereg("interface", "skin")
        End Try
        ' The brush is built once from the chosen bitmap. A new skin only shows after loadskin
        ' runs again and the form repaints.
        txbrush = New TextureBrush(img)
    End Sub
    ''' <summary>
    ''' Fills ListBox2 from the remotelist registry key. Each value name is a contact name and its
    ''' value is the contact's IP address, as send and gethostname read it. CreateSubKey opens the
    ''' key or creates it, so on a first run the list is simply empty.
    ''' </summary>
    Public Sub loadremotelist()
        ListBox2.Items.Clear()
        Dim j As Int16
        Dim subkeyname As String
        subkeyname = "software\dorsazo\LAN Messenger\remotelist"
        Dim rkey As RegistryKey
        rkey = Registry.CurrentUser.CreateSubKey(subkeyname)
        ' j is Int16, so the number of value names must stay within its range.
        For j = 0 To rkey.GetValueNames.Length - 1
            ListBox2.Items.Add(rkey.GetValueNames(j))
        Next
        refreshstatusbar()
    End Sub


    ''' <summary>
    ''' Decides what closing the window does. When "closed" is 0, the close is cancelled and the
    ''' form goes to the tray, showing the Frmshowmsg notice first if "showmsg" is 1. Any other
    ''' "closed" value ends the process with End.
    ''' </summary>
    Private Sub frmMain_Closing(ByVal Sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim reg As New operatereg
        reg.keyname = "software\dorsazo\LAN Messenger"
        If reg.getreg("closed") = 0 And reg.getreg("showmsg") = 1 Then
            Dim dlgshow As New Frmshowmsg
            dlgshow.ShowDialog()
            e.Cancel = True
            minimsizewindow()
        ElseIf reg.getreg("closed") = 0 Then
            e.Cancel = True
            minimsizewindow()

        Else
            End
        End If
    End Sub

    ''' <summary>
    ''' Hides the window to the tray. It stops the blinking timer and sets the steady tray icon; a
    ''' double-click or the tray menu brings the window back.
    ''' </summary>
    Private Sub minimsizewindow()
        Me.Hide()
        Timer2.Enabled = False
        NotifyIcon1.Icon = rsm.GetObject("iconshow")
        NotifyIcon1.Visible = True
    End Sub
    ''' <summary>
    ''' If login reports the copy as registered, the register menu item is disabled. Otherwise a
    ''' notice says that some functions are unavailable.
    ''' </summary>
    Private Sub showreginfo()
        Dim log As New login
        If log.registok Then
            help_register.Enabled = False
        Else
            MessageBox.Show("软件尚未注册，您将不能使用部分功能!", "LAN Messenger", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    ''' <summary>
    ''' Warning shown before sending to a remote contact, because that path only sends to the stored
    ''' address and expects no reply to come back through NAT.
    ''' </summary>
    Public Sub showsendtoremotemsg()
        Dim str As String
        str = "    您正试图向一个远程联系人发送消息或文件，请确保您的IP地址不是局域网的内部地址，否则您的消息或文件将得不到对方的回应。" + vbCrLf + _
                "   LAN Messenger目前只提供局域网成员和远程联系人的单向联系。"
        MessageBox.Show(str, "LAN Messenger", MessageBoxButtons.OK, MessageBoxIcon.Warning)
    End Sub

    Private Sub openbroad()
        Frmshowbroad.defform.ShowDialog()
    End Sub

    ''' <summary>
    ''' Saves settings under the application key. "fontandcolor" stores the color as a decimal ARGB
    ''' string and the font as Base64 BinaryFormatter bytes, which converttofont and send read back.
    ''' "location" stores the window bounds.
    ''' </summary>
    Private Sub writetoreg(ByVal style As String)
        Dim subkeyname As String
        subkeyname = "software\dorsazo\LAN Messenger"
        Dim rkey As RegistryKey
        rkey = Registry.CurrentUser.CreateSubKey(subkeyname)
        Select Case style
            Case "fontandcolor"

                ' ToArgb gives a signed Int32; opaque red, for example, is stored as "-65536".
                ' send reads it back with Integer.Parse, which keeps the sign.
                rkey.SetValue("color", FontDialog1.Color.ToArgb.ToString)
                Dim Font2Str As String
                Dim aryBuf() As Byte
                Dim objFormatter As BinaryFormatter = New BinaryFormatter()
                Dim objMemStream As New IO.MemoryStream()

                ' The font is serialized to memory, rewound, copied into a byte array and stored
                ' as Base64 text, because the registry value is written as a string.
                objFormatter.Serialize(objMemStream, FontDialog1.Font)
                objMemStream.Seek(0, IO.SeekOrigin.Begin)
                ' The upper bound is Length - 1, so the array holds exactly Length bytes and the
                ' Read below fills all of it.
                ReDim aryBuf(objMemStream.Length - 1)
                objMemStream.Read(aryBuf, 0, objMemStream.Length)
                Font2Str = Convert.ToBase64String(aryBuf)
                rkey.SetValue("font", Font2Str)
                '把此字符串存入注册表中
            Case "location"
                rkey.SetValue("top", Me.Top)
                rkey.SetValue("left", Me.Left)
                rkey.SetValue("width", Me.Width)
                rkey.SetValue("height", Me.Height)

        End Select
    End Sub
    ''' <summary>
    ''' Returns the raw registry value as an Object, or Nothing when the value does not exist.
    ''' CreateSubKey also creates the key if it is missing.
    ''' </summary>
    Public Function getfromreg(ByVal style As String)
        Dim subkeyname As String
        subkeyname = "software\dorsazo\LAN Messenger"
        Dim rkey As RegistryKey
        rkey = Registry.CurrentUser.CreateSubKey(subkeyname)

        Return rkey.GetValue(style)

    End Function
    ''' <summary>
    ''' Reverses the "fontandcolor" encoding: Base64 text, then bytes, then a Font through
    ''' BinaryFormatter limited by FontOnlyBinder. It throws if no font was ever saved, if the text
    ''' is not valid Base64, or if the stream names any other type; send catches these and appends
    ''' the text without the saved formatting.
    ''' </summary>
    Private Function converttofont() As System.Drawing.Font

        Dim retfont As System.Drawing.Font 'To store font

        'In Next Line we just read from registry and convert base64 string to original binary data
        Dim Read() As Byte = Convert.FromBase64String(getfromreg("font"))

        Dim objMemStream As New IO.MemoryStream()

        'After reading from Base64 string we get back original bytes,converted from string
        'We just write that to memory stream
        objMemStream.Write(Read, 0, Read.GetLength(0))

        'Now since Font class don't have normal serialization features we need to
        'Deserialize it using BinaryFormatter
        Dim objFormatter As Runtime.Serialization.Formatters.Binary.BinaryFormatter = New Runtime.Serialization.Formatters.Binary.BinaryFormatter()
        ' Restricts deserialization to the font types accepted by FontOnlyBinder.
        objFormatter.Binder = New FontOnlyBinder()

        'Set settings to read from beginning of the stream
        objMemStream.Seek(0, IO.SeekOrigin.Begin)

        'Now just deserialize and get loaded Font object
        retfont = objFormatter.Deserialize(objMemStream)

        'Finnaly return that and exit
        Return retfont

    End Function
    ''' <summary>
    ''' Lets the user pick a saved transcript and opens it in a new Frmopenfile window through
    ''' RichTextBox.LoadFile. The window is shown only if the dialog returns OK.
    ''' </summary>
    Private Sub showopenfiledialog()
        Dim openfile As OpenFileDialog = New OpenFileDialog()
        With openfile
            .InitialDirectory = System.Environment.CurrentDirectory
            .Filter = "rtf文件(*.rtf)|*.rtf|记事本文件 (*.txt)|*.txt"
            .FilterIndex = 1
            .RestoreDirectory = True
            .Title = "打开对话记录"
        End With
        If openfile.ShowDialog() = DialogResult.OK Then
            Dim frmopen As Frmopenfile
            frmopen = New Frmopenfile
            frmopen.RichTextBox1.LoadFile(openfile.FileName)
            frmopen.Show()
        End If
    End Sub
    ''' <summary>
    ''' Saves the transcript as rich text whichever filter entry the user chose.
    ''' </summary>
    Private Sub showsavefiledialog()
        Dim savefile As SaveFileDialog = New SaveFileDialog()
        With savefile
            .InitialDirectory = System.Environment.CurrentDirectory
            .Filter = "rtf文件(*.rtf)|*.rtf|记事本文件 (*.txt)|*.txt"
            .FilterIndex = 1
            .RestoreDirectory = True
            .Title = "保存对话记录"
        End With
        If savefile.ShowDialog() = DialogResult.OK Then
            ' RichTextBoxStreamType.RichText is fixed, so a name ending in .txt still receives RTF
            ' content.
            RTxtmessenge.SaveFile(savefile.FileName, RichTextBoxStreamType.RichText)

            savefile.Dispose()
        End If
    End Sub
    ''' <summary>
    ''' The broadcast window opens only if login reports the copy as registered; otherwise an
    ''' unavailable notice is shown. showsendfilewindow uses the same check.
    ''' </summary>
    Private Sub showbroadcastwindow()
        Dim log As New login
        If log.registok = True Then
            Dim frm As New Frmsendtoall
            frm.ShowDialog()
        Else
            MessageBox.Show("很抱歉，此功能目前不可用，因为您尚未进行注册!", "LAN Messenger", MessageBoxButtons.OK, MessageBoxIcon.Information)

        End If

    End Sub
    Private Sub showsendfilewindow()
        Dim log As New login
        If log.registok = True Then
            ' Shows the shared send-file form instead of creating a new one each time.
            frmsendfile.defform.Show()
        Else
            MessageBox.Show("很抱歉，此功能目前不可用，因为您尚未进行注册!", "LAN Messenger", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If

    End Sub
    ''' <summary>
    ''' Runs when the receiver reports "!endread!". It first sends "!endsend!" to the current
    ''' hostname so the receiver can close its side, then closes the file, the network stream and
    ''' the TCP client of the send path.
    ''' </summary>
    Private Sub closesendstream()
        Dim conn As New connection
        conn.sendmessenge("!endsend!", hostname)
        fssend.Close()
        nssend.Close()
        clientsend.Close()
    End Sub
    ''' <summary>
    ''' Runs on "!endsend!". It closes the read path and stops the listener, so a new transfer needs
    ''' listener.Start again, which recmessenge does on the next accepted invitation.
    ''' </summary>
    Private Sub closereadstream()
        fsread.Close()
        nsread.Close()
        clientread.Close()
        listener.Stop()
    End Sub
    ''' <summary>
    ''' Rewrites the count panel from both list boxes. Call it after changing either list.
    ''' </summary>
    Private Sub refreshstatusbar()
        StatusBar1.Panels(2).Text = "局域网： " + ListBox1.Items.Count.ToString + " 人   远程： " + ListBox2.Items.Count.ToString + " 人"
    End Sub

    ''' <summary>
    ''' Measures the owner-drawn menu items. The menu text has the form "caption,iconkey". The width
    ''' is the caption without "&amp;" plus 30 pixels for the icon column. A "-" separator is 3
    ''' pixels high and any other item 22.
    ''' </summary>
    Private Sub MenuItem_MeasureItem(ByVal sender As Object, _
        ByVal e As System.Windows.Forms.MeasureItemEventArgs) _
        Handles set_timeset.MeasureItem, file_save.MeasureItem, file_print.MeasureItem, _
        file_open.MeasureItem, file_close.MeasureItem, help_register.MeasureItem, help_content.MeasureItem, Menufenge4.MeasureItem, _
        help_authorweb.MeasureItem, help_about.MeasureItem, _
        operation_send.MeasureItem, operation_sendphoto.MeasureItem, operation_refresh.MeasureItem, Menufenge1.MeasureItem, _
        operation_scanip.MeasureItem, operation_ltrsvc.MeasureItem, Menufenge3.MeasureItem, set_option.MeasureItem, set_colorset.MeasureItem, _
        operation_sendtoall.MeasureItem, operation_brdlist.MeasureItem, set_contacterlist.MeasureItem, Menufenge5.MeasureItem, Menufenge2.MeasureItem

        Dim mi As MenuItem = DirectCast(sender, MenuItem)
        ' For example "Open,iconopen" splits into the caption "Open" and the resource key
        ' "iconopen". A key of "0" means the item has no icon.
        Dim itemtext() As String = mi.Text.Split(",")
        Dim sz As SizeF = e.Graphics.MeasureString( _
            itemtext(0).Replace("&", ""), _
            SystemInformation.MenuFont)
        ' If the caption measures 52.4 pixels, the item width becomes CInt(82.4) = 82.
        e.ItemWidth = CInt(sz.Width + 30)
        If mi.Text = "-" Then
            e.ItemHeight = 3
        Else
            e.ItemHeight = 22
        End If
    End Sub
    ' Draw the item.
    Private Sub MenuItem_DrawItem(ByVal sender As Object, _
        ByVal e As System.Windows.Forms.DrawItemEventArgs) _
        Handles set_timeset.DrawItem, file_save.DrawItem, file_print.DrawItem, _
        file_open.DrawItem, file_close.DrawItem, help_register.DrawItem, help_content.DrawItem, Menufenge4.DrawItem, _
        help_authorweb.DrawItem, help_about.DrawItem, _
        operation_send.DrawItem, operation_sendphoto.DrawItem, operation_refresh.DrawItem, Menufenge1.DrawItem, _
        operation_scanip.DrawItem, operation_ltrsvc.DrawItem, Menufenge3.DrawItem, set_option.DrawItem, set_colorset.DrawItem, _
        operation_sendtoall.DrawItem, operation_brdlist.DrawItem, set_contacterlist.DrawItem, Menufenge5.DrawItem, Menufenge2.DrawItem
        ' Draws each menu item: a highlighted frame when it is selected and enabled, otherwise a
        ' gray icon gutter and a menu background, then the icon and the caption. On Error Resume
        ' Next skips any failing statement, so an item with no icon still gets its text drawn.
        On Error Resume Next
        Dim fill_brush As Brush
        Dim item_icon As Icon
        Dim fmt As StringFormat
        Dim mi As MenuItem = DirectCast(sender, MenuItem)
        Dim itemtext() As String = mi.Text.Split(",")
        ' Text starts at x = 30, right of the icon gutter, and 5 pixels below the item's top.
        Dim textrect As New RectangleF(30, e.Bounds.Top + 5, e.Bounds.Width - 30, e.Bounds.Height)

        ' See if the item is selected.
        If ((e.State And DrawItemState.Selected) = _
                DrawItemState.Selected) And _
                Not ((e.State And DrawItemState.Disabled) = _
                DrawItemState.Disabled) Then
            ' Draw the background in a selected color.
            fill_brush = New SolidBrush(SystemColors.InactiveCaptionText)
            e.Graphics.FillRectangle(fill_brush, e.Bounds)
            fill_brush.Dispose()
            e.Graphics.DrawRectangle(SystemPens.Highlight, _
                e.Bounds.X, e.Bounds.Y, _
                e.Bounds.Width - 1, _
                e.Bounds.Height - 1)

            ' With the key "0", item_icon stays Nothing, the icon calls below fail, and On Error
            ' Resume Next moves past them.
            If Not (itemtext(1) = "0") Then item_icon = DirectCast(rsm.GetObject(itemtext(1)), Icon)
            ' A grayed copy at offset 4 is drawn under the real icon at offset 2, which makes the
            ' selected icon look raised.
            Dim bmp2 As Bitmap = item_icon.ToBitmap()
            ControlPaint.DrawImageDisabled(e.Graphics, _
                bmp2, e.Bounds.Left + 4, _
                e.Bounds.Top + 4, _
                SystemColors.InactiveCaptionText)
            bmp2.Dispose()

            e.Graphics.DrawIcon(item_icon, _
                e.Bounds.Left + 2, _
                e.Bounds.Top + 2)
        Else
            ' The left 22 pixels are filled in the control color as the icon gutter, and the rest
            ' in the menu color.
            e.Graphics.FillRectangle(SystemBrushes.Control, e.Bounds.Left, e.Bounds.Top, 22, e.Bounds.Height)
            e.Graphics.FillRectangle(SystemBrushes.Menu, e.Bounds.Left + 22, e.Bounds.Top, e.Bounds.Width, e.Bounds.Height)
            ' A separator is just a line from x = 30 to the right edge. The sub exits here, so
            ' separators never reach the text code below.
            If mi.Text = "-" Then
                e.Graphics.DrawLine(SystemPens.ControlDark, 30, e.Bounds.Top + 1, e.Bounds.Right, e.Bounds.Top + 1)
                Exit Sub
            End If
            If Not (itemtext(1) = "0") Then item_icon = DirectCast(rsm.GetObject(itemtext(1)), Icon)
            ' Enabled items draw the icon at offset 3. Disabled items draw a grayed bitmap
            ' instead, which is then disposed.
            If ((e.State And DrawItemState.Disabled) And _
                DrawItemState.Disabled) <> DrawItemState.Disabled Then
                ' Draw the icon.
                e.Graphics.DrawIcon(item_icon, _
                    e.Bounds.Left + 3, _
                    e.Bounds.Top + 3)
            Else
                Dim bmp2 As Bitmap = item_icon.ToBitmap()
                ControlPaint.DrawImageDisabled(e.Graphics, _
                    bmp2, e.Bounds.Left + 2, _
                    e.Bounds.Top + 2, _
                    SystemColors.InactiveCaptionText)
                bmp2.Dispose()
            End If

        End If


        ' Draw the text.
        fmt = New StringFormat(StringFormatFlags.DisplayFormatControl)
        ' Disabled captions use the gray text color; all others use the normal control text brush.
        If ((e.State And DrawItemState.Disabled) And _
            DrawItemState.Disabled) = DrawItemState.Disabled Then
            fill_brush = New SolidBrush(SystemColors.GrayText)
            e.Graphics.DrawString(itemtext(0), SystemInformation.MenuFont, fill_brush, textrect, fmt)
            fill_brush.Dispose()
        Else
            e.Graphics.DrawString(itemtext(0), SystemInformation.MenuFont, SystemBrushes.ControlText, textrect, fmt)
        End If
    End Sub

    Private Sub scanremote()
        Dim j As Int16
        Dim rkey As RegistryKey
        Dim subkeyname As String
        Dim remoteipadr As IPAddress
        Dim remoteipedpoint As IPEndPoint
        subkeyname = "software\dorsazo\LAN Messenger\remotelist"
        rkey = Registry.CurrentUser.CreateSubKey(subkeyname)
        For j = 0 To rkey.SubKeyCount - 1
            remoteipadr = IPAddress.Parse(rkey.GetValue(rkey.GetSubKeyNames(j)))
            remoteipedpoint = New IPEndPoint(remoteipadr, 8000)
        Next
    End Sub
    ''' <summary>
    ''' Lists the machines of the local network through the Win32 enumeration in the
    ''' network-neighborhood scope. Each name of the form \\NAME is added to ListBox1 without the
    ''' slashes, and names not yet stored are written under the LANlist key. It runs on the caller's
    ''' thread, so the UI waits until it finishes.
    ''' </summary>
    Public Sub findcomputersinnet()

        Dim lngReturn As Integer = -1
        Dim enumhandle As IntPtr
        enumhandle = IntPtr.Zero
        Dim buffer As IntPtr
        Dim netres As [NetResource]
        ' Win32 scope, type and usage values passed to WNetOpenEnum; the names next to them give
        ' their meaning.
        Dim RESOURCE_CONTEXT As Integer = &H5
        Dim structsize As Integer
        Dim RESOURCETYPE_ANY As Integer = &H0
        Dim RESOURCEUSAGE_NOLOCALDEVICE As Integer = &H4
        Dim addr As Long 'pour l'adresse du tampon
        Dim bufsize As Integer
        Dim entries As Integer
        Dim rsc As Integer = 0
        Dim restype As Type
        Dim reg As operatereg

        StatusBar1.Panels(0).Text = "正在搜索网络..."
        ListBox1.Items.Clear()
        lngReturn = WNetOpenEnum( _
          RESOURCE_CONTEXT, _
          RESOURCETYPE_ANY, _
          RESOURCEUSAGE_NOLOCALDEVICE, rsc, enumhandle)

        ' On any non-zero return nothing is enumerated, and ListBox1 stays cleared.
        If lngReturn <> 0 Then

        Else
            entries = 0

            ' One 16300-byte unmanaged buffer is allocated and reused for every call. It is freed
            ' once after the loop.
            bufsize = 16300  'determine the size of the buffer

            buffer = Marshal.AllocHGlobal(bufsize)

            ' structure
            restype = GetType([NetResource])
            structsize = Marshal.SizeOf(restype)
            netres = Nothing
            addr = 0
            reg = New operatereg

            'we're ready to enumerate
            Dim loopcounter As Integer
            While True

                ' entries and bufsize are reset before each call, because WNetEnumResource
                ' overwrites both; -1 asks for as many entries as the buffer holds.
                entries = -1
                bufsize = 16300

                'entries is returned with the actual number of items retrieved
                lngReturn = WNetEnumResource(enumhandle, entries, buffer, bufsize)

                ' 259 is the no-more-items code and ends the loop normally. Any other non-zero
                ' code or an empty batch ends it at the next check.
                If lngReturn >= 259 Then
                    ' no more items to list
                    Exit While
                End If
                If lngReturn <> 0 OrElse entries < 1 Then
                    Exit While
                End If

                ' addr walks the returned array in steps of structsize bytes. The string pointers
                ' point further into the same buffer, so the buffer must stay allocated until
                ' PtrToStructure has copied each entry.
                addr = buffer.ToInt64()
                Dim p As IntPtr
                For loopcounter = 0 To entries - 1

                    p = New IntPtr(addr)
                    netres = DirectCast(Marshal.PtrToStructure(p, restype), [NetResource])

                    ' Only names starting with "\\" and longer than two characters count. For
                    ' example "\\PC01" yields "PC01", while a bare "\\" is skipped.
                    If (Not netres Is Nothing AndAlso Not netres.RemoteName Is Nothing) AndAlso (netres.RemoteName.Length > 2 AndAlso netres.RemoteName.Substring(0, 2) = "\\") Then
                        ListBox1.Items.Add(netres.RemoteName.Substring(2))
                        reg.keyname = "software\dorsazo\LAN Messenger\LANlist"
                        ' Only new names are written, so values already stored for known machines
                        ' are kept.
                        If Not reg.exist(netres.RemoteName.Substring(2)) Then reg.writereg(netres.RemoteName.Substring(2), "局域网")
                    End If

                    addr = addr + structsize
                Next
            End While
            Marshal.FreeHGlobal(buffer)

            lngReturn = WNetCloseEnum(enumhandle)

            found = True

            StatusBar1.Panels(0).Text = "就绪"
            refreshstatusbar()
        End If
    End Sub

    ''' <summary>
    ''' Builds the icons.resources file in the current directory from icon and bitmap files. The
    ''' keys written here are the ones rsm looks up elsewhere, so renaming one means changing its
    ''' readers too.
    ''' </summary>
    Private Sub addicon()
        Dim iconfilefullpath As String
        iconfilefullpath = System.Environment.CurrentDirectory + "\" + "icons.resources"
        Dim rw As ResourceWriter = New ResourceWriter(iconfilefullpath)
        Dim ios1 As Icon = New Icon("d:\zenvivik\小程序\iconmenusample\resource\open.ico")
        Dim ios2 As Icon = New Icon("d:\zenvivik\小程序\iconmenusample\resource\save.ico")
        Dim ios3 As Icon = New Icon("d:\zenvivik\小程序\iconmenusample\resource\print.ico")
        Dim ios4 As Icon = New Icon("d:\zenvivik\小程序\iconmenusample\resource\close.ico")
        Dim ios5 As Icon = New Icon("d:\zenvivik\小程序\iconmenusample\resource\send.ico")
        Dim ios6 As Icon = New Icon("d:\zenvivik\小程序\iconmenusample\resource\sendtoall.ico")
        Dim ios7 As Icon = New Icon("d:\zenvivik\小程序\iconmenusample\resource\sendphoto.ico")
        Dim ios8 As Icon = New Icon("d:\zenvivik\小程序\iconmenusample\resource\colorset.ico")
        Dim ios9 As Icon = New Icon("d:\zenvivik\小程序\iconmenusample\resource\refresh.ico")
        Dim ios10 As Icon = New Icon("d:\zenvivik\小程序\iconmenusample\resource\help.ico")
        Dim ios11 As Icon = New Icon("d:\zenvivik\小程序\iconmenusample\resource\homepage.ico")
        Dim ios12 As Icon = New Icon("d:\zenvivik\小程序\iconmenusample\resource\about.ico")
        Dim ios13 As Icon = New Icon("d:\zenvivik\小程序\iconmenusample\resource\content.ico")
        Dim ios14 As Icon = New Icon("d:\zenvivik\小程序\iconmenusample\resource\clock.ico")
        Dim ios15 As Icon = New Icon("d:\zenvivik\小程序\iconmenusample\resource\letter.ico")
        Dim ios16 As Icon = New Icon("d:\zenvivik\小程序\iconmenusample\resource\LANicon1.ico")
        Dim ios17 As Icon = New Icon("d:\zenvivik\小程序\iconmenusample\resource\clearicon.ico")

        Dim img1 As Bitmap = New Bitmap("d:\zenvivik\小程序\iconmenusample\resource\chznwb11.bmp")
        Dim img2 As Bitmap = New Bitmap("d:\zenvivik\小程序\iconmenusample\resource\chznwb12.bmp")
        Dim img3 As Bitmap = New Bitmap("d:\zenvivik\小程序\iconmenusample\resource\chznwb22.bmp")
        Dim img4 As Bitmap = New Bitmap("d:\zenvivik\小程序\iconmenusample\resource\stone.bmp")
        Dim img5 As Bitmap = New Bitmap("d:\zenvivik\小程序\iconmenusample\resource\skin.bmp")
        ' Add all of the resources.
        rw.AddResource("iconopen", ios1)
        rw.AddResource("iconsave", ios2)
        rw.AddResource("iconprint", ios3)
        rw.AddResource("iconclose", ios4)
        rw.AddResource("iconsend", ios5)
        rw.AddResource("iconsendtoall", ios6)
        rw.AddResource("iconsendphoto", ios7)
        rw.AddResource("iconcolorset", ios8)
        rw.AddResource("iconrefresh", ios9)
        rw.AddResource("iconhelp", ios10)
        rw.AddResource("iconhomepage", ios11)
        rw.AddResource("iconabout", ios12)
        rw.AddResource("iconcontent", ios13)
        ' "iconshow" and "iconclear" are the two tray icons that Timer2 switches between.
        rw.AddResource("iconshow", ios16)
        rw.AddResource("iconclear", ios17)
        rw.AddResource("clock", ios14)
        rw.AddResource("letter", ios15)
        ' These skin keys match the Case labels in loadskin.
        rw.AddResource("red", img2)
        rw.AddResource("tree", img1)
        rw.AddResource("green", img3)
        rw.AddResource("stone", img4)
        rw.AddResource("skin", img5)
        ' Generate the .resources file.
        rw.Close()
        MsgBox("create resoucefile ok")
    End Sub
    ''' <summary>
    ''' Depth-first walk of a directory entry. Each child becomes a TreeNode under entrynode and is
    ''' then walked in turn, so the recursion is as deep as the directory tree.
    ''' </summary>
    Private Sub enumchildren(ByVal entry As DirectoryEntry, ByVal entrynode As TreeNode)

        ' Can I enumerate anything?
        If (Not (entry.Children Is Nothing)) Then

            ' Yes. Get its direct child entries one by one
            For Each childentry As DirectoryEntry In entry.Children
                ' and enumerate them recursively building up a TreeView
                enumchildren(childentry, addnode(entrynode, childentry.Name))
            Next
        End If
    End Sub
    ''' <summary>
    ''' Builds a tree of the entries under the given directory path. The root node is not added to
    ''' any control here, and any exception from binding or enumerating is swallowed by the empty
    ''' Catch.
    ''' </summary>
    Private Sub findcomputers(ByVal path As String)
        Try

            Dim entry As DirectoryEntry = New DirectoryEntry(path)
            Dim entrynode As TreeNode = New TreeNode(entry.Name)


            enumchildren(entry, entrynode)

        Catch
        End Try
    End Sub

    ' TreeView addnode helper.
    Private Function addnode(ByVal parant As TreeNode, ByVal nodetext As String) As TreeNode
        ' Creates the child node, attaches it to the parent and returns it, so enumchildren can
        ' use it as the parent for the next level.
        Dim pNode As TreeNode = New TreeNode(nodetext)
        parant.Nodes.Add(pNode)
        Return pNode
    End Function

    ''' <summary>
    ''' Reads usernames from contacter.mdb in the current directory through the Jet OLE DB provider.
    ''' Rows whose onoffline field is True go to ListBox1 and all others to ListBox2.
    ''' </summary>
    Private Sub addtolistbox()
        Dim path As String
        path = System.Environment.CurrentDirectory

        Dim sqlstring, constring As String
        constring = "provider=microsoft.jet.oledb.4.0;data source=" + path + "\contacter.mdb"
        Dim conn As New OleDbConnection(constring)
        conn.Open()
        sqlstring = "select username from contacter"
        Dim cmd As New OleDbCommand(sqlstring, conn)
        cmd.CommandType = CommandType.Text
        Dim rcmd As OleDbDataReader = cmd.ExecuteReader
        While rcmd.Read
            If (rcmd("onoffline") = True) Then
                ListBox1.Items.Add(rcmd("username"))
            Else
                ListBox2.Items.Add(rcmd("username"))
            End If
        End While
        rcmd.Close()
        conn.Close()
    End Sub

    ''' <summary>
    ''' Binds a UDP socket on port 8000 to the first address of the local host and starts the
    ''' asynchronous receive chain on it.
    ''' </summary>
    Private Sub listen()
        Dim localhostname As String = Dns.GetHostName
        Dim iphost As IPAddress
        Try
            Dim adrs() As IPAddress = Dns.GetHostByName(Dns.GetHostName).AddressList
            iphost = adrs(0)
        Catch
        End Try

        Dim iepedpoint As New System.Net.IPEndPoint(iphost, 8000)
        Dim sock As New System.Net.Sockets.Socket(AddressFamily.InterNetwork, SocketType.Dgram, ProtocolType.Udp)

        sock.Bind(iepedpoint)

        setupreceivecallback(sock)

    End Sub
    ''' <summary>
    ''' Posts one asynchronous receive into bufferrec. onreceivedata calls this again after each
    ''' datagram, so only one receive is pending at a time and the shared buffer is never written by
    ''' two receives at once.
    ''' </summary>
    Private Sub setupreceivecallback(ByVal sock As Socket)
        Try
            Dim callback As New AsyncCallback(AddressOf onreceivedata)
            sock.BeginReceiveFrom(bufferrec, 0, bufferrec.Length, SocketFlags.None, fromep, callback, sock)

        Catch e As Exception
            MessageBox.Show(e.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Completion handler on a pool thread. It decodes the datagram as UTF-16 and splits it on "|".
    ''' Anything other than "!invitation!" opens the scroll window through Invoke, and the next
    ''' receive is then posted. A zero-length result closes the socket instead.
    ''' </summary>
    Private Sub onreceivedata(ByVal ar As IAsyncResult)
        Dim sock As Socket = CType(ar.AsyncState, Socket)
        Try
            Dim recvlen As Int16
            ' recvlen is Int16; a datagram can be at most 4097 bytes here, which fits.
            recvlen = sock.EndReceiveFrom(ar, fromep)
            If recvlen > 0 Then
                Dim str As String
                ' Encoding.Unicode takes two bytes per character, so the text "hi" arrives as 4
                ' bytes.
                str = System.Text.Encoding.Unicode.GetString(bufferrec, 0, recvlen)
                Dim splitstr() As String
                splitstr = Split(str, "|", -1)
                Select Case splitstr(0)
                    Case "!invitation!"

                    Case Else
                        Dim threadshowmsgwindow As dlgshowmsgwindow = AddressOf showmsgwindow
                        ' Invoke runs showmsgwindow on the UI thread and waits for it to return.
                        Me.Invoke(threadshowmsgwindow)

                End Select
                ' The chain continues only from here. An exception in this handler shows a message
                ' box and posts no new receive.
                setupreceivecallback(sock)

            Else
                sock.Shutdown(SocketShutdown.Both)
                sock.Close()
            End If
        Catch e As Exception

            MessageBox.Show(e.ToString)
        End Try
    End Sub
#Region "socketsend"
    ''' <summary>
    ''' Resolves the host name, builds an endpoint on port 8000 with its first address and binds a
    ''' new TCP socket to that endpoint.
    ''' </summary>
    Private Sub sendmsg(ByVal tohostname As String, ByVal port As Int16)
        Dim remoteadrs As IPAddress
        remoteadrs = Dns.Resolve(tohostname).AddressList(0)
        Dim remotepoint As New IPEndPoint(remoteadrs, 8000)
        sendsocket = New Socket(AddressFamily.InterNetwork, Net.Sockets.SocketType.Stream, ProtocolType.Tcp)
        sendsocket.Bind(remotepoint)
    End Sub

#End Region
    ''' <summary>
    ''' Sends the typed message. Both the recipient and the text must be non-empty. A name found in
    ''' the remotelist key is sent to its stored IP on port 8000; any other name goes by name
    ''' through connection. The message is then echoed to the transcript as a blue header plus the
    ''' body in the saved font and color.
    ''' </summary>
    Private Sub send()
        Dim frompcname As String
        frompcname = Environment.MachineName
        Dim reg As New operatereg
        reg.keyname = "software\dorsazo\LAN Messenger\remotelist"
        If Txtcontacter.Text = "" Then
            MessageBox.Show("你要给谁发消息？", "LAN Messenger", MessageBoxButtons.OK, MessageBoxIcon.Question)
            Exit Sub
        ElseIf Txtmessenge.Text = "" Then
            MessageBox.Show("没有可以发送的消息", "LAN Messenger", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        Try
            ' A remote contact is recognized only by its name existing as a value under
            ' remotelist.
            If reg.exist(Txtcontacter.Text) Then
                showsendtoremotemsg()
                Dim remoteadrs As IPAddress

                ' The stored value must parse as an IP address. If it does not, the outer Catch
                ' shows the unreachable-contact error.
                remoteadrs = IPAddress.Parse(reg.getreg(Txtcontacter.Text))
                Dim remotepoint As New IPEndPoint(remoteadrs, 8000)
                connection.sendmessenge(Txtmessenge.Text, remotepoint)
            Else
                connection.sendmessenge(Txtmessenge.Text, Txtcontacter.Text)
            End If
            With RTxtmessenge
                .SelectionFont = New Font("宋体", 10)
                .SelectionColor = Color.Blue
                .AppendText(frompcname + " 说：" + vbCrLf)
                ' If no font or color was saved, or either fails to load, the body is appended
                ' without them.
                Try
                    .SelectionFont = converttofont()
                    .SelectionColor = Color.FromArgb(Integer.Parse(getfromreg("color")))
                    .AppendText(Txtmessenge.Text + vbCrLf)

                Catch
                    .AppendText(Txtmessenge.Text + vbCrLf)
                End Try

            End With
        Catch
            MessageBox.Show("无法传送消息，无此联系人或联系人不在线!", "LAN Messenger", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        ' The input box is cleared after every attempt that passed the checks, whether the send
        ' worked or not.
        Txtmessenge.Text = ""
    End Sub


#Region "socketrec"
    ''' <summary>
    ''' Endless loop on UDP port 8000. Each datagram is decoded as UTF-16, split on "|", and its
    ''' first field chosen as a command: the file-transfer steps (invitation, accepted, denied,
    ''' endread, endsend) or a broadcast. Any other text is shown as chat. proceed is never cleared,
    ''' so the loop runs until the process ends.
    ''' </summary>
    Private Sub recmessenge()
        ' Binds port 8000, the port that peers send both chat and control messages to.
        Dim server As Net.Sockets.UdpClient = New UdpClient(8000)
        Dim rec() As Byte
        Dim encode As Encoding = Encoding.Unicode
        Dim repoint As System.Net.IPEndPoint
        Dim str As String
        Dim fields() As String
        Dim hostentry As System.Net.IPHostEntry
        Dim proceed As Boolean = True
        Dim reg As New operatereg
        reg.keyname = "software\dorsazo\LAN Messenger\remotelist"
        While proceed
            Try
                ' Blocks until a datagram arrives and fills repoint with the sender's endpoint.
                rec = server.Receive(repoint)
                str = encode.GetString(rec)
                ' For example "!invitation!|report.doc|20480" gives fields(0) = "!invitation!",
                ' fields(1) = "report.doc" and fields(2) = "20480". Plain chat such as "hello"
                ' gives one field and goes to Case Else.
                fields = Split(str, "|", -1)
                Try
                    ' A reverse DNS lookup turns the sender's address into the name used in the
                    ' replies below.
                    hostentry = Dns.GetHostByAddress(repoint.Address)
                    hostname = hostentry.HostName
                Catch
                    ' A sender with no name in DNS goes by its address.
                    hostname = repoint.Address.ToString
                End Try
                Select Case fields(0)
                    Case "!invitation!"
                        filenamerec = fields(1)
                        filelenrec = fields(2)

                        Dim msgchoose As DialogResult
                        ' The prompt is modal on this thread, so no other datagram is handled
                        ' until the user answers. getfilelen shows the size, for example 20480 as
                        ' 20.00K.
                        msgchoose = MessageBox.Show(gethostname(repoint.Address.ToString, hostname) + " 要给你发送文件: " + filenamerec + " (" + getfilelen(filelenrec) + ")" + vbCr + "你要接收吗？", "邀请", MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                        If msgchoose = DialogResult.Yes Then

                            ' Brings the window back from the tray so the progress of the transfer
                            ' can be seen.
                            If Me.Visible = False Then
                                Me.Visible = True
                                NotifyIcon1.Visible = False
                            End If


                            ' Listening before "!accepted!" goes out, so that the sender's connection finds it.
                            listener.Start()
                            ' Any receivefile thread still running is aborted before a new one
                            ' starts, so only one incoming transfer is active at a time.
                            If Not (listenthread Is Nothing) Then
                                If listenthread.ThreadState = Threading.ThreadState.Running Then listenthread.Abort()
                                listenthread = New Threading.Thread(AddressOf receivefile)
                                listenthread.Start()
                            Else
                                listenthread = New Threading.Thread(AddressOf receivefile)
                                listenthread.Start()
                            End If
                            ' hostname still names this invitation's sender here, so the
                            ' acceptance goes back to it.
                            connection.sendmessenge("!accepted!", hostname)
                        Else
                            connection.sendmessenge("!denied!", hostname)
                        End If
                    Case "!accepted!"
                        RTxtmessenge.AppendText("开始传送文件..." + vbCr)
                        ' sendfile runs synchronously on this receive thread, so later datagrams
                        ' wait in the socket buffer until the transfer ends.
                        sendfile(repoint.Address, filename)

                    Case "!denied!"
                        RTxtmessenge.SelectionColor = Color.Red
                        RTxtmessenge.AppendText(hostname + " 拒绝接收文件！" + vbCr)
                    Case "!broadcast!"
                        onwindowthread(Me, Sub() defform.Focus())
                        RTxtmessenge.AppendText(hostname + " 广播  说：" + vbCr)
                        RTxtmessenge.AppendText(fields(1) + vbCr)
                        reg.keyname = "software\dorsazo\LAN Messenger"
                        ' If "saverecbroad" is 1, the broadcast is also appended to the broadcast
                        ' log file.
                        If reg.getreg("saverecbroad") = 1 Then
                            savemyrecbrdcast(hostname, fields(1))
                        End If
                    ' The receiver has finished writing the file, so the send side is closed;
                    ' closesendstream also sends "!endsend!".
                    Case "!endread!"
                        closesendstream()
                    Case "!endsend!"
                        closereadstream()
                    Case Else
                        RTxtmessenge.AppendText(gethostname(repoint.Address.ToString, hostname) + " 说：" + vbCr)
                        RTxtmessenge.AppendText(str + vbCr)
                        ' strtrans is set before the Invoke, because showmsgwindow reads it from
                        ' there.
                        strtrans = gethostname(repoint.Address.ToString, hostname) + " 说：" + vbCr + str
                        ' The popup and the blinking tray icon are used only while the window is
                        ' hidden in the tray.
                        If Me.Visible = False Then
                            Dim threadshowmsgwindow As dlgshowmsgwindow = AddressOf showmsgwindow
                            Me.Invoke(threadshowmsgwindow)
                            Dim flic As flicker = AddressOf flickericon
                            Me.Invoke(flic)
                        End If

                End Select

            Catch e As Exception
                ' Any exception is shown, and the loop carries on with the next datagram.
                MessageBox.Show(e.ToString)
            End Try
        End While


    End Sub
#End Region

    ''' <summary>
    ''' Streams a file to a receiver that accepted it. It connects to port 9105 on the given address
    ''' and copies the file in buflenth-byte chunks while updating the progress bar. The connection
    ''' stays open after the copy; closesendstream closes it when "!endread!" arrives.
    ''' </summary>
    Private Sub sendfile(ByVal address As IPAddress, ByVal str As String)
        ' FileShare.ReadWrite lets the file be sent even while another program has it open for
        ' writing.
        fssend = New FileStream(str, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)

        Dim retlen As Int16 = 0
        Dim buffer(buflenth - 1) As Byte

        Try
            clientsend = New System.Net.Sockets.TcpClient
            clientsend.Connect(address, 9105)
            nssend = clientsend.GetStream
            Dim dlgshowpbar As dlgshowprogressbar = AddressOf showprogressbar
            Me.Invoke(dlgshowpbar)
            defform.ProgressBar1.Minimum = 0
            ' The progress bar maximum is an Integer, so the file length must fit in Int32 for
            ' CInt.
            defform.ProgressBar1.Maximum = CInt(fssend.Length)
            StatusBar1.Panels(0).Text = "正在发送文件..."

            ' Copies until the position reaches the length; a 20000-byte file, for example, goes
            ' as 8192 + 8192 + 3616 bytes.
            While fssend.Length <> fssend.Position
                retlen = fssend.Read(buffer, 0, buffer.Length)
                nssend.Write(buffer, 0, retlen)
                ' Position counts bytes sent so far, matching the byte-based maximum set above.
                ProgressBar1.Value = fssend.Position
            End While
            RTxtmessenge.AppendText("文件已成功发送！" + vbCrLf)

        Catch e As Exception

            MessageBox.Show(e.ToString)
        End Try
        ' The file is let go, and the bar hidden, whether the send ended or failed.
        fssend.Close()
        Dim dlgclosepbar As dlgcloseprogressbar = AddressOf closeprogressbar
        Me.Invoke(dlgclosepbar)
        StatusBar1.Panels(0).Text = "就绪"
    End Sub
    Private Sub showprogressbar()
        ProgressBar1.Visible = True
    End Sub
    Private Sub closeprogressbar()
        ProgressBar1.Visible = False
    End Sub
    ''' <summary>
    ''' Runs on listenthread. AcceptTcpClient blocks until the sender connects. The file is created
    ''' in the configured folder under the sender's file name; if creation fails, the connection is
    ''' dropped. Data is copied until the announced length is reached or the sender closes, then
    ''' "!endread!" is sent back and the result is written to the transcript.
    ''' </summary>
    Private Sub receivefile()
        clientread = listener.AcceptTcpClient
        ' The end notice goes back to this sender, whoever else's message comes in meanwhile.
        Dim senderaddress As IPAddress = CType(clientread.Client.RemoteEndPoint, IPEndPoint).Address
        nsread = clientread.GetStream
        Dim buffer(buflenth - 1) As Byte
        Dim filesavename As String
        Try
            ' Path.GetFileName keeps only the name part of what the sender announced, so
            ' "C:\docs\a.txt" is saved as "a.txt" inside the save folder.
            filesavename = getfilesavepath() + "\" + Path.GetFileName(filenamerec)
            ' CreateNew never overwrites an existing file. Any failure here, an existing file
            ' included, takes the Catch below.
            fsread = New FileStream(filesavename, FileMode.CreateNew)
        Catch
            MessageBox.Show("文件 " + filenamerec + " 已经存在！", "LAN Messenger", MessageBoxButtons.OK, MessageBoxIcon.Error)
            nsread.Close()
            clientread.Close()
            listener.Stop()
            Exit Sub
        End Try

        Dim dlgshowpbar As dlgshowprogressbar = AddressOf showprogressbar
        Me.Invoke(dlgshowpbar)
        ProgressBar1.Maximum = CInt(filelenrec)
        ProgressBar1.Minimum = 0
        Dim retlen As Int16
        StatusBar1.Panels(0).Text = "正在接收文件..."
        ' Stops once the written length equals the announced length; for 20480 bytes that is two
        ' full 8192-byte reads followed by the remainder.
        While fsread.Length <> CInt(filelenrec)
            Try
                retlen = nsread.Read(buffer, 0, buffer.Length)
                ' The sender has closed the connection.
                If retlen = 0 Then Exit While
                fsread.Write(buffer, 0, retlen)
                ProgressBar1.Value = fsread.Length

            Catch e As Exception
                MsgBox(e.ToString)
                Exit While
            End Try
        End While
        Dim dlgclosepbar As dlgcloseprogressbar = AddressOf closeprogressbar
        Me.Invoke(dlgclosepbar)

        Dim conn As New connection

        ' The length is taken before the end notice goes out, and then compared with the announced
        ' size to report a complete or partial file.
        Dim receivedlength As Long = fsread.Length
        ' Sent to port 8000 on the sender, where its recmessenge loop is listening.
        conn.sendmessenge("!endread!", New IPEndPoint(senderaddress, 8000))
        StatusBar1.Panels(0).Text = "就绪"
        With RTxtmessenge
            If receivedlength <> CInt(filelenrec) Then
                .SelectionColor = Color.Red
                .AppendText("文件接收未完成，对方已断开：" + filesavename + vbCrLf)
            Else
                .SelectionColor = Color.Green
                .AppendText("文件已成功接收并保存在：" + filesavename + vbCrLf)
            End If
        End With

        ' The receiving side closes everything and stops the listener itself; a later "!endsend!"
        ' calls closereadstream on the same objects.
        fsread.Close()
        nsread.Close()
        clientread.Close()
        listener.Stop()
    End Sub

    Private Sub Label3_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label3.MouseHover
        Label3.ForeColor = Color.Yellow
    End Sub

    Private Sub Label3_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label3.MouseLeave
        Label3.ForeColor = Color.Black
    End Sub

    Private Sub Panel1_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel1.Paint
        ' Draws an orange frame around the LAN contacts panel and a line under its header label.
        e.Graphics.DrawRectangle(System.Drawing.Pens.Orange, 0, 0, Panel1.Width - 1, Panel1.Height - 1)
        e.Graphics.DrawLine(System.Drawing.Pens.Orange, 0, Label4.Height + 1, Label4.Width - 1, Label4.Height + 1)
    End Sub

    Private Sub Panel2_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel2.Paint
        ' Draws orange frames just around Label3 and Label6 inside Panel2. Label3_LocationChanged
        ' and Label6_LocationChanged repaint Panel2 when either label moves.
        e.Graphics.DrawRectangle(System.Drawing.Pens.Orange, Label3.Left - 2, Label3.Top - 2, Label3.Width + 2, Label3.Height + 2)
        e.Graphics.DrawRectangle(System.Drawing.Pens.Orange, Label6.Left - 2, Label6.Top - 2, Label6.Width + 2, Label6.Height + 2)
    End Sub

    Private Sub Label4_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label4.MouseHover
        Label4.ForeColor = Color.Yellow
    End Sub

    Private Sub Label4_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label4.MouseLeave
        Label4.ForeColor = Color.Black
    End Sub

    Private Sub Label4_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label4.Click
        ' The header text doubles as the state flag: "<<" means expanded. Collapsing leaves only
        ' the header (label height + 2); expanding adds 88 pixels.
        If Label4.Text = "局域网联系人  <<" Then
            Label4.Text = "局域网联系人  >>"
            Panel1.Height = Label4.Height + 2
        Else
            Label4.Text = "局域网联系人  <<"
            Panel1.Height = Label4.Height + 88
        End If
    End Sub

    ''' <summary>
    ''' A resize of Panel1 moves Panel3 below it and Label3 below Panel3, and Label3's move
    ''' repositions Label6. Me.Invalidate repaints the skin behind the moved panels.
    ''' </summary>
    Private Sub Panel1_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel1.Resize
        Me.Invalidate()
        Panel3.Top = Panel1.Top + Panel1.Height + panelspacing
        Label3.Top = Panel3.Top + Panel3.Height + panelspacing
    End Sub

    Private Sub Panel3_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel3.Paint
        ' Same frame and header line as Panel1, drawn for the remote contacts panel.
        e.Graphics.DrawRectangle(System.Drawing.Pens.Orange, 0, 0, Panel3.Width - 1, Panel3.Height - 1)
        e.Graphics.DrawLine(System.Drawing.Pens.Orange, 0, Label5.Height + 1, Label5.Width - 1, Label5.Height + 1)
    End Sub

    Private Sub Label5_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label5.MouseHover
        Label5.ForeColor = Color.Yellow
    End Sub

    Private Sub Label5_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label5.MouseLeave
        Label5.ForeColor = Color.Black
    End Sub

    Private Sub Label5_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label5.Click
        ' The expanded height is the header plus ListBox2 plus 3 pixels, so the whole list is
        ' visible.
        If Label5.Text = "远程联系人   <<" Then
            Label5.Text = "远程联系人   >>"
            Panel3.Height = Label5.Height + 2
        Else
            Label5.Text = "远程联系人   <<"
            Panel3.Height = Label5.Height + ListBox2.Height + 3
        End If
    End Sub

    Private Sub Panel3_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel3.Resize
        Me.Invalidate()
        ' Places Label3 one pixel further down than Panel1_Resize does, under the remote panel.
        Label3.Top = Panel3.Top + Panel3.Height + panelspacing + 1
    End Sub

    Private Sub Label3_LocationChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label3.LocationChanged
        ' Repaints Panel2 so its orange frames follow the labels, and moves Label6 under Label3.
        Panel2.Invalidate()
        Label6.Top = Label3.Top + Label3.Height + panelspacing + 1
    End Sub

    Private Sub Label6_LocationChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label6.LocationChanged
        Panel2.Invalidate()
    End Sub

    Private Sub Label6_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label6.MouseHover
        Label6.ForeColor = Color.Yellow
    End Sub

    Private Sub Label6_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label6.MouseLeave
        Label6.ForeColor = Color.Black
    End Sub

    Private Sub operation_send_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles operation_send.Click
        send()
    End Sub

    Private Sub ListBox1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox1.SelectedIndexChanged
        ' Picking a contact in either list copies it into the recipient box that send and
        ' usewinltrsvc read.
        Txtcontacter.Text = ListBox1.SelectedItem
    End Sub

    Private Sub ListBox2_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox2.SelectedIndexChanged
        Txtcontacter.Text = ListBox2.SelectedItem
    End Sub

    Private Sub file_close_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles file_close.Click
        ' The tray icon is hidden before End, which ends the process at once without running the
        ' Closing handler.
        If NotifyIcon1.Visible Then NotifyIcon1.Visible = False
        End
    End Sub

    Private Sub file_print_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles file_print.Click
        showprintdialog()
    End Sub

    Private Sub operation_refresh_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles operation_refresh.Click
        findcomputersinnet()
    End Sub

    Private Sub set_timeset_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles set_timeset.Click
        showfrmtimesetwindow()
    End Sub
    ''' <summary>
    ''' Toolbar buttons are matched by their position, so reordering the buttons changes which
    ''' action runs. Positions not listed here do nothing.
    ''' </summary>
    Protected Sub toolBar1_ButtonClick(ByVal sender As Object, _
     ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs)
        Dim toolBarIndex As Integer = ToolBar1.Buttons.IndexOf(e.Button)
        Select Case toolBarIndex
            Case 0
                showopenfiledialog()
            Case 1
                showsavefiledialog()
            Case 2
                showprintdialog()
            Case 4
                findcomputersinnet()
            Case 5
                send()
            Case 6
                showbroadcastwindow()
            Case 7
                showsendfilewindow()
            Case 9
                showfrmtimesetwindow()
            Case 10
                usewinltrsvc()
        End Select

    End Sub

    Private Sub Btnsendmsg_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Btnsendmsg.Click
        send()
    End Sub

    Private Sub set_colorset_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles set_colorset.Click
        FontDialog1.ShowColor = True
        ' The font and color are saved only when the dialog is confirmed.
        If FontDialog1.ShowDialog() = DialogResult.Cancel Then
            Exit Sub
        End If
        writetoreg("fontandcolor")
    End Sub

    Private Sub file_open_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles file_open.Click
        showopenfiledialog()
    End Sub

    Private Sub file_save_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles file_save.Click
        showsavefiledialog()
    End Sub

    Private Sub operation_sendphoto_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles operation_sendphoto.Click
        showsendfilewindow()
    End Sub

    Private Sub Label6_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label6.Click
        showsendfilewindow()
    End Sub

    Private Sub set_option_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles set_option.Click
        ' A new, modal options dialog is created each time.
        Dim setopfrm As frmoptions
        setopfrm = New frmoptions
        setopfrm.ShowDialog()
    End Sub

    Private Sub Label3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label3.Click
        showbroadcastwindow()
    End Sub

    Private Sub operation_sendtoall_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles operation_sendtoall.Click
        showbroadcastwindow()
    End Sub

    Private Sub operation_ltrsvc_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles operation_ltrsvc.Click
        usewinltrsvc()
    End Sub

    Private Sub set_contacterlist_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles set_contacterlist.Click
        Frmcontacter.defform.Show()
    End Sub

    Private Sub help_authorweb_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles help_authorweb.Click
        System.Diagnostics.Process.Start("http://dorsazo.example")

    End Sub

    Private Sub help_content_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles help_content.Click
        ' The help file is expected in the current directory. If Process.Start throws, for example
        ' because the file is missing, a not-found message is shown.
        Try

            System.Diagnostics.Process.Start(System.Environment.CurrentDirectory + "\lmhelp.chm")

        Catch
            MessageBox.Show("找不到帮助文件！", "LAN Messenger", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub help_about_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles help_about.Click
        Dim showabout As Frmabout
        showabout = New Frmabout
        showabout.ShowDialog()
    End Sub

    Private Sub help_register_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles help_register.Click
        Dim showabout As Frmlogin
        showabout = New Frmlogin
        showabout.ShowDialog()
    End Sub

    Private Sub conmnsendtoall_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles conmnsendtoall.Click
        showbroadcastwindow()
    End Sub

    Private Sub conmnmainform_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles conmnmainform.Click
        ' Restores the window from the tray through the shared instance.
        NotifyIcon1.Visible = False

        defform.Visible = True
    End Sub

    Private Sub conmnsendfile_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles conmnsendfile.Click
        showsendfilewindow()
    End Sub

    Private Sub conmnexit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles conmnexit.Click
        ' Hides the tray icon and ends the process.
        NotifyIcon1.Visible = False
        End
    End Sub

    Private Sub conmnoption_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles conmnoption.Click
        Dim setopfrm As frmoptions
        setopfrm = New frmoptions
        setopfrm.ShowDialog()
    End Sub

    Private Sub conmnlist_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles conmnlist.Click
        Dim conforlist As Frmcontacter
        conforlist = New Frmcontacter
        conforlist.ShowDialog()
    End Sub

    Private Sub conmnhelp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles conmnhelp.Click
        Try

            ' Same current-directory help file and error message as help_content_Click.
            System.Diagnostics.Process.Start(System.Environment.CurrentDirectory + "\lmhelp.chm")

        Catch
            MessageBox.Show("找不到帮助文件！", "LAN Messenger", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub conmnabout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles conmnabout.Click
        Dim showabout As Frmabout
        showabout = New Frmabout
        showabout.ShowDialog()
    End Sub

    Private Sub operation_scanip_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles operation_scanip.Click
        showmyip()
    End Sub

    Private Sub operation_brdlist_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles operation_brdlist.Click
        Frmshowbroad.defform.Show()
    End Sub

    ''' <summary>
    ''' Same font and color setting as set_colorset_Click.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
        FontDialog1.ShowColor = True
        If FontDialog1.ShowDialog() = DialogResult.Cancel Then
            Exit Sub
        End If

        writetoreg("fontandcolor")
    End Sub
    ''' <summary>
    ''' Delegates for Me.Invoke, so that code on the receive threads can run these steps on the UI
    ''' thread.
    ''' </summary>
    Public Delegate Sub dlgshowprogressbar()
    Public Delegate Sub dlgcloseprogressbar()
    Public Delegate Sub dlgshowmsgwindow()
    Public Delegate Sub flicker()
    ''' <summary>
    ''' Reminder alarm: shows msg, stops Timer1 and hides PictureBox1, so the reminder fires once.
    ''' </summary>
    Private Sub dotimeendevent()
        MessageBox.Show(msg, "消息提醒", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Timer1.Enabled = False
        PictureBox1.Visible = False
    End Sub
    ''' <summary>
    ''' Reminder settings read by Timer1_Tick. timesetclock is compared with the short time text;
    ''' timesetvalue is a number of minutes; setforclock selects clock mode over countdown mode.
    ''' </summary>
    Public timesetclock As String
    Public timesetvalue As Int16
    Public msg As String
    Public setforclock As Boolean
    Public timepassed As Int16 = 0
    ''' <summary>
    ''' The first tick handles startup: it disables the timer, hides to the tray if "minimsize" is
    ''' 1, and switches Timer1 to one-minute reminder ticks. Every later tick either compares the
    ''' clock with timesetclock or counts minutes until timepassed reaches timesetvalue.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Dim reg As New operatereg
        reg.keyname = "software\dorsazo\LAN Messenger"

        If Not timeruseformsg Then
            If reg.getreg("minimsize") = 1 Then
                Timer1.Enabled = False
                minimsizewindow()
            Else
                Timer1.Enabled = False
            End If
            timeruseformsg = True
            ' After this, each tick is one minute, so with timesetvalue = 5 the alarm fires on the
            ' fifth tick, about five minutes after the timer is enabled.
            Timer1.Interval = 60000
        Else
            If setforclock Then
                ' An exact match of formatted strings: timesetclock must be written in the same
                ' short-time format, and the minute has to be caught by one of the ticks.
                If DateTime.Now.ToShortTimeString = timesetclock Then
                    dotimeendevent()
                End If
            Else
                timepassed = timepassed + 1
                ' The comparison is for equality, so a timesetvalue that timepassed has already
                ' passed never fires.
                If timepassed = timesetvalue Then
                    dotimeendevent()
                End If
            End If
        End If
    End Sub
    Private Sub showprintdialog()
        ' The print dialog works on PrintDocument1, whose PrintPage handler lays out the
        ' transcript page by page.
        PrintDialog1.Document = PrintDocument1
        If PrintDialog1.ShowDialog() = DialogResult.OK Then
            PrintDocument1.Print()
        End If
    End Sub
    ''' <summary>
    ''' Number of transcript characters already printed. It carries over between PrintPage calls so
    ''' each page continues where the last stopped, and is reset to 0 after the last page.
    ''' </summary>
    Dim printoffset As Integer
    ''' <summary>
    ''' Prints RTxtmessenge.Text in 10-point type inside the default page margins. For each page it
    ''' measures how many characters fit, draws them, advances printoffset and asks for another page
    ''' while text remains.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        ' Print RichTextBox contents with word wrap
        ' to PrintDocument

        Dim printfont As Font = New Font("Microsoft Sans Serif", 10)
        Dim numlines As Int32   ' number of lines in RTB
        Dim numchars As Int32   ' number of characters per line

        Dim printsetting As System.Drawing.Printing.PageSettings
        printsetting = PrintDocument1.DefaultPageSettings
        Dim printheight As Int32
        Dim printwidth As Int32
        Dim printmarginleft As Int32
        Dim printmargintop As Int32
        ' For example, an 850 x 1100 page with 100 on every margin gives a printable width of 650
        ' and a height of 900 (hundredths of an inch).
        printheight = _
         printsetting.PaperSize.Height - _
         printsetting.Margins.Top - _
         printsetting.Margins.Bottom
        printwidth = _
         printsetting.PaperSize.Width - _
         printsetting.Margins.Left - _
         printsetting.Margins.Right
        printmarginleft = printsetting.Margins.Left
        printmargintop = printsetting.Margins.Top
        printsetting = Nothing
        Dim swap As Int32

        ' In landscape the printable width and height swap places.
        If PrintDocument1.DefaultPageSettings.Landscape Then
            swap = printheight
            printheight = printwidth
            printwidth = swap
        End If

        numlines = printheight / printfont.Height
        Dim printrect As RectangleF
        printrect = New RectangleF(printmarginleft, printmargintop, _
         printwidth, printheight)

        ' A RectangleF structure 
        ' to define the print area on the page.
        Dim strfmt As StringFormat
        ' LineLimit keeps partly fitting lines off the page, so the character count from
        ' MeasureString matches what DrawString actually draws.
        strfmt = New StringFormat(StringFormatFlags.LineLimit)
        ' Mid is 1-based, so printoffset + 1 starts at the first character not yet printed.
        ' MeasureString writes the number of characters that fit into numchars.
        e.Graphics.MeasureString(Mid(RTxtmessenge.Text, printoffset + 1), _
         printfont, New SizeF(printwidth, printheight), strfmt, _
         numchars, numlines)
        e.Graphics.DrawString(Mid(RTxtmessenge.Text, printoffset + 1), printfont, _
         Brushes.Black, printrect, strfmt)
        ' With 5000 characters, 3100 of which fit on page one, printoffset becomes 3100 and
        ' another page is requested; page two prints the remaining 1900 and resets the offset.
        printoffset = printoffset + numchars
        If printoffset < RTxtmessenge.Text.Length Then
            e.HasMorePages = True
        Else
            e.HasMorePages = False
            printoffset = 0
        End If
    End Sub
    ''' <summary>
    ''' Reverse lookup in remotelist: it returns the first contact name whose stored value equals
    ''' the address. Otherwise it returns fallbackname, the DNS name or address from recmessenge.
    ''' </summary>
    Private Function gethostname(ByVal address As String, ByVal fallbackname As String)
        Dim j As Int16
        Dim rkey As RegistryKey
        Dim subkeyname As String
        subkeyname = "software\dorsazo\LAN Messenger\remotelist"
        rkey = Registry.CurrentUser.CreateSubKey(subkeyname)

        For j = 0 To rkey.GetValueNames.Length - 1
            If rkey.GetValue(rkey.GetValueNames(j)) = address Then
                Return rkey.GetValueNames(j)
            End If
        Next
        Return fallbackname
    End Function


    ''' <summary>
    ''' Appends the broadcast, stamped with the current time and sender, as UTF-16 text to
    ''' recbroadcast.txt in the folder set by "recbroadsavepath". It also shows the broadcast in a
    ''' message box. Any failure shows a write error.
    ''' </summary>
    Private Sub savemyrecbrdcast(ByVal hostname As String, ByVal message As String)
        Dim fsbroad As FileStream
        Dim savepath As String
        Dim reg As New operatereg
        reg.keyname = "software\dorsazo\LAN Messenger"
        savepath = reg.getreg("recbroadsavepath") + "\" + "recbroadcast.txt"
        Try
            fsbroad = New FileStream(savepath, FileMode.Append)
            ' DateTime.Now is turned into text by string concatenation, so the current culture
            ' decides the date format.
            message = DateTime.Now + vbCrLf + message + vbCrLf + vbCrLf
            Dim recieveddata As String
            recieveddata = "广播人： " + hostname + "   " + message
            MessageBox.Show(message, hostname + "　的广播")
            Dim encode As Encoding = Encoding.Unicode
            Dim rec() As Byte = encode.GetBytes(recieveddata.ToCharArray)
            fsbroad.Write(rec, 0, rec.Length)
            fsbroad.Close()

        Catch
            MessageBox.Show("写入接收的广播记录时出错!", "LAN Messenger", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Sizes of 1024 bytes or more are shown in K with two decimals; 20480 gives "20.00K" and 1536
    ''' gives "1.50K". Smaller sizes keep the byte count with a bytes label.
    ''' </summary>
    Private Function getfilelen(ByVal len As String) As String
        Dim retstr As String
        If CInt(len) > 1024 Or CInt(len) = 1024 Then
            retstr = Format((CInt(len) / 1024), "###0.00") + "K"

        Else
            retstr = len + " 字节"
        End If
        Return retstr
    End Function
    Private Function getfilesavepath() As String
        Dim path As String
        Dim reg As New operatereg
        reg.keyname = "software\dorsazo\LAN Messenger"
        ' The configured save folder. receivefile adds "\" and the file name to it.
        path = reg.getreg("filesavepath")
        Return path
    End Function

    Private Sub showmyip()
        Dim myip As String
        myip = ""
        ' Lists every address of the local host, each followed by a line feed, in one message box.
        Dim adrs() As IPAddress = Dns.GetHostByName(Dns.GetHostName).AddressList
        For j As Int32 = 0 To adrs.Length - 1
            myip = myip + adrs(j).ToString + Chr(10)
        Next
        MessageBox.Show(" 本机的IP地址                           " + vbCrLf + vbCrLf + " " + myip, "LAN Messenger", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub
    ''' <summary>
    ''' Sends the text through the operating system messenger by starting net.exe with "send".
    ''' Recipient and text must be non-empty. Remote contacts are refused because the service works
    ''' only inside the LAN. The input box is cleared afterwards.
    ''' </summary>
    Private Sub usewinltrsvc()
        Dim reg As New operatereg
        reg.keyname = "software\dorsazo\LAN Messenger\remotelist"
        If Txtcontacter.Text = "" Then
            MessageBox.Show("你要给谁发消息？", "LAN Messenger", MessageBoxButtons.OK, MessageBoxIcon.Question)
            Exit Sub
        ElseIf Txtmessenge.Text = "" Then
            MessageBox.Show("没有可以发送的消息", "LAN Messenger", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        Try
            If reg.exist(Txtcontacter.Text) Then
                MessageBox.Show("只能在局域网范围内使用Windows信使服务！", "LAN Messenger", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            Dim cmd As String
            ' Quotes are removed from the name so it stays a single quoted argument; contact PC01
            ' with text hello gives: send "PC01" hello.
            cmd = "send """ + Txtcontacter.Text.Replace("""", "") + """ " + Txtmessenge.Text
            System.Diagnostics.Process.Start("net.exe", cmd)

        Catch
            MessageBox.Show("调用Windows信使服务失败！", "LAN Messenger", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Txtmessenge.Text = ""
    End Sub

    Private Sub showmsgwindow()
        ' Shows strtrans in a new scrolling window, so strtrans must be set before this runs
        ' through Invoke.
        Dim scrollfrm As New Frmscroll
        scrollfrm.scrollshow(strtrans)
    End Sub

    Private Sub showfrmtimesetwindow()
        ' The time-setting form's timer is stopped before the form is shown.
        Frmtimeset.defform.Timer1.Enabled = False
        Frmtimeset.defform.Show()
        Frmtimeset.defform.Visible = True
    End Sub

    Private Sub Cntmnu2_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles Cntmnu2.Popup
        ' Context-menu items are enabled only when either list has a selection. Delete is switched
        ' only in the remote-list branch.
        If ListBox1.SelectedItems.Count = 0 Then
            If ListBox2.SelectedItems.Count <> 0 Then

                cntmnu2_send.Enabled = True
                cntmnu2_sendphoto.Enabled = True
                cntmnu2_letter.Enabled = True
                cntmnu2_del.Enabled = True
                cntmnu2_viewinf.Enabled = True
            Else
                cntmnu2_send.Enabled = False
                cntmnu2_sendphoto.Enabled = False
                cntmnu2_letter.Enabled = False
                cntmnu2_del.Enabled = False
                cntmnu2_viewinf.Enabled = False

            End If
        Else
            cntmnu2_send.Enabled = True
            cntmnu2_sendphoto.Enabled = True
            cntmnu2_letter.Enabled = True
            cntmnu2_viewinf.Enabled = True
        End If
    End Sub

    Private Sub cntmnu2_send_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cntmnu2_send.Click
        ' SourceControl is the list box the menu was opened on, so the action applies to that
        ' list's selection.
        Txtcontacter.Text = CType(Cntmnu2.SourceControl, ListBox).SelectedItem
        send()
    End Sub

    Private Sub cntmnu2_sendphoto_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cntmnu2_sendphoto.Click
        Txtcontacter.Text = CType(Cntmnu2.SourceControl, ListBox).SelectedItem
        showsendfilewindow()
    End Sub

    Private Sub cntmnu2_letter_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cntmnu2_letter.Click
        Txtcontacter.Text = CType(Cntmnu2.SourceControl, ListBox).SelectedItem
        usewinltrsvc()
    End Sub

    Private Sub cntmnu2_del_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cntmnu2_del.Click
        ' Deletion always uses ListBox2's selection, the remote contacts list.
        deleteremotecontact(ListBox2.SelectedItem)
    End Sub

    Private Sub cntmnu2_viewinf_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cntmnu2_viewinf.Click
        Dim contact As String = CType(Cntmnu2.SourceControl, ListBox).SelectedItem
        Dim reg As New operatereg
        reg.keyname = "software\dorsazo\LAN Messenger\remotelist"
        Dim address As String
        If reg.exist(contact) Then
            address = reg.getreg(contact)
        Else
            Try
                ' Names not in remotelist are resolved through DNS, with all their addresses
                ' joined by spaces. If the lookup fails, an unknown address is shown.
                address = String.Join(" ", Array.ConvertAll(Dns.GetHostAddresses(contact), Function(a) a.ToString()))
            Catch
                address = "未知"
            End Try
        End If
        MessageBox.Show("联系人：" + contact + vbCrLf + "IP地址：" + address, "详细资料", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    ' Deletes a remote contact from the remotelist key; the list and the status bar follow.
    Public Sub deleteremotecontact(ByVal contact As String)
        ' Passing False to DeleteValue means a missing name does not throw. loadremotelist then
        ' rebuilds ListBox2 and the status bar.
        Dim rkey As RegistryKey = Registry.CurrentUser.CreateSubKey("software\dorsazo\LAN Messenger\remotelist")
        rkey.DeleteValue(contact, False)
        rkey.Close()
        loadremotelist()
    End Sub

    Private Sub NotifyIcon1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles NotifyIcon1.DoubleClick
        NotifyIcon1.Visible = False
        defform.Visible = True

    End Sub

    Private Sub flickericon()
        ' Enabling Timer2 starts the tray icon blinking; minimsizewindow stops it again.
        Timer2.Enabled = True
    End Sub

    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        ' Loaded once: each GetObject makes a new icon.
        Static iconshow As Icon = rsm.GetObject("iconshow"), iconclear As Icon = rsm.GetObject("iconclear")
        ' This is a reference comparison, which works because only these two cached icons are
        ' swapped in. After minimsizewindow sets a fresh icon, the first tick sets iconshow.
        If NotifyIcon1.Icon Is iconshow Then
            NotifyIcon1.Icon = iconclear
        Else
            NotifyIcon1.Icon = iconshow
        End If
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        flickericon()
    End Sub

    Private Sub frmmain_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.SizeChanged
        ' Minimizing is turned into hiding to the tray. The state goes back to Normal first, so
        ' the window is not still minimized when it is shown again.
        If Me.WindowState = FormWindowState.Minimized Then
            Me.WindowState = FormWindowState.Normal
            minimsizewindow()
        End If
    End Sub
End Class

Partial Class frmmain
    Inherits System.Windows.Forms.Form

    '窗体重写 Dispose，以清理组件列表。
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。  不要
    '使用代码编辑器修改它。
    Friend WithEvents operation_brdlist As System.Windows.Forms.MenuItem
    Friend WithEvents operation_scanip As System.Windows.Forms.MenuItem
    Friend WithEvents conmnmainform As System.Windows.Forms.MenuItem
    Friend WithEvents StatusBarPanel3 As System.Windows.Forms.StatusBarPanel
    Friend WithEvents conmnexit As System.Windows.Forms.MenuItem
    Friend WithEvents conmnabout As System.Windows.Forms.MenuItem
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents conmnhelp As System.Windows.Forms.MenuItem
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents conmnlist As System.Windows.Forms.MenuItem
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents conmnoption As System.Windows.Forms.MenuItem
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents conmnsendfile As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem10 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem7 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
    Friend WithEvents conmnsendtoall As System.Windows.Forms.MenuItem
    Friend WithEvents ListView1 As System.Windows.Forms.ListView
    Friend WithEvents ContextMenu1 As System.Windows.Forms.ContextMenu
    Friend WithEvents NotifyIcon1 As System.Windows.Forms.NotifyIcon
    Friend WithEvents FontDialog1 As System.Windows.Forms.FontDialog
    Friend WithEvents help_about As System.Windows.Forms.MenuItem
    Friend WithEvents help_authorweb As System.Windows.Forms.MenuItem
    Friend WithEvents Timer2 As System.Windows.Forms.Timer
    Friend WithEvents StatusBarPanel2 As System.Windows.Forms.StatusBarPanel
    Friend WithEvents cntmnu2_send As System.Windows.Forms.MenuItem
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents cntmnu2_del As System.Windows.Forms.MenuItem
    Friend WithEvents StatusBarPanel1 As System.Windows.Forms.StatusBarPanel
    Friend WithEvents cntmnu2_viewinf As System.Windows.Forms.MenuItem
    Friend WithEvents cntmnu2_letter As System.Windows.Forms.MenuItem
    Friend WithEvents cntmnu2_sendphoto As System.Windows.Forms.MenuItem
    Friend WithEvents StatusBar1 As mainstatusbar
    Friend WithEvents Menufenge3 As System.Windows.Forms.MenuItem
    Friend WithEvents Cntmnu2 As System.Windows.Forms.ContextMenu
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents Menufenge4 As System.Windows.Forms.MenuItem
    Friend WithEvents operation_ltrsvc As System.Windows.Forms.MenuItem
    Friend WithEvents Menufenge2 As System.Windows.Forms.MenuItem
    Friend WithEvents ToolBarletter As System.Windows.Forms.ToolBarButton
    Friend WithEvents set_timeset As System.Windows.Forms.MenuItem
    Friend WithEvents Btnsendmsg As System.Windows.Forms.Button
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents ToolBarButton1 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBar1 As System.Windows.Forms.ToolBar
    Friend WithEvents Menufenge1 As System.Windows.Forms.MenuItem
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents toolbaropen As System.Windows.Forms.ToolBarButton
    Friend WithEvents RTxtmessenge As conversationbox
    Friend WithEvents ToolBarsave As System.Windows.Forms.ToolBarButton
    Friend WithEvents ProgressBar1 As transferprogressbar
    Friend WithEvents ToolBarprint As System.Windows.Forms.ToolBarButton
    Friend WithEvents operation_send As System.Windows.Forms.MenuItem
    Friend WithEvents ToolBarfenge1 As System.Windows.Forms.ToolBarButton
    Friend WithEvents Txtmessenge As System.Windows.Forms.TextBox
    Friend WithEvents ToolBarsend As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBartoall As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarsendfile As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarfenge2 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents ToolBarrefresh As System.Windows.Forms.ToolBarButton
    Friend WithEvents operation_sendtoall As System.Windows.Forms.MenuItem
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents operation_sendphoto As System.Windows.Forms.MenuItem
    Friend WithEvents operation_refresh As System.Windows.Forms.MenuItem
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    Friend WithEvents menuset As System.Windows.Forms.MenuItem
    Friend WithEvents ListBox2 As System.Windows.Forms.ListBox
    Friend WithEvents set_colorset As System.Windows.Forms.MenuItem
    Friend WithEvents set_contacterlist As System.Windows.Forms.MenuItem
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents set_option As System.Windows.Forms.MenuItem
    Friend WithEvents menuhelp As System.Windows.Forms.MenuItem
    Friend WithEvents ToolBartimeset As System.Windows.Forms.ToolBarButton
    Friend WithEvents help_content As System.Windows.Forms.MenuItem
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents help_register As System.Windows.Forms.MenuItem
    Friend WithEvents Menufile As System.Windows.Forms.MenuItem
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents file_open As System.Windows.Forms.MenuItem
    Friend WithEvents file_save As System.Windows.Forms.MenuItem
    Friend WithEvents Menufenge5 As System.Windows.Forms.MenuItem
    Friend WithEvents file_print As System.Windows.Forms.MenuItem
    Friend WithEvents Txtcontacter As System.Windows.Forms.TextBox
    Friend WithEvents file_close As System.Windows.Forms.MenuItem
    Friend WithEvents menuopration As System.Windows.Forms.MenuItem
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmmain))
        Me.MainMenu1 = New System.Windows.Forms.MainMenu
        Me.Menufile = New System.Windows.Forms.MenuItem
        Me.file_open = New System.Windows.Forms.MenuItem
        Me.file_save = New System.Windows.Forms.MenuItem
        Me.file_print = New System.Windows.Forms.MenuItem
        Me.Menufenge1 = New System.Windows.Forms.MenuItem
        Me.file_close = New System.Windows.Forms.MenuItem
        Me.menuopration = New System.Windows.Forms.MenuItem
        Me.operation_send = New System.Windows.Forms.MenuItem
        Me.operation_sendtoall = New System.Windows.Forms.MenuItem
        Me.operation_sendphoto = New System.Windows.Forms.MenuItem
        Me.operation_ltrsvc = New System.Windows.Forms.MenuItem
        Me.operation_refresh = New System.Windows.Forms.MenuItem
        Me.Menufenge2 = New System.Windows.Forms.MenuItem
        Me.operation_scanip = New System.Windows.Forms.MenuItem
        Me.operation_brdlist = New System.Windows.Forms.MenuItem
        Me.menuset = New System.Windows.Forms.MenuItem
        Me.set_colorset = New System.Windows.Forms.MenuItem
        Me.set_contacterlist = New System.Windows.Forms.MenuItem
        Me.Menufenge5 = New System.Windows.Forms.MenuItem
        Me.set_timeset = New System.Windows.Forms.MenuItem
        Me.Menufenge3 = New System.Windows.Forms.MenuItem
        Me.set_option = New System.Windows.Forms.MenuItem
        Me.menuhelp = New System.Windows.Forms.MenuItem
        Me.help_content = New System.Windows.Forms.MenuItem
        Me.help_register = New System.Windows.Forms.MenuItem
        Me.Menufenge4 = New System.Windows.Forms.MenuItem
        Me.help_authorweb = New System.Windows.Forms.MenuItem
        Me.help_about = New System.Windows.Forms.MenuItem
        Me.ToolBar1 = New System.Windows.Forms.ToolBar
        Me.toolbaropen = New System.Windows.Forms.ToolBarButton
        Me.ToolBarsave = New System.Windows.Forms.ToolBarButton
        Me.ToolBarprint = New System.Windows.Forms.ToolBarButton
        Me.ToolBarfenge1 = New System.Windows.Forms.ToolBarButton
        Me.ToolBarrefresh = New System.Windows.Forms.ToolBarButton
        Me.ToolBarsend = New System.Windows.Forms.ToolBarButton
        Me.ToolBartoall = New System.Windows.Forms.ToolBarButton
        Me.ToolBarsendfile = New System.Windows.Forms.ToolBarButton
        Me.ToolBarfenge2 = New System.Windows.Forms.ToolBarButton
        Me.ToolBartimeset = New System.Windows.Forms.ToolBarButton
        Me.ToolBarletter = New System.Windows.Forms.ToolBarButton
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.FontDialog1 = New System.Windows.Forms.FontDialog
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        Me.Button1 = New System.Windows.Forms.Button
        Me.RTxtmessenge = New conversationbox
        Me.Txtcontacter = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.Label6 = New System.Windows.Forms.Label
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.ListBox2 = New System.Windows.Forms.ListBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.ListBox1 = New System.Windows.Forms.ListBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.ListView1 = New System.Windows.Forms.ListView
        Me.Cntmnu2 = New System.Windows.Forms.ContextMenu
        Me.cntmnu2_send = New System.Windows.Forms.MenuItem
        Me.cntmnu2_sendphoto = New System.Windows.Forms.MenuItem
        Me.cntmnu2_letter = New System.Windows.Forms.MenuItem
        Me.cntmnu2_viewinf = New System.Windows.Forms.MenuItem
        Me.cntmnu2_del = New System.Windows.Forms.MenuItem
        Me.Txtmessenge = New System.Windows.Forms.TextBox
        Me.Btnsendmsg = New System.Windows.Forms.Button
        Me.StatusBar1 = New mainstatusbar
        Me.StatusBarPanel1 = New System.Windows.Forms.StatusBarPanel
        Me.StatusBarPanel2 = New System.Windows.Forms.StatusBarPanel
        Me.StatusBarPanel3 = New System.Windows.Forms.StatusBarPanel
        Me.NotifyIcon1 = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.ContextMenu1 = New System.Windows.Forms.ContextMenu
        Me.conmnmainform = New System.Windows.Forms.MenuItem
        Me.conmnsendtoall = New System.Windows.Forms.MenuItem
        Me.conmnsendfile = New System.Windows.Forms.MenuItem
        Me.MenuItem4 = New System.Windows.Forms.MenuItem
        Me.conmnoption = New System.Windows.Forms.MenuItem
        Me.conmnlist = New System.Windows.Forms.MenuItem
        Me.MenuItem7 = New System.Windows.Forms.MenuItem
        Me.conmnhelp = New System.Windows.Forms.MenuItem
        Me.conmnabout = New System.Windows.Forms.MenuItem
        Me.MenuItem10 = New System.Windows.Forms.MenuItem
        Me.conmnexit = New System.Windows.Forms.MenuItem
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument
        Me.ProgressBar1 = New transferprogressbar
        Me.ToolBarButton1 = New System.Windows.Forms.ToolBarButton
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.Panel4.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.StatusBarPanel1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StatusBarPanel2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StatusBarPanel3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.Menufile, Me.menuopration, Me.menuset, Me.menuhelp})
        '
        'Menufile
        '
        Me.Menufile.Index = 0
        Me.Menufile.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.file_open, Me.file_save, Me.file_print, Me.Menufenge1, Me.file_close})
        Me.Menufile.Text = "文件"
        '
        'file_open
        '
        Me.file_open.Index = 0
        Me.file_open.OwnerDraw = True
        Me.file_open.Text = "打开对话记录,iconopen"
        '
        'file_save
        '
        Me.file_save.Index = 1
        Me.file_save.OwnerDraw = True
        Me.file_save.Text = "保存对话记录,iconsave"
        '
        'file_print
        '
        Me.file_print.Index = 2
        Me.file_print.OwnerDraw = True
        Me.file_print.Text = "打印当前对话记录...,iconprint"
        '
        'Menufenge1
        '
        Me.Menufenge1.Index = 3
        Me.Menufenge1.OwnerDraw = True
        Me.Menufenge1.Text = "-"
        '
        'file_close
        '
        Me.file_close.Index = 4
        Me.file_close.OwnerDraw = True
        Me.file_close.Text = "关闭,iconclose"
        '
        'menuopration
        '
        Me.menuopration.Index = 1
        Me.menuopration.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.operation_send, Me.operation_sendtoall, Me.operation_sendphoto, Me.operation_ltrsvc, Me.operation_refresh, Me.Menufenge2, Me.operation_scanip, Me.operation_brdlist})
        Me.menuopration.Text = "操作"
        '
        'operation_send
        '
        Me.operation_send.Index = 0
        Me.operation_send.OwnerDraw = True
        Me.operation_send.Text = "发送消息,iconsend"
        '
        'operation_sendtoall
        '
        Me.operation_sendtoall.Index = 1
        Me.operation_sendtoall.OwnerDraw = True
        Me.operation_sendtoall.Text = "群发消息...,iconsendtoall"
        '
        'operation_sendphoto
        '
        Me.operation_sendphoto.Index = 2
        Me.operation_sendphoto.OwnerDraw = True
        Me.operation_sendphoto.Text = "发送文件或照片...,iconsendphoto"
        '
        'operation_ltrsvc
        '
        Me.operation_ltrsvc.Index = 3
        Me.operation_ltrsvc.OwnerDraw = True
        Me.operation_ltrsvc.Text = "Windows信使服务,letter"
        '
        'operation_refresh
        '
        Me.operation_refresh.Index = 4
        Me.operation_refresh.OwnerDraw = True
        Me.operation_refresh.Text = "刷新网络,iconrefresh"
        '
        'Menufenge2
        '
        Me.Menufenge2.Index = 5
        Me.Menufenge2.OwnerDraw = True
        Me.Menufenge2.Text = "-"
        '
        'operation_scanip
        '
        Me.operation_scanip.Index = 6
        Me.operation_scanip.OwnerDraw = True
        Me.operation_scanip.Text = "本机IP地址,0"
        '
        'operation_brdlist
        '
        Me.operation_brdlist.Index = 7
        Me.operation_brdlist.OwnerDraw = True
        Me.operation_brdlist.Text = "我的广播记录...,0"
        '
        'menuset
        '
        Me.menuset.Index = 2
        Me.menuset.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.set_colorset, Me.set_contacterlist, Me.Menufenge5, Me.set_timeset, Me.Menufenge3, Me.set_option})
        Me.menuset.Text = "设置"
        '
        'set_colorset
        '
        Me.set_colorset.Index = 0
        Me.set_colorset.OwnerDraw = True
        Me.set_colorset.Text = "字体和颜色...,iconcolorset"
        '
        'set_contacterlist
        '
        Me.set_contacterlist.Index = 1
        Me.set_contacterlist.OwnerDraw = True
        Me.set_contacterlist.Text = "联系人名单...,0"
        '
        'Menufenge5
        '
        Me.Menufenge5.Index = 2
        Me.Menufenge5.OwnerDraw = True
        Me.Menufenge5.Text = "-"
        '
        'set_timeset
        '
        Me.set_timeset.Index = 3
        Me.set_timeset.OwnerDraw = True
        Me.set_timeset.Text = "定时消息提醒...,clock"
        '
        'Menufenge3
        '
        Me.Menufenge3.Index = 4
        Me.Menufenge3.OwnerDraw = True
        Me.Menufenge3.Text = "-"
        '
        'set_option
        '
        Me.set_option.Index = 5
        Me.set_option.OwnerDraw = True
        Me.set_option.Text = "选项...,0"
        '
        'menuhelp
        '
        Me.menuhelp.Index = 3
        Me.menuhelp.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.help_content, Me.help_register, Me.Menufenge4, Me.help_authorweb, Me.help_about})
        Me.menuhelp.Text = "帮助"
        '
        'help_content
        '
        Me.help_content.Index = 0
        Me.help_content.OwnerDraw = True
        Me.help_content.Text = "内容...,iconhelp"
        '
        'help_register
        '
        Me.help_register.Index = 1
        Me.help_register.OwnerDraw = True
        Me.help_register.Text = "软件注册...,0"
        '
        'Menufenge4
        '
        Me.Menufenge4.Index = 2
        Me.Menufenge4.OwnerDraw = True
        Me.Menufenge4.Text = "-"
        '
        'help_authorweb
        '
        Me.help_authorweb.Index = 3
        Me.help_authorweb.OwnerDraw = True
        Me.help_authorweb.Text = "作者主页,iconhomepage"
        '
        'help_about
        '
        Me.help_about.Index = 4
        Me.help_about.OwnerDraw = True
        Me.help_about.Text = "关于LAN Messenger,iconabout"
        '
        'ToolBar1
        '
        Me.ToolBar1.AllowDrop = True
        Me.ToolBar1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ToolBar1.Appearance = System.Windows.Forms.ToolBarAppearance.Flat
        Me.ToolBar1.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.toolbaropen, Me.ToolBarsave, Me.ToolBarprint, Me.ToolBarfenge1, Me.ToolBarrefresh, Me.ToolBarsend, Me.ToolBartoall, Me.ToolBarsendfile, Me.ToolBarfenge2, Me.ToolBartimeset, Me.ToolBarletter})
        Me.ToolBar1.ButtonSize = New System.Drawing.Size(16, 16)
        Me.ToolBar1.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolBar1.DropDownArrows = True
        Me.ToolBar1.ImageList = Me.ImageList1
        Me.ToolBar1.Name = "ToolBar1"
        Me.ToolBar1.ShowToolTips = True
        Me.ToolBar1.Size = New System.Drawing.Size(473, 25)
        Me.ToolBar1.TabIndex = 11
        '
        'toolbaropen
        '
        Me.toolbaropen.ImageIndex = 0
        Me.toolbaropen.ToolTipText = "打开对话记录"
        '
        'ToolBarsave
        '
        Me.ToolBarsave.ImageIndex = 1
        Me.ToolBarsave.ToolTipText = "保存对话记录"
        '
        'ToolBarprint
        '
        Me.ToolBarprint.ImageIndex = 7
        Me.ToolBarprint.ToolTipText = "打印当前聊天记录"
        '
        'ToolBarfenge1
        '
        Me.ToolBarfenge1.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        Me.ToolBarfenge1.ToolTipText = "刷新网络"
        '
        'ToolBarrefresh
        '
        Me.ToolBarrefresh.ImageIndex = 3
        Me.ToolBarrefresh.ToolTipText = "刷新"
        '
        'ToolBarsend
        '
        Me.ToolBarsend.ImageIndex = 8
        Me.ToolBarsend.ToolTipText = "发送消息"
        '
        'ToolBartoall
        '
        Me.ToolBartoall.ImageIndex = 5
        Me.ToolBartoall.ToolTipText = "群发消息"
        '
        'ToolBarsendfile
        '
        Me.ToolBarsendfile.ImageIndex = 6
        Me.ToolBarsendfile.ToolTipText = "发送文件或照片"
        '
        'ToolBarfenge2
        '
        Me.ToolBarfenge2.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'ToolBartimeset
        '
        Me.ToolBartimeset.ImageIndex = 4
        Me.ToolBartimeset.ToolTipText = "定时消息提醒"
        '
        'ToolBarletter
        '
        Me.ToolBarletter.ImageIndex = 9
        Me.ToolBarletter.ToolTipText = "使用Windows信使服务发送消息"
        '
        'ImageList1
        '
        Me.ImageList1.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.ImageList1.ImageSize = New System.Drawing.Size(16, 16)
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        '
        'Panel4
        '
        Me.Panel4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel4.BackColor = System.Drawing.SystemColors.Control
        Me.Panel4.Controls.AddRange(New System.Windows.Forms.Control() {Me.ToolBar1})
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(472, 25)
        Me.Panel4.TabIndex = 12
        '
        'SaveFileDialog1
        '
        Me.SaveFileDialog1.FileName = "doc1"
        '
        'Button1
        '
        Me.Button1.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Button1.Location = New System.Drawing.Point(64, 275)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(56, 24)
        Me.Button1.TabIndex = 16
        Me.Button1.Text = "字体"
        '
        'RTxtmessenge
        '
        Me.RTxtmessenge.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RTxtmessenge.BackColor = System.Drawing.Color.AliceBlue
        Me.RTxtmessenge.HideSelection = False
        Me.RTxtmessenge.Location = New System.Drawing.Point(8, 32)
        Me.RTxtmessenge.Name = "RTxtmessenge"
        Me.RTxtmessenge.ReadOnly = True
        Me.RTxtmessenge.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.Vertical
        Me.RTxtmessenge.Size = New System.Drawing.Size(320, 227)
        Me.RTxtmessenge.TabIndex = 14
        Me.RTxtmessenge.Text = ""
        '
        'Txtcontacter
        '
        Me.Txtcontacter.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Txtcontacter.Location = New System.Drawing.Point(224, 275)
        Me.Txtcontacter.Name = "Txtcontacter"
        Me.Txtcontacter.Size = New System.Drawing.Size(104, 21)
        Me.Txtcontacter.TabIndex = 13
        Me.Txtcontacter.Text = ""
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.Label1.Location = New System.Drawing.Point(144, 283)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(80, 16)
        Me.Label1.TabIndex = 12
        Me.Label1.Text = "当前联系人："
        '
        'Panel2
        '
        Me.Panel2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel2.BackColor = System.Drawing.Color.CornflowerBlue
        Me.Panel2.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label6, Me.Panel3, Me.Panel1, Me.Label3, Me.ListView1})
        Me.Panel2.Location = New System.Drawing.Point(336, 24)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(136, 288)
        Me.Panel2.TabIndex = 7
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.LightSteelBlue
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Label6.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label6.Location = New System.Drawing.Point(17, 238)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(101, 16)
        Me.Label6.TabIndex = 11
        Me.Label6.Text = "发送文件或照片"
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.AliceBlue
        Me.Panel3.Controls.AddRange(New System.Windows.Forms.Control() {Me.ListBox2, Me.Label5})
        Me.Panel3.Location = New System.Drawing.Point(16, 130)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(104, 68)
        Me.Panel3.TabIndex = 10
        '
        'ListBox2
        '
        Me.ListBox2.BackColor = System.Drawing.Color.AliceBlue
        Me.ListBox2.ContextMenu = Me.Cntmnu2
        Me.ListBox2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.ListBox2.HorizontalScrollbar = True
        Me.ListBox2.ItemHeight = 12
        Me.ListBox2.Location = New System.Drawing.Point(1, 18)
        Me.ListBox2.Name = "ListBox2"
        Me.ListBox2.Size = New System.Drawing.Size(102, 48)
        Me.ListBox2.TabIndex = 1
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.LightSteelBlue
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Label5.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label5.Location = New System.Drawing.Point(1, 1)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(102, 16)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "远程联系人   <<"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.AliceBlue
        Me.Panel1.Controls.AddRange(New System.Windows.Forms.Control() {Me.ListBox1, Me.Label4})
        Me.Panel1.Location = New System.Drawing.Point(16, 16)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(104, 104)
        Me.Panel1.TabIndex = 9
        '
        'ListBox1
        '
        Me.ListBox1.BackColor = System.Drawing.Color.AliceBlue
        Me.ListBox1.ContextMenu = Me.Cntmnu2
        Me.ListBox1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.ListBox1.HorizontalScrollbar = True
        Me.ListBox1.ItemHeight = 12
        Me.ListBox1.Location = New System.Drawing.Point(1, 18)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.Size = New System.Drawing.Size(102, 84)
        Me.ListBox1.TabIndex = 1
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.LightSteelBlue
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Label4.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label4.Location = New System.Drawing.Point(1, 1)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(102, 16)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "局域网联系人  <<"
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.LightSteelBlue
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Label3.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label3.Location = New System.Drawing.Point(17, 210)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(101, 16)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "群发消息"
        '
        'ListView1
        '
        Me.ListView1.Location = New System.Drawing.Point(24, 40)
        Me.ListView1.MultiSelect = False
        Me.ListView1.Name = "ListView1"
        Me.ListView1.Size = New System.Drawing.Size(88, 0)
        Me.ListView1.TabIndex = 8
        Me.ListView1.View = System.Windows.Forms.View.SmallIcon
        '
        'Cntmnu2
        '
        Me.Cntmnu2.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.cntmnu2_send, Me.cntmnu2_sendphoto, Me.cntmnu2_letter, Me.cntmnu2_viewinf, Me.cntmnu2_del})
        '
        'cntmnu2_send
        '
        Me.cntmnu2_send.Index = 0
        Me.cntmnu2_send.Text = "发送消息"
        '
        'cntmnu2_sendphoto
        '
        Me.cntmnu2_sendphoto.Index = 1
        Me.cntmnu2_sendphoto.Text = "发送文件或照片"
        '
        'cntmnu2_letter
        '
        Me.cntmnu2_letter.Index = 2
        Me.cntmnu2_letter.Text = "使用Windows信使服务"
        '
        'cntmnu2_viewinf
        '
        Me.cntmnu2_viewinf.Index = 3
        Me.cntmnu2_viewinf.Text = "查看详细资料"
        '
        'cntmnu2_del
        '
        Me.cntmnu2_del.Index = 4
        Me.cntmnu2_del.Text = "删除联系人"
        '
        'Txtmessenge
        '
        Me.Txtmessenge.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Txtmessenge.Location = New System.Drawing.Point(8, 307)
        Me.Txtmessenge.Multiline = True
        Me.Txtmessenge.Name = "Txtmessenge"
        Me.Txtmessenge.Size = New System.Drawing.Size(320, 93)
        Me.Txtmessenge.TabIndex = 0
        Me.Txtmessenge.Text = ""
        '
        'Btnsendmsg
        '
        Me.Btnsendmsg.Anchor = CType((System.Windows.Forms.AnchorStyles.Right Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.Btnsendmsg.BackColor = System.Drawing.Color.Pink
        Me.Btnsendmsg.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Btnsendmsg.Location = New System.Drawing.Point(344, 360)
        Me.Btnsendmsg.Name = "Btnsendmsg"
        Me.Btnsendmsg.Size = New System.Drawing.Size(72, 40)
        Me.Btnsendmsg.TabIndex = 0
        Me.Btnsendmsg.Text = "发  送"
        '
        'StatusBar1
        '
        Me.StatusBar1.Location = New System.Drawing.Point(0, 410)
        Me.StatusBar1.Name = "StatusBar1"
        Me.StatusBar1.Panels.AddRange(New System.Windows.Forms.StatusBarPanel() {Me.StatusBarPanel1, Me.StatusBarPanel2, Me.StatusBarPanel3})
        Me.StatusBar1.ShowPanels = True
        Me.StatusBar1.Size = New System.Drawing.Size(472, 20)
        Me.StatusBar1.TabIndex = 17
        '
        'StatusBarPanel1
        '
        Me.StatusBarPanel1.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Spring
        Me.StatusBarPanel1.Width = 152
        '
        'StatusBarPanel2
        '
        Me.StatusBarPanel2.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Spring
        Me.StatusBarPanel2.Width = 152
        '
        'StatusBarPanel3
        '
        Me.StatusBarPanel3.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Spring
        Me.StatusBarPanel3.Width = 152
        '
        'NotifyIcon1
        '
        Me.NotifyIcon1.ContextMenu = Me.ContextMenu1
        Me.NotifyIcon1.Text = "LAN Messenger"
        '
        'ContextMenu1
        '
        Me.ContextMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.conmnmainform, Me.conmnsendtoall, Me.conmnsendfile, Me.MenuItem4, Me.conmnoption, Me.conmnlist, Me.MenuItem7, Me.conmnhelp, Me.conmnabout, Me.MenuItem10, Me.conmnexit})
        '
        'conmnmainform
        '
        Me.conmnmainform.Index = 0
        Me.conmnmainform.Text = "打开主窗口"
        '
        'conmnsendtoall
        '
        Me.conmnsendtoall.Index = 1
        Me.conmnsendtoall.Text = "群发消息"
        '
        'conmnsendfile
        '
        Me.conmnsendfile.Index = 2
        Me.conmnsendfile.Text = "发送文件或照片"
        '
        'MenuItem4
        '
        Me.MenuItem4.Index = 3
        Me.MenuItem4.Text = "-"
        '
        'conmnoption
        '
        Me.conmnoption.Index = 4
        Me.conmnoption.Text = "选项"
        '
        'conmnlist
        '
        Me.conmnlist.Index = 5
        Me.conmnlist.Text = "联系人名单"
        '
        'MenuItem7
        '
        Me.MenuItem7.Index = 6
        Me.MenuItem7.Text = "-"
        '
        'conmnhelp
        '
        Me.conmnhelp.Index = 7
        Me.conmnhelp.Text = "帮助"
        '
        'conmnabout
        '
        Me.conmnabout.Index = 8
        Me.conmnabout.Text = "关于"
        '
        'MenuItem10
        '
        Me.MenuItem10.Index = 9
        Me.MenuItem10.Text = "-"
        '
        'conmnexit
        '
        Me.conmnexit.Index = 10
        Me.conmnexit.Text = "退出"
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        Me.Timer1.Interval = 1000
        '
        'PictureBox1
        '
        Me.PictureBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Bitmap)
        Me.PictureBox1.Location = New System.Drawing.Point(160, 413)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox1.TabIndex = 19
        Me.PictureBox1.TabStop = False
        Me.PictureBox1.Visible = False
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(184, 413)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(117, 17)
        Me.ProgressBar1.TabIndex = 20
        Me.ProgressBar1.Visible = False
        '
        'ToolBarButton1
        '
        Me.ToolBarButton1.ImageIndex = 9
        Me.ToolBarButton1.Text = "使用Windows信使服务发送消息"
        '
        'Timer2
        '
        Me.Timer2.Interval = 500
        '
        'frmmain
        '
        Me.AcceptButton = Me.Btnsendmsg
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 14)
        Me.ClientSize = New System.Drawing.Size(472, 430)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.ProgressBar1, Me.PictureBox1, Me.StatusBar1, Me.Panel4, Me.RTxtmessenge, Me.Button1, Me.Txtmessenge, Me.Label1, Me.Txtcontacter, Me.Panel2, Me.Btnsendmsg})
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Menu = Me.MainMenu1
        Me.MinimumSize = New System.Drawing.Size(400, 464)
        Me.Name = "frmmain"
        Me.Text = "LAN Messenger"
        Me.Panel4.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        CType(Me.StatusBarPanel1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StatusBarPanel2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StatusBarPanel3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class

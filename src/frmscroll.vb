''' <summary>
''' Shows a small notice that slides up, holds, then slides down and closes, driven by three timers
''' that hand off to each other. scrollshow sets the text, collapses the form to zero height at its
''' bottom edge and starts Timer1, whose ticks grow it 3 pixels while raising its top 3 so the
''' bottom stays put. At 120 pixels Timer2 runs for a single tick as the hold, then Timer3 shrinks
''' it the same way and closes it. Clicking the message brings the main window back and hides its
''' tray icon.
''' </summary>
Public Class Frmscroll
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Private Shared defaultInstance As Frmscroll
    Public Shared Property defform() As Frmscroll
        Get
            If defaultInstance Is Nothing OrElse defaultInstance.IsDisposed = True Then
                defaultInstance = New Frmscroll
            End If
            Return defaultInstance
        End Get
        Set(ByVal Value As Frmscroll)
            defaultInstance = Value
        End Set
    End Property

    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        e.Graphics.DrawRectangle(Pens.BlueViolet, 2, 2, 144, 20)
        e.Graphics.DrawRectangle(Pens.BlueViolet, 2, 25, 144, 93)
    End Sub
    Public Sub scrollshow(ByVal msg As String)
        ' Shown again while up: it starts over from its bottom edge, and stops holding or sliding down.
        Timer2.Enabled = False
        Timer3.Enabled = False
        ' The bottom is read before the height changes, so the zero-height form sits where its
        ' lower edge was.
        Dim bottom As Integer = Me.Bottom
        Me.Width = 148
        Me.Height = 0
        Me.Top = bottom - Me.Height
        Me.Lblmsg.Text = msg
        Me.Show()
        Timer1.Enabled = True
    End Sub

    Private Sub frmscroll_load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim ms() As Screen
        ms = Screen.AllScreens()
        Dim ss As Screen
        ss = ms(0)
        ' Load runs on first Show, after scrollshow set Top, so this spot wins then: 168 pixels in
        ' from the right of the first screen's work area and 35 above its bottom.
        Me.Location = New Point(ss.WorkingArea.Width - 148 - 20, ss.WorkingArea.Height - 35)
    End Sub
    Private Sub scrollup()
        ' From zero, 40 ticks of 3 pixels reach 120 and hand over to the hold timer.
        If Me.Height < 120 Then
            Me.Height += 3
            Me.Location = New Point(Me.Location.X, Me.Location.Y - 3)
        Else
            Timer1.Enabled = False
            Timer2.Enabled = True
        End If
    End Sub
    Private Sub scrolldown()
        ' From 120, 39 ticks bring it to 3 pixels, and the next tick closes the form.
        If Me.Height > 3 Then
            Me.Height -= 3
            Me.Location = New Point(Me.Location.X, Me.Location.Y + 3)
        Else
            Timer3.Enabled = False
            Me.Close()
        End If
    End Sub
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Call scrollup()
    End Sub

    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        ' Disabling itself on its first tick makes the hold happen only once per showing.
        Timer2.Enabled = False
        Timer3.Enabled = True
    End Sub

    Private Sub Timer3_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer3.Tick
        Call scrolldown()
    End Sub

    Private Sub Lblmsg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Lblmsg.Click
        frmmain.defform.NotifyIcon1.Visible = False
        frmmain.defform.Visible = True
    End Sub
End Class

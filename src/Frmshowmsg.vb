''' <summary>
''' The notice shown when the main window closes to the notification area (setting showmsg).
''' </summary>
Public Class Frmshowmsg
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub
End Class

''' <summary>
''' About: the program's name as the main window shows it, and its version.
''' </summary>
Public Class Frmabout
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        Label1.Text = frmmain.defform.Text
        Label2.Text = "版本 " + My.Application.Info.Version.ToString()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub
End Class

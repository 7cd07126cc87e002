''' <summary>
''' The program's message boxes. The network threads show some (an invitation, a received broadcast,
''' a transfer's error); Windows gives each thread its own, but under Mono a second thread that runs a
''' dialog's message loop takes the main window's X events and hangs it, so those boxes are shown on
''' the main window's thread. Otherwise this is System.Windows.Forms.MessageBox.
''' </summary>
Public NotInheritable Class MessageBox
    Public Shared Function Show(ByVal text As String, Optional ByVal caption As String = "", _
            Optional ByVal buttons As MessageBoxButtons = MessageBoxButtons.OK, _
            Optional ByVal icon As MessageBoxIcon = MessageBoxIcon.None, _
            Optional ByVal defaultbutton As MessageBoxDefaultButton = MessageBoxDefaultButton.Button1) As DialogResult
        Dim showbox As Func(Of DialogResult) = Function() System.Windows.Forms.MessageBox.Show(text, caption, buttons, icon, defaultbutton)
        If Not mainwindow Is Nothing AndAlso mainwindow.InvokeRequired Then
            Return CType(mainwindow.Invoke(showbox), DialogResult)
        End If
        Return showbox()
    End Function
End Class

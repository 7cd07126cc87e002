Module mainmodule
    ' The file that frmsendfile offered; frmmain.recmessenge sends it once "!accepted!" arrives.
    Public filename As String
    ' The main window, once it is made (MessageBox shows the network threads' boxes on its thread).
    Public mainwindow As frmmain

    Public Sub Main()
        mainwindow = frmmain.defform
        ' Gone to the notification area during its start (minimsize): the loop runs without showing it,
        ' and its handle is made for the listener's calls (Invoke) to its thread.
        If mainwindow.NotifyIcon1.Visible Then
            Dim handle As IntPtr = mainwindow.Handle
            Application.Run()
        Else
            Application.Run(mainwindow)
        End If
    End Sub
End Module

Module mainmodule
    ' The file that frmsendfile offered; frmmain.recmessenge sends it once "!accepted!" arrives.
    Public filename As String
    ' The main window, once it is made (MessageBox shows the network threads' boxes on its thread).
    Public mainwindow As frmmain

    Public Sub Main()
        mainwindow = frmmain.defform
        Application.Run(mainwindow)
    End Sub
End Module

Module mainmodule
    ' The file that frmsendfile offered; frmmain.recmessenge sends it once "!accepted!" arrives.
    Public filename As String

    Public Sub Main()
        Application.Run(frmmain.defform)
    End Sub
End Module

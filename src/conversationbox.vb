''' <summary>
''' The conversation box of frmmain. The listener and file threads append to it while the window's
''' own thread does too; Windows hands such calls to the window's thread itself, Mono does not, so
''' this box does it here and no text is lost.
''' </summary>
Public Class conversationbox
    Inherits System.Windows.Forms.RichTextBox

    Public Shadows Sub AppendText(ByVal text As String)
        If InvokeRequired Then
            Invoke(New Action(Of String)(AddressOf MyBase.AppendText), text)
        Else
            MyBase.AppendText(text)
        End If
    End Sub
End Class

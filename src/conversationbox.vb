''' <summary>
''' The conversation box of frmmain. The listener and file threads write to it while the window's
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

    Public Shadows Property SelectionColor() As Color
        Get
            Return MyBase.SelectionColor
        End Get
        Set(ByVal value As Color)
            If InvokeRequired Then
                Invoke(New Action(Of Color)(AddressOf setselectioncolor), value)
            Else
                MyBase.SelectionColor = value
            End If
        End Set
    End Property

    Private Sub setselectioncolor(ByVal value As Color)
        MyBase.SelectionColor = value
    End Sub
End Class

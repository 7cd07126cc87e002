' Controls of frmmain that the listener and file threads change while the window's own thread uses
' them too. Windows hands such calls to the window's thread itself; Mono runs them, painting
' included, on the calling thread, where they lose text and corrupt memory. These hand them over.

''' <summary>The conversation: text and colour set from another thread go to the window's thread.</summary>
Public Class conversationbox
    Inherits System.Windows.Forms.RichTextBox

    Public Shadows Sub AppendText(ByVal text As String)
        onwindowthread(Me, Sub() appendtextonthisthread(text))
    End Sub

    Public Shadows Property SelectionColor() As Color
        Get
            Return MyBase.SelectionColor
        End Get
        Set(ByVal value As Color)
            onwindowthread(Me, Sub() setselectioncolor(value))
        End Set
    End Property

    Private Sub appendtextonthisthread(ByVal text As String)
        MyBase.AppendText(text)
    End Sub

    Private Sub setselectioncolor(ByVal value As Color)
        MyBase.SelectionColor = value
    End Sub
End Class

''' <summary>The file transfer's progress: a value set from another thread repaints on the window's thread.</summary>
Public Class transferprogressbar
    Inherits System.Windows.Forms.ProgressBar

    Public Overrides Sub Refresh()
        onwindowthread(Me, AddressOf MyBase.Refresh)
    End Sub
End Class

''' <summary>The status bar: a panel's text set from another thread repaints on the window's thread.</summary>
Public Class mainstatusbar
    Inherits System.Windows.Forms.StatusBar

    Public Overrides Sub Refresh()
        onwindowthread(Me, AddressOf MyBase.Refresh)
    End Sub
End Class

Module windowthread
    Sub onwindowthread(ByVal control As Control, ByVal work As Action)
        If control.InvokeRequired Then
            control.Invoke(work)
        Else
            work()
        End If
    End Sub
End Module

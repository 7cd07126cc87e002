Imports System.Drawing.Printing
Imports System.IO
Public Class Frmopenfile
    Private streamtoprint As StreamReader

    Private Sub MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem2.Click
        Me.Close()
    End Sub

    Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
        PrintDocument1.Print()
    End Sub
    Private Sub PrintDocument1_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        ' Character offset into the text, kept across PrintPage calls so each page continues where
        ' the previous one stopped.
        Static _pos As Integer

        'the font used for printing
        Dim printfont As New Font("Microsoft Sans Serif", 10)
        'charsFit stores the number of characters that fit on the page
        Dim charsFit As Integer
        Dim tempHeight As Integer
        'the total number of lines to print, this will take the height of the page in lines
        Dim linesTotal As Integer
        Dim printHeight As Integer
        Dim marginTop As Integer
        Dim marginLeft As Integer
        Dim printWidth As Integer
        Dim linesFilled As Integer

        'load values from Page Setup
        With Me.PrintDocument1.DefaultPageSettings
            'printable height
            printHeight = .PaperSize.Height - .Margins.Top - .Margins.Bottom
            'printable width
            printWidth = .PaperSize.Width - .Margins.Left - .Margins.Right
            marginLeft = .Margins.Left
            marginTop = .Margins.Top
        End With

        'Swap the height and width if printing the page sideways.
        If Me.PrintDocument1.DefaultPageSettings.Landscape = True Then
            tempHeight = printHeight
            printHeight = printWidth
            printWidth = tempHeight
        End If

        'Formula to determine number of lines that fit into each page
        linesTotal = CInt(printHeight / printfont.Height)

        'Printing area.
        Dim printArea As New System.Drawing.RectangleF(marginLeft, marginTop, printWidth, printHeight)

        'formatting of text
        Dim strFmt As System.Drawing.StringFormat
        ' LineLimit leaves out a last line that would only partly fit, so the count from
        ' MeasureString matches what DrawString draws and that line starts the next page.
        strFmt = New System.Drawing.StringFormat(StringFormatFlags.LineLimit)

        'MeasureString to get the number of characters that fit
        e.Graphics.MeasureString(Mid$(RichTextBox1.Text, _pos + 1), printfont, _
                                   New SizeF(printWidth, printHeight), strFmt, charsFit, linesFilled)

        'draw the string
        e.Graphics.DrawString(Mid$(RichTextBox1.Text, _pos + 1), printfont, Brushes.Black, printArea, strFmt)

        'increment _pos to index after last drawn character
        _pos += charsFit

        'if pos is less than the length of the RichTextBox1 string
        'more text to print so set HasMorePages to True
        If _pos < RichTextBox1.Text.Length Then
            e.HasMorePages = True
        Else
            e.HasMorePages = False
            ' Reset so the next Print starts again from the first character.
            _pos = 0
        End If
        printfont.Dispose()

    End Sub
End Class

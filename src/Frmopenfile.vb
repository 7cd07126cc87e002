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
        'lineCount stores the number of characters that fit on the page
        Dim lineCount As Integer
        Dim tempHeight As Integer
        'the total number of lines to print, this will take the height of the page in lines
        Dim linesTotal As Integer
        Dim linesLengthTotal As Integer
        Dim marginsY As Integer
        Dim marginsLeft As Integer
        Dim marginsX As Integer
        Dim widthTemp As Integer

        'load values from Page Setup
        With Me.PrintDocument1.DefaultPageSettings
            'printable height
            linesLengthTotal = .PaperSize.Height - .Margins.Top - .Margins.Bottom
            'printable width
            marginsX = .PaperSize.Width - .Margins.Left - .Margins.Right
            marginsLeft = .Margins.Left
            marginsY = .Margins.Top
        End With

        'Swap the lineTotal and width if printing the page sideways.
        If Me.PrintDocument1.DefaultPageSettings.Landscape = True Then
            tempHeight = linesLengthTotal
            linesLengthTotal = marginsX
            marginsX = tempHeight
        End If

        'Formula to determine number of lines that fit into each page
        linesTotal = CInt(linesLengthTotal / printfont.Height)

        'Printing area.
        Dim Recto As New System.Drawing.RectangleF(marginsLeft, CSng(marginsY), marginsX, linesLengthTotal)

        'formatting of text
        Dim strFmt As System.Drawing.StringFormat
        ' LineLimit leaves out a last line that would only partly fit, so the count from
        ' MeasureString matches what DrawString draws and that line starts the next page.
        strFmt = New System.Drawing.StringFormat(StringFormatFlags.LineLimit)

        'MeasureString to get the number of characters that fit
        e.Graphics.MeasureString(Mid$(RichTextBox1.Text, _pos + 1), printfont, _
                                   New SizeF(CSng(marginsX), linesLengthTotal), strFmt, lineCount, widthTemp)

        'draw the string
        e.Graphics.DrawString(Mid$(RichTextBox1.Text, _pos + 1), printfont, Brushes.Black, Recto, strFmt)

        'increment _pos to index after last drawn character
        _pos += lineCount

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

Imports System.Drawing.Printing

Public Class PrintTests
    Private ReadOnly main As frmmain = App.program()
    ''' <summary>
    ''' 150 short lines separated by line feeds, enough to run past one printed page.
    ''' </summary>
    Private Shared ReadOnly longtext As String = String.Join(vbLf, Enumerable.Range(1, 150).Select(Function(i) "line " + i.ToString()))

    ''' <summary>Prints the document twice into a preview and returns the page counts.</summary>
    Private Shared Function pages(ByVal document As PrintDocument, ByVal print As Action) As Integer()
        ' Each run gets a new preview controller, so the second count shows whether printing
        ' starts again from the first line instead of continuing where the first run stopped.
        Dim counts As New List(Of Integer)
        For i As Integer = 1 To 2
            Dim preview As New PreviewPrintController
            document.PrintController = preview
            print()
            ' The preview holds one entry per printed page.
            counts.Add(preview.GetPreviewPageInfo().Length)
        Next
        Return counts.ToArray()
    End Function

    Private Shared Sub assertpagesagain(ByVal counts As Integer())
        ' The count goes into the failure message so that the actual figure is visible.
        Assert.True(counts(0) > 1, "pages: " + counts(0).ToString())
        Assert.Equal(counts(0), counts(1))
    End Sub

    <Fact>
    Public Sub ConversationPrintsOnSeveralPagesAndAgainFromItsStart()
        assertpagesagain(ui(Function()
                                main.RTxtmessenge.Text = longtext
                                Return pages(main.PrintDocument1, AddressOf main.PrintDocument1.Print)
                            End Function))
    End Sub

    <Fact>
    Public Sub OpenedRecordPrintsOnSeveralPagesAndAgainFromItsStart()
        assertpagesagain(ui(Function()
                                Dim record As New Frmopenfile
                                record.RichTextBox1.Text = longtext
                                Return pages(record.PrintDocument1, AddressOf record.MenuItem1.PerformClick)
                            End Function))
    End Sub

    <Fact>
    Public Sub BroadcastLogPrintsTheSelectedTabOnSeveralPagesAndAgainFromItsStart()
        ui(Sub()
               Dim logs As New Frmshowbroad
               logs.Show()
               logs.RichTextBox2.Text = longtext
               ' The long text sits in the second tab's box, so with tab 1 selected it spans
               ' several pages; with tab 0 selected each run gives one page.
               logs.TabControl1.SelectedIndex = 1
               assertpagesagain(pages(logs.PrintDocument1, AddressOf logs.Button3.PerformClick))
               logs.TabControl1.SelectedIndex = 0
               Assert.Equal({1, 1}, pages(logs.PrintDocument1, AddressOf logs.Button3.PerformClick))
               logs.Close()
           End Sub)
    End Sub

    <Fact>
    Public Sub FilePrintSendsTheConversationToThePrinter()
        ' The test counts PDF files in this folder, where the printer used by the test writes its
        ' output.
        Dim folder As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "PDF")
        Dim before As Integer = If(Directory.Exists(folder), Directory.GetFiles(folder, "*.pdf").Length, 0)
        ui(Sub()
               main.RTxtmessenge.Text = longtext
               ' StandardPrintController prints without showing a progress dialog.
               main.PrintDocument1.PrintController = New StandardPrintController
               main.file_print.PerformClick()
           End Sub)
        Assert.True(waitfor(Function() Directory.Exists(folder) AndAlso Directory.GetFiles(folder, "*.pdf").Length > before, 60), "no PDF in " + folder)
        Dim newest As String = Directory.GetFiles(folder, "*.pdf").OrderBy(Function(p) File.GetLastWriteTime(p)).Last()
        ' A PDF file ends with "%%EOF", so this waits until the file is completely written.
        Assert.True(waitfor(Function() File.ReadAllText(newest).Contains("%%EOF")))
    End Sub
End Class

Imports System.Drawing.Printing
Imports System.IO

''' <summary>
''' Checks the report three ways (F5 preview, F6 print to the default printer and F7 PDF export),
''' reading printed text back through pdftotext.
''' </summary>
<TestFixture, Apartment(Threading.ApartmentState.STA)>
Public Class PrintTests
    Inherits UiFixture

    ''' <summary>The PDF's text, pages parted by form feeds, as pdftotext reads it.</summary>
    Private Shared Function PdfText(strFile As String) As String
        ' The output path "-" sends the text to standard output, which is read to its end before
        ' the process is disposed.
        Dim psi As New ProcessStartInfo("pdftotext", "-layout """ & strFile & """ -") With {.UseShellExecute = False, .RedirectStandardOutput = True}
        Using prc As Process = Process.Start(psi)
            Return prc.StandardOutput.ReadToEnd
        End Using
    End Function

    ''' <summary>The two pages of the 46 listed rows, with title, heads and rows.</summary>
    Private Shared Sub AssertReport(strText As String)
        ' pdftotext ends each page with a form feed, so trailing ones are trimmed first. Otherwise
        ' two pages would split into three parts, with the last one empty.
        Dim strPages() As String = strText.TrimEnd(ControlChars.FormFeed).Split(ControlChars.FormFeed)
        ' The 46 rows take two pages: the first row is on page one and the row for code 1040 is on
        ' page two.
        Assert.AreEqual(2, strPages.Length)
        StringAssert.Contains("担当者マスター一覧", strPages(0))
        StringAssert.Contains("1 / 2", strPages(0))
        StringAssert.Contains("コード", strPages(0))
        StringAssert.Contains("給与", strPages(0))
        StringAssert.Contains("山田太郎", strPages(0))
        StringAssert.Contains("250000", strPages(0))
        StringAssert.Contains("担当者マスター一覧", strPages(1))
        StringAssert.Contains("テスト1040", strPages(1))
    End Sub

    <Test>
    Public Sub F5ShowsAPreviewThatReturnsToTheList()
        Dim intPages As Integer
        RunMain(Sub(frm)
                    ' The watcher clears OnDialog before calling it, so this runs only once, on
                    ' the preview dialog.
                    OnDialog = Sub(dlg)
                                   ' This renders the document in memory instead of on a printer,
                                   ' and GetPreviewPageInfo then has one entry per page.
                                   Dim ctl As New PreviewPrintController
                                   DirectCast(dlg, mFrmRptPrint).Document.PrintController = ctl
                                   DirectCast(dlg, mFrmRptPrint).Document.Print()
                                   intPages = ctl.GetPreviewPageInfo.Length
                                   dlg.Close()
                               End Sub
                    Press(frm, Keys.F5)
                    Assert.AreEqual(2, intPages)
                    Assert.IsEmpty(Application.OpenForms.OfType(Of mFrmRptPrint))
                    Assert.That(Find(Of DataGridView)(frm, "dgvBody").Visible)
                End Sub)
    End Sub

    <Test>
    Public Sub F6PrintsOnTheDefaultPrinter()
        Dim strOut As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "PDF")
        ' PDFs already in the folder are counted so that an older file is not read as this print.
        Dim intBefore As Integer = If(Directory.Exists(strOut), Directory.GetFiles(strOut, "*.pdf").Length, 0)
        RunMain(Sub(frm) Press(frm, Keys.F6))
        Dim strText As String = ""
        ' This polls for up to about 30 seconds, rereading the newest PDF until it holds the last
        ' row, since the file may still be being written.
        For intTry As Integer = 1 To 60
            Threading.Thread.Sleep(500)
            If Directory.Exists(strOut) AndAlso Directory.GetFiles(strOut, "*.pdf").Length > intBefore Then
                strText = PdfText(Directory.GetFiles(strOut, "*.pdf").OrderBy(Function(f) File.GetLastWriteTime(f)).Last)
                If strText.Contains("テスト1040") Then Exit For
            End If
        Next
        ' After a timeout, strText is empty or partial, and the page check fails.
        AssertReport(strText)
    End Sub

    <Test>
    Public Sub F7WritesThePdf()
        Dim strFile As String = Path.Combine(mstrDir, "tanto.pdf")
        RunMain(Sub(frm)
                    ' The save dialog is answered through OnDialog, which must be set before F7
                    ' opens the dialog.
                    AnswerSave(strFile)
                    Press(frm, Keys.F7)
                    ' Success is reported in the key panel's message field, not in a message box.
                    Assert.AreEqual("ＰＤＦ書出し終了しました", Find(Of cntFkeyPanel86.cntFkeyPanel86)(frm, "CntFP").mcntFPstrMsg)
                End Sub)
        AssertReport(PdfText(strFile))
    End Sub

    <Test>
    Public Sub F7CancelledOrNotPdfWritesNothing()
        RunMain(Sub(frm)
                    AnswerSave(Nothing)
                    Press(frm, Keys.F7)
                    ' A name with the csv extension is refused with its own message.
                    AnswerSave(Path.Combine(mstrDir, "tanto.csv"))
                    Press(frm, Keys.F7)
                End Sub)
        Assert.AreEqual({"ＰＤＦ書込み　キャンセル　されました。 ", "ＰＤＦ書込み　ＰＤＦではありません。 "}, Messages)
        ' The test folder stays empty, so neither attempt wrote a file.
        Assert.IsEmpty(Directory.GetFiles(mstrDir))
    End Sub

End Class

Imports System.Drawing.Printing
Imports PdfSharpCore.Drawing
Imports PdfSharpCore.Pdf

''' <summary>
''' The report of the fetched list gDBTable, with the captions in gudtItemNM as column heads, as
''' gintPrintType says: 1 a preview on screen that the user closes, 2 printed on the default
''' printer, 3 written as a PDF to gobjCommDB.mstrCSV_Write_File_Name. One page layout, A4
''' landscape in points, serves all three.
''' </summary>
Public Class mFrmRptPrint
    Inherits PrintPreviewDialog

    Private Const FONT_NAME As String = "IPAGothic"
    Private Const PAGE_W As Single = 842
    Private Const PAGE_H As Single = 595
    Private Const PAGE_MARGIN As Single = 30
    Private Const ROW_H As Single = 12
    Private Const ROWS_PAGE As Integer = 38

    Private WithEvents mdocPrint As New PrintDocument With {.DocumentName = "担当者マスター一覧"}
    Private mintPage As Integer
    ''' <summary>Left edge of each column, set once by psbColumn_X.</summary>
    Private msngX() As Single
    Private mstrPrinted As String = Format(Now, "yyyy/MM/dd HH:mm")

    Protected Overrides Sub OnLoad(e As EventArgs)
        psbColumn_X()
        Select Case gintPrintType
            Case 1
                ' Mono's preview draws on the paper upright whatever Landscape says, so the preview
                ' gets A4 on its side as its paper (1/100 inch).
                mdocPrint.DefaultPageSettings.PaperSize = New PaperSize("A4", 1169, 827)
                Document = mdocPrint
                ClientSize = New Size(1000, 720)
                StartPosition = FormStartPosition.CenterScreen
            Case 2
                mdocPrint.DefaultPageSettings.Landscape = True
                mdocPrint.Print()
                Close()
            Case 3
                psbPDF_Write()
                Close()
        End Select
        MyBase.OnLoad(e)
    End Sub

    ''' <summary>
    ''' Lays out page intPage (from 1) through drawText(text, x, y, title?) and drawLine(x1, y, x2);
    ''' True while more pages follow.
    ''' </summary>
    Private Function fncPage_Layout(intPage As Integer, drawText As Action(Of String, Single, Single, Boolean), drawLine As Action(Of Single, Single, Single)) As Boolean
        Dim intPages As Integer = Math.Max(1, Math.Ceiling(gDBTable.Rows.Count / ROWS_PAGE))
        Dim sngY As Single = PAGE_MARGIN + 30

        drawText("担当者マスター一覧", PAGE_MARGIN, PAGE_MARGIN, True)
        drawText(mstrPrinted & "   " & intPage & " / " & intPages & " 頁", PAGE_W - PAGE_MARGIN - 110, PAGE_MARGIN + 6, False)

        For intCol As Integer = 0 To gDBTable.Columns.Count - 1
            If intCol + 2 <= UBound(gudtItemNM) Then drawText(gudtItemNM(intCol + 2), msngX(intCol), sngY, False)
        Next
        drawLine(PAGE_MARGIN, sngY + ROW_H, PAGE_W - PAGE_MARGIN)

        For intRow As Integer = (intPage - 1) * ROWS_PAGE To Math.Min(gDBTable.Rows.Count, intPage * ROWS_PAGE) - 1
            sngY += ROW_H
            For intCol As Integer = 0 To gDBTable.Columns.Count - 1
                drawText(gDBTable.Rows(intRow)(intCol).ToString, msngX(intCol), sngY + 2, False)
            Next
        Next

        Return intPage < intPages
    End Function

    ''' <summary>
    ''' Shares the page's width among the columns by the bytes of their longest caption or value.
    ''' </summary>
    Private Sub psbColumn_X()
        Dim encSJIS As System.Text.Encoding = System.Text.Encoding.GetEncoding("shift_jis")
        Dim intBytes(gDBTable.Columns.Count - 1) As Integer
        For intCol As Integer = 0 To gDBTable.Columns.Count - 1
            If intCol + 2 <= UBound(gudtItemNM) Then intBytes(intCol) = encSJIS.GetByteCount(gudtItemNM(intCol + 2) & "  ")
            For Each row As DataRow In gDBTable.Rows
                intBytes(intCol) = Math.Max(intBytes(intCol), encSJIS.GetByteCount(row(intCol).ToString & "  "))
            Next
        Next
        Dim sngPerByte As Single = (PAGE_W - PAGE_MARGIN * 2) / Math.Max(1, intBytes.Sum)
        ReDim msngX(gDBTable.Columns.Count)
        msngX(0) = PAGE_MARGIN
        For intCol As Integer = 0 To gDBTable.Columns.Count - 1
            msngX(intCol + 1) = msngX(intCol) + sngPerByte * intBytes(intCol)
        Next
    End Sub

    Private Sub mdocPrint_BeginPrint(sender As Object, e As PrintEventArgs) Handles mdocPrint.BeginPrint
        mintPage = 0
    End Sub

    Private Sub mdocPrint_PrintPage(sender As Object, e As PrintPageEventArgs) Handles mdocPrint.PrintPage
        ' A printer takes the layout in points. A preview is drawn in its own unit, 1/100 inch, as
        ' Mono draws it wrongly in points.
        Dim sngK As Single = 1
        If mdocPrint.PrintController.IsPreview Then sngK = 100 / 72 Else e.Graphics.PageUnit = GraphicsUnit.Point
        Using fntTitle As New Font(FONT_NAME, 12), fntBody As New Font(FONT_NAME, 7)
            mintPage += 1
            e.HasMorePages = fncPage_Layout(mintPage,
                Sub(strText, sngX, sngY, blnTitle) e.Graphics.DrawString(strText, If(blnTitle, fntTitle, fntBody), Brushes.Black, sngX * sngK, sngY * sngK),
                Sub(sngX1, sngY, sngX2) e.Graphics.DrawLine(Pens.Black, sngX1 * sngK, sngY * sngK, sngX2 * sngK, sngY * sngK))
        End Using
    End Sub

    Private Sub psbPDF_Write()
        Dim xfoUnicode As New XPdfFontOptions(PdfFontEncoding.Unicode)
        Dim xfnTitle As New XFont(FONT_NAME, 12, XFontStyle.Regular, xfoUnicode)
        Dim xfnBody As New XFont(FONT_NAME, 7, XFontStyle.Regular, xfoUnicode)
        Dim blnMore As Boolean = True

        Using pdf As New PdfDocument
            pdf.Info.Title = mdocPrint.DocumentName
            While blnMore
                Dim page As PdfPage = pdf.AddPage()
                page.Width = XUnit.FromPoint(PAGE_W)
                page.Height = XUnit.FromPoint(PAGE_H)
                Using gfx As XGraphics = XGraphics.FromPdfPage(page)
                    blnMore = fncPage_Layout(pdf.PageCount,
                        Sub(strText, sngX, sngY, blnTitle) gfx.DrawString(strText, If(blnTitle, xfnTitle, xfnBody), XBrushes.Black, sngX, sngY, XStringFormats.TopLeft),
                        Sub(sngX1, sngY, sngX2) gfx.DrawLine(XPens.Black, sngX1, sngY, sngX2, sngY))
                End Using
            End While
            pdf.Save(gobjCommDB.mstrCSV_Write_File_Name)
        End Using
    End Sub

End Class

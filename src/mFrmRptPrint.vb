Imports System.Drawing.Printing
Imports System.IO
Imports PdfSharp.Drawing
Imports PdfSharp.Pdf

''' <summary>
''' Draws the order summary in gdtbMain, a page for each store. gintPrintType says what is done with
''' it: 1 shows it on screen, 2 prints it at once, 3 writes it as a PDF file.
''' </summary>
Partial Public Class mFrmRptPrint

    ' The row of gdtbMain the next page starts with, and the page number.
    Private mintRow As Integer
    Private mintPage As Integer

    Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化処理を追加します。

    End Sub

    Private Sub mFrmRptPrint_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        Select Case gintPrintType
            Case PrintType.PRINT '画面表示
                PrintPreviewDialog1.Document = PrintDocument1
                PrintPreviewDialog1.ShowDialog()
                Me.DialogResult = DialogResult.OK

            Case PrintType.DIRECT_PRINT '即印字
                If Len(Trim(gstrPrinterNm)) > 0 Then
                    PrintDocument1.PrinterSettings.PrinterName = gstrPrinterNm
                End If
                Call subPrintPages()
                Me.DialogResult = DialogResult.OK

            Case PrintType.PDF 'ＰＤＦ作成
                Call subWritePdf()
                Me.DialogResult = DialogResult.OK
        End Select

    End Sub

    ''' <summary>
    ''' The pages drawn once through a PreviewPrintController, as images.
    ''' </summary>
    Private Function fncGetPages() As PreviewPageInfo()
        Dim objController As New PreviewPrintController

        PrintDocument1.PrintController = objController
        PrintDocument1.Print()
        Return objController.GetPreviewPageInfo()

    End Function

    ''' <summary>
    ''' The page images are printed, each filling the printed page, on the printer PrintDocument1 is set to.
    ''' Under Mono a printer page places text in points but lines and images in hundredths of an inch,
    ''' so the pages are not drawn on the printer itself.
    ''' </summary>
    Private Sub subPrintPages()
        Dim objPages() As PreviewPageInfo = fncGetPages()
        Dim intPage As Integer = 0

        Using objDocument As New PrintDocument
            objDocument.PrinterSettings = PrintDocument1.PrinterSettings
            objDocument.PrintController = New StandardPrintController
            AddHandler objDocument.PrintPage, Sub(sender As Object, e As PrintPageEventArgs)
                                                  e.Graphics.DrawImage(objPages(intPage).Image, e.PageBounds)
                                                  intPage = intPage + 1
                                                  e.HasMorePages = intPage < objPages.Length
                                              End Sub
            objDocument.Print()
        End Using

    End Sub

    ''' <summary>
    ''' Each page image is added to the PDF.
    ''' </summary>
    Private Sub subWritePdf()

        Using objPdf As New PdfDocument
            For Each objPageInfo As PreviewPageInfo In fncGetPages()
                Dim objPage As PdfPage = objPdf.AddPage()
                ' PhysicalSize is in hundredths of an inch, the PDF page in points.
                objPage.Width = XUnit.FromPoint(objPageInfo.PhysicalSize.Width * 0.72)
                objPage.Height = XUnit.FromPoint(objPageInfo.PhysicalSize.Height * 0.72)
                Using objStream As New MemoryStream
                    objPageInfo.Image.Save(objStream, Imaging.ImageFormat.Png)
                    objStream.Position = 0
                    Using objGraphics As XGraphics = XGraphics.FromPdfPage(objPage), objImage As XImage = XImage.FromStream(objStream)
                        objGraphics.DrawImage(objImage, 0, 0, objPage.Width.Point, objPage.Height.Point)
                    End Using
                End Using
            Next
            objPdf.Save(Path.Combine(gobjCommDB.mstrCSV_Write_Path, gobjCommDB.mstrCSV_Write_Name))
        End Using

    End Sub

    Private Sub PrintDocument1_BeginPrint(sender As Object, e As PrintEventArgs) Handles PrintDocument1.BeginPrint
        mintRow = 0
        mintPage = 0
    End Sub

    ''' <summary>
    ''' One page: title, date and page number, the store, header A's 8 names, then the rows of that
    ''' store that fit. A new store always starts a new page.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(sender As Object, e As PrintPageEventArgs) Handles PrintDocument1.PrintPage
        Dim fntTitle As New Font("MS Gothic", 16, FontStyle.Bold)
        Dim fntBody As New Font("MS Gothic", 9)
        ' Column widths in hundredths of an inch, and which columns are numbers.
        Dim intWidth() As Integer = {60, 140, 45, 125, 155, 80, 60, 60}
        Dim blnNumber() As Boolean = {True, False, True, True, False, False, True, True}
        Dim strKosu As String = "#,##0" & If(gint数量少数桁 > 0, "." & New String("0"c, gint数量少数桁), "")
        Dim intTenpo As Integer = gdtbMain.Rows(mintRow)("TENPO")
        Dim sngY As Single = e.MarginBounds.Top
        Dim sngLine As Single = fntBody.GetHeight(e.Graphics) + 4

        mintPage = mintPage + 1

        e.Graphics.DrawString(gHeaderTitle, fntTitle, Brushes.Black, e.MarginBounds.Left + (e.MarginBounds.Width - e.Graphics.MeasureString(gHeaderTitle, fntTitle).Width) / 2, sngY)
        Call subDrawRight(e.Graphics, fntBody, Format(Now, "yyyy/MM/dd") & "   " & mintPage & " 頁", e.MarginBounds.Right, sngY)
        sngY = sngY + 40

        e.Graphics.DrawString(gudt帳票ヘッダー項目Data(C_ヘッダー3).mstrHeaderNm1 & " : " & intTenpo & "  " & gfncGetTenpoNm(intTenpo), fntBody, Brushes.Black, e.MarginBounds.Left, sngY)
        sngY = sngY + sngLine * 1.5F

        With gudt帳票ヘッダー項目Data(C_ヘッダー1)
            Call subDrawLine(e.Graphics, fntBody, sngY, intWidth, blnNumber,
                {.mstrHeaderNm1, .mstrHeaderNm2, .mstrHeaderNm3, .mstrHeaderNm4, .mstrHeaderNm5, .mstrHeaderNm6, .mstrHeaderNm7, .mstrHeaderNm8}, e.MarginBounds.Left)
        End With
        sngY = sngY + sngLine
        e.Graphics.DrawLine(Pens.Black, e.MarginBounds.Left, sngY - 2, e.MarginBounds.Right, sngY - 2)

        Do While mintRow < gdtbMain.Rows.Count AndAlso sngY + sngLine <= e.MarginBounds.Bottom
            Dim dr As DataRow = gdtbMain.Rows(mintRow)
            If dr("TENPO") <> intTenpo Then Exit Do
            Call subDrawLine(e.Graphics, fntBody, sngY, intWidth, blnNumber,
                {dr("SIIRE").ToString(), dr("SIIRE_NM").ToString(), dr("BUMON").ToString(), dr("JAN").ToString(), dr("SYOHN_NM").ToString(),
                 dr("HINBAN").ToString(), Format(dr("UKIN"), "#,##0"), Format(dr("KOSU"), strKosu)}, e.MarginBounds.Left)
            sngY = sngY + sngLine
            mintRow = mintRow + 1
        Loop

        e.HasMorePages = mintRow < gdtbMain.Rows.Count

    End Sub

    Private Sub subDrawLine(ByVal g As Graphics, ByVal fnt As Font, ByVal sngY As Single, ByVal intWidth() As Integer,
                            ByVal blnNumber() As Boolean, ByVal strText() As String, ByVal sngX As Single)

        For i As Integer = 0 To strText.Length - 1
            If blnNumber(i) Then
                Call subDrawRight(g, fnt, strText(i), sngX + intWidth(i) - 8, sngY)
            Else
                g.DrawString(strText(i), fnt, Brushes.Black, sngX, sngY)
            End If
            sngX = sngX + intWidth(i)
        Next

    End Sub

    ' Drawn at a point: the printer path under Mono leaves out text drawn with a StringFormat.
    Private Sub subDrawRight(ByVal g As Graphics, ByVal fnt As Font, ByVal strText As String, ByVal sngRight As Single, ByVal sngY As Single)
        g.DrawString(strText, fnt, Brushes.Black, sngRight - g.MeasureString(strText, fnt).Width, sngY)
    End Sub

End Class

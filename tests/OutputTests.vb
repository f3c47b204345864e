''' <summary>
''' Builds the summary of StartProgram's seeded orders inside the range dialog, then checks each
''' output: a PDF and a direct print through the print form, chosen by gintPrintType, and the CSV
''' from the form's two private writers. The expected output follows from the seed, which gives four
''' summary rows over stores 1 and 2.
''' </summary>
Public Class OutputTests

    <Fact>
    Public Sub Pdf_IsWrittenWithAPagePerStore()
        Dim frm As mFrmMT0230 = StartProgram()
        Dim strPdf As String = Path.Combine(Path.GetTempPath(), "MT0230_test.PDF")
        ' Deleting the file first means the page count below can only come from this run.
        File.Delete(strPdf)
        RunInDialog(frm, Sub()
                             Summary(frm)
                             gobjCommDB.mstrCSV_Write_Path = Path.GetTempPath()
                             gobjCommDB.mstrCSV_Write_Name = "MT0230_test.PDF"
                             gintPrintType = PrintType.PDF
                             Call New mFrmRptPrint().ShowDialog()
                         End Sub)
        ' Two pages, one for each seeded store.
        Assert.Equal(2, PdfSharp.Pdf.IO.PdfReader.Open(strPdf, PdfSharp.Pdf.IO.PdfDocumentOpenMode.Import).PageCount)
    End Sub

    <Fact>
    Public Sub DirectPrint_SendsTheReportToTheDefaultPrinter()
        Dim frm As mFrmMT0230 = StartProgram()
        ' Files in the PDF folder of the user's profile are counted before and after, so this test
        ' passes only if the default printer writes its output there.
        Dim strOut As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "PDF")
        Dim intBefore As Integer = If(Directory.Exists(strOut), Directory.GetFiles(strOut).Length, 0)
        RunInDialog(frm, Sub()
                             Summary(frm)
                             gintPrintType = PrintType.DIRECT_PRINT
                             Call New mFrmRptPrint().ShowDialog()
                         End Sub)
        ' Up to 60 polls of 500 ms, about 30 seconds, since the file can appear after the dialog
        ' has returned.
        For i As Integer = 1 To 60
            If Directory.Exists(strOut) AndAlso Directory.GetFiles(strOut).Length > intBefore Then Exit For
            Threading.Thread.Sleep(500)
        Next
        Assert.True(Directory.GetFiles(strOut).Length > intBefore)
    End Sub

    <Fact>
    Public Sub Csv_WritesTitleHeaderAndOneLinePerRow()
        Dim frm As mFrmMT0230 = StartProgram()
        Dim strCsv As String = Path.Combine(Path.GetTempPath(), "MT0230_test.csv")
        RunInDialog(frm, Sub()
                             Summary(frm)
                             gobjCommDB.mstrCSV_Write_Path = Path.GetTempPath()
                             gobjCommDB.mstrCSV_Write_Name = "MT0230_test.csv"
                             Assert.True(CallPrivate(frm, "fncWriteCsvHead"))
                             Assert.True(CallPrivate(frm, "fncWriteCsvItem"))
                         End Sub)
        ' fncWriteCsvHead gives the title and column lines and fncWriteCsvItem one line per
        ' summary row, each ending in a comma. Store 1's apple juice row is slips 1001 and 1002
        ' summed: 3+2=5 pieces and 300+200=500.
        Assert.Equal({"発注集計表(MT0230)", "店舗,店舗名,仕入先,仕入先名,部門,商品コード,商品名,品番,売価,発注数量,",
                      "1,本店,100,山田食品,10,4901234567890,りんごジュース,RJ-1,500,5,",
                      "1,本店,200,鈴木物産,10,4901234567891,緑茶,GT-2,750,5,",
                      "2,駅前店,100,山田食品,10,4901234567890,りんごジュース,RJ-1,100,1,",
                      "2,駅前店,200,鈴木物産,20,4909999999999,ボールペン,BP-9,1200,10,"}, File.ReadAllLines(strCsv, Shift_JIS))
    End Sub

End Class

Imports System.Xml.Serialization

''' <summary>
''' Drives the range dialog and the settings form through their private handlers and checks what
''' they leave behind.
''' </summary>
Public Class InputTests

    <Fact>
    Public Sub InputError_BlocksTheOutputUntilCorrected()
        Dim frm As mFrmMT0230 = StartProgram()
        RunInDialog(frm, Sub()
                             With gFrmプリント範囲
                                 ' 1a is not a number, so the CSV key is expected to raise the
                                 ' error flag and build no summary rows.
                                 .txt店舗From.Text = "1a"
                                 CallPrivate(gFrmプリント範囲, "CntFP_FkeyClick", C_FＣＳＶ)
                                 Assert.True(.mblnERR_On)
                                 Assert.Equal(0, gdtbMain.Rows.Count)
                                 ' A From value above its To value is the second case that must be
                                 ' rejected.
                                 .txt店舗From.Text = "3" : .txt店舗To.Text = "2"
                                 CallPrivate(gFrmプリント範囲, "CntFP_FkeyClick", C_FＣＳＶ)
                                 Assert.True(.mblnERR_On)
                                 Assert.Equal(0, gdtbMain.Rows.Count)

                                 ' The cancel key is expected to restore the store boxes' initial
                                 ' 0 and 99999 and clear the flag.
                                 CallPrivate(gFrmプリント範囲, "CntFP_FkeyClick", C_F中止)
                                 Assert.Equal({"0", "99999", False}, New Object() {.txt店舗From.Text, .txt店舗To.Text, .mblnERR_On})
                             End With
                         End Sub)
    End Sub

    <Fact>
    Public Sub Settings_WritesTheChosenPrinterToTheDefinitionFile()
        Dim frm As mFrmMT0230 = StartProgram()
        RunInDialog(frm, Sub()
                             Dim frm設定 As New FrmMT0230_設定
                             frm設定.Show()
                             frm設定.cmbプリンター.SelectedItem = "PDF"
                             ' The OK handler is invoked directly with the form as sender.
                             ' Afterwards both the definition file and the global printer name
                             ' must hold PDF.
                             CallPrivate(frm設定, "btnOK_Click", frm設定, EventArgs.Empty)
                         End Sub)
        Dim udtXml As mFrmMT0230.XmlData
        Using reader As New StreamReader(IniFile("MT0230_発注集計表.xml"), Shift_JIS)
            udtXml = CType(New XmlSerializer(GetType(mFrmMT0230.XmlData)).Deserialize(reader), mFrmMT0230.XmlData)
        End Using
        Assert.Equal("PDF", udtXml.Xmlプリンター)
        Assert.Equal("PDF", gstrPrinterNm)
    End Sub

End Class

''' <summary>
''' Tests subCreatePrintData through Summary, which reduces each row of gdtbMain to store, supplier,
''' department, JAN, amount and quantity. Today's seeded lines are expected grouped per key, with
''' sums, sorted, and with names from the masters. Each test sets the dialog's range boxes or the
''' globals before calling Summary inside RunInDialog.
''' </summary>
Public Class SummaryTests

    <Fact>
    Public Sub Summary_SumsTheLinesPerKeySortedWithNames()
        Dim frm As mFrmMT0230 = StartProgram()
        RunInDialog(frm, Sub()
                             ' Store 1's slips 1001 and 1002 are the same product, with 3 and 2
                             ' pieces for 300 and 200, and they become one row: 500 and 5. The
                             ' 2020 line with 99 pieces appears nowhere.
                             Assert.Equal({"1 100 10 4901234567890 500 5", "1 200 10 4901234567891 750 5",
                                           "2 100 10 4901234567890 100 1", "2 200 20 4909999999999 1200 10"}, Summary(frm))
                             Assert.Equal({"本店", "山田食品", "りんごジュース", "RJ-1"},
                                          {gdtbMain.Rows(0)("TENPO_NM"), gdtbMain.Rows(0)("SIIRE_NM"), gdtbMain.Rows(0)("SYOHN_NM"), gdtbMain.Rows(0)("HINBAN")})

                             ' A product missing from the master gets a row of its own, not the previous product's.
                             Exec("INSERT INTO hacyu (hdate, ndate, denno, tenpo, bumon, siire, jan, tokubai, kosu, ukin) VALUES (@p0, @p0, 1004, 1, 30, 300, 4909000000000, 0, 4, 400)", TestToday)
                             Assert.Equal({"1 0 0 4909000000000 400 4", "1 100 10 4901234567890 500 5", "1 200 10 4901234567891 750 5",
                                           "2 100 10 4901234567890 100 1", "2 200 20 4909999999999 1200 10"}, Summary(frm))
                             Assert.Equal({"本店", "", ""}, {gdtbMain.Rows(0)("TENPO_NM"), gdtbMain.Rows(0)("SIIRE_NM"), gdtbMain.Rows(0)("SYOHN_NM")})
                         End Sub)
    End Sub

    <Fact>
    Public Sub Summary_AppliesTheRanges()
        Dim frm As mFrmMT0230 = StartProgram()
        RunInDialog(frm, Sub()
                             With gFrmプリント範囲
                                 ' Department 20 leaves only slip 2002.
                                 .txt部門From.Text = "20" : .txt部門To.Text = "20"
                                 Assert.Equal({"2 200 20 4909999999999 1200 10"}, Summary(frm))
                                 ' Each box is reset before the next case, since the boxes keep
                                 ' their text between calls.
                                 .txt部門From.Text = "0" : .txt部門To.Text = "9999"

                                 ' Slips 1001 to 1002 keep two lines with one key, summed to 500
                                 ' and 5.
                                 .txtレポートFrom.Text = "1001" : .txtレポートTo.Text = "1002"
                                 Assert.Equal({"1 100 10 4901234567890 500 5"}, Summary(frm))
                                 .txtレポートFrom.Text = "0" : .txtレポートTo.Text = "9999999"

                                 .txt店舗From.Text = "2" : .txt店舗To.Text = "2"
                                 ' Slip 2002 keeps today's hdate but gets tomorrow's ndate. Only
                                 ' 2001 remains for a range of today, so the date range is matched
                                 ' on ndate.
                                 Exec("UPDATE hacyu SET ndate = @p0 WHERE denno = @p1", TestToday + 1, 2002L)
                                 .txt年月日From.Text = CStr(TestToday) : .txt年月日To.Text = CStr(TestToday)
                                 Assert.Equal({"2 100 10 4901234567890 100 1"}, Summary(frm))
                             End With
                         End Sub)
    End Sub

    <Fact>
    Public Sub Summary_UsesTheFromBoxAsBothEndsWithoutAToBox()
        Dim frm As mFrmMT0230 = StartProgram()
        RunInDialog(frm, Sub()
                             gFrmプリント範囲.txt仕入先From.Text = "100"
                             Assert.Equal(4, Summary(frm).Length)
                             ' With item 7's To box off, From 100 is taken as both ends, which
                             ' leaves only supplier 100.
                             gudt項目Data(7).mintToTxtFlag = 0
                             Assert.Equal({"1 100 10 4901234567890 500 5", "2 100 10 4901234567890 100 1"}, Summary(frm))
                         End Sub)
    End Sub

    <Fact>
    Public Sub Summary_PinsTheStoreWhenTheProcessingStoreIsSet()
        Dim frm As mFrmMT0230 = StartProgram()
        RunInDialog(frm, Sub()
                             ' Both store boxes still hold 0 to 99999, yet only store 2 is
                             ' expected.
                             gintIni処理店舗 = 2
                             Assert.Equal({"2 100 10 4901234567890 100 1", "2 200 20 4909999999999 1200 10"}, Summary(frm))
                         End Sub)
    End Sub

End Class

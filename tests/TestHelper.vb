Imports System.Reflection
Imports System.Text
Imports Npgsql

''' <summary>
''' Starts MT0230 the way its own start does: mFrmMT0230's Load, then its Shown, which opens the range
''' dialog; the test's body runs inside that dialog. Each test runs in a process of its own (see README),
''' since the program's module holds one instance of each shared form.
''' </summary>
Friend Module TestHelper

    Friend ReadOnly Shift_JIS As Encoding = Encoding.GetEncoding("Shift_JIS")
    Friend ReadOnly TestToday As Integer = CInt(Format(Now, "yyyyMMdd"))

    Friend Function IniFile(ByVal strName As String) As String
        Return Path.Combine(Application.StartupPath, "INI", strName)
    End Function

    Friend Function CallPrivate(ByVal obj As Object, ByVal strName As String, ParamArray objArgs() As Object) As Object
        Return obj.GetType().GetMethod(strName, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).Invoke(obj, objArgs)
    End Function

    Friend Sub Exec(ByVal strSql As String, ParamArray objValues() As Object)
        Using cnn As New NpgsqlConnection("Host=localhost;Database=mt0230;Username=mt0230;Password=mt0230"), cmd As New NpgsqlCommand(strSql, cnn)
            cnn.Open()
            For i As Integer = 0 To objValues.Length - 1
                cmd.Parameters.AddWithValue("p" & i, objValues(i))
            Next
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' The shipped settings file, no screen definition file, and orders of two stores: today's lines of
    ''' store 1 hold two of one product, and an old line that no range with today's date takes.
    ''' </summary>
    Friend Function StartProgram() As mFrmMT0230
        File.Copy(Path.Combine(Application.StartupPath, "shipped", "初期設定.xml"), IniFile("初期設定.xml"), True)
        File.Delete(IniFile("MT0230_発注集計表.xml"))
        For Each strTable As String In {"hacyu", "syohn", "tenpo", "siire", "bumon", "tanto"}
            Exec("DELETE FROM " & strTable)
        Next
        Exec("INSERT INTO tenpo VALUES (@p0, @p1), (@p2, @p3)", 1, "本店", 2, "駅前店")
        Exec("INSERT INTO siire VALUES (@p0, @p1), (@p2, @p3)", 100, "山田食品", 200, "鈴木物産")
        Exec("INSERT INTO bumon VALUES (@p0, @p1), (@p2, @p3)", 10, "食品", 20, "雑貨")
        For Each objRow As Object() In {New Object() {1, 4901234567890L, "りんごジュース", "RJ-1", 100, 10},
                                         New Object() {1, 4901234567891L, "緑茶", "GT-2", 200, 10},
                                         New Object() {2, 4901234567890L, "りんごジュース", "RJ-1", 100, 10},
                                         New Object() {2, 4909999999999L, "ボールペン", "BP-9", 200, 20}}
            Exec("INSERT INTO syohn VALUES (1, @p0, @p1, @p2, @p3, @p4, @p5)", objRow)
        Next
        For Each objRow As Object() In {New Object() {TestToday, 1001L, 1, 10, 100, 4901234567890L, 3D, 300D},
                                         New Object() {TestToday, 1002L, 1, 10, 100, 4901234567890L, 2D, 200D},
                                         New Object() {TestToday, 1003L, 1, 10, 200, 4901234567891L, 5D, 750D},
                                         New Object() {TestToday, 2001L, 2, 10, 100, 4901234567890L, 1D, 100D},
                                         New Object() {TestToday, 2002L, 2, 20, 200, 4909999999999L, 10D, 1200D},
                                         New Object() {20200101, 1009L, 1, 10, 100, 4901234567890L, 99D, 9900D}}
            Exec("INSERT INTO hacyu (hdate, ndate, denno, tenpo, bumon, siire, jan, tokubai, kosu, ukin) VALUES (@p0, @p0, @p1, @p2, @p3, @p4, @p5, 0, @p6, @p7)", objRow)
        Next

        Dim frm As New mFrmMT0230
        CallPrivate(frm, "mFrmMT0230_Load", frm, EventArgs.Empty)
        Return frm
    End Function

    ''' <summary>
    ''' Runs mFrmMT0230's Shown, which sets up and shows the range dialog, and runs the body once the
    ''' dialog is up; then closes the dialog.
    ''' </summary>
    Friend Sub RunInDialog(ByVal frm As mFrmMT0230, ByVal body As Action)
        Dim exError As Exception = Nothing
        Dim frmDialog As Frmプリント範囲.mFrmプリント範囲 = gFrmプリント範囲

        AddHandler frmDialog.Frmプリント範囲_ShownGo,
            Sub() frmDialog.BeginInvoke(New MethodInvoker(Sub()
                                                              Try
                                                                  body()
                                                              Catch ex As Exception
                                                                  exError = ex
                                                              End Try
                                                              frmDialog.DialogResult = DialogResult.Cancel
                                                          End Sub))
        CallPrivate(frm, "FrmMT0230_Shown", frm, EventArgs.Empty)
        If exError IsNot Nothing Then Throw New Exception(exError.Message, exError)
    End Sub

    ''' <summary>subCreatePrintData of the program, returning the summary rows as "TENPO SIIRE BUMON JAN UKIN KOSU".</summary>
    Friend Function Summary(ByVal frm As mFrmMT0230) As String()
        CallPrivate(frm, "subCreatePrintData")
        Dim strRows As New List(Of String)
        For Each dr As DataRow In gdtbMain.Rows
            strRows.Add(String.Join(" ", dr("TENPO"), dr("SIIRE"), dr("BUMON"), dr("JAN"), CDec(dr("UKIN")).ToString("0"), CDec(dr("KOSU")).ToString("0")))
        Next
        Return strRows.ToArray()
    End Function

End Module

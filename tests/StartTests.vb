Imports System.Xml.Serialization

''' <summary>
''' Checks that Load reads 初期設定.xml and reads or creates the definition file, and that FormClosed
''' writes the settings back.
''' </summary>
Public Class StartTests

    <Fact>
    Public Sub Start_ReadsSettingsAndWritesTheDefaultDefinitionFile()
        ' StartProgram copies the shipped settings and deletes the definition file, so Load has to
        ' write its defaults.
        StartProgram()

        Assert.Equal(1, gintIni会社)
        ' SummaryTests changes this to 2 to pin the summary to one store.
        Assert.Equal(99999, gintIni処理店舗)
        Assert.Equal(1L, glngIni担当者)
        Assert.True(File.Exists(IniFile("MT0230_発注集計表.xml")))
        Assert.Equal("発注集計表", gudt項目Data(0).mstrMemo1.TrimEnd())
        ' 店舗: on, From 0 To 99999 with a To box, five digits; 年月 is off, so its To box is dropped.
        Assert.Equal(New Object() {1, 0L, 99999L, 1, 5}, New Object() {gudt項目Data(1).mintFlag, gudt項目Data(1).mlngInitFrom, gudt項目Data(1).mlngInitTo, gudt項目Data(1).mintToTxtFlag, gudt項目Data(1).mintNnsMaxByte})
        Assert.Equal(0, gudt項目Data(2).mintToTxtFlag)
        ' 品番 keeps its initial values as text.
        Assert.Equal("zzzzzzzzzzzzzzz", gudt項目Data(16).mstrInitTo)
        Assert.Equal("店舗", gudt帳票ヘッダー項目Data(2).mstrHeaderNm1)
        Assert.Equal("発注数量", gudt帳票ヘッダー項目Data(1).mstrHeaderNm8)
    End Sub

    <Fact>
    Public Sub Start_ReadsAnEditedDefinitionFile()
        StartProgram()
        Dim serializer As New XmlSerializer(GetType(mFrmMT0230.XmlData))
        Dim udtXml As mFrmMT0230.XmlData
        Using reader As New StreamReader(IniFile("MT0230_発注集計表.xml"), Shift_JIS)
            udtXml = CType(serializer.Deserialize(reader), mFrmMT0230.XmlData)
        End Using
        ' The title is renamed, and one field of the 仕入先 entry goes from 000000001 to 000000000.
        ' The last assert expects that change to turn off item 7's To box.
        udtXml.Xmlタイトル = udtXml.Xmlタイトル.Replace("発注集計表", "発注一覧表")
        udtXml.Xml仕入先 = udtXml.Xml仕入先.Replace(",000000001,", ",000000000,")
        ' Written back in Shift_JIS over the old file, since append is False.
        Using writer As New StreamWriter(IniFile("MT0230_発注集計表.xml"), False, Shift_JIS)
            serializer.Serialize(writer, udtXml)
        End Using

        ' Load runs on a new form without StartProgram, which would delete the edited file.
        Dim frm As New mFrmMT0230
        CallPrivate(frm, "mFrmMT0230_Load", frm, EventArgs.Empty)

        Assert.Equal("発注一覧表", gudt項目Data(0).mstrMemo1.TrimEnd())
        Assert.Equal(0, gudt項目Data(7).mintToTxtFlag)
    End Sub

    <Fact>
    Public Sub Exit_WritesOperatorLevelAndCsvFolderBack()
        Dim frm As mFrmMT0230 = StartProgram()
        ' These globals are changed after start, and FormClosed must write them to 初期設定.xml.
        glngIni担当者 = 7
        gintIni担当Level = 3
        gstrIniCSV_WRITE_PATHLast = "/tmp/csv"

        CallPrivate(frm, "mFrmMT0230_FormClosed", frm, New FormClosedEventArgs(CloseReason.UserClosing))

        Dim strIni As String = File.ReadAllText(IniFile("初期設定.xml"), Shift_JIS)
        ' The operator comes out zero-padded to five digits, 7 as 00007, and the company 1 from
        ' the shipped file is kept.
        Assert.Contains("<Xml担当者>00007</Xml担当者>", strIni)
        Assert.Contains("<Xml担当Level>3</Xml担当Level>", strIni)
        Assert.Contains("<XmlCSV_WRITE_PATHLast>/tmp/csv</XmlCSV_WRITE_PATHLast>", strIni)
        Assert.Contains("<Xml会社>1</Xml会社>", strIni)
    End Sub

End Class

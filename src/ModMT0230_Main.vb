' Holds the process-wide state of the MT0230 program: INI settings, the shared Oracle connection,
' shared business-object and form instances, report header and item arrays, lookup DataTables and
' running totals. The name helpers resolve a code to a display name in one of three ways. Store
' and department names come from primary-key lookups on tables held by the print-range form.
' Supplier names come from that form's own method. Staff names come from the shared staff object,
' filtered by the INI company. The print-range form's tables need their primary keys set, and
' gintIni会社 needs to be loaded, before these helpers are called. gsubSortDataTable reorders a
' table by copying its rows through a sorted view into a fresh clone.
Option Strict On
Imports System.Data.OracleClient
Module ModMT0230_Main
#Region "導入イメージ"

#End Region


#Region "   共通的な変数・定数        "

#Region "   各システム情報  "
    'NNS-MATEシステム名    ※変更禁止
    Public gstrName As String = "NNS_MATE"
    'バージョン
    Public gstrVER As String = ""
    'プログラムID          ※変更禁止
    Public gstrPGMID As String = "MT0230"

#End Region '------------------------------
#Region "   INIファイルの設定        "
    '会社
    Public gintIni会社 As Integer
    '店
    Public gintIni店舗 As Integer
    '実稼働店名称
    Public gstrIni名称 As String
    '端末
    Public gintIni端末 As Integer
    '実端末名称
    Public gstrIni端末名称 As String
    'ログインＩＤ（担当者CD)
    Public glngIni担当者 As Long
    '複数起動
    Public gintInt複数起動 As Integer
    'オラクル
    Public gstrIniオラクル As String
    '帳票
    Public gstrIniCSV_READ_PATH As String
    Public gstrIniCSV_READ_PATHLast As String
    Public gintIniCSV_READ_Last As Integer
    Public gstrIniCSV_WRITE_PATH As String
    Public gstrIniCSV_WRITE_PATHLast As String
    Public gintIniCSV_WRITE_Last As Integer
    Public gstrIniEXCEL_PATH As String
    Public gstrIniPDF_PATH As String
    Public gstrIniLOG_PATH As String
    Public gstrIniLOG As String
    '端末Level
    Public gintIni端末Level As Integer
    '担当Level
    Public gintIni担当Level As Integer
    'メンテナンスファイル変更 0:不可 1:可
    Public gintIniメンテMode As Integer
    '実行ボタン使用判断
    Public gblnIni実行chk As Boolean
    'スーパーパスワード
    Public gintIniSuperPassWord As Integer
    'プリントナンバー
    Public gintIniPrintNo As Integer
    '店の検索
    Public gintIni検索 As Integer
    '処理店舗による検索
    Public gintIni処理店舗 As Integer
    '帳票保存
    Public gstrIniプリンター As String
    '週開始曜日
    Public gintIni週開始曜日 As Integer
    '表下代表示
    Public gintIni下代表示 As Integer
    'トータルページ表示
    Public gintIniTotalPage As Integer

    Public gintIniCYOUAI As Integer
    Public gintSyohnTenpoLock As Integer

#End Region  '------------------------------
    'ＡＰＬ・マニフェスト作成インターフェイス
    Public gstrAPL_PATH As String
    'システム起動日付・時刻
    Public gintSTART_Date As Integer
    Public gintSTART_Time As Integer
    '期首・締日
    Public gint期首 As Integer
    Public gint締日 As Integer

    Public gstrSysADDR As String
    Public gstrSysNM As String
    Public gstrSysTel As String

#End Region

#Region "   構造体　定義             "
    ''' <summary>
    ''' A value type, so assigning gItemData to another variable copies all ten fields rather than
    ''' sharing them.
    ''' </summary>
    Public Structure HacyuData
        Dim intTenpo As Integer
        Dim intSiire As Integer
        Dim intBumon As Integer
        Dim lngJan As Long
        Dim strHinban As String
        Dim decUkin As Decimal
        Dim decKosu As Decimal
        Dim strTenpoNm As String
        Dim strSiireNm As String
        Dim strSyohnNm As String
    End Structure

    Public Structure FromToData
        Dim strName As String
        Dim strFrom As String
        Dim strTo As String
        Dim intToFlag As Integer
    End Structure

    Public Enum PrintType As Integer
        PRINT = 1
        DIRECT_PRINT = 2
        PDF = 3
    End Enum

    Public Enum SearchDataType As Integer
        MONITOR = 1
        MEISAI = 2
        TOTAL = 3
    End Enum

    Public gintPrintType As Integer
    Public gblnItemTenpo As Boolean
    Public gblnAllTenpo As Boolean

    Public gItemData As HacyuData

    Public gstrTENPO As String
    Public gstrKISETU As String
    Public GstrSSDate As String

    Public gHeaderTitle As String

    ''' <summary>
    ''' Thirty string slots per header row; gudt帳票ヘッダー項目Data keeps five of these, indexed through
    ''' the C_ヘッダー constants.
    ''' </summary>
    Public Structure 帳票ヘッダー項目

        Public mstrHeaderNm1 As String
        Public mstrHeaderNm2 As String
        Public mstrHeaderNm3 As String
        Public mstrHeaderNm4 As String
        Public mstrHeaderNm5 As String
        Public mstrHeaderNm6 As String
        Public mstrHeaderNm7 As String
        Public mstrHeaderNm8 As String
        Public mstrHeaderNm9 As String
        Public mstrHeaderNm10 As String
        Public mstrHeaderNm11 As String
        Public mstrHeaderNm12 As String
        Public mstrHeaderNm13 As String
        Public mstrHeaderNm14 As String
        Public mstrHeaderNm15 As String
        Public mstrHeaderNm16 As String
        Public mstrHeaderNm17 As String
        Public mstrHeaderNm18 As String
        Public mstrHeaderNm19 As String
        Public mstrHeaderNm20 As String
        Public mstrHeaderNm21 As String
        Public mstrHeaderNm22 As String
        Public mstrHeaderNm23 As String
        Public mstrHeaderNm24 As String
        Public mstrHeaderNm25 As String
        Public mstrHeaderNm26 As String
        Public mstrHeaderNm27 As String
        Public mstrHeaderNm28 As String
        Public mstrHeaderNm29 As String
        Public mstrHeaderNm30 As String

    End Structure

#End Region '------------------------------

#Region "   定数  定義               "
    Public Const C_F終了 As Integer = 1
    Public Const C_F中止 As Integer = 3
    Public Const C_F印刷 As Integer = 5
    Public Const C_F即印刷 As Integer = 6
    Public Const C_FＰＤＦ As Integer = 7
    Public Const C_FＣＳＶ As Integer = 8

    Public Const C_F実行 As Integer = 12
    Public Const C_F担当 As Integer = 13
    Public Const C_F設定 As Integer = 17

    ''' <summary>
    ''' Item indices 1 to 23 address gudt項目Data, declared (23). C_担当者変更 is 91, which lies outside
    ''' that array, so it cannot be used as an index there without an IndexOutOfRangeException.
    ''' </summary>
    Public Const C_店舗 As Integer = 1
    Public Const C_年月 As Integer = 2
    Public Const C_日付 As Integer = 3
    Public Const C_大分 As Integer = 4
    Public Const C_分類 As Integer = 5
    Public Const C_部門 As Integer = 6
    Public Const C_仕入先 As Integer = 7
    Public Const C_メーカー As Integer = 8
    Public Const C_商品 As Integer = 9
    Public Const C_得意先 As Integer = 10
    Public Const C_担当者 As Integer = 11
    Public Const C_担当者変更 As Integer = 91
    Public Const C_クラス As Integer = 12
    Public Const C_委託 As Integer = 13
    Public Const C_レポート As Integer = 14
    Public Const C_レジ As Integer = 15
    Public Const C_品番 As Integer = 16
    Public Const C_カラー As Integer = 17
    Public Const C_サイズ As Integer = 18
    Public Const C_季節 As Integer = 19

    Public Const C_年月日 As Integer = 20
    Public Const C_年月日２ As Integer = 21
    Public Const C_年月日３ As Integer = 22
    Public Const C_年月日４ As Integer = 23

    ''' <summary>
    ''' Each From constant equals 2n−1 and each To constant equals 2n, where n is the item index
    ''' above. For example, C_仕入先 7 gives 13 and 14, and C_年月日４ 23 gives 45 and 46. A new item must
    ''' keep this pairing.
    ''' </summary>
    Public Const C_店舗F As Integer = 1
    Public Const C_年月F As Integer = 3
    Public Const C_日付F As Integer = 5
    Public Const C_大分F As Integer = 7
    Public Const C_分類F As Integer = 9
    Public Const C_部門F As Integer = 11
    Public Const C_仕入先F As Integer = 13
    Public Const C_メーカーF As Integer = 15
    Public Const C_商品F As Integer = 17
    Public Const C_得意先F As Integer = 19
    Public Const C_担当者F As Integer = 21
    Public Const C_クラスF As Integer = 23
    Public Const C_委託F As Integer = 25
    Public Const C_レポートF As Integer = 27
    Public Const C_レジF As Integer = 29
    Public Const C_品番F As Integer = 31
    Public Const C_カラーF As Integer = 33
    Public Const C_サイズF As Integer = 35
    Public Const C_季節F As Integer = 37

    Public Const C_年月日F As Integer = 39
    Public Const C_年月日２F As Integer = 41
    Public Const C_年月日３F As Integer = 43
    Public Const C_年月日４F As Integer = 45

    Public Const C_店舗T As Integer = 2
    Public Const C_年月T As Integer = 4
    Public Const C_日付T As Integer = 6
    Public Const C_大分T As Integer = 8
    Public Const C_分類T As Integer = 10
    Public Const C_部門T As Integer = 12
    Public Const C_仕入先T As Integer = 14
    Public Const C_メーカーT As Integer = 16
    Public Const C_商品T As Integer = 18
    Public Const C_得意先T As Integer = 20
    Public Const C_担当者T As Integer = 22
    Public Const C_クラスT As Integer = 24
    Public Const C_委託T As Integer = 26
    Public Const C_レポートT As Integer = 28
    Public Const C_レジT As Integer = 30
    Public Const C_品番T As Integer = 32
    Public Const C_カラーT As Integer = 34
    Public Const C_サイズT As Integer = 36
    Public Const C_季節T As Integer = 38

    Public Const C_年月日T As Integer = 40
    Public Const C_年月日２T As Integer = 42
    Public Const C_年月日３T As Integer = 44
    Public Const C_年月日４T As Integer = 46

    ''' <summary>
    ''' The check, radio and header constants all start at 1, so element 0 of the arrays declared
    ''' (2), (3) and (4) is never reached through them.
    ''' </summary>
    Public Const C_チェック1 As Integer = 1
    Public Const C_チェック2 As Integer = 2

    Public Const C_ラジオ1 As Integer = 1
    Public Const C_ラジオ2 As Integer = 2
    Public Const C_ラジオ3 As Integer = 3

    Public Const C_ヘッダー1 As Integer = 1
    Public Const C_ヘッダー2 As Integer = 2
    Public Const C_ヘッダー3 As Integer = 3
    Public Const C_ヘッダー4 As Integer = 4

    Public Const C_基本 As Integer = 0
    Public Const C_バラ As Integer = 1

#End Region '------------------------------

    Public mblnFromTo As Boolean


    'デ－タベースオブジェクト
    Public mcnnMate As New OracleConnection

    'CommDBクラス
    Public gobjCommDB As New clsCommDB.mclsCommDB	 'DB処理
    Public gobjTenpo As New clsTENPO.mclsTENPO
    Public gobjBumon As New clsBUMON.mclsBUMON
    Public gobjSystm As New clsSYSTM.mclsSYSTM
    Public gobjSyohn As New clsSYOHN.mclsSYOHN
    Public gobjTanto As New clsTANTO.mclsTANTO
    Public gobjKyaku As New clsKMF.mclsKMF
    Public gobjSNAME As New clsSNAME.mclsSNAME
    Public gobjPassWord As New cls共通.mFrmPassWord
    ''' <summary>
    ''' gobj日付管理 and g日付管理 are separate instances of the same class, so state set on one is not
    ''' visible through the other.
    ''' </summary>
    Public gobj日付管理 As New cls共通.mCls日付管理

    Public gFrmMs_Get As New frmMASTER_GET.mfrmMASTER_GET
    Public gFrm集計明細 As New Frm集計明細.mFrm集計明細
    Public gFrm集計合計 As New Frm集計合計.mFrm集計合計
    Public gFrmモニター明細 As New Frmモニター明細.mFrmモニター明細
    Public gFrmプリント範囲 As New Frmプリント範囲.mFrmプリント範囲

    Public g日付管理 As New cls共通.mCls日付管理
    'キー色設定------------------------------------------------------
    Public gcolF表示 As Color = Color.FromArgb(&H28, &HFF, &H28)
    Public gcolF即印字 As Color = Color.FromArgb(&HFF, &H82, &H0)
    Public gcolFＰＤＦ As Color = Color.FromArgb(&HFF, &H0, &H82)
    Public gcolFＣＳＶ As Color = Color.FromArgb(&H0, &H82, &HFF)
    '------------------------------------------------
    Public gcolB表示 As Color = Color.FromArgb(&HBE, &HFF, &HBE)
    Public gcolB即印字 As Color = Color.FromArgb(&HFF, &HFF, &HBE)
    Public gcolBＰＤＦ As Color = Color.FromArgb(&HFF, &HBE, &HFF)
    Public gcolBＣＳＶ As Color = Color.FromArgb(&HBE, &HFF, &HFF)
    Public gdtbMain As New DataTable
    Public gdtbSyohn_H As New DataTable
    Public gdtbKyaku_H As New DataTable

    Public gdtbTenpoTotal As New DataTable
    Public gint処理タイプ As Integer
    '   共通ファンクションパネル
    Public gDBTableM As New DataTable
    Public gDBTableT As New DataTable
    Public gcntFP As New cntFkeyPanel.cntFkeyPanel

    ''' <summary>
    ''' Returns the NM column of the store row whose key equals intCd, or an empty string when no
    ''' row matches.
    ''' </summary>
    Public Function gfncGetTenpoNm(ByVal intCd As Integer) As String
        Dim dtrTenpo As DataRow
        Dim strTenpoNm As String = ""
        Dim objIndex(0) As Object

        objIndex(0) = intCd
        ' Rows.Find searches the print-range form's gdtbTenpo, not the module's gdtbTenpo, and
        ' throws MissingPrimaryKeyException if that table has no primary key. CStr also throws if
        ' NM holds DBNull.
        dtrTenpo = gFrmプリント範囲.gdtbTenpo.Rows.Find(objIndex)
        If Not dtrTenpo Is Nothing Then
            strTenpoNm = CStr(dtrTenpo.Item("NM"))
        End If

        Return strTenpoNm
    End Function

    ''' <summary>
    ''' Works like gfncGetTenpoNm, but against the form's gdtbBumon; a missing code yields an empty
    ''' string.
    ''' </summary>
    Public Function gfncGetBumonNm(ByVal intCd As Integer) As String
        Dim dtrBumon As DataRow
        Dim strBumonNm As String = ""
        Dim objIndex(0) As Object

        objIndex(0) = intCd
        dtrBumon = gFrmプリント範囲.gdtbBumon.Rows.Find(objIndex)
        If Not dtrBumon Is Nothing Then
            strBumonNm = CStr(dtrBumon.Item("NM"))
        End If

        Return strBumonNm
    End Function

    ''' <summary>
    ''' Delegates to the form's supplier-name lookup after setting the supplier item's flag to 1 on
    ''' the form's own item array.
    ''' </summary>
    Public Function gfncGetSiireNm(ByVal intCd As Integer) As String
        Dim strSiireNm As String = ""

        With gFrmプリント範囲
            .gudt項目Data(C_仕入先).mintFlag = 1
            strSiireNm = .fncSiire_Nm_Get(intCd)
            ' After the call, the form's flag is given the value held in this module's gudt項目Data,
            ' not the value the form's flag had before being set to 1.
            .gudt項目Data(C_仕入先).mintFlag = gudt項目Data(C_仕入先).mintFlag
        End With


        Return strSiireNm
    End Function

    ''' <summary>
    ''' Loads the INI company and the requested code into the shared gobjTanto and returns its name
    ''' only when fncTANTO_Check reports True. Any earlier company and code held on that object are
    ''' overwritten.
    ''' </summary>
    Public Function gfncGetTantoNm(ByVal lngCD As Long) As String
        Dim strTantoNm As String = ""

        With gobjTanto
            .mintKAISYA = gintIni会社
            .mlngCD = lngCD

            If .fncTANTO_Check = True Then

                strTantoNm = .mstrTANTO_Name
            End If
        End With
        Return strTantoNm
    End Function


    '帳票ヘッダー用
    Public gudt帳票ヘッダー項目Data(4) As 帳票ヘッダー項目

    ''' <summary>
    ''' Declared bounds give 6 command slots, 3 checkbox slots, 4 radio slots and 24 item slots,
    ''' each one larger than its highest constant index.
    ''' </summary>
    Public gudtCommandData(5) As Frmプリント範囲.mFrmプリント範囲.Command項目

    Public gudtチェックボックス項目Data(2) As Frmプリント範囲.mFrmプリント範囲.チェックボックス項目
    Public gudtラジオボックス項目Data(3) As Frmプリント範囲.mFrmプリント範囲.チェックボックス項目
    Public gudt項目Data(23) As Frmプリント範囲.mFrmプリント範囲.項目


    ''' <summary>
    ''' These tables are separate from the same-named tables on the print-range form, which the name
    ''' lookups above read instead.
    ''' </summary>
    Public gdtbTenpo As New DataTable
    Public gdtbDbnri As New DataTable
    Public gdtbBunri As New DataTable
    Public gdtbBumon As New DataTable
    Public gdtbSiire As New DataTable
    Public gdtbMaker As New DataTable
    Public gdtbTanto As New DataTable
    Public gdtbSyohn As New DataTable
    Public gdtbKmf As New DataTable
    Public gdtbClass As New DataTable

    ''' <summary>
    ''' For example, strSort "CD ASC" orders the view. Rows are imported in view order into a
    ''' schema-only clone, and the caller's variable is then pointed at that clone.
    ''' </summary>
    Public Sub gsubSortDataTable _
        (ByVal strSort As String, _
        ByRef dtbSortTarget As DataTable)
        Dim dvSort As DataView
        Dim dtbSortData As DataTable
        Dim dtrSortData As DataRowView

        dvSort = dtbSortTarget.DefaultView
        ' Clone copies columns and constraints without any rows, so the import loop fills it in
        ' sorted order.
        dtbSortData = dtbSortTarget.Clone

        'DataViewをソートする
        dvSort.Sort = strSort

        '前処理：DataTable(dtbSortData)にインポート
        For Each dtrSortData In dvSort
            dtbSortData.ImportRow(dtrSortData.Row)
        Next

        ' Clear runs only after every row has been imported, because ImportRow copies values. Any
        ' other variable still pointing to the original table sees it empty, since only the ByRef
        ' argument receives the new table.
        dtbSortTarget.Clear()
        dtbSortTarget = dtbSortData
    End Sub

    ''' <summary>
    ''' Both zone arrays have 17 elements, indices 0 to 16.
    ''' </summary>
    Public gintZone_Count(16) As Integer
    Public gblnZone_Flag(16) As Boolean

    Public gintRbn1_Type As Integer
    Public gintRbn2_Type As Integer
    Public gintRbn3_Type As Integer

    Public gintRbnFlag As Integer
    Public gintRbnFlag1 As Integer
    Public gintRbnFlag2 As Integer
    Public gintRbnFlag3 As Integer
    Public gintRbnFlag4 As Integer
    Public gintRbnFlag5 As Integer
    Public gintRbnFlag6 As Integer
    Public gintRbnFlag7 As Integer
    Public gintRbnFlag8 As Integer

    Public gblnChk1_1 As Boolean
    Public gblnChk1_2 As Boolean
    Public gblnChk1_3 As Boolean
    Public gblnChk1_4 As Boolean
    Public gblnChk1_5 As Boolean
    Public gblnChk1_6 As Boolean
    Public gblnChk1_7 As Boolean
    Public gblnChk1_8 As Boolean

    Public gdecTS_Kosu As Decimal
    Public gdecTS_Dkei As Decimal
    Public gdecTS_Ukei As Decimal

    Public gdecTU_Kosu As Decimal
    Public gdecTU_Dkei As Decimal
    Public gdecTU_URkei As Decimal

    Public gdecTZ_Kosu As Decimal
    Public gdecTZ_Dkei As Decimal
    Public gdecTZ_Ukei As Decimal

    Public gdecTA_kin As Decimal
    Public gdecTA_ritu As Decimal

    ''' <summary>
    ''' Seven elements each, indices 0 to 6; gdecUkeiT and gdecSoriT are separate scalars.
    ''' </summary>
    Public gdecUkeiS(6) As Decimal
    Public gdecSoriS(6) As Decimal

    Public gdecUkeiT As Decimal
    Public gdecSoriT As Decimal

    Public gstrNameT As String
    Public gstrNameY As String

    Public gintZaiko_Min As Integer
    Public gintZaiko_Max As Integer

    ''' <summary>
    ''' Starts at 0; nothing in this module changes it.
    ''' </summary>
    Public gint数量少数桁 As Integer = 0

    Public gintRank_A As Integer
    Public gintRank_B As Integer

    Public gstrPrinterNm As String

    Public gHandle As IntPtr
End Module

' Runs an order-summary report screen: it opens the shared database connection, loads program
' settings and a Shift_JIS screen-definition XML (writing a default one when absent), and then
' hosts the range-entry dialog gFrmプリント範囲 as a modal window. When a function key is pressed in
' that dialog, gFrmプリント範囲_Out checks the input and copies the entered ranges into the search
' parameters of gFrmモニター明細. That form's query result is summed into the global table gdtbMain, one
' row per store, supplier, department and JAN, and the rows go to screen print, direct print, PDF
' or CSV. The definition arrays (gudt項目Data and the check, radio, header and command arrays) are
' filled during Load and must exist before Shown hands them to the dialog. Closing the dialog
' closes this form, whose FormClosed handler writes settings back, closes the connection only if
' Load opened it, and releases the shared global objects.
Imports System.Xml.Serialization
Imports System.IO
Imports System.Text

Partial Public Class mFrmMT0230

    ''' <summary>
    ''' True only when Load opened the connection itself; FormClosed closes the connection only in
    ''' that case, so a connection that was already open when Load ran stays open after this form
    ''' closes.
    ''' </summary>
    Private mblnDBOpen As Boolean
    ''' <summary>
    ''' Relative path that subXml_画面定義_Read appends to Application.StartupPath; the file there is
    ''' deserialized if it exists, otherwise subXML_NoFile writes the built-in defaults to it and
    ''' those defaults are used.
    ''' </summary>
    Private mstr画面定義_File As String = "\INI\MT0230_発注集計表.xml"
    Private mstrXml画面定義_File As String
    ''' <summary>
    ''' The same encoding is used by the StreamReader and the StreamWriter, so a definition file
    ''' written by subXML_NoFile reads back with the same Japanese labels; changing only one side
    ''' would garble them.
    ''' </summary>
    Private Shift_JIS As Encoding = Encoding.GetEncoding("Shift_JIS")
    Public mXml画面定義 As XmlData = New XmlData
    ''' <summary>
    ''' One XmlSerializer for XmlData serves both the read and the default write; element names
    ''' follow the structure's field names, so renaming a field leaves that field as Nothing when an
    ''' existing file is read.
    ''' </summary>
    Private serializer As New XmlSerializer(GetType(XmlData))
    ''' <summary>
    ''' Row count of gdtbMain after the last build; subCreatePrintData sets it to 0 before
    ''' rebuilding, and every output case in gFrmプリント範囲_Out acts only when it is above 0.
    ''' </summary>
    Private mdecRec_Cnt As Decimal = 0
    Private mTxtBox As NnsTextBox.NnsTextBox
    Private mintTag As Integer
    ''' <summary>
    ''' Raw command-line text from Command(), split on commas by subＣｏｍｍａｎｄ項目定義変換処理 and then read by
    ''' subCommand_処理.
    ''' </summary>
    Private mstrCommand As String
    ''' <summary>
    ''' Last focus id passed to gFrmプリント範囲_Got; starts at 0, so a first call with 0 is treated as a
    ''' repeat.
    ''' </summary>
    Private mintBakGot_e As Integer
    Private mblnBumonFree_Get As Boolean = False
    Private mblnMakerFree_Get As Boolean = False
    Private mblnkisetFree_Get As Boolean = False
    ''' <summary>
    ''' CSV line buffer, rebuilt from empty for each row in fncWriteCsvItem.
    ''' </summary>
    Private mstrData As String


    ''' <summary>
    ''' Each member holds one whole comma-separated definition line. Members declared with Dim in a
    ''' Structure are Public, so XmlSerializer writes and reads every one of them as its own
    ''' element. Field 0 of each line is skipped by the parsers, which start at index 1, and Xml名称
    ''' is only a column legend that is never parsed.
    ''' </summary>
    Public Structure XmlData
        Dim Xml名称 As String

        ''' <summary>
        ''' Item lines are parsed by sub各項目定義変換処理, which reads indices 1 to 18, so each needs at
        ''' least 19 comma-separated parts in the order named in Xml名称.
        ''' </summary>
        Dim Xmlタイトル As String
        Dim Xml店舗 As String
        Dim Xml年月 As String
        Dim Xml日付 As String
        Dim Xml大分類 As String
        Dim Xml分類 As String
        Dim Xml部門 As String
        Dim Xml仕入先 As String
        Dim Xmlメーカー As String
        Dim Xml商品 As String
        Dim Xml得意先 As String
        Dim Xml担当者 As String
        Dim Xmlクラス As String
        Dim Xml委託 As String
        Dim Xmlレポート As String
        Dim Xmlレジ As String
        Dim Xml品番 As String
        Dim Xmlカラー As String
        Dim Xmlサイズ As String
        Dim Xml季節 As String
        Dim Xml年月日 As String
        Dim Xml年月日２ As String
        Dim Xml年月日３ As String
        Dim Xml年月日４ As String

        ''' <summary>
        ''' Check and radio lines are read at indices 1 to 38, so each needs at least 39
        ''' comma-separated parts; a shorter line raises an index error while parsing.
        ''' </summary>
        Dim Xmlチェック1 As String
        Dim Xmlチェック2 As String
        Dim Xmlラジオ1 As String
        Dim Xmlラジオ2 As String
        Dim Xmlラジオ3 As String

        ''' <summary>
        ''' Report header lines are read at indices 1 to 30 by sub帳票ヘッダー項目定義変換処理, so each needs at
        ''' least 31 parts, which is why the defaults end in long runs of empty fields.
        ''' </summary>
        Dim Xml帳票ヘッダーA As String
        Dim Xml帳票ヘッダーB As String
        Dim Xml帳票ヘッダーC As String
        Dim Xml帳票ヘッダーD As String

        ''' <summary>
        ''' A non-blank value is shown in header slot 11 by the Shown handler and is copied to
        ''' gstrPrinterNm by subXml_to_項目Data.
        ''' </summary>
        Dim Xmlプリンター As String
    End Structure

    Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化処理を追加します。

    End Sub

    ''' <summary>
    ''' Writes the current operator, level and last CSV folder into the shared init settings before
    ''' psb共通終了 is called; for example operator 42 is stored as "00042". The folder is the one
    ''' subOutputMainCsv recorded after its last fully successful write.
    ''' </summary>
    Private Sub mFrmMT0230_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed

        'ＩＮＩファイルの担当者・担当レベルをセット（初期化）
        gobjCommDB.Xml初期設定.Xml担当者 = Format(glngIni担当者, "00000")
        gobjCommDB.Xml初期設定.Xml担当Level = Format(gintIni担当Level, "0")

        gobjCommDB.Xml初期設定.XmlCSV_WRITE_PATHLast = gstrIniCSV_WRITE_PATHLast

        Call gobjCommDB.psb共通終了()

        ' Only the owner closes the connection; when Load adopted a connection that was already
        ' open, mblnDBOpen is False and the connection stays open.
        If mblnDBOpen = True Then
            gobjCommDB.mcnnMate.Close()
        End If

        ' After these references are cleared, gFrmプリント範囲_Lost sees Nothing and returns immediately
        ' if the dialog raises that event again.
        gobjCommDB = Nothing
        gobjTenpo = Nothing
        gobjBumon = Nothing
        gobjTanto = Nothing
        gobjSystm = Nothing

        gobjSyohn = Nothing
        gobjKyaku = Nothing
        gobjSNAME = Nothing
        gFrmMs_Get = Nothing
        gFrm集計明細 = Nothing
        gFrm集計合計 = Nothing
        gFrmモニター明細 = Nothing
        gFrmプリント範囲 = Nothing

    End Sub

    ''' <summary>
    ''' Loads in a fixed order: common start, database connection, connection sharing, init
    ''' settings, screen definitions, system master, extra-name values and the empty main table.
    ''' Later steps read globals set by earlier ones, so reordering them breaks the chain.
    ''' </summary>
    Private Sub mFrmMT0230_Load(sender As Object, e As EventArgs) Handles Me.Load
        Dim i As Integer

        gstrVER = "Ver " & Me.ProductVersion
        gstrAPL_PATH = Application.StartupPath

        gobjCommDB.mstrPATH = gstrAPL_PATH

        ' End stops the program at once, so on this path and on the database path below neither
        ' Shown nor FormClosed runs.
        If gobjCommDB.pfc共通開始(Nothing) = False Then
            MsgBox("プログラム開始できませんでした。強制終了いたします。")
            End
        End If

        ' If no connection is open yet, the common object opens one and this form adopts it and
        ' records ownership; if one is already open, it is handed to the common object and
        ' ownership stays elsewhere.
        If mcnnMate.State = ConnectionState.Closed Then 'コネクションの状態=切断中の場合
            If gobjCommDB.pfcDBOpen() = False Then
                MsgBox("データベースに接続できませんでした。強制終了いたします。")
                End
            End If
            mcnnMate = gobjCommDB.mcnnMate
            mblnDBOpen = True
        Else
            '共通クラスのコネクションに接続
            gobjCommDB.mcnnMate = mcnnMate
            mblnDBOpen = False
        End If

        '共通クラスのコネクションを更新
        gobjTenpo.mcnnMate = gobjCommDB.mcnnMate
        ' Every helper object and subform gets the same connection object as gobjCommDB; this must
        ' come after the branch above, which is what sets gobjCommDB.mcnnMate in both cases.
        gobjBumon.mcnnMate = gobjCommDB.mcnnMate
        gobjTanto.mcnnMate = gobjCommDB.mcnnMate
        gobjSystm.mcnnMate = gobjCommDB.mcnnMate

        gobjSyohn.mcnnMate = gobjCommDB.mcnnMate
        gobjKyaku.mcnnMate = gobjCommDB.mcnnMate
        gobjSNAME.mcnnMate = gobjCommDB.mcnnMate
        gFrmMs_Get.mcnnMate = gobjCommDB.mcnnMate
        gFrm集計明細.gcnnMate = gobjCommDB.mcnnMate
        gFrm集計合計.gcnnMate = gobjCommDB.mcnnMate
        gFrmモニター明細.gcnnMate = gobjCommDB.mcnnMate
        gFrmプリント範囲.mcnnMate = gobjCommDB.mcnnMate

        gobjTenpo.mobjcommDB = gobjCommDB
        gobjBumon.mobjcommDB = gobjCommDB
        gobjTanto.mobjcommDB = gobjCommDB

        gobjSyohn.mobjcommDB = gobjCommDB
        gobjKyaku.mobjcommDB = gobjCommDB
        gobjSNAME.mobjcommDB = gobjCommDB
        gFrmプリント範囲.gobjCommDB = gobjCommDB

        ' Reads the system date and time into mintSYSDATE and mintSYSDATE_Time; the start date and
        ' time copied from them below are replaced by the local clock near the end of Load.
        Call gobjCommDB.pfcGetSysdate()

        'システム日付・時刻をグローバルエリアに格納
        gintSTART_Date = gobjCommDB.mintSYSDATE
        gintSTART_Time = gobjCommDB.mintSYSDATE_Time

        'ＩＮＩファイルの値を読み込み
        gintIni会社 = gobjCommDB.Xml初期設定.Xml会社

        ' Copies the init settings into globals that later methods read, for example gintIni処理店舗
        ' in the search conditions, the CSV paths in subOutputMainCsv and glngIni担当者 in the dialog
        ' header.
        gintIni店舗 = gobjCommDB.Xml初期設定.Xml店舗
        gstrIni名称 = gobjCommDB.Xml初期設定.Xml名称

        gintIni端末 = gobjCommDB.Xml初期設定.Xml端末
        gstrIni端末名称 = gobjCommDB.Xml初期設定.Xml端末名称
        glngIni担当者 = gobjCommDB.Xml初期設定.Xml担当者
        gintInt複数起動 = gobjCommDB.Xml初期設定.Xml複数起動
        gstrIniオラクル = gobjCommDB.Xml初期設定.Xmlオラクル
        gstrIniCSV_READ_PATH = gobjCommDB.Xml初期設定.XmlCSV_READ_PATH
        gstrIniCSV_READ_PATHLast = gobjCommDB.Xml初期設定.XmlCSV_READ_PATHLast
        gintIniCSV_READ_Last = gobjCommDB.Xml初期設定.XmlCSV_READ_Last
        gstrIniCSV_WRITE_PATH = gobjCommDB.Xml初期設定.XmlCSV_WRITE_PATH
        gstrIniCSV_WRITE_PATHLast = gobjCommDB.Xml初期設定.XmlCSV_WRITE_PATHLast
        gintIniCSV_WRITE_Last = gobjCommDB.Xml初期設定.XmlCSV_WRITE_Last

        gstrIniEXCEL_PATH = gobjCommDB.Xml初期設定.XmlEXCEL_PATH
        gstrIniPDF_PATH = gobjCommDB.Xml初期設定.XmlPDF_PATH
        gstrIniLOG_PATH = gobjCommDB.Xml初期設定.XmlLOG_PATH
        gstrIniLOG = gobjCommDB.Xml初期設定.XmlLOG

        gintIni端末Level = gobjCommDB.Xml初期設定.Xml端末Level
        gintIni担当Level = gobjCommDB.Xml初期設定.Xml担当Level 'ＩＮＩファイルの担当者レベル

        gintIniメンテMode = gobjCommDB.Xml初期設定.XmlメンテMode
        gblnIni実行chk = gobjCommDB.Xml初期設定.Xml実行チェック
        gintIniSuperPassWord = gobjCommDB.Xml初期設定.XmlSuperPassWord
        gintIniPrintNo = gobjCommDB.Xml初期設定.XmlPrintNo

        gintIni検索 = gobjCommDB.Xml初期設定.Xml検索
        gintIni処理店舗 = gobjCommDB.Xml初期設定.Xml処理店舗
        gstrIniプリンター = gobjCommDB.Xml初期設定.Xmlプリンター
        gintIni週開始曜日 = gobjCommDB.Xml初期設定.Xml週開始曜日
        gintIni下代表示 = gobjCommDB.Xml初期設定.Xml下代表示
        gintIniTotalPage = gobjCommDB.Xml初期設定.XmlTotalPage

        ' Must run before subXml_画面定義_Read, because subXml_to_項目Data splits mstrCommand as its
        ' last step.
        mstrCommand = Command()

        ' The definition arrays are filled here, in Load, so that the Shown handler can hand them
        ' to the dialog; if reading fails, the catch block closes the form.
        Call subXml_画面定義_Read()                             'ＸＭＬファイル読込

        'システムマスターから締日をグローバルエリアに格納
        Call gobjSystm.subシステム_Clear_All()
        ' System master row 0 is fetched for the configured company; its start-of-term and closing
        ' day become gint期首 and gint締日 and are later passed to gobj日付管理.
        gobjSystm.mudtSYSTM(0).mintKAISYA = gintIni会社
        Call gobjSystm.fncシステム_get()

        gint期首 = gobjSystm.mudtSYSTM(0).mintHAJIME
        gint締日 = gobjSystm.mudtSYSTM(0).mintSIME

        With gobjSystm
            i = 0
            ' The two address parts are trimmed and joined with no separator; for example "A " and
            ' " B" give "AB".
            gstrSysADDR = .mudtSYSTM(i).mstrADDR1.Trim & .mudtSYSTM(i).mstrADDR2.Trim
            gstrSysNM = .mudtSYSTM(i).mstrNM
            gstrSysTel = .mudtSYSTM(i).mstrTEL
        End With

        '----丸め処理と黒伝プログラムとの違い。規定値が違う------------------
        'ini初期化
        gintIniCYOUAI = 0
        'SNAMEから丸め処理情報を取得
        With gobjSNAME
            ' Both lookups use the key (company, 999, sub code) and change only the sub code. A
            ' value is taken only when fncその他名_get returns True, so on a miss gintIniCYOUAI stays
            ' 0 and gint数量少数桁 keeps whatever value it already held.
            .mudtSNAME(0).mintKAISYA = gintIni会社
            .mudtSNAME(0).mintMAIN = 999
            .mudtSNAME(0).mlngSUB = 28
            If .fncその他名_get() = True Then
                gintIniCYOUAI = .mudtSNAME(0).mdecVALUE1
            End If
            '数量少数桁も読み込んでおく
            .mudtSNAME(0).mlngSUB = 34
            If .fncその他名_get() = True Then
                gint数量少数桁 = .mudtSNAME(0).mdecVALUE1
            End If
        End With

        'ini初期化
        gintSyohnTenpoLock = 0
        ' The key fields are set again in full before this lookup. The lock value defaults to 0
        ' and is copied to gobjSyohn whether or not the lookup succeeds.
        With gobjSNAME
            .mudtSNAME(0).mintKAISYA = gintIni会社
            .mudtSNAME(0).mintMAIN = 999
            .mudtSNAME(0).mlngSUB = 40
            'SNAMEから売価変更店舗ロック情報を取得
            If .fncその他名_get() = True Then
                gintSyohnTenpoLock = .mudtSNAME(0).mdecVALUE1
            End If
        End With
        gobjSyohn.mintSyohnTenpoLock = gintSyohnTenpoLock

        ''週開始曜日と期首を日付管理クラスに引き渡す
        gobj日付管理.mint週開始 = gintIni週開始曜日
        ' The week start comes from the init settings; the start of term and closing day come from
        ' the system master read above.
        gobj日付管理.mint期首 = gint期首
        gobj日付管理.mint締日 = gint締日

        ' These assignments replace the database-time values set earlier, so from here on the
        ' start date and time follow the local clock, formatted as yyyyMMdd and HHmmss (9:05:03
        ' gives "090503").
        gintSTART_Date = Format(Now, "yyyyMMdd")
        gintSTART_Time = Format(Now, "HHmmss")

        ' Empties the product and customer tables held in globals before the dialog can use them.
        gdtbSyohn_H.Clear()
        gdtbKyaku_H.Clear()

        ' Defines the columns and key of gdtbMain once here, so that every later build only clears
        ' the rows.
        Call subDefinitionMainDataTable()

    End Sub

    ''' <summary>
    ''' Everything happens inside the With block. ShowDialog blocks until the dialog closes, and
    ''' Me.Close then raises FormClosed, so this form lives exactly as long as the dialog.
    ''' </summary>
    Private Sub FrmMT0230_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown

        Dim i As Integer

        ' The dialog's events are routed to this form's handlers: ShownGo and Disp_New_Go set
        ' focus, Out runs the function keys, and Lost and Got track focus changes.
        With gFrmプリント範囲
            'フォーカスＯｕｔ
            AddHandler .Frmプリント範囲_ShownGo,
            AddressOf Me.gFrmプリント範囲_ShownGo

            AddHandler .Frmプリント範囲_Disp_New_Go,
            AddressOf Me.gFrmプリント範囲_Disp_New_Go

            'ボタンClick
            AddHandler .Frmプリント範囲_Out,
            AddressOf Me.gFrmプリント範囲_Out
            'フォーカスＬｏｓｔ
            AddHandler .Frmプリント範囲_Lost,
            AddressOf Me.gFrmプリント範囲_Lost
            'フォーカスＧｏｔ
            AddHandler .Frmプリント範囲_Got,
            AddressOf Me.gFrmプリント範囲_Got


            ' The dialog gets the same definition file path this form read.
            .mstr画面定義_File = mstr画面定義_File 'ニューアルXMLファイル

            ' The dialog's command, check, radio and item arrays are set from the arrays that
            ' subXml_to_項目Data filled during Load.
            .gudtCommandData = New Frmプリント範囲.mFrmプリント範囲.Command項目(UBound(gudtCommandData) + 1) {}
            .gudtCommandData = gudtCommandData 'Ｃｏｍｍａｎｄ引き渡し
            .gudtチェックボックス項目Data = New Frmプリント範囲.mFrmプリント範囲.チェックボックス項目(UBound(gudtチェックボックス項目Data) + 1) {}
            .gudtチェックボックス項目Data = gudtチェックボックス項目Data 'チェックボックス項目
            .gudtラジオボックス項目Data = New Frmプリント範囲.mFrmプリント範囲.チェックボックス項目(UBound(gudtラジオボックス項目Data) + 1) {}
            .gudtラジオボックス項目Data = gudtラジオボックス項目Data 'ラジオボックス項目

            .gudt項目Data = New Frmプリント範囲.mFrmプリント範囲.項目(UBound(gudt項目Data) + 1) {}
            .gudt項目Data = gudt項目Data

            'ヘッダータイトル印字
            gHeaderTitle = gudt項目Data(0).mstrMemo1.TrimEnd() 'タイトル１
            ' The title comes from Memo1 of the title line (slot 0), trimmed at the end. The
            ' window text drops both half-width and full-width spaces and is prefixed with
            ' gstrPGMID, so "発注 集計表" becomes the program id followed by "発注集計表".
            .Text = gstrPGMID & Replace(Replace(gHeaderTitle, "　", ""), " ", "")

            Call .CntHP.mcntHP_Init() 'ヘッダー初期化
            .CntHP.mcntHP_NAME(0) = gHeaderTitle              'ヘッダータイトル
            .CntHP.mcntHP_NAME(1) = gstrName
            .CntHP.mcntHP_NAME(2) = gstrVER
            .CntHP.mcntHP_NAME(3) = "店舗番号:"
            .CntHP.mcntHP_NAME(4) = Format(gintIni店舗, "####0") '店舗番号
            .CntHP.mcntHP_NAME(5) = "端末番号:"
            .CntHP.mcntHP_NAME(6) = Format(gintIni端末, "####0") '端末番号
            .CntHP.mcntHP_NAME(7) = "担当者:"
            .CntHP.mcntHP_NAME(8) = Format(glngIni担当者, "####0") '担当者
            ' The printer name shows in the header only when it is not blank after Trim.
            If Len(mXml画面定義.Xmlプリンター.Trim()) > 0 Then 'プリンター設定の場合
                .CntHP.mcntHP_NAME(11) = mXml画面定義.Xmlプリンター
            End If
            Call .CntHP.mcntHP_Disp() 'ヘッダー表示

            'ファンクションキー初期化
            Call .CntFP.mcntFP_Init()
            'ファンクションキー設定
            .CntFP.mcntFPintF_FUNC(0) = True
            ' The array index is the key number. Keys 3, 9, 12, 13 and 17 start disabled here, and
            ' keys 13 and 17 carry the labels "F1 " and "F5 " with a trailing space.
            .CntFP.mcntFPintF_FUNC(1) = True
            .CntFP.mcntFPstrL_NAME(1) = "F1"
            .CntFP.mcntFPstrB_NAME(1) = "終了"
            .CntFP.mcntFPcolBColor(1) = Color.LightCoral
            .CntFP.mcntFPcolFColor(1) = Color.Black

            .CntFP.mcntFPintF_FUNC(3) = False
            .CntFP.mcntFPstrL_NAME(3) = "F3"
            .CntFP.mcntFPstrB_NAME(3) = "中止"
            .CntFP.mcntFPcolBColor(3) = Color.LightPink
            .CntFP.mcntFPcolFColor(3) = Color.Red

            .CntFP.mcntFPintF_FUNC(5) = True
            .CntFP.mcntFPstrL_NAME(5) = "F5"
            .CntFP.mcntFPstrB_NAME(5) = "表示"
            .CntFP.mcntFPcolBColor(5) = gcolB表示
            .CntFP.mcntFPcolFColor(5) = gcolF表示

            .CntFP.mcntFPintF_FUNC(6) = True
            .CntFP.mcntFPstrL_NAME(6) = "F6"
            .CntFP.mcntFPstrB_NAME(6) = "即印字"
            .CntFP.mcntFPcolBColor(6) = gcolB即印字
            .CntFP.mcntFPcolFColor(6) = gcolF即印字

            .CntFP.mcntFPintF_FUNC(7) = True
            .CntFP.mcntFPstrL_NAME(7) = "F7"
            .CntFP.mcntFPstrB_NAME(7) = "ＰＤＦ"
            .CntFP.mcntFPcolBColor(7) = gcolBＰＤＦ
            .CntFP.mcntFPcolFColor(7) = gcolFＰＤＦ

            .CntFP.mcntFPintF_FUNC(8) = True
            .CntFP.mcntFPstrL_NAME(8) = "F8"
            .CntFP.mcntFPstrB_NAME(8) = "ＣＳＶ"
            .CntFP.mcntFPcolBColor(8) = gcolBＣＳＶ
            .CntFP.mcntFPcolFColor(8) = gcolFＣＳＶ

            .CntFP.mcntFPintF_FUNC(9) = False
            .CntFP.mcntFPstrL_NAME(9) = "F9"
            .CntFP.mcntFPstrB_NAME(9) = "再分析"
            .CntFP.mcntFPcolBColor(9) = gcolBＣＳＶ
            .CntFP.mcntFPcolFColor(9) = gcolFＣＳＶ

            .CntFP.mcntFPintF_FUNC(12) = False
            .CntFP.mcntFPstrL_NAME(12) = "F12"
            .CntFP.mcntFPstrB_NAME(12) = "実行"
            .CntFP.mcntFPcolBColor(12) = Color.White
            .CntFP.mcntFPcolFColor(12) = Color.Black

            .CntFP.mcntFPintF_FUNC(13) = False
            .CntFP.mcntFPstrL_NAME(13) = "F1 "
            .CntFP.mcntFPstrB_NAME(13) = "担当者"
            .CntFP.mcntFPcolBColor(13) = Color.LightGray
            .CntFP.mcntFPcolFColor(13) = Color.Black

            .CntFP.mcntFPintF_FUNC(17) = False
            .CntFP.mcntFPstrL_NAME(17) = "F5 "
            .CntFP.mcntFPstrB_NAME(17) = "設定"
            .CntFP.mcntFPcolBColor(17) = Color.LightGray
            .CntFP.mcntFPcolFColor(17) = Color.Black

            ' Copies the enabled state of keys 1 to 24 into the dialog's Fkey array; the
            ' assignments after this turn 3, 13 and 17 on, keep 12 off, and subFkey_Function then
            ' applies the result.
            For i = 1 To 24
                .Fkey(i) = .CntFP.mcntFPintF_FUNC(i)
            Next

            Call .CntFP.cntsubFP_Disp(1) 'ファンクションキー表示

            .mblnChk_Cancel = False

            ' Re-renders the operator with zero padding, replacing the "####0" text set above; 42
            ' changes from "42" to "00042".
            .CntHP.mcntHP_NAME(8) = Format(glngIni担当者, "00000") '担当者
            Call .CntHP.mcntHP_Disp() 'ヘッダー表示

            .Fkey(1) = True
            .Fkey(3) = True
            .Fkey(5) = True
            .Fkey(6) = True
            .Fkey(7) = True
            .Fkey(8) = True
            .Fkey(12) = False
            .Fkey(13) = True
            .Fkey(17) = True

            Call .subFkey_Function()
            ' Runs after the arrays have been handed over; it reads gudtCommandData(1), which was
            ' filled during Load.
            Call subCommand_処理() 'コマンド処理

            ' Screen defaults: both ends of the order date are today in yyyyMMdd form, the first
            ' three options of check group 1 are ticked, and option 1 is chosen in radio groups 1
            ' and 3. They are written into the dialog's arrays just before it opens.
            .gudt項目Data(C_日付).mlngInitFrom = Format(Now, "yyyyMMdd")
            .gudt項目Data(C_日付).mlngInitTo = Format(Now, "yyyyMMdd")
            .gudtチェックボックス項目Data(C_チェック1).mblnchkNm1_Chk = True
            .gudtチェックボックス項目Data(C_チェック1).mblnchkNm2_Chk = True
            .gudtチェックボックス項目Data(C_チェック1).mblnchkNm3_Chk = True
            .gudtラジオボックス項目Data(C_ラジオ1).mblnchkNm1_Chk = True
            .gudtラジオボックス項目Data(C_ラジオ3).mblnchkNm1_Chk = True
            .gblnSNAME_Home_get = True
            .ShowDialog()

            Me.Close()

        End With

    End Sub
    ''' <summary>
    ''' Turns the first comma-separated command-line part into gint処理タイプ: "2,ABC" gives 2, an empty
    ''' part gives 0, and non-numeric text such as "X" also gives 0 through Val.
    ''' </summary>
    Private Sub subCommand_処理()
        If gudtCommandData(1).mstrConnand = "" Then
            gint処理タイプ = 0
        Else
            gint処理タイプ = Val(gudtCommandData(1).mstrConnand)
        End If

    End Sub

    ''' <summary>
    ''' Builds the report data in three visible steps on a four-step progress bar: it clears
    ''' gdtbMain, runs the detail query through gFrmモニター明細, sums the result into gdtbMain, and sorts
    ''' it. The final row count ends up in mdecRec_Cnt.
    ''' </summary>
    Private Sub subCreatePrintData()
        Dim strSort1 As String = ""

        With gFrmプリント範囲

            .CntFP.mcntFPintPbar(0) = 4
            .CntFP.mcntFPintPbar(1) = 1
            Call .CntFP.cntsubFP_Disp(6)

            If gobjCommDB.FncGET_MSG(37, 37) = True Then
                .CntFP.mcntFPstrMsg = gobjCommDB.mstrMsg_1
            End If
            Call .CntFP.cntsubFP_Disp(5)

            'ﾜｰｸe印書きのために作り直す
            gdtbMain.Clear()
            ' The rows must be cleared before each build, because subUpdateMainDataTableRow adds
            ' to existing rows and a second key press would otherwise double the totals.
            mdecRec_Cnt = 0
            'ファンクションキー設定
            .CntFP.mcntFPintPbar(1) = 2
            Call .CntFP.cntsubFP_Disp(6)


            'ここでフォーム表示　商品画面表示
            With gFrmモニター明細
                ' subPara_new resets the query parameters first, so every flag and range below is
                ' set fresh for each build.
                Call .subPara_new() '［当日発注］パラメータ初期化
                .gintBaraType = 0

                .gintTABLE = 33

                .gblnGeT明細 = True '取引明細取得
                .gblnGet合計 = False '合計取得する？
                .gblnFrmDisp = True '固定検索か？
                .gblnSort = False

                ' Order-by ranks 1 and 2 go on parameter slots 3 and 10, the same slots the store
                ' and product filters use in subMakeSearchConditionMonitor.
                .gPara基本(3).intOrderBy = 1
                ''最大値問題解決策
                .gPara基本(10).intOrderBy = 2
                .gPara取得M(3).blnGetFlag = True
                .gPara取得M(13).blnGetFlag = True
                .gPara取得M(2).blnGetFlag = True
                .gPara取得M(18).blnGetFlag = True
                .gPara取得M(20).blnGetFlag = True

                ' The filter must be written into the form's parameters before ShowDialog runs the
                ' query; the result table gdtbOutTableM is read only after the dialog returns.
                Call subMakeSearchCondition(SearchDataType.MONITOR)
                Call .ShowDialog()

                '一覧表の場合
                gDBTableM = .gdtbOutTableM
            End With

            ' Sums each query row into gdtbMain by store, supplier, department and JAN; see
            ' subMakeMainDataTableRow.
            Call subMakeMainDataTable()

            .CntFP.mcntFPintPbar(1) = 3
            Call .CntFP.cntsubFP_Disp(6)

            '印刷データ作成
            strSort1 = "TENPO,SIIRE,BUMON,JAN"
            ' Sorts gdtbMain using the key list, given in the same column order as the primary
            ' key.
            Call gsubSortDataTable(strSort1, gdtbMain) 'データテーブルに制テーブルを
            mdecRec_Cnt = gdtbMain.Rows.Count

            ' With zero rows, the shown message is followed by focus returning to the store From
            ' box if it is enabled, or else to the order date From box. The progress bar is reset,
            ' and mdecRec_Cnt stays 0, so the callers skip output.
            If mdecRec_Cnt = 0 Then
                With gobjCommDB
                    If .FncGET_MSG(15, 15) Then
                        MsgBox(.mstrMsg_1)
                    End If
                End With
                '未入力　前に戻る
                If .txt店舗From.Enabled = True Then
                    .txt店舗From.Focus()

                Else
                    .txt日付From.Focus()

                End If
                .CntFP.mcntFPintPbar(1) = 0
                Call .CntFP.cntsubFP_Disp(6)
            End If

            .CntFP.mcntFPstrMsg = ""
            Call .CntFP.cntsubFP_Disp(5)

        End With

    End Sub

    ''' <summary>
    ''' Reset removes the existing columns and constraints, so the table can be redefined from
    ''' scratch. The four key columns form a composite primary key, which lets
    ''' subMakeMainDataTableRow find an existing summary row with Rows.Find.
    ''' </summary>
    Private Sub subDefinitionMainDataTable()

        gdtbMain.Reset()
        gdtbMain.Clear()

        ' Four slots, 0 to 3. Their order TENPO, SIIRE, BUMON, JAN must match the value order in
        ' dataT in subMakeMainDataTableRow, because Find matches key values by position.
        Dim dclKeys(3) As DataColumn    '主キー

        dclKeys(0) = gdtbMain.Columns.Add("TENPO", GetType(Integer))            '店舗
        gdtbMain.Columns("TENPO").DefaultValue = 0
        dclKeys(1) = gdtbMain.Columns.Add("SIIRE", GetType(Integer))            '仕入コード
        gdtbMain.Columns("SIIRE").DefaultValue = 0
        dclKeys(2) = gdtbMain.Columns.Add("BUMON", GetType(Integer))            '部門コード
        gdtbMain.Columns("BUMON").DefaultValue = 0
        dclKeys(3) = gdtbMain.Columns.Add("JAN", GetType(Long))            'jan
        gdtbMain.Columns("JAN").DefaultValue = 0
        gdtbMain.PrimaryKey = dclKeys

        gdtbMain.Columns.Add("TENPO_NM", GetType(String))       '店名
        gdtbMain.Columns("TENPO_NM").DefaultValue = ""
        gdtbMain.Columns.Add("SIIRE_NM", GetType(String))       '仕入先名
        gdtbMain.Columns("SIIRE_NM").DefaultValue = ""
        gdtbMain.Columns.Add("SYOHN_NM", GetType(String))       '商品名
        gdtbMain.Columns("SYOHN_NM").DefaultValue = ""

        gdtbMain.Columns.Add("HINBAN", GetType(String))     '品番
        gdtbMain.Columns("HINBAN").DefaultValue = ""
        ' The 0 defaults for UKIN and KOSU are needed because subInsertMainDataTableRow adds to a
        ' new row before it is added to the table; CDec of a DBNull value would throw.
        gdtbMain.Columns.Add("UKIN", GetType(Decimal))      '仕入額
        gdtbMain.Columns("UKIN").DefaultValue = 0
        gdtbMain.Columns.Add("KOSU", GetType(Decimal))      '数量
        gdtbMain.Columns("KOSU").DefaultValue = 0

    End Sub

    ''' <summary>
    ''' Reads the definition file if it exists; otherwise it writes defaults and parses those.
    ''' </summary>
    Private Sub subXml_画面定義_Read()

        ' For example, a startup folder S gives S\INI\MT0230_発注集計表.xml.
        mstrXml画面定義_File = gstrAPL_PATH & mstr画面定義_File

        If System.IO.File.Exists(mstrXml画面定義_File) Then

            Dim myxmlreader As New StreamReader(mstrXml画面定義_File, Shift_JIS)

            ' The Try covers both deserialization and subXml_to_項目Data, so a malformed line with
            ' too few parts or a non-number in a numeric field also lands in the catch block, and
            ' the form is closed without the arrays being filled.
            Try
                mXml画面定義 = CType(serializer.Deserialize(myxmlreader), XmlData)
                myxmlreader.Close()

                Call subXml_to_項目Data()

            Catch

                With gobjCommDB
                    If .FncGET_MSG(90, 90) Then
                        MsgBox(.mstrMsg_1)
                    End If
                End With
                myxmlreader.Close()
                ' Closing the form from inside Load ends the run after the message is shown.
                Me.Close()
            End Try

        Else

            ' The defaults are written to disk first and then parsed from the in-memory structure;
            ' this path is outside any Try.
            Call subXML_NoFile()

            Call subXml_to_項目Data()
        End If


    End Sub
    ''' <summary>
    ''' Fills every line with built-in defaults and saves them. Worked example, the store line: Flag
    ''' "0001" becomes 1, ToTxtFlag "000000001" becomes 1, InitFrom 0, InitTo "0000000099999"
    ''' becomes 99999, maximum bytes 5, and Memo1 holds the prompt text.
    ''' </summary>
    Private Sub subXML_NoFile()
        mXml画面定義.Xml名称 = _
            "Dummy,Name           ,Flag,Key,PosX,PosY,Inde," & _
            "Tabs,Home,Order,Note,NoteContents          ," & _
            "ToTxtFlag,InitFrom,     InitTo       ,NnsMaxByte," & _
            "CopyFlag,Memo1                                                      ," & _
            "Meno2             ,"
        mXml画面定義.Xmlタイトル = "Dummy,           ,0001,000,0000,0000,0000,0000,0999,00000,0000,                      ,000000000,0000000000000,0000000000000,0000000000,00000000,発注集計表                                                 ,                  ,"
        mXml画面定義.Xml店舗 = "Dummy,店舗コード*:   ,0001,003,0220,0100,0001,0001,0003,00000,0000,店舗                  ,000000001,0000000000000,0000000099999,0000000005,00000001,店舗を設定してください。　０－９９９９９                   ,                  ,"
        mXml画面定義.Xml年月 = "Dummy,基準年月*:     ,0000,000,0220,0150,0000,0000,0900,00000,0002,年月                  ,000000001,0000000000000,0000000999999,0000000008,00000000,年月を設定してください。                                   ,                  ,"
        mXml画面定義.Xml日付 = "Dummy,発注日付*:     ,0001,001,0220,0150,0002,0001,0900,00000,0002,日付                  ,000000001,0000000000000,0000099999999,0000000010,00000001,発注日付を設定してください。                                   ,                  ,"
        mXml画面定義.Xml大分類 = "Dummy,大分類*:     ,0000,004,0220,0215,0000,0000,0007,00000,0000,大分類                ,000000001,0000000000000,0000000009999,0000000004,00000001,大分類を設定してください。　０－９９９９                   ,                  ,"
        mXml画面定義.Xml分類 = "Dummy,分類*:         ,0000,005,0220,0200,0000,0000,0006,00000,0000,分類                  ,000000001,0000000000000,0000000009999,0000000004,00000001,分類を設定してください。　０－９９９９                     ,                  ,"
        mXml画面定義.Xml部門 = "Dummy,部門*:      　 ,0001,006,0220,0260,0005,0001,0005,00000,0000,部門                  ,000000001,0000000000000,0000000009999,0000000004,00000001,部門を設定してください。　０－９９９９                     ,                  ,"
        mXml画面定義.Xml仕入先 = "Dummy,発注先*:     ,0001,007,0220,0210,0004,0001,0008,00000,0000,発注先                ,000000001,0000000000000,0000000999999,0000000006,00000001,発注先を設定してください。　０－９９９９９９               ,                  ,"
        mXml画面定義.Xmlメーカー = "Dummy,メーカー*: ,0000,008,0220,0350,0000,0000,0009,00000,0000,メーカー              ,000000001,0000000000000,0000999999999,0000000009,00000001,メーカーを設定してください。　０－９９９９９９９９９       ,                  ,"
        mXml画面定義.Xml商品 = "Dummy,商品*:         ,0000,010,0220,0415,0000,0000,0101,00000,0000,商品　　              ,000000001,0000000000000,9999999999999,0000000013,00000001,商品を設定してください。　０－９９９９９９９９９           ,                  ,"
        mXml画面定義.Xml得意先 = "Dummy,顧客*:       ,0000,012,0220,0210,0000,0000,0022,00000,0000,得意先　              ,000000001,0000000000001,9999999999999,0000000005,00000001,得意先を設定してください。　０－９９９９９９９９９         ,                  ,"
        mXml画面定義.Xml担当者 = "Dummy,担当者*:   　,0000,011,0220,0350,0000,0000,0014,00000,0000,担当者　　            ,000000001,0000000000000,9999999999999,0000000013,00000001,担当者を設定してください。　０－９９９９９９９９９         ,                  ,"
        mXml画面定義.Xmlクラス = "Dummy,クラス*:   　,0000,009,0220,0498,0000,0000,0023,00000,0000,クラス　　            ,000000001,0000000000000,0000000009999,0000000004,00000001,クラスを設定してください。　０－９９９９                   ,                  ,"
        mXml画面定義.Xml委託 = "Dummy,特売区分 :     ,0000,019,0220,0340,0007,0001,0999,00000,0001,0:通常 1:特売         ,000000001,0000000000000,0000000000001,0000000002,00000000,特売区分を設定してください　０－９９。　             　　　,                  ,"
        mXml画面定義.Xmlレポート = "Dummy,伝票番号 : ,0001,015,0220,0310,0006,0001,0999,00000,0000,伝票番号              ,000000001,000000000000 ,0000009999999,0000000008,00000000,対象伝票番号を設定してください。　０－９９９９９９９９  　　       ,                  ,"
        mXml画面定義.Xmlレジ = "Dummy,レジ番号 :     ,0000,020,0220,0430,0000,0000,0999,00000,0000,レジ番号　            ,000000001,0000000000000,0000000009999,0000000004,00000001,レジ番号を設定してください。　０－９９９９  　　      　　 ,                  ,"
        ' The part-number line has blanks as its initial From and "zzz…" as its To; they parse
        ' only because sub各項目定義変換処理 keeps them as strings for C_品番.
        mXml画面定義.Xml品番 = "Dummy,品番*: 　　　　,0000,021,0220,0436,0000,0000,0030,00000,0000,品番番号　            ,000000001,           ,zzzzzzzzzzzzzzz,0000000015,00000001,品番を設定してください。　　　　　　　　　　　　     　　  ,                  ,"
        mXml画面定義.Xmlカラー = "Dummy,会社*:   　　,0000,021,0220,0220,0000,0000,1391,00000,0000,会社　　　            ,000000001,0000000000000,0000000009999,0000000003,00000001,会社番号を設定してください。　　　　　　　　　　　　     ,                  ,"
        mXml画面定義.Xmlサイズ = "Dummy,船名*:   　　,0000,021,0220,0270,0000,0000,1392,00000,0000,船名　                ,000000001,0000000000000,0000000009999,0000000003,00000001,船名番号を設定してください。　　　　　　　　　　　　     ,                  ,"
        mXml画面定義.Xml季節 = "Dummy,部署*:     　　,0000,021,0220,0320,0000,0000,1393,00000,0000,部署　　              ,000000001,0000000000000,0000000009999,0000000001,00000001,部署番号を設定してください。　　　　　　　　　　　　   ,                  ,"
        mXml画面定義.Xml年月日 = "Dummy,  納入日付*: ,0001,001,0220,0180,0003,0001,0900,00000,0002,年月日                ,000000001,0000000000000,0000099999999,0000000010,00000000,納入日付を設定してください。                                 ,                  ,"
        mXml画面定義.Xml年月日２ = "Dummy,売上期間*: ,0000,001,0220,0265,0000,0000,0900,00000,0002,年月日                ,000000001,0000000000000,0000099999999,0000000008,00000000,売上対象期間を設定してください。                                 ,                  ,"
        mXml画面定義.Xml年月日３ = "Dummy,年月日３*: ,0000,001,0220,0486,0000,0000,0900,00000,0002,年月日                ,000000001,0000000000000,0000099999999,0000000008,00000000,年月日を設定してください。                                 ,                  ,"
        mXml画面定義.Xml年月日４ = "Dummy,年月日４*: ,0000,001,0220,0536,0000,0000,0900,00000,0002,年月日                ,000000001,0000000000000,0000099999999,0000000008,00000000,年月日を設定してください。                                 ,                  ,"
        mXml画面定義.Xmlチェック1 = "Dummy,0,発注区分  　,220,400,590,050,1,100,020,伝票  　　,1,250,020,ＪＣＡ　  ,1,400,020,ＦＡＸ　　,0,788,024,box4    　　,0,588,024,box5    ,0,588,024,box6            ,0,588,014,box7,0,588,014,box8,"

        mXml画面定義.Xmlチェック2 = "Dummy,0,０を印字する,220,450,590,050,1,100,020,数量０を印字する,0,388,024,店舗合計,0,588,024,box3  ,0,788,024,box4    ,0,588,024,box5    ,0,588,024,box6    ,0,588,014,box7,0,588,014,box8,"
        mXml画面定義.Xmlラジオ1 = "　Dummy,0,対象明細　　,220,460,590,050,1,100,020,全明細  　,1,250,020,納入明細  ,1,400,020,欠品明細　,0,040,105,仕入額  　　,0,040,130,在庫数　,0,040,155,在庫額　        ,0,040,180,粗利益率,0,040,205,粗利益額,"
        mXml画面定義.Xmlラジオ2 = "　Dummy,0,集計タイプ  ,120,520,800,050,1,100,020,伝票(明細),1,250,020,伝票(合計),1,400,020,発注(明細),1,550,020,発注(合計),0,040,200,年　次  ,0,040,240,期間指定        ,0,588,014,box7,0,588,014,box8,"
        mXml画面定義.Xmlラジオ3 = "　Dummy,0,集計タイプ  ,120,520,800,050,1,100,020,店舗(伝票),1,250,020,店舗(商品),1,400,020,発注(伝票),1,550,020,発注(商品),0,040,200,年　次  ,0,040,240,期間指定        ,0,588,014,box7,0,588,014,box8,"

        ' Line A is the printed-report header; line B, parsed into slot C_ヘッダー2, supplies the ten
        ' CSV column titles written by fncWriteCsvTitle.
        mXml画面定義.Xml帳票ヘッダーA = "帳表 ,仕入先,仕入先名,部門,商品コード,商品名,品番,売価,発注数量,,,,,,,,,,,,,,,,,,,,,,,,,"
        '発注集計表 - 2015/09/18

        mXml画面定義.Xml帳票ヘッダーB = "CSV  ,店舗,店舗名,仕入先,仕入先名,部門,商品コード,商品名,品番,売価,発注数量,,,,,,,,,,,,,,,,,,,,,,,"
        mXml画面定義.Xml帳票ヘッダーC = "Dummy,店舗,発注先,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,"
        mXml画面定義.Xml帳票ヘッダーD = "Dummy,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,"


        mXml画面定義.Xmlプリンター = "" 'サンプル設定

        'XML書き込み
        Dim myXmlWriter As New StreamWriter(mstrXml画面定義_File, False, Shift_JIS)
        ' The writer is opened with append False, so any existing file is overwritten; from the
        ' next start on, Load reads this file instead of using the defaults.
        serializer.Serialize(myXmlWriter, mXml画面定義)
        myXmlWriter.Close()

    End Sub
    ''' <summary>
    ''' Splits each definition line on commas and stores it in its array slot through the C_
    ''' constants. mintHome of slot 0 is set to 14 first, but parsing the title line then stores
    ''' that line's Home field in its place ("0999" gives 999).
    ''' </summary>
    Private Sub subXml_to_項目Data()

        Dim strTemp() As String

        gudt項目Data(0).mintHome = 14

        strTemp = Split(mXml画面定義.Xmlタイトル, ",")   'データを「,」単位に分割する
        Call sub各項目定義変換処理(strTemp, 0)

        strTemp = Split(mXml画面定義.Xml店舗, ",")   'データを「,」単位に分割する
        Call sub各項目定義変換処理(strTemp, C_店舗)

        strTemp = Split(mXml画面定義.Xml年月, ",")   'データを「,」単位に分割する
        Call sub各項目定義変換処理(strTemp, C_年月)

        strTemp = Split(mXml画面定義.Xml日付, ",")   'データを「,」単位に分割する
        Call sub各項目定義変換処理(strTemp, C_日付)

        strTemp = Split(mXml画面定義.Xml大分類, ",")   'データを「,」単位に分割する
        Call sub各項目定義変換処理(strTemp, C_大分)

        strTemp = Split(mXml画面定義.Xml分類, ",")   'データを「,」単位に分割する
        Call sub各項目定義変換処理(strTemp, C_分類)

        strTemp = Split(mXml画面定義.Xml部門, ",")   'データを「,」単位に分割する
        Call sub各項目定義変換処理(strTemp, C_部門)

        strTemp = Split(mXml画面定義.Xml仕入先, ",")   'データを「,」単位に分割する
        Call sub各項目定義変換処理(strTemp, C_仕入先)

        strTemp = Split(mXml画面定義.Xmlメーカー, ",")   'データを「,」単位に分割する
        Call sub各項目定義変換処理(strTemp, C_メーカー)

        strTemp = Split(mXml画面定義.Xml商品, ",")   'データを「,」単位に分割する
        Call sub各項目定義変換処理(strTemp, C_商品)

        strTemp = Split(mXml画面定義.Xml得意先, ",")   'データを「,」単位に分割する
        Call sub各項目定義変換処理(strTemp, C_得意先)

        strTemp = Split(mXml画面定義.Xml担当者, ",")   'データを「,」単位に分割する
        Call sub各項目定義変換処理(strTemp, C_担当者)

        strTemp = Split(mXml画面定義.Xmlクラス, ",")   'データを「,」単位に分割する
        Call sub各項目定義変換処理(strTemp, C_クラス)

        strTemp = Split(mXml画面定義.Xml委託, ",")   'データを「,」単位に分割する
        Call sub各項目定義変換処理(strTemp, C_委託)

        strTemp = Split(mXml画面定義.Xmlレポート, ",")   'データを「,」単位に分割する
        Call sub各項目定義変換処理(strTemp, C_レポート)

        strTemp = Split(mXml画面定義.Xmlレジ, ",")   'データを「,」単位に分割する
        Call sub各項目定義変換処理(strTemp, C_レジ)

        strTemp = Split(mXml画面定義.Xml品番, ",")   'データを「,」単位に分割する
        Call sub各項目定義変換処理(strTemp, C_品番)

        strTemp = Split(mXml画面定義.Xmlカラー, ",")   'データを「,」単位に分割する
        Call sub各項目定義変換処理(strTemp, C_カラー)

        strTemp = Split(mXml画面定義.Xmlサイズ, ",")   'データを「,」単位に分割する
        Call sub各項目定義変換処理(strTemp, C_サイズ)

        strTemp = Split(mXml画面定義.Xml季節, ",")   'データを「,」単位に分割する
        Call sub各項目定義変換処理(strTemp, C_季節)

        strTemp = Split(mXml画面定義.Xml年月日, ",")   'データを「,」単位に分割する
        Call sub各項目定義変換処理(strTemp, C_年月日)

        strTemp = Split(mXml画面定義.Xml年月日２, ",")   'データを「,」単位に分割する
        Call sub各項目定義変換処理(strTemp, C_年月日２)

        strTemp = Split(mXml画面定義.Xml年月日３, ",")   'データを「,」単位に分割する
        Call sub各項目定義変換処理(strTemp, C_年月日３)

        strTemp = Split(mXml画面定義.Xml年月日４, ",")   'データを「,」単位に分割する
        Call sub各項目定義変換処理(strTemp, C_年月日４)

        strTemp = Split(mXml画面定義.Xmlチェック1, ",")
        Call subチェックボックス定義変換処理(strTemp, C_チェック1)

        strTemp = Split(mXml画面定義.Xmlチェック2, ",")
        Call subチェックボックス定義変換処理(strTemp, C_チェック2)

        strTemp = Split(mXml画面定義.Xmlラジオ1, ",")
        Call subラジオボックス定義変換処理(strTemp, C_ラジオ1)

        strTemp = Split(mXml画面定義.Xmlラジオ2, ",")
        Call subラジオボックス定義変換処理(strTemp, C_ラジオ2)

        strTemp = Split(mXml画面定義.Xmlラジオ3, ",")
        Call subラジオボックス定義変換処理(strTemp, C_ラジオ3)

        strTemp = Split(mXml画面定義.Xml帳票ヘッダーA, ",")   'データを「,」単位に分割する
        Call sub帳票ヘッダー項目定義変換処理(strTemp, C_ヘッダー1)
        strTemp = Split(mXml画面定義.Xml帳票ヘッダーB, ",")   'データを「,」単位に分割する
        Call sub帳票ヘッダー項目定義変換処理(strTemp, C_ヘッダー2)
        strTemp = Split(mXml画面定義.Xml帳票ヘッダーC, ",")   'データを「,」単位に分割する
        Call sub帳票ヘッダー項目定義変換処理(strTemp, C_ヘッダー3)
        strTemp = Split(mXml画面定義.Xml帳票ヘッダーD, ",")   'データを「,」単位に分割する
        Call sub帳票ヘッダー項目定義変換処理(strTemp, C_ヘッダー4)

        'プリンタ名記憶
        gstrPrinterNm = mXml画面定義.Xmlプリンター

        ' A command line with no commas yields one part, so only gudtCommandData(1) is filled.
        strTemp = Split(mstrCommand, ",")
        Call subＣｏｍｍａｎｄ項目定義変換処理(strTemp)

    End Sub
    ''' <summary>
    ''' Maps fields by position: numeric text converts implicitly ("020" gives 20), the flag texts
    ''' "1" and "0" convert to True and False, and captions are trimmed. The group name at index 2
    ''' is stored untrimmed.
    ''' </summary>
    Private Sub subチェックボックス定義変換処理(ByVal strData() As String, ByVal intI As Integer)

        With gudtチェックボックス項目Data(intI)
            .mintFlag = strData(1) '有効フラグ
            .mstrGbxNm = strData(2)
            .mintLocationX = strData(3) 'Ｘ座標位置
            .mintLocationY = strData(4) 'Ｙ座標位置
            .mintSizeWidth = strData(5) '幅指定
            .mintSizeHeight = strData(6) '高さ指定

            .mblnchkNm1Flag = strData(7) 'チェック１有効フラグ
            .mintchkNm1_X = strData(8) 'チェック１ Ｘ座標位置
            .mintchkNm1_Y = strData(9) 'チェック１ Ｙ座標位置
            .mstrchkNm1 = strData(10).Trim 'チェック１名称指定

            .mblnchkNm2Flag = strData(11) 'チェック２有効フラグ
            .mintchkNm2_X = strData(12) 'チェック２ Ｘ座標位置
            .mintchkNm2_Y = strData(13) 'チェック２ Ｙ座標位置
            .mstrchkNm2 = strData(14).Trim() 'チェック２名称指定

            .mblnchkNm3Flag = strData(15) 'チェック３有効フラグ
            .mintchkNm3_X = strData(16) 'チェック３ Ｘ座標位置
            .mintchkNm3_Y = strData(17) 'チェック３ Ｙ座標位置
            .mstrchkNm3 = strData(18).Trim() 'チェック3名称指定

            .mblnchkNm4Flag = strData(19) 'チェック4有効フラグ
            .mintchkNm4_X = strData(20) 'チェック4 Ｘ座標位置
            .mintchkNm4_Y = strData(21) 'チェック4 Ｙ座標位置
            .mstrchkNm4 = strData(22).Trim() 'チェック4名称指定

            .mblnchkNm5Flag = strData(23) 'チェック5有効フラグ
            .mintchkNm5_X = strData(24) 'チェック5 Ｘ座標位置
            .mintchkNm5_Y = strData(25) 'チェック5 Ｙ座標位置
            .mstrchkNm5 = strData(26).Trim() 'チェック5名称指定

            .mblnchkNm6Flag = strData(27) 'チェック6有効フラグ
            .mintchkNm6_X = strData(28) 'チェック6 Ｘ座標位置
            .mintchkNm6_Y = strData(29) 'チェック6 Ｙ座標位置
            .mstrchkNm6 = strData(30).Trim() 'チェック6名称指定

            .mblnchkNm7Flag = strData(31) 'チェック7有効フラグ
            .mintchkNm7_X = strData(32) 'チェック7 Ｘ座標位置
            .mintchkNm7_Y = strData(33) 'チェック7 Ｙ座標位置
            .mstrchkNm7 = strData(34).Trim() 'チェック7名称指定

            .mblnchkNm8Flag = strData(35) 'チェック8有効フラグ
            .mintchkNm8_X = strData(36) 'チェック8 Ｘ座標位置
            .mintchkNm8_Y = strData(37) 'チェック8 Ｙ座標位置
            .mstrchkNm8 = strData(38).Trim() 'チェック8名称指定
        End With

    End Sub
    ''' <summary>
    ''' Same positional layout as the check-box parser, but it writes into the radio array.
    ''' </summary>
    Private Sub subラジオボックス定義変換処理(ByVal strData() As String, ByVal intI As Integer)

        With gudtラジオボックス項目Data(intI)
            .mintFlag = strData(1) '有効フラグ
            .mstrGbxNm = strData(2)
            .mintLocationX = strData(3) 'Ｘ座標位置
            .mintLocationY = strData(4) 'Ｙ座標位置
            .mintSizeWidth = strData(5) '幅指定
            .mintSizeHeight = strData(6) '高さ指定

            .mblnchkNm1Flag = strData(7) 'チェック１有効フラグ
            .mintchkNm1_X = strData(8) 'チェック１ Ｘ座標位置
            .mintchkNm1_Y = strData(9) 'チェック１ Ｙ座標位置
            .mstrchkNm1 = strData(10).Trim 'チェック１名称指定

            .mblnchkNm2Flag = strData(11) 'チェック２有効フラグ
            .mintchkNm2_X = strData(12) 'チェック２ Ｘ座標位置
            .mintchkNm2_Y = strData(13) 'チェック２ Ｙ座標位置
            .mstrchkNm2 = strData(14).Trim() 'チェック２名称指定

            .mblnchkNm3Flag = strData(15) 'チェック３有効フラグ
            .mintchkNm3_X = strData(16) 'チェック３ Ｘ座標位置
            .mintchkNm3_Y = strData(17) 'チェック３ Ｙ座標位置
            .mstrchkNm3 = strData(18).Trim() 'チェック3名称指定

            .mblnchkNm4Flag = strData(19) 'チェック4有効フラグ
            .mintchkNm4_X = strData(20) 'チェック4 Ｘ座標位置
            .mintchkNm4_Y = strData(21) 'チェック4 Ｙ座標位置
            .mstrchkNm4 = strData(22).Trim() 'チェック4名称指定

            .mblnchkNm5Flag = strData(23) 'チェック5有効フラグ
            .mintchkNm5_X = strData(24) 'チェック5 Ｘ座標位置
            .mintchkNm5_Y = strData(25) 'チェック5 Ｙ座標位置
            .mstrchkNm5 = strData(26).Trim() 'チェック5名称指定

            .mblnchkNm6Flag = strData(27) 'チェック6有効フラグ
            .mintchkNm6_X = strData(28) 'チェック6 Ｘ座標位置
            .mintchkNm6_Y = strData(29) 'チェック6 Ｙ座標位置
            .mstrchkNm6 = strData(30).Trim() 'チェック6名称指定

            .mblnchkNm7Flag = strData(31) 'チェック7有効フラグ
            .mintchkNm7_X = strData(32) 'チェック7 Ｘ座標位置
            .mintchkNm7_Y = strData(33) 'チェック7 Ｙ座標位置
            .mstrchkNm7 = strData(34).Trim() 'チェック7名称指定

            .mblnchkNm8Flag = strData(35) 'チェック8有効フラグ
            .mintchkNm8_X = strData(36) 'チェック8 Ｘ座標位置
            .mintchkNm8_Y = strData(37) 'チェック8 Ｙ座標位置
            .mstrchkNm8 = strData(38).Trim() 'チェック8名称指定
        End With

    End Sub

    ''' <summary>
    ''' Maps item fields 1 to 18 by position into one slot of gudt項目Data. The dialog and the
    ''' search-condition builders later read Flag, ToTxtFlag and the initial range from it.
    ''' </summary>
    Private Sub sub各項目定義変換処理(ByVal strData() As String, ByVal intI As Integer)

        With gudt項目Data(intI)

            .mstrName = strData(1) '項目名称
            .mintFlag = strData(2)
            .mintKey = strData(3)

            .mintPosX = strData(4)
            .mintPosY = strData(5)
            .mintIndex = strData(6)
            .mintTabStop = strData(7)
            .mintHome = strData(8)
            .mintOrder = strData(9)
            .mintNoteFlag = strData(10)
            .mstrNoteContents = strData(11)
            ' The To box is honoured only for an enabled field; the month line has Flag 0, so its
            ' ToTxtFlag becomes 0 even though the text says 1.
            If .mintFlag = 1 Then
                .mintToTxtFlag = strData(12)
            Else
                .mintToTxtFlag = 0
            End If
            ' Part numbers keep their initial values as strings, because they can be blank or
            ' letters, which numeric conversion would reject.
            If intI = C_品番 Then '品番では「初期値」に文字列が入る場合がある
                .mstrInitFrom = strData(13)
                .mstrInitTo = strData(14).Trim()
            Else
                ' Other fields convert their initial values to numbers, for example
                ' "0000000099999" becomes 99999.
                .mlngInitFrom = strData(13)
                .mlngInitTo = strData(14)
            End If

            .mintNnsMaxByte = strData(15)
            .mintCopyFlag = strData(16)
            .mstrMemo1 = strData(17)
            .mstrMemo2 = strData(18)

        End With

    End Sub

    ''' <summary>
    ''' Copies command-line parts 0 to 4 into slots 1 to 5; parts beyond the fifth are ignored, and
    ''' slots with no matching part keep their previous value.
    ''' </summary>
    Private Sub subＣｏｍｍａｎｄ項目定義変換処理(ByVal strData() As String)

        Dim i As Integer
        For i = 0 To strData.GetUpperBound(0)
            Select Case i
                Case 0
                    gudtCommandData(1).mstrConnand = strData(0)
                Case 1
                    gudtCommandData(2).mstrConnand = strData(1)
                Case 2
                    gudtCommandData(3).mstrConnand = strData(2)
                Case 3
                    gudtCommandData(4).mstrConnand = strData(3)
                Case 4
                    gudtCommandData(5).mstrConnand = strData(4)
            End Select
        Next

    End Sub

    ''' <summary>
    ''' Stores header names 1 to 30; the leading label at index 0 (such as "CSV  ") is not kept.
    ''' </summary>
    Private Sub sub帳票ヘッダー項目定義変換処理(ByVal strData() As String, ByVal intI As Integer)

        With gudt帳票ヘッダー項目Data(intI)

            .mstrHeaderNm1 = strData(1) 'ヘッダー項目１
            .mstrHeaderNm2 = strData(2)
            .mstrHeaderNm3 = strData(3)
            .mstrHeaderNm4 = strData(4)
            .mstrHeaderNm5 = strData(5)
            .mstrHeaderNm6 = strData(6)
            .mstrHeaderNm7 = strData(7)
            .mstrHeaderNm8 = strData(8)
            .mstrHeaderNm9 = strData(9)
            .mstrHeaderNm10 = strData(10)
            .mstrHeaderNm11 = strData(11)
            .mstrHeaderNm12 = strData(12)
            .mstrHeaderNm13 = strData(13)
            .mstrHeaderNm14 = strData(14)
            .mstrHeaderNm15 = strData(15)
            .mstrHeaderNm16 = strData(16)
            .mstrHeaderNm17 = strData(17)
            .mstrHeaderNm18 = strData(18)
            .mstrHeaderNm19 = strData(19)
            .mstrHeaderNm20 = strData(20)
            .mstrHeaderNm21 = strData(21)
            .mstrHeaderNm22 = strData(22)
            .mstrHeaderNm23 = strData(23)
            .mstrHeaderNm24 = strData(24)
            .mstrHeaderNm25 = strData(25)
            .mstrHeaderNm26 = strData(26)
            .mstrHeaderNm27 = strData(27)
            .mstrHeaderNm28 = strData(28)
            .mstrHeaderNm29 = strData(29)
            .mstrHeaderNm30 = strData(30)


        End With

    End Sub


    ''' <summary>
    ''' Each row of the query result is summed into gdtbMain one by one; gDBTableM must already hold
    ''' the query result from subCreatePrintData.
    ''' </summary>
    Private Sub subMakeMainDataTable()
        Dim dr As DataRow

        With gDBTableM
            For Each dr In .Rows

                Call subMakeMainDataTableRow(dr)

            Next

        End With

    End Sub

    ''' <summary>
    ''' Resolves one result row to its summary key by reading supplier, department, part number and
    ''' names from the product master for that store and JAN. It then either creates the summary row
    ''' or adds the amounts to the one already there.
    ''' </summary>
    Private Sub subMakeMainDataTableRow(ByVal dr As DataRow)

        Dim drT As DataRow
        Dim dataT(3) As Object


        ' gItemData is shared scratch state; every field that the insert and update steps read is
        ' overwritten here for each row before they run.
        gItemData.intTenpo = dr("TENPO")
        gItemData.strTenpoNm = gfncGetTenpoNm(dr("TENPO"))

        '商品コードから部門、仕入先、品番とりだし
        With gobjSyohn
            .sub商品_Clear_All()
            .mudtSYOHN(0).mintKAISYA = gintIni会社
            .mudtSYOHN(0).mintTENPO = dr("TENPO")
            .mudtSYOHN(0).mlngCD = dr("JAN")

            If .fnc商品_get() = True Then
                gItemData.intSiire = .mudtSYOHN(0).mintSIIRE
                gItemData.lngJan = .mudtSYOHN(0).mlngCD
                gItemData.strHinban = .mudtSYOHN(0).mstrHINBAN
                gItemData.intBumon = .mudtSYOHN(0).mintBUMON
                gItemData.strSiireNm = gfncGetSiireNm(gItemData.intSiire)
                gItemData.strSyohnNm = .mudtSYOHN(0).mstrNM
            Else
                ' A product missing from the master keeps the source row's JAN, with no supplier,
                ' department or names, so it is not added to the previous row's product.
                gItemData.intSiire = 0
                gItemData.lngJan = dr("JAN")
                gItemData.strHinban = ""
                gItemData.intBumon = 0
                gItemData.strSiireNm = ""
                gItemData.strSyohnNm = ""
            End If

        End With

        ' The amount and quantity always come from the result row, whether or not the product was
        ' found in the master.
        gItemData.decUkin = dr("UKIN")
        gItemData.decKosu = dr("KOSU")

        ' Same order as the primary key defined in subDefinitionMainDataTable.
        dataT(0) = gItemData.intTenpo
        dataT(1) = gItemData.intSiire
        dataT(2) = gItemData.intBumon
        dataT(3) = gItemData.lngJan

        ' Example: two rows for store 1 and the same JAN, both found with supplier 20 and
        ' department 5, carrying UKIN 100 and 150 and KOSU 2 and 3, end up as one row with UKIN
        ' 250 and KOSU 5.
        drT = gdtbMain.Rows.Find(dataT)

        If drT Is Nothing Then
            '----------------------------------------------------------------
            Call subInsertMainDataTableRow()
            '----------------------------------------------------------------
        Else
            '----------------------------------------------------------------
            Call subUpdateMainDataTableRow(drT)
            '----------------------------------------------------------------
        End If

    End Sub

    ''' <summary>
    ''' The new row gets its key and name columns from gItemData; its amounts start at the column
    ''' default 0, so the update call sets them to this row's values before the row is added. Find
    ''' has already shown that the key is not in the table.
    ''' </summary>
    Private Sub subInsertMainDataTableRow()

        Dim dr As DataRow

        dr = gdtbMain.NewRow()

        dr("TENPO") = gItemData.intTenpo
        dr("SIIRE") = gItemData.intSiire
        dr("BUMON") = gItemData.intBumon
        dr("JAN") = gItemData.lngJan
        dr("HINBAN") = gItemData.strHinban
        dr("TENPO_NM") = gItemData.strTenpoNm
        dr("SIIRE_NM") = gItemData.strSiireNm
        dr("SYOHN_NM") = gItemData.strSyohnNm

        Call subUpdateMainDataTableRow(dr)

        gdtbMain.Rows.Add(dr)

    End Sub

    ''' <summary>
    ''' Adds the current gItemData amount and quantity to the row's running totals.
    ''' </summary>
    Private Sub subUpdateMainDataTableRow(ByVal dr As DataRow)

        dr("UKIN") = CDec(dr("UKIN")) + gItemData.decUkin
        dr("KOSU") = CDec(dr("KOSU")) + gItemData.decKosu

    End Sub
    '----------------------------------------------------------------------------
    'フォーム変数Set_プロパティ
    '
    Private Sub subMakeSearchCondition(ByVal intSearchDataType As Integer)

        ' subCreatePrintData passes MONITOR; each case fills the parameter slots of a different
        ' query form.
        Select Case intSearchDataType
            Case SearchDataType.MONITOR : Call subMakeSearchConditionMonitor()
            Case SearchDataType.MEISAI : Call subMakeSearchConditionMeisai()
            Case SearchDataType.TOTAL : Call subMakeSearchConditionTotal()
        End Select

    End Sub
    ''' <summary>
    ''' For each enabled field: if the screen range is the whole range (From 0 and To at or above
    ''' the maximum), the slot stays off; otherwise its From and To are set, or From to From when
    ''' the field has no To box. Example: department 10 to 9999 sets slot 6 to 10..9999, while 0 to
    ''' 9999 leaves it off. CLng needs numeric text in every box that is read.
    ''' </summary>
    Public Sub subMakeSearchConditionMonitor()
        Dim dFrom As Long = 0
        Dim dTo As Long = 0

        With gFrmモニター明細
            If gudt項目Data(C_店舗).mintFlag <> 0 Then
                ' Store mode: when the configured store is 99999 the screen range is used; any
                ' other value fixes the filter to that single store whatever was typed, for
                ' example 12 gives 12..12.
                If gintIni処理店舗 = 99999 Then
                    If CLng(gFrmプリント範囲.txt店舗From.Text) = 0 And CLng(gFrmプリント範囲.txt店舗To.Text) >= 99999 Then
                        .gPara基本(3).blnWhereFlag = False
                    Else
                        .gPara基本(3).blnWhereFlag = True
                        .gPara基本(3).lngFrom = CLng(gFrmプリント範囲.txt店舗From.Text)
                        .gPara基本(3).lngTo = CLng(gFrmプリント範囲.txt店舗To.Text)
                    End If
                Else
                    .gPara基本(3).blnWhereFlag = True
                    .gPara基本(3).lngFrom = gintIni処理店舗
                    .gPara基本(3).lngTo = gintIni処理店舗
                End If
            End If

            ' Slashes are removed, so "yyyy/MM/dd" text becomes the number yyyyMMdd. dTo stays 0
            ' unless the field has a To box.
            dFrom = Replace(gFrmプリント範囲.txt日付From.Text, "/", "")
            If gudt項目Data(C_日付).mintToTxtFlag = 1 Then
                dTo = Replace(gFrmプリント範囲.txt日付To.Text, "/", "")
            End If
            '発注日付
            If gudt項目Data(C_日付).mintFlag = 1 Then
                ' When dTo is 0 the whole-range test cannot hold, so an enabled date always sets
                ' slot 1; without a To box the range is a single day, From to From.
                If dFrom = 0 And dTo >= 99999999 Then
                Else
                    .gPara基本(1).blnWhereFlag = True
                    If gudt項目Data(C_日付).mintToTxtFlag = 1 Then
                        .gPara基本(1).lngFrom = dFrom
                        .gPara基本(1).lngTo = dTo
                    Else
                        .gPara基本(1).lngFrom = dFrom
                        .gPara基本(1).lngTo = dFrom
                    End If
                End If
            End If

            '大分類
            If gudt項目Data(C_大分).mintFlag = 1 Then
                If CLng(gFrmプリント範囲.txt大分類From.Text) = 0 And CLng(gFrmプリント範囲.txt大分類To.Text) >= 9999 Then
                Else
                    .gPara基本(4).blnWhereFlag = True
                    If gudt項目Data(C_大分).mintToTxtFlag = 1 Then
                        .gPara基本(4).lngFrom = CLng(gFrmプリント範囲.txt大分類From.Text)
                        .gPara基本(4).lngTo = CLng(gFrmプリント範囲.txt大分類To.Text)
                    Else
                        .gPara基本(4).lngFrom = CLng(gFrmプリント範囲.txt大分類From.Text)
                        .gPara基本(4).lngTo = CLng(gFrmプリント範囲.txt大分類From.Text)
                    End If
                End If
            End If

            '分類
            If gudt項目Data(C_分類).mintFlag = 1 Then
                If CLng(gFrmプリント範囲.txt分類From.Text) = 0 And CLng(gFrmプリント範囲.txt分類To.Text) >= 9999 Then
                Else
                    .gPara基本(5).blnWhereFlag = True
                    If gudt項目Data(C_分類).mintToTxtFlag = 1 Then
                        .gPara基本(5).lngFrom = CLng(gFrmプリント範囲.txt分類From.Text)
                        .gPara基本(5).lngTo = CLng(gFrmプリント範囲.txt分類To.Text)
                    Else
                        .gPara基本(5).lngFrom = CLng(gFrmプリント範囲.txt分類From.Text)
                        .gPara基本(5).lngTo = CLng(gFrmプリント範囲.txt分類From.Text)
                    End If
                End If
            End If

            '部門
            If gudt項目Data(C_部門).mintFlag <> 0 Then
                If CLng(gFrmプリント範囲.txt部門From.Text) = 0 And CLng(gFrmプリント範囲.txt部門To.Text) >= 9999 Then
                Else
                    .gPara基本(6).blnWhereFlag = True
                    If gudt項目Data(C_部門).mintToTxtFlag = 1 Then
                        .gPara基本(6).lngFrom = CLng(gFrmプリント範囲.txt部門From.Text)
                        .gPara基本(6).lngTo = CLng(gFrmプリント範囲.txt部門To.Text)
                    Else
                        .gPara基本(6).lngFrom = CLng(gFrmプリント範囲.txt部門From.Text)
                        .gPara基本(6).lngTo = CLng(gFrmプリント範囲.txt部門From.Text)
                    End If
                End If
            End If

            '仕入先
            If gudt項目Data(C_仕入先).mintFlag <> 0 Then
                If CLng(gFrmプリント範囲.txt仕入先From.Text) = 0 And CLng(gFrmプリント範囲.txt仕入先To.Text) >= 999999 Then
                Else
                    .gPara基本(7).blnWhereFlag = True
                    If gudt項目Data(C_仕入先).mintToTxtFlag = 1 Then
                        .gPara基本(7).lngFrom = CLng(gFrmプリント範囲.txt仕入先From.Text)
                        .gPara基本(7).lngTo = CLng(gFrmプリント範囲.txt仕入先To.Text)
                    Else
                        .gPara基本(7).lngFrom = CLng(gFrmプリント範囲.txt仕入先From.Text)
                        .gPara基本(7).lngTo = CLng(gFrmプリント範囲.txt仕入先From.Text)
                    End If
                End If
            End If

            'メーカー
            If gudt項目Data(C_メーカー).mintFlag <> 0 Then
                If CLng(gFrmプリント範囲.txtメーカーFrom.Text) = 0 And CLng(gFrmプリント範囲.txtメーカーTo.Text) >= 999999999 Then
                Else
                    .gPara基本(8).blnWhereFlag = True
                    If gudt項目Data(C_メーカー).mintToTxtFlag = 1 Then
                        .gPara基本(8).lngFrom = CLng(gFrmプリント範囲.txtメーカーFrom.Text)
                        .gPara基本(8).lngTo = CLng(gFrmプリント範囲.txtメーカーTo.Text)
                    Else
                        .gPara基本(8).lngFrom = CLng(gFrmプリント範囲.txtメーカーFrom.Text)
                        .gPara基本(8).lngTo = CLng(gFrmプリント範囲.txtメーカーFrom.Text)
                    End If
                End If
            End If

            'クラス
            If gudt項目Data(C_クラス).mintFlag = 1 Then
                If CLng(gFrmプリント範囲.txtクラスFrom.Text) = 0 And CLng(gFrmプリント範囲.txtクラスTo.Text) >= 9999 Then
                Else
                    .gPara基本(9).blnWhereFlag = True
                    If gudt項目Data(C_クラス).mintToTxtFlag = 1 Then
                        .gPara基本(9).lngFrom = CLng(gFrmプリント範囲.txtクラスFrom.Text)
                        .gPara基本(9).lngTo = CLng(gFrmプリント範囲.txtクラスTo.Text)
                    Else
                        .gPara基本(9).lngFrom = CLng(gFrmプリント範囲.txtクラスFrom.Text)
                        .gPara基本(9).lngTo = CLng(gFrmプリント範囲.txtクラスFrom.Text)
                    End If
                End If
            End If

            '商品
            If gudt項目Data(C_商品).mintFlag <> 0 Then
                If CLng(gFrmプリント範囲.txt商品From.Text) = 0 And CLng(gFrmプリント範囲.txt商品To.Text) >= 9999999999999 Then
                Else
                    .gPara基本(10).blnWhereFlag = True
                    If gudt項目Data(C_商品).mintToTxtFlag = 1 Then
                        .gPara基本(10).lngFrom = CLng(gFrmプリント範囲.txt商品From.Text)
                        .gPara基本(10).lngTo = CLng(gFrmプリント範囲.txt商品To.Text)
                    Else
                        .gPara基本(10).lngFrom = CLng(gFrmプリント範囲.txt商品From.Text)
                        .gPara基本(10).lngTo = CLng(gFrmプリント範囲.txt商品From.Text)
                    End If
                End If
            End If

            '担当者
            If gudt項目Data(C_担当者).mintFlag = 1 Then
                If CLng(gFrmプリント範囲.txt担当者From.Text) = 0 And CLng(gFrmプリント範囲.txt担当者To.Text) >= 9999999999999 Then
                Else
                    .gPara基本(11).blnWhereFlag = True
                    If gudt項目Data(C_担当者).mintToTxtFlag = 1 Then
                        .gPara基本(11).lngFrom = CLng(gFrmプリント範囲.txt担当者From.Text)
                        .gPara基本(11).lngTo = CLng(gFrmプリント範囲.txt担当者To.Text)
                    Else
                        .gPara基本(11).lngFrom = CLng(gFrmプリント範囲.txt担当者From.Text)
                        .gPara基本(11).lngTo = CLng(gFrmプリント範囲.txt担当者From.Text)
                    End If
                End If
            End If

            '得意先
            If gudt項目Data(C_得意先).mintFlag = 1 Then
                If CLng(gFrmプリント範囲.txt得意先From.Text) = 0 And CLng(gFrmプリント範囲.txt得意先To.Text) >= 9999999999999 Then
                Else
                    .gPara基本(12).blnWhereFlag = True
                    If gudt項目Data(C_得意先).mintToTxtFlag = 1 Then
                        .gPara基本(12).lngFrom = CLng(gFrmプリント範囲.txt得意先From.Text)
                        .gPara基本(12).lngTo = CLng(gFrmプリント範囲.txt得意先To.Text)
                    Else
                        .gPara基本(12).lngFrom = CLng(gFrmプリント範囲.txt得意先From.Text)
                        .gPara基本(12).lngTo = CLng(gFrmプリント範囲.txt得意先From.Text)
                    End If
                End If
            End If

            '委託区分
            If gudt項目Data(C_委託).mintFlag = 1 Then
                ' Unlike the other fields, the skip test here is an equality: To must equal
                ' 999999999 exactly for slot 21 to stay off.
                If CLng(gFrmプリント範囲.txt委託From.Text) = 0 And CLng(gFrmプリント範囲.txt委託To.Text) = 999999999 Then
                Else
                    .gPara基本(21).blnWhereFlag = True
                    If gudt項目Data(C_委託).mintToTxtFlag = 1 Then
                        .gPara基本(21).lngFrom = CLng(gFrmプリント範囲.txt委託From.Text)
                        .gPara基本(21).lngTo = CLng(gFrmプリント範囲.txt委託To.Text)
                    Else
                        .gPara基本(21).lngFrom = CLng(gFrmプリント範囲.txt委託From.Text)
                        .gPara基本(21).lngTo = CLng(gFrmプリント範囲.txt委託From.Text)
                    End If
                End If
            End If

            'レポート
            If gudt項目Data(C_レポート).mintFlag = 1 Then
                If CLng(gFrmプリント範囲.txtレポートFrom.Text) = 0 And CLng(gFrmプリント範囲.txtレポートTo.Text) >= 9999 Then
                Else
                    .gPara基本(20).blnWhereFlag = True
                    If gudt項目Data(C_レポート).mintToTxtFlag = 1 Then
                        .gPara基本(20).lngFrom = CLng(gFrmプリント範囲.txtレポートFrom.Text)
                        .gPara基本(20).lngTo = CLng(gFrmプリント範囲.txtレポートTo.Text)
                    Else
                        .gPara基本(20).lngFrom = CLng(gFrmプリント範囲.txtレポートFrom.Text)
                        .gPara基本(20).lngTo = CLng(gFrmプリント範囲.txtレポートFrom.Text)
                    End If
                End If
            End If
            ' dTo is not reset between the two date blocks, so when this field has no To box, dTo
            ' still holds the order-date To value, and only the skip test uses it.
            dFrom = Replace(gFrmプリント範囲.txt年月日From.Text, "/", "")   'FROM
            If gudt項目Data(C_年月日).mintToTxtFlag = 1 Then
                dTo = Replace(gFrmプリント範囲.txt年月日To.Text, "/", "")   'TO
            End If
            If gudt項目Data(C_年月日).mintFlag = 1 Then
                If dFrom = 0 And dTo >= 99999999 Then
                Else
                    .gPara基本(26).blnWhereFlag = True
                    If gudt項目Data(C_年月日).mintToTxtFlag = 1 Then
                        .gPara基本(26).lngFrom = dFrom
                        .gPara基本(26).lngTo = dTo
                    Else
                        .gPara基本(26).lngFrom = dFrom
                        .gPara基本(26).lngTo = dFrom
                    End If
                End If
            End If
        End With

    End Sub
    ''' <summary>
    ''' Fills gFrm集計明細's parameters: the form runs minimized and no To-box check is made, so each
    ''' narrowed field always uses both From and To. The same fields sit in different slots than on
    ''' the monitor form (委託 19, レポート 15, レジ 20).
    ''' </summary>
    Public Sub subMakeSearchConditionMeisai()
        With gFrm集計明細
            Call .subPara_new() '［当日発注］パラメータ初期化

            .gintDataTableNo = 1
            .gintBaraType = 0
            .gblnFrmDisp = True
            .gintTanaDate = 0
            .WindowState = FormWindowState.Minimized
            ' Passes this text unchanged as hint slot 4 of the query form.
            .gParaヒント(4).strHinto = " /*+ INDEX(urtzm urtzm_idx_1) */ "


            '店舗コード
            If gudt項目Data(C_店舗).mintFlag = 1 Then
                ' The store filter is cleared first and set again only when the screen range is
                ' narrower than 0 to 99999.
                If gintIni処理店舗 = 99999 Then
                    .gPara基本(3).blnWhereFlag = False
                    If CLng(gFrmプリント範囲.txt店舗From.Text) = 0 And CLng(gFrmプリント範囲.txt店舗To.Text) >= 99999 Then
                    Else
                        .gPara基本(3).blnWhereFlag = True
                        .gPara基本(3).lngFrom = CLng(gFrmプリント範囲.txt店舗From.Text)
                        .gPara基本(3).lngTo = CLng(gFrmプリント範囲.txt店舗To.Text)
                    End If
                Else
                    .gPara基本(3).blnWhereFlag = True
                    .gPara基本(3).lngFrom = gintIni処理店舗
                    .gPara基本(3).lngTo = gintIni処理店舗
                End If
            End If

            '納品日付
            .gPara基本(1).blnWhereFlag = True

            '大分類
            If gudt項目Data(C_大分).mintFlag = 1 Then
                If CLng(gFrmプリント範囲.txt大分類From.Text) = 0 And CLng(gFrmプリント範囲.txt大分類To.Text) >= 9999 Then
                Else
                    .gPara基本(4).blnWhereFlag = True
                    .gPara基本(4).lngFrom = CLng(gFrmプリント範囲.txt大分類From.Text)
                    .gPara基本(4).lngTo = CLng(gFrmプリント範囲.txt大分類To.Text)
                End If
            End If

            '分類
            If gudt項目Data(C_分類).mintFlag = 1 Then
                If CLng(gFrmプリント範囲.txt分類From.Text) = 0 And CLng(gFrmプリント範囲.txt分類To.Text) >= 9999 Then
                Else
                    .gPara基本(5).blnWhereFlag = True
                    .gPara基本(5).lngFrom = CLng(gFrmプリント範囲.txt分類From.Text)
                    .gPara基本(5).lngTo = CLng(gFrmプリント範囲.txt分類To.Text)
                End If
            End If

            '部門
            If gudt項目Data(C_部門).mintFlag = 1 Then
                If CLng(gFrmプリント範囲.txt部門From.Text) = 0 And CLng(gFrmプリント範囲.txt部門To.Text) >= 9999 Then
                Else
                    .gPara基本(6).blnWhereFlag = True
                    .gPara基本(6).lngFrom = CLng(gFrmプリント範囲.txt部門From.Text)
                    .gPara基本(6).lngTo = CLng(gFrmプリント範囲.txt部門To.Text)
                End If
            End If

            '仕入先
            If gudt項目Data(C_仕入先).mintFlag = 1 Then
                If CLng(gFrmプリント範囲.txt仕入先From.Text) = 0 And CLng(gFrmプリント範囲.txt仕入先To.Text) >= 999999 Then
                Else
                    .gPara基本(7).blnWhereFlag = True
                    .gPara基本(7).lngFrom = CLng(gFrmプリント範囲.txt仕入先From.Text)
                    .gPara基本(7).lngTo = CLng(gFrmプリント範囲.txt仕入先To.Text)
                End If
            End If

            'メーカー
            If gudt項目Data(C_メーカー).mintFlag = 1 Then
                If CLng(gFrmプリント範囲.txtメーカーFrom.Text) = 0 And CLng(gFrmプリント範囲.txtメーカーTo.Text) >= 999999999 Then
                Else
                    .gPara基本(8).blnWhereFlag = True
                    .gPara基本(8).lngFrom = CLng(gFrmプリント範囲.txtメーカーFrom.Text)
                    .gPara基本(8).lngTo = CLng(gFrmプリント範囲.txtメーカーTo.Text)
                End If
            End If

            'クラス
            If gudt項目Data(C_クラス).mintFlag = 1 Then
                If CLng(gFrmプリント範囲.txtクラスFrom.Text) = 0 And CLng(gFrmプリント範囲.txtクラスTo.Text) >= 9999 Then
                Else
                    .gPara基本(9).blnWhereFlag = True
                    .gPara基本(9).lngFrom = CLng(gFrmプリント範囲.txtクラスFrom.Text)
                    .gPara基本(9).lngTo = CLng(gFrmプリント範囲.txtクラスTo.Text)
                End If
            End If

            '商品
            If gudt項目Data(C_商品).mintFlag = 1 Then
                If CLng(gFrmプリント範囲.txt商品From.Text) = 0 And CLng(gFrmプリント範囲.txt商品To.Text) >= 9999999999999 Then
                Else
                    .gPara基本(10).blnWhereFlag = True
                    .gPara基本(10).lngFrom = CLng(gFrmプリント範囲.txt商品From.Text)
                    .gPara基本(10).lngTo = CLng(gFrmプリント範囲.txt商品To.Text)
                End If
            End If

            '担当者
            If gudt項目Data(C_担当者).mintFlag = 1 Then
                If CLng(gFrmプリント範囲.txt担当者From.Text) = 0 And CLng(gFrmプリント範囲.txt担当者To.Text) >= 9999999999999 Then
                Else
                    .gPara基本(11).blnWhereFlag = True
                    .gPara基本(11).lngFrom = CLng(gFrmプリント範囲.txt担当者From.Text)
                    .gPara基本(11).lngTo = CLng(gFrmプリント範囲.txt担当者To.Text)
                End If
            End If

            '得意先
            If gudt項目Data(C_得意先).mintFlag = 1 Then
                If CLng(gFrmプリント範囲.txt得意先From.Text) = 0 And CLng(gFrmプリント範囲.txt得意先To.Text) >= 9999999999999 Then
                Else
                    .gPara基本(12).blnWhereFlag = True
                    .gPara基本(12).lngFrom = CLng(gFrmプリント範囲.txt得意先From.Text)
                    .gPara基本(12).lngTo = CLng(gFrmプリント範囲.txt得意先To.Text)
                End If
            End If

            '委託区分
            If gudt項目Data(C_委託).mintFlag = 1 Then
                If CLng(gFrmプリント範囲.txt委託From.Text) = 0 And CLng(gFrmプリント範囲.txt委託To.Text) = 999999999 Then
                Else
                    .gPara基本(19).blnWhereFlag = True
                    .gPara基本(19).lngFrom = CLng(gFrmプリント範囲.txt委託From.Text)
                    .gPara基本(19).lngTo = CLng(gFrmプリント範囲.txt委託To.Text)
                End If
            End If

            'レポート
            If gudt項目Data(C_レポート).mintFlag = 1 Then
                If CLng(gFrmプリント範囲.txtレポートFrom.Text) = 0 And CLng(gFrmプリント範囲.txtレポートTo.Text) >= 9999 Then
                Else
                    .gPara基本(15).blnWhereFlag = True
                    .gPara基本(15).lngFrom = CLng(gFrmプリント範囲.txtレポートFrom.Text)
                    .gPara基本(15).lngTo = CLng(gFrmプリント範囲.txtレポートTo.Text)
                End If
            End If

            'レジ
            If gudt項目Data(C_レジ).mintFlag = 1 Then
                If CLng(gFrmプリント範囲.txtレジFrom.Text) = 0 And CLng(gFrmプリント範囲.txtレジTo.Text) >= 9999 Then
                Else
                    .gPara基本(20).blnWhereFlag = True
                    .gPara基本(20).lngFrom = CLng(gFrmプリント範囲.txtレジFrom.Text)
                    .gPara基本(20).lngTo = CLng(gFrmプリント範囲.txtレジTo.Text)
                End If
            End If
        End With

    End Sub
    ''' <summary>
    ''' Mirrors subMakeSearchConditionMeisai for gFrm集計合計, with the same slot numbers, but sets no
    ''' index hint and no inventory date.
    ''' </summary>
    Public Sub subMakeSearchConditionTotal()
        With gFrm集計合計
            Call .subPara_new() '［当日発注］パラメータ初期化

            .gintDataTableNo = 1
            .gintBaraType = 0
            .gblnFrmDisp = True
            .WindowState = FormWindowState.Minimized

            '店舗コード
            If gudt項目Data(C_店舗).mintFlag = 1 Then
                If gintIni処理店舗 = 99999 Then
                    .gPara基本(3).blnWhereFlag = False
                    If CLng(gFrmプリント範囲.txt店舗From.Text) = 0 And CLng(gFrmプリント範囲.txt店舗To.Text) >= 99999 Then
                    Else
                        .gPara基本(3).blnWhereFlag = True
                        .gPara基本(3).lngFrom = CLng(gFrmプリント範囲.txt店舗From.Text)
                        .gPara基本(3).lngTo = CLng(gFrmプリント範囲.txt店舗To.Text)
                    End If
                Else
                    .gPara基本(3).blnWhereFlag = True
                    .gPara基本(3).lngFrom = gintIni処理店舗
                    .gPara基本(3).lngTo = gintIni処理店舗
                End If
            End If

            '納品日付
            .gPara基本(1).blnWhereFlag = True

            '大分類
            If gudt項目Data(C_大分).mintFlag = 1 Then
                If CLng(gFrmプリント範囲.txt大分類From.Text) = 0 And CLng(gFrmプリント範囲.txt大分類To.Text) >= 9999 Then
                Else
                    .gPara基本(4).blnWhereFlag = True
                    .gPara基本(4).lngFrom = CLng(gFrmプリント範囲.txt大分類From.Text)
                    .gPara基本(4).lngTo = CLng(gFrmプリント範囲.txt大分類To.Text)
                End If
            End If

            '分類
            If gudt項目Data(C_分類).mintFlag = 1 Then
                If CLng(gFrmプリント範囲.txt分類From.Text) = 0 And CLng(gFrmプリント範囲.txt分類To.Text) >= 9999 Then
                Else
                    .gPara基本(5).blnWhereFlag = True
                    .gPara基本(5).lngFrom = CLng(gFrmプリント範囲.txt分類From.Text)
                    .gPara基本(5).lngTo = CLng(gFrmプリント範囲.txt分類To.Text)
                End If
            End If

            '部門
            If gudt項目Data(C_部門).mintFlag = 1 Then
                If CLng(gFrmプリント範囲.txt部門From.Text) = 0 And CLng(gFrmプリント範囲.txt部門To.Text) >= 9999 Then
                Else
                    .gPara基本(6).blnWhereFlag = True
                    .gPara基本(6).lngFrom = CLng(gFrmプリント範囲.txt部門From.Text)
                    .gPara基本(6).lngTo = CLng(gFrmプリント範囲.txt部門To.Text)
                End If
            End If

            '仕入先
            If gudt項目Data(C_仕入先).mintFlag = 1 Then
                If CLng(gFrmプリント範囲.txt仕入先From.Text) = 0 And CLng(gFrmプリント範囲.txt仕入先To.Text) >= 999999 Then
                Else
                    .gPara基本(7).blnWhereFlag = True
                    .gPara基本(7).lngFrom = CLng(gFrmプリント範囲.txt仕入先From.Text)
                    .gPara基本(7).lngTo = CLng(gFrmプリント範囲.txt仕入先To.Text)
                End If
            End If

            'メーカー
            If gudt項目Data(C_メーカー).mintFlag = 1 Then
                If CLng(gFrmプリント範囲.txtメーカーFrom.Text) = 0 And CLng(gFrmプリント範囲.txtメーカーTo.Text) >= 999999999 Then
                Else
                    .gPara基本(8).blnWhereFlag = True
                    .gPara基本(8).lngFrom = CLng(gFrmプリント範囲.txtメーカーFrom.Text)
                    .gPara基本(8).lngTo = CLng(gFrmプリント範囲.txtメーカーTo.Text)
                End If
            End If

            'クラス
            If gudt項目Data(C_クラス).mintFlag = 1 Then
                If CLng(gFrmプリント範囲.txtクラスFrom.Text) = 0 And CLng(gFrmプリント範囲.txtクラスTo.Text) >= 9999 Then
                Else
                    .gPara基本(9).blnWhereFlag = True
                    .gPara基本(9).lngFrom = CLng(gFrmプリント範囲.txtクラスFrom.Text)
                    .gPara基本(9).lngTo = CLng(gFrmプリント範囲.txtクラスTo.Text)
                End If
            End If

            '商品
            If gudt項目Data(C_商品).mintFlag = 1 Then
                If CLng(gFrmプリント範囲.txt商品From.Text) = 0 And CLng(gFrmプリント範囲.txt商品To.Text) >= 9999999999999 Then
                Else
                    .gPara基本(10).blnWhereFlag = True
                    .gPara基本(10).lngFrom = CLng(gFrmプリント範囲.txt商品From.Text)
                    .gPara基本(10).lngTo = CLng(gFrmプリント範囲.txt商品To.Text)
                End If
            End If

            '担当者
            If gudt項目Data(C_担当者).mintFlag = 1 Then
                If CLng(gFrmプリント範囲.txt担当者From.Text) = 0 And CLng(gFrmプリント範囲.txt担当者To.Text) >= 9999999999999 Then
                Else
                    .gPara基本(11).blnWhereFlag = True
                    .gPara基本(11).lngFrom = CLng(gFrmプリント範囲.txt担当者From.Text)
                    .gPara基本(11).lngTo = CLng(gFrmプリント範囲.txt担当者To.Text)
                End If
            End If

            '得意先
            If gudt項目Data(C_得意先).mintFlag = 1 Then
                If CLng(gFrmプリント範囲.txt得意先From.Text) = 0 And CLng(gFrmプリント範囲.txt得意先To.Text) >= 9999999999999 Then
                Else
                    .gPara基本(12).blnWhereFlag = True
                    .gPara基本(12).lngFrom = CLng(gFrmプリント範囲.txt得意先From.Text)
                    .gPara基本(12).lngTo = CLng(gFrmプリント範囲.txt得意先To.Text)
                End If
            End If

            '委託区分
            If gudt項目Data(C_委託).mintFlag = 1 Then
                If CLng(gFrmプリント範囲.txt委託From.Text) = 0 And CLng(gFrmプリント範囲.txt委託To.Text) = 999999999 Then
                Else
                    .gPara基本(19).blnWhereFlag = True
                    .gPara基本(19).lngFrom = CLng(gFrmプリント範囲.txt委託From.Text)
                    .gPara基本(19).lngTo = CLng(gFrmプリント範囲.txt委託To.Text)
                End If
            End If

            'レポート
            If gudt項目Data(C_レポート).mintFlag = 1 Then
                If CLng(gFrmプリント範囲.txtレポートFrom.Text) = 0 And CLng(gFrmプリント範囲.txtレポートTo.Text) >= 9999 Then
                Else
                    .gPara基本(15).blnWhereFlag = True
                    .gPara基本(15).lngFrom = CLng(gFrmプリント範囲.txtレポートFrom.Text)
                    .gPara基本(15).lngTo = CLng(gFrmプリント範囲.txtレポートTo.Text)
                End If
            End If

            'レジ
            If gudt項目Data(C_レジ).mintFlag = 1 Then
                If CLng(gFrmプリント範囲.txtレジFrom.Text) = 0 And CLng(gFrmプリント範囲.txtレジTo.Text) >= 9999 Then
                Else
                    .gPara基本(20).blnWhereFlag = True
                    .gPara基本(20).lngFrom = CLng(gFrmプリント範囲.txtレジFrom.Text)
                    .gPara基本(20).lngTo = CLng(gFrmプリント範囲.txtレジTo.Text)
                End If
            End If
        End With

    End Sub

    ''' <summary>
    ''' Asks for a target file through gobjCommDB and then writes the title line, the column
    ''' headings and one line per gdtbMain row. The file name is the space-free title plus "_",
    ''' gstrPGMID and ".csv"; for title 発注集計表 and program id P this gives 発注集計表_P.csv.
    ''' </summary>
    Private Sub subOutputMainCsv()

        With gobjCommDB
            If .FncGET_MSG(26, 26) Then
                gFrmプリント範囲.CntFP.mcntFPstrMsg = .mstrMsg_1
            End If
        End With
        Call gFrmプリント範囲.CntFP.cntsubFP_Disp(5)


        gobjCommDB.mstrCSV_Write_Title = Replace(Replace(gHeaderTitle, "　", ""), " ", "") & "ＣＳＶ書出し"


        ' Setting 1 starts the chooser in the folder last used for a successful CSV write; any
        ' other value uses the fixed CSV folder.
        If gintIniCSV_WRITE_Last = 1 Then
            gobjCommDB.mstrCSV_Write_Path = gstrIniCSV_WRITE_PATHLast
        Else
            gobjCommDB.mstrCSV_Write_Path = gstrIniCSV_WRITE_PATH
        End If

        gobjCommDB.mstrCSV_Write_Name = Replace(Replace(gHeaderTitle, "　", ""), " ", "") & "_" & gstrPGMID & ".csv"
        gobjCommDB.mstrCSV_Write_Filter = "CSVファイル(*.csv)|*.CSV"
        gobjCommDB.mstrCSV_Write_Filter_Chk = ".CSV"

        'メイン処理
        gobjCommDB.pfcCSV_Write_Main()
        ' pfcCSV_Write_Main sets mintCSV_Write_Status; only status 0 goes on to write, and every
        ' other status just shows its message.
        Select Case gobjCommDB.mintCSV_Write_Status
            Case 0 ''OK
                If fncWriteCsvHead() Then
                    If fncWriteCsvItem() Then
                        With gobjCommDB
                            If .FncGET_MSG(27, 27) Then
                                gFrmプリント範囲.CntFP.mcntFPstrMsg = .mstrMsg_1
                            End If
                        End With

                        Call gFrmプリント範囲.CntFP.cntsubFP_Disp(5)

                        ' The folder is remembered only after both the heading and the item writes
                        ' succeed; FormClosed later saves it into the init settings.
                        gstrIniCSV_WRITE_PATHLast = gobjCommDB.mstrCSV_Write_Path
                    End If
                End If

            Case 1 ''キャンセル
                With gobjCommDB
                    If .FncGET_MSG(21, 21) Then
                        gFrmプリント範囲.CntFP.mcntFPstrMsg = .mstrMsg_1
                    End If
                End With

                Call gFrmプリント範囲.CntFP.cntsubFP_Disp(5)

            Case 2 ''エラー
                With gobjCommDB
                    If .FncGET_MSG(22, 22) Then
                        gFrmプリント範囲.CntFP.mcntFPstrMsg = .mstrMsg_1
                    End If
                End With

                Call gFrmプリント範囲.CntFP.cntsubFP_Disp(5)

            Case Else
                With gobjCommDB
                    If .FncGET_MSG(20, 20) Then
                        gFrmプリント範囲.CntFP.mcntFPstrMsg = .mstrMsg_1
                    End If
                End With

                Call gFrmプリント範囲.CntFP.cntsubFP_Disp(5)

        End Select

    End Sub

    ''' <summary>
    ''' Writes the first line, the space-free title followed by the program id in parentheses and
    ''' ending in vbCrLf, and then the column headings; it returns True only when both writes
    ''' succeed.
    ''' </summary>
    Private Function fncWriteCsvHead() As Boolean

        Dim strData As String = ""

        fncWriteCsvHead = False

        'プログラム名行
        strData = Replace(Replace(gHeaderTitle, "　", ""), " ", "") & "(" & gstrPGMID & ")" & vbCrLf
        ' This first write passes False as the second argument; the heading and item lines pass
        ' True.
        If gobjCommDB.pfcCSV_Write_Item(gstrPGMID, False, strData) = True Then

            If fncWriteCsvTitle() = True Then
                fncWriteCsvHead = True
            End If
        Else
            With gobjCommDB
                If .FncGET_MSG(20, 20) Then
                    MsgBox(.mstrMsg_1)
                End If
            End With

            Exit Function

        End If
    End Function

    ''' <summary>
    ''' Builds the heading line from names 1 to 10 of header slot C_ヘッダー2, each followed by a comma.
    ''' The ten headings pair by position with the ten values in fncWriteCsvItem: the ninth heading
    ''' sits over UKIN and the tenth over KOSU.
    ''' </summary>
    Private Function fncWriteCsvTitle() As Boolean

        Dim strData As String = ""
        Dim i As Integer

        fncWriteCsvTitle = False
        i = C_ヘッダー2 'タイトル
        'ヘッダー行
        strData = strData & gudt帳票ヘッダー項目Data(i).mstrHeaderNm1 & ","
        strData = strData & gudt帳票ヘッダー項目Data(i).mstrHeaderNm2 & ","
        strData = strData & gudt帳票ヘッダー項目Data(i).mstrHeaderNm3 & ","
        strData = strData & gudt帳票ヘッダー項目Data(i).mstrHeaderNm4 & ","
        strData = strData & gudt帳票ヘッダー項目Data(i).mstrHeaderNm5 & ","
        strData = strData & gudt帳票ヘッダー項目Data(i).mstrHeaderNm6 & ","
        strData = strData & gudt帳票ヘッダー項目Data(i).mstrHeaderNm7 & ","
        strData = strData & gudt帳票ヘッダー項目Data(i).mstrHeaderNm8 & ","
        strData = strData & gudt帳票ヘッダー項目Data(i).mstrHeaderNm9 & ","
        strData = strData & gudt帳票ヘッダー項目Data(i).mstrHeaderNm10 & ","


        If gobjCommDB.pfcCSV_Write_Item(gstrPGMID, True, strData) = True Then
            fncWriteCsvTitle = True
        Else
            With gobjCommDB
                If .FncGET_MSG(20, 20) Then
                    MsgBox(.mstrMsg_1)
                End If
            End With
            Exit Function
        End If

    End Function

    ''' <summary>
    ''' Writes one line per gdtbMain row in its sorted order, moving the progress bar up to the row
    ''' count. It stops at the first failed write and returns False; an empty table returns True
    ''' with only the headings written.
    ''' </summary>
    Private Function fncWriteCsvItem() As Boolean

        Dim intCnt As Integer = 0

        fncWriteCsvItem = True 'ここはTrue

        gFrmプリント範囲.CntFP.mcntFPintPbar(0) = gdtbMain.Rows.Count
        gFrmプリント範囲.CntFP.mcntFPintPbar(1) = intCnt

        Dim dr As DataRow
        For Each dr In gdtbMain.Rows
            intCnt = intCnt + 1
            gFrmプリント範囲.CntFP.mcntFPintPbar(1) = intCnt
            Call gFrmプリント範囲.CntFP.cntsubFP_Disp(6) 'ファンクションキー条件セット

            mstrData = ""
            mstrData = mstrData & dr("TENPO").ToString() & ","
            ' The store name is looked up again through gfncGetTenpoNm rather than taken from the
            ' TENPO_NM column.
            mstrData = mstrData & gfncGetTenpoNm(dr("TENPO")) & ","
            mstrData = mstrData & dr("SIIRE").ToString() & ","
            mstrData = mstrData & dr("SIIRE_NM").ToString & ","
            mstrData = mstrData & dr("BUMON").ToString() & ","
            mstrData = mstrData & dr("JAN").ToString() & ","
            mstrData = mstrData & dr("SYOHN_NM").ToString & ","
            mstrData = mstrData & dr("HINBAN").ToString & ","
            mstrData = mstrData & dr("UKIN").ToString & ","
            mstrData = mstrData & dr("KOSU").ToString & ","

            If gobjCommDB.pfcCSV_Write_Item(gstrPGMID, True, mstrData) = True Then
            Else
                With gobjCommDB
                    If .FncGET_MSG(20, 20) Then
                        MsgBox(.mstrMsg_1)
                    End If
                End With
                fncWriteCsvItem = False
                Exit Function
            End If
        Next

    End Function
    ''' <summary>
    ''' Reuses the CSV-write file chooser to pick a PDF path and name in the PDF folder, and returns
    ''' the chooser status; the caller produces the report in PDF mode only when this returns 0.
    ''' </summary>
    Private Function fncOutputPdf() As Integer

        fncOutputPdf = 0

        gobjCommDB.mstrCSV_Write_Title = Replace(Replace(gHeaderTitle, "　", ""), " ", "") & "ＰＤＦ書出し"
        gobjCommDB.mstrCSV_Write_Path = gstrIniPDF_PATH

        gobjCommDB.mstrCSV_Write_Name = Replace(Replace(gHeaderTitle, "　", ""), " ", "") & "_" & gstrPGMID & ".PDF"
        gobjCommDB.mstrCSV_Write_Filter = "PDFファイル(*.pdf)|*.PDF"
        gobjCommDB.mstrCSV_Write_Filter_Chk = ".PDF"

        'メイン処理
        gobjCommDB.pfcCSV_Write_Main()
        fncOutputPdf = gobjCommDB.mintCSV_Write_Status

        Select Case fncOutputPdf
            Case 0
                With gobjCommDB
                    If .FncGET_MSG(29, 29) Then
                        gFrmプリント範囲.CntFP.mcntFPstrMsg = .mstrMsg_1
                    End If
                End With

                Call gFrmプリント範囲.CntFP.cntsubFP_Disp(5)

            Case 1
                With gobjCommDB
                    If .FncGET_MSG(21, 21) Then
                        gFrmプリント範囲.CntFP.mcntFPstrMsg = .mstrMsg_1
                    End If
                End With

                Call gFrmプリント範囲.CntFP.cntsubFP_Disp(5)

            Case 2
                With gobjCommDB
                    If .FncGET_MSG(23, 23) Then
                        gFrmプリント範囲.CntFP.mcntFPstrMsg = .mstrMsg_1
                    End If
                End With

                Call gFrmプリント範囲.CntFP.cntsubFP_Disp(5)

            Case Else
                With gobjCommDB
                    If .FncGET_MSG(20, 20) Then
                        gFrmプリント範囲.CntFP.mcntFPstrMsg = .mstrMsg_1
                    End If
                End With

                Call gFrmプリント範囲.CntFP.cntsubFP_Disp(5)

        End Select

    End Function

    ''' <summary>
    ''' Called when the dialog is shown: it sets the 0-to-1 range and the allowed characters "01" on
    ''' both 委託 boxes, shows the header title, and puts focus on store From.
    ''' </summary>
    Public Sub gFrmプリント範囲_ShownGo()

        With gFrmプリント範囲

            .txt委託From.NnsMinValue = 0
            .txt委託From.NnsMaxValue = 1
            .txt委託From.NnsOnlyChar = "01"
            .txt委託To.NnsMinValue = 0
            .txt委託To.NnsMaxValue = 1
            .txt委託To.NnsOnlyChar = "01"

            .CntHP.mcntHP_NAME(0) = gHeaderTitle
            Call .CntHP.mcntHP_Disp() 'ヘッダー表示

            .txt店舗From.Focus()

        End With

    End Sub

    ''' <summary>
    ''' Chooses the first focus when the dialog is reset: store From in store mode 99999 with the
    ''' store field enabled, 年月日From in store mode with it disabled, and the order date From when a
    ''' fixed store is configured.
    ''' </summary>
    Public Sub gFrmプリント範囲_Disp_New_Go()

        With gFrmプリント範囲
            If gintIni処理店舗 = 99999 Then
                If .gudt項目Data(C_店舗).mintFlag = 1 Then
                    .txt店舗From.Focus()
                Else
                    .txt年月日From.Focus()
                End If
            Else
                .txt日付From.Focus()
            End If

        End With

    End Sub

    ''' <summary>
    ''' Returns at once when the dialog reference has been released, and otherwise clears
    ''' mblnChk_Cancel after every call so that a cancel flag affects only one focus change.
    ''' </summary>
    Public Sub gFrmプリント範囲_Lost(ByVal e As Integer)

        If gFrmプリント範囲 Is Nothing Then
            Exit Sub
        Else

            With gFrmプリント範囲

                If .mblnChk_Cancel = False Then
                    Select Case e
                    End Select
                End If
                .mblnChk_Cancel = False

            End With
        End If

    End Sub

    Public Sub gFrmプリント範囲_Got(ByVal e As Integer)

        ' A repeated call with the same id as the last one does nothing; a new id is remembered
        ' first.
        If mintBakGot_e = e Then

        Else
            mintBakGot_e = e
            With gFrmプリント範囲
                Select Case e
                End Select
            End With

        End If
    End Sub

    ''' <summary>
    ''' Handles the dialog's function keys. Each output key first checks the dialog's error flag and
    ''' rebuilds gdtbMain, then acts only if rows exist; gintPrintType tells the report form which
    ''' output mode to use before it opens.
    ''' </summary>
    Private Sub gFrmプリント範囲_Out(ByVal e As Integer)
        Dim objRptPrint As New mFrmRptPrint
        Dim frm設定 As FrmMT0230_設定

        With gFrmプリント範囲

            ' The progress bar gets a maximum of 20 and is reset to 0 on every key press;
            ' subCreatePrintData later sets its own maximum of 4.
            .CntFP.mcntFPintPbar(0) = 20
            .CntFP.mcntFPintPbar(1) = 0
            Call .CntFP.cntsubFP_Disp(6)

            .CntFP.mcntFPstrMsg = ""
            Call .CntFP.cntsubFP_Disp(5)

            Select Case e
                Case C_F設定 'F5　設定
                    frm設定 = New FrmMT0230_設定
                    Call frm設定.ShowDialog()
                    frm設定 = Nothing
                    Call .CntFP.cntsubFP_Disp(1)
                ' Copies the dialog's operator number into glngIni担当者 so that FormClosed saves it;
                ' closing the dialog also returns its ShowDialog call in the Shown handler.
                Case C_F終了 'F1 終了
                    glngIni担当者 = .glngIni担当者
                    .Close()
                    Me.Close()

                ' Opens the report form for on-screen display.
                Case C_F印刷 'F5　画面表示
                    '印刷範囲チェック
                    If fncCheckCreatePrintData() = False Then
                        Exit Sub
                    End If
                    Call subCreatePrintData()

                    If mdecRec_Cnt > 0 Then

                        gintPrintType = PrintType.PRINT '商品印字(一覧)
                        objRptPrint.ShowDialog()
                        objRptPrint = Nothing
                    End If
                ' Direct print shows a message before and after the report form runs; Refresh
                ' makes the first message paint before the modal report form blocks the screen.
                Case C_F即印刷 'F6　即印字
                    '印刷範囲チェック
                    If fncCheckCreatePrintData() = False Then
                        Exit Sub
                    End If
                    Call subCreatePrintData()

                    If mdecRec_Cnt > 0 Then
                        gintPrintType = PrintType.DIRECT_PRINT '商品印字(一覧)
                        With gobjCommDB
                            If .FncGET_MSG(24, 24) Then
                                gFrmプリント範囲.CntFP.mcntFPstrMsg = .mstrMsg_1
                            End If
                        End With

                        Call gFrmプリント範囲.CntFP.cntsubFP_Disp(5)

                        gFrmプリント範囲.CntFP.Refresh()

                        objRptPrint.ShowDialog()
                        objRptPrint = Nothing
                        With gobjCommDB
                            If .FncGET_MSG(25, 25) Then
                                gFrmプリント範囲.CntFP.mcntFPstrMsg = .mstrMsg_1
                            End If
                        End With

                        Call gFrmプリント範囲.CntFP.cntsubFP_Disp(5)

                    End If
                ' The file chooser runs before the report form; a non-zero status ends the command
                ' with the message fncOutputPdf has already shown.
                Case C_FＰＤＦ 'F7 PDF
                    '印刷範囲チェック
                    If fncCheckCreatePrintData() = False Then
                        Exit Sub
                    End If
                    Call subCreatePrintData()
                    If mdecRec_Cnt > 0 Then
                        With gobjCommDB
                            If .FncGET_MSG(28, 28) Then
                                gFrmプリント範囲.CntFP.mcntFPstrMsg = .mstrMsg_1
                            End If
                        End With

                        Call gFrmプリント範囲.CntFP.cntsubFP_Disp(5)

                        If fncOutputPdf() <> 0 Then
                            Exit Sub
                        Else
                            gintPrintType = PrintType.PDF ''PDF作成
                            objRptPrint.ShowDialog()
                            objRptPrint = Nothing

                        End If
                    Else

                        With gobjCommDB
                            gFrmプリント範囲.CntFP.mcntFPstrMsg = ""
                        End With

                        Call .CntFP.cntsubFP_Disp(5)
                    End If
                ' CSV output uses the rebuilt gdtbMain; with no rows, only the message line is
                ' cleared.
                Case C_FＣＳＶ 'F8 CSV
                    '印刷範囲チェック
                    If fncCheckCreatePrintData() = False Then
                        Exit Sub
                    End If
                    Call subCreatePrintData()

                    If mdecRec_Cnt > 0 Then
                        Call subOutputMainCsv()
                    Else

                        .CntFP.mcntFPstrMsg = ""

                        Call .CntFP.cntsubFP_Disp(5)
                    End If
            End Select

        End With

        e = 0

    End Sub

    Private Function fncCheckCreatePrintData() As Boolean

        fncCheckCreatePrintData = True

        With gFrmプリント範囲
            ' The dialog's error flag blocks every output key: the message is shown and False is
            ' returned, so the caller exits before building any data.
            If .mblnERR_On = True Then
                With gobjCommDB
                    If .FncGET_MSG(17, 17) Then
                        gFrmプリント範囲.CntFP.mcntFPstrMsg = .mstrMsg_1
                    End If
                End With

                Call .CntFP.cntsubFP_Disp(5)
                fncCheckCreatePrintData = False
                Exit Function
            End If
        End With

    End Function

End Class

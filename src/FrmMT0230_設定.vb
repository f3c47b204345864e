Imports System.Xml.Serialization
Imports System.IO
Imports System.Text
Imports System.Drawing.Printing

''' <summary>
''' The printer for this report, chosen from the installed printers (blank for the default). OK
''' writes it as Xmlプリンター into the screen definition file and into gstrPrinterNm.
''' </summary>
Partial Public Class FrmMT0230_設定

    Private Shift_JIS As Encoding = Encoding.GetEncoding("Shift_JIS")
    Private serializer As New XmlSerializer(GetType(mFrmMT0230.XmlData))

    Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化処理を追加します。

    End Sub

    Private Sub FrmMT0230_設定_Load(sender As Object, e As EventArgs) Handles Me.Load

        cmbプリンター.Items.Add("")
        For Each strPrinter As String In PrinterSettings.InstalledPrinters
            cmbプリンター.Items.Add(strPrinter)
        Next
        cmbプリンター.SelectedItem = If(gstrPrinterNm, "")

    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        Dim strFile As String = gstrAPL_PATH & gFrmプリント範囲.mstr画面定義_File
        Dim udtXml As mFrmMT0230.XmlData

        Using myxmlreader As New StreamReader(strFile, Shift_JIS)
            udtXml = CType(serializer.Deserialize(myxmlreader), mFrmMT0230.XmlData)
        End Using

        udtXml.Xmlプリンター = cmbプリンター.Text

        Using myXmlWriter As New StreamWriter(strFile, False, Shift_JIS)
            serializer.Serialize(myXmlWriter, udtXml)
        End Using

        gstrPrinterNm = udtXml.Xmlプリンター
        Me.Close()

    End Sub

End Class

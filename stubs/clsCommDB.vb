' Stand-in for the suite's shared library clsCommDB: settings file, database handle, server clock,
' messages and the file choice for CSV and PDF output. The Oracle server is replaced by PostgreSQL.
Imports System.Data.OracleClient
Imports System.IO
Imports System.Text
Imports System.Xml.Serialization
Imports Npgsql

Namespace clsCommDB

    ''' <summary>
    ''' Makes the PostgreSQL connection for an OracleConnection handle: its Data Source (host/database),
    ''' User ID and Password. The handle itself is never opened.
    ''' </summary>
    Friend Module modPgConnect
        Friend Function fncPgOpen(ByVal cnnMate As OracleConnection) As NpgsqlConnection
            Dim objBuilder As New OracleConnectionStringBuilder(cnnMate.ConnectionString)
            Dim strSource() As String = objBuilder.DataSource.Split("/"c)
            Dim cnnPg As New NpgsqlConnection(New NpgsqlConnectionStringBuilder With {
                .Host = strSource(0), .Database = strSource(strSource.Length - 1),
                .Username = objBuilder.UserID, .Password = objBuilder.Password}.ConnectionString)
            cnnPg.Open()
            Return cnnPg
        End Function

        Friend Function fncPgTable(ByVal cnnMate As OracleConnection, ByVal strSql As String, ParamArray objPara() As Object) As DataTable
            Dim dtbData As New DataTable
            Using cnnPg As NpgsqlConnection = fncPgOpen(cnnMate), cmd As New NpgsqlCommand(strSql, cnnPg)
                For i As Integer = 0 To objPara.Length - 1
                    cmd.Parameters.AddWithValue("p" & i, objPara(i))
                Next
                Using adp As New NpgsqlDataAdapter(cmd)
                    adp.Fill(dtbData)
                End Using
            End Using
            Return dtbData
        End Function
    End Module

    Public Class mclsCommDB

        Public Structure 初期設定Data
            Dim Xml会社 As String
            Dim Xml店舗 As String
            Dim Xml名称 As String
            Dim Xml端末 As String
            Dim Xml端末名称 As String
            Dim Xml担当者 As String
            Dim Xml複数起動 As String
            Dim Xmlオラクル As String
            Dim XmlCSV_READ_PATH As String
            Dim XmlCSV_READ_PATHLast As String
            Dim XmlCSV_READ_Last As String
            Dim XmlCSV_WRITE_PATH As String
            Dim XmlCSV_WRITE_PATHLast As String
            Dim XmlCSV_WRITE_Last As String
            Dim XmlEXCEL_PATH As String
            Dim XmlPDF_PATH As String
            Dim XmlLOG_PATH As String
            Dim XmlLOG As String
            Dim Xml端末Level As String
            Dim Xml担当Level As String
            Dim XmlメンテMode As String
            Dim Xml実行チェック As String
            Dim XmlSuperPassWord As String
            Dim XmlPrintNo As String
            Dim Xml検索 As String
            Dim Xml処理店舗 As String
            Dim Xmlプリンター As String
            Dim Xml週開始曜日 As String
            Dim Xml下代表示 As String
            Dim XmlTotalPage As String
        End Structure

        Public mstrPATH As String
        Public Xml初期設定 As 初期設定Data
        Public mcnnMate As New OracleConnection
        Public mintSYSDATE As Integer
        Public mintSYSDATE_Time As Integer
        Public mstrMsg_1 As String

        Public mstrCSV_Write_Title As String
        Public mstrCSV_Write_Path As String
        Public mstrCSV_Write_Name As String
        Public mstrCSV_Write_Filter As String
        Public mstrCSV_Write_Filter_Chk As String
        Public mintCSV_Write_Status As Integer

        Private Shift_JIS As Encoding = Encoding.GetEncoding("Shift_JIS")
        Private serializer As New XmlSerializer(GetType(初期設定Data))

        Public Function pfc共通開始(ByVal frm As Form) As Boolean
            Try
                Using myxmlreader As New StreamReader(mstrPATH & "\INI\初期設定.xml", Shift_JIS)
                    Xml初期設定 = CType(serializer.Deserialize(myxmlreader), 初期設定Data)
                End Using
                Return True
            Catch
                Return False
            End Try
        End Function

        Public Sub psb共通終了()
            Using myXmlWriter As New StreamWriter(mstrPATH & "\INI\初期設定.xml", False, Shift_JIS)
                serializer.Serialize(myXmlWriter, Xml初期設定)
            End Using
        End Sub

        Public Function pfcDBOpen() As Boolean
            mcnnMate = New OracleConnection(Xml初期設定.Xmlオラクル)
            Try
                fncPgOpen(mcnnMate).Dispose()
                Return True
            Catch
                Return False
            End Try
        End Function

        Public Function pfcGetSysdate() As Boolean
            Dim dtrNow As DataRow = fncPgTable(mcnnMate, "SELECT to_char(now(), 'YYYYMMDD')::int, to_char(now(), 'HH24MISS')::int").Rows(0)
            mintSYSDATE = dtrNow(0)
            mintSYSDATE_Time = dtrNow(1)
            Return True
        End Function

        Public Function FncGET_MSG(ByVal intFrom As Integer, ByVal intTo As Integer) As Boolean
            Dim dtbMsg As DataTable = fncPgTable(mcnnMate, "SELECT msg1 FROM msg WHERE no = @p0", intFrom)
            If dtbMsg.Rows.Count = 0 Then Return False
            mstrMsg_1 = dtbMsg.Rows(0)(0).ToString()
            Return True
        End Function

        ''' <summary>
        ''' Status 0: a file was chosen (_Path and _Name now hold it), 1: cancelled, 2: not a _Filter_Chk file.
        ''' </summary>
        Public Sub pfcCSV_Write_Main()
            Using dlg As New SaveFileDialog
                dlg.Title = mstrCSV_Write_Title
                dlg.InitialDirectory = mstrCSV_Write_Path
                dlg.FileName = mstrCSV_Write_Name
                dlg.Filter = mstrCSV_Write_Filter
                If dlg.ShowDialog() <> DialogResult.OK Then
                    mintCSV_Write_Status = 1
                ElseIf String.Compare(Path.GetExtension(dlg.FileName), mstrCSV_Write_Filter_Chk, True) <> 0 Then
                    mintCSV_Write_Status = 2
                Else
                    mstrCSV_Write_Path = Path.GetDirectoryName(dlg.FileName)
                    mstrCSV_Write_Name = Path.GetFileName(dlg.FileName)
                    mintCSV_Write_Status = 0
                End If
            End Using
        End Sub

        Public Function pfcCSV_Write_Item(ByVal strPgmId As String, ByVal blnAppend As Boolean, ByVal strData As String) As Boolean
            Try
                Using sw As New StreamWriter(Path.Combine(mstrCSV_Write_Path, mstrCSV_Write_Name), blnAppend, Shift_JIS)
                    sw.Write(strData.TrimEnd(ControlChars.Cr, ControlChars.Lf) & vbCrLf)
                End Using
                Return True
            Catch
                Return False
            End Try
        End Function

    End Class

End Namespace

' Stand-in for the suite's shared library clsSYOHN: the product master (table syohn) on PostgreSQL.
Imports System.Data.OracleClient

Namespace clsSYOHN

    Public Class mclsSYOHN

        Public Structure SYOHN
            Dim mintKAISYA As Integer
            Dim mintTENPO As Integer
            Dim mlngCD As Long
            Dim mstrNM As String
            Dim mstrHINBAN As String
            Dim mintSIIRE As Integer
            Dim mintBUMON As Integer
        End Structure

        Public mcnnMate As OracleConnection
        Public mobjcommDB As clsCommDB.mclsCommDB
        Public mintSyohnTenpoLock As Integer
        Public mudtSYOHN(0) As SYOHN

        Public Sub sub商品_Clear_All()
            mudtSYOHN(0) = New SYOHN With {.mstrNM = "", .mstrHINBAN = ""}
        End Sub

        Public Function fnc商品_get() As Boolean
            With mudtSYOHN(0)
                Dim dtbData As DataTable = clsCommDB.fncPgTable(mcnnMate, "SELECT nm, hinban, siire, bumon FROM syohn WHERE kaisya = @p0 AND tenpo = @p1 AND cd = @p2", .mintKAISYA, .mintTENPO, .mlngCD)
                If dtbData.Rows.Count = 0 Then Return False
                .mstrNM = dtbData.Rows(0)("nm").ToString()
                .mstrHINBAN = dtbData.Rows(0)("hinban").ToString()
                .mintSIIRE = dtbData.Rows(0)("siire")
                .mintBUMON = dtbData.Rows(0)("bumon")
            End With
            Return True
        End Function

    End Class

End Namespace

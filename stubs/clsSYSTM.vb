' Stand-in for the suite's shared library clsSYSTM: the system master (table systm) on PostgreSQL.
Imports System.Data.OracleClient

Namespace clsSYSTM

    Public Class mclsSYSTM

        Public Structure SYSTM
            Dim mintKAISYA As Integer
            Dim mintHAJIME As Integer
            Dim mintSIME As Integer
            Dim mstrNM As String
            Dim mstrADDR1 As String
            Dim mstrADDR2 As String
            Dim mstrTEL As String
        End Structure

        Public mcnnMate As OracleConnection
        Public mudtSYSTM(0) As SYSTM

        Public Sub subシステム_Clear_All()
            With mudtSYSTM(0)
                .mstrNM = ""
                .mstrADDR1 = ""
                .mstrADDR2 = ""
                .mstrTEL = ""
            End With
        End Sub

        Public Function fncシステム_get() As Boolean
            Dim dtbData As DataTable = clsCommDB.fncPgTable(mcnnMate, "SELECT hajime, sime, nm, addr1, addr2, tel FROM systm WHERE kaisya = @p0", mudtSYSTM(0).mintKAISYA)
            If dtbData.Rows.Count = 0 Then Return False
            With dtbData.Rows(0)
                mudtSYSTM(0).mintHAJIME = .Item("hajime")
                mudtSYSTM(0).mintSIME = .Item("sime")
                mudtSYSTM(0).mstrNM = .Item("nm").ToString()
                mudtSYSTM(0).mstrADDR1 = .Item("addr1").ToString()
                mudtSYSTM(0).mstrADDR2 = .Item("addr2").ToString()
                mudtSYSTM(0).mstrTEL = .Item("tel").ToString()
            End With
            Return True
        End Function

    End Class

End Namespace

' Stand-in for the suite's shared library clsSNAME: the other-names master (table sname) on PostgreSQL.
Imports System.Data.OracleClient

Namespace clsSNAME

    Public Class mclsSNAME

        Public Structure SNAME
            Dim mintKAISYA As Integer
            Dim mintMAIN As Integer
            Dim mlngSUB As Long
            Dim mdecVALUE1 As Decimal
        End Structure

        Public mcnnMate As OracleConnection
        Public mobjcommDB As clsCommDB.mclsCommDB
        Public mudtSNAME(0) As SNAME

        Public Function fncその他名_get() As Boolean
            With mudtSNAME(0)
                Dim dtbData As DataTable = clsCommDB.fncPgTable(mcnnMate, "SELECT value1 FROM sname WHERE kaisya = @p0 AND main = @p1 AND sub = @p2", .mintKAISYA, .mintMAIN, .mlngSUB)
                If dtbData.Rows.Count = 0 Then Return False
                .mdecVALUE1 = dtbData.Rows(0)(0)
            End With
            Return True
        End Function

    End Class

End Namespace

' Stand-in for the suite's shared library clsTANTO: the operator master (table tanto) on PostgreSQL.
Imports System.Data.OracleClient

Namespace clsTANTO

    Public Class mclsTANTO

        Public mcnnMate As OracleConnection
        Public mobjcommDB As clsCommDB.mclsCommDB
        Public mintKAISYA As Integer
        Public mlngCD As Long
        Public mstrTANTO_Name As String

        Public Function fncTANTO_Check() As Boolean
            Dim dtbData As DataTable = clsCommDB.fncPgTable(mcnnMate, "SELECT nm FROM tanto WHERE kaisya = @p0 AND cd = @p1", mintKAISYA, mlngCD)
            If dtbData.Rows.Count = 0 Then Return False
            mstrTANTO_Name = dtbData.Rows(0)(0).ToString()
            Return True
        End Function

    End Class

End Namespace

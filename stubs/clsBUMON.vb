' Stand-in for the suite's shared library clsBUMON: only the handles that MT0230 hands it.
Imports System.Data.OracleClient

Namespace clsBUMON

    Public Class mclsBUMON
        Public mcnnMate As OracleConnection
        Public mobjcommDB As clsCommDB.mclsCommDB
    End Class

End Namespace

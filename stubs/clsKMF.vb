' Stand-in for the suite's shared library clsKMF: only the handles that MT0230 hands it.
Imports System.Data.OracleClient

Namespace clsKMF

    Public Class mclsKMF
        Public mcnnMate As OracleConnection
        Public mobjcommDB As clsCommDB.mclsCommDB
    End Class

End Namespace

' Stand-in for the suite's shared library clsTENPO: only the handles that MT0230 hands it.
Imports System.Data.OracleClient

Namespace clsTENPO

    Public Class mclsTENPO
        Public mcnnMate As OracleConnection
        Public mobjcommDB As clsCommDB.mclsCommDB
    End Class

End Namespace

' Stand-in for the suite's master lookup form frmMASTER_GET: MT0230 only hands it the connection.
Imports System.Data.OracleClient

Namespace frmMASTER_GET

    Public Class mfrmMASTER_GET
        Inherits Form
        Public mcnnMate As OracleConnection
    End Class

End Namespace

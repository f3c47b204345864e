' Stand-in for the suite's total summary form Frm集計合計: parameters only, MT0230 never shows it.
Imports System.Data.OracleClient

Namespace Frm集計合計

    Public Class mFrm集計合計
        Inherits Form

        Public gcnnMate As OracleConnection
        Public gintDataTableNo As Integer
        Public gintBaraType As Integer
        Public gblnFrmDisp As Boolean
        Public gPara基本(30) As Frmモニター明細.Para基本

        Public Sub subPara_new()
            gPara基本 = New Frmモニター明細.Para基本(30) {}
        End Sub

    End Class

End Namespace

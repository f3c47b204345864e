' Stand-in for the suite's detail summary form Frm集計明細: parameters only, MT0230 never shows it.
Imports System.Data.OracleClient

Namespace Frm集計明細

    Public Structure Paraヒント
        Dim strHinto As String
    End Structure

    Public Class mFrm集計明細
        Inherits Form

        Public gcnnMate As OracleConnection
        Public gintDataTableNo As Integer
        Public gintBaraType As Integer
        Public gintTanaDate As Integer
        Public gblnFrmDisp As Boolean
        Public gPara基本(30) As Frmモニター明細.Para基本
        Public gParaヒント(10) As Paraヒント

        Public Sub subPara_new()
            gPara基本 = New Frmモニター明細.Para基本(30) {}
            gParaヒント = New Paraヒント(10) {}
        End Sub

    End Class

End Namespace

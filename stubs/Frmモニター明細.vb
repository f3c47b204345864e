' Stand-in for the suite's monitor form Frmモニター明細: each time it is shown, it reads the order lines of table
' gintTABLE (33 = hacyu) on PostgreSQL into gdtbOutTableM and closes itself.
Imports System.Data.OracleClient

Namespace Frmモニター明細

    Public Structure Para基本
        Dim intOrderBy As Integer
        Dim blnWhereFlag As Boolean
        Dim lngFrom As Long
        Dim lngTo As Long
    End Structure

    Public Structure Para取得
        Dim blnGetFlag As Boolean
    End Structure

    Public Class mFrmモニター明細
        Inherits Form

        ' Where-map of gPara基本 and column map of gPara取得M: index to column of hacyu.
        Private Shared ReadOnly mstrWhere() As String = {"", "hdate", "", "tenpo", "dbnri", "bunri", "bumon", "siire", "maker", "class", "jan", "tanto", "tokui",
            "", "", "", "", "", "", "", "denno", "tokubai", "", "", "", "", "ndate"}
        Private Shared ReadOnly mstrColumn() As String = {"", "", "hdate", "tenpo", "", "", "", "", "", "", "", "", "", "jan", "", "", "", "", "kosu", "", "ukin"}

        Public gcnnMate As OracleConnection
        Public gintBaraType As Integer
        Public gintTABLE As Integer
        Public gblnGeT明細 As Boolean
        Public gblnGet合計 As Boolean
        Public gblnFrmDisp As Boolean
        Public gblnSort As Boolean
        Public gPara基本(mstrWhere.Length - 1) As Para基本
        Public gPara取得M(mstrColumn.Length - 1) As Para取得
        Public gdtbOutTableM As New DataTable

        Public Sub subPara_new()
            gPara基本 = New Para基本(mstrWhere.Length - 1) {}
            gPara取得M = New Para取得(mstrColumn.Length - 1) {}
        End Sub

        ' The form is shown again for each search, and Shown comes only the first time.
        Private Sub mFrmモニター明細_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged
            If Me.Visible Then Me.BeginInvoke(New MethodInvoker(AddressOf subGet明細))
        End Sub

        Private Sub subGet明細()
            Dim strColumns As New List(Of String)
            Dim strWhere As New List(Of String)
            Dim objPara As New List(Of Object)
            Dim intRank As New SortedList(Of Integer, String)

            For i As Integer = 0 To mstrColumn.Length - 1
                If gPara取得M(i).blnGetFlag AndAlso mstrColumn(i) <> "" Then strColumns.Add(mstrColumn(i) & " AS """ & mstrColumn(i).ToUpper() & """")
            Next
            For i As Integer = 0 To mstrWhere.Length - 1
                If mstrWhere(i) = "" Then Continue For
                If gPara基本(i).blnWhereFlag Then
                    strWhere.Add(mstrWhere(i) & " BETWEEN @p" & objPara.Count & " AND @p" & objPara.Count + 1)
                    objPara.Add(gPara基本(i).lngFrom)
                    objPara.Add(gPara基本(i).lngTo)
                End If
                If gPara基本(i).intOrderBy > 0 Then intRank(gPara基本(i).intOrderBy) = mstrWhere(i)
            Next

            If gintTABLE = 33 AndAlso strColumns.Count > 0 Then
                gdtbOutTableM = clsCommDB.fncPgTable(gcnnMate, "SELECT " & String.Join(", ", strColumns) & " FROM hacyu" &
                    If(strWhere.Count > 0, " WHERE " & String.Join(" AND ", strWhere), "") &
                    If(intRank.Count > 0, " ORDER BY " & String.Join(", ", intRank.Values), ""), objPara.ToArray())
            End If
            ' Ends the modal loop; Mono ignores Close while another modal form is the active one.
            Me.DialogResult = DialogResult.OK
        End Sub

    End Class

End Namespace

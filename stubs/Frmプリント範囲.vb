' Stand-in for the suite's range dialog Frmプリント範囲 and its header panel: lays out the range boxes
' from gudt項目Data, checks them, and hands the function keys to the program through its events.
Imports System.Data.OracleClient

Namespace Frmプリント範囲

    Public Class cntHeaderPanel
        Inherits UserControl

        Public mcntHP_NAME(11) As String
        Private mlblTitle As New Label With {.Dock = DockStyle.Top, .Height = 36, .Font = New Font(Font.FontFamily, 16, FontStyle.Bold)}
        Private mlblInfo As New Label With {.Dock = DockStyle.Top, .Height = 22}

        Sub New()
            Me.Dock = DockStyle.Top
            Me.Height = 60
            Me.Controls.Add(mlblInfo)
            Me.Controls.Add(mlblTitle)
        End Sub

        Public Sub mcntHP_Init()
            mcntHP_NAME = New String(11) {}
        End Sub

        Public Sub mcntHP_Disp()
            mlblTitle.Text = mcntHP_NAME(0)
            mlblInfo.Text = String.Join(" ", mcntHP_NAME, 1, 11)
        End Sub
    End Class

    Public Class mFrmプリント範囲
        Inherits Form

        Public Structure Command項目
            Dim mstrConnand As String
        End Structure

        Public Structure チェックボックス項目
            Dim mintFlag As Integer
            Dim mstrGbxNm As String
            Dim mintLocationX As Integer
            Dim mintLocationY As Integer
            Dim mintSizeWidth As Integer
            Dim mintSizeHeight As Integer
            Dim mblnchkNm1Flag As Boolean
            Dim mintchkNm1_X As Integer
            Dim mintchkNm1_Y As Integer
            Dim mstrchkNm1 As String
            Dim mblnchkNm2Flag As Boolean
            Dim mintchkNm2_X As Integer
            Dim mintchkNm2_Y As Integer
            Dim mstrchkNm2 As String
            Dim mblnchkNm3Flag As Boolean
            Dim mintchkNm3_X As Integer
            Dim mintchkNm3_Y As Integer
            Dim mstrchkNm3 As String
            Dim mblnchkNm4Flag As Boolean
            Dim mintchkNm4_X As Integer
            Dim mintchkNm4_Y As Integer
            Dim mstrchkNm4 As String
            Dim mblnchkNm5Flag As Boolean
            Dim mintchkNm5_X As Integer
            Dim mintchkNm5_Y As Integer
            Dim mstrchkNm5 As String
            Dim mblnchkNm6Flag As Boolean
            Dim mintchkNm6_X As Integer
            Dim mintchkNm6_Y As Integer
            Dim mstrchkNm6 As String
            Dim mblnchkNm7Flag As Boolean
            Dim mintchkNm7_X As Integer
            Dim mintchkNm7_Y As Integer
            Dim mstrchkNm7 As String
            Dim mblnchkNm8Flag As Boolean
            Dim mintchkNm8_X As Integer
            Dim mintchkNm8_Y As Integer
            Dim mstrchkNm8 As String
            Dim mblnchkNm1_Chk As Boolean
            Dim mblnchkNm2_Chk As Boolean
            Dim mblnchkNm3_Chk As Boolean
        End Structure

        Public Structure 項目
            Dim mstrName As String
            Dim mintFlag As Integer
            Dim mintKey As Integer
            Dim mintPosX As Integer
            Dim mintPosY As Integer
            Dim mintIndex As Integer
            Dim mintTabStop As Integer
            Dim mintHome As Integer
            Dim mintOrder As Integer
            Dim mintNoteFlag As Integer
            Dim mstrNoteContents As String
            Dim mintToTxtFlag As Integer
            Dim mstrInitFrom As String
            Dim mstrInitTo As String
            Dim mlngInitFrom As Long
            Dim mlngInitTo As Long
            Dim mintNnsMaxByte As Integer
            Dim mintCopyFlag As Integer
            Dim mstrMemo1 As String
            Dim mstrMemo2 As String
        End Structure

        Public Event Frmプリント範囲_ShownGo()
        Public Event Frmプリント範囲_Disp_New_Go()
        Public Event Frmプリント範囲_Out(ByVal e As Integer)
        Public Event Frmプリント範囲_Lost(ByVal e As Integer)
        Public Event Frmプリント範囲_Got(ByVal e As Integer)

        Public gudtCommandData() As Command項目
        Public gudtチェックボックス項目Data() As チェックボックス項目
        Public gudtラジオボックス項目Data() As チェックボックス項目
        Public gudt項目Data() As 項目

        Public mstr画面定義_File As String
        Public mcnnMate As OracleConnection
        Public gobjCommDB As clsCommDB.mclsCommDB
        Public gdtbTenpo As New DataTable
        Public gdtbBumon As New DataTable
        Public glngIni担当者 As Long
        Public mblnERR_On As Boolean
        Public mblnChk_Cancel As Boolean
        Public gblnSNAME_Home_get As Boolean
        Public Fkey(24) As Boolean
        Public CntHP As New cntHeaderPanel
        Public WithEvents CntFP As New cntFkeyPanel.cntFkeyPanel

        Public txt店舗From, txt店舗To, txt日付From, txt日付To, txt大分類From, txt大分類To, txt分類From, txt分類To,
            txt部門From, txt部門To, txt仕入先From, txt仕入先To, txtメーカーFrom, txtメーカーTo, txtクラスFrom, txtクラスTo,
            txt商品From, txt商品To, txt担当者From, txt担当者To, txt得意先From, txt得意先To, txt委託From, txt委託To,
            txtレポートFrom, txtレポートTo, txtレジFrom, txtレジTo, txt年月日From, txt年月日To As New NnsTextBox.NnsTextBox

        ' The item of gudt項目Data behind each pair of boxes.
        Private mintItem() As Integer = {1, 3, 4, 5, 6, 7, 8, 12, 9, 11, 10, 13, 14, 15, 20}
        Private mtxtFrom() As NnsTextBox.NnsTextBox
        Private mtxtTo() As NnsTextBox.NnsTextBox

        Sub New()
            mtxtFrom = {txt店舗From, txt日付From, txt大分類From, txt分類From, txt部門From, txt仕入先From, txtメーカーFrom, txtクラスFrom,
                txt商品From, txt担当者From, txt得意先From, txt委託From, txtレポートFrom, txtレジFrom, txt年月日From}
            mtxtTo = {txt店舗To, txt日付To, txt大分類To, txt分類To, txt部門To, txt仕入先To, txtメーカーTo, txtクラスTo,
                txt商品To, txt担当者To, txt得意先To, txt委託To, txtレポートTo, txtレジTo, txt年月日To}
            For i As Integer = 0 To mintItem.Length - 1
                Dim intItem As Integer = mintItem(i)
                For Each txtBox As NnsTextBox.NnsTextBox In {mtxtFrom(i), mtxtTo(i)}
                    AddHandler txtBox.Enter, Sub() RaiseEvent Frmプリント範囲_Got(intItem)
                    AddHandler txtBox.Leave, Sub()
                                                 Call subCheck()
                                                 RaiseEvent Frmプリント範囲_Lost(intItem)
                                             End Sub
                    Me.Controls.Add(txtBox)
                Next
            Next
            Me.Controls.Add(CntHP)
            Me.Controls.Add(CntFP)
            Me.ClientSize = New Size(1000, 600)
            Me.StartPosition = FormStartPosition.CenterScreen
            Me.KeyPreview = True
        End Sub

        Private Sub mFrmプリント範囲_Load(sender As Object, e As EventArgs) Handles Me.Load
            gdtbTenpo = fncMaster_Get("tenpo")
            gdtbBumon = fncMaster_Get("bumon")
            glngIni担当者 = gobjCommDB.Xml初期設定.Xml担当者

            For i As Integer = 0 To mintItem.Length - 1
                With gudt項目Data(mintItem(i))
                    mtxtFrom(i).Enabled = .mintFlag <> 0
                    mtxtFrom(i).Visible = mtxtFrom(i).Enabled
                    mtxtTo(i).Enabled = .mintFlag <> 0 And .mintToTxtFlag = 1
                    mtxtTo(i).Visible = mtxtTo(i).Enabled
                    If .mintFlag <> 0 Then
                        Me.Controls.Add(New Label With {.Text = gudt項目Data(mintItem(i)).mstrName.Trim(), .Width = 170, .TextAlign = ContentAlignment.MiddleRight,
                            .Location = New Point(gudt項目Data(mintItem(i)).mintPosX - 175, gudt項目Data(mintItem(i)).mintPosY)})
                        mtxtFrom(i).Location = New Point(.mintPosX, .mintPosY)
                        mtxtFrom(i).TabIndex = .mintIndex * 2
                        mtxtTo(i).TabIndex = .mintIndex * 2 + 1
                        For Each txtBox As NnsTextBox.NnsTextBox In {mtxtFrom(i), mtxtTo(i)}
                            txtBox.MaxLength = .mintNnsMaxByte
                            txtBox.Width = .mintNnsMaxByte * 10 + 16
                        Next
                        mtxtTo(i).Location = New Point(mtxtFrom(i).Right + 30, .mintPosY)
                    End If
                End With
            Next
            Call subInit_Value()
        End Sub

        Private Sub mFrmプリント範囲_Shown(sender As Object, e As EventArgs) Handles Me.Shown
            RaiseEvent Frmプリント範囲_ShownGo()
        End Sub

        Private Function fncMaster_Get(ByVal strTable As String) As DataTable
            Dim dtbData As DataTable = clsCommDB.fncPgTable(mcnnMate, "SELECT cd AS ""CD"", nm AS ""NM"" FROM " & strTable)
            dtbData.PrimaryKey = {dtbData.Columns("CD")}
            Return dtbData
        End Function

        Private Sub subInit_Value()
            For i As Integer = 0 To mintItem.Length - 1
                mtxtFrom(i).Text = gudt項目Data(mintItem(i)).mlngInitFrom
                mtxtTo(i).Text = gudt項目Data(mintItem(i)).mlngInitTo
            Next
            Call subCheck()
        End Sub

        ''' <summary>
        ''' Checks every shown box; mblnERR_On is True while any of them fails.
        ''' </summary>
        Private Sub subCheck()
            mblnERR_On = False
            For i As Integer = 0 To mintItem.Length - 1
                If mtxtFrom(i).Enabled Then
                    Dim blnFrom As Boolean = mtxtFrom(i).fncCheck()
                    Dim blnTo As Boolean = Not mtxtTo(i).Enabled OrElse (mtxtTo(i).fncCheck() AndAlso Not (blnFrom AndAlso CDec(mtxtFrom(i).Text) > CDec(mtxtTo(i).Text)))
                    mtxtFrom(i).BackColor = If(blnFrom, SystemColors.Window, Color.MistyRose)
                    mtxtTo(i).BackColor = If(blnTo, SystemColors.Window, Color.MistyRose)
                    mblnERR_On = mblnERR_On Or Not (blnFrom And blnTo)
                End If
            Next
        End Sub

        Private Sub mFrmプリント範囲_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
            If e.KeyCode >= Keys.F1 And e.KeyCode <= Keys.F12 Then
                e.Handled = True
                Call CntFP_FkeyClick(e.KeyCode - Keys.F1 + 1 + If(e.Shift, 12, 0))
            End If
        End Sub

        Private Sub CntFP_FkeyClick(ByVal intKey As Integer) Handles CntFP.FkeyClick
            If Not Fkey(intKey) Then Exit Sub
            Select Case intKey
                Case 3 '中止
                    Call subInit_Value()
                    RaiseEvent Frmプリント範囲_Disp_New_Go()
                Case 13 '担当者
                    Dim strCd As String = InputBox("担当者コード", "担当者")
                    If strCd = "" OrElse Not IsNumeric(strCd) Then Exit Sub
                    Dim objTanto As New clsTANTO.mclsTANTO With {.mcnnMate = mcnnMate, .mobjcommDB = gobjCommDB,
                        .mintKAISYA = gobjCommDB.Xml初期設定.Xml会社, .mlngCD = CLng(strCd)}
                    If objTanto.fncTANTO_Check() Then
                        glngIni担当者 = objTanto.mlngCD
                        CntHP.mcntHP_NAME(8) = Format(glngIni担当者, "00000")
                        Call CntHP.mcntHP_Disp()
                    End If
                Case Else
                    Call subCheck()
                    RaiseEvent Frmプリント範囲_Out(intKey)
            End Select
        End Sub

        Public Sub subFkey_Function()
            For i As Integer = 0 To 24
                CntFP.mcntFPintF_FUNC(i) = Fkey(i)
            Next
            Call CntFP.cntsubFP_Disp(1)
        End Sub

        Public Function fncSiire_Nm_Get(ByVal intCd As Integer) As String
            If gudt項目Data(7).mintFlag <> 1 Then Return ""
            Dim dtbData As DataTable = clsCommDB.fncPgTable(mcnnMate, "SELECT nm FROM siire WHERE cd = @p0", intCd)
            Return If(dtbData.Rows.Count = 0, "", dtbData.Rows(0)(0).ToString())
        End Function

    End Class

End Namespace

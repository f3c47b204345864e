' Stand-in for the suite's function key panel cntFkeyPanel: a row of buttons for F1-F12 and one for
' Shift+F1-F12 (13-24), a message line and a progress bar.
Namespace cntFkeyPanel

    Public Class cntFkeyPanel
        Inherits UserControl

        Public mcntFPintF_FUNC(24) As Boolean
        Public mcntFPstrL_NAME(24) As String
        Public mcntFPstrB_NAME(24) As String
        Public mcntFPcolBColor(24) As Color
        Public mcntFPcolFColor(24) As Color
        Public mcntFPintPbar(1) As Integer
        Public mcntFPstrMsg As String

        ''' <summary>Raised with the key number (1-24) when a usable key's button is clicked.</summary>
        Public Event FkeyClick(ByVal intKey As Integer)

        Private mbtnKey(24) As Button
        Private mlblMsg As New Label With {.Dock = DockStyle.Top, .Height = 24, .Font = New Font(Font.FontFamily, 11)}
        Private mpgbBar As New ProgressBar With {.Dock = DockStyle.Top, .Height = 12}

        Sub New()
            Me.Height = 140
            Me.Dock = DockStyle.Bottom
            For i As Integer = 1 To 24
                mbtnKey(i) = New Button With {.Tag = i, .Width = 76, .Height = 46, .TabStop = False,
                    .Left = 4 + ((i - 1) Mod 12) * 80 + ((i - 1) Mod 12) \ 4 * 10, .Top = 40 + If(i > 12, 50, 0)}
                AddHandler mbtnKey(i).Click, Sub(sender As Object, e As EventArgs) RaiseEvent FkeyClick(CInt(CType(sender, Button).Tag))
                Me.Controls.Add(mbtnKey(i))
            Next
            Me.Controls.Add(mpgbBar)
            Me.Controls.Add(mlblMsg)
            Call mcntFP_Init()
        End Sub

        Public Sub mcntFP_Init()
            For i As Integer = 0 To 24
                mcntFPintF_FUNC(i) = False
                mcntFPstrL_NAME(i) = ""
                mcntFPstrB_NAME(i) = ""
                mcntFPcolBColor(i) = SystemColors.Control
                mcntFPcolFColor(i) = SystemColors.ControlText
            Next
            mcntFPstrMsg = ""
        End Sub

        ''' <summary>1: the key buttons, 5: the message, 6: the progress bar.</summary>
        Public Sub cntsubFP_Disp(ByVal intMode As Integer)
            Select Case intMode
                Case 1
                    For i As Integer = 1 To 24
                        mbtnKey(i).Enabled = mcntFPintF_FUNC(i)
                        mbtnKey(i).Text = If(mcntFPintF_FUNC(i), If(i > 12, "Shift+", "") & mcntFPstrL_NAME(i).Trim() & vbCrLf & mcntFPstrB_NAME(i), "")
                        mbtnKey(i).BackColor = If(mcntFPintF_FUNC(i), mcntFPcolBColor(i), SystemColors.Control)
                        mbtnKey(i).ForeColor = mcntFPcolFColor(i)
                    Next
                Case 5
                    mlblMsg.Text = mcntFPstrMsg
                    mlblMsg.Refresh()
                Case 6
                    mpgbBar.Maximum = Math.Max(mcntFPintPbar(0), 1)
                    mpgbBar.Value = Math.Min(Math.Max(mcntFPintPbar(1), 0), mpgbBar.Maximum)
                    mpgbBar.Refresh()
            End Select
        End Sub

    End Class

End Namespace

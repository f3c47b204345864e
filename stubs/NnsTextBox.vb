' Stand-in for the suite's input box NnsTextBox: a TextBox with the limits the range dialog checks.
Namespace NnsTextBox

    Public Class NnsTextBox
        Inherits TextBox

        Public NnsMinValue As Decimal?
        Public NnsMaxValue As Decimal?
        Public NnsOnlyChar As String

        ''' <summary>
        ''' Digits only (only NnsOnlyChar's characters where set), within NnsMinValue to NnsMaxValue where set.
        ''' </summary>
        Friend Function fncCheck() As Boolean
            Dim strAllowed As String = If(String.IsNullOrEmpty(NnsOnlyChar), "0123456789", NnsOnlyChar)
            If Me.Text = "" OrElse Me.Text.Length > 18 Then Return False
            For Each c As Char In Me.Text
                If c < "0"c OrElse c > "9"c OrElse strAllowed.IndexOf(c) < 0 Then Return False
            Next
            Return Not ((NnsMinValue.HasValue AndAlso CDec(Me.Text) < NnsMinValue) OrElse (NnsMaxValue.HasValue AndAlso CDec(Me.Text) > NnsMaxValue))
        End Function

    End Class

End Namespace

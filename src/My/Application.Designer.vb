Namespace My

    Partial Friend Class MyApplication

        <Global.System.Diagnostics.DebuggerStepThrough()> _
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.MT0230.mFrmMT0230
            ' Under Mono the message loop outlives a main form that is closed while a modal dialog
            ' runs, so the program ends once the form's own FormClosed has written everything back.
            AddHandler Me.MainForm.FormClosed, Sub() End
        End Sub
    End Class
End Namespace

' Stand-in for the suite's shared library cls共通: the password form and the date settings holder.
Namespace cls共通

    Public Class mFrmPassWord
        Inherits Form
    End Class

    Public Class mCls日付管理
        Public mint週開始 As Integer
        Public mint期首 As Integer
        Public mint締日 As Integer
    End Class

End Namespace

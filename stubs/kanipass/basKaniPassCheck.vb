' スタンドイン: 簡易パスワードの判定。
' パスワードの方式はメーカーのもので、このコードにはない。ここではどのパスワードも通さない。
Module basKaniPassCheck

    '==============================================================================
    '   機能      : 簡易パスワードの判定
    '   返り値    : 常に False（不一致）
    '==============================================================================
    Public Function Check_KaniPass(ByVal strProductID As String, ByVal intHoushiki As Integer, ByVal strPassword As String) As Boolean
        Return False
    End Function

End Module

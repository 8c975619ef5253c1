''' <summary>
''' Keeps app-wide settings in shared module fields and loads or saves the Tokumei option in an INI
''' file named after the executable in its startup folder. Get_Sys reads Option/Tokumei into
''' strTokumeiMode, and Put_Sys writes that field back to the same file.
''' </summary>
Module basORCA_Shinryo_Search

    ''' <summary>
    ''' Stays "0" until Get_Sys reads the INI value.
    ''' </summary>
    Public strTokumeiMode As String = "0"

    ' 試用期間日数
    Public intFreeDay As Integer
    ' 製品ID
    Public strProductID1 As String
    Public strProductID2 As String
    ' パス方式
    Public intPassHoushiki As Integer
    ' パスワードを取得するメンバーHP
    Public strMemberHP As String
    ' -1=終了、0=試用中、1=登録済み
    Public intUserComplet As Integer = -1

    '==============================================================================
    '   機能      : INI ファイル読込
    '   返り値    : 0       - 正常
    '  　　　　　　　以外　- 異常
    '   機能説明  : INI ファイルの 
    '==============================================================================
    Public Function Get_Sys() As Integer

        Dim Ini_Path As String
        Dim Ret As Integer
        Dim strTmp As New System.Text.StringBuilder
        ' This capacity is the buffer size passed to the API, so longer values come back cut
        ' short.
        strTmp.Capacity = 256

        Ini_Path = System.Windows.Forms.Application.StartupPath
        ' Adds a separator only when one is missing, so "C:\App" becomes "C:\App\" before the file
        ' name is appended.
        If Ini_Path.EndsWith("\") = False Then Ini_Path = Ini_Path & "\"
        Ini_Path = Ini_Path & Get_AppExeName2() & ".ini"

        '匿名モード
        Ret = GetPrivateProfileString("Option", "Tokumei", "0", strTmp, strTmp.Capacity, Ini_Path)
        strTokumeiMode = strTmp.ToString()

        ' A missing file or key still ends here, with strTokumeiMode set to the default "0".
        Return 0

    End Function

    '==============================================================================
    '   機能      : INI ファイル書込
    '   返り値    : 0       - 正常
    '  　　　　　　　以外　- 異常
    '   機能説明  : INI ファイルの 
    '==============================================================================
    Public Function Put_Sys() As Integer

        Dim Ini_Path As String
        Dim Ret As Integer

        Ini_Path = System.Windows.Forms.Application.StartupPath
        If Ini_Path.EndsWith("\") = False Then Ini_Path = Ini_Path & "\"
        Ini_Path = Ini_Path & Get_AppExeName2() & ".ini"

        '匿名モード
        Ret = WritePrivateProfileString("Option", "Tokumei", strTokumeiMode, Ini_Path)

        Return 0

    End Function

End Module

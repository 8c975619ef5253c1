''' <summary>
''' Holds the ORCA database connection as module-wide state, together with the helpers around it.
''' The five connection fields are loaded from the ORCA section of the INI file by Get_Sys_ORCA2,
''' written back by Put_Sys_ORCA2, and turned into an Npgsql connection string by
''' Create_Connection_Npgsql2. Execute_QueryNpgSQL runs SQL on the shared NpgsqlCmd and NpgsqlConn
''' and leaves its result in NpgsqlDataRdr, which the caller then reads and closes. The patient
''' search dialog stores the chosen patient in strNowORCAkanjyaCode and strORCAPatientName for other
''' forms to read.
''' </summary>
Module basORCA

    ' ORCA 接続設定
    Public strORCAIPAddress As String = ""
    Public strORCAPort As String = "5432"
    Public strORCADBName As String = ""
    Public strORCAUser As String = ""
    Public strORCAPassword As String = ""

    ' ORCA 接続
    Public strNpgsqlConnection As String
    Public NpgsqlConn As Npgsql.NpgsqlConnection
    Public NpgsqlCmd As Npgsql.NpgsqlCommand
    Public NpgsqlDataRdr As Npgsql.NpgsqlDataReader
    Public NpgsqlConnOpen As Boolean

    ' 患者検索画面で選んだ患者
    Public strNowORCAkanjyaCode As String = ""
    Public strORCAPatientName As String = ""

    '==============================================================================
    '   機能      : ORCA 接続設定を INI ファイルから読む
    '   返り値    : 0 - 正常
    '==============================================================================
    Public Function Get_Sys_ORCA2() As Integer

        strORCAIPAddress = Get_IniValue("ORCA", "IPAddress", "")
        ' The defaults match the field initialisers, so a missing key gives port 5432 and an empty
        ' value for every other field.
        strORCAPort = Get_IniValue("ORCA", "Port", "5432")
        strORCADBName = Get_IniValue("ORCA", "DBName", "")
        strORCAUser = Get_IniValue("ORCA", "User", "")
        strORCAPassword = Get_IniValue("ORCA", "Password", "")

        Return 0

    End Function

    '==============================================================================
    '   機能      : ORCA 接続設定を INI ファイルに書く
    '   返り値    : 0 - 正常
    '==============================================================================
    Public Function Put_Sys_ORCA2() As Integer

        ' Every key is rewritten, empty values included, and the password is stored exactly as
        ' typed.
        Dim Ini_Path As String = Get_IniPath()

        WritePrivateProfileString("ORCA", "IPAddress", strORCAIPAddress, Ini_Path)
        WritePrivateProfileString("ORCA", "Port", strORCAPort, Ini_Path)
        WritePrivateProfileString("ORCA", "DBName", strORCADBName, Ini_Path)
        WritePrivateProfileString("ORCA", "User", strORCAUser, Ini_Path)
        WritePrivateProfileString("ORCA", "Password", strORCAPassword, Ini_Path)

        Return 0

    End Function

    '==============================================================================
    '   機能      : ORCA（PostgreSQL）の接続文字列
    '==============================================================================
    Public Function Create_Connection_Npgsql2() As String

        Dim csb As New Npgsql.NpgsqlConnectionStringBuilder
        csb.Host = strORCAIPAddress
        ' CInt throws for a port that is not a whole number, an empty one included, and nothing
        ' here catches it.
        csb.Port = CInt(strORCAPort)
        csb.Database = strORCADBName
        csb.Username = strORCAUser
        csb.Password = strORCAPassword
        Return csb.ConnectionString

    End Function

    '==============================================================================
    '   機能      : SQL を実行して NpgsqlDataRdr に結果を置く
    '   引数      : intMode - 1=データリーダーで読む
    '   返り値    : 0 - 正常、-1 - エラー（NpgsqlDataRdr は Nothing）
    '==============================================================================
    Public Function Execute_QueryNpgSQL(ByVal strSQL As String, ByVal intMode As Integer, _
        ByVal ParamArray prmValues() As Npgsql.NpgsqlParameter) As Integer

        ' Npgsql allows only one open reader per connection, so a reader left open by the previous
        ' caller would make ExecuteReader fail. That is why any open reader is closed first.
        Try
            ' 前の検索で開いたままのデータリーダーを閉じる
            If NpgsqlDataRdr IsNot Nothing AndAlso Not NpgsqlDataRdr.IsClosed Then NpgsqlDataRdr.Close()

            NpgsqlCmd.Connection = NpgsqlConn
            NpgsqlCmd.CommandText = strSQL
            ' Clearing first keeps the previous query's parameters off this one; with no prmValues
            ' the command has none.
            NpgsqlCmd.Parameters.Clear()
            NpgsqlCmd.Parameters.AddRange(prmValues)
            NpgsqlDataRdr = NpgsqlCmd.ExecuteReader()
        Catch ex As Exception
            ' The error is shown here and the reader cleared, so callers only test for -1 and must
            ' not touch NpgsqlDataRdr. A NpgsqlCmd or NpgsqlConn that is Nothing also ends up
            ' here.
            NpgsqlDataRdr = Nothing
            MessageBox.Show(ex.Message, "エラー発生", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return -1
        End Try

        ' On success the reader is left open, positioned before its first row, and the caller must
        ' close it.
        Return 0

    End Function

    '==============================================================================
    '   機能      : ORCA が保存する形の患者番号（tbl_ptnum.ptnum）
    '==============================================================================
    Public Function Create_OrcaKanjyaCode(ByVal strCode As String) As String
        ' Only surrounding spaces are removed, so " 00002 " gives 00002.
        Return strCode.Trim()
    End Function

End Module

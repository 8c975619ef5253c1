''' <summary>
''' Shared helpers for settings, files and display text. Settings go through GetPrivateProfileString
''' and WritePrivateProfileString on an INI file beside the executable, named after the assembly;
''' Get_IniValue and the ORCA settings code both locate it with Get_IniPath, so they share one file.
''' Save_FileName, DGV2CSV and DownLoadFile_VBOnly wrap a dialog, a CSV export of a grid and an HTTP
''' download, and report failure through their return value: an empty string, -1 or an error
''' message. Convert_ORCADate_Wareki2 and Convert_Tokumei turn stored values into the text that
''' grids show.
''' </summary>
Module basCommon

    ' INI ファイル（Windows の kernel32、Windows 以外では stubs/kernel32 の libkernel32.so）
    Public Declare Function GetPrivateProfileString Lib "kernel32" ( _
        ByVal lpAppName As String, ByVal lpKeyName As String, ByVal lpDefault As String, _
        ByVal lpReturnedString As System.Text.StringBuilder, ByVal nSize As Integer, ByVal lpFileName As String) As Integer
    Public Declare Function WritePrivateProfileString Lib "kernel32" ( _
        ByVal lpAppName As String, ByVal lpKeyName As String, ByVal lpString As String, ByVal lpFileName As String) As Integer

    '==============================================================================
    '   機能      : プログラムのフォルダ（末尾の区切りなし）
    '==============================================================================
    Public Function Get_AppPath2() As String
        ' Both separator kinds are trimmed, so callers can append their own; a folder ending in a
        ' separator loses it.
        Return My.Application.Info.DirectoryPath.TrimEnd("\"c, "/"c)
    End Function

    '==============================================================================
    '   機能      : 実行ファイル名（拡張子なし）
    '==============================================================================
    Public Function Get_AppExeName2() As String
        ' AssemblyName carries no extension, so Get_IniPath can append .ini to it directly.
        Return My.Application.Info.AssemblyName
    End Function

    '==============================================================================
    '   機能      : INI ファイルのパス（Get_Sys と同じファイル）
    '==============================================================================
    Public Function Get_IniPath() As String
        Dim Ini_Path As String = System.Windows.Forms.Application.StartupPath
        ' The backslash is added only when missing, so the path never gets a doubled separator.
        ' For example, folder D:\Apps and assembly Foo give D:\Apps\Foo.ini.
        If Ini_Path.EndsWith("\") = False Then Ini_Path = Ini_Path & "\"
        Return Ini_Path & Get_AppExeName2() & ".ini"
    End Function

    '==============================================================================
    '   機能      : INI ファイルの1項目を読む（なければ既定値）
    '==============================================================================
    Public Function Get_IniValue(ByVal strSection As String, ByVal strKey As String, ByVal strDefault As String) As String
        Dim strTmp As New System.Text.StringBuilder
        strTmp.Capacity = 256
        ' The API copies at most nSize−1 characters plus a terminating null, so a value longer
        ' than 255 characters comes back cut short. A missing section or key makes it copy
        ' strDefault instead.
        GetPrivateProfileString(strSection, strKey, strDefault, strTmp, strTmp.Capacity, Get_IniPath())
        Return strTmp.ToString()
    End Function

    '==============================================================================
    '   機能      : コマンドライン引数（1つの文字列）
    '==============================================================================
    Public Function Get_CommandLine() As String
        ' Arguments are rejoined with single spaces, so quoting is lost: one argument "a b" and
        ' two arguments a and b give the same string.
        Return String.Join(" ", My.Application.CommandLineArgs.ToArray())
    End Function

    '==============================================================================
    '   機能      : ファイルの有無
    '==============================================================================
    Public Function File_Found(ByVal strFileName As String) As Boolean
        Return System.IO.File.Exists(strFileName)
    End Function

    '==============================================================================
    '   機能      : 保存ファイル名を選ぶ
    '   返り値    : 選んだパス、キャンセル時は ""
    '==============================================================================
    Public Function Save_FileName(ByVal strDefaultName As String, ByVal strFolder As String, _
        ByVal strFilter As String, ByVal strTitle As String) As String

        ' Using disposes the dialog on both paths, including the early Return after OK.
        Using sfd As New SaveFileDialog
            sfd.FileName = strDefaultName
            sfd.InitialDirectory = strFolder
            sfd.Filter = strFilter
            sfd.Title = strTitle
            If sfd.ShowDialog() = DialogResult.OK Then Return sfd.FileName
        End Using
        Return ""

    End Function

    '==============================================================================
    '   機能      : データグリッドビューを CSV（Shift_JIS）に書く
    '   返り値    : 0 - 正常、-1 - 書込エラー
    '==============================================================================
    Public Function DGV2CSV(ByVal dgv As DataGridView, ByVal strFileName As String) As Integer

        Dim lstField As New List(Of String)

        Try
            ' Code page 932 is Shift_JIS, and False overwrites any existing file. Any exception,
            ' whether from opening the file or writing a row, gives -1 below. Lines written before
            ' the failure stay in the file once Using disposes the writer.
            Using sw As New System.IO.StreamWriter(strFileName, False, System.Text.Encoding.GetEncoding(932))
                ' 見出し
                For Each c As DataGridViewColumn In dgv.Columns
                    lstField.Add(Quote_CSV(c.HeaderText))
                Next
                sw.WriteLine(String.Join(",", lstField))

                ' 明細
                For Each r As DataGridViewRow In dgv.Rows
                    lstField.Clear()
                    For Each cell As DataGridViewCell In r.Cells
                        ' Convert.ToString turns a Nothing cell value into an empty string, so an
                        ' empty cell is written as "".
                        lstField.Add(Quote_CSV(Convert.ToString(cell.Value)))
                    Next
                    sw.WriteLine(String.Join(",", lstField))
                Next
            End Using
        Catch ex As Exception
            Return -1
        End Try

        Return 0

    End Function

    ' CSV の1項目（ダブルクォートで囲み、中のダブルクォートは2つにする）
    Private Function Quote_CSV(ByVal strValue As String) As String
        ' Every field is quoted, so commas and line breaks inside a value stay within it. For
        ' example, 山田 "太郎" becomes "山田 ""太郎""".
        Return """" & strValue.Replace("""", """""") & """"
    End Function

    '==============================================================================
    '   機能      : ファイルのダウンロード
    '   返り値    : "" - 正常、以外 - エラーメッセージ
    '==============================================================================
    Public Function DownLoadFile_VBOnly(ByVal strURL As String, ByVal strFileName As String) As String

        Try
            Using wcClient As New Net.WebClient()
                wcClient.DownloadFile(strURL, strFileName)
            End Using
        Catch ex As Exception
            ' Any failure, whether network, HTTP status or file, comes back as its message. For an
            ' HTTP error, WebClient's message names the status, such as 404.
            Return ex.Message
        End Try

        Return ""

    End Function

    '==============================================================================
    '   機能      : ORCA の日付（yyyymmdd）を和暦（S55.01.15）にする
    '   返り値    : 8桁の数字でないときはそのまま
    '==============================================================================
    Public Function Convert_ORCADate_Wareki2(ByVal strDate As String) As String

        ' Comparing fixed-width yyyymmdd strings ordinally orders them like dates, so each branch
        ' below tests an era's first day, newest first. Each base year is the year before the
        ' era's first year, so that first year maps to 01.
        Dim strEra As String
        Dim intBaseYear As Integer

        ' Only exactly eight digits are converted. Anything else, such as 1980/1/15, is returned
        ' unchanged.
        If Not System.Text.RegularExpressions.Regex.IsMatch(strDate, "^[0-9]{8}$") Then Return strDate

        ' 元号ごとの初日
        If String.CompareOrdinal(strDate, "20190501") >= 0 Then
            strEra = "R" : intBaseYear = 2018
        ElseIf String.CompareOrdinal(strDate, "19890108") >= 0 Then
            strEra = "H" : intBaseYear = 1988
        ElseIf String.CompareOrdinal(strDate, "19261225") >= 0 Then
            strEra = "S" : intBaseYear = 1925
        ElseIf String.CompareOrdinal(strDate, "19120730") >= 0 Then
            strEra = "T" : intBaseYear = 1911
        Else
            strEra = "M" : intBaseYear = 1867
        End If

        ' Example: 19800115 is at or after 19261225 but before 19890108, so it takes S and
        ' 1980−1925 = 55, giving S55.01.15. Likewise 20190501 gives R01.05.01.
        Return strEra & (CInt(strDate.Substring(0, 4)) - intBaseYear).ToString("00") & "." _
            & strDate.Substring(4, 2) & "." & strDate.Substring(6, 2)

    End Function

    '==============================================================================
    '   機能      : 匿名モードの伏せ字（先頭 n 文字以降を記号にする）
    '==============================================================================
    Public Function Convert_Tokumei(ByVal strValue As String, ByVal intKeep As Integer, ByVal strMark As String) As String

        ' Example: 00001 with intKeep 3 and mark X keeps 000 and replaces the remaining two
        ' characters, giving 000XX. Only the first character of strMark is used, and a string no
        ' longer than intKeep is returned as is.
        If strValue.Length <= intKeep Then Return strValue
        Return strValue.Substring(0, intKeep) & New String(strMark(0), strValue.Length - intKeep)

    End Function

End Module

Option Strict Off
Option Explicit On

Module basAutoUpdate
''' <summary>
''' Update page address; Check_Update downloads it and Download_Update_File derives the executable
''' address from it, so it must be set before either runs.
''' </summary>
Public strUpdateURL As String
''' <summary>
''' Set by Check_Update only when the page version differs from the running one, and shown in the
''' update prompt.
''' </summary>
Public strUpdate_Version As String

    ''' <summary>
    ''' Returns 1 only when an exception escapes, after showing its message; otherwise 0, including
    ''' when the user declines or the download fails. A successful download restarts the application
    ''' to run the new executable.
    ''' </summary>
    Public Function Auto_Update() As Integer
        Dim lngRet As Integer
        Dim ret As Boolean
        Dim IntRet As Integer

        lngRet = 0
        ret = False
        IntRet = 0

        Try
            ret = Check_Update()
            If ret = True Then
                If MessageBox.Show("最新版 " & strUpdate_Version & "に更新しますか？", _
                    "更新確認", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then

                    IntRet = Download_Update_File()
                    If IntRet = 0 Then
                        Application.Restart()
                    End If
                End If
            Else
                MessageBox.Show("最新のバージョンです。", "更新版なし", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                lngRet = 0
            End If


        Catch ex As Exception
            MessageBox.Show(ex.Message, "エラー発生", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            lngRet = 1
        End Try
        Return lngRet

    End Function

    Public Function Check_Update() As Boolean
        Dim Dat_Pos As Integer
        Dim Dat_Pos2 As Integer
        Dim wcClient As Net.WebClient = Nothing
        Dim wcResult As String
        Dim ret As Boolean
        Dim Version_String As String
        Dim Local_Version As String

        Version_String = ""
        Local_Version = String.Format("Ver-{0}", My.Application.Info.Version.ToString())

        Dat_Pos = 0
        Dat_Pos2 = 0
        ret = False

        Try
            wcClient = New Net.WebClient()
            wcClient.Encoding = System.Text.Encoding.GetEncoding(932)
            wcResult = wcClient.DownloadString(strUpdateURL)
            wcClient.Dispose()

            Dat_Pos = wcResult.IndexOf("Ver-", 0)
            If Dat_Pos >= 0 Then
                ' The version text runs from "Ver-" to the first " は" after it, so that marker
                ' must follow the version on the page.
                Dat_Pos2 = wcResult.IndexOf(" は", Dat_Pos)
                Version_String = wcResult.Substring(Dat_Pos, Dat_Pos2 - Dat_Pos)
            Else
                ' バージョンのないページは読めないページとする
                Throw New FormatException("バージョン情報が見つかりません。")
            End If

            ' Any difference counts as an update, even an older page version; no numeric ordering
            ' is done.
            If Version_String <> Local_Version Then
                ret = True
                strUpdate_Version = Version_String
            Else
                ret = False
            End If

        Catch ex As Exception
            ' 読めないときも WebClient を解放し、エラーは呼び出し元で表示する
            If wcClient IsNot Nothing Then wcClient.Dispose()
            Throw
        End Try
        Return ret
    End Function

    Public Function Download_Update_File() As Integer
        Dim exe_name As String
        Dim appPath As String
        Dim URL As String
        Dim erStr As String
        Dim Retcode As Integer

        exe_name = Get_AppExeName2()
        appPath = Get_AppPath2() & "\"

        ' The executable sits beside the page with the same name, for example ".../tool.html"
        ' becomes ".../tool.exe".
        URL = strUpdateURL.Replace(".html", ".exe")

        erStr = ""
        Retcode = 0
        Try
            ' File.Move fails when the target already exists, so a leftover .old from an earlier
            ' update is removed first.
            If File_Found(appPath & exe_name & ".old") = True Then
                System.IO.File.Delete(appPath & exe_name & ".old")
            End If
            ' Renaming frees the name for the download and keeps the current copy so it can be
            ' restored.
            System.IO.File.Move(appPath & exe_name & ".exe", appPath & exe_name & ".old")
            erStr = DownLoadFile_VBOnly(URL, appPath & exe_name & ".exe")
            ' An empty string from DownLoadFile_VBOnly means success; any other text is the error
            ' message.
            If erStr.Length = 0 Then
                Retcode = 0
            Else
                System.IO.File.Move(appPath & exe_name & ".old", appPath & exe_name & ".exe")
                Call MessageBox.Show(erStr, "エラー発生", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Retcode = 1
            End If

        Catch ex As Exception
            Retcode = 1
        End Try
        Return Retcode
    End Function

    End Module

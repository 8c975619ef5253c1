''' <summary>
''' Startup registration dialog that reports its outcome through the module value intUserComplet.
''' That value becomes 1 after a password Check_KaniPass accepts, 0 when the user picks the trial,
''' and is left as it was on End. Load records the first start day in the KaniPass INI section and
''' derives the remaining trial days from intFreeDay. The trial button is enabled only while days
''' remain.
''' </summary>
Public Class frmKaniPass

    Private Sub frmKaniPass_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim strStartDay As String
        Dim dtStart As Date
        Dim intRestDay As Integer = 0

        ' 初回起動日を記録する
        strStartDay = Get_IniValue("KaniPass", "StartDay", "")
        ' Only a missing or empty StartDay is replaced; an unreadable value stays in the file and
        ' counts as no days left.
        If strStartDay.Length = 0 Then
            strStartDay = Date.Today.ToString("yyyyMMdd")
            WritePrivateProfileString("KaniPass", "StartDay", strStartDay, Get_IniPath())
        End If

        ' 試用残日数（初回起動日が今日より後なら0日）
        If Date.TryParseExact(strStartDay, "yyyyMMdd", Globalization.CultureInfo.InvariantCulture, _
            Globalization.DateTimeStyles.None, dtStart) AndAlso dtStart <= Date.Today Then
            ' Both dates are at midnight, so TotalDays is whole. Example with intFreeDay 10:
            ' starting today leaves 10, three days ago leaves 7, and eleven days ago gives −1,
            ' clamped to 0. A start day after today skips this line and stays 0.
            intRestDay = Math.Max(0, intFreeDay - CInt((Date.Today - dtStart).TotalDays))
        End If

        Me.lblProductID.Text = "製品ID : " & strProductID1 & "-" & strProductID2
        Me.lblRestDay.Text = "試用期間 残り " & intRestDay.ToString & " 日 / " & intFreeDay.ToString & " 日"
        Me.cmdTrial.Enabled = (intRestDay > 0)

    End Sub

    ''' <summary>
    ''' The product ID is passed without the hyphen shown in the label. A refused password keeps the
    ''' form open.
    ''' </summary>
    Private Sub cmdRegist_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRegist.Click
        ' 登録
        If Check_KaniPass(strProductID1 & strProductID2, intPassHoushiki, Me.txtPassword.Text) = True Then
            intUserComplet = 1
            Me.Close()
        Else
            MessageBox.Show("パスワードが違います。", "パスワードエラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
    End Sub

    Private Sub cmdTrial_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTrial.Click
        ' 試用
        intUserComplet = 0
        Me.Close()
    End Sub

    Private Sub cmdEnd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEnd.Click
        ' 終了
        Me.Close()
    End Sub

    Private Sub lnkMemberHP_LinkClicked(ByVal sender As System.Object, ByVal e As LinkLabelLinkClickedEventArgs) Handles lnkMemberHP.LinkClicked
        ' メンバーHP（パスワードの取得）
        Try
            Process.Start(strMemberHP)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub
End Class

' 起動時の簡易パスワード・試用期間
Public Class KaniPassTests

    ''' <summary>
    ''' xUnit builds a new instance for each test, so every test starts with 10 free days and
    ''' intUserComplet at −1. The −1 shows whether the form changed it.
    ''' </summary>
    Public Sub New()
        Reset_All()
        intFreeDay = 10
        intUserComplet = -1
    End Sub

    <Fact>
    Sub First_start_gives_trial_days_and_trial_gives_0()
        Using frm As New frmKaniPass
            frm.Show()
            ' Started today, so 10 − 0 leaves all 10 days.
            Assert.Contains("残り 10 日", frm.lblRestDay.Text)
            Assert.Equal(Date.Today.ToString("yyyyMMdd"), Get_IniValue("KaniPass", "StartDay", ""))
            Assert.True(frm.cmdTrial.Enabled)
            frm.cmdTrial.PerformClick()
        End Using
        Assert.Equal(0, intUserComplet)
    End Sub

    <Fact>
    Sub Trial_over_disables_trial_and_end_leaves_minus_1()
        ' Started eleven days ago: 10 − 11 = −1, clamped to 0, so the trial button is off.
        WritePrivateProfileString("KaniPass", "StartDay", Date.Today.AddDays(-(intFreeDay + 1)).ToString("yyyyMMdd"), Get_IniPath())
        Using frm As New frmKaniPass
            frm.Show()
            Assert.False(frm.cmdTrial.Enabled)
            Assert.Contains("残り 0 日", frm.lblRestDay.Text)
            frm.cmdEnd.PerformClick()
        End Using
        Assert.Equal(-1, intUserComplet)
    End Sub

    <Fact>
    Sub Start_day_after_today_counts_as_no_days_left()
        ' Three days ahead fails the dtStart <= Today check in Load, so the remaining days stay 0.
        WritePrivateProfileString("KaniPass", "StartDay", Date.Today.AddDays(3).ToString("yyyyMMdd"), Get_IniPath())
        Using frm As New frmKaniPass
            frm.Show()
            Assert.False(frm.cmdTrial.Enabled)
        End Using
    End Sub

    <Fact>
    Sub Typed_password_is_refused_and_leaves_minus_1()
        Dim strCaption As String = ""
        Using frm As New frmKaniPass
            frm.Show()
            ' Check_KaniPass in basKaniPassCheck returns False for every input, so any typed text
            ' is refused.
            frm.txtPassword.Text = "QDKJ-1234-5678"
            On_Modal(Sub(f)
                         strCaption = f.Text
                         f.Close()
                     End Sub)
            frm.cmdRegist.PerformClick()
            Assert.Equal("パスワードエラー", strCaption)
            Assert.True(frm.Visible)
        End Using
        Assert.Equal(-1, intUserComplet)
    End Sub

End Class

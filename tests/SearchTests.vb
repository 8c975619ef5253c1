' 検索（cmdSearch_Click と Set_Data）、ORCA 設定、匿名モード
Public Class SearchTests

    Public Sub New()
        Reset_All()
    End Sub

    ''' <summary>
    ''' Turns a flat list into key/value pairs, so Days(5, 1, 30, 2) gives {5→1, 30→2}. A repeated
    ''' key keeps its last value, and an odd count throws at i + 1.
    ''' </summary>
    Private Shared Function Days(ByVal ParamArray intDayCount() As Integer) As Dictionary(Of Integer, Integer)
        Dim dic As New Dictionary(Of Integer, Integer)
        For i = 0 To intDayCount.Length - 1 Step 2
            dic(intDayCount(i)) = intDayCount(i + 1)
        Next
        Return dic
    End Function

    <Fact>
    Sub Month_range_gives_one_row_per_day_from_all_five_slots()
        Add_Patient(1, "00001", "ヤマダ ハナコ", "山田 花子", "2", "19800115")
        For i = 1 To 5
            Add_Tensu("11100000" & i, "行為" & i)
        Next
        ' Five slots in one September record; the asserts below expect rows dated 09/05 and 09/30.
        Add_Act(1, "201409", 1, {"111000001", "111000002", "111000003", "111000004", "111000005"}, {1234.5D, 1, 2, 3, 4}, Days(5, 1, 30, 2))
        Add_Act(1, "201408", 2, {"111000001"}, {1}, Days(1, 1))
        Add_Act(1, "201411", 3, {"111000001"}, {1}, Days(1, 1))
        Using frm = Open_Main()
            Assert.EndsWith("(試用中)", frm.Text)
            ' The range starts on 9/11, yet a 09/05 row is expected, so whole months are searched
            ' and the August and November records stay out. Five slots on two days give 10 rows.
            Dim rows = Search(frm, #9/11/2014#, #10/1/2014#)
            Assert.Equal(10, rows.Count)
            ' 1234.5 is expected as 1,234.50, and the last column as the act name followed by カナ.
            Assert.Contains("00001" & vbTab & "ヤマダ ハナコ" & vbTab & "山田 花子" & vbTab & "女" & vbTab & "S55.01.15" & vbTab & "2014/09/05" & vbTab & "111000001" & vbTab & "行為1" & vbTab & "1,234.50" & vbTab & "行為1カナ", rows)
            For i = 1 To 5
                Dim strName = "行為" & i & vbTab
                Assert.Equal(2, rows.Where(Function(r) r.Contains(strName)).Count)
            Next
            Assert.Equal(5, rows.Where(Function(r) r.Contains("2014/09/30")).Count)
        End Using
    End Sub

    <Fact>
    Sub Name_search_matches_start_or_anywhere()
        Add_Patient(1, "00001", "ア", "患者", "1", "19800115")
        Add_Tensu("111000001", "初診料")
        Add_Tensu("111000002", "再診料")
        Add_Act(1, "201409", 1, {"111000001", "111000002"}, {1, 1}, Days(1, 1))
        Using frm = Open_Main()
            ' By default only the start of the name is matched, so 診料 finds nothing and 初 finds
            ' 初診料. With optKubun2 a match anywhere counts, so both acts are found.
            frm.txtSName.Text = "診料"
            Assert.Empty(Search(frm, #9/1/2014#, #9/1/2014#))
            frm.txtSName.Text = "初"
            Assert.Single(Search(frm, #9/1/2014#, #9/1/2014#))
            frm.optKubun2.Checked = True
            frm.txtSName.Text = "診料"
            Assert.Equal(2, Search(frm, #9/1/2014#, #9/1/2014#).Count)
        End Using
    End Sub

    <Fact>
    Sub Patient_number_filter_compares_the_trimmed_number()
        Add_Patient(1, "00001", "ア", "患者1", "1", "19800115")
        Add_Patient(2, "00002", "イ", "患者2", "1", "19800115")
        Add_Tensu("111000001", "初診料")
        Add_Act(1, "201409", 1, {"111000001"}, {1}, Days(1, 1))
        Add_Act(2, "201409", 1, {"111000001"}, {1}, Days(2, 1))
        Using frm = Open_Main()
            ' Spaces around the typed number are ignored.
            frm.txtSPTCode.Text = " 00002 "
            Dim rows = Search(frm, #9/1/2014#, #9/1/2014#)
            Assert.Single(rows)
            Assert.StartsWith("00002" & vbTab, rows(0))
        End Using
    End Sub

    <Fact>
    Sub Each_sort_order()
        Add_Patient(1, "00103", "ウ", "A", "1", "19800115")
        Add_Patient(2, "00201", "イ", "B", "1", "19800115")
        Add_Patient(3, "00302", "ア", "C", "1", "19800115")
        Add_Tensu("111000001", "初診料")
        For i = 1 To 3
            Add_Act(i, "201409", 1, {"111000001"}, {1}, Days(1, 1))
        Next
        Using frm = Open_Main()
            ' The patient numbers are 00103, 00201 and 00302, with kana ウ, イ and ア. Number order
            ' gives ABC and kana order gives CBA. Terminal-digit order, led by the last digits 01,
            ' 02 and 03, gives BCA.
            For Each t In {Tuple.Create("患者番号", "ABC"), Tuple.Create("フリガナ", "CBA"), Tuple.Create("ターミナルデジット", "BCA")}
                frm.cmbSort.Text = t.Item1
                ' Column 2 of each tab-separated row is the patient name.
                Assert.Equal(t.Item2, String.Concat(Search(frm, #9/1/2014#, #9/1/2014#).Select(Function(r) r.Split(CChar(vbTab))(2))))
            Next
        End Using
    End Sub

    <Fact>
    Sub Anonymous_mode_saved_by_option_masks_first_three_columns()
        Add_Patient(1, "00001", "ヤマダ タロウ", "山田 太郎", "1", "19800115")
        Add_Tensu("111000001", "初診料")
        Add_Act(1, "201409", 1, {"111000001"}, {1}, Days(1, 1))
        Using frmOP As New frmOption
            frmOP.Show()
            frmOP.chkTokumei.Checked = True
            frmOP.cmdOK.PerformClick()
        End Using
        ' Clearing the global before opening the main form shows that the mode comes back from the
        ' saved setting.
        strTokumeiMode = "0"
        Using frm = Open_Main()
            Assert.Equal("1", strTokumeiMode)
            ' The patient number, kana and name are masked; 000XX is 00001 with three characters
            ' kept.
            Assert.StartsWith("000XX" & vbTab & "ヤマ〇〇〇〇" & vbTab & "山〇〇〇" & vbTab & "男", Search(frm, #9/1/2014#, #9/1/2014#)(0))
        End Using
    End Sub

    <Fact>
    Sub Search_that_finds_nothing_then_one_that_finds_rows()
        Add_Patient(1, "00001", "ア", "患者", "1", "19800115")
        Add_Tensu("111000001", "初診料")
        Add_Act(1, "201409", 1, {"111000001"}, {1}, Days(1, 1))
        Using frm = Open_Main()
            ' A search that finds nothing must not stop the next search from finding the row.
            Assert.Empty(Search(frm, #1/1/2000#, #1/1/2000#))
            Assert.Single(Search(frm, #9/1/2014#, #9/1/2014#))
        End Using
    End Sub

    <Fact>
    Sub Settings_saved_by_the_dialog_are_read_back()
        Using frm As New frmORCASetting2_2
            frm.Show()
            frm.txtIPAddress.Text = "192.0.2.1"
            frm.txtPort.Text = "5433"
            frm.txtDBName.Text = "orcadb"
            frm.txtUser.Text = "orcauser"
            frm.txtPassword.Text = "secret"
            frm.cmdOK.PerformClick()
        End Using
        ' Clearing the globals makes the assertion depend only on what Get_Sys_ORCA2 reads from
        ' the file.
        strORCAIPAddress = "" : strORCAPort = "" : strORCADBName = "" : strORCAUser = "" : strORCAPassword = ""
        Get_Sys_ORCA2()
        Assert.Equal("192.0.2.1|5433|orcadb|orcauser|secret", String.Join("|", strORCAIPAddress, strORCAPort, strORCADBName, strORCAUser, strORCAPassword))
        ' Rewrites the INI file with only IPAddress, using forward slashes in the path, so the
        ' port falls back to its default of 5432.
        IO.File.WriteAllText(Get_IniPath().Replace("\", "/"), "[ORCA]" & vbLf & "IPAddress=h" & vbLf)
        Get_Sys_ORCA2()
        Assert.Equal("5432", strORCAPort)
    End Sub

    <Fact>
    Sub First_start_asks_for_the_settings_and_reaches_the_database()
        Dim strCaption As String = ""
        Add_Patient(1, "00001", "ア", "患者", "1", "19800115")
        Add_Tensu("111000001", "初診料")
        Add_Act(1, "201409", 1, {"111000001"}, {1}, Days(1, 1))
        strORCAIPAddress = ""
        ' One callback per dialog, in the expected order. The first chooses the trial and the
        ' second records the next dialog's caption. The third fills the settings dialog for the
        ' local database and saves it.
        On_Modal(Sub(f) DirectCast(f, frmKaniPass).cmdTrial.PerformClick(),
                 Sub(f)
                     strCaption = f.Text
                     f.Close()
                 End Sub,
                 Sub(f)
                     Dim frmS = DirectCast(f, frmORCASetting2_2)
                     frmS.txtIPAddress.Text = "127.0.0.1"
                     frmS.txtPort.Text = strPort
                     frmS.txtDBName.Text = "orca"
                     frmS.txtUser.Text = "orca"
                     frmS.txtPassword.Text = "orca"
                     frmS.cmdOK.PerformClick()
                 End Sub)
        Using frm As New frmMain
            frm.Show()
            Assert.Equal("初回起動", strCaption)
            ' Finding one row shows that the main form connected with the settings just saved.
            Assert.Single(Search(frm, #9/1/2014#, #9/1/2014#))
        End Using
    End Sub

    <Fact>
    Sub Era_boundaries()
        ' Each pair is the last day of one era and the first day of the next. The final input is
        ' not eight digits and comes back unchanged.
        Assert.Equal("M45.07.29", Convert_ORCADate_Wareki2("19120729"))
        Assert.Equal("T01.07.30", Convert_ORCADate_Wareki2("19120730"))
        Assert.Equal("T15.12.24", Convert_ORCADate_Wareki2("19261224"))
        Assert.Equal("S01.12.25", Convert_ORCADate_Wareki2("19261225"))
        Assert.Equal("S64.01.07", Convert_ORCADate_Wareki2("19890107"))
        Assert.Equal("H01.01.08", Convert_ORCADate_Wareki2("19890108"))
        Assert.Equal("H31.04.30", Convert_ORCADate_Wareki2("20190430"))
        Assert.Equal("R01.05.01", Convert_ORCADate_Wareki2("20190501"))
        Assert.Equal("1980/1/15", Convert_ORCADate_Wareki2("1980/1/15"))
    End Sub

End Class

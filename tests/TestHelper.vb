' テスト共通: ORCA スタンドインのデータ、モーダル画面の操作、メイン画面の起動
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Module TestHelper

    Public ReadOnly strPort As String = If(Environment.GetEnvironmentVariable("ORCA_PORT"), "15432")

    ' ORCA スタンドインで SQL を実行する（テスト用のデータ）
    Sub Db(ByVal ParamArray strSQL() As String)
        Using cn As New Npgsql.NpgsqlConnection("Host=127.0.0.1;Port=" & strPort & ";Database=orca;Username=orca;Password=orca")
            cn.Open()
            For Each s In strSQL
                Using cmd As New Npgsql.NpgsqlCommand(s, cn)
                    cmd.ExecuteNonQuery()
                End Using
            Next
        End Using
    End Sub

    ' テーブルを空にして INI ファイルを消す
    Sub Reset_All()
        Db("TRUNCATE tbl_ptnum, tbl_ptinf, tbl_sryact, tbl_tensu, tbl_sryacct_main")
        IO.File.Delete(Get_IniPath().Replace("\", "/"))
        strTokumeiMode = "0"
    End Sub

    Sub Add_Patient(ByVal intPtid As Integer, ByVal strPtnum As String, ByVal strKana As String, ByVal strName As String, ByVal strSex As String, ByVal strBirthday As String)
        Db(String.Format("INSERT INTO tbl_ptnum VALUES ({0},'{1}')", intPtid, strPtnum),
           String.Format("INSERT INTO tbl_ptinf VALUES ({0},'{1}','{2}','{3}','{4}')", intPtid, strKana, strName, strSex, strBirthday))
    End Sub

    Sub Add_Tensu(ByVal strCode As String, ByVal strName As String)
        Db(String.Format("INSERT INTO tbl_tensu VALUES ('{0}','99999999','{1}','{1}カナ')", strCode, strName))
    End Sub

    ' 1剤分の診療行為（コード1～5と数量）と、日ごとの回数（day => 回数、他は0）
    Sub Add_Act(ByVal intPtid As Integer, ByVal strYM As String, ByVal intZainum As Integer, ByVal strCodes() As String, ByVal decSuryo() As Decimal, ByVal dicDays As Dictionary(Of Integer, Integer))
        Dim strCd As String = "", strCnt As String = ""
        For i = 0 To 4
            strCd &= ",srycd" & (i + 1) & ",srysuryo" & (i + 1)
            strCnt &= If(i < strCodes.Length, ",'" & strCodes(i) & "'," & decSuryo(i), ",NULL,NULL")
        Next
        Dim strDays = Enumerable.Range(1, 31).Select(Function(d) If(dicDays.ContainsKey(d), dicDays(d), 0).ToString())
        Db(String.Format("INSERT INTO tbl_sryact (ptid,sryka,sryym,nyugaikbn,zainum{0}) VALUES ({1},'01','{2}','1',{3}{4})", strCd, intPtid, strYM, intZainum, strCnt),
           String.Format("INSERT INTO tbl_sryacct_main VALUES ({0},'01','{1}','1',{2},{3})", intPtid, strYM, intZainum, String.Join(",", strDays)))
    End Sub

    ' 開いたモーダル画面を開いた順に handlers で操作する
    Function On_Modal(ByVal ParamArray handlers() As Action(Of Form)) As Timer
        Dim queue As New Queue(Of Action(Of Form))(handlers)
        Dim done As New HashSet(Of Form)
        Dim tmr As New Timer With {.Interval = 50}
        AddHandler tmr.Tick, Sub()
                                 For Each f In Application.OpenForms.Cast(Of Form).Where(Function(x) x.Modal AndAlso Not done.Contains(x)).ToArray()
                                     If queue.Count = 0 Then tmr.Stop() : Exit For
                                     done.Add(f)
                                     queue.Dequeue()(f)
                                 Next
                             End Sub
        tmr.Start()
        Return tmr
    End Function

    ' 簡易パスワード画面で「試用」を押してメイン画面を開く（ORCA 設定はスタンドイン）
    Function Open_Main() As frmMain
        strORCAIPAddress = "127.0.0.1" : strORCAPort = strPort
        strORCADBName = "orca" : strORCAUser = "orca" : strORCAPassword = "orca"
        Put_Sys_ORCA2()
        On_Modal(Sub(f) DirectCast(f, frmKaniPass).cmdTrial.PerformClick())
        Dim frm As New frmMain
        frm.Show()
        Return frm
    End Function

    ' 期間を指定して検索し、グリッドの各行をタブ区切りで返す
    Function Search(ByVal frm As frmMain, ByVal dtFrom As Date, ByVal dtTo As Date) As List(Of String)
        frm.txtDay1.Value = dtFrom
        frm.txtDay2.Value = dtTo
        frm.cmdSearch.PerformClick()
        Return frm.dgvData.Rows.Cast(Of DataGridViewRow).Select(Function(r) String.Join(vbTab, r.Cells.Cast(Of DataGridViewCell).Select(Function(c) c.Value))).ToList()
    End Function

End Module

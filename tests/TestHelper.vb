' テスト共通: ORCA スタンドインのデータ、モーダル画面の操作、メイン画面の起動
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Module TestHelper

    ''' <summary>
    ''' The port comes from an environment variable and falls back to "15432" when it is unset.
    ''' </summary>
    Public ReadOnly strPort As String = If(Environment.GetEnvironmentVariable("ORCA_PORT"), "15432")

    ' ORCA スタンドインで SQL を実行する（値は @p0, @p1 ... で渡す）
    Sub Db(ByVal strSQL As String, ByVal ParamArray values() As Object)
        Using cn As New Npgsql.NpgsqlConnection("Host=127.0.0.1;Port=" & strPort & ";Database=orca;Username=orca;Password=orca"),
              cmd As New Npgsql.NpgsqlCommand(strSQL, cn)
            ' Parameters are named p0, p1 and so on in argument order, matching the @p0, @p1
            ' placeholders in the SQL, and a Nothing value is sent as DBNull so it is stored as
            ' SQL NULL.
            For i = 0 To values.Length - 1
                cmd.Parameters.AddWithValue("p" & i, If(values(i), DBNull.Value))
            Next
            ' Each call opens and disposes its own connection, so every statement runs on its own.
            cn.Open()
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ' @p0 から n 個のパラメータ
    Private Function Params(ByVal n As Integer) As String
        ' For example, n = 3 gives "@p0,@p1,@p2".
        Return String.Join(",", Enumerable.Range(0, n).Select(Function(i) "@p" & i))
    End Function

    ' テーブルを空にして INI ファイルを消す
    Sub Reset_All()
        Db("TRUNCATE tbl_ptnum, tbl_ptinf, tbl_sryact, tbl_tensu, tbl_sryacct_main")
        ' File.Delete does not throw when the file is already gone, so repeated resets are
        ' harmless.
        IO.File.Delete(Get_IniPath().Replace("\", "/"))
        ' The module-level flag is set back to "0" so tests do not see each other's setting.
        strTokumeiMode = "0"
    End Sub

    Sub Add_Patient(ByVal intPtid As Integer, ByVal strPtnum As String, ByVal strKana As String, ByVal strName As String, ByVal strSex As String, ByVal strBirthday As String)
        Db("INSERT INTO tbl_ptnum VALUES (@p0,@p1)", intPtid, strPtnum)
        Db("INSERT INTO tbl_ptinf VALUES (@p0,@p1,@p2,@p3,@p4)", intPtid, strKana, strName, strSex, strBirthday)
    End Sub

    Sub Add_Tensu(ByVal strCode As String, ByVal strName As String)
        ' The second column is always '99999999', and the fourth gets the name with カナ appended.
        Db("INSERT INTO tbl_tensu VALUES (@p0,'99999999',@p1,@p2)", strCode, strName, strName & "カナ")
    End Sub

    ' 1剤分の診療行為（コード1～5と数量）と、日ごとの回数（day => 回数、他は0）
    Sub Add_Act(ByVal intPtid As Integer, ByVal strYM As String, ByVal intZainum As Integer, ByVal strCodes() As String, ByVal decSuryo() As Decimal, ByVal dicDays As Dictionary(Of Integer, Integer))
        ' These five key values start both inserts below, so the act row and the daily-count row
        ' share the same key.
        Dim lstKey As New List(Of Object) From {intPtid, "01", strYM, "1", intZainum}
        Dim lstAct As New List(Of Object)(lstKey)
        ' There are always five code/quantity pairs, and unused slots become NULL; decSuryo must
        ' be at least as long as strCodes.
        For i = 0 To 4
            lstAct.Add(If(i < strCodes.Length, strCodes(i), Nothing))
            lstAct.Add(If(i < strCodes.Length, CObj(decSuryo(i)), Nothing))
        Next
        Db("INSERT INTO tbl_sryact (ptid,sryka,sryym,nyugaikbn,zainum,srycd1,srysuryo1,srycd2,srysuryo2,srycd3,srysuryo3,srycd4,srysuryo4,srycd5,srysuryo5) VALUES (" & Params(15) & ")", lstAct.ToArray())
        ' Appends day 1 to day 31: for example, dicDays {3 => 2} gives 0, 0, 2, 0, … . With the 5
        ' key values, this makes the 36 parameters.
        lstKey.AddRange(Enumerable.Range(1, 31).Select(Function(d) CObj(If(dicDays.ContainsKey(d), dicDays(d), 0))))
        Db("INSERT INTO tbl_sryacct_main VALUES (" & Params(36) & ")", lstKey.ToArray())
    End Sub

    ' 開いたモーダル画面を開いた順に handlers で操作する
    Sub On_Modal(ByVal ParamArray handlers() As Action(Of Form))
        Dim queue As New Queue(Of Action(Of Form))(handlers)
        Dim done As New HashSet(Of Form)
        ' A timer is used because ShowDialog blocks the caller; its Tick still fires inside the
        ' modal message loop.
        Dim tmr As New Timer With {.Interval = 50}
        AddHandler tmr.Tick, Sub()
                                 ' ToArray takes a snapshot, because a handler may close a form
                                 ' and change OpenForms while the loop runs.
                                 For Each f In Application.OpenForms.Cast(Of Form).Where(Function(x) x.Modal AndAlso Not done.Contains(x)).ToArray()
                                     ' The timer stops only when another new modal form appears
                                     ' after every handler is used; until then it keeps polling.
                                     If queue.Count = 0 Then tmr.Stop() : Exit For
                                     done.Add(f)
                                     queue.Dequeue()(f)
                                 Next
                             End Sub
        tmr.Start()
    End Sub

    ' 簡易パスワード画面で「試用」を押してメイン画面を開く（ORCA 設定はスタンドイン）
    Function Open_Main() As frmMain
        strORCAIPAddress = "127.0.0.1" : strORCAPort = strPort
        strORCADBName = "orca" : strORCAUser = "orca" : strORCAPassword = "orca"
        Put_Sys_ORCA2()
        ' The handler is registered before frmMain is created, so it is already polling when the
        ' first modal form appears.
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
        ' Cells are joined in column order, and a Nothing value becomes an empty field between
        ' tabs.
        Return frm.dgvData.Rows.Cast(Of DataGridViewRow).Select(Function(r) String.Join(vbTab, r.Cells.Cast(Of DataGridViewCell).Select(Function(c) c.Value))).ToList()
    End Function

End Module

''' <summary>
''' Main search window. On load it runs a password dialog, reads the settings, builds the result
''' grid and opens a PostgreSQL connection through Npgsql, kept in shared fields declared outside
''' this class. The search button turns the date range, patient number, name filter and sort choice
''' into a single SQL text. That text unions five queries over tbl_ptnum, tbl_ptinf, tbl_sryact,
''' tbl_tensu and tbl_sryacct_main, and Set_Data reads the shared data reader into the grid as one
''' row per day with a non-zero count. Export writes whatever the grid holds to a CSV file, so a
''' search has to run first. The other handlers open the setting, patient search, about and manual
''' windows or start an update.
''' </summary>
Public Class frmMain

    ' Set_Data の読込中
    Private blnSetData As Boolean = False

    ''' <summary>
    ''' Does the same as mnuFileEnd_Click; both only close the form.
    ''' </summary>
    Private Sub cmdEnd_Click(sender As Object, e As EventArgs) Handles cmdEnd.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Exports the rows currently in dgvData rather than running a new query, so the file matches
    ''' the last search, including any masking Set_Data applied to the first three columns.
    ''' </summary>
    Private Sub cmdOut_Click(sender As Object, e As EventArgs) Handles cmdOut.Click
        ' データファイル（CSVファイル）出力
        Dim lngReturn As Integer
        Dim strDefaultFileName As String
        Dim strSaveFileName As String

        Try
            ' データグリッドビュー内にデータがない場合
            If Me.dgvData.RowCount = 0 Then
                ' RowCount is zero before any search, and also after a search that found nothing
                ' or stopped early; Exit Try then skips the save dialog entirely.
                MessageBox.Show("検索を実行後に実行して下さい。", "開始エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Try
            End If


            ' 既定のファイル名
            strDefaultFileName = "ORCA 診療行為検索結果" & "-" & DateTime.Now.ToString("yyyyMMdd HHmmss") & ".csv"

            ' ファイル保存ダイアログボックスを表示する
            strSaveFileName = Save_FileName(strDefaultFileName, Get_AppPath2(), _
                "実行ファイル(*.csv)|*.csv|すべてのファイル(*.*)|*.*", "保存するファイル名")

            ' ファイル名を指定した場合
            If strSaveFileName.Length > 0 Then
                ' データグリッドビューの内容をCSV出力する
                lngReturn = DGV2CSV(Me.dgvData, strSaveFileName)

                ' DGV2CSV reports success as 0; any other value gets the generic error message. A
                ' cancelled save dialog yields an empty name and skips this block with no message.
                If lngReturn = 0 Then
                    MessageBox.Show("保存しました。", "保存完了", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    MessageBox.Show("エラーが発生しました。", "保存エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
            End If

        Catch ex As Exception

        End Try
    End Sub

    Private Sub cmdSansyo_Click(sender As Object, e As EventArgs) Handles cmdSansyo.Click
        ' 参照ボタン（診療行為）

        Try

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Both shared fields are cleared before the dialog opens. If the dialog closes without setting
    ''' a code, strNowORCAkanjyaCode stays empty and txtSPTCode keeps its old value. Only a
    ''' non-empty code is copied into the text box.
    ''' </summary>
    Private Sub cmdSansyo2_Click(sender As Object, e As EventArgs) Handles cmdSansyo2.Click
        ' 参照ボタン（患者検索）

        ' 初期化
        strNowORCAkanjyaCode = ""
        strORCAPatientName = ""

        ' 患者検索画面を開く
        Dim frmPsearch As New frmPatientSearchORCA
        frmPsearch.ShowInTaskbar = False
        ' ShowDialog blocks until the window closes, so the check below sees whatever was left in
        ' the shared field. Dispose is called because a form shown modally is not disposed when it
        ' closes.
        frmPsearch.ShowDialog(Me)
        frmPsearch.Dispose()

        ' 患者を選択しているとき
        If strNowORCAkanjyaCode.Length > 0 Then Me.txtSPTCode.Text = strNowORCAkanjyaCode

    End Sub

    ''' <summary>
    ''' Builds the SQL text from the form's controls and hands it to Set_Data, which fills the grid.
    ''' Its return value is not checked here; Set_Data shows its own error messages.
    ''' </summary>
    Private Sub cmdSearch_Click(sender As Object, e As EventArgs) Handles cmdSearch.Click
        ' 検索
        Dim lngReturn As Integer
        Dim strFROM1 As String
        Dim strFROM2 As String
        Dim strFROM3 As String
        Dim strFROM4 As String
        Dim strFROM5 As String
        Dim strORDER As String = ""

        Dim strWMonth1 As String
        Dim strWMonth2 As String
        Dim strSELECT1 As String
        Dim strSELECT2 As String
        Dim strSELECT3 As String
        Dim strSELECT4 As String
        Dim strSELECT5 As String
        Dim strWHERE As String

        Try

            ' Expects the picker text to hold the year in its first four characters and the
            ' two-digit month at positions 5 and 6. For example, the load default "2000/01/01"
            ' becomes "200001", the same six-character year-month form as tbl_sryact.sryym.
            strWMonth1 = Me.txtDay1.Text.Substring(0, 4) & Me.txtDay1.Text.Substring(5, 2)
            strWMonth2 = Me.txtDay2.Text.Substring(0, 4) & Me.txtDay2.Text.Substring(5, 2)

            ' BETWEEN includes both months. Because the tbl_tensu condition sits in WHERE, rows
            ' whose LEFT JOIN found no tbl_tensu match have NULL yukoedymd and are dropped. The
            ' strings are compared as text, which orders correctly only while both sides are
            ' six-digit year-months.
            strWHERE = " where tbl_tensu.yukoedymd='99999999' AND " _
                & "tbl_sryact.sryym between '" & strWMonth1 & "' And '" & strWMonth2 & "'"

            ' 患者番号
            If Me.txtSPTCode.Text.Length > 0 Then
                ' ptnum is compared with the patient number as ORCA stores it.
                strWHERE = strWHERE & " AND ptnum=" & Quote_Literal(Create_OrcaKanjyaCode(Me.txtSPTCode.Text))
            End If
            ' 診療名
            If Me.txtSName.Text.Length > 0 Then
                ' optKubun1 selects a prefix match and any other choice a substring match. Typing
                ' "abc" gives E'abc%' in the first case and E'%abc%' in the second, both quoted
                ' through Quote_Literal.
                If Me.optKubun1.Checked = True Then
                    strWHERE = strWHERE & " AND tbl_tensu.name Like " & Quote_Literal(Me.txtSName.Text & "%")
                Else
                    strWHERE = strWHERE & " AND tbl_tensu.name Like " & Quote_Literal("%" & Me.txtSName.Text & "%")
                End If
            End If
            ' 表示順
            If Me.cmbSort.Text = "患者番号" Then
                ' Each sort choice also uses sryym as a tie-breaker. If cmbSort holds text that
                ' matches none of the three labels, strORDER stays empty and the combined rows
                ' come back in whatever order the database returns.
                strORDER = " ORDER BY ptnum,sryym"
            ElseIf Me.cmbSort.Text = "フリガナ" Then
                strORDER = " ORDER BY kananame,sryym"
            ElseIf Me.cmbSort.Text = "ターミナルデジット" Then
                ' SUBSTR starts at LENGTH-2+1, so it takes the last two characters. For ptnum
                ' "12345" the length is 5 and the start is 4, giving "45"; patients are grouped by
                ' those digits, then by kana name.
                strORDER = " ORDER BY SUBSTR(ptnum,LENGTH(ptnum)-2+1,LENGTH(ptnum)),kananame,sryym"
            End If

            '診療行為
            strSELECT1 = "SELECT DISTINCT tbl_ptnum.ptnum, tbl_ptinf.kananame, tbl_ptinf.name, tbl_ptinf.sex, tbl_ptinf.birthday, tbl_sryact.srycd1 AS RCODE, tbl_tensu.name AS RNAME,tbl_tensu.kananame AS RKANA,tbl_sryact.srysuryo1 AS SURYO,tbl_sryact.zainum,tbl_sryact.sryym, tbl_sryacct_main.day_1, tbl_sryacct_main.day_2, tbl_sryacct_main.day_3, tbl_sryacct_main.day_4, tbl_sryacct_main.day_5, tbl_sryacct_main.day_6, tbl_sryacct_main.day_7, tbl_sryacct_main.day_8, tbl_sryacct_main.day_9, tbl_sryacct_main.day_10, tbl_sryacct_main.day_11, tbl_sryacct_main.day_12, tbl_sryacct_main.day_13, tbl_sryacct_main.day_14, tbl_sryacct_main.day_15, tbl_sryacct_main.day_16, tbl_sryacct_main.day_17, tbl_sryacct_main.day_18, tbl_sryacct_main.day_19, tbl_sryacct_main.day_20, tbl_sryacct_main.day_21, tbl_sryacct_main.day_22, tbl_sryacct_main.day_23, tbl_sryacct_main.day_24, tbl_sryacct_main.day_25, tbl_sryacct_main.day_26, tbl_sryacct_main.day_27, tbl_sryacct_main.day_28, tbl_sryacct_main.day_29, tbl_sryacct_main.day_30, tbl_sryacct_main.day_31"
            ' tbl_sryact is joined to tbl_sryacct_main on all five of zainum, sryym, sryka,
            ' nyugaikbn and ptid. Only tbl_tensu is a LEFT JOIN, so the name lookup may come back
            ' empty while the other tables must match.
            strFROM1 = " FROM ((tbl_ptnum INNER JOIN tbl_ptinf ON tbl_ptnum.ptid = tbl_ptinf.ptid) INNER JOIN (tbl_sryact LEFT JOIN tbl_tensu ON tbl_sryact.srycd1 = tbl_tensu.srycd) ON tbl_ptinf.ptid = tbl_sryact.ptid) INNER JOIN tbl_sryacct_main ON (tbl_sryact.zainum = tbl_sryacct_main.zainum) AND (tbl_sryact.sryym = tbl_sryacct_main.sryym) AND (tbl_sryact.sryka = tbl_sryacct_main.sryka) AND (tbl_sryact.nyugaikbn = tbl_sryacct_main.nyugaikbn) AND (tbl_sryact.ptid = tbl_sryacct_main.ptid)"

            ' The five SELECT/FROM pairs are identical except for the slot number in srycdN and
            ' srysuryoN. Each slot is aliased to RCODE and SURYO so the unioned branches share
            ' column names that Set_Data reads by name.
            strSELECT2 = "SELECT DISTINCT tbl_ptnum.ptnum, tbl_ptinf.kananame, tbl_ptinf.name, tbl_ptinf.sex, tbl_ptinf.birthday, tbl_sryact.srycd2 AS RCODE, tbl_tensu.name AS RNAME,tbl_tensu.kananame AS RKANA,tbl_sryact.srysuryo2 AS SURYO,tbl_sryact.zainum,tbl_sryact.sryym, tbl_sryacct_main.day_1, tbl_sryacct_main.day_2, tbl_sryacct_main.day_3, tbl_sryacct_main.day_4, tbl_sryacct_main.day_5, tbl_sryacct_main.day_6, tbl_sryacct_main.day_7, tbl_sryacct_main.day_8, tbl_sryacct_main.day_9, tbl_sryacct_main.day_10, tbl_sryacct_main.day_11, tbl_sryacct_main.day_12, tbl_sryacct_main.day_13, tbl_sryacct_main.day_14, tbl_sryacct_main.day_15, tbl_sryacct_main.day_16, tbl_sryacct_main.day_17, tbl_sryacct_main.day_18, tbl_sryacct_main.day_19, tbl_sryacct_main.day_20, tbl_sryacct_main.day_21, tbl_sryacct_main.day_22, tbl_sryacct_main.day_23, tbl_sryacct_main.day_24, tbl_sryacct_main.day_25, tbl_sryacct_main.day_26, tbl_sryacct_main.day_27, tbl_sryacct_main.day_28, tbl_sryacct_main.day_29, tbl_sryacct_main.day_30, tbl_sryacct_main.day_31"
            strFROM2 = " FROM ((tbl_ptnum INNER JOIN tbl_ptinf ON tbl_ptnum.ptid = tbl_ptinf.ptid) INNER JOIN (tbl_sryact LEFT JOIN tbl_tensu ON tbl_sryact.srycd2 = tbl_tensu.srycd) ON tbl_ptinf.ptid = tbl_sryact.ptid) INNER JOIN tbl_sryacct_main ON (tbl_sryact.zainum = tbl_sryacct_main.zainum) AND (tbl_sryact.sryym = tbl_sryacct_main.sryym) AND (tbl_sryact.sryka = tbl_sryacct_main.sryka) AND (tbl_sryact.nyugaikbn = tbl_sryacct_main.nyugaikbn) AND (tbl_sryact.ptid = tbl_sryacct_main.ptid)"

            strSELECT3 = "SELECT DISTINCT tbl_ptnum.ptnum, tbl_ptinf.kananame, tbl_ptinf.name, tbl_ptinf.sex, tbl_ptinf.birthday, tbl_sryact.srycd3 AS RCODE, tbl_tensu.name AS RNAME,tbl_tensu.kananame AS RKANA,tbl_sryact.srysuryo3 AS SURYO,tbl_sryact.zainum,tbl_sryact.sryym, tbl_sryacct_main.day_1, tbl_sryacct_main.day_2, tbl_sryacct_main.day_3, tbl_sryacct_main.day_4, tbl_sryacct_main.day_5, tbl_sryacct_main.day_6, tbl_sryacct_main.day_7, tbl_sryacct_main.day_8, tbl_sryacct_main.day_9, tbl_sryacct_main.day_10, tbl_sryacct_main.day_11, tbl_sryacct_main.day_12, tbl_sryacct_main.day_13, tbl_sryacct_main.day_14, tbl_sryacct_main.day_15, tbl_sryacct_main.day_16, tbl_sryacct_main.day_17, tbl_sryacct_main.day_18, tbl_sryacct_main.day_19, tbl_sryacct_main.day_20, tbl_sryacct_main.day_21, tbl_sryacct_main.day_22, tbl_sryacct_main.day_23, tbl_sryacct_main.day_24, tbl_sryacct_main.day_25, tbl_sryacct_main.day_26, tbl_sryacct_main.day_27, tbl_sryacct_main.day_28, tbl_sryacct_main.day_29, tbl_sryacct_main.day_30, tbl_sryacct_main.day_31"
            strFROM3 = " FROM ((tbl_ptnum INNER JOIN tbl_ptinf ON tbl_ptnum.ptid = tbl_ptinf.ptid) INNER JOIN (tbl_sryact LEFT JOIN tbl_tensu ON tbl_sryact.srycd3 = tbl_tensu.srycd) ON tbl_ptinf.ptid = tbl_sryact.ptid) INNER JOIN tbl_sryacct_main ON (tbl_sryact.zainum = tbl_sryacct_main.zainum) AND (tbl_sryact.sryym = tbl_sryacct_main.sryym) AND (tbl_sryact.sryka = tbl_sryacct_main.sryka) AND (tbl_sryact.nyugaikbn = tbl_sryacct_main.nyugaikbn) AND (tbl_sryact.ptid = tbl_sryacct_main.ptid)"

            strSELECT4 = "SELECT DISTINCT tbl_ptnum.ptnum, tbl_ptinf.kananame, tbl_ptinf.name, tbl_ptinf.sex, tbl_ptinf.birthday, tbl_sryact.srycd4 AS RCODE, tbl_tensu.name AS RNAME,tbl_tensu.kananame AS RKANA,tbl_sryact.srysuryo4 AS SURYO,tbl_sryact.zainum,tbl_sryact.sryym, tbl_sryacct_main.day_1, tbl_sryacct_main.day_2, tbl_sryacct_main.day_3, tbl_sryacct_main.day_4, tbl_sryacct_main.day_5, tbl_sryacct_main.day_6, tbl_sryacct_main.day_7, tbl_sryacct_main.day_8, tbl_sryacct_main.day_9, tbl_sryacct_main.day_10, tbl_sryacct_main.day_11, tbl_sryacct_main.day_12, tbl_sryacct_main.day_13, tbl_sryacct_main.day_14, tbl_sryacct_main.day_15, tbl_sryacct_main.day_16, tbl_sryacct_main.day_17, tbl_sryacct_main.day_18, tbl_sryacct_main.day_19, tbl_sryacct_main.day_20, tbl_sryacct_main.day_21, tbl_sryacct_main.day_22, tbl_sryacct_main.day_23, tbl_sryacct_main.day_24, tbl_sryacct_main.day_25, tbl_sryacct_main.day_26, tbl_sryacct_main.day_27, tbl_sryacct_main.day_28, tbl_sryacct_main.day_29, tbl_sryacct_main.day_30, tbl_sryacct_main.day_31"
            strFROM4 = " FROM ((tbl_ptnum INNER JOIN tbl_ptinf ON tbl_ptnum.ptid = tbl_ptinf.ptid) INNER JOIN (tbl_sryact LEFT JOIN tbl_tensu ON tbl_sryact.srycd4 = tbl_tensu.srycd) ON tbl_ptinf.ptid = tbl_sryact.ptid) INNER JOIN tbl_sryacct_main ON (tbl_sryact.zainum = tbl_sryacct_main.zainum) AND (tbl_sryact.sryym = tbl_sryacct_main.sryym) AND (tbl_sryact.sryka = tbl_sryacct_main.sryka) AND (tbl_sryact.nyugaikbn = tbl_sryacct_main.nyugaikbn) AND (tbl_sryact.ptid = tbl_sryacct_main.ptid)"

            strSELECT5 = "SELECT DISTINCT tbl_ptnum.ptnum, tbl_ptinf.kananame, tbl_ptinf.name, tbl_ptinf.sex, tbl_ptinf.birthday, tbl_sryact.srycd5 AS RCODE, tbl_tensu.name AS RNAME,tbl_tensu.kananame AS RKANA,tbl_sryact.srysuryo5 AS SURYO,tbl_sryact.zainum,tbl_sryact.sryym, tbl_sryacct_main.day_1, tbl_sryacct_main.day_2, tbl_sryacct_main.day_3, tbl_sryacct_main.day_4, tbl_sryacct_main.day_5, tbl_sryacct_main.day_6, tbl_sryacct_main.day_7, tbl_sryacct_main.day_8, tbl_sryacct_main.day_9, tbl_sryacct_main.day_10, tbl_sryacct_main.day_11, tbl_sryacct_main.day_12, tbl_sryacct_main.day_13, tbl_sryacct_main.day_14, tbl_sryacct_main.day_15, tbl_sryacct_main.day_16, tbl_sryacct_main.day_17, tbl_sryacct_main.day_18, tbl_sryacct_main.day_19, tbl_sryacct_main.day_20, tbl_sryacct_main.day_21, tbl_sryacct_main.day_22, tbl_sryacct_main.day_23, tbl_sryacct_main.day_24, tbl_sryacct_main.day_25, tbl_sryacct_main.day_26, tbl_sryacct_main.day_27, tbl_sryacct_main.day_28, tbl_sryacct_main.day_29, tbl_sryacct_main.day_30, tbl_sryacct_main.day_31"
            strFROM5 = " FROM ((tbl_ptnum INNER JOIN tbl_ptinf ON tbl_ptnum.ptid = tbl_ptinf.ptid) INNER JOIN (tbl_sryact LEFT JOIN tbl_tensu ON tbl_sryact.srycd5 = tbl_tensu.srycd) ON tbl_ptinf.ptid = tbl_sryact.ptid) INNER JOIN tbl_sryacct_main ON (tbl_sryact.zainum = tbl_sryacct_main.zainum) AND (tbl_sryact.sryym = tbl_sryacct_main.sryym) AND (tbl_sryact.sryka = tbl_sryacct_main.sryka) AND (tbl_sryact.nyugaikbn = tbl_sryacct_main.nyugaikbn) AND (tbl_sryact.ptid = tbl_sryacct_main.ptid)"

            ' DISTINCT applies inside each branch only, and UNION ALL keeps repeats across slots.
            ' strWHERE is appended to every branch. The branches are wrapped in one SELECT, so its
            ' ORDER BY sorts the combined result and may use an expression (ターミナルデジット).
            lngReturn = Me.Set_Data("SELECT * FROM (" & strSELECT1 & strFROM1 & strWHERE & " UNION ALL " _
                & strSELECT2 & strFROM2 & strWHERE & " UNION ALL " _
                & strSELECT3 & strFROM3 & strWHERE & " UNION ALL " _
                & strSELECT4 & strFROM4 & strWHERE & " UNION ALL " _
                & strSELECT5 & strFROM5 & strWHERE & ") AS u" & strORDER)

        Catch ex As Exception
            ' Any exception while building the text lands here, for example a picker text too
            ' short for Substring. Database errors from the query itself are caught inside
            ' Set_Data instead.
            MessageBox.Show(ex.Message, "エラー発生", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' The order matters. The password dialog and the command-line check decide intUserComplet
    ''' before anything else runs. The settings are loaded by Get_Sys and Get_Sys_ORCA2 before
    ''' strORCAIPAddress is tested. The first-run setting dialog closes before
    ''' Create_Connection_Npgsql2 builds the connection string, and the connection is opened last.
    ''' </summary>
    Private Sub frmMain_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Dim lngReturn As Integer
        Dim strArg As String
        Dim frmPass As frmKaniPass

        Try
            ' 試用期間日
            intFreeDay = 10
            ' 製品ID
            strProductID1 = "QD"
            strProductID2 = "KJ"
            'パス方式
            intPassHoushiki = 1
            ' メンバーHP
            strMemberHP = "http://www.vendor.example/pass/member_orca_shinryo_search.htm"

            ' 簡易パスワードチェック
            frmPass = New frmKaniPass
            frmPass.ShowInTaskbar = False
            ' This form reads no value from the password dialog directly; after it closes, the
            ' code below only looks at the shared intUserComplet.
            frmPass.ShowDialog(Me)
            frmPass.Dispose()

            ' コマンドライン
            strArg = Get_CommandLine()
            ' When the trimmed argument equals the given literal, intUserComplet becomes 1
            ' whatever the dialog set. Otherwise, a value of -1 stops the program at once with
            ' End, which skips the normal close events.
            If strArg.Length > 0 AndAlso strArg.Trim = "Debug55" Then
                ' デバッグ起動
                intUserComplet = 1
            End If

            ' Not OKならば終了
            If intUserComplet = -1 Then End

            ' 試用中ならば
            If intUserComplet = 0 Then
                ' A value of 0 still lets the program run and only adds the trial label to the
                ' caption; 1 leaves the caption unchanged.
                Me.Text = Me.Text & "  (試用中)"
            End If

            ' システムを設定する
            lngReturn = Get_Sys()

            ' ヘルプファイル
            Me.mnuHelpManual.Enabled = System.IO.File.Exists(Get_AppPath2() & "\manual.pdf")

            ' ORCA情報を取得する
            lngReturn = Get_Sys_ORCA2()

            ' 既定日をセット
            Me.txtDay1.Value = Date.Parse("2000/01/01")
            ' The default range runs from the fixed start date to today, so a search with no other
            ' input covers every stored month up to now.
            Me.txtDay2.Value = Date.Today

            ' グリッド初期化
            lngReturn = Set_Grid()

            ' ORCAの設定がないときに初回起動使用とする
            If strORCAIPAddress.Length = 0 Then
                ' The default instance of frmORCASetting2_2 is shown here, while mnuToolORCA_Click
                ' creates and disposes a new instance each time.
                MessageBox.Show("ORCAの接続設定を行って下さい。", "初回起動", MessageBoxButtons.OK, MessageBoxIcon.Information)
                frmORCASetting2_2.ShowDialog(Me)
            End If

            ' DB接続情報
            strNpgsqlConnection = Create_Connection_Npgsql2()
            ' 接続クラスのオブジェクト
            NpgsqlConn = New Npgsql.NpgsqlConnection(strNpgsqlConnection)
            ' Commandオブジェクト
            NpgsqlCmd = New Npgsql.NpgsqlCommand

            ' DBオープン
            NpgsqlConn.Open()

        Catch ex As Exception
            ' A connection failure is recognised by searching the exception text for a fixed
            ' phrase. NpgsqlConnOpen is set to False only in that branch; other errors only show
            ' their message.
            If ex.Message.IndexOf("接続の確立に失敗") >= 0 Then
                MessageBox.Show("ORCAに接続できません。", "ORCA接続エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                NpgsqlConnOpen = False
            Else
                MessageBox.Show(ex.Message, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub

    Private Sub mnuFileEnd_Click(sender As Object, e As EventArgs) Handles mnuFileEnd.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Modal window; Dispose follows because closing a modal form does not dispose it.
    ''' </summary>
    Private Sub mnuHelpAbout_Click(sender As Object, e As EventArgs) Handles mnuHelpAbout.Click
        ' バージョン情報画面を開く
        Dim frmAbout As New frmAbout2
        frmAbout.ShowInTaskbar = False
        frmAbout.ShowDialog(Me)
        frmAbout.Dispose()
    End Sub

    ''' <summary>
    ''' Process.Start on a file path opens it with the program associated with .pdf. The menu item
    ''' was enabled at load only if the file existed then.
    ''' </summary>
    Private Sub mnuHelpManual_Click(sender As Object, e As EventArgs) Handles mnuHelpManual.Click
        ' オンラインマニュアル（PDF）を開く
        Process.Start(Get_AppPath2() & "\manual.pdf")
    End Sub

    ''' <summary>
    ''' Auto_Update takes no argument; the page address goes through the shared strUpdateURL field,
    ''' which is assigned first. Its result is stored but not acted on.
    ''' </summary>
    Private Sub mnuHelpVerUp_Click(sender As Object, e As EventArgs) Handles mnuHelpVerUp.Click
        ' バージョンアップ
        Dim intReturn As Integer = 0

        ' ホームページのURLをセット
        strUpdateURL = "http://www.vendor.example/update/ORCA_Shinryo_Search.html"

        ' アップデータの開始 
        intReturn = Auto_Update()

    End Sub

    ''' <summary>
    ''' Same modal show-then-dispose pattern as the other menu dialogs.
    ''' </summary>
    Private Sub mnuToolOption_Click(sender As Object, e As EventArgs) Handles mnuToolOption.Click
        ' オプション
        Dim frmOP As New frmOption
        frmOP.ShowInTaskbar = False
        frmOP.ShowDialog(Me)
        frmOP.Dispose()
    End Sub

    ''' <summary>
    ''' A fresh setting window each time. Values changed here are not used to rebuild the connection
    ''' opened in frmMain_Load.
    ''' </summary>
    Private Sub mnuToolORCA_Click(sender As Object, e As EventArgs) Handles mnuToolORCA.Click
        ' ORCA設定
        Dim frmORCA As New frmORCASetting2_2
        frmORCA.ShowInTaskbar = False
        frmORCA.ShowDialog(Me)
        frmORCA.Dispose()
    End Sub

    ''' <summary>
    ''' Runs the query through Execute_QueryNpgSQL, then reads the shared NpgsqlDataRdr. Each record
    ''' expands into one grid row per day_1..day_31 column whose value is not "0", dated
    ''' year/month/day. Returns -1 when a call is already running or when an exception occurred, and
    ''' 0 otherwise, even when no rows were found.
    ''' </summary>
    Private Function Set_Data(ByVal strWSQL As String) As Integer
        ' データグリッドビューにデータをセットする
        ' 戻り値　0=正常終了、0以外=エラー

        Dim lngReturn As Integer = -1
        ' Holds the index of the last added grid row; it indexes Rows and Cells directly, so it
        ' must track Rows.Add exactly.
        Dim intRowsCount As Integer = 0
        Dim intDay As Integer = 0

        Dim strKanjyaCode As String
        Dim strWName As String
        Dim strWKanjiName As String
        Dim strWDay As String

        Dim strWSex As String
        Dim strWBirthDay As String
        Dim strWDate As String
        Dim strRCode As String
        Dim strRName As String
        Dim strRKana As String
        Dim strSuryo As String
        Dim decSuryo As Decimal

        ' 読込中に再び呼ばれたとき（DoEvents 中の検索ボタン）は何もしない
        If blnSetData Then Return -1
        ' The flag is set before Try and cleared after End Try, so both the normal and the error
        ' path release it.
        blnSetData = True

        Try

            ' 行をクリア
            With Me.dgvData
                ' 再描画停止
                .Visible = False

                ' Old results are removed before the query runs, so a failed or empty search
                ' leaves an empty grid, not the previous rows.
                If .Rows.Count > 0 Then .Rows.Clear()

                ' 再描画開始
                .Visible = True
            End With

            ' SQL文を発行する
            lngReturn = Execute_QueryNpgSQL(strWSQL, 1)

            ' マウスカーソル
            Cursor.Current = Cursors.WaitCursor

            ' If the reader is missing or empty, the loop is skipped, the grid stays cleared and
            ' the function still returns 0.
            If NpgsqlDataRdr IsNot Nothing AndAlso NpgsqlDataRdr.HasRows Then
                ' The counter starts at -1 so the first Rows.Add is row 0. It matches the last
                ' added row only because the grid was cleared above and nothing else adds rows
                ' during the loop (a second Set_Data returns at once while this one runs).
                intRowsCount = -1

                ' 再描画停止
                Me.dgvData.Visible = False

                ' 複数データがある場合
                While NpgsqlDataRdr.Read
                    ' Values are trimmed to drop padding from fixed-width text columns. A NULL
                    ' reads as an empty string through ToString.
                    strKanjyaCode = NpgsqlDataRdr("ptnum").ToString.Trim

                    strWName = NpgsqlDataRdr("kananame").ToString.Trim
                    strWKanjiName = NpgsqlDataRdr("name").ToString.Trim

                    ' Only "2" maps to 女; every other value, including an empty one, shows as 男.
                    If NpgsqlDataRdr("sex").ToString = "2" Then
                        strWSex = "女"
                    Else
                        strWSex = "男"
                    End If
                    strWBirthDay = Convert_ORCADate_Wareki2(NpgsqlDataRdr("birthday").ToString.Trim)
                    strRCode = NpgsqlDataRdr("RCODE").ToString.Trim
                    strRName = NpgsqlDataRdr("RNAME").ToString.Trim
                    strRKana = NpgsqlDataRdr("RKANA").ToString.Trim
                    ' SURYO is parsed to Decimal and shown with two decimals and thousands
                    ' separators, for example 1234.5 becomes "1,234.50".
                    decSuryo = Decimal.Parse(CStr(NpgsqlDataRdr("SURYO")))
                    strSuryo = decSuryo.ToString("#,##0.00")
                    ' sryym "200001" becomes "2000/01". The day number is appended later as two
                    ' digits, so day 7 shows as "2000/01/07".
                    strWDate = NpgsqlDataRdr("sryym").ToString.Substring(0, 4) & "/" & NpgsqlDataRdr("sryym").ToString.Substring(4, 2)

                    ' 31日分の実施回数をチェック
                    For intDay = 1 To 31
                        ' 読込中に画面を閉じたときは読込をやめる
                        If Me.IsDisposed Then Exit While
                        strWDay = "Day_" & intDay.ToString
                        ' Only a value of exactly "0" after trimming is skipped. A NULL day reads
                        ' as an empty string and therefore also produces a row.
                        If Not NpgsqlDataRdr(strWDay).ToString.Trim = "0" Then
                            intRowsCount += 1

                            Me.dgvData.Rows.Add()

                            ' With strTokumeiMode "0" the first three columns show the raw values.
                            ' Any other mode passes each through Convert_Tokumei with its own
                            ' count and fill character, and the other columns are never masked.
                            If strTokumeiMode = "0" Then
                                Me.dgvData.Rows(intRowsCount).Cells(0).Value = strKanjyaCode
                                Me.dgvData.Rows(intRowsCount).Cells(1).Value = strWName
                                Me.dgvData.Rows(intRowsCount).Cells(2).Value = strWKanjiName
                            Else
                                Me.dgvData.Rows(intRowsCount).Cells(0).Value = Convert_Tokumei(strKanjyaCode, 3, "X")
                                Me.dgvData.Rows(intRowsCount).Cells(1).Value = Convert_Tokumei(strWName, 2, "〇")
                                Me.dgvData.Rows(intRowsCount).Cells(2).Value = Convert_Tokumei(strWKanjiName, 1, "〇")
                            End If
                            Me.dgvData.Rows(intRowsCount).Cells(3).Value = strWSex
                            Me.dgvData.Rows(intRowsCount).Cells(4).Value = strWBirthDay
                            ' Cells 0 to 9 follow the column order created in Set_Grid; changing
                            ' one side means changing the other, and also the CSV layout written
                            ' by DGV2CSV.
                            Me.dgvData.Rows(intRowsCount).Cells(5).Value = strWDate & "/" & intDay.ToString("00")
                            Me.dgvData.Rows(intRowsCount).Cells(6).Value = strRCode
                            Me.dgvData.Rows(intRowsCount).Cells(7).Value = strRName
                            Me.dgvData.Rows(intRowsCount).Cells(8).Value = strSuryo
                            Me.dgvData.Rows(intRowsCount).Cells(9).Value = strRKana

                        End If
                        ' DoEvents runs inside each day and each record so the window stays
                        ' responsive during long reads. This is why the re-entry flag and the
                        ' IsDisposed check above are needed.
                        Application.DoEvents()
                    Next

                    Application.DoEvents()

                End While

                ' The grid was hidden during the fill so it does not redraw for every added row.
                Me.dgvData.Visible = True
                ' DataReaderを閉じる
                NpgsqlDataRdr.Close()

            End If

            ' Overwrites the value from Execute_QueryNpgSQL, so reaching this line means no
            ' exception occurred, not that rows were found.
            lngReturn = 0
        Catch ex As Exception
            ' Visibility and cursor are restored here because an exception can leave the grid
            ' hidden from the fill loop.
            Me.dgvData.Visible = True
            ' マウスカーソル
            Cursor.Current = Cursors.Default

            MessageBox.Show(ex.Message, "エラー発生", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

        ' マウスカーソル
        Cursor.Current = Cursors.Default

        ' Clearing the flag lets the next search run; if it stayed set, every later call would
        ' return -1 at once.
        blnSetData = False
        Return lngReturn

    End Function

    ''' <summary>
    ''' The E'' form treats backslash as an escape, so backslashes are doubled as well as single
    ''' quotes. For example, ab'c\d becomes E'ab''c\\d'.
    ''' </summary>
    Private Function Quote_Literal(ByVal strValue As String) As String
        ' 文字列をPostgreSQLのエスケープ文字列定数にする
        Return "E'" & strValue.Replace("\", "\\").Replace("'", "''") & "'"
    End Function

    ''' <summary>
    ''' Creates the ten columns whose positions Set_Data writes by index. It runs once from
    ''' frmMain_Load; a second call would add a second set of columns.
    ''' </summary>
    Private Function Set_Grid() As Integer
        ' グリッドビューを設定する
        ' 戻り値　0=正常終了、0以外=異常終了

        Dim lngReturn As Integer = 0
        Dim c As DataGridViewColumn

        Cursor.Current = Cursors.WaitCursor

        Try
            ' 属性項目
            With Me.dgvData
                ' 再描画停止
                .Visible = False

                ' 行の高さ
                .RowTemplate.Height = 30

                ' ヘッダー位置
                .RowHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

                ' 列の追加
                .Columns.Add("column1", "患者番号")
                ' Columns.Add already sets this text; the explicit assignment matters only where
                ' it differs, as for column 3 below.
                .Columns(0).HeaderText = "患者番号"
                .Columns(0).Width = 90
                .Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft

                ' 列の追加
                .Columns.Add("column2", "フリガナ")
                .Columns(1).HeaderText = "フリガナ"
                .Columns(1).Width = 140
                .Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft

                ' 列の追加
                .Columns.Add("column3", "患者名")
                .Columns(2).HeaderText = "患者名"
                .Columns(2).Width = 140
                .Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft

                ' 列の追加
                .Columns.Add("column4", "性別")
                ' The header is shortened to 性, replacing the 性別 given to Columns.Add, to fit the
                ' 30-pixel width.
                .Columns(3).HeaderText = "性"
                .Columns(3).Width = 30
                .Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

                ' 列の追加
                .Columns.Add("column5", "生年月日")
                .Columns(4).HeaderText = "生年月日"
                .Columns(4).Width = 90
                .Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

                ' 列の追加
                .Columns.Add("column6", "日付")
                .Columns(5).HeaderText = "日付"
                .Columns(5).Width = 90
                .Columns(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

                ' 列の追加
                .Columns.Add("column7", "コード")
                .Columns(6).HeaderText = "コード"
                .Columns(6).Width = 80
                .Columns(6).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft

                ' 列の追加
                .Columns.Add("column8", "名称")
                .Columns(7).HeaderText = "名称"
                .Columns(7).Width = 250
                .Columns(7).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft

                ' 列の追加
                .Columns.Add("column9", "数量")
                .Columns(8).HeaderText = "数量"
                .Columns(8).Width = 60
                .Columns(8).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight


                ' 列の追加
                .Columns.Add("column10", "カナ")
                .Columns(9).HeaderText = "カナ"
                .Columns(9).Width = 140
                .Columns(9).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft


            End With

            ' すべてのカラムの並び順
            For Each c In Me.dgvData.Columns

                '並び順で列ソートが上書きされないようにする
                c.SortMode = DataGridViewColumnSortMode.NotSortable

            Next

            ' Rows are selected as a whole, and with sorting turned off in the loop above, the
            ' order stays the one the SQL ORDER BY produced.
            Me.dgvData.SelectionMode = DataGridViewSelectionMode.FullRowSelect

            ' 再描画開始
            Me.dgvData.Visible = True

            lngReturn = 0

        Catch ex As Exception
            MessageBox.Show(ex.Message, "エラー発生", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            ' -1 signals failure to the caller, but frmMain_Load stores it without checking it.
            lngReturn = -1
        End Try

        Return lngReturn

    End Function

End Class

''' <summary>
''' Patient lookup dialog over the ORCA database. Search runs one query through Execute_QueryNpgSQL
''' on the shared connection and fills the grid from NpgsqlDataRdr. Select, by button or by
''' double-clicking a row, copies the current row's number and name into strNowORCAkanjyaCode and
''' strORCAPatientName and closes the dialog. Cancel closes and leaves both fields as they were.
''' </summary>
Public Class frmPatientSearchORCA

    Private Sub frmPatientSearchORCA_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Icon = frmMain.Icon
        With Me.dgvPatient
            .Columns.Add("column1", "患者番号")
            .Columns.Add("column2", "フリガナ")
            .Columns.Add("column3", "患者名")
            .Columns.Add("column4", "性")
            .Columns.Add("column5", "生年月日")
            ' Index 3 is the sex column, narrowed to 30 pixels.
            .Columns(3).Width = 30
        End With
    End Sub

    Private Sub cmdSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSearch.Click
        ' 検索（フリガナか患者名の先頭一致、空欄なら全患者）
        Dim lngReturn As Integer
        Dim strSex As String

        ' The grid is cleared first, so a failed query leaves it empty.
        Me.dgvPatient.Rows.Clear()

        ' The trimmed text plus % gives a prefix match on either kana or name, so ヤマ matches ヤマダ
        ' and ヤマモト. An empty box gives % and lists every patient, ordered by patient number.
        lngReturn = Execute_QueryNpgSQL("SELECT tbl_ptnum.ptnum, tbl_ptinf.kananame, tbl_ptinf.name, tbl_ptinf.sex, tbl_ptinf.birthday" _
            & " FROM tbl_ptnum INNER JOIN tbl_ptinf ON tbl_ptnum.ptid = tbl_ptinf.ptid" _
            & " WHERE tbl_ptinf.kananame LIKE @name OR tbl_ptinf.name LIKE @name ORDER BY tbl_ptnum.ptnum", 1, _
            New Npgsql.NpgsqlParameter("name", Me.txtSearch.Text.Trim & "%"))
        ' Execute_QueryNpgSQL has already shown the error and set the reader to Nothing.
        If lngReturn <> 0 Then Exit Sub

        Try
            While NpgsqlDataRdr.Read
                ' Sex code 2 shows 女, and every other value shows 男.
                If NpgsqlDataRdr("sex").ToString = "2" Then
                    strSex = "女"
                Else
                    strSex = "男"
                End If
                Me.dgvPatient.Rows.Add(NpgsqlDataRdr("ptnum").ToString.Trim, NpgsqlDataRdr("kananame").ToString.Trim, _
                    NpgsqlDataRdr("name").ToString.Trim, strSex, Convert_ORCADate_Wareki2(NpgsqlDataRdr("birthday").ToString.Trim))
            End While
        Catch ex As Exception
            MessageBox.Show(ex.Message, "エラー発生", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
        ' The reader is closed even after a read error, so the connection is free for the next
        ' query.
        NpgsqlDataRdr.Close()
    End Sub

    ''' <summary>
    ''' With no current row, as on an empty grid, nothing is copied and the dialog stays open.
    ''' </summary>
    Private Sub cmdSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSelect.Click
        ' 選択
        If Me.dgvPatient.CurrentRow Is Nothing Then Exit Sub
        strNowORCAkanjyaCode = Convert.ToString(Me.dgvPatient.CurrentRow.Cells(0).Value).Trim
        strORCAPatientName = Convert.ToString(Me.dgvPatient.CurrentRow.Cells(2).Value)
        Me.Close()
    End Sub

    Private Sub dgvPatient_CellDoubleClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles dgvPatient.CellDoubleClick
        ' RowIndex is −1 for a header double-click, which is ignored.
        If e.RowIndex >= 0 Then cmdSelect.PerformClick()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub
End Class

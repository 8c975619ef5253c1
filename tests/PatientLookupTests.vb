' 患者検索画面（参照(&1)）
Public Class PatientLookupTests

    Public Sub New()
        Reset_All()
        ' Two kana names start with ヤマ and one does not; the third patient has sex code 2.
        Add_Patient(1, "00001", "ヤマダ タロウ", "山田 太郎", "1", "19800115")
        Add_Patient(2, "00002", "ヤマモト ジロウ", "山本 次郎", "1", "19900301")
        Add_Patient(3, "00003", "スズキ ハナコ", "鈴木 花子", "2", "19700101")
        Add_Tensu("111000001", "初診料")
        For i = 1 To 3
            Add_Act(i, "201409", 1, {"111000001"}, {1}, New Dictionary(Of Integer, Integer) From {{i, 1}})
        Next
    End Sub

    <Fact>
    Sub Lookup_by_kana_start_and_choice_fills_the_box_and_the_search()
        Dim lstListed As New List(Of String)
        Using frm = Open_Main()
            On_Modal(Sub(f)
                         Dim frmP = DirectCast(f, frmPatientSearchORCA)
                         frmP.txtSearch.Text = "ヤマ"
                         frmP.cmdSearch.PerformClick()
                         ' Records the number, sex and converted birthday of each listed row
                         ' before choosing the second one.
                         lstListed.AddRange(frmP.dgvPatient.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(0).Value & " " & r.Cells(3).Value & " " & r.Cells(4).Value)))
                         ' Setting CurrentCell makes row 1 the current row that cmdSelect reads.
                         frmP.dgvPatient.CurrentCell = frmP.dgvPatient.Rows(1).Cells(0)
                         frmP.cmdSelect.PerformClick()
                     End Sub)
            frm.cmdSansyo2.PerformClick()
            ' Only the two ヤマ patients are listed, in number order, with 19900301 shown as
            ' H02.03.01.
            Assert.Equal({"00001 男 S55.01.15", "00002 男 H02.03.01"}, lstListed)
            Assert.Equal("00002", frm.txtSPTCode.Text)
            Assert.Equal("山本 次郎", strORCAPatientName)
            ' A later search is limited to the chosen patient.
            Dim rows = Search(frm, #9/1/2014#, #9/1/2014#)
            Assert.Single(rows)
            Assert.StartsWith("00002" & vbTab, rows(0))
        End Using
    End Sub

    <Fact>
    Sub Cancel_leaves_the_box_as_it_was()
        Using frm = Open_Main()
            frm.txtSPTCode.Text = "00003"
            On_Modal(Sub(f)
                         Dim frmP = DirectCast(f, frmPatientSearchORCA)
                         frmP.cmdSearch.PerformClick()
                         frmP.cmdCancel.PerformClick()
                     End Sub)
            frm.cmdSansyo2.PerformClick()
            ' Cancel leaves the patient box as typed and the chosen-number global empty.
            Assert.Equal("00003", frm.txtSPTCode.Text)
            Assert.Equal("", strNowORCAkanjyaCode)
        End Using
    End Sub

End Class

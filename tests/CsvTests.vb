' CSV 出力（DGV2CSV）
Public Class CsvTests

    <Fact>
    Sub Searched_grid_is_written_in_Shift_JIS()
        Reset_All()
        Add_Patient(1, "00001", "ヤマダ タロウ", "山田 ""太郎""", "1", "19800115")
        Add_Tensu("111000001", "初診料")
        Add_Act(1, "201409", 1, {"111000001"}, {1}, New Dictionary(Of Integer, Integer) From {{1, 1}, {2, 1}})
        Dim strFile = IO.Path.GetTempFileName()
        Using frm = Open_Main()
            Search(frm, #9/1/2014#, #9/1/2014#)
            Assert.Equal(0, DGV2CSV(frm.dgvData, strFile))
        End Using
        ' Reading the file back with code page 932 checks the Shift_JIS encoding. The expected
        ' lines have all ten columns quoted, the quotes inside the name doubled, the birthday as
        ' S55.01.15, and one line per day.
        Dim lines = IO.File.ReadAllLines(strFile, Text.Encoding.GetEncoding(932))
        Assert.Equal({"""患者番号"",""フリガナ"",""患者名"",""性"",""生年月日"",""日付"",""コード"",""名称"",""数量"",""カナ""",
                      """00001"",""ヤマダ タロウ"",""山田 """"太郎"""""",""男"",""S55.01.15"",""2014/09/01"",""111000001"",""初診料"",""1.00"",""初診料カナ""",
                      """00001"",""ヤマダ タロウ"",""山田 """"太郎"""""",""男"",""S55.01.15"",""2014/09/02"",""111000001"",""初診料"",""1.00"",""初診料カナ"""}, lines)
        IO.File.Delete(strFile)
    End Sub

    <Fact>
    Sub Export_before_a_search_shows_the_start_error()
        Dim strCaption As String = ""
        Reset_All()
        Using frm = Open_Main()
            ' The callback records the caption of the dialog it receives and then closes that
            ' dialog.
            On_Modal(Sub(f)
                         strCaption = f.Text
                         f.Close()
                     End Sub)
            frm.cmdOut.PerformClick()
        End Using
        Assert.Equal("開始エラー", strCaption)
    End Sub

    <Fact>
    Sub Folder_that_does_not_exist_gives_minus_1()
        Using dgv As New DataGridView
            dgv.Columns.Add("c", "c")
            ' Opening the writer throws for the missing folder, and DGV2CSV turns that into -1.
            Assert.Equal(-1, DGV2CSV(dgv, "/nonexistent-folder/out.csv"))
        End Using
    End Sub

End Class

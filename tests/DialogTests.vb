' The dialogs that MainForm opens: 使い方 (dlgHowTo) and 所属名表示を拡張する (EditSyozoku).
Public Class DialogTests
    Inherits FormTests

    <Fact>
    Public Sub HowTo_lists_every_key_and_saves_them_to_Excel()
        Dim main As MainForm = OpenMain(MeetFolder())
        ' The keyword book is written to My Documents. It is deleted before the run, so the test
        ' reads a file made by this run, and deleted again afterwards.
        Dim file As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments), "使用できるキーワード.xlsx")
        IO.File.Delete(file)
        Answering(Sub() main.btnHowTo.PerformClick(),
                  Sub(f)
                      Dim dlg As dlgHowTo = Assert.IsType(Of dlgHowTo)(f)
                      Dim lines As String() = dlg.tbxKey.Lines.Where(Function(l) l <> "").ToArray
                      ' The key box has one non-blank line per stcKey entry: the key, a full-width
                      ' space, then its description.
                      Assert.Equal(main.stcKey.Count, lines.Length)
                      Assert.Equal("【大会名】　大会名", lines(0))
                      Assert.StartsWith("使い方", dlg.Label1.Text)
                      dlg.btnToExcel.PerformClick()
                      dlg.OK_Button.PerformClick()
                  End Sub)
        Dim sheet = Workbook(file).GetSheet("使い方")
        IO.File.Delete(file)
        Assert.Equal("使用できるキーワード　一覧", sheet.GetRow(0).GetCell(0).StringCellValue)
        Assert.Equal({"【大会名】", "大会名"}, {sheet.GetRow(2).GetCell(0).StringCellValue, sheet.GetRow(2).GetCell(2).StringCellValue})
        ' LastRowNum is zero-based, so +1 gives the row count. That is one row per key plus two
        ' rows above them; the first key sits at row index 2.
        Assert.Equal(main.stcKey.Count + 2, sheet.LastRowNum + 1)
    End Sub

    <Fact>
    Public Sub Extending_affiliations_adds_the_column_and_saves_only_on_OK()
        Dim dir As String = MeetFolder()
        Dim mdb As String = Path.Combine(dir, "swim01.mdb")
        ' The template uses 【正式所属名】 before the column exists, so the button still offers to
        ' extend.
        Dim main As MainForm = SelectRace(ChooseTemplate(OpenMain(dir), dir, "【正式所属名】"), 2)
        Assert.Equal("所属名表示を" & vbCrLf & "拡張する", main.btnKakucho.Text)
        Answering(Sub() main.btnKakucho.PerformClick(),
                  Sub(f)
                      Dim edit As EditSyozoku = Assert.IsType(Of EditSyozoku)(f)
                      Dim dt As DataTable = CType(edit.dgvSyozoku.DataSource, DataTable)
                      Assert.Equal({"所属番号", "所属名", "正式所属名", "登録団体"}, dt.Columns.Cast(Of DataColumn).Select(Function(c) c.ColumnName).ToArray)
                      dt.Rows(0)("正式所属名") = "サンプルスイミングクラブ"
                      edit.btnOK.PerformClick()
                  End Sub)
        Assert.Equal("TEXT(50)", Query(mdb, "SELECT type FROM pragma_table_info('所属') WHERE name='正式所属名'"))
        Assert.Equal("サンプルスイミングクラブ", Query(mdb, "SELECT 正式所属名 FROM 所属 WHERE 所属番号=1"))
        ' Once the column exists, the button text changes from 拡張する to 編集する, and the grid shows
        ' the new value.
        Assert.Equal("正式所属名を" & vbCrLf & "編集する", main.btnKakucho.Text)
        Assert.Equal("サンプルスイミングクラブ", GridColumn(main, "正式所属名")(0))

        ' キャンセル asks, and leaves the file as it was.
        Dim texts As New List(Of String)
        Answering(Sub() main.btnKakucho.PerformClick(),
                  Sub(f)
                      Dim edit As EditSyozoku = Assert.IsType(Of EditSyozoku)(f)
                      CType(edit.dgvSyozoku.DataSource, DataTable).Rows(1)("正式所属名") = "みなとスイミング"
                      edit.btnCancel.PerformClick()
                  End Sub,
                  Ok(texts))
        Assert.Equal("ここで編集されたデータは反映されませんよろしいでしょうか", texts.Single)
        Assert.IsType(Of DBNull)(Query(mdb, "SELECT 正式所属名 FROM 所属 WHERE 所属番号=2"))
    End Sub
End Class

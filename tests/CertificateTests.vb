' MainForm's certificates on the sample meet: the template scan, then 実行！ and the preview
' through the Excel stand-in.
Public Class CertificateTests
    Inherits FormTests

    <Fact>
    Public Sub Template_of_one_sheet_lists_whole_and_part_keys_and_enables_the_form()
        Dim dir As String = MeetFolder()
        Dim main As MainForm = ChooseTemplate(OpenMain(dir), dir, "【氏名】", "第【順位数字】位")
        ' The expected text lists 【順位数字】 before 【氏名】, although ChooseTemplate gets 【氏名】 first, and
        ' the whole message, including the trailing vbNewLine, must match exactly.
        Assert.Equal("【順位数字】,【氏名】をシートの中に見つけました。" & vbNewLine & "上記の項目について差し込み印刷をします。" & vbNewLine, main.tbx_K_mes.Text)
        ' Only the start of the relay message is checked, and it names 【順位数字】 alone, not 【氏名】.
        Assert.StartsWith("【順位数字】をシートの中に見つけました。", main.tbx_R_mes.Text)
        Assert.Equal(Color.Black, main.tbx_R_mes.ForeColor)
        Assert.Equal("賞状", main.lblRSheet.Text)
        Assert.Equal(Path.Combine(dir, "ひな型.xlsx"), main.lblKF.Text)
        Assert.False(main.Timer1.Enabled)
        Assert.True(main.lblKF.Visible)
        Assert.True(main.btnMakePdf.Enabled AndAlso main.GroupBox3.Enabled AndAlso main.dgv.Enabled)
        ' tempFileName is private and read through Field; the form works on a copy saved as .xls
        ' although the chosen template is .xlsx.
        Dim copy As String = Field(Of String)(main, "tempFileName")
        Assert.EndsWith(".xls", copy)
        ' The copy must still hold the part key unreplaced: row index 2, cell index 1 of 賞状 keeps
        ' the whole text 第【順位数字】位.
        Assert.Equal("第【順位数字】位", Workbook(copy).GetSheet("賞状").GetRow(2).GetCell(1).StringCellValue)
    End Sub

    <Fact>
    Public Sub Template_of_several_sheets_asks_for_each_kind_and_says_when_no_key_is_found()
        Dim dir As String = MeetFolder()
        Dim template As String = Path.Combine(dir, "ひな型.xls")
        ' The first sheet, 表紙, holds no key, so choosing it later gives the red no-key message.
        MakeTemplate(template, {"表紙", "賞状"}, {"個人", "【氏名】"}, {"リレー", "【チーム名】"})
        Dim main As MainForm = OpenMain(dir)
        ' The answers are consumed in order: the file dialog first, then one sheet choice for
        ' individual certificates and one for relays.
        Answering(Sub() main.btnKFO.PerformClick(), OpenFile(template), PickSheet("個人用賞状", "個人"), PickSheet("リレー用賞状", "リレー"))
        Assert.Equal("個人", main.lblKSheet.Text)
        Assert.Equal("リレー", main.lblRSheet.Text)
        Assert.StartsWith("【氏名】をシートの中に", main.tbx_K_mes.Text)
        Assert.StartsWith("【チーム名】をシートの中に", main.tbx_R_mes.Text)

        ' A second scan of the same file must replace the earlier messages. Choosing 表紙 for both
        ' kinds turns both boxes red, though only the individual text is checked.
        Answering(Sub() main.btnKFO.PerformClick(), OpenFile(template), PickSheet("個人用賞状", "表紙"), PickSheet("リレー用賞状", "表紙"))
        Assert.StartsWith("シートの中に差し込み印刷をするセルを見つけることができませんでした。", main.tbx_K_mes.Text)
        Assert.Equal(Color.Red, main.tbx_K_mes.ForeColor)
        Assert.Equal(Color.Red, main.tbx_R_mes.ForeColor)
    End Sub

    <Fact>
    Public Sub Print_prints_every_result_of_every_race_and_relays_as_many_times_as_asked()
        Dim dir As String = MeetFolder()
        Dim main As MainForm = ChooseTemplate(OpenMain(dir), dir, "【氏名】", "【チーム名】")
        main.rdTargetAll.Checked = True
        main.nudPrint.Value = 2
        Dim printer As New StringWriter
        ' Printed certificates are observed as console output. The Finally restores Console.Out
        ' even if the click throws, so later tests write to the real console again.
        Dim stdout As TextWriter = Console.Out
        Console.SetOut(printer)
        Try
            Answering(Sub() main.btnMakePdf.PerformClick(), Ok())
        Finally
            Console.SetOut(stdout)
        End Try
        ' Both line endings are split, so the count does not depend on how the output ends its
        ' lines.
        Dim lines As String() = printer.ToString.Split({vbCrLf, vbLf}, StringSplitOptions.RemoveEmptyEntries)
        ' 6 individual results, 4 relay results twice each
        Assert.Equal(6 + 8, lines.Count(Function(l) l = "【チーム名】" OrElse l = "【氏名】"))
        ' With nudPrint at 2, the individual name appears once and the team name twice. Only relay
        ' results are repeated here.
        Assert.Equal(1, lines.Count(Function(l) l = "山田　一郎"))
        Assert.Equal(2, lines.Count(Function(l) l = "やまて水泳部"))
    End Sub

    <Fact>
    Public Sub Pdf_writes_a_file_per_result_in_the_folder_chosen()
        Dim dir As String = MeetFolder()
        ' Race 5 is a relay. With no save option set, each file goes into a folder named after its
        ' team.
        Dim main As MainForm = SelectRace(ChooseTemplate(OpenMain(dir), dir, "【チーム名】", "記録 【タイム】 です"), 5)
        main.rdExPdf.Checked = True
        Answering(Sub() main.btnMakePdf.PerformClick(), Ok())
        ' The file name is built as race number, event, rank, team name, then the affiliation in
        ' brackets, e.g. 5, 一般混合4x200mフリーリレー, 1, サンプルSC Ａ, (サンプルSC).
        Dim pdf As String = Path.Combine(dir, "out", "サンプルSC", "5_一般混合4x200mフリーリレー_1_サンプルSC Ａ(サンプルSC).pdf")
        ' 【タイム】 is a part key inside the cell text; the PDF shows the time filled in with
        ' full-width digits, leaving the words around it.
        Assert.Contains("記録 ８分０１秒５０ です", PdfText(pdf))
        Assert.True(File.Exists(Path.Combine(dir, "out", "みなとSS", "5_一般混合4x200mフリーリレー_2_みなとSS(みなとSS).pdf")))

        ' SelectRace returns the form, so the save option can be set on the same line.
        SelectRace(main, 2).rdSaveSyumoku.Checked = True
        Answering(Sub() main.btnMakePdf.PerformClick(), Ok())
        ' The names are sorted so the comparison does not depend on the order from GetFiles.
        Assert.Equal({"2_少年A男子50m自由形_1_山田　一郎(サンプルSC).pdf", "2_少年A男子50m自由形_2_鈴木　二郎(みなとSS).pdf"},
                     Directory.GetFiles(Path.Combine(dir, "out", "2_少年A男子50m自由形")).Select(AddressOf Path.GetFileName).OrderBy(Function(n) n).ToArray)
        ' rdSaveSame puts the files straight into out, with no folder per team or event.
        main.rdSaveSame.Checked = True
        Answering(Sub() main.btnMakePdf.PerformClick(), Ok())
        Assert.True(File.Exists(Path.Combine(dir, "out", "2_少年A男子50m自由形_1_山田　一郎(サンプルSC).pdf")))
    End Sub

    <Fact>
    Public Sub Excel_writes_a_book_per_team_in_a_new_save_folder_with_a_protected_sheet_per_result_and_replaces_sheets_of_the_same_name()
        Dim dir As String = MeetFolder()
        Dim main As MainForm = SelectRace(ChooseTemplate(OpenMain(dir), dir, "【氏名】"), 3)
        main.rdExExcel.Checked = True
        main.rdTargetSelect.Checked = True
        main.rdSaveTeam.Checked = True
        main.dgv.ClearSelection()
        main.dgv.Rows(0).Selected = True
        main.dgv.Rows(2).Selected = True
        ' The out folder must not exist yet, so the run itself has to create it.
        Assert.False(Directory.Exists(Path.Combine(dir, "out")))
        Answering(Sub() main.btnMakePdf.PerformClick(), Ok())
        ' The second click writes the same results again; a single sheet per book afterwards shows
        ' that a sheet of the same name was replaced, not added.
        Answering(Sub() main.btnMakePdf.PerformClick(), Ok())
        Assert.Equal({"サンプルSC.xls", "やまて水泳部.xls"}, Directory.GetFiles(Path.Combine(dir, "out")).Select(AddressOf Path.GetFileName).OrderBy(Function(n) n).ToArray)
        ' Per-team Excel output writes one book per team directly in out, with no subfolders.
        Assert.Empty(Directory.GetDirectories(Path.Combine(dir, "out")))
        Dim book = Workbook(Path.Combine(dir, "out", "やまて水泳部.xls"))
        Dim sheets = Enumerable.Range(0, book.NumberOfSheets).Select(Function(i) book.GetSheetAt(i)).ToList
        Assert.Equal({"3_3_渡辺　葵"}, sheets.Select(Function(s) s.SheetName).ToArray)
        Assert.All(sheets, Sub(s) Assert.True(s.Protect))
        Assert.Equal("渡辺　葵", book.GetSheet("3_3_渡辺　葵").GetRow(1).GetCell(1).StringCellValue)
    End Sub

    <Fact>
    Public Sub Csv_writes_Kojin_and_Relay_in_Shift_JIS_with_one_header_and_quoted_fields()
        ' The SQL puts a comma and double quotes into one name and a line feed into another, so
        ' the CSV quoting is exercised.
        Dim dir As String = MeetFolder("UPDATE 選手マスター SET 氏名='山田,""一郎""' WHERE 選手番号=1; UPDATE 選手マスター SET 氏名='鈴木' || char(10) || '二郎' WHERE 選手番号=2;")
        Dim main As MainForm = ChooseTemplate(OpenMain(dir), dir, "【氏名】")
        main.rdExCsv.Checked = True
        main.rdTargetAll.Checked = True
        Dim texts As New List(Of String)
        ' Only one 保存しました message is expected, although Kojin.csv and Relay.csv are both written.
        Answering(Sub() main.btnMakePdf.PerformClick(), Ok(), Ok(texts))
        Assert.Equal("保存しました", texts.Single)
        Dim sjis As Text.Encoding = Text.Encoding.GetEncoding("Shift_JIS")
        ' Splitting on vbCrLf alone keeps the line feed inside 鈴木's name within one record; the
        ' file holds a header plus 6 records.
        Dim kojin As String() = File.ReadAllText(Path.Combine(dir, "out", "Kojin.csv"), sjis).Split({vbCrLf}, StringSplitOptions.RemoveEmptyEntries)
        Dim relay As String() = File.ReadAllText(Path.Combine(dir, "out", "Relay.csv"), sjis).Split({vbCrLf}, StringSplitOptions.RemoveEmptyEntries)
        Assert.StartsWith("クラス名称,順位,性別,距離,種目,氏名,所属,タイム,", kojin(0))
        Assert.Equal(1 + 6, kojin.Length)
        ' Worked example: 山田,"一郎" is written as "山田,""一郎""" (quoted, inner quotes doubled), and
        ' the VB literal doubles each quote again. The distance and time are padded, as in "  50m"
        ' and "   26.10".
        Assert.StartsWith("少年A,1,男子,  50m,自由形,""山田,""""一郎"""""",サンプルSC,   26.10,", kojin(1))
        Assert.StartsWith("少年A,2,男子,  50m,自由形,""鈴木" & vbLf & "二郎"",", kojin(2))
        Assert.StartsWith("クラス名称,順位,性別,距離,種目,チーム名,", relay(0))
        Assert.Equal(1 + 4, relay.Length)
    End Sub

    <Fact>
    Public Sub Preview_shows_each_result_of_the_race()
        Dim dir As String = MeetFolder()
        Dim main As MainForm = SelectRace(ChooseTemplate(OpenMain(dir), dir, "【氏名】", "【順位】"), 2)
        Dim texts As New List(Of String)
        Answering(Sub() main.btnPrev.PerformClick(), Ok(), Ok(texts), Ok(texts))
        Assert.Equal({"山田　一郎" & vbCrLf & "第　１　位", "鈴木　二郎" & vbCrLf & "第　２　位"}, texts)
    End Sub

    <Fact>
    Public Sub Save_folder_is_shown_for_files_only_and_chosen_through_the_folder_dialog()
        Dim dir As String = MeetFolder()
        Dim main As MainForm = ChooseTemplate(OpenMain(dir), dir, "【氏名】")
        ' With the print output chosen, the save group, button and label are all hidden.
        Assert.False(main.GroupBox2.Visible OrElse main.btnSaveFolder.Visible OrElse main.lblSaveFolder.Visible)
        For Each output As RadioButton In {main.rdExPdf, main.rdExExcel, main.rdExCsv}
            output.Checked = True
            Assert.True(main.GroupBox2.Visible AndAlso main.btnSaveFolder.Visible AndAlso main.lblSaveFolder.Visible)
        Next
        Answering(Sub() main.btnSaveFolder.PerformClick(), PickFolder(main.FolderBrowserDialog1, dir))
        ' The chosen folder is shown with a backslash appended.
        Assert.Equal(dir & "\", main.lblSaveFolder.Text)
        main.rdExPrint.Checked = True
        Assert.False(main.GroupBox2.Visible)
    End Sub
End Class

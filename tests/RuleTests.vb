' The rules the certificates rest on: what each key becomes, and SwimLap's laps and splits.
Public Class RuleTests
    Inherits FormTests

    <Fact>
    Public Sub Every_key_is_replaced_as_WriteExcel_says()
        ' The added result has an empty new-record mark and an empty lap, and the new 正式所属名 column
        ' is filled for team 1 only.
        Dim dir As String = MeetFolder("INSERT INTO 記録マスター (UID,選手番号,クラス番号,事由入力ステータス,ゴール,新記録印刷マーク,ラップ１) VALUES (3,4,1,0,' 1:14.00','','');" &
                                       "ALTER TABLE 所属 ADD COLUMN 正式所属名 TEXT(50); UPDATE 所属 SET 正式所属名='サンプルスイミングクラブ' WHERE 所属番号=1;")
        Dim main As MainForm = OpenMain(dir)
        Dim keys As String() = main.stcKey.Cast(Of MainForm.stcRC).Select(Function(k) k.Key).ToArray
        ' Each key sits alone in its own row from B2 on, so row i + 1 of an output sheet holds the
        ' value of keys(i); the last row checks a key inside other text.
        ChooseTemplate(main, dir, keys.Concat({"記録 【タイム】 です"}).ToArray)
        main.rdExExcel.Checked = True
        main.rdTargetAll.Checked = True
        main.rdSaveSame.Checked = True
        Answering(Sub() main.btnMakePdf.PerformClick(), Ok())
        Dim book = Workbook(Path.Combine(dir, "out.xls"))
        ' There are 11 sheets, one per certificate: 2 + 4 + 1 individual results (race No.3 has
        ' the added one) and 2 + 2 relay teams.
        Assert.Equal(11, book.NumberOfSheets)
        ' A missing row or cell reads as "", so a key that came out empty and a row that was never
        ' written look alike here.
        Dim sheet As Func(Of String, Dictionary(Of String, String)) =
            Function(name) keys.Concat({"text"}).Select(Function(k, i) New With {k, .v = If(book.GetSheet(name).GetRow(i + 1)?.GetCell(1)?.StringCellValue, "")}).ToDictionary(Function(x) x.k, Function(x) x.v)

        Dim first = sheet("2_1_山田　一郎")
        ' Times and dates come out in full-width digits, with 和暦年 padded to two digits; 【チーム名】 has
        ' no value on an individual sheet and stays as written.
        Dim expected As New Dictionary(Of String, String) From {
            {"【大会名】", "第１回サンプル水泳競技大会"}, {"【順位】", "第　１　位"}, {"【順位優勝】", "優　勝"}, {"【順位数字】", "１"},
            {"【種目】", "自由形"}, {"【距離】", "  50m"}, {"【予決】", "決勝"}, {"【クラス】", "少年A"}, {"【性別】", "男子"},
            {"【競技タイトル】", "少年A 男子  50m自由形"}, {"【氏名】", "山田　一郎"}, {"【新日水連コード】", "1000000001"},
            {"【学校】", "中学"}, {"【学】", "中"}, {"【学年】", "3"}, {"【年齢】", "13才"}, {"【チーム名】", "【チーム名】"},
            {"【所属】", "サンプルSC"}, {"【正式所属名】", "サンプルスイミングクラブ"}, {"【タイム】", "２６秒１０"}, {"【中間記録】", ""},
            {"【新記録】", "大会新記録"}, {"【（新記録）】", "（大会新記録）"}, {"【日付西暦】", "２０２６年８月１日"},
            {"【日付和暦】", "令和０８年８月１日"}, {"【西暦年４桁】", "２０２６"}, {"【西暦年２桁】", "２６"}, {"【和暦年】", "０８"},
            {"【月】", "８"}, {"【日】", "１"}, {"【会場】", "サンプル市民プール"}, {"【リアクション】", "0.62"}, {"【資格級】", "1級"},
            {"text", "記録 ２６秒１０ です"}}
        Assert.Equal(expected, expected.Keys.ToDictionary(Function(k) k, Function(k) first(k)))

        Dim second = sheet("2_2_鈴木　二郎")
        Assert.Equal({"第　２　位", "", "13才"}, {second("【順位優勝】"), second("【新記録】"), second("【年齢】")})
        ' The added result, with its empty fields, leaves a single space for 【学年】.
        Assert.Equal({"県タイ記録", " "}, {sheet("3_1_高橋　花子")("【新記録】"), sheet("3_1_田中　四郎")("【学年】")})

        Dim mile = sheet("4_1_中村　海")
        Assert.Equal("９分０８秒８５", mile("【中間記録】"))
        ' Laps are spread over four keys of 9-character fields, and each split is the gap between
        ' neighbouring marks: 1:06.55 − 32.10 = 34.45, and 1:41.05 − 1:06.55 = 34.50.
        Assert.StartsWith("    32.10  1:06.55  1:41.05  2:15.45", mile("【ラップ1/4】"))
        Assert.StartsWith("    32.10    34.45    34.50    34.40", mile("【スプリット1/4】"))
        ' the 750 m mark was not taken: both splits beside it are blank
        Assert.Equal(New String(" "c, 18), mile("【スプリット2/4】").Substring(54, 18))
        ' The last part holds six fields, 54 characters, ending with the final time.
        Assert.Equal(6 * 9, mile("【ラップ4/4】").Length)
        Assert.EndsWith("17:11.20", mile("【ラップ4/4】"))

        Dim relay = sheet("5_1_サンプルSC Ａ")
        ' Both 【第1泳者】 and 【第１泳者】 give the first swimmer, and 【氏名】 is left as written on a relay
        ' sheet.
        Assert.Equal({"サンプルSC Ａ", "山田　一郎", "山田　一郎", "高橋　花子", "鈴木　二郎", "伊藤　桜", "１分５８秒２０", "",
                      "第一泳者：県新記録", "（第一泳者：県新記録）", "0.35", "0.28", "0.30", "【氏名】", "サンプルスイミングクラブ",
                      "一般 混合4x200mフリーリレー", "4x200m", "フリーリレー"},
                     {"【チーム名】", "【第1泳者】", "【第１泳者】", "【第二泳者】", "【第三泳者】", "【第四泳者】", "【中間記録】", "【新記録】",
                      "【新記録第一泳者】", "【（新記録第一泳者）】", "【引継１】", "【引継２】", "【引継３】", "【氏名】", "【正式所属名】",
                      "【競技タイトル】", "【距離】", "【種目】"}.Select(Function(k) relay(k)).ToArray)
    End Sub

    <Fact>
    Public Sub SwimLap_gives_the_marks_and_the_splits_between_them()
        ' 25 m marks at a 9-character stride: 25 blank, 50 30.00, 75 blank, 100 1:02.50, 125 blank,
        ' 150 59.00 (earlier than 100: a slip of the timing)
        Dim lap As New SwimLap(String.Join(" ", {"        ", "   30.00", "        ", " 1:02.50", "        ", "   59.00"}), " 8:00.00", "")
        Assert.Equal({"        ", "   30.00", " 1:02.50", " 8:00.00", ""}, {lap(25), lap(50), lap(100), lap(525), lap(1025)})
        ' Worked gaps: 1:02.50 − 30.00 = 32.50 in either order, 59.00 − 30.00 = 29.00 even though
        ' 150 m reads earlier than 100 m, and 8:00.00 − 1:02.50 = 6:57.50 from 100 to 525 m.
        Assert.Equal("   30.00", lap.Lapdiff(0, 50))
        Assert.Equal("   32.50", lap.Lapdiff(50, 100))
        Assert.Equal("   32.50", lap.Lapdiff(100, 50))
        Assert.Equal("   29.00", lap.Lapdiff(50, 150))
        Assert.Equal(" 6:57.50", lap.Lapdiff(100, 525))
        ' A blank mark, and a gap that would be negative (59.00 − 1:02.50), both give ******.
        Assert.Equal("******", lap.Lapdiff(25, 50))
        Assert.Equal("******", lap.Lapdiff(100, 150))
        ' in seconds: 550 m lies past the end of the second string, so it has no time
        Assert.Equal({30.0, 0.0}, {lap.LapDiffCent(50, 0), lap.LapDiffCent(550, 525)})
    End Sub
End Class

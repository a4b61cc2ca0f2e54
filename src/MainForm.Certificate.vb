' Fills an Excel certificate template with one result row, then previews it or sends it to the
' printer, to a PDF or to a collected workbook. WriteExcel opens the template through the shared
' ExApp instance and picks the relay or individual sheet together with its placeholder list. For
' each placeholder it builds a value from the grid row, the program passed in or form controls,
' and writes that value over the placeholder text. File and sheet names come from the race
' selected in cmbSelectRace, not from the program argument. The method ends by closing the
' template and every other workbook open in ExApp, so no workbook stays open between calls.
Imports Excel = Microsoft.Office.Interop.Excel

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    'Excel
    Private Sub WriteExcel(ByVal dtr As DataGridViewRow, ByVal stcpro As stcProgram, ByVal blnPrev As Boolean)

        Dim g_wb As Excel.Workbook
        Dim g_ws As Excel.Worksheet

        ' Each call opens the template again, and the sheet chosen below is the one whose
        ' placeholders get overwritten with this row's values.
        g_wb = ExApp.Workbooks.Open(tempFileName)


        Dim stcprofork As stcProgram
        Dim strDesFileName As String
        ' stcprofork is the race chosen in the combo box, not stcpro, and is used only to name
        ' files and sheets. Every value written onto the sheet comes from stcpro.
        stcprofork = CType(cmbSelectRace.SelectedItem, ProCmb).Stc

        Dim pnum As String = stcprofork.Pnum.ToString
        Dim pjsex As String = stcprofork.SexJ
        Dim pjkyori As String = stcprofork.Kyori
        Dim pjsyumoku As String = stcprofork.Syumoku
        Dim stcfile As String
        ' The name base is the program number and an underscore, then the class name (only when
        ' classes exist), sex, trimmed distance and event, with no separators between them. For
        ' example, program 7 without classes gives "7_" followed by sex, distance and event joined
        ' together.
        If blnExistClass = True Then
            stcfile = pnum & "_" & dtr.Cells("クラス名称").Value.ToString.Trim & pjsex & pjkyori.Trim & pjsyumoku
        Else
            stcfile = pnum & "_" & pjsex & pjkyori.Trim & pjsyumoku
        End If

        ' One folder per affiliation or per race, or the save folder itself, as chosen.
        Dim destfolder As String = SaveFolder(lblSaveFolder.Text, dtr.Cells("所属").Value.ToString, stcfile)

        ' Relay rows use the sheet named in lblRSheet with the stcRelay key list, and all other
        ' rows use lblKSheet's sheet with stcKojin. Both branches overwrite the initial stcKojin
        ' assignment.
        Dim arrstcrc As ArrayList = stcKojin
        If stcpro.blnRelay = True Then
            g_ws = CType(g_wb.Worksheets(lblRSheet.Text), Excel.Worksheet)
            arrstcrc = stcRelay
        Else
            g_ws = CType(g_wb.Worksheets(lblKSheet.Text), Excel.Worksheet)
            arrstcrc = stcKojin
        End If

        ' Each key is a 【】-bracketed placeholder. The closing bracket stops a partial replace of
        ' one key from matching inside another: 【順位】 never occurs inside 【順位優勝】. Every key gets a
        ' value, so each placeholder found on the sheet is either filled or erased.
        For Each objRC As Object In arrstcrc
            Dim rcItem As stcRC = objRC
            Dim strKey As String = rcItem.Key
            Dim valrep As String
            Select Case strKey
                Case "【大会名】"
                    valrep = strTitle1
                    ' Wide turns half-width digits and letters into full-width so they match the
                    ' surrounding Japanese text. Narrow does the reverse for codes, grades,
                    ' reaction and lap figures.
                    valrep = StrConv(valrep, VbStrConv.Wide)
                Case "【順位】"
                    valrep = "第 " & dtr.Cells("順位").Value.ToString & " 位"
                    valrep = StrConv(valrep, VbStrConv.Wide)
                Case "【順位優勝】"
                    If CType(dtr.Cells("順位").Value, Integer) = 1 Then
                        valrep = "優　勝"
                    Else
                        valrep = "第 " & dtr.Cells("順位").Value.ToString & " 位"
                    End If
                    valrep = StrConv(valrep, VbStrConv.Wide)
                Case "【順位数字】"
                    valrep = dtr.Cells("順位").Value.ToString
                    valrep = StrConv(valrep, VbStrConv.Wide)
                Case "【クラス】"
                    If blnExistClass = True Then
                        valrep = dtr.Cells("クラス名称").Value.ToString.Trim
                    Else
                        valrep = ""
                    End If
                Case "【種目】"
                    valrep = stcpro.Syumoku
                Case "【距離】"
                    valrep = stcpro.Kyori
                Case "【予決】"
                    valrep = stcpro.Yoketu
                Case "【性別】"
                    valrep = stcpro.SexJ
                Case "【競技タイトル】"
                    If blnExistClass = True Then
                        valrep = dtr.Cells("クラス名称").Value.ToString.Trim & " " & stcpro.SexJ & stcpro.Kyori & stcpro.Syumoku
                    Else
                        valrep = stcpro.SexJ & stcpro.Kyori & stcpro.Syumoku
                    End If

                Case "【氏名】"
                    valrep = dtr.Cells("氏名").Value.ToString.Trim
                Case "【新日水連コード】"
                    valrep = dtr.Cells("新日水連コード").Value.ToString.Trim
                    valrep = StrConv(valrep, VbStrConv.Narrow)

                Case "【学校】"
                    valrep = dtr.Cells("学校").Value.ToString.Trim
                Case "【学】"
                    ' Only the first character of the school name is used.
                    valrep = dtr.Cells("学校").Value.ToString.Trim.Substring(0, 1)
                Case "【学年】"
                    valrep = dtr.Cells("学年").Value.ToString.Trim
                    ' A grade of "0" prints as a blank instead of a zero.
                    If valrep = "0" Then valrep = " "

                    valrep = StrConv(valrep, VbStrConv.Narrow)

                Case "【年齢】"
                    ' Age is measured against dateKijyun, not the race date, and the birth date
                    ' cell must parse with CDate.
                    valrep = GetAge(CDate(dtr.Cells("生年月日").Value.ToString.Trim), dateKijyun) & "才"

                Case "【チーム名】"
                    valrep = dtr.Cells("チーム名").Value.ToString.Trim
                Case "【所属】"
                    valrep = dtr.Cells("所属").Value.ToString.Trim
                Case "【正式所属名】"
                    If blnSyozokuKakucho = True Then
                        valrep = dtr.Cells("正式所属名").Value.ToString.Trim
                    Else
                        valrep = ""
                    End If
                Case "【タイム】"
                    ' A time "1:02.34" becomes "1:02秒34", then "1分02秒34", then the full-width
                    ' "１分０２秒３４".
                    valrep = dtr.Cells("タイム").Value.ToString.Replace(".", "秒").Replace(":", "分").Trim
                    valrep = StrConv(valrep, VbStrConv.Wide)

                Case "【中間記録】"
                    valrep = dtr.Cells("中間記録").Value.ToString.Replace(".", "秒").Replace(":", "分").Trim
                    valrep = StrConv(valrep, VbStrConv.Wide)


                Case "【新記録】"
                    If dtr.Cells("新記録").Value.ToString.Trim.Length > 0 Then
                        ' Only the first six characters of the record mark are used. "新" expands
                        ' to "新記録" and half-width "ﾀｲ" to "タイ記録".
                        valrep = dtr.Cells("新記録").Value.ToString.Substring(0, 6).Trim.Replace("新", "新記録").Replace("ﾀｲ", "タイ記録")
                    Else
                        valrep = ""
                    End If
                Case "【新記録第一泳者】"
                    If dtr.Cells("新記録一泳").Value.ToString.Trim.Length > 0 Then
                        valrep = "第一泳者：" & dtr.Cells("新記録一泳").Value.ToString.Substring(0, 6).Trim.Replace("新", "新記録").Replace("ﾀｲ", "タイ記録")
                    Else
                        valrep = ""
                    End If


                ' This is the same text as 【新記録】 wrapped in full-width parentheses, so a row with
                ' no record leaves no empty brackets.
                Case "【（新記録）】"
                    If dtr.Cells("新記録").Value.ToString.Trim.Length > 0 Then
                        valrep = "（" & dtr.Cells("新記録").Value.ToString.Substring(0, 6).Trim.Replace("新", "新記録").Replace("ﾀｲ", "タイ記録") & "）"
                    Else
                        valrep = ""
                    End If
                Case "【（新記録第一泳者）】"
                    If dtr.Cells("新記録一泳").Value.ToString.Trim.Length > 0 Then
                        valrep = "（第一泳者：" & dtr.Cells("新記録一泳").Value.ToString.Substring(0, 6).Trim.Replace("新", "新記録").Replace("ﾀｲ", "タイ記録") & "）"
                    Else
                        valrep = ""
                    End If


                ' Each relay leg accepts its key written with a kanji numeral, an ASCII digit or a
                ' full-width digit.
                Case "【第一泳者】", "【第1泳者】", "【第１泳者】"
                    valrep = dtr.Cells("第一泳者").Value.ToString.Trim
                Case "【第二泳者】", "【第2泳者】", "【第２泳者】"
                    valrep = dtr.Cells("第二泳者").Value.ToString.Trim
                Case "【第三泳者】", "【第3泳者】", "【第３泳者】"
                    valrep = dtr.Cells("第三泳者").Value.ToString.Trim
                Case "【第四泳者】", "【第4泳者】", "【第４泳者】"
                    valrep = dtr.Cells("第四泳者").Value.ToString.Trim

                Case "【日付西暦】"

                    valrep = stcpro.RDate.ToString("yyyy年M月d日")
                    valrep = StrConv(valrep, VbStrConv.Wide)

                Case "【日付和暦】"
                    ' A ja-JP culture with JapaneseCalendar makes "gg" print the era name and "yy"
                    ' the year within that era. 【和暦年】 below uses the same setup.
                    Dim ci As New System.Globalization.CultureInfo("ja-JP", True)
                    ci.DateTimeFormat.Calendar = New System.Globalization.JapaneseCalendar
                    valrep = stcpro.RDate.ToString("ggyy年M月d日", ci)
                    valrep = StrConv(valrep, VbStrConv.Wide)

                Case "【西暦年４桁】"
                    valrep = stcpro.RDate.ToString("yyyy")
                    valrep = StrConv(valrep, VbStrConv.Wide)
                Case "【西暦年２桁】"
                    valrep = stcpro.RDate.ToString("yy")
                    valrep = StrConv(valrep, VbStrConv.Wide)

                Case "【和暦年】"
                    Dim ci As New System.Globalization.CultureInfo("ja-JP", True)
                    ci.DateTimeFormat.Calendar = New System.Globalization.JapaneseCalendar
                    valrep = stcpro.RDate.ToString("yy", ci)
                    valrep = StrConv(valrep, VbStrConv.Wide)

                Case "【月】"
                    ' Month returns the month number without a leading zero.
                    valrep = CStr(Month(stcpro.RDate))
                    valrep = StrConv(valrep, VbStrConv.Wide)

                Case "【日】"
                    ' The day is formatted as two digits and then loses any leading zero. For
                    ' example, "05" becomes "5" and then "５".
                    valrep = Format(stcpro.RDate, "dd")
                    If valrep.StartsWith("0") Then
                        valrep = valrep.Substring(1, 1)
                    End If
                    valrep = StrConv(valrep, VbStrConv.Wide)

                Case "【会場】"
                    valrep = lblPlace.Text
                Case "【リアクション】"
                    valrep = dtr.Cells("リアクション").Value.ToString.Trim
                    valrep = StrConv(valrep, VbStrConv.Narrow)

                Case "【引継１】"
                    valrep = dtr.Cells("引継ぎ１").Value.ToString.Trim
                    valrep = StrConv(valrep, VbStrConv.Narrow)
                Case "【引継２】"
                    valrep = dtr.Cells("引継ぎ２").Value.ToString.Trim
                    valrep = StrConv(valrep, VbStrConv.Narrow)
                Case "【引継３】"
                    valrep = dtr.Cells("引継ぎ３").Value.ToString.Trim
                    valrep = StrConv(valrep, VbStrConv.Narrow)

                Case "【ラップ1/4】"
                    ' Lap cells 1 to 3 are combined into one SwimLap that is indexed by distance.
                    ' The four lap keys split the 50-unit marks into rows: 50–400, 450–800,
                    ' 850–1200 and 1250–1500. Each row has eight columns except the last, which
                    ' has six, and every value is padded to nine characters so the columns line
                    ' up.
                    Dim lap As New SwimLap(dtr.Cells("ラップ１").Value.ToString, dtr.Cells("ラップ２").Value.ToString, dtr.Cells("ラップ３").Value.ToString)
                    Dim LapKeta As String = ""
                    For i As Integer = 1 To 8
                        LapKeta &= lap(i * 50).ToString.PadLeft(9)
                    Next
                    valrep = StrConv(LapKeta, VbStrConv.Narrow)
                Case "【ラップ2/4】"
                    Dim lap As New SwimLap(dtr.Cells("ラップ１").Value.ToString, dtr.Cells("ラップ２").Value.ToString, dtr.Cells("ラップ３").Value.ToString)
                    Dim LapKeta As String = ""
                    For i As Integer = 9 To 16
                        LapKeta &= lap(i * 50).ToString.PadLeft(9)
                    Next
                    valrep = StrConv(LapKeta, VbStrConv.Narrow)

                Case "【ラップ3/4】"
                    Dim lap As New SwimLap(dtr.Cells("ラップ１").Value.ToString, dtr.Cells("ラップ２").Value.ToString, dtr.Cells("ラップ３").Value.ToString)
                    Dim LapKeta As String = ""
                    For i As Integer = 17 To 24
                        LapKeta &= lap(i * 50).ToString.PadLeft(9)
                    Next
                    valrep = StrConv(LapKeta, VbStrConv.Narrow)
                Case "【ラップ4/4】"
                    Dim lap As New SwimLap(dtr.Cells("ラップ１").Value.ToString, dtr.Cells("ラップ２").Value.ToString, dtr.Cells("ラップ３").Value.ToString)
                    Dim LapKeta As String = ""
                    For i As Integer = 25 To 30
                        LapKeta &= lap(i * 50).ToString.PadLeft(9)
                    Next
                    valrep = StrConv(LapKeta, VbStrConv.Narrow)

                Case "【スプリット1/4】"
                    Dim lap As New SwimLap(dtr.Cells("ラップ１").Value.ToString, dtr.Cells("ラップ２").Value.ToString, dtr.Cells("ラップ３").Value.ToString)
                    Dim LapKeta As String = ""
                    For i As Integer = 1 To 8
                        ' Splits call Lapdiff between consecutive 50-unit marks; for example, i =
                        ' 3 asks for 100 to 150. Any run of six asterisks in the padded text
                        ' becomes six spaces, so the column stays nine characters wide.
                        LapKeta &= lap.Lapdiff((i - 1) * 50, i * 50).ToString.PadLeft(9).Replace("******", "      ")
                    Next
                    valrep = StrConv(LapKeta, VbStrConv.Narrow)
                Case "【スプリット2/4】"
                    Dim lap As New SwimLap(dtr.Cells("ラップ１").Value.ToString, dtr.Cells("ラップ２").Value.ToString, dtr.Cells("ラップ３").Value.ToString)
                    Dim LapKeta As String = ""
                    For i As Integer = 9 To 16
                        LapKeta &= lap.Lapdiff((i - 1) * 50, i * 50).ToString.PadLeft(9).Replace("******", "      ")
                    Next
                    valrep = StrConv(LapKeta, VbStrConv.Narrow)

                Case "【スプリット3/4】"
                    Dim lap As New SwimLap(dtr.Cells("ラップ１").Value.ToString, dtr.Cells("ラップ２").Value.ToString, dtr.Cells("ラップ３").Value.ToString)
                    Dim LapKeta As String = ""
                    For i As Integer = 17 To 24
                        LapKeta &= lap.Lapdiff((i - 1) * 50, i * 50).ToString.PadLeft(9).Replace("******", "      ")
                    Next
                    valrep = StrConv(LapKeta, VbStrConv.Narrow)
                Case "【スプリット4/4】"
                    Dim lap As New SwimLap(dtr.Cells("ラップ１").Value.ToString, dtr.Cells("ラップ２").Value.ToString, dtr.Cells("ラップ３").Value.ToString)
                    Dim LapKeta As String = ""
                    For i As Integer = 25 To 30
                        LapKeta &= lap.Lapdiff((i - 1) * 50, i * 50).ToString.PadLeft(9).Replace("******", "      ")
                    Next
                    valrep = StrConv(LapKeta, VbStrConv.Narrow)

                Case "【資格級】"
                    ' The qualification grade is filled only when blnResultV5_3 is set, and is
                    ' blank otherwise.
                    If blnResultV5_3 = True Then
                        valrep = dtr.Cells("資格級").Value.ToString.Trim
                    Else
                        valrep = ""
                    End If

                Case Else
                    ' Keys not listed above are replaced with an empty string, which erases them
                    ' from the sheet.
                    valrep = ""
            End Select

            ' Only cells whose whole content is the key get formatted. A key embedded in longer
            ' cell text is still replaced below but keeps its format. This step must run before
            ' Replace, because afterwards the key can no longer be found.
            If g_ws.Cells.Find(rcItem.Key, LookAt:=Excel.XlLookAt.xlWhole, searchdirection:=Excel.XlSearchDirection.xlNext) IsNot Nothing Then
                '!!!Find　エクセルスタイルをキーに設定を解除できる
                Dim rngx As Excel.Range = g_ws.Cells.Find(What:=rcItem.Key, LookAt:=Excel.XlLookAt.xlWhole)
                ' FindNext wraps around the sheet without end, so the first match's position is
                ' kept and the loop stops when FindNext returns to it.
                Dim keirow As Integer = rngx.Row
                Dim keicol As Integer = rngx.Column
                Dim rng As Excel.Range
                rng = g_ws.Cells.Find(What:=rcItem.Key, LookAt:=Excel.XlLookAt.xlWhole)
                Do
                    Try
                        ' Shrink-to-fit keeps long text inside the cell. Text format "@" stops
                        ' Excel from reading the replaced value as a number or time, so a narrow
                        ' lap like "1:02.34" stays as written.
                        rng.ShrinkToFit = True
                        rng.NumberFormatLocal = "@"
                        rng = g_ws.Cells.FindNext(rng)
                    Catch ex As Exception

                    End Try

                Loop Until rng Is Nothing OrElse (rng.Row = keirow And rng.Column = keicol)

            End If
            Try
                ' xlPart replaces the key anywhere in a cell's text, so a placeholder can sit
                ' inside a longer label.
                g_ws.Cells.Replace(rcItem.Key, valrep, Excel.XlLookAt.xlPart)
            Catch ex As Exception

            End Try

        Next

        '印刷実行
        If blnPrev = True Then
            ' Excel is made visible only for the preview and hidden again afterwards.
            ExApp.Visible = True
            g_ws.PrintPreview()
            ExApp.Visible = False
        Else

            ' Print, PDF and Excel output are each checked separately. Relay certificates print
            ' nudPrint.Value copies, and individual ones print once.
            If rdExPrint.Checked = True Then
                If stcpro.blnRelay = True Then
                    For i As Decimal = 1 To Me.nudPrint.Value
                        g_ws.PrintOut()
                    Next

                Else
                    g_ws.PrintOut()
                End If
            End If

            If rdExPdf.Checked = True Then
                If stcpro.blnRelay = True Then
                    ' For example, rank 2 in program 7 without classes gives destfolder &
                    ' "7_<sex><distance><event>_2_<team>(<affiliation>).pdf". Individual rows use
                    ' the swimmer name instead of the team.
                    strDesFileName = destfolder & stcfile &
                    "_" & dtr.Cells("順位").Value.ToString &
            "_" & dtr.Cells("チーム名").Value.ToString & "(" & dtr.Cells("所属").Value.ToString & ").pdf"
                Else
                    strDesFileName = destfolder & stcfile &
                "_" & dtr.Cells("順位").Value.ToString &
        "_" & dtr.Cells("氏名").Value.ToString & "(" & dtr.Cells("所属").Value.ToString & ").pdf"
                End If

                ' The arguments are: PDF type, file name, default quality, include document
                ' properties, respect print areas, and don't open the PDF afterwards.
                g_ws.ExportAsFixedFormat(Excel.XlFixedFormatType.xlTypePDF, strDesFileName, , True, False, , , False)
            End If

            If rdExExcel.Checked = True Then

                ' A blank workbook is always created first. If the target file exists, it is
                ' opened instead, and the blank one is left for the closing loop at the end.
                ' ExistBook stays True only when the workbook is new.
                Dim wb As Excel.Workbook = ExApp.Workbooks.Add
                Dim sheet As Excel.Worksheet
                Dim objSheet As Excel.Worksheet
                Dim ExistBook As Boolean = True

                Dim bookName As String
                ' destfolder ends with one separator character. Dropping it names the workbook
                ' after the folder, e.g. "...\A\" becomes "...\A.xls".
                bookName = destfolder.Substring(0, destfolder.Length - 1)
                bookName &= ".xls"

                '全てを一つのブックのシートに集約して出力する。
                '各自シートにコピー

                Dim sheetName As String
                If My.Computer.FileSystem.FileExists(bookName) Then
                    wb = ExApp.Workbooks.Open(bookName)
                    ExistBook = False
                End If

                ' The filled sheet is copied after the last sheet, so the copy becomes the new
                ' last sheet, which is the one renamed below.
                sheet = CType(wb.Sheets(wb.Sheets.Count), Excel.Worksheet)

                g_ws.Copy(After:=sheet)


                If stcpro.blnRelay = True Then
                    ' The sheet name is the program number, rank, and team or swimmer name, joined
                    ' by underscores.
                    sheetName = pnum &
                    "_" & dtr.Cells("順位").Value.ToString &
                    "_" & dtr.Cells("チーム名").Value.ToString
                Else
                    sheetName = pnum &
                "_" & dtr.Cells("順位").Value.ToString &
                "_" & dtr.Cells("氏名").Value.ToString
                End If

                '同名シートが存在すると失敗するため既存のを削除する。
                Try
                    ' If no sheet has that name, the lookup throws and the delete is skipped.
                    ' Alerts are off here only to suppress the delete confirmation.
                    objSheet = CType(wb.Sheets(sheetName), Excel.Worksheet)
                    ExApp.DisplayAlerts = False
                    objSheet.Delete()
                    ExApp.DisplayAlerts = True
                Catch ex As Exception

                End Try
                '削除の場合、空のsheetが残るので消去する。

                objSheet = CType(wb.Sheets(wb.Sheets.Count), Excel.Worksheet)
                ' The copy is still last because deleting an older same-named sheet doesn't move
                ' it. Protect locks the sheet without a password.
                objSheet.Name = sheetName
                objSheet.Protect()

                ' The default sheets are deleted only after the copy is in place, because Excel
                ' won't delete a workbook's last sheet.
                If ExistBook = True Then
                    '存在しない新規ファイルのとき

                    Try
                        ' These are the default sheets of a new workbook, one or three by the
                        ' Excel version. Sheet1 goes first, so the first missing name throws only
                        ' once the sheets that exist are gone.
                        objSheet = CType(wb.Sheets("Sheet1"), Excel.Worksheet)
                        objSheet.Delete()
                        objSheet = CType(wb.Sheets("Sheet2"), Excel.Worksheet)
                        objSheet.Delete()
                        objSheet = CType(wb.Sheets("Sheet3"), Excel.Worksheet)
                        objSheet.Delete()
                    Catch ex As Exception

                    End Try
                End If

                ' Alerts are off so saving over an existing .xls path doesn't prompt.
                ExApp.DisplayAlerts = False
                ' Version 12 and later need file format xlExcel8 so that the .xls content
                ' matches its extension. Earlier versions save .xls by default.
                If CInt(ExApp.Version) < 12 Then
                    wb.SaveAs(bookName)
                Else
                    wb.SaveAs(bookName, Excel.XlFileFormat.xlExcel8)
                End If

                wb.Close()
                wb = Nothing

                ExApp.DisplayAlerts = True
            End If

        End If


        ' The template closes with alerts off. Then every workbook still open in ExApp closes too,
        ' including the unused blank workbook when an existing book was opened.
        ExApp.DisplayAlerts = False
        g_ws = Nothing

        g_wb.Close()
        g_wb = Nothing


        For Each wb As Microsoft.Office.Interop.Excel.Workbook In ExApp.Workbooks
            wb.Close()
            wb = Nothing
        Next
        ExApp.DisplayAlerts = True

    End Sub

End Class

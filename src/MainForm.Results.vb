' Loads the finished results of the race chosen in cmbSelectRace from a Jet results database into
' the grid dgv, and writes rows from that grid out as CSV or through WriteExcel. dgv_Update picks
' one of four SELECT statements (relay or individual, with or without the class join), ranks each
' row with a correlated count subquery and binds the table to dgv, hiding the helper columns.
' MakeEXE asks for confirmation and then reads whatever rows dgv holds; for the all-races choice
' it steps cmbSelectRace.SelectedIndex through every item and reads the grid right after each
' change. The CSV path shares blnCsvKojin and blnCsvRelay with WriteHedder so that each of the two
' files gets a single header line. SaveFolder turns the base folder into a per-team or per-event
' subfolder.
Imports System.Data.OleDb

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>　個人用CSV出力　TRUE=出力する</summary>
    Private blnCsvKojin As Boolean
    ''' <summary>　リレー用CSV出力　TRUE=出力する</summary>
    Private blnCsvRelay As Boolean

    ''' <summary>
    ''' Holds the rank cutoff as text: either "∞" or a whole number that dgv_Update passes through
    ''' CInt.
    ''' </summary>
    Friend WithEvents cmbMaxJ As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' Which rows MakeEXE exports: every race, the race shown in the grid, or only the selected
    ''' grid rows.
    ''' </summary>
    Friend WithEvents rdTargetSelect As System.Windows.Forms.RadioButton
    Friend WithEvents rdTargetRace As System.Windows.Forms.RadioButton
    Friend WithEvents rdTargetAll As System.Windows.Forms.RadioButton
    ''' <summary>
    ''' Folder layout choice read by SaveFolder and by MakeEXE's confirmation text.
    ''' </summary>
    Friend WithEvents rdSaveSame As System.Windows.Forms.RadioButton
    Friend WithEvents rdSaveSyumoku As System.Windows.Forms.RadioButton
    Friend WithEvents rdSaveTeam As System.Windows.Forms.RadioButton
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    ''' <summary>
    ''' Output format choice; CSV is handled inside MakeEXE, and every other choice goes to
    ''' WriteExcel.
    ''' </summary>
    Friend WithEvents rdExExcel As System.Windows.Forms.RadioButton
    Friend WithEvents rdExPrint As System.Windows.Forms.RadioButton
    Friend WithEvents rdExCsv As System.Windows.Forms.RadioButton

    ''' <summary>
    ''' Rebuilds dgv for the selected race: builds the SQL text from the checkboxes and flags, fills
    ''' a DataTable, then binds it and sets column widths and visibility by column name.
    ''' </summary>
    Private Sub dgv_Update()
        Dim ConAcc As New OleDbConnection
        Dim cmdAcc As OleDbCommand
        Dim maxj As Integer
        ' The filter keeps rows whose count of faster times is below maxj, so rank ≤ maxj; with 8,
        ' a row with 7 faster times (rank 8) stays and one with 8 (rank 9) is dropped. "∞" becomes
        ' 1000, a cutoff of rank 1000.
        If cmbMaxJ.Text = "∞" Then
            maxj = 1000
        Else
            maxj = CInt(cmbMaxJ.Text)
        End If
        ' The race's stcProgram supplies the UID in the WHERE clause, the relay flag that picks
        ' the query, and the sex, distance and event labels.
        Dim selectCmb As ProCmb = CType(cmbSelectRace.SelectedItem, ProCmb)
        Dim stc As stcProgram = selectCmb.Stc
        ConAcc.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;" &
       "Data Source=" & My.Settings.ResultDataFileName & ";Persist Security Info=False"
        ConAcc.Open()
        cmdAcc = ConAcc.CreateCommand
        ' The adapter wraps cmdAcc, and CommandText is set further down before Fill, so one
        ' adapter serves whichever query is chosen.
        Dim adapterAcc As New OleDbDataAdapter(cmdAcc)
        Dim tblAcc As New DataTable
        Dim OrderBy As String = ""
        Dim JuniCount As String = ""
        If cbxJuni.Checked = True Then
            ' With cbxJuni checked the count also has to match クラス番号, so each class ranks on its
            ' own. With times 1:00 (class 1), 1:05 (class 2) and 1:10 (class 1), the 1:10 row
            ' ranks 2, not 3.
            JuniCount = "(SELECT Count(T1.[ゴール]) AS ゴールのカウント FROM 記録マスター AS T1 WHERE (((T1.事由入力ステータス)=0) AND T1.[ゴール]<>'' AND ((T1.UID)=記録マスター.UID) AND ((T1.クラス番号)=記録マスター.クラス番号) AND ((T1.[ゴール])<記録マスター.ゴール)))"
            ' Sorts by the result's クラス番号, which the queries with and without the class join
            ' both have, then by ゴール, so each class's ranks run in order. Both the rank and
            ' the sort compare ゴール as text, so they follow time order only while all times share
            ' one width and format.
            OrderBy = "ORDER BY 記録マスター.[クラス番号],記録マスター.[ゴール];"
        Else
            ' Ranks across the whole race. Only valid finishes (status 0, non-empty ゴール) are
            ' counted, and equal times get equal counts. Two tied second places both show 2, and
            ' the next row shows 4.
            JuniCount = "(SELECT Count(T1.[ゴール]) AS ゴールのカウント FROM 記録マスター AS T1 WHERE (((T1.事由入力ステータス)=0) AND T1.[ゴール]<>'' AND ((T1.UID)=記録マスター.UID) AND ((T1.[ゴール])<記録マスター.ゴール)))"
            OrderBy = "ORDER BY 記録マスター.[ゴール];"
        End If

        ' Starts with a comma and ends with a space, so it slots in after the last fixed column
        ' and keeps the following FROM a separate word.
        Dim Resultv53 As String = ""
        If blnResultV5_3 = True Then
            '資格級追加
            Resultv53 = ",記録マスター.資格級,記録マスター.[標準１],記録マスター.[標準２],記録マスター.[標準３],記録マスター.[標準４],記録マスター.[標準５] "
        End If

        ' 正式所属名 comes from the 所属 table, which all four queries join.
        Dim Seikishozoku As String = ""
        If blnSyozokuKakucho = True Then
            Seikishozoku = ",所属.正式所属名 "
        End If

        ' Single quotes are doubled because the values are embedded as SQL string literals. They
        ' come back as the constant columns 性別, 距離 and 種目 on every row, which the grid hides but
        ' the CSV export writes.
        Dim strSexJ As String = Replace(stc.SexJ, "'", "''")
        Dim strKyori As String = Replace(stc.Kyori, "'", "''")
        Dim strSyumoku As String = Replace(stc.Syumoku, "'", "''")

        ' Relay rows join the team through 選手番号 = チーム番号, and the four legs through separate
        ' aliases of 選手マスター. The RIGHT and LEFT joins keep a result row even when the team or a
        ' leg swimmer has no match; those names come back as Null.
        If stc.blnRelay = True Then
            If blnExistClass = True Then
                ' The INNER JOIN on クラス drops result rows whose クラス番号 has no クラス row. SQL cannot
                ' use the alias 順位 in WHERE, so the count subquery text appears again there
                ' against maxj.
                cmdAcc.CommandText = "SELECT [クラス].[クラス名称], " & JuniCount & "+1 AS 順位, '" & strSexJ & "' as 性別, '" & strKyori & "' as 距離, '" & strSyumoku & "' as 種目 ,TRIM(チームマスター.チーム名) AS チーム名, Trim([所属].[所属名]) AS 所属, 記録マスター.[ゴール] AS タイム, 記録マスター.[中間記録] ,TRIM(選手マスター_1.氏名) AS 第一泳者, TRIM(選手マスター_2.氏名) AS 第二泳者, TRIM(選手マスター_3.氏名) AS 第三泳者, TRIM(選手マスター_4.氏名) AS 第四泳者 ,記録マスター.新記録印刷マーク AS 新記録, 記録マスター.中間新記録マーク AS 新記録一泳 ,記録マスター.[エントリータイム],記録マスター.[予選タイム],記録マスター.[ラップ１],記録マスター.[ラップ２],記録マスター.[ラップ３],記録マスター.[リアクション],記録マスター.[引継ぎ１],記録マスター.[引継ぎ２],記録マスター.[引継ぎ３]" & Resultv53 & Seikishozoku &
                    "FROM ((((((チームマスター RIGHT JOIN 記録マスター ON [チームマスター].[チーム番号] = 記録マスター.選手番号) LEFT JOIN 所属 ON [チームマスター].所属番号 = 所属.所属番号) LEFT JOIN 選手マスター AS 選手マスター_1 ON 記録マスター.第１泳者 = 選手マスター_1.選手番号) LEFT JOIN 選手マスター AS 選手マスター_2 ON 記録マスター.第２泳者 = 選手マスター_2.選手番号) LEFT JOIN 選手マスター AS 選手マスター_3 ON 記録マスター.第３泳者 = 選手マスター_3.選手番号) LEFT JOIN 選手マスター AS 選手マスター_4 ON 記録マスター.第４泳者 = 選手マスター_4.選手番号) INNER JOIN クラス ON 記録マスター.[クラス番号] = [クラス].番号 " &
                    "WHERE (((記録マスター.[ゴール])<>'') AND ((記録マスター.事由入力ステータス)=0) AND ((記録マスター.UID) = " & CStr(stc.Uid) & ") AND " & JuniCount & "< " & maxj & ") " &
                    OrderBy
            Else
                cmdAcc.CommandText = "SELECT " & JuniCount & "+1 AS 順位, '" & strSexJ & "' as 性別, '" & strKyori & "' as 距離, '" & strSyumoku & "' as 種目 ,TRIM(チームマスター.チーム名) AS チーム名, Trim([所属].[所属名]) AS 所属, 記録マスター.[ゴール] AS タイム, 記録マスター.[中間記録] ,TRIM(選手マスター_1.氏名) AS 第一泳者, TRIM(選手マスター_2.氏名) AS 第二泳者, TRIM(選手マスター_3.氏名) AS 第三泳者, TRIM(選手マスター_4.氏名) AS 第四泳者 ,記録マスター.新記録印刷マーク AS 新記録, 記録マスター.中間新記録マーク AS 新記録一泳 ,記録マスター.[エントリータイム],記録マスター.[予選タイム],記録マスター.[ラップ１],記録マスター.[ラップ２],記録マスター.[ラップ３],記録マスター.[リアクション],記録マスター.[引継ぎ１],記録マスター.[引継ぎ２],記録マスター.[引継ぎ３]" & Resultv53 & Seikishozoku &
                    "FROM ((((((チームマスター RIGHT JOIN 記録マスター ON [チームマスター].[チーム番号] = 記録マスター.選手番号) LEFT JOIN 所属 ON [チームマスター].所属番号 = 所属.所属番号) LEFT JOIN 選手マスター AS 選手マスター_1 ON 記録マスター.第１泳者 = 選手マスター_1.選手番号) LEFT JOIN 選手マスター AS 選手マスター_2 ON 記録マスター.第２泳者 = 選手マスター_2.選手番号) LEFT JOIN 選手マスター AS 選手マスター_3 ON 記録マスター.第３泳者 = 選手マスター_3.選手番号) LEFT JOIN 選手マスター AS 選手マスター_4 ON 記録マスター.第４泳者 = 選手マスター_4.選手番号) " &
                    "WHERE (((記録マスター.[ゴール])<>'') AND ((記録マスター.事由入力ステータス)=0) AND ((記録マスター.UID) = " & CStr(stc.Uid) & ") AND " & JuniCount & "< " & maxj & ") " &
                    OrderBy
            End If


            ' Fill runs the query that was just assembled; the connection is closed once the table
            ' is filled.
            adapterAcc.Fill(tblAcc)
            ConAcc.Close()

            ' Clearing DataSource first makes the grid regenerate its columns, because the relay
            ' and individual queries return different column sets.
            dgv.DataSource = Nothing
            dgv.DataSource = tblAcc
            ' Columns are looked up by their SQL alias, so any alias renamed in the queries must
            ' be renamed here too.
            dgv.Columns.Item("順位").Width = 30
            dgv.Columns.Item("順位").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv.Columns.Item("性別").Visible = False
            dgv.Columns.Item("距離").Visible = False
            dgv.Columns.Item("種目").Visible = False
            dgv.Columns.Item("チーム名").Width = 80
            dgv.Columns.Item("所属").Width = 100
            dgv.Columns.Item("タイム").Width = 60
            dgv.Columns.Item("タイム").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv.Columns.Item("第一泳者").Width = 80
            dgv.Columns.Item("第二泳者").Width = 80
            dgv.Columns.Item("第三泳者").Width = 80
            dgv.Columns.Item("第四泳者").Width = 80
            dgv.Columns.Item("新記録").Width = 60
            dgv.Columns.Item("新記録一泳").Width = 60
            dgv.Columns.Item("中間記録").Visible = False
            dgv.Columns.Item("エントリータイム").Visible = False
            dgv.Columns.Item("予選タイム").Visible = False
            dgv.Columns.Item("ラップ１").Visible = False
            dgv.Columns.Item("ラップ２").Visible = False
            dgv.Columns.Item("ラップ３").Visible = False
            dgv.Columns.Item("リアクション").Visible = False
            dgv.Columns.Item("引継ぎ１").Visible = False
            dgv.Columns.Item("引継ぎ２").Visible = False
            dgv.Columns.Item("引継ぎ３").Visible = False

            ' 正式所属名 exists only when the same flag added it to the SELECT, so both places must
            ' test blnSyozokuKakucho.
            If blnSyozokuKakucho = True Then
                dgv.Columns.Item("正式所属名").Visible = False
            End If


            If blnResultV5_3 = True Then
                '資格級追加 標準追加
                dgv.Columns.Item("資格級").Visible = False
                dgv.Columns.Item("標準１").Visible = False
                dgv.Columns.Item("標準２").Visible = False
                dgv.Columns.Item("標準３").Visible = False
                dgv.Columns.Item("標準４").Visible = False
                dgv.Columns.Item("標準５").Visible = False
            End If

        Else
            ' Individual rows use only INNER JOINs, so a result is left out when its swimmer, its
            ' swimmer's 所属１ or, with classes on, its class has no matching row. The 所属 column
            ' shown comes from 選手マスター.所属名称１, not from the 所属 table.
            If blnExistClass = True Then
                cmdAcc.CommandText = "SELECT [クラス].[クラス名称] ," & JuniCount & "+1 AS 順位, '" & strSexJ & "' as 性別, '" & strKyori & "' as 距離, '" & strSyumoku & "' as 種目 ,TRIM(選手マスター.氏名) AS 氏名, TRIM(選手マスター.所属名称１) AS 所属, 記録マスター.[ゴール] AS タイム, 記録マスター.新記録印刷マーク AS 新記録, 記録マスター.[中間記録] ,記録マスター.[エントリータイム],記録マスター.[予選タイム],記録マスター.[ラップ１],記録マスター.[ラップ２],記録マスター.[ラップ３],選手マスター.[新日水連コード],選手マスター.[学校],選手マスター.[学年],選手マスター.[生年月日],記録マスター.[リアクション],記録マスター.[引継ぎ１],記録マスター.[引継ぎ２],記録マスター.[引継ぎ３]" & Resultv53 & Seikishozoku &
                        "FROM ((記録マスター INNER JOIN 選手マスター ON 記録マスター.選手番号 = 選手マスター.選手番号) INNER JOIN クラス ON 記録マスター.[クラス番号] = [クラス].番号 ) INNER JOIN 所属 ON 選手マスター.所属１ = 所属.所属番号 " &
                        "WHERE(((記録マスター.UID) = " & CStr(stc.Uid) & ") AND ((記録マスター.事由入力ステータス) = 0) AND ((記録マスター.ゴール) <>'') AND " & JuniCount & "< " & maxj & ") " &
                        OrderBy

            Else
                cmdAcc.CommandText = "SELECT " & JuniCount & "+1 AS 順位, '" & strSexJ & "' as 性別, '" & strKyori & "' as 距離, '" & strSyumoku & "' as 種目 ,TRIM(選手マスター.氏名) AS 氏名, TRIM(選手マスター.所属名称１) AS 所属, 記録マスター.[ゴール] AS タイム, 記録マスター.新記録印刷マーク AS 新記録, 記録マスター.[中間記録] ,記録マスター.[エントリータイム],記録マスター.[予選タイム],記録マスター.[ラップ１],記録マスター.[ラップ２],記録マスター.[ラップ３],選手マスター.[新日水連コード],選手マスター.[学校],選手マスター.[学年],選手マスター.[生年月日],記録マスター.[リアクション],記録マスター.[引継ぎ１],記録マスター.[引継ぎ２],記録マスター.[引継ぎ３]" & Resultv53 & Seikishozoku &
                        "FROM (記録マスター INNER JOIN 選手マスター ON 記録マスター.選手番号 = 選手マスター.選手番号)  INNER JOIN 所属 ON 選手マスター.所属１ = 所属.所属番号 " &
                        "WHERE(((記録マスター.UID) = " & CStr(stc.Uid) & ") AND ((記録マスター.事由入力ステータス) = 0) AND ((記録マスター.ゴール) <>'') AND " & JuniCount & "< " & maxj & ") " &
                        OrderBy
            End If

            ' Same fill and close as in the relay branch.
            adapterAcc.Fill(tblAcc)
            ConAcc.Close()

            dgv.DataSource = Nothing
            ' The individual grid has 氏名 in place of the team and leg columns, plus swimmer
            ' details that stay hidden but are still exported.
            dgv.DataSource = tblAcc
            dgv.Columns.Item("順位").Width = 30
            dgv.Columns.Item("順位").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv.Columns.Item("氏名").Width = 80
            dgv.Columns.Item("所属").Width = 100
            dgv.Columns.Item("性別").Visible = False
            dgv.Columns.Item("距離").Visible = False
            dgv.Columns.Item("種目").Visible = False
            dgv.Columns.Item("タイム").Width = 60
            dgv.Columns.Item("タイム").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv.Columns.Item("新記録").Width = 60
            dgv.Columns.Item("新日水連コード").Visible = False
            dgv.Columns.Item("学校").Visible = False
            dgv.Columns.Item("学年").Visible = False
            dgv.Columns.Item("生年月日").Visible = False
            dgv.Columns.Item("中間記録").Visible = False
            dgv.Columns.Item("エントリータイム").Visible = False
            dgv.Columns.Item("予選タイム").Visible = False
            dgv.Columns.Item("ラップ１").Visible = False
            dgv.Columns.Item("ラップ２").Visible = False
            dgv.Columns.Item("ラップ３").Visible = False
            dgv.Columns.Item("リアクション").Visible = False
            dgv.Columns.Item("引継ぎ１").Visible = False
            dgv.Columns.Item("引継ぎ２").Visible = False
            dgv.Columns.Item("引継ぎ３").Visible = False

            If blnSyozokuKakucho = True Then
                dgv.Columns.Item("正式所属名").Visible = False
            End If


            If blnResultV5_3 = True Then
                '資格級追加 標準追加
                dgv.Columns.Item("資格級").Visible = False
                dgv.Columns.Item("標準１").Visible = False
                dgv.Columns.Item("標準２").Visible = False
                dgv.Columns.Item("標準３").Visible = False
                dgv.Columns.Item("標準４").Visible = False
                dgv.Columns.Item("標準５").Visible = False
            End If


        End If
    End Sub

    ''' <summary>
    ''' Opens the folder picker at the current save folder if it exists, otherwise at My Documents.
    ''' </summary>
    Private Sub btnSaveFolder_Click(sender As Object, e As EventArgs) Handles btnSaveFolder.Click
        If My.Computer.FileSystem.DirectoryExists(lblSaveFolder.Text) Then
            FolderBrowserDialog1.SelectedPath = lblSaveFolder.Text
        Else
            FolderBrowserDialog1.SelectedPath = My.Computer.FileSystem.SpecialDirectories.MyDocuments
        End If

        If FolderBrowserDialog1.ShowDialog(Me) = DialogResult.OK Then
            ' A trailing backslash is appended because callers add file names straight onto this
            ' text ("Kojin.csv", and subfolders in SaveFolder).
            lblSaveFolder.Text = FolderBrowserDialog1.SelectedPath & "\"
        End If
    End Sub

    ''' <summary>
    ''' blnPrev is used only as an argument to WriteExcel; the CSV path ignores it.
    ''' </summary>
    Private Sub MakeEXE(blnPrev As Boolean)
        Dim Mes1 As String = ""

        ' The message joins a target phrase with an action phrase. The folder-layout phrase and
        ' the overwrite warning are added only when output is neither print nor CSV.
        If rdTargetAll.Checked = True Then
            Mes1 = Mes1 & "全競技結果を"
        End If
        If rdTargetRace.Checked = True Then
            Mes1 = Mes1 & "表示されている競技結果を"
        End If
        If rdTargetSelect.Checked = True Then
            Mes1 = Mes1 & "選択されている競技結果を"
        End If
        If rdExPrint.Checked = True Then
            Mes1 = Mes1 & "印刷します。"
        ElseIf rdExCsv.Checked = True Then
            Mes1 = Mes1 & "CSV形式で出力します。"
        Else
            If rdSaveTeam.Checked = True Then
                Mes1 = Mes1 & "競技団体毎に"
            End If
            If rdSaveSyumoku.Checked = True Then
                Mes1 = Mes1 & "種目毎に"
            End If
            If rdSaveSame.Checked = True Then
                Mes1 = Mes1 & "指定されたフォルダに"
            End If
            If rdExPdf.Checked = True Then
                Mes1 = Mes1 & "PDF形式で保存します。"
            End If
            If rdExExcel.Checked = True Then
                Mes1 = Mes1 & "Excel形式で保存します。"
            End If
            Mes1 = Mes1 & vbCrLf & "指定されたフォルダにあるファイルは全て上書きされます。"
        End If


        If MessageBox.Show(Mes1, "実行確認", MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = DialogResult.OK Then

            ' Both flags are set before any header is written, so WriteHedder writes one header
            ' per file in this run.
            If rdExCsv.Checked = True Then
                blnCsvKojin = True
                blnCsvRelay = True
                ' Both files are opened in overwrite mode as Shift_JIS. Each is created even if
                ' the run holds only one kind of race, and the other is left empty.
                Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding("Shift_JIS")
                If My.Computer.FileSystem.DirectoryExists(lblSaveFolder.Text) = False Then
                    My.Computer.FileSystem.CreateDirectory(lblSaveFolder.Text)
                End If
                Dim FilePathK As String = lblSaveFolder.Text & "Kojin.csv"
                Dim srK As New System.IO.StreamWriter(FilePathK, False, enc)
                Dim FilePathR As String = lblSaveFolder.Text & "Relay.csv"
                Dim srR As New System.IO.StreamWriter(FilePathR, False, enc)

                ' The files are closed, and what was written kept, even when a row fails.
                Try
                    If rdTargetAll.Checked = True Then
                        ' Changing SelectedIndex moves to the next race; the grid's current
                        ' DataSource is then read as that race's table.
                        For intI = 0 To cmbSelectRace.Items.Count - 1
                            cmbSelectRace.SelectedIndex = intI
                            Dim selectCmb As ProCmb = CType(cmbSelectRace.SelectedItem, ProCmb)
                            Dim stc As stcProgram = selectCmb.Stc
                            Dim dt As DataTable = CType(dgv.DataSource, DataTable)
                            ' colCount comes from the DataTable, so hidden columns are exported
                            ' too.
                            Dim colCount As Integer = dt.Columns.Count
                            ' Writes a header only for the first race of each kind; later races of
                            ' that kind add rows only.
                            WriteHedder(stc, colCount, srK, srR, dt)
                            For Each dgvrow As DataGridViewRow In dgv.Rows
                                If stc.blnRelay = True Then
                                    WriteCSV(srR, dgvrow, colCount)
                                Else
                                    WriteCSV(srK, dgvrow, colCount)
                                End If
                            Next
                        Next
                    End If
                    If rdTargetRace.Checked = True Then
                        Dim selectCmb As ProCmb = CType(cmbSelectRace.SelectedItem, ProCmb)
                        Dim stc As stcProgram = selectCmb.Stc

                        Dim dt As DataTable = CType(dgv.DataSource, DataTable)
                        Dim colCount As Integer = dt.Columns.Count
                        WriteHedder(stc, colCount, srK, srR, dt)
                        ' Relay races go to Relay.csv and individual races to Kojin.csv.
                        For Each dgvrow As DataGridViewRow In dgv.Rows
                            If stc.blnRelay = True Then
                                WriteCSV(srR, dgvrow, colCount)
                            Else
                                WriteCSV(srK, dgvrow, colCount)
                            End If
                        Next
                    End If
                    If rdTargetSelect.Checked = True Then
                        Dim selectCmb As ProCmb = CType(cmbSelectRace.SelectedItem, ProCmb)
                        Dim stc As stcProgram = selectCmb.Stc

                        Dim dt As DataTable = CType(dgv.DataSource, DataTable)
                        Dim colCount As Integer = dt.Columns.Count
                        WriteHedder(stc, colCount, srK, srR, dt)
                        ' Only the rows the user selected in the grid are written, under the same
                        ' header rule.
                        For Each dgvrow As DataGridViewRow In dgv.SelectedRows
                            If stc.blnRelay = True Then
                                WriteCSV(srR, dgvrow, colCount)
                            Else
                                WriteCSV(srK, dgvrow, colCount)
                            End If
                        Next
                    End If
                Finally
                    srK.Close()
                    srR.Close()
                End Try

                MessageBox.Show("保存しました")

            Else

                ' This branch serves print, PDF and Excel output. Each row is handed to WriteExcel
                ' together with its race's stcProgram.
                If rdTargetAll.Checked = True Then
                    For intI = 0 To cmbSelectRace.Items.Count - 1
                        cmbSelectRace.SelectedIndex = intI
                        Dim selectCmb As ProCmb = CType(cmbSelectRace.SelectedItem, ProCmb)
                        Dim stc As stcProgram = selectCmb.Stc

                        For Each dgvrow As DataGridViewRow In dgv.Rows
                            'エクセル
                            WriteExcel(dgvrow, stc, blnPrev)
                        Next
                    Next
                End If
                If rdTargetRace.Checked = True Then
                    Dim selectCmb As ProCmb = CType(cmbSelectRace.SelectedItem, ProCmb)
                    Dim stc As stcProgram = selectCmb.Stc
                    For Each dgvrow As DataGridViewRow In dgv.Rows
                        WriteExcel(dgvrow, stc, blnPrev)
                    Next
                End If
                If rdTargetSelect.Checked = True Then
                    Dim selectCmb As ProCmb = CType(cmbSelectRace.SelectedItem, ProCmb)
                    Dim stc As stcProgram = selectCmb.Stc
                    For Each dgvrow As DataGridViewRow In dgv.SelectedRows
                        WriteExcel(dgvrow, stc, blnPrev)
                    Next
                End If

            End If

            ' Plays once the confirmed run has finished, whichever output was chosen.
            System.Media.SystemSounds.Asterisk.Play()

        End If

    End Sub

    ''' <summary>
    ''' Writes the first colCount cells of one row as a CSV line: each field quoted when needed,
    ''' commas only between fields, CRLF at the end. For cells 1 and 山田, 太郎 it writes 1,"山田, 太郎".
    ''' </summary>
    Private Sub WriteCSV(sr As System.IO.StreamWriter, dgvrow As DataGridViewRow, colCount As Integer)
        Dim colCountMin1 As Integer = colCount - 1
        For i As Integer = 0 To colCount - 1
            ' DBNull.Value.ToString() returns an empty string, so Null fields from the outer joins
            ' come out as empty fields.
            Dim strD As String = dgvrow.Cells(i).Value.ToString
            strD = EncloseDoubleQuotesIfNeed(strD)
            sr.Write(strD)
            If colCountMin1 > i Then
                sr.Write(","c)
            End If
        Next
        sr.Write(vbCrLf)

    End Sub

    ''' <summary>
    ''' Writes the column captions as a header into the relay or the individual file and clears that
    ''' file's flag. In an all-races run with individual races 1 and 2 and relay race 3, Kojin.csv
    ''' gets its header at race 1 and Relay.csv at race 3.
    ''' </summary>
    Private Sub WriteHedder(stcPro As stcProgram, colCount As Integer, srK As System.IO.StreamWriter, srR As System.IO.StreamWriter, dt As DataTable)
        Dim colCountMin1 As Integer = colCount - 1
        If stcPro.blnRelay = True And blnCsvRelay = True Then
            For i As Integer = 0 To colCount - 1
                ' Caption falls back to ColumnName when it has not been set, so the header shows
                ' the SQL aliases.
                Dim strD As String = dt.Columns(i).Caption
                strD = EncloseDoubleQuotesIfNeed(strD)
                srR.Write(strD)
                If colCountMin1 > i Then
                    srR.Write(","c)
                End If
            Next
            srR.Write(vbCrLf)
            blnCsvRelay = False
        End If
        If stcPro.blnRelay = False And blnCsvKojin = True Then
            For i As Integer = 0 To colCount - 1
                Dim strD As String = dt.Columns(i).Caption
                strD = EncloseDoubleQuotesIfNeed(strD)
                srK.Write(strD)
                If colCountMin1 > i Then
                    srK.Write(","c)
                End If
            Next
            srK.Write(vbCrLf)
            blnCsvKojin = False
        End If

    End Sub
    ''' <summary>
    ''' The main action button runs the export without preview.
    ''' </summary>
    Private Sub btnMakePdf_Click(sender As Object, e As EventArgs) Handles btnMakePdf.Click
        MakeEXE(False)

    End Sub

    Private Sub btnPrev_Click(sender As Object, e As EventArgs) Handles btnPrev.Click
        ' Passes True so that WriteExcel gets the preview flag.
        MakeEXE(True)
    End Sub

    Private Sub rdExPrint_CheckedChanged(sender As Object, e As EventArgs) Handles rdExPrint.CheckedChanged
        ' 保存先は PDF、Excel、CSV のときだけ使う
        GroupBox2.Visible = Not rdExPrint.Checked
        btnSaveFolder.Visible = Not rdExPrint.Checked
        lblSaveFolder.Visible = Not rdExPrint.Checked
    End Sub

    ''' <summary>
    ''' Returns the folder to write into: Kihon itself, or Kihon plus the team or event name and a
    ''' backslash. For Kihon "D:\out\" and team "A" with rdSaveTeam checked, it returns "D:\out\A\".
    ''' </summary>
    Private Function SaveFolder(ByVal Kihon As String, ByVal strSyozoku As String, ByVal strProg As String) As String
        Dim strSavefolder As String = Kihon
        If rdSaveTeam.Checked = True Then
            strSavefolder = Kihon & strSyozoku & "\"
        End If
        If rdSaveSyumoku.Checked = True Then
            strSavefolder = Kihon & strProg & "\"
        End If
        ' PDF output creates the folder. Excel output creates only Kihon, where each book is saved
        ' under its folder's name. Kihon must end with a backslash, and strSyozoku or strProg is
        ' used unchanged as a folder name.
        If My.Computer.FileSystem.DirectoryExists(strSavefolder) = False And rdExPdf.Checked = True Then
            My.Computer.FileSystem.CreateDirectory(strSavefolder)
        End If
        If My.Computer.FileSystem.DirectoryExists(Kihon) = False And rdExExcel.Checked = True Then
            My.Computer.FileSystem.CreateDirectory(Kihon)
        End If

        Return strSavefolder
    End Function

    ' CSV の1項目。カンマ、ダブルクォート、改行を含むときはダブルクォートで囲み、中のダブルクォートは二重にする。
    Private Function EncloseDoubleQuotesIfNeed(ByVal field As String) As String
        ' IndexOfAny returns -1 when none of the four characters occurs, so plain fields pass
        ' through unchanged.
        If field.IndexOfAny(New Char() {","c, """"c, ControlChars.Cr, ControlChars.Lf}) < 0 Then
            Return field
        End If
        ' For ab"c, the result is "ab""c", wrapped in quotes with the inner quote doubled.
        Return """" & field.Replace("""", """""") & """"
    End Function

End Class

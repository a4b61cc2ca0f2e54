' Loads a certificate template workbook in Excel, lets the user pick one sheet for individual
' certificates and one for relay certificates, and records which merge keys from stcKey appear on
' each sheet. Matches go into stcKojin and stcRelay with their cell position. The workbook is then
' saved to tempFileName and closed, leaving ExWorkBook Nothing. Changes to the race and option
' controls refresh the grid through dgv_Update. The count button walks every race through that
' same selection change to total the sheets needed.
Option Explicit On

Imports System.Data.OleDb
Imports EX = Microsoft.Office.Interop.Excel

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holds a workbook only between opening the chosen file and the save at the end of
    ''' btnKFO_Click, after which it is set to Nothing.
    ''' </summary>
    Private ExWorkBook As EX.Workbook
    Private ExWorkSheet_K As EX.Worksheet
    Private ExWorkSheet_R As EX.Worksheet
    ''' <summary>
    ''' Path the loaded template is saved to; alerts are off during the save, so an existing file
    ''' there is replaced.
    ''' </summary>
    Private tempFileName As String

    ''' <summary>
    ''' Keys found on the individual sheet, each an stcRC holding the row and column of a whole-cell
    ''' match, or row and col 0 when the key only appears inside longer cell text; rebuilt from
    ''' empty on each confirmed file choice.
    ''' </summary>
    Private stcKojin As ArrayList
    ''' <summary>
    ''' Same as stcKojin, but for keys found on the relay sheet.
    ''' </summary>
    Private stcRelay As ArrayList

    Friend WithEvents lblRSheet As Label
    Friend WithEvents lblKSheet As Label
    Friend WithEvents dgv As DataGridView
    Friend WithEvents OpenFileDialog1 As OpenFileDialog
    Friend WithEvents tbx_K_mes As TextBox
    Friend WithEvents tbx_R_mes As TextBox

    Private Sub btnKFO_Click(sender As Object, e As EventArgs) Handles btnKFO.Click

        OpenFileDialog1.Filter = "Excelファイル|*.xlsx;*.xls;*.xlsm"
        OpenFileDialog1.FileName = "ひな型ファイル"

        ' Closes the previously loaded workbook without a save prompt; when none is open,
        ' ExWorkBook is Nothing and the resulting exception is swallowed.
        ExApp.DisplayAlerts = False
        Try
            ExWorkBook.Close()
        Catch ex As Exception
        End Try
        ExApp.DisplayAlerts = True

        If OpenFileDialog1.ShowDialog(Me) = DialogResult.OK Then

            ' Cleared before opening, so a failed load leaves both lists empty rather than holding
            ' keys from an earlier template.
            stcKojin.Clear()
            stcRelay.Clear()

            Try
                ExWorkBook = ExApp.Workbooks.Open(OpenFileDialog1.FileName)
                ' With one sheet it is taken directly; with several the user picks in SelectSheet.
                ' If that dialog is not confirmed, lblKSheet keeps its earlier text and the sheet
                ' is looked up by that name.
                Select Case ExWorkBook.Worksheets.Count
                    Case 0
                        MessageBox.Show("シートがありません")
                    Case 1
                        Dim wSheet As EX.Worksheet = CType(ExWorkBook.Worksheets(1), EX.Worksheet)
                        lblKSheet.Text = wSheet.Name
                        lblKF.Text = OpenFileDialog1.FileName
                        ExWorkSheet_K = CType(ExWorkBook.Worksheets(lblKSheet.Text), EX.Worksheet)
                    Case Else
                        Dim dlgsheet As New SelectSheet
                        For Each tSheet As EX.Worksheet In ExWorkBook.Worksheets
                            dlgsheet.cmbSheets.Items.Add(tSheet.Name)
                        Next
                        'Sheetの選択
                        dlgsheet.cmbSheets.SelectedIndex = 0
                        dlgsheet.lblMessage.Text = "個人用賞状"
                        dlgsheet.ShowDialog(Me)
                        If dlgsheet.DialogResult = DialogResult.OK Then
                            lblKSheet.Text = dlgsheet.cmbSheets.Text
                        End If
                        lblKF.Text = OpenFileDialog1.FileName
                        ExWorkSheet_K = CType(ExWorkBook.Worksheets(lblKSheet.Text), EX.Worksheet)
                End Select
                ' Collects the found keys comma-separated; for example, keys A and B found in that
                ' order give "A,B".
                Dim dstr As String = ""

                'スプレッドシートをスキャンして対象となるセルの一覧を作る
                Dim rcItem As stcRC
                For Each item In stcKey
                    rcItem = CType(item, stcRC)
                    If rcItem.Kojin = True Then
                        ' A whole-cell match stores that cell's row and column. Failing that, a
                        ' partial match means the key sits inside other text, and row and col are
                        ' stored as 0 instead. Keys found neither way are left out of stcKojin and
                        ' the message.
                        Dim rng As EX.Range = ExWorkSheet_K.Cells.Find(rcItem.Key, , , EX.XlLookAt.xlWhole, , EX.XlSearchDirection.xlNext)
                        If rng Is Nothing Then
                            rng = ExWorkSheet_K.Cells.Find(rcItem.Key, , , EX.XlLookAt.xlPart, , EX.XlSearchDirection.xlNext)
                            If rng IsNot Nothing Then
                                rcItem.row = 0
                                rcItem.col = 0
                                stcKojin.Add(rcItem)
                                If dstr.Length = 0 Then
                                    dstr &= rcItem.Key
                                Else
                                    dstr &= "," & rcItem.Key
                                End If
                            End If
                        Else
                            rcItem.row = rng.Row
                            rcItem.col = rng.Column
                            stcKojin.Add(rcItem)
                            If dstr.Length = 0 Then
                                dstr &= rcItem.Key
                            Else
                                dstr &= "," & rcItem.Key
                            End If
                        End If
                    End If
                Next

                Dim KFstr As String = ""
                ' Black text lists the keys that will be merged; red text warns that none were
                ' found on the chosen sheet.
                If dstr.Length > 0 Then
                    KFstr = dstr & "をシートの中に見つけました。" & vbNewLine
                    KFstr &= "上記の項目について差し込み印刷をします。" & vbNewLine
                    tbx_K_mes.ForeColor = Color.Black
                Else
                    KFstr = "シートの中に差し込み印刷をするセルを見つけることができませんでした。" & vbNewLine
                    KFstr &= "指定したシートを確認してください。"
                    tbx_K_mes.ForeColor = Color.Red
                End If
                tbx_K_mes.Text = KFstr
            Catch ex As Exception
                MessageBox.Show(ex.Message)
                ' A failure while opening or scanning skips the relay sheet, control re-enabling,
                ' save and final dgv_Update, and the workbook stays open.
                Exit Sub
            End Try
            Try
                ' The relay sheet is chosen the same way. With one sheet, the lookup by
                ' lblKSheet.Text names that same sheet. Failures here are only reported, and
                ' execution continues to the save.
                Select Case ExWorkBook.Worksheets.Count
                    Case 1
                        Dim wSheet As EX.Worksheet = CType(ExWorkBook.Worksheets(1), EX.Worksheet)
                        lblRSheet.Text = wSheet.Name
                        ExWorkSheet_R = CType(ExWorkBook.Worksheets(lblKSheet.Text), EX.Worksheet)
                    Case Else
                        Dim dlgsheet As New SelectSheet
                        For Each tSheet As EX.Worksheet In ExWorkBook.Worksheets
                            dlgsheet.cmbSheets.Items.Add(tSheet.Name)
                        Next
                        'Sheetの選択
                        dlgsheet.cmbSheets.SelectedIndex = 0
                        dlgsheet.lblMessage.Text = "リレー用賞状"
                        dlgsheet.ShowDialog(Me)
                        If dlgsheet.DialogResult = DialogResult.OK Then
                            lblRSheet.Text = dlgsheet.cmbSheets.Text
                        End If
                        ExWorkSheet_R = CType(ExWorkBook.Worksheets(lblRSheet.Text), EX.Worksheet)
                End Select

                Dim rstr As String = ""
                Dim mstr As String = ""

                'スプレッドシートをスキャンして対象となるセルの一覧を作る
                Dim rcItem As stcRC
                ' Same whole-then-partial search as for individual keys, but over keys flagged
                ' Relay, filling stcRelay and rstr.
                For Each item In stcKey
                    rcItem = CType(item, stcRC)
                    If rcItem.Relay = True Then
                        Dim rng As EX.Range = ExWorkSheet_R.Cells.Find(rcItem.Key, , , EX.XlLookAt.xlWhole, , EX.XlSearchDirection.xlNext)
                        If rng Is Nothing Then
                            rng = ExWorkSheet_R.Cells.Find(rcItem.Key, , , EX.XlLookAt.xlPart, , EX.XlSearchDirection.xlNext)
                            If rng IsNot Nothing Then
                                rcItem.row = 0
                                rcItem.col = 0
                                stcRelay.Add(rcItem)
                                If rstr.Length = 0 Then
                                    rstr &= rcItem.Key
                                Else
                                    rstr &= "," & rcItem.Key
                                End If
                            End If
                        Else
                            rcItem.row = rng.Row
                            rcItem.col = rng.Column
                            stcRelay.Add(rcItem)
                            If rstr.Length = 0 Then
                                rstr &= rcItem.Key
                            Else
                                rstr &= "," & rcItem.Key
                            End If
                        End If
                    End If
                Next

                Dim RPstr As String = ""
                If rstr.Length > 0 Then
                    RPstr = rstr & "をシートの中に見つけました。" & vbNewLine
                    RPstr &= "上記の項目について差し込み印刷をします。" & vbNewLine
                    tbx_R_mes.ForeColor = Color.Black
                Else
                    RPstr = "シートの中に差し込み印刷をするセルを見つけることができませんでした。" & vbNewLine
                    RPstr &= "指定したシートを確認してください。"
                    tbx_R_mes.ForeColor = Color.Red
                End If
                tbx_R_mes.Text = RPstr
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try

            ' Re-enables every control on the form once a template has been loaded.
            For Each ct As Control In Me.Controls
                ct.Enabled = True
            Next

            Timer1.Enabled = False

            lblKF.ForeColor = Color.Black
            lblKF.BackColor = KFBackColor
            lblKF.Visible = True

            ' Alerts are off so an existing file at tempFileName is overwritten without a prompt.
            ' Excel older than version 12 saves in its default format, and later versions pass
            ' FileFormat xlExcel8.
            ExApp.DisplayAlerts = False
            ' Excel's version text is converted to Integer to choose the SaveAs form.
            If CType(ExApp.Version, Integer) < 12 Then
                ExWorkBook.SaveAs(tempFileName)
            Else
                ExWorkBook.SaveAs(tempFileName, FileFormat:=EX.XlFileFormat.xlExcel8)
            End If
            ExWorkBook.Close()
            ' Cleared so that the Close call on the next file choice fails harmlessly inside its
            ' Try.
            ExWorkBook = Nothing
            ExApp.DisplayAlerts = True
        End If
        '対象者の更新
        dgv_Update()
    End Sub

    Private Sub cmbSelectRace_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbSelectRace.SelectedIndexChanged
        dgv_Update()
    End Sub

    Private Sub cmbMaxJ_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbMaxJ.SelectedIndexChanged
        ' Refreshes only when the grid already has rows, so changing this option before any race
        ' has been shown does nothing.
        If dgv.RowCount > 0 Then
            dgv_Update()
        End If
    End Sub

    Private Sub cbxJuni_Click(sender As Object, e As EventArgs) Handles cbxJuni.Click
        ' Same guard as cmbMaxJ: the checkbox only triggers a refresh once the grid holds rows.
        If dgv.RowCount > 0 Then
            dgv_Update()
        End If
    End Sub

    Private Sub btnNext_Click(sender As Object, e As EventArgs) Handles btnNext.Click
        ' 最後の競技ではそのまま
        If cmbSelectRace.SelectedIndex < cmbSelectRace.Items.Count - 1 Then
            ' Changing the index raises SelectedIndexChanged, which calls dgv_Update for the new
            ' race; on the last race nothing happens.
            cmbSelectRace.SelectedIndex += 1
        End If
    End Sub

    Private Sub btnCheckNum_Click(sender As Object, e As EventArgs) Handles btnCheckNum.Click
        ' 実行！で全試合結果を作るときの枚数。リレーは1結果 nudRelayCount 枚
        Dim intCount As Integer = 0
        ' Remembered so the user's race is restored after every race has been walked through.
        Dim intSelected As Integer = cmbSelectRace.SelectedIndex
        For intI = 0 To cmbSelectRace.Items.Count - 1
            ' Each index change fires cmbSelectRace_SelectedIndexChanged, so dgv_Update runs
            ' before dgv.RowCount is read for that race; when the index is unchanged, the grid
            ' already shows it.
            cmbSelectRace.SelectedIndex = intI
            If CType(cmbSelectRace.SelectedItem, ProCmb).Stc.blnRelay Then
                ' Each relay row needs nudRelayCount sheets; for example, a relay race with 3 rows
                ' and a count of 4 adds 12, and an individual race with 5 rows then adds 5, giving
                ' 17.
                intCount += dgv.RowCount * CInt(nudRelayCount.Value)
            Else
                intCount += dgv.RowCount
            End If
        Next
        ' Restoring the selection fires another update, so the grid shows the original race again.
        cmbSelectRace.SelectedIndex = intSelected
        MessageBox.Show("必要枚数は " & intCount & " 枚です。", "必要枚数確認")
    End Sub
End Class

' Writes the keyword list held in MainForm.stcKey to a new Excel workbook through COM interop and
' saves it in the user's Documents folder. Clicking btnToExcel starts Excel, adds a named sheet,
' removes the default blank sheets and shows the window. It then writes a title and one row per
' keyword, and saves with Excel's prompts turned off. OK closes the dialog with an OK result.
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Excel

Public Class dlgHowTo

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub btnToExcel_Click(sender As System.Object, e As System.EventArgs) Handles btnToExcel.Click
        Dim xlApp As Microsoft.Office.Interop.Excel.Application
        Dim xlBooks As Microsoft.Office.Interop.Excel.Workbooks
        Dim xlBook As Microsoft.Office.Interop.Excel.Workbook
        Dim xlSheets As Microsoft.Office.Interop.Excel.Sheets
        Dim xlSheet As Microsoft.Office.Interop.Excel.Worksheet
        Dim xlCell As Microsoft.Office.Interop.Excel.Range


        'オブジェクト生成
        xlApp = New Microsoft.Office.Interop.Excel.Application()
        xlBooks = xlApp.Workbooks
        xlBook = xlBooks.Add()
        xlSheets = xlBook.Worksheets

        'ファイル名
        Dim strFileName As String
        strFileName = My.Computer.FileSystem.SpecialDirectories.MyDocuments & "\使用できるキーワード"
        ' Version 12 and later save in the .xlsx format, and older versions get .xls, so the
        ' extension matches what SaveAs writes by default.
        If xlApp.Version >= 12 Then
            strFileName = strFileName & ".xlsx"
        Else
            strFileName = strFileName & ".xls"
        End If

        ' All output goes to this added sheet, which also keeps the workbook from being left with
        ' no sheets when the defaults are deleted.
        xlSheet = xlSheets.Add
        xlSheet.Name = "使い方"

        Dim xlDelSheet As Microsoft.Office.Interop.Excel.Worksheet

        ' Sheet1 to Sheet3 are removed in turn, so a new book of one sheet has lost it when the
        ' missing Sheet2 throws and the catch skips the rest. The added sheet stays, so Excel never
        ' has to delete its last sheet.
        Try
            '空白の"Sheet1"～"Sheet3"というシートを削除する              
            xlDelSheet = xlBook.Sheets("Sheet1")
            xlDelSheet.Delete()
            xlDelSheet = xlBook.Sheets("Sheet2")
            xlDelSheet.Delete()
            xlDelSheet = xlBook.Sheets("Sheet3")
            xlDelSheet.Delete()
        Catch ex As Exception
        End Try

        xlApp.Visible = True
        ' DoEvents lets this form handle pending messages, so it repaints while Excel comes up.
        My.Application.DoEvents()


        '-----------------------------------------------------------------------------------------
        '     Excel書き込み(全員)
        '-----------------------------------------------------------------------------------------
        Dim intI As Integer
        xlCell = xlSheet.Cells(1, 1)
        xlCell.Value = "使用できるキーワード　一覧"

        ' Keywords start at row 3, which leaves row 2 blank under the title in row 1, so the third
        ' keyword lands in row 5.
        intI = 3
        For Each stcRC As MainForm.stcRC In MainForm.stcKey
            xlCell = xlSheet.Cells(intI, 1)
            ' Key goes in column A and Exp in column C, which leaves column B empty.
            xlCell.Value = stcRC.Key

            xlCell = xlSheet.Cells(intI, 3)
            xlCell.Value = stcRC.Exp

            intI = intI + 1
        Next

        My.Application.DoEvents()

        ' With alerts off, SaveAs overwrites an existing file of the same name without asking.
        ' Alerts are turned back on afterwards, and the workbook stays open in the visible Excel.
        xlApp.DisplayAlerts = False
        xlBook.SaveAs(strFileName)
        xlApp.DisplayAlerts = True

    End Sub
End Class

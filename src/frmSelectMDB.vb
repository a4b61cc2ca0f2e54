' Lists meet databases found in a chosen folder and records the one the user picks. On load the
' grid columns are built and ChangeData fills them from the folder saved in settings. Choosing a
' new folder saves it and refills the grid. Each row keeps its file path in a hidden column, which
' closing or double-clicking copies into the ResultDataFileName setting before MainForm is shown.
Imports System.Data.OleDb

Public Class frmSelectMDB
    Dim Mode As Short = 0

    Private Sub frmSelectMDB_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        '26.05.07 データグリッドビューで選択
        DataGridView1.Columns.Add("No", "No")
        DataGridView1.Columns.Add("大会名", "大会名")
        DataGridView1.Columns.Add("Date", "期間")
        DataGridView1.Columns.Add("File", "File")
        DataGridView1.Columns("No").Width = 30
        DataGridView1.Columns("大会名").Width = 330
        DataGridView1.Columns("Date").Width = 200
        ' The hidden File column holds the full database path that both selection handlers read
        ' back.
        DataGridView1.Columns("File").Visible = False
        lblSelectedDirectory.Text = My.Settings.ResultFile.ToString
        Call ChangeData()
    End Sub

    '2009/02/13 追加 13行
    Private Sub btnSelectDirectory_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelectDirectory.Click
        Dim dlgResult As DialogResult

        FolderBrowserDialog1.SelectedPath = lblSelectedDirectory.Text
        dlgResult = FolderBrowserDialog1.ShowDialog
        If dlgResult = Windows.Forms.DialogResult.OK Then
            lblSelectedDirectory.Text = FolderBrowserDialog1.SelectedPath
            My.Settings.ResultFile = FolderBrowserDialog1.SelectedPath
        End If
        ' The grid is refilled even when the folder dialog is cancelled, so it always matches the
        ' folder shown in the label.
        Call ChangeData()
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click

        Try
            ' With no current row this lookup throws, the catch skips showing MainForm, and the
            ' form still closes.
            My.Settings.ResultDataFileName = DataGridView1.CurrentRow.Cells("File").Value.ToString
            MainForm.Show()
        Catch ex As Exception
            'エラーでも無視して処理
        End Try
        Me.Close()
    End Sub
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    '2009/02/13 修正 13行
    Private Sub ChangeData()
        Dim dat As Integer
        Dim cn As New OleDbConnection
        Dim dr As OleDbDataReader
        Dim com As OleDbCommand
        Dim myMDB As String
        Dim SearchStr As String

        ' Clearing first keeps rows from an earlier folder out of the new scan.
        DataGridView1.Rows.Clear()
        ' A saved folder that no longer exists falls back to the root folder (of the current drive
        ' on Windows) so GetFiles always has a folder to search.
        If Not My.Computer.FileSystem.DirectoryExists(lblSelectedDirectory.Text) Then
            lblSelectedDirectory.Text = "\"
        End If
        ' Only top-level files named swim*.mdb are opened, each through the Jet OLE DB provider,
        ' with one connection object reused for every file.
        For Each myMDB In _
            My.Computer.FileSystem.GetFiles(lblSelectedDirectory.Text, FileIO.SearchOption.SearchTopLevelOnly, "swim*.mdb")
            cn.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & _
                myMDB & " ;Persist Security Info=False"
            ' A file without the meet settings throws; its connection is closed all the same.
            Try
                cn.Open()
                com = cn.CreateCommand
                com.CommandText = "SELECT 大会設定.* FROM 大会設定"
                dr = com.ExecuteReader()
                If dr.HasRows Then
                    dr.Read()
                    ' A row is added only when the first meet name is non-empty and the two
                    ' characters before the extension are numeric, so swim07.mdb gives 7, which is
                    ' shown as 07.
                    If (dr.Item("大会名１").ToString.Length > 0) And IsNumeric(myMDB.Substring(myMDB.LastIndexOf(".") - 2, 2)) Then
                        dat = CInt(myMDB.Substring(myMDB.LastIndexOf(".") - 2, 2))
                        ' A one-day meet shows its start date in long form; otherwise the end date
                        ' follows in month-day form after a wave dash.
                        If dr.Item("始期間") = dr.Item("終期間") Then
                            SearchStr = CDate(dr.Item("始期間")).ToString("D")
                        Else
                            SearchStr = CDate(dr.Item("始期間")).ToString("D") & "～" & CDate(dr.Item("終期間")).ToString("M")
                        End If
                        Try
                            DataGridView1.Rows.Add(dat.ToString("00"), dr.Item("大会名１").ToString, SearchStr, myMDB)
                            ' Lets the grid repaint as each file is added during a long scan.
                            Application.DoEvents()
                        Catch Ex As Exception
                            dr.Close()
                            cn.Close()
                        End Try
                    End If
                End If
                dr.Close()
            Finally
                cn.Close()
            End Try
        Next
        ' The No text is zero-padded to two digits, so sorting it as text also sorts it by number.
        DataGridView1.Sort(DataGridView1.Columns(0), System.ComponentModel.ListSortDirection.Ascending)

    End Sub

    '2009/10/18 追加
    Private Sub DataGridView1_MouseDoubleClick(ByVal sender As System.Object, _
        ByVal e As System.Windows.Forms.MouseEventArgs) _
        Handles DataGridView1.MouseDoubleClick

        ' A double-click with no current row, as on an empty grid, does nothing.
        If DataGridView1.CurrentRow Is Nothing Then
            Exit Sub
        End If
        My.Settings.ResultDataFileName = DataGridView1.CurrentRow.Cells("File").Value.ToString

        MainForm.Show()
        Me.Close()
    End Sub


    Private Sub rdbVer5_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Call ChangeData()
        My.Settings.Version = 5
    End Sub

    ''' <summary>
    ''' Takes a mode value, keeps it in Mode, then shows the form modally.
    ''' </summary>
    Public Overloads Sub ShowDialog(ByVal intMode As Integer)
        Mode = intMode
        MyBase.ShowDialog()
    End Sub

End Class

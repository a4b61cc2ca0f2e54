' Loads the 所属 table from the result database into an editable grid and saves the edits back when
' OK is pressed. The adapter fills dt on load, and the same adapter, with its command builder,
' writes dt's changes on OK. Cancel closes without saving.
Imports System.Data.OleDb

Public Class EditSyozoku
    Dim cn As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" &
                My.Settings.ResultDataFileName & ";Persist Security Info=False")
    Dim cmd As New OleDbCommand("SELECT 所属.所属番号, 所属.所属名, 所属.正式所属名, 所属.登録団体 FROM 所属 ORDER BY 所属.所属番号;", cn)
    Dim da As New OleDbDataAdapter(cmd)
    ''' <summary>
    ''' The builder derives the update, insert and delete commands from the select text that Load
    ''' sets.
    ''' </summary>
    Dim Builder As New System.Data.OleDb.OleDbCommandBuilder(da)
    Dim dt As New DataTable

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click

        da.Update(dgvSyozoku.DataSource)

        Me.Close()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click

        ' Closing without calling da.Update discards every edit in dt.
        If MessageBox.Show("ここで編集されたデータは反映されませんよろしいでしょうか", "確認", MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = DialogResult.OK Then
            Me.Close()
        Else
            Exit Sub
        End If

    End Sub

    Private Sub EditSyozoku_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' 登録団体 is loaded only when blnResultV5_3 is set, so the grid has four columns or three.
        If MainForm.blnResultV5_3 Then
            cmd.CommandText = "SELECT 所属.所属番号, 所属.所属名, 所属.正式所属名, 所属.登録団体 FROM 所属 ORDER BY 所属.所属番号;"
        Else
            cmd.CommandText = "SELECT 所属.所属番号, 所属.所属名, 所属.正式所属名 FROM 所属 ORDER BY 所属.所属番号;"
        End If

        da.Fill(dt)
        dgvSyozoku.DataSource = dt
        dgvSyozoku.Columns(0).Width = 80
        dgvSyozoku.Columns(1).Width = 120
        dgvSyozoku.Columns(2).Width = 220
        ' The number and short-name columns are locked and shaded aqua, so only the later columns
        ' can be edited.
        dgvSyozoku.Columns(0).ReadOnly = True
        dgvSyozoku.Columns(1).ReadOnly = True
        dgvSyozoku.Columns(0).DefaultCellStyle.BackColor = Color.Aqua
        dgvSyozoku.Columns(1).DefaultCellStyle.BackColor = Color.Aqua
    End Sub

End Class

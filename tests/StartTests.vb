' The start through My.Application, and the meet list (frmSelectMDB).
Public Class StartTests
    Inherits FormTests

    <Fact>
    Public Sub Start_shows_disclaimer_and_splash_then_the_meet_list_and_saves_the_settings_on_exit()
        ' A first start: no settings saved yet (Mono keeps them in a folder named after the test
        ' assembly). It runs in the meet's folder, as the README's start does, with ResultFile
        ' left at its default ".".
        For Each config As String In Directory.GetFiles(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "user.config", SearchOption.AllDirectories)
            ' Only configs under a folder whose name starts with Tests_ are removed, and Reload
            ' then drops any values read from them.
            If config.Contains("/Tests_") Then File.Delete(config)
        Next
        My.MySettings.Default.Reload()
        Dim dir As String = MeetFolder()
        Dim started As String = Environment.CurrentDirectory
        ' With ResultFile at ".", the meet list opens on the working directory, so the directory
        ' is moved to the meet folder and set back after Run returns.
        Environment.CurrentDirectory = dir
        Dim splash As Boolean
        ' The answers come in order: the modal Attention box, which records whether the splash is
        ' already open before its Button1 is clicked; the meet list, whose 選択 opens MainForm; then
        ' MainForm, which turns off 決勝のみ表示 and quits.
        Answering(Sub() My.MyProject.Application.Run(New String() {}),
                  Sub(f)
                      Assert.IsType(Of Attention)(f)
                      Assert.True(f.Modal)
                      splash = Application.OpenForms.OfType(Of SplashScreen1).Any
                      CType(f, Attention).Button1.PerformClick()
                  End Sub,
                  Sub(f) Assert.IsType(Of frmSelectMDB)(f).btnClose.PerformClick(),
                  Sub(f)
                      Dim main As MainForm = Assert.IsType(Of MainForm)(f)
                      UserClick(main.cbxFinal)
                      main.btnQuit.PerformClick()
                  End Sub)
        Environment.CurrentDirectory = started
        Assert.True(splash)
        ' What the next start reads, the values left at their defaults included.
        My.MySettings.Default.Reload()
        ' ResultFile stays "." even though the list opened there; the meet file is saved as a full
        ' path, and CJuni, never touched, keeps its default of True.
        Assert.Equal(".", My.MySettings.Default.ResultFile)
        Assert.Equal(Path.Combine(dir, "swim01.mdb"), My.MySettings.Default.ResultDataFileName)
        Assert.False(My.MySettings.Default.ViewFinal)
        Assert.True(My.MySettings.Default.CJuni)
    End Sub

    <Fact>
    Public Sub Meet_list_on_a_saved_folder_that_no_longer_exists_opens_on_the_root_folder()
        ' The folder name is fresh and is never created.
        My.MySettings.Default.ResultFile = Path.Combine(Path.GetTempPath, Guid.NewGuid.ToString("N"))
        Dim list As New frmSelectMDB
        list.Show()
        ' The list falls back to "\" and shows no meets.
        Assert.Equal("\", list.lblSelectedDirectory.Text)
        Assert.Equal(0, list.DataGridView1.RowCount)
    End Sub

    <Fact>
    Public Sub Meet_list_shows_each_meet_file_sorted_by_number()
        Dim dir As String = MeetFolder()
        File.Copy(Path.Combine(dir, "swim01.mdb"), Path.Combine(dir, "swim12.mdb"))
        ' swim12 now ends on the day it starts, so its date column shows one day only; results.mdb
        ' is copied too but does not appear in the list.
        Query(Path.Combine(dir, "swim12.mdb"), "UPDATE 大会設定 SET 大会名１='第12回大会', 終期間='2026-08-01'")
        File.Copy(Path.Combine(dir, "swim01.mdb"), Path.Combine(dir, "results.mdb"))
        My.MySettings.Default.ResultFile = dir
        Dim list As New frmSelectMDB
        list.Show()
        ' Each row is reduced to its first three cells joined by |: number, meet name and dates.
        Dim rows = list.DataGridView1.Rows.Cast(Of DataGridViewRow).Select(Function(r) String.Join("|", r.Cells.Cast(Of DataGridViewCell).Take(3).Select(Function(c) c.Value))).ToArray
        Assert.Equal({"01|第１回サンプル水泳競技大会|" & New Date(2026, 8, 1).ToString("D") & "～" & New Date(2026, 8, 2).ToString("M"),
                      "12|第12回大会|" & New Date(2026, 8, 1).ToString("D")}, rows)

        ' A double-click opens the meet of the current row.
        list.DataGridView1.CurrentCell = list.DataGridView1.Rows(1).Cells(0)
        ' OnMouseDoubleClick is raised through reflection with two clicks, and the meet opened is
        ' that of the current row set above, Rows(1), swim12.
        GetType(Control).GetMethod("OnMouseDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(list.DataGridView1, New Object() {New MouseEventArgs(MouseButtons.Left, 2, 50, 30, 0)})
        Assert.True(list.IsDisposed)
        Assert.Equal(Path.Combine(dir, "swim12.mdb"), My.MySettings.Default.ResultDataFileName)
        Assert.Equal("「第12回大会」の賞状を作成します", Application.OpenForms.OfType(Of MainForm).Single.lbl大会名.Text)
    End Sub

    <Fact>
    Public Sub Change_folder_lists_the_meets_of_the_new_folder()
        My.MySettings.Default.ResultFile = Path.GetTempPath
        Dim list As New frmSelectMDB
        list.Show()
        Dim dir As String = MeetFolder()
        ' PickFolder writes the dialog's private selectedPath and presses OK; the list then saves
        ' the folder to ResultFile and lists its one meet.
        Answering(Sub() list.btnSelectDirectory.PerformClick(), PickFolder(list.FolderBrowserDialog1, dir))
        Assert.Equal(dir, list.lblSelectedDirectory.Text)
        Assert.Equal(dir, My.MySettings.Default.ResultFile)
        Assert.Equal(1, list.DataGridView1.RowCount)
    End Sub

    <Fact>
    Public Sub Cancel_and_select_without_a_row_close_the_list_without_opening_the_meet()
        My.MySettings.Default.ResultFile = MeetFolder()
        Dim list As New frmSelectMDB
        list.Show()
        list.btnCancel.PerformClick()
        Assert.True(list.IsDisposed)

        ' A new, empty folder gives a list with no rows, so 選択 has nothing to open and only closes
        ' the list, leaving no form open.
        My.MySettings.Default.ResultFile = Directory.CreateDirectory(Path.Combine(Path.GetTempPath, Guid.NewGuid.ToString("N"))).FullName
        list = New frmSelectMDB
        list.Show()
        list.btnClose.PerformClick()
        Assert.True(list.IsDisposed)
        Assert.Empty(Application.OpenForms)
    End Sub
End Class

' MainForm as the meet list opens it: the meet, the races and their ranked results, and the
' buttons and check boxes that change what it shows.
Public Class MainFormTests
    Inherits FormTests

    ''' <summary>
    ''' With the settings reset, only finals are listed, so race No.1 is missing and the list opens
    ''' on No.2; clicking cbxFinal later takes the count from 5 to 6.
    ''' </summary>
    <Fact>
    Public Sub Opens_on_the_meet_with_its_races()
        Dim main As MainForm = OpenMain(MeetFolder())
        Assert.Equal("「第１回サンプル水泳競技大会」の賞状を作成します", main.lbl大会名.Text)
        Assert.Equal("サンプル市民プール", main.lblPlace.Text)
        ' The expected dates use ToString("D") for the first day and ToString("M") for the last,
        ' joined by ～, so they match under whatever culture the test runs.
        Assert.Equal(New Date(2026, 8, 1).ToString("D") & "～" & New Date(2026, 8, 2).ToString("M"), main.lblDate.Text)
        Assert.Contains("Version1.2.0.0", main.Text)
        Assert.Equal({"No.2 少年男子A   50m自由形 決勝", "No.3 少年女子B  100m平泳ぎ タイム決勝", "No.4 一般女子 1500m自由形 タイム決勝",
                      "No.5 一般混合 4x200mフリーリレー タイム決勝", "No.6 一般男子 4x100mメドレーリレー タイム決勝"},
                     main.cmbSelectRace.Items.Cast(Of MainForm.ProCmb).Select(Function(p) p.DisplayString).ToArray)
    End Sub

    <Fact>
    Public Sub Results_are_ranked_with_ties_and_leave_out_DNS_and_empty_times()
        Dim dir As String = MeetFolder()
        ' SelectRace finds the item by its Pnum, so the race numbers used here stay valid when the
        ' final-only box changes which races are listed.
        Dim main As MainForm = SelectRace(OpenMain(dir), 2)
        Assert.Equal({"山田　一郎", "鈴木　二郎"}, GridColumn(main, "氏名"))
        ' each refresh closes its connection to the meet's file
        Assert.Equal(0, OpenHandles(Path.Combine(dir, "swim01.mdb")))
        ' The column still exists but is hidden for an individual race; 引継ぎ１ is hidden the same
        ' way on relay No.5.
        Assert.False(main.dgv.Columns("性別").Visible)

        SelectRace(main, 5)
        ' A relay is ranked by team: two teams, 1 and 2, with the first swimmer in a column of its
        ' own.
        Assert.Equal({"1", "2"}, GridColumn(main, "順位"))
        Assert.Equal({"サンプルSC Ａ", "みなとSS"}, GridColumn(main, "チーム名"))
        Assert.Equal("山田　一郎", GridColumn(main, "第一泳者")(0))
        Assert.False(main.dgv.Columns("引継ぎ１").Visible)

        ' 決勝のみ表示 off brings the heats back; the DNS row of heat 1 is left out.
        UserClick(main.cbxFinal)
        ' UserClick is used rather than setting Checked, so the form's click handler runs and
        ' writes ViewFinal to the settings.
        Assert.False(My.MySettings.Default.ViewFinal)
        Assert.Equal(6, main.cmbSelectRace.Items.Count)
        SelectRace(main, 1)
        Assert.Equal({"山田　一郎", "鈴木　二郎", "佐藤　三郎"}, GridColumn(main, "氏名"))
        UserClick(main.cbxFinal)
        Assert.Equal(5, main.cmbSelectRace.Items.Count)
    End Sub

    <Fact>
    Public Sub Ranks_follow_the_class_choice_and_the_places_choice()
        ' The added result puts a fourth swimmer, class number 1, into race No.3.
        Dim extra As String = "INSERT INTO 記録マスター (UID,選手番号,クラス番号,事由入力ステータス,ゴール) VALUES (3,4,1,0,' 1:14.00');"
        Dim main As MainForm = SelectRace(OpenMain(MeetFolder(extra)), 3)
        Assert.True(main.cbxJuni.Visible)
        ' The box starts checked, so ranks count within each class: the lone 少年A swimmer is 1, and
        ' in 少年B two tie at 1 and the next is 3.
        Assert.Equal({"1", "1", "1", "3"}, GridColumn(main, "順位"))
        Assert.Equal({"少年A", "少年B", "少年B", "少年B"}, GridColumn(main, "クラス名称"))

        UserClick(main.cbxJuni)
        ' Unchecked, one ranking covers all four swimmers, 1, 2, 2, 4, and the places limit in
        ' force drops the rank-4 row until ∞ brings it back; 1 keeps only the winner.
        Assert.Equal({"1", "2", "2"}, GridColumn(main, "順位"))
        main.cmbMaxJ.SelectedItem = "∞"
        Assert.Equal({"1", "2", "2", "4"}, GridColumn(main, "順位"))
        main.cmbMaxJ.SelectedItem = "1"
        Assert.Equal({"1"}, GridColumn(main, "順位"))

        ' A meet without classes, with the box checked as a saved setting leaves it: ranks per
        ' class number.
        main.Close()
        main = OpenMain(MeetFolder(extra & "UPDATE 大会設定 SET クラス分け=0;"))
        Assert.False(main.cbxJuni.Visible)
        ' Checked is set directly, without the click handler, as a loaded setting would leave it.
        main.cbxJuni.Checked = True
        SelectRace(main, 3)
        Assert.Equal({"1", "1", "1", "3"}, GridColumn(main, "順位"))
    End Sub

    <Fact>
    Public Sub Next_goes_on_to_the_next_race_and_stays_at_the_last()
        Dim main As MainForm = OpenMain(MeetFolder())
        ' PerformClick does nothing on a disabled button, so Next is enabled by hand first.
        main.btnNext.Enabled = True
        main.btnNext.PerformClick()
        Assert.Equal(1, main.cmbSelectRace.SelectedIndex)
        Assert.Equal({"高橋　花子", "伊藤　桜", "渡辺　葵"}, GridColumn(main, "氏名"))
        main.cmbSelectRace.SelectedIndex = 4
        main.btnNext.PerformClick()
        Assert.Equal(4, main.cmbSelectRace.SelectedIndex)
    End Sub

    <Fact>
    Public Sub Check_count_counts_every_race_with_relays_times_the_relay_count()
        Dim main As MainForm = OpenMain(MeetFolder())
        main.nudRelayCount.Value = 2
        ' A race other than the first is selected to check that counting every race leaves this
        ' selection in place.
        main.cmbSelectRace.SelectedIndex = 2
        Dim texts As New List(Of String)
        Answering(Sub() main.btnCheckNum.PerformClick(), Ok(texts))
        ' 2 + 3 + 1 individual results, (2 + 2) relay results twice each
        Assert.Equal("必要枚数は 14 枚です。", texts.Single)
        Assert.Equal(2, main.cmbSelectRace.SelectedIndex)
    End Sub

    <Fact>
    Public Sub The_template_prompt_blinks()
        Dim main As MainForm = OpenMain(MeetFolder())
        Dim shown As New HashSet(Of Boolean)
        ' The loop pumps messages for two seconds so the form's timer can run, sampling
        ' lblKF.Visible every 20 ms; seeing both values means the label toggles.
        Dim until As Date = Now.AddSeconds(2)
        Do While Now < until
            Application.DoEvents()
            shown.Add(main.lblKF.Visible)
            Threading.Thread.Sleep(20)
        Loop
        Assert.Equal(2, shown.Count)
    End Sub

    <Fact>
    Public Sub Change_meet_returns_to_the_meet_list_and_quit_closes()
        Dim main As MainForm = OpenMain(MeetFolder())
        ' Change meet disposes MainForm and opens a fresh list, whose 選択 opens a new MainForm, so
        ' main is looked up again before quitting.
        main.btnChangeMDB.PerformClick()
        Assert.True(main.IsDisposed)
        Dim list As frmSelectMDB = Application.OpenForms.OfType(Of frmSelectMDB).Single
        list.btnClose.PerformClick()
        main = Application.OpenForms.OfType(Of MainForm).Single
        main.btnQuit.PerformClick()
        Assert.Empty(Application.OpenForms)
    End Sub
End Class

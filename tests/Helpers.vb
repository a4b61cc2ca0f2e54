' Test helpers: the sample meet in a folder of its own, templates made by hand through NPOI, and
' answers to the dialogs that the program opens while a test's click runs.
Imports System.Reflection
Imports Mono.Data.Sqlite
Imports NPOI.SS.UserModel

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' Each test class closes the forms its tests opened and resets the settings.
Public MustInherit Class FormTests
    Implements IDisposable

    Public Sub Dispose() Implements IDisposable.Dispose
        CloseAll()
    End Sub
End Class

Friend Module Helpers

    ' A fresh folder with swim01.mdb made from stubs/swim01.sql, then extraSql.
    Function MeetFolder(Optional extraSql As String = "") As String
        Dim dir As String = Path.Combine(Path.GetTempPath, "kyogi-" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(dir)
        MakeMeet(Path.Combine(dir, "swim01.mdb"), extraSql)
        Return dir
    End Function

    Sub MakeMeet(file As String, Optional extraSql As String = "")
        Using cn As New SqliteConnection("Data Source=" & file)
            cn.Open()
            Sql(cn, IO.File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "swim01.sql")) & extraSql)
        End Using
    End Sub

    Function Sql(cn As SqliteConnection, text As String) As Object
        Using cm As SqliteCommand = cn.CreateCommand
            cm.CommandText = text
            Return cm.ExecuteScalar()
        End Using
    End Function

    Function Query(file As String, text As String) As Object
        Using cn As New SqliteConnection("Data Source=" & file)
            cn.Open()
            Return Sql(cn, text)
        End Using
    End Function

    ' The meet list on dir, and MainForm as 選択 opens it.
    Function OpenMain(dir As String) As MainForm
        My.MySettings.Default.ResultFile = dir
        Dim frm As New frmSelectMDB
        frm.Show()
        frm.btnClose.PerformClick()
        Return Application.OpenForms.OfType(Of MainForm).Single
    End Function

    Sub CloseAll()
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
            f.Dispose()
        Next
        My.MySettings.Default.Reset()
    End Sub

    Function Field(Of T)(target As Object, name As String) As T
        Return CType(target.GetType.GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(target), T)
    End Function

    ' A click as the user makes it (for controls, such as check boxes, that have no PerformClick).
    Sub UserClick(ctl As Control)
        GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(ctl, New Object() {EventArgs.Empty})
    End Sub

    ' Runs body while a timer hands each form that opens, in turn, to the next answer. A modal
    ' form that no answer is left for fails the test and is closed, so that body returns.
    Sub Answering(body As Action, ParamArray answers() As Action(Of Form))
        Dim queue As New Queue(Of Action(Of Form))(answers)
        Dim seen As New HashSet(Of Form)(Application.OpenForms.Cast(Of Form))
        Dim failure As Exception = Nothing
        Dim timer As New Timer With {.Interval = 100}
        AddHandler timer.Tick,
            Sub()
                Dim f As Form = Application.OpenForms.Cast(Of Form).FirstOrDefault(
                    Function(x) x.Visible AndAlso Not seen.Contains(x) AndAlso Not TypeOf x Is SplashScreen1)
                If f Is Nothing Then Return
                seen.Add(f)
                If failure Is Nothing AndAlso queue.Count > 0 Then
                    ' Run after this tick, so that a dialog the answer opens gets ticks too.
                    Dim answer As Action(Of Form) = queue.Dequeue()
                    f.BeginInvoke(New MethodInvoker(
                        Sub()
                            Try
                                answer(f)
                            Catch ex As Exception
                                failure = ex
                                If f.Modal Then f.DialogResult = DialogResult.Cancel
                            End Try
                        End Sub))
                    Return
                ElseIf failure Is Nothing AndAlso f.Modal Then
                    failure = New Exception("unexpected dialog " & f.GetType.Name & ": " & f.Text & " " & MessageText(f))
                End If
                If f.Modal Then f.DialogResult = DialogResult.Cancel
            End Sub
        timer.Start()
        Try
            body()
        Finally
            timer.Dispose()
        End Try
        If failure IsNot Nothing Then Throw New Exception("dialog answer failed", failure)
        Assert.Empty(queue)
    End Sub

    Function MessageText(f As Form) As String
        Dim fi As FieldInfo = f.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
        Return If(fi Is Nothing, "", CStr(fi.GetValue(f)))
    End Function

    ' Closes a message box with OK, keeping its text in texts.
    Function Ok(Optional texts As List(Of String) = Nothing) As Action(Of Form)
        Return Sub(f)
                   Assert.Contains("MessageBox", f.GetType.FullName)
                   If texts IsNot Nothing Then texts.Add(MessageText(f))
                   f.DialogResult = DialogResult.OK
               End Sub
    End Function

    Function Controls(f As Control) As IEnumerable(Of Control)
        Return f.Controls.Cast(Of Control).SelectMany(Function(c) {c}.Concat(Controls(c)))
    End Function

    Function ButtonOf(f As Form, text As String) As Button
        Return Controls(f).OfType(Of Button).First(Function(b) b.Text.Replace("&", "") = text)
    End Function

    ' Types a full path into the open-file dialog and opens it.
    Function OpenFile(file As String) As Action(Of Form)
        Return Sub(f)
                   Controls(f).OfType(Of ComboBox).First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = file
                   ButtonOf(f, "Open").PerformClick()
               End Sub
    End Function

    ' Picks item in SelectSheet, checking the prompt it shows.
    Function PickSheet(prompt As String, item As String) As Action(Of Form)
        Return Sub(f)
                   Dim dlg As SelectSheet = Assert.IsType(Of SelectSheet)(f)
                   Assert.Equal(prompt, dlg.lblMessage.Text)
                   dlg.cmbSheets.SelectedItem = item
                   dlg.OK_Button.PerformClick()
               End Sub
    End Function

    ' A template workbook made by hand: each sheet is its name, then the texts of B2, B3, ...
    Sub MakeTemplate(file As String, ParamArray sheets()() As String)
        Dim wb As IWorkbook = If(file.EndsWith(".xls"), CType(New NPOI.HSSF.UserModel.HSSFWorkbook, IWorkbook), New NPOI.XSSF.UserModel.XSSFWorkbook)
        For Each cells As String() In sheets
            Dim sheet As ISheet = wb.CreateSheet(cells(0))
            For i As Integer = 1 To cells.Length - 1
                sheet.CreateRow(i).CreateCell(1).SetCellValue(cells(i))
            Next
        Next
        Using fs As New FileStream(file, FileMode.Create)
            wb.Write(fs)
        End Using
    End Sub

    ' Chooses a template of one sheet (for both kinds) through ひな型ファイルの指定; the output goes
    ' to dir/out.
    Function ChooseTemplate(main As MainForm, dir As String, ParamArray cells() As String) As MainForm
        Dim template As String = Path.Combine(dir, "ひな型.xlsx")
        MakeTemplate(template, New String() {"賞状"}.Concat(cells).ToArray)
        Answering(Sub() main.btnKFO.PerformClick(), OpenFile(template))
        main.lblSaveFolder.Text = dir & "\out\"
        Return main
    End Function

    ' Chooses folder in the open folder dialog (Mono's tree has no way to a path) and closes it
    ' with OK.
    Function PickFolder(dialog As FolderBrowserDialog, folder As String) As Action(Of Form)
        Return Sub(f)
                   dialog.GetType.GetField("selectedPath", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(dialog, folder)
                   ButtonOf(f, "OK").PerformClick()
               End Sub
    End Function

    Function SelectRace(main As MainForm, no As Integer) As MainForm
        main.cmbSelectRace.SelectedItem = main.cmbSelectRace.Items.Cast(Of MainForm.ProCmb).First(Function(p) p.Stc.Pnum = no)
        Return main
    End Function

    Function GridColumn(main As MainForm, column As String) As String()
        Return main.dgv.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells(column).Value.ToString).ToArray
    End Function

    Function PdfText(file As String) As String
        Dim p As Process = Process.Start(New ProcessStartInfo("pdftotext", "-enc UTF-8 """ & file & """ -") With {
            .UseShellExecute = False, .RedirectStandardOutput = True, .StandardOutputEncoding = System.Text.Encoding.UTF8})
        Dim output As String = p.StandardOutput.ReadToEnd
        p.WaitForExit()
        ' pdftotext breaks the lines by its own layout
        Return System.Text.RegularExpressions.Regex.Replace(output, "\s+", " ")
    End Function

    ' How many of this process's open files are file (the links in /proc/PID/fd).
    Function OpenHandles(file As String) As Integer
        Dim p As Process = Process.Start(New ProcessStartInfo("find", "/proc/" & Process.GetCurrentProcess.Id & "/fd -lname """ & file & """") With {
            .UseShellExecute = False, .RedirectStandardOutput = True})
        Dim output As String = p.StandardOutput.ReadToEnd
        p.WaitForExit()
        Return output.Split({vbLf}, StringSplitOptions.RemoveEmptyEntries).Length
    End Function

    Function Workbook(file As String) As IWorkbook
        Using fs As New FileStream(file, FileMode.Open, FileAccess.Read)
            Return WorkbookFactory.Create(fs)
        End Using
    End Function
End Module

Public NotInheritable Class SplashScreen1

    ''' <summary>
    ''' Version.Text holds the designer's format template, so it is formatted once on load; Minor is
    ''' padded to two digits, e.g. 1.2 shows 1.02.
    ''' </summary>
    Private Sub SplashScreen1_Load(ByVal sender As System.Object,
        ByVal e As System.EventArgs) Handles MyBase.Load

        '' ダイアログを、バージョン情報で設定します
        ' アプリケーションのタイトルをセットアップします。
        If (My.Application.Info.Title <> "") Then
            ' An empty Title falls back to the assembly name.
            ApplicationTitle.Text = My.Application.Info.Title
        Else
            '' 未設定の場合は、アセンブリ名から取得します
            ApplicationTitle.Text =
                System.IO.Path.GetFileNameWithoutExtension(My.Application.Info.AssemblyName)
        End If

        ' ダイアログにバージョン情報を書き込みます
        Version.Text =
            System.String.Format(Version.Text, My.Application.Info.Version.Major,
                                 My.Application.Info.Version.Minor)


        '著作権情報を書き込みます
        Copyright.Text = My.Application.Info.Copyright

    End Sub

    Private Sub ApplicationTitle_Click(sender As Object, e As EventArgs) Handles ApplicationTitle.Click

    End Sub
End Class

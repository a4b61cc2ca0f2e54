Namespace My
    ' MySettings の設定イベントを処理するクラス:
    ' SettingsSaving: 設定値が保存される前に発生します。
    Partial Friend NotInheritable Class MySettings

        Private Sub MySettings_SettingsSaving(sender As Object, e As ComponentModel.CancelEventArgs) Handles Me.SettingsSaving
            ' Mono saves a value that still holds its default as empty; each value set to itself
            ' is saved as it is.
            For Each value As Configuration.SettingsPropertyValue In PropertyValues
                value.PropertyValue = value.PropertyValue
            Next
        End Sub
    End Class
End Namespace

''' <summary>
''' Dialog that hands back a chosen sheet name: OK puts the combo box text in Tag and closes with an
''' OK result, and the sheet list opens already dropped down when the form loads.
''' </summary>
Public Class SelectSheet


    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.Tag = cmbSheets.Text
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub SelectSheet_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        '26.04.14 追加
        cmbSheets.DroppedDown = True
    End Sub
End Class

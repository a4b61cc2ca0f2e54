''' <summary>
''' Small dialog form where Button1 closes it, and each link label, once clicked, is marked visited
''' and passed to Process.Start, so the shell opens one in the default browser and the other as a
''' new message in the default mail client.
''' </summary>
Public Class Attention

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Close()

    End Sub

    Private Sub LinkLabel2_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked
        Me.LinkLabel2.LinkVisited = True
        System.Diagnostics.Process.Start("http://www.sample-association.example/")
    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Me.LinkLabel1.LinkVisited = True
        System.Diagnostics.Process.Start("mailto:info@sample-association.example")

    End Sub
End Class

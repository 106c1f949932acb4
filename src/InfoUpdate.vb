''' <summary>
''' Tells the installed version and its release date id, which StartForm sets.
''' </summary>
Public Class InfoUpdate

    Private Sub InfoUpdate_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        InfoLabel.Text = "Installed version: " + StartForm.Version + Chr(13) + Chr(10) + "Release date id: " + VersionDateID.ToString
        OKButton.Select()
    End Sub

    Private Sub OKButton_Click(sender As Object, e As EventArgs) Handles OKButton.Click
        Me.Close()
    End Sub

End Class

''' <summary>
''' On load, copies the file at SourcePath to dbsource when dbsource is missing, appends the
''' assembly's major.minor version to the title text and keeps it in Version, gives the title and
''' subtitle a hand cursor and sets VersionDateID. Clicking the title or subtitle opens ReleaseForm,
''' and the start button shows MainForm, hands it the application's main-form role and hides this
''' form.
''' </summary>
Public Class StartForm
    Public Version As String = ""

    Private Sub StartButton_Click(sender As Object, e As EventArgs) Handles StartButton.Click
        MainForm.Show()
        ' MainForm becomes the main form, so closing it ends the program.
        My.Application.ApplicationContext.MainForm = MainForm
        Me.Hide()
    End Sub

    Private Sub StartForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If IO.File.Exists(dbsource) = True Then

        Else
            My.Computer.FileSystem.CopyFile(SourcePath, dbsource)
        End If

        Dim V = My.Application.Info.Version.Major & "." & My.Application.Info.Version.Minor
        ApplicationTitle.Text = ApplicationTitle.Text + " " + V
        Version = V

        'At first start, create new database and copy from reference

        ApplicationTitle.Cursor = Cursors.Hand
        SubTitleLabel.Cursor = Cursors.Hand

        VersionDateID = 20200424



    End Sub

    Private Sub ApplicationTitle_Click(sender As Object, e As EventArgs) Handles ApplicationTitle.Click
        ReleaseForm.Show()
    End Sub

    Private Sub SubTitleLabel_Click(sender As Object, e As EventArgs) Handles SubTitleLabel.Click
        ApplicationTitle_Click(sender, e)
    End Sub

    Private Sub Version_Click(sender As Object, e As EventArgs)
        ApplicationTitle_Click(sender, e)
    End Sub

End Class

''' <summary>
''' Shows the report of the last run. The model is run once more on the values in calisol, so the
''' report describes the fitted (or entered) parameter set and not the solver's last trial point.
''' </summary>
Public Class Result

    Private Sub Result_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        m_Result = Me

        Dim fitted(NumParam - 1) As Double
        Array.Copy(calisol, 2, fitted, 0, NumParam)
        function1_fvec(fitted, New Double(1) {}, Nothing)

        ' Table rows in the report end with a carriage return alone; each becomes a line break.
        ReportRichTextBox.Text = WriteReport().Replace(vbCrLf, vbLf).Replace(vbCr, vbLf).ToString
    End Sub

    Private Sub SaveButton_Click(sender As Object, e As EventArgs) Handles SaveButton.Click
        ReportSaveFileDialog.InitialDirectory = RememberMyLastPath
        If ReportSaveFileDialog.ShowDialog(Me) = DialogResult.OK Then
            IO.File.WriteAllText(ReportSaveFileDialog.FileName, ReportRichTextBox.Text)
            RememberMyLastPath = IO.Path.GetDirectoryName(ReportSaveFileDialog.FileName)
        End If
    End Sub

    Private Sub DataBaseButton_Click(sender As Object, e As EventArgs) Handles DataBaseButton.Click
        DataBase.Show(Me)
    End Sub

    Private Sub Result_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        MainForm.Enabled = True
    End Sub

End Class

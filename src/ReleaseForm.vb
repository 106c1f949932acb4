' An about dialog: on load it writes fixed contact text, then reads every row of the SQLite
' Version table at dbsource into a DataTable and appends each row to the release history box.
' Clicking the picture or its label opens a web page, and OK closes the form.
Imports System.Data.SQLite

Public Class ReleaseForm


   Private Sub ContactRichTextBox_TextChanged(sender As Object, e As EventArgs) Handles ContactRichTextBox.TextChanged

   End Sub

   Private Sub ReleaseForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load


      PictureBox1.Cursor = Cursors.Hand
      Label2.Cursor = Cursors.Hand

      Version.Text = "Version 1.0 (18.02.2019)"

      ContactRichTextBox.BackColor = Color.White
      ContactRichTextBox.Text = "Dr. Jane Doe" + Chr(13) + Chr(10)

      ' Only the text written so far is selected here, so the colour is meant for the first line
      ' alone.
      ContactRichTextBox.SelectAll()
      ContactRichTextBox.SelectionColor = Color.FromArgb(57, 142, 196)
      ContactRichTextBox.DeselectAll()

      ContactRichTextBox.Text += "Example Research Center" + Chr(13) + Chr(10)
      ContactRichTextBox.Text += "Main Street 1" + Chr(13) + Chr(10)
      ContactRichTextBox.Text += "12345 Sampletown, Germany" + Chr(13) + Chr(10)
      ContactRichTextBox.Text += "Phone +49 0000 000-000" + Chr(13) + Chr(10)
      ContactRichTextBox.Text += "jane.doe@research.example"

      ReleaseRichTextBox.BackColor = Color.White

      'Version-History
      Dim dbcon As SQLiteConnection = New SQLiteConnection("Data Source=" & dbsource)
      Dim cmd As SQLiteCommand = New SQLiteCommand
      Dim dt As DataTable = New DataTable

      Try
         Dim SDA As New SQLiteDataAdapter

         dt.Clear()
         dbcon.Open()
         cmd = New SQLiteCommand("SELECT Date, Version, Note FROM Version", dbcon)
         SDA.SelectCommand = cmd
         SDA.Fill(dt)
      Catch ex As Exception
         ' On failure the table stays empty, so the loop adds nothing and the label keeps its
         ' fixed text.
         MsgBox(ex.ToString)
      Finally
         cmd.Dispose()
         dbcon.Close()
         dbcon.Dispose()
      End Try

      For Each Row In dt.Rows
         ReleaseRichTextBox.Text += "________________________________" + Chr(13) + Chr(10)
         ReleaseRichTextBox.Text += Row("Version") + " (" + Row("Date") + ")" + Chr(13) + Chr(10)
         ReleaseRichTextBox.Text += Row("Note") + Chr(13) + Chr(10)
         ' This is overwritten on each row, so the label ends with the last row returned; the
         ' query has no ORDER BY.
         Version.Text = Row("Version") + " (" + Row("Date") + ")"
      Next

      ReleaseRichTextBox.DeselectAll()

      ' Selecting past the end and scrolling to the caret shows the last appended entry.
      ReleaseRichTextBox.Select(ReleaseRichTextBox.Text.Length, 1)
      ReleaseRichTextBox.ScrollToCaret()

      ReleaseRichTextBox.Update()
      OKButton.Select()

   End Sub


   Private Sub ApplicationTitle_Click(sender As Object, e As EventArgs) Handles ApplicationTitle.Click

   End Sub

   Private Sub OKButton_Click(sender As Object, e As EventArgs) Handles OKButton.Click
      Me.Close()
   End Sub

   Private Sub PictureBox1_Click(sender As Object, e As EventArgs) Handles PictureBox1.Click
      System.Diagnostics.Process.Start("https://www.research.example/")
   End Sub

   Private Sub Label2_Click(sender As Object, e As EventArgs) Handles Label2.Click
      ' This reuses the picture handler, so both controls open the same page.
      PictureBox1_Click(sender, e)
   End Sub

End Class

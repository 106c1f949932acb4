''' <summary>
''' Computes a transformation rate from a reference temperature and a half-life, then copies it into
''' the main form's parameter grid. The rate is computed into the rate text box first; inserting
''' reads that box, so a number typed there directly is also accepted.
''' </summary>
Public Class Transformation

    Private Sub Dt50Label_Click(sender As Object, e As EventArgs) Handles Dt50Label.Click
    End Sub


    Private Sub CalButton_Click(sender As Object, e As EventArgs) Handles CalButton.Click
        Dim Tref As Double = 0
        Dim DT50 As Double = 0
        ' Each invalid input shows a message and leaves the rate box unchanged.
        If Not IsNumeric(TrefTextBox.Text) Then
            MsgBox("Please enter a refenrece temperature in °C.", MsgBoxStyle.Question)
        Else
            Tref = CDbl(TrefTextBox.Text)
            If Not IsNumeric(DT50TextBox.Text) Then
                MsgBox("Please enter a half-life at reference temparature (DT50ref) as input for calculation of transformation rate.", MsgBoxStyle.Question)
            Else
                DT50 = CDbl(DT50TextBox.Text)
                ' Zero would divide by zero, and a negative half-life gives a negative rate.
                If DT50 <= 0 Then
                    MsgBox("Please enter a positive half-life at reference temparature (DT50ref)", MsgBoxStyle.Question)
                Else
                    ' Rate is the Arrhenius factor times ln 2 over DT50; with a factor of 1 and
                    ' DT50 of 10, this is 0.0693.
                    k_tTextBox.Text = (ArrheniusFactor(Tref) * Math.Log(2) / DT50).ToString
                End If
            End If
        End If
    End Sub

    Private Sub InsertButton_Click(sender As Object, e As EventArgs) Handles InsertButton.Click
        ' Stored as text in full, since a long half-life gives a rate far below 0.001.
        If Not IsNumeric(k_tTextBox.Text) Then
            MsgBox("Please calculate the transformation rate first.", MsgBoxStyle.Question)
            Exit Sub
        End If
        ' The rate goes into the "Val" cell of the row that FindIndex returns for "CofRatTra".
        MainForm.ParameterDataGridView.Item("Val", MainForm.FindIndex("CofRatTra")).Value = CDbl(k_tTextBox.Text).ToString
        Me.Close()
    End Sub

    Private Sub CancButton_Click(sender As Object, e As EventArgs) Handles CancButton.Click
        Me.Close()
    End Sub
End Class

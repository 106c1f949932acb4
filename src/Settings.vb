''' <summary>
''' A settings dialog for a calibration run. On load it copies the shared values NumSimulations,
''' TotalRange, RangeFactor, WeightedLeastSquares and MeanWeight into its controls. OKButton_Click
''' writes the control states back into those values and closes the form. The CheckedChanged
''' handlers show or hide the dependent grid and weight controls, and the picture-box handlers show
''' help messages.
''' </summary>
Public Class Settings
    Private Sub InfoPictureBox_Click(sender As Object, e As EventArgs)
        MsgBox("We recommend the first criterion. However, step size is case dependent.", MsgBoxStyle.Information)
    End Sub

    Private Sub OKButton_Click(sender As Object, e As EventArgs) Handles OKButton.Click
        If GridCheckBox.Checked Then
            ' Item i of SimComboBox holds 10^i, so index 3 gives 10^3 = 1000 simulations; CInt
            ' turns the Double power into an Integer.
            NumSimulations = CInt(10 ^ SimComboBox.SelectedIndex)
            If TotalRangeRadioButton.Checked Then
                TotalRange = True
            Else
                TotalRange = False
                ' The up-down shows a percentage while RangeFactor stores a fraction, so 25
                ' becomes 0.25.
                RangeFactor = Convert.ToDouble(RangeNumericUpDown.Value) / 100
            End If
        Else
            ' Turning grid search off means a single run, and Settings_Load reads a value of 1 as
            ' grid off.
            NumSimulations = 1
        End If

        If WeightedRadioButton.Checked Then
            WeightedLeastSquares = True
            ' Index 0 maps to MeanWeight True, and any other index maps to False.
            If WeightComboBox.SelectedIndex = 0 Then
                MeanWeight = True
            Else
                MeanWeight = False
            End If
        Else
            WeightedLeastSquares = False
        End If

        NumSimulations = 0


        Me.Close()
    End Sub

    Private Sub Settings_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        'Populate the comboboxes
        For i As Integer = 0 To 6
            ' The items are the Doubles 1 through 1000000, so each index matches the exponent used
            ' in OKButton_Click.
            SimComboBox.Items.Add(10 ^ i)
        Next
        'Set the selected index
        SimComboBox.SelectedIndex = 0

        'Populate the numericupdown
        RangeNumericUpDown.Minimum = 0
        RangeNumericUpDown.Maximum = 100
        ' Minimum and Maximum are set first because NumericUpDown throws
        ' ArgumentOutOfRangeException for a value outside them, so a RangeFactor above 1 or below
        ' 0 would fail here.
        RangeNumericUpDown.Value = CDec(RangeFactor * 100)

        'Totalrange
        TotalRangeRadioButton.Checked = TotalRange


        ' Every value other than 1 turns grid search on.
        If NumSimulations = 1 Then
            GridCheckBox.Checked = False
        Else
            GridCheckBox.Checked = True
        End If

        GridGroupBox.Visible = False

        WeightedRadioButton.Checked = WeightedLeastSquares
        LeastSquaresRadioButton.Checked = Not WeightedLeastSquares

        ' From here on, WeightedRadioButton_CheckedChanged keeps this visibility in step with the
        ' radio button.
        WeightComboBox.Visible = WeightedLeastSquares
        If MeanWeight Then
            WeightComboBox.SelectedIndex = 0
        Else
            ' Index 1 needs at least two items in the combo box, or setting it throws
            ' ArgumentOutOfRangeException.
            WeightComboBox.SelectedIndex = 1
        End If

    End Sub

    Private Sub LMInfoPictureBox_Click(sender As Object, e As EventArgs)

        MsgBox("Calibration is solving a nonlinear optimization problem. Using objective function value only, the optimizer uses finite differences to calculated the Jacobian. ", MsgBoxStyle.Information)
    End Sub

    Private Sub GridInfoPictureBox_Click(sender As Object, e As EventArgs) Handles GridInfoPictureBox.Click
        MsgBox("Calibration is solving a nonlinear optimization problem. The solution depends on the choice of the initial values of the parameters. Using grid search tests different combination of initial values and hence yields possibly a better parameter fit.", MsgBoxStyle.Information)
    End Sub

    Private Sub GridCheckBox_CheckedChanged(sender As Object, e As EventArgs) Handles GridCheckBox.CheckedChanged
        SimLabel.Visible = GridCheckBox.Checked
        SimComboBox.Visible = GridCheckBox.Checked
        RangeLabel1.Visible = GridCheckBox.Checked
        RangeLabel2.Visible = GridCheckBox.Checked
        RangeNumericUpDown.Visible = GridCheckBox.Checked
        RangeRadioButton.Visible = GridCheckBox.Checked
        TotalRangeRadioButton.Visible = GridCheckBox.Checked
    End Sub

    Private Sub ObjPictureBox_Click(sender As Object, e As EventArgs) Handles ObjPictureBox.Click
        MsgBox("Please choose between an ordinary least square objective and weighted least squares. The weight is set equal to (1/mean)² of the respective observations or set equal to (1/observation)². Especially for unequal data, using weighted least squares as objective, could yield possibly a better parameter fit.", MsgBoxStyle.Information)
    End Sub

    Private Sub WeightedRadioButton_CheckedChanged(sender As Object, e As EventArgs) Handles WeightedRadioButton.CheckedChanged
        WeightComboBox.Visible = WeightedRadioButton.Checked
    End Sub

    Private Sub WeightComboBox_SelectedIndexChanged(sender As Object, e As EventArgs) Handles WeightComboBox.SelectedIndexChanged

    End Sub
End Class

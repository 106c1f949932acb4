Public Class FitTests

    ''' <summary>Measurement days, one replicate among them.</summary>
    Friend Shared ReadOnly Days() As Double = {0, 1, 3, 7, 14, 14, 28, 42}

    ''' <summary>
    ''' Fills the data grid with what the model gives for the parameters in the grid, then sets the
    ''' ticked parameters' start values to the given factors of those values.
    ''' </summary>
    Friend Shared Sub EnterModelData(main As MainForm, ParamArray startFactors() As Double)
        main.EnterParamValues()
        Days.CopyTo(exp_time, 0)
        exp_day = CInt(Days.Last())
        RunModel()
        For i = 0 To Days.Length - 1
            main.ExpDataDGV.Rows.Add(Days(i).ToString(), exp_cal_mas(i).ToString("R"), exp_cal_liq(i).ToString("R"))
        Next
        Dim n = 0
        For i = 0 To main.ParameterDataGridView.RowCount - 1
            If main.ParameterDataGridView("Fit", i).Value = True Then
                main.ParameterDataGridView("Val", i).Value = (initials(i) * startFactors(n)).ToString()
                n += 1
            End If
        Next
    End Sub

    Friend Shared Function Truth() As Double()
        Return initials.Take(11).ToArray()
    End Function

    <Fact>
    Sub OptimizeFindsTheParametersThatMadeTheData()
        UI.Run(Sub()
                   Dim main = UI.Start()
                   EnterModelData(main, 1.2, 1.5, 0.7, 1.4, 0.8)
                   Dim expected = Truth()
                   main.OKButton.PerformClick()
                   Console.WriteLine(main.CounterTextBox.Text & " " & main.ObjFunTextBox.Text & " " & String.Join(",", calisol.Skip(2).Take(11)) & " res=" & calisol(0))
                   For i = 0 To 10
                       Assert.InRange(calisol(i + 2), expected(i) * 0.97, expected(i) * 1.03)
                   Next
                   Assert.True(CInt(main.CounterTextBox.Text) > 10)
                   Assert.True(CDbl(main.ObjFunTextBox.Text) < 0.000001)
                   Assert.True(My.Forms.Result.Visible)
                   Assert.False(main.Enabled)
                   Assert.Equal("Optimize", main.OKButton.Text)
               End Sub)
    End Sub

End Class

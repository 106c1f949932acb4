''' <summary>
''' Checks the fitting end to end on data that the model itself produced, so the parameter values
''' behind the data are a known answer. EnterModelData runs the model on the grid's values, writes
''' the output into the data grid, then moves each ticked start value by a given factor, while Truth
''' keeps the values from before that move. Each test drives the main window inside UI.Run as a user
''' would, through Optimize, Stop, the settings dialog and the tick boxes. It then checks the shared
''' module state (calisol, the weights, NumActParam) and which forms are shown.
''' </summary>
Public Class FitTests

    ''' <summary>Measurement days, one replicate among them.</summary>
    Friend Shared ReadOnly Days() As Double = {0, 1, 2, 3, 5, 7, 14, 14, 21, 28, 42, 56, 70}

    ''' <summary>
    ''' Fills the data grid with what the model gives for the parameters in the grid, then sets the
    ''' ticked parameters' start values to the given factors of those values.
    ''' </summary>
    Friend Shared Sub EnterModelData(main As MainForm, ParamArray startFactors() As Double)
        ' Loads the grid's parameter values, among them initials, which the loop below scales and
        ' Truth later returns.
        main.EnterParamValues()
        ' The days must be in exp_time before RunModel, which then fills exp_cal_mas and
        ' exp_cal_liq with the values read below, one per day.
        Days.CopyTo(exp_time, 0)
        exp_day = CInt(Days.Last())
        RunModel()
        For i = 0 To Days.Length - 1
            ' The "R" format writes each model value so that it parses back to the same Double, so
            ' the data match the model exactly and a near-zero objective is reachable.
            main.ExpDataDGV.Rows.Add(Days(i).ToString(), exp_cal_mas(i).ToString("R"), exp_cal_liq(i).ToString("R"))
        Next
        ' n counts ticked rows, so startFactors needs one factor per ticked row in row order;
        ' fewer factors than ticked rows throws IndexOutOfRangeException.
        Dim n = 0
        For i = 0 To main.ParameterDataGridView.RowCount - 1
            If main.ParameterDataGridView("Fit", i).Value = True Then
                ' Only the grid text changes, and initials keep the true values. In the first test
                ' M_0 = 100 is the first ticked row, so it starts at 100 × 0.9 = 90.
                main.ParameterDataGridView("Val", i).Value = (initials(i) * startFactors(n)).ToString()
                n += 1
            End If
        Next
    End Sub

    ''' <summary>
    ''' These are the values the data were made from only as long as EnterParamValues has not run
    ''' again since EnterModelData.
    ''' </summary>
    Friend Shared Function Truth() As Double()
        Return initials.Take(11).ToArray()
    End Function

    <Fact>
    Sub OptimizeFindsTheParametersThatMadeTheData()
        UI.Run(Sub()
                   Dim main = UI.Start()
                   EnterModelData(main, 0.9, 2.5, 2.4, 2.5, 2)
                   Dim expected = Truth()
                   main.OKButton.PerformClick()
                   ' Each of the 11 parameters, found in calisol from offset 2, must be within 3%
                   ' of its true value.
                   For i = 0 To 10
                       Assert.InRange(calisol(i + 2), expected(i) * 0.97, expected(i) * 1.03)
                   Next
                   ' More than 10 counted iterations show that the solver searched rather than
                   ' returning its start.
                   Assert.True(CInt(main.CounterTextBox.Text) > 10)
                   Assert.True(CDbl(main.ObjFunTextBox.Text) < 0.000001)
                   Assert.True(My.Forms.Result.Visible)
                   ' The main window stays disabled while Result is open; Result's FormClosed
                   ' handler enables it again.
                   Assert.False(main.Enabled)
                   Assert.Equal("Optimize", main.OKButton.Text)
               End Sub)
    End Sub

    <Fact>
    Sub OptimizeWithoutDataAsksForIt()
        UI.Run(Sub()
                   Dim main = UI.Start()
                   ' Answer closes the message box that the empty data grid raises and keeps its
                   ' text.
                   UI.Answer(Sub() main.OKButton.PerformClick())
                   Assert.Equal({"Please enter experimental data."}, UI.Messages)
                   Assert.Empty(Application.OpenForms.OfType(Of Result)())
                   Assert.Equal("Optimize", main.OKButton.Text)
               End Sub)
    End Sub

    <Fact>
    Sub StopEndsTheFitEarly()
        UI.Run(Sub()
                   Dim main = UI.Start()
                   EnterModelData(main, 1.2, 1.5, 0.7, 1.4, 0.8)
                   Using clicker As New Windows.Forms.Timer With {.Interval = 20}
                       AddHandler clicker.Tick, Sub()
                                                    ' The tick can only fire while the fit started by
                                                    ' the click below is still running, so this relies
                                                    ' on the fit letting the message loop run. Once 20
                                                    ' iterations are counted, it clicks the button
                                                    ' again, which by then reads Stop.
                                                    If main.OKButton.Text = "Stop" AndAlso CInt(main.CounterTextBox.Text) >= 20 Then
                                                        ' Stopping the timer first keeps later ticks from
                                                        ' clicking Optimize again after the fit has ended.
                                                        clicker.Stop()
                                                        main.OKButton.PerformClick()
                                                    End If
                                                End Sub
                       clicker.Start()
                       main.OKButton.PerformClick()
                   End Using
                   ' A count between 20 and 200 shows that the fit ended soon after Stop rather
                   ' than at its own end.
                   Assert.InRange(CInt(main.CounterTextBox.Text), 20, 200)
                   Assert.Equal("Optimize", main.OKButton.Text)
                   Assert.True(My.Forms.Result.Visible)
               End Sub)
    End Sub

    <Fact>
    Sub WithNothingTickedTheModelRunsOnce()
        UI.Run(Sub()
                   Dim main = UI.Start()
                   ' At this point row 0 (M_0) is the first ticked row, so its start becomes 100 ×
                   ' 1.1 = 110, which calisol(2) reports below.
                   EnterModelData(main, 1.1, 1, 1, 1, 1)
                   main.SettingsTabControl.SelectedIndex = 1
                   ' Ticking and then unticking All clears every Fit tick. Setting False alone
                   ' raises no CheckedChanged when the box is already clear.
                   main.AllCheckBox.Checked = True
                   main.AllCheckBox.Checked = False
                   main.OKButton.PerformClick()
                   Assert.Equal(0, NumActParam)
                   Assert.False(main.CounterTextBox.Visible)
                   Assert.Equal(110.0, calisol(2), 6)
                   ' calisol(12) is the last of the 11 parameters, left at its value of 30.
                   Assert.Equal(30.0, calisol(12), 6)
                   ' The model ran on the entered values: 10% more initial mass at day 0.
                   Assert.Equal(exp_mas(0) * 1.1, exp_cal_mas(0), 6)
                   Assert.True(My.Forms.Result.Visible)
               End Sub)
    End Sub

    <Fact>
    Sub SettingsChooseTheWeights()
        UI.Run(Sub()
                   Dim main = UI.Start()
                   EnterModelData(main, 1, 1, 1, 1, 1)
                   ' A 0 in the last liquid value shows how each weighting treats a measured zero.
                   main.ExpDataDGV("Liq", 12).Value = "0"
                   ' Copies the grid into exp_mas and exp_liq, which the weight checks below
                   ' compare against.
                   main.SaveExpData()
                   Dim choose = Sub(weighted As Boolean, weight As Integer)
                                    main.SettingsToolStripMenuItem.PerformClick()
                                    With My.Forms.Settings
                                        .WeightedRadioButton.Checked = weighted
                                        .LeastSquaresRadioButton.Checked = Not weighted
                                        .WeightComboBox.SelectedIndex = weight
                                        .OKButton.PerformClick()
                                    End With
                                    main.CalculateWeights()
                                End Sub

                   choose(False, 1)
                   ' Plain least squares gives weight 1 to all 13 points of both series.
                   Assert.All(mas_weights.Take(13).Concat(liq_weights.Take(13)), Sub(w) Assert.Equal(1.0, w))

                   choose(True, 0)
                   ' Option 0 weights every point by 1 over the squared mean of its series, and
                   ' the liquid mean includes the 0.
                   Assert.Equal(1 / exp_mas.Take(13).Average() ^ 2, mas_weights(3), 12)
                   Assert.Equal(1 / exp_liq.Take(13).Average() ^ 2, liq_weights(12), 12)

                   choose(True, 1)
                   ' Option 1 weights each point by 1 over its own squared value.
                   Assert.Equal(1 / exp_mas(3) ^ 2, mas_weights(3), 12)
                   Assert.Equal(1 / exp_liq(3) ^ 2, liq_weights(3), 12)
                   ' The liquid 0 would give 1/0, so it gets weight 1 instead.
                   Assert.Equal(1.0, liq_weights(12))
               End Sub)
    End Sub

    <Fact>
    Sub AlgLibFitLowersTheResiduals()
        UI.Run(Sub()
                   Dim main = UI.Start()
                   EnterModelData(main, 1.2, 1.5, 0.7, 1.4, 0.8)
                   ' Reading the grid again makes initials the shifted start values, so before is
                   ' measured at the start point, not at the truth.
                   main.EnterParamValues()
                   main.SaveExpData()
                   Dim residuals = Function(x() As Double)
                                       Dim fi(1) As Double
                                       function1_fvec(x, fi, Nothing)
                                       Return fi
                                   End Function
                   Dim before = residuals(initials.Take(11).ToArray())
                   main.AlgLibFit()
                   Dim fitted = calisol.Skip(2).Take(11).ToArray()
                   Dim after = residuals(fitted)
                   ' The fit must cut the summed absolute residuals to under a hundredth of their
                   ' value at the start.
                   Assert.True(Math.Abs(after(0)) + Math.Abs(after(1)) < (Math.Abs(before(0)) + Math.Abs(before(1))) / 100)
                   ' calisol(1) holds the objective, which is the sum of the two squared residuals
                   ' at the fitted set.
                   Assert.Equal(after(0) ^ 2 + after(1) ^ 2, calisol(1), 9)
                   For i = 0 To 10
                       Assert.InRange(fitted(i), CDbl(main.ParameterDataGridView("LB", i).Value), CDbl(main.ParameterDataGridView("UB", i).Value))
                   Next
                   ' Row 1 is not ticked, so the fit must leave it at 10.
                   Assert.Equal(10.0, fitted(1))
               End Sub)
    End Sub

End Class

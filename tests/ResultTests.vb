Imports System.Data.SQLite
Imports System.IO

Public Class ResultTests

    ''' <summary>Fits KOC_EQ and k_des alone to data that the model made, as a user would.</summary>
    Private Shared Function Fit() As MainForm
        Dim main = UI.Start()
        For i = 0 To 10
            ' The ticks are set before EnterModelData, so its two factors apply to rows 7 and 9 in
            ' that order: KOC_EQ starts 30% high and k_des starts 20% low.
            main.ParameterDataGridView("Fit", i).Value = (i = 7 OrElse i = 9)
        Next
        FitTests.EnterModelData(main, 1.3, 0.8)
        ' The click runs the fit and opens the Result window, which the tests then reach through
        ' My.Forms.Result.
        main.OKButton.PerformClick()
        Return main
    End Function

    Private Shared Function Query(sql As String) As Object
        Using con As New SQLiteConnection("Data Source=" + dbsource)
            con.Open()
            ' ExecuteScalar gives the first column of the first row, or Nothing when there is no
            ' row. The Using closes the connection after the value is read.
            Return New SQLiteCommand(sql, con).ExecuteScalar()
        End Using
    End Function

    <Fact>
    Sub ReportDescribesTheFittedSet()
        UI.Run(Sub()
                   Dim main = Fit()
                   Dim report = My.Forms.Result.ReportRichTextBox.Text
                   Dim lines = report.Split(vbLf)
                   ' calisol(9) is KOC_EQ, which is parameter 7 at the calisol offset of 2.
                   Assert.Contains("KOC_EQ" + vbTab + Stil(calisol(9), 3), report)
                   ' Standard error, Prob > t, then the 95% bounds, for each fitted parameter
                   Assert.Equal(2, lines.Count(Function(l) l.StartsWith("KOC_EQ" + vbTab + Stil(calisol(9), 6) + vbTab)))
                   Assert.Equal(2, lines.Count(Function(l) l.StartsWith("k_des" + vbTab + Stil(calisol(11), 6) + vbTab)))
                   ' Data made by the model allow a perfect fit, so R² rounds to 1.
                   Assert.Contains("Coeff. of Det. (R²)" + vbTab + "1.000000", report)
                   ' Predicted at the fitted values, so the last mass is measured within rounding.
                   Assert.Contains(Stil(70, 3) + vbTab + Stil(exp_mas(12), 6) + vbTab + Stil(exp_mas(12), 6), report)
                   ' daily is the index of the per-day table's header. The lines after it run from
                   ' day 0 to day 70, which is 71 lines, so day 70 is at daily + 71.
                   Dim daily = Array.IndexOf(lines, "Time (days)" + vbTab + "Total mass (µg)" + vbTab + "Conc liq. phase (µg/mL)" + vbTab + "App. sorp. coeff. (mL/g)")
                   Assert.StartsWith(Stil(70, 6), lines(daily + 71))
                   ' An empty line right after day 70 shows that the table stops at the last
                   ' measured day.
                   Assert.Equal("", lines(daily + 72))
                   ' One-sided P(T > 2) with 10 degrees of freedom
                   Assert.Equal(0.0367, PerformTtest(2, 1, 10), 4)
                   ' A replicate of the first point counts, in arrays as long as the series.
                   Dim replicated As New Statisics({4.0, 6, 8, 3}, {4.0, 6, 8, 3}, 4) With {.TimeData = {0.0, 0, 1, 2}}
                   Assert.Equal(1, replicated.NumReplicates)
                   ' The expected 2 equals 4 points, less 1 replicate, less 1 parameter.
                   Assert.Equal(2, replicated.DegreeOfFreedom(1))
               End Sub)
    End Sub

    <Fact>
    Sub StandardErrorsCountTheLastLiquidValue()
        UI.Run(Sub()
                   Dim main = UI.Start()
                   FitTests.EnterModelData(main, 1, 1, 1, 1, 1)
                   ' With all factors at 1 the model fits every point except this one, which is
                   ' now 10% above its model value. Any nonzero standard error must therefore come
                   ' from the last liquid value.
                   main.ExpDataDGV("Liq", 12).Value = (CDbl(main.ExpDataDGV("Liq", 12).Value) * 1.1).ToString()
                   ' These three calls load the parameters, the data and the weights without any
                   ' fit, so the covariance is estimated at the true set.
                   main.EnterParamValues()
                   main.SaveExpData()
                   main.CalculateWeights()
                   Dim errors = EstimateCovariance()
                   ' At least one of the 11 parameter errors must be nonzero.
                   Assert.Contains(errors.Take(11), Function(e) e <> 0)
               End Sub)
    End Sub

    <Fact>
    Sub SaveWritesTheReportWhereTheUserChose()
        UI.Run(Sub()
                   Fit()
                   Dim result = My.Forms.Result
                   ' The folder of this test's fresh database already exists and belongs to this
                   ' run only.
                   Dim target = Path.Combine(Path.GetDirectoryName(dbsource), "report.txt")
                   ' SaveAs types the path into the dialog that the Save button opens and then
                   ' clicks the dialog's Save.
                   UI.SaveAs(result.ReportSaveFileDialog, target, Sub() result.SaveButton.PerformClick())
                   Assert.Equal(result.ReportRichTextBox.Text, File.ReadAllText(target))
                   ' The chosen folder becomes the starting folder of the next report dialog.
                   Assert.Equal(Path.GetDirectoryName(target), RememberMyLastPath)
               End Sub)
    End Sub

    <Fact>
    Sub DataBaseStoresTheFittedSet()
        UI.Run(Sub()
                   Fit()
                   ' Two sets with one comment break this index, so the first OK fails.
                   Query("CREATE UNIQUE INDEX OneComment ON ParamDataBase(Comment)")
                   ' The Database window opens from Result with the fitted set as grid row 1,
                   ' after the one set already stored in row 0.
                   My.Forms.Result.DataBaseButton.PerformClick()
                   Dim db = My.Forms.DataBase
                   Dim typeComment = Sub(comment As String)
                                         ' BeginEdit below works on the current cell, so the
                                         ' comment cell of row 1 is made current first.
                                         db.ParamDataGrid.CurrentCell = db.ParamDataGrid("Comment", 1)
                                         ' The row stays in edit, as the .NET grid leaves it; Mono's grid opens no row edit.
                                         CType(db.ParamDataGrid.CurrentRow.DataBoundItem, DataRowView).BeginEdit()
                                         db.ParamDataGrid.BeginEdit(False)
                                         db.ParamDataGrid.EditingControl.Text = comment
                                         ' CommitEdit moves the typed text into the cell and so
                                         ' into the bound row.
                                         db.ParamDataGrid.CommitEdit(DataGridViewDataErrorContexts.Commit)
                                     End Sub
                   ' Typing the stored set's own comment makes saving the new row break the unique
                   ' index.
                   typeComment(CStr(Query("SELECT Comment FROM ParamDataBase")))
                   UI.Answer(Sub() db.OKButton.PerformClick())
                   Assert.Contains("UNIQUE", UI.Messages.Single())
                   ' After the failed save the window stays open, so the row can still be changed.
                   Assert.False(db.IsDisposed)
                   ' A different comment lets the same OK button save.
                   typeComment("fitted")
                   UI.Answer(Sub() db.OKButton.PerformClick())
                   Assert.Equal("All changes saved.", UI.Messages.Last())
                   Assert.True(db.IsDisposed)
                   ' Two rows remain: the set that was already stored, and the fitted one at rowid
                   ' 2.
                   Assert.Equal(2L, Query("SELECT COUNT(*) FROM ParamDataBase"))
                   Assert.Equal("fitted", Query("SELECT Comment FROM ParamDataBase WHERE rowid = 2"))
                   Assert.Equal(calisol(9), CDbl(Query("SELECT KOC_EQ FROM ParamDataBase WHERE rowid = 2")), 9)
               End Sub)
    End Sub

    <Fact>
    Sub DataBaseLoadsOneTickedSet()
        UI.Run(Sub()
                   Dim main = UI.Start()
                   ' Copying the one stored set gives two identical sets that can both be ticked.
                   Query("INSERT INTO ParamDataBase SELECT * FROM ParamDataBase")
                   ' 555 marks the grid value, so a load can be seen replacing it.
                   main.ParameterDataGridView("Val", 7).Value = "555"
                   main.SettingsTabControl.SelectedIndex = 1
                   main.DataBaseButton.PerformClick()
                   Dim db = My.Forms.DataBase
                   UI.Answer(Sub() db.OKButton.PerformClick())
                   db.ParametersListView.Items(0).Checked = True
                   db.ParametersListView.Items(1).Checked = True
                   UI.Answer(Sub() db.OKButton.PerformClick())
                   Assert.Equal({"No parameter set selected.", "Please select only one parameter set."}, UI.Messages)
                   Assert.True(db.Visible)
                   db.ParametersListView.Items(1).Checked = False
                   db.OKButton.PerformClick()
                   ' Loading the ticked set puts its KOC_EQ, 100, back into the grid as text.
                   Assert.Equal("100", main.ParameterDataGridView("Val", 7).Value)
                   Assert.True(db.IsDisposed)
                   ' Without its table the window tells why and closes, and the program goes on.
                   Query("ALTER TABLE ParamDataBase RENAME TO Elsewhere")
                   ' The last instance was disposed, so this access makes a fresh default
                   ' instance, which is the one the button below opens.
                   db = My.Forms.DataBase
                   UI.Answer(Sub() main.DataBaseButton.PerformClick())
                   Assert.Contains("no such table", UI.Messages.Last())
                   Assert.True(db.IsDisposed)
                   ' The error closes only the Database window; the main window stays open.
                   Assert.True(main.Visible)
               End Sub)
    End Sub

    <Fact>
    Sub ClosingTheResultLetsANewRunStart()
        UI.Run(Sub()
                   Dim main = Fit()
                   Assert.False(main.Enabled)
                   My.Forms.Result.Close()
                   ' Result's FormClosed handler enables the main window again.
                   Assert.True(main.Enabled)
               End Sub)
    End Sub

End Class

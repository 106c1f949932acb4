Imports System.IO
Imports System.Reflection

Public Class StartTests

    <Fact>
    Sub StartCopiesTheDatabaseAndOpensTheMainWindow()
        UI.Run(Sub()
                   Dim main = UI.Start()
                   ' Start puts the database file at the fresh dbsource path.
                   Assert.True(File.Exists(dbsource))
                   Dim v = GetType(StartForm).Assembly.GetName().Version
                   ' The title must be the program name followed by StartForm.Version, and the
                   ' expected 1.1 is the assembly's major.minor.
                   Assert.Equal("SorpKinAnalysis 1.1", My.Forms.StartForm.ApplicationTitle.Text.Replace(My.Forms.StartForm.Version, v.Major & "." & v.Minor))
                   Assert.True(main.Visible)
                   Assert.False(My.Forms.StartForm.Visible)
               End Sub)
    End Sub

    <Fact>
    Sub StartKeepsAnExistingDatabase()
        UI.Run(Sub()
                   UI.Start()
                   ' CloseAll leaves dbsource unchanged, so the Show below looks at the same file.
                   Dim used = dbsource
                   UI.CloseAll()
                   ' Plain text in the database file marks it: if the start window wrote the file
                   ' again on showing, the text would be gone.
                   File.WriteAllText(used, "in use")
                   My.Forms.StartForm.Show()
                   Assert.Equal("in use", File.ReadAllText(used))
               End Sub)
    End Sub

    <Fact>
    Sub ParametersComeFromTheDatabase()
        UI.Run(Sub()
                   Dim grid = UI.Start().ParameterDataGridView
                   ' There is one grid row per model parameter, 11 in all, from M_0 to DT50_EQ.
                   Assert.Equal(11, grid.RowCount)
                   Assert.Equal("M_0", grid("Param", 0).Value)
                   Assert.Equal("DT50_EQ", grid("Param", 10).Value)
                   Assert.Equal(100.0, grid("Val", 0).Value)
                   Assert.Equal(True, grid("Fit", 0).Value)
                   Assert.Equal(False, grid("Fit", 1).Value)
                   Assert.Equal(Color.White, grid.Rows(5).DefaultCellStyle.BackColor)
                   Assert.Equal(Color.FromArgb(0, 146, 116), grid.Rows(6).DefaultCellStyle.BackColor)
               End Sub)
    End Sub

    <Fact>
    Sub AboutListsTheReleases()
        UI.Run(Sub()
                   UI.Start().AboutToolStripMenuItem.PerformClick()
                   Dim release = My.Forms.ReleaseForm
                   Assert.Contains("1.0 (18.02.2019)", release.ReleaseRichTextBox.Text)
                   Assert.Contains("1.1 (24.04.2020)", release.ReleaseRichTextBox.Text)
                   release.OKButton.PerformClick()
                   ' IsDisposed shows that OK closed the window rather than only hiding it.
                   Assert.True(release.IsDisposed)
               End Sub)
    End Sub

    <Fact>
    Sub UpdatesTellTheInstalledVersion()
        UI.Run(Sub()
                   UI.Start().CheckUpdatesToolStripMenuItem.PerformClick()
                   Dim info = My.Forms.InfoUpdate
                   Assert.Contains(My.Forms.StartForm.Version, info.InfoLabel.Text)
                   ' The label shows VersionDateID as its plain digits.
                   Assert.Contains("20200424", info.InfoLabel.Text)
                   info.OKButton.PerformClick()
                   Assert.True(info.IsDisposed)
               End Sub)
    End Sub

    <Fact>
    Sub SuggestKocWritesTheRatio()
        UI.Run(Sub()
                   Dim main = UI.Start()
                   main.SettingsTabControl.SelectedIndex = 1
                   main.InitialValueButton.PerformClick()
                   ' M_0 / V_sol / (c_LR × cont_OC) = 100 / 2.5 / (1 × 0.02)
                   Assert.Equal(2000.0, CDbl(main.ParameterDataGridView("Val", 7).Value), 6)
               End Sub)
    End Sub

    <Fact>
    Sub GridsCopyAndPaste()
        UI.Run(Sub()
                   Dim main = UI.Start()
                   main.SettingsTabControl.SelectedIndex = 1
                   main.CopyToolStripMenuItem.PerformClick()
                   ' Copy puts the parameter grid on the system clipboard as tab-separated text,
                   ' with the header row first.
                   Dim copied = Clipboard.GetText()
                   Assert.Contains("Name" + vbTab + "Initial Value" + vbTab + "Lower Bound", copied)
                   ' KOC_EQ's row holds its value and then its bounds, 1 to 10000.
                   Assert.Contains("KOC_EQ" + vbTab + "100" + vbTab + "1" + vbTab + "10000", copied)

                   main.SettingsTabControl.SelectedIndex = 0
                   ' The paste starts at the current cell, here the first column of the first row.
                   main.ExpDataDGV.CurrentCell = main.ExpDataDGV(0, 0)
                   ' Two clipboard lines fill two grid rows across the Time, Mas and Liq columns.
                   Clipboard.SetText("0" + vbTab + "100" + vbTab + "2.5" + vbCrLf + "7" + vbTab + "90" + vbTab + "2" + vbCrLf)
                   main.PasteToolStripMenuItem.PerformClick()
                   Assert.Equal("100", main.ExpDataDGV("Mas", 0).Value)
                   Assert.Equal("7", main.ExpDataDGV("Time", 1).Value)
                   Assert.Equal("2", main.ExpDataDGV("Liq", 1).Value)
                   ' From the second column on, values past the last column are left out.
                   main.ExpDataDGV.CurrentCell = main.ExpDataDGV(1, 0)
                   Clipboard.SetText("95" + vbTab + "3" + vbTab + "9" + vbCrLf)
                   main.PasteToolStripMenuItem.PerformClick()
                   Assert.Equal("95", main.ExpDataDGV("Mas", 0).Value)
                   Assert.Equal("3", main.ExpDataDGV("Liq", 0).Value)
               End Sub)
    End Sub

    <Fact>
    Sub HelpPicturesTellWhatToEnter()
        UI.Run(Sub()
                   Dim main = UI.Start()
                   main.SettingsToolStripMenuItem.PerformClick()
                   ' PictureBox has no PerformClick and OnClick is protected, so reflection raises
                   ' the Click that each help picture handles.
                   Dim click = GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance)
                   UI.Answer(Sub()
                                 click.Invoke(main.ExpDataPictureBox, {EventArgs.Empty})
                                 click.Invoke(main.ParamPictureBox, {EventArgs.Empty})
                                 click.Invoke(My.Forms.Settings.ObjPictureBox, {EventArgs.Empty})
                             End Sub)
                   ' Each picture raises exactly one message box, and the texts arrive in click
                   ' order.
                   Assert.Equal(3, UI.Messages.Count)
                   Assert.StartsWith("Please enter here the experimental data", UI.Messages(0))
                   Assert.Contains("EFSA 2018", UI.Messages(1))
                   Assert.Contains("weighted least squares", UI.Messages(2))
               End Sub)
    End Sub

    ''' <summary>Runs the program as its start does; returns the timer ticks until it ended.</summary>
    Private Shared Function RunUntil(leave As Action(Of MainForm)) As Integer
        UI.CloseAll()
        ' Earlier tests left their main window in the application context; the program runs once.
        My.Application.ApplicationContext.MainForm = Nothing
        ' A fresh path, as UI.Start uses, so no database left by an earlier test is reused.
        dbsource = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName(), "Data", "SorpKin.sqlite")
        Dim ticks = 0
        ' The timer drives the program from inside its own message loop. Tick 1 clicks Start and
        ' tick 2 leaves the main window. Tick 50, about five seconds in, exits the thread so that
        ' a program that failed to end cannot hang the test.
        Using timer As New Windows.Forms.Timer With {.Interval = 100}
            AddHandler timer.Tick, Sub()
                                       ticks += 1
                                       If ticks = 1 Then My.Forms.StartForm.StartButton.PerformClick()
                                       If ticks = 2 Then leave(My.Forms.MainForm)
                                       If ticks = 50 Then Application.ExitThread()
                                   End Sub
            timer.Start()
            ' Run blocks until the program's message loop ends and no tick fires after that, so
            ' ticks holds the tick at which the program ended.
            My.Application.Run(New String() {})
        End Using
        Return ticks
    End Function

    <Fact>
    Sub LeavingTheMainWindowEndsTheProgram()
        UI.Run(Sub()
                   ' Between 2 and 49 ticks means the program ended on its own after the window
                   ' was left, before the fallback at tick 50.
                   Assert.InRange(RunUntil(Sub(main) main.Close()), 2, 49)
                   Assert.InRange(RunUntil(Sub(main) main.ExitToolStripMenuItem.PerformClick()), 2, 49)
                   Assert.InRange(RunUntil(Sub(main) main.CancButton.PerformClick()), 2, 49)
               End Sub)
    End Sub

End Class

' Runs the main window of a two-site sorption model. It loads parameter rows from an SQLite table
' into one grid and takes measured time, total mass and liquid concentration in another, then
' either runs the model once or fits the checked parameters. A fit goes from OKButton_Click
' through EnterParamValues, which copies grid values into shared model variables and bounds, and
' SaveExpData, into repeated NelderMeadFit calls whose solver calls ObjFunc. ObjFunc writes each
' trial vector back into those variables, runs the model and scores it against the measurements.
' Grid row order is the parameter index used by Names, initials, LB and UB. The fields stoppen,
' BestObj and BestX let a Stop click end a running fit and keep its best point.
Imports System.Data.SQLite
Imports System.Text
Imports Microsoft.SolverFoundation.Solvers

Public Class MainForm
    ''' <summary>
    ''' Per-parameter bounds indexed by parameter-grid row and filled by EnterParamValues; the 0 to
    ''' 10 range allows up to eleven rows. A parameter not checked for fitting gets LB equal to UB,
    ''' which pins it at its value.
    ''' </summary>
    Dim LB(10) As Double ' Lower Bound
    Dim UB(10) As Double ' Upper Bound
    ''' <summary>
    ''' Snapshot of the start values taken once before the repeated fits, so RandomizeInitials draws
    ''' around the grid values and not around later contents of initials.
    ''' </summary>
    Dim TmpInitials(10) As Double
    ''' <summary>
    ''' Report text that AlgLibFit and NelderMeadFit append to, each starting with a ReportHead
    ''' block.
    ''' </summary>
    Dim sbcalidetails As New StringBuilder()
    ''' <summary>
    ''' Set by a second OKButton click while the button reads Stop; ObjFunc checks it on every call,
    ''' and the run loop in OKButton_Click uses it to end early.
    ''' </summary>
    Dim stoppen As Boolean = False
    ''' <summary>
    ''' The lowest objective that ObjFunc met in the running fit, and its point.
    ''' </summary>
    Dim BestObj As Double
    ''' <summary>
    ''' Copy of the trial vector that gave BestObj, in the order of Stval; NelderMeadFit reads it
    ''' instead of the solver's answer after a stop.
    ''' </summary>
    Dim BestX() As Double
    ''' <summary>
    ''' Per-run storage with the parameter row as first index and the run index as second:
    ''' InitialMatrix holds start values and ResultParamMatrix fitted values written by
    ''' SaveSimulationResult, and ObjValue holds each run's objective.
    ''' </summary>
    Dim InitialMatrix(10, 1000000) As Double
    Dim ResultParamMatrix(10, 1000000) As Double
    Dim ObjValue(1000000) As Double
    ''' <summary>
    ''' Builds both grids before anything reads them, because later code looks up their columns by
    ''' name; the button caption set here is what OKButton_Click restores after a run.
    ''' </summary>
    Private Sub MainForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        m_MainForm = Me

        DesignModelGrid()

        SettingsTabControl.TabPages(0).Text = "Experimental Data"
        SettingsTabControl.TabPages(1).Text = "Parameters"

        LoadParamData()

        DesignDataGridView(ExpDataDGV)
        DesignDataGridView(ParameterDataGridView)

        ' Validation mode shows the up-down that EnterParamValues turns into NumActParam;
        ' calibration mode fits the checked rows instead.
        If Not calibration Then
            NumParametersLabel.Visible = True
            NumParamUpDown.Visible = True
            OKButton.Text = "Validate"
        Else
            OKButton.Text = "Optimize"
        End If

        ReadtTable()

    End Sub

    ''' <summary>
    ''' Sets up the three measurement columns whose names Time, Mas and Liq are the keys SaveExpData
    ''' and OKButton_Click read cells by. Each header copies its column's centred alignment, and
    ''' sorting is off so rows stay in entered order.
    ''' </summary>
    Public Sub DesignModelGrid()


        With ExpDataDGV
            .Columns.Add("Time", "Time (days)")
            .Columns.Add("Mas", "Total mass (µg)")
            .Columns.Add("Liq", "Conc liq. phase (µg/mL)")

            .Columns(0).MinimumWidth = 110

            ' Column 0 is the narrower time column; the two measurement columns get a wider
            ' minimum before Fill spreads the remaining width.
            For i = 1 To .Columns.Count - 1
                .Columns(i).MinimumWidth = 175
            Next

            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill


            For i = 0 To .Columns.Count - 1
                .Columns(i).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                .Columns(i).HeaderCell.Style.Alignment = .Columns(i).DefaultCellStyle.Alignment
                .Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
            Next

            .AllowUserToOrderColumns = False

        End With

    End Sub

    ''' <summary>
    ''' Reads the Parameter table and builds ParameterDataGridView from it, with extra bound and Fit
    ''' columns in calibration mode. A failed query is shown in a message box and leaves the table
    ''' empty.
    ''' </summary>
    Public Sub LoadParamData()

        Dim ConnSql As New SQLiteConnection("Data Source=" & dbsource)
        Dim CmdQuery As New SQLiteCommand
        Dim DtTable As New DataTable
        Dim Da As SQLiteDataAdapter

        Try
            Da = New SQLiteDataAdapter
            DtTable.Clear()
            ConnSql.Open()
            Dim strSql As String = ""

            ' Validation mode needs no bounds or Fit flag, so it selects fewer columns; rows are
            ' read by column name below, so only the names matter, not their order.
            If Not calibration Then
                strSql = "SELECT Name,Initial, Unit, Description,Category FROM Parameter"
            Else
                strSql = "SELECT Name, Initial, LB, UB, Fit, Unit,Description,Category FROM Parameter"
            End If

            CmdQuery = New SQLiteCommand(strSql, ConnSql)
            Da.SelectCommand = CmdQuery
            Da.Fill(DtTable)

        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            CmdQuery.Dispose()
            ConnSql.Close()
            ConnSql.Dispose()
        End Try

        Dim NumRows As Integer = 0

        With ParameterDataGridView
            .Columns.Add("Param", "Name")
            ' Rows.Add below fills cells by position, so the Fit check box must be the seventh
            ' column and Cat the eighth, matching the order of the values passed; the alignment
            ' indices 0 to 6 further down rely on the same order.
            If calibration Then
                .Columns.Add("Val", "Initial Value")
                .Columns.Add("LB", "Lower Bound")
                .Columns.Add("UB", "Upper Bound")
                Dim cbc As New DataGridViewCheckBoxColumn()

                With cbc
                    .HeaderText = "Fit"
                    .Name = "Fit"
                End With
                .Columns.Add("Unit", "Unit")
                .Columns.Add("Descr", "Description")
                .Columns.Add(cbc)
                .Columns.Add("Cat", "Category")
            Else
                .Columns.Add("Val", "Value")
                .Columns.Add("Unit", "Unit")
                .Columns.Add("Descr", "Description")
                .Columns.Add("Cat", "Category")
            End If


            ' Every row starts with Fit checked, and the next loop clears it where the table's Fit
            ' value is 0; any other value, such as 1, leaves it checked. That loop indexes DtTable
            ' by grid position, which lines up because rows were added in table order.
            If calibration Then
                For Each row In DtTable.Rows
                    .Rows.Add(row("Name"), row("Initial"), row("LB"), row("UB"), row("Unit"), row("Description"), True, row("Category"))
                    NumRows += 1
                Next
                .Columns("Descr").Visible = True
                For j = 0 To NumRows - 1 '- 1 numrows starts also with 1
                    If CInt(DtTable.Rows(j)("Fit")) = 0 Then
                        .Rows(j).Cells("Fit").Value = False
                    End If
                Next

            Else
                For Each row In DtTable.Rows
                    .Rows.Add(row("Name"), row("Initial"), row("Unit"), row("Description"), row("Category"))
                    NumRows += 1
                Next
            End If

            ' Without the new-row line, Rows.Count equals the number of parameters, which
            ' EnterParamValues, SaveSimulationResult and the paste handler rely on.
            .AllowUserToAddRows = False
            ' Microsoft.VisualBasic performs late binding resolution (variable row is decleared as an object and properties are accessed in the run-time)

            NumParamUpDown.Maximum = NumRows
            ' The default is one less than the row count, e.g. 11 parameters give 10; in
            ' validation mode EnterParamValues copies this value into NumActParam.
            NumParamUpDown.Value = NumRows - 1

            .Columns("Param").ReadOnly = True

            If Not calibration Then

            Else

                .Columns("Param").MinimumWidth = 100
                .Columns("Val").MinimumWidth = 75

                .Columns("LB").MinimumWidth = 50
                .Columns("UB").MinimumWidth = 50

                .Columns("Unit").MinimumWidth = 30
                .Columns("Unit").ReadOnly = True

                .Columns("Descr").MinimumWidth = 270
                .Columns("Descr").ReadOnly = True

                .Columns("Fit").MinimumWidth = 50

                .Columns("Cat").Visible = False

                .Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                .Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                .Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                .Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                .Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                .Columns(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                .Columns(6).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter


                ' Sizes columns to their content first so the widths can be measured. If the first
                ' five columns fit inside the grid, Fill stretches them; otherwise AllCells keeps
                ' the content widths.
                .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
                Dim Fullwidth As Integer = .Columns(0).Width + .Columns(1).Width + .Columns(2).Width + .Columns(3).Width + .Columns(4).Width

                If Fullwidth < .Width Then
                    .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
                Else
                    .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
                End If
            End If

            'set all aligments
            For i As Integer = 0 To .Columns.Count - 1
                .Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
                .Columns(i).HeaderCell.Style.Alignment = .Columns(i).DefaultCellStyle.Alignment
            Next

            'set colours
            For i As Integer = 0 To .RowCount - 1
                ' Rows in category System stay white, and every other category gets the green
                ' background that the ParamPictureBox help text describes.
                If .Item("Cat", i).Value = "System" Then
                    With .Rows(i)
                        .DefaultCellStyle.BackColor = Color.White
                        .DefaultCellStyle.ForeColor = Color.Black
                    End With
                Else

                    With .Rows(i)
                        .DefaultCellStyle.BackColor = Color.FromArgb(0, 146, 116)
                        .DefaultCellStyle.ForeColor = Color.White
                    End With
                End If
            Next

        End With

        DtTable.Dispose()
    End Sub

    ''' <summary>
    ''' Starts a run or stops one. While a fit runs, ObjFunc calls Application.DoEvents, so a second
    ''' click reaches this handler while the first call is still in its loop; it sees the Stop
    ''' caption and only sets stoppen. The first call then finishes its loop, restores the caption
    ''' and shows Result.
    ''' </summary>
    Private Sub OKButton_Click(sender As Object, e As EventArgs) Handles OKButton.Click
        stoppen = False

        ' A count of one means only the grid's empty new-row line is present, so no measurements
        ' were entered.
        If ExpDataDGV.RowCount <= 1 Then
            SettingsTabControl.SelectedIndex = 0
            MsgBox("Please enter experimental data.", MsgBoxStyle.Question)
            Exit Sub
        End If

        If OKButton.Text = "Stop" Then
            stoppen = True
            OKButton.Text = "Optimize"
            Exit Sub
        End If

        OKButton.Text = "Stop"

        ' Order matters: EnterParamValues sets MasSol, VolLiqSol and VolLiqAdd, which SaveExpData
        ' needs for exp_kdApp.
        EnterParamValues()

        ' SaveExpData fills the measurement arrays and num_exp. The line after it takes exp_day
        ' from row Count - 2, the last data row above the new-row line, rounded to a whole number
        ' by CInt, e.g. 27.6 gives 28.
        SaveExpData()

        '######## calibration ######

        exp_day = CInt(CDbl(ExpDataDGV.Item("Time", ExpDataDGV.Rows.Count - 2).Value))

        ' With no checked parameter there is nothing to fit, so the grid values are copied into
        ' calisol from index 2 on, the layout NelderMeadFit also writes, and the model runs once.
        If calibration Then
            If NumActParam = 0 Then
                For i As Integer = 0 To ParameterDataGridView.Rows.Count - 1
                    calisol(i + 2) = initials(i)
                Next
                RunModel()
            Else

                CounterTextBox.Text = "0"
                CounterTextBox.Visible = True
                StepLabel.Visible = True
                ObjFunTextBox.Text = ""
                ObFunLabel.Visible = True
                ObjFunTextBox.Visible = True

                OptiProgressBar.Visible = True

                For i As Integer = 0 To ParameterDataGridView.Rows.Count - 1
                    TmpInitials(i) = initials(i)
                Next
                OptiProgressBar.Value = 0
                ' Runs NumSimulations + 1 fits. After a stop the counter jumps to its end, so the
                ' body still runs once more, but ObjFunc then answers Double.MinValue without
                ' running the model.
                For i As Integer = 0 To NumSimulations
                    If stoppen = True Then i = NumSimulations
                    NelderMeadFit()
                Next
                ' Fills the bar at the end, since ObjFunc halves it whenever it reaches the
                ' maximum.
                OptiProgressBar.Value = OptiProgressBar.Maximum

            End If

        Else
            RunModel()
        End If

        ' Restores the idle caption for the mode and clears stoppen so the next run is not stopped
        ' at once.
        OKButton.Text = If(calibration, "Optimize", "Validate")
        stoppen = False

        Result.Show()

        Me.Enabled = False


    End Sub

    ''' <summary>
    ''' Records one run in column RunIndex: start values from initials, fitted values from
    ''' calisol(2) onward and the objective from calisol(1). RunIndex must stay within 0 to 1000000,
    ''' and the grid within the eleven rows of the matrices.
    ''' </summary>
    Public Sub SaveSimulationResult(RunIndex As Integer)

        For i As Integer = 0 To ParameterDataGridView.Rows.Count - 1
            InitialMatrix(i, RunIndex) = initials(i)
            ResultParamMatrix(i, RunIndex) = calisol(i + 2)
        Next
        ObjValue(RunIndex) = calisol(1)

    End Sub

    ''' <summary>
    ''' Copies the stored start values of run SimIndex back into initials, the reverse of the first
    ''' half of SaveSimulationResult.
    ''' </summary>
    Public Sub SetAsInitials(SimIndex As Integer)

        For i As Integer = 0 To ParameterDataGridView.Rows.Count - 1
            initials(i) = InitialMatrix(i, SimIndex)
        Next

    End Sub

    ''' <summary>
    ''' Draws new start values only for checked rows and leaves unchecked ones as they are. With
    ''' TotalRange the full LB to UB range is used. Otherwise the range is the start value plus or
    ''' minus RangeFactor times itself, e.g. 10 with RangeFactor 0.5 gives 5 to 15; the top is then
    ''' capped at UB and the bottom raised to at least 0.001. Uniform gets the upper bound first.
    ''' </summary>
    Public Sub RandomizeInitials()

        Dim TmpInitial As Double = 0, LowerBound As Double = 0, UpperBound As Double = 0

        With ParameterDataGridView
            For i As Integer = 0 To .Rows.Count - 1
                If .Item("Fit", i).Value = True Then
                    TmpInitial = TmpInitials(i) ' start values
                    If TotalRange Then
                        LowerBound = LB(i)
                        UpperBound = UB(i)
                    Else
                        LowerBound = TmpInitial - RangeFactor * TmpInitial
                        UpperBound = TmpInitial + RangeFactor * TmpInitial
                    End If
                    If UpperBound > UB(i) Then UpperBound = UB(i)
                    If LowerBound < 0.001 Then LowerBound = 0.001

                    initials(i) = Uniform(UpperBound, LowerBound)
                End If
            Next
        End With

    End Sub

    Public Function ReportHead() As StringBuilder

        Dim sbHead As New StringBuilder()

        sbHead.AppendLine()
        sbHead.AppendLine()
        sbHead.AppendLine("SorpKin - Two-site aged sorption model")
        sbHead.AppendLine("Kinitic sorption analysis (Leistra et al. 2001)")
        sbHead.AppendLine(StartForm.Copyright.Text)
        sbHead.AppendLine()
        sbHead.AppendLine()

        sbHead.AppendLine("Version:" + vbTab + StartForm.Version)
        sbHead.AppendLine("Date of this report:" & vbTab & Date.Today.ToString("dd/MM/yyyy") & " " & Now.ToShortTimeString)
        sbHead.AppendLine()

        Return sbHead

    End Function

    ''' <summary>
    ''' Fits the parameters with ALGLIB's bounded Levenberg-Marquardt solver in its value-only form.
    ''' Derivatives come from finite differences with step 0.0001, and function1_fvec supplies two
    ''' residual values. Bounds and results are logged to sbcalidetails, and the objective and
    ''' parameters go into calisol(1) and calisol(2) onward, the same layout NelderMeadFit uses.
    ''' </summary>
    Public Sub AlgLibFit()

        sbcalidetails.AppendLine(ReportHead.ToString)

        'Declaration

        Dim indexparam(NumParam) As Integer
        Dim Stval(), bndl(), bndu() As Double
        Dim state As XAlglib.minlmstate
        Dim rep As XAlglib.minlmreport
        Dim i As Integer

        'Matching

        For i = 0 To NumParam - 1
            ' indexparam maps each solver slot to a grid row; since Names is itself filled by grid
            ' row, FindIndex(Names(i)) returns i when the names are distinct.
            indexparam(i) = FindIndex(Names(i))
        Next

        ReDim Stval(NumParam - 1)
        ReDim bndl(NumParam - 1)
        ReDim bndu(NumParam - 1)

        sbcalidetails.AppendLine("Input")
        sbcalidetails.AppendLine("Param" + Chr(9) + "Initial value" + Chr(9) + "LB" + Chr(9) + "UB")
        For i = 0 To NumParam - 1
            Stval(i) = initials(indexparam(i))
            bndl(i) = LB(indexparam(i))
            bndu(i) = UB(indexparam(i))
            ' Upper bounds above 1000 are passed as positive infinity, which leaves those
            ' parameters unbounded above.
            If bndu(i) > 1000 Then bndu(i) = Double.PositiveInfinity
            sbcalidetails.AppendLine(Names(indexparam(i)) + Chr(9) + Stval(i).ToString + Chr(9) + bndl(i).ToString + Chr(9) + bndu(i).ToString)
        Next

        state = New XAlglib.minlmstate
        rep = New XAlglib.minlmreport

        sbcalidetails.AppendLine("Solution is calculated using the ALGLIB function minlmcreatev only based on objective function value.")
        XAlglib.minlmcreatev(2, Stval, 0.0001, state)
        XAlglib.minlmsetbc(state, bndl, bndu)
        ' epsx is passed for each of the tolerance arguments, and maxits is the iteration cap.
        XAlglib.minlmsetcond(state, epsx, epsx, epsx, maxits)
        XAlglib.minlmoptimize(state, AddressOf function1_fvec, Nothing, Nothing)
        XAlglib.minlmresults(state, Stval, rep)

        sbcalidetails.AppendLine()

        'Output in calisol array between GUI and calculation

        sbcalidetails.AppendLine("Output")
        For i = 0 To NumParam - 1
            sbcalidetails.AppendLine(Names(indexparam(i)) + Chr(9) + Stval(i).ToString)
        Next

        sbcalidetails.AppendLine()
        sbcalidetails.AppendLine("Obj. Fun. Value" + Chr(9) + state.csobj.f.ToString)
        sbcalidetails.AppendLine("Eps f" + Chr(9) + state.csobj.innerobj.epsf.ToString)
        sbcalidetails.AppendLine("Eps x" + Chr(9) + state.csobj.innerobj.epsx.ToString)
        sbcalidetails.AppendLine("Iteration Count" + Chr(9) + rep.iterationscount.ToString)
        sbcalidetails.AppendLine("Termination type" + Chr(9) + rep.terminationtype.ToString)

        ' Turns ALGLIB's termination code into a readable line; code 1 and any code not listed add
        ' nothing.
        Select Case rep.terminationtype
            Case -8
                sbcalidetails.AppendLine("optimizer detected NAN/INF in the target function and/or gradient")
            Case -7
                sbcalidetails.AppendLine("gradient verification failed.")
            Case -3
                sbcalidetails.AppendLine("inconsistent constraints")
            Case 1
            Case 2
                sbcalidetails.AppendLine("relative step is no more than EpsX")
            Case 5
                sbcalidetails.AppendLine("MaxIts steps was taken")
            Case 7
                sbcalidetails.AppendLine("stopping conditions are too stringent, further improvement is impossible")
        End Select

        calisol(1) = state.csobj.f 'function value
        For i = 0 To NumParam - 1
            calisol(i + 2) = Stval(i)
        Next

    End Sub

    ''' <summary>
    ''' Linear search of Names over 0 to NumParam, where setting i to NumParam ends the loop after
    ''' the first match. An absent name returns 0, the same answer as a match on the first row.
    ''' </summary>
    Public Function FindIndex(Name As String) As Integer
        Dim index As Integer = 0
        For i = 0 To NumParam
            If Names(i) = Name Then
                index = i
                i = NumParam
            End If

        Next
        Return index
    End Function

    ''' <summary>
    ''' Copies the measurement grid into exp_time, exp_mas and exp_liq by row, leaving an array slot
    ''' as it was where its cell is empty. It then derives an apparent distribution value per point.
    ''' num_exp becomes the index of the last data row above the new-row line, so loops from 0 to
    ''' num_exp cover every entered row.
    ''' </summary>
    Public Sub SaveExpData()
        For i As Integer = 0 To ExpDataDGV.Rows.Count - 1
            If ExpDataDGV.Item("Time", i).Value Is Nothing Then
            Else
                exp_time(i) = ExpDataDGV.Item("Time", i).Value
            End If
            If ExpDataDGV.Item("Mas", i).Value Is Nothing Then
            Else
                exp_mas(i) = ExpDataDGV.Item("Mas", i).Value
            End If
            If ExpDataDGV.Item("Liq", i).Value Is Nothing Then
            Else
                exp_liq(i) = ExpDataDGV.Item("Liq", i).Value
            End If
        Next

        num_exp = ExpDataDGV.Rows.Count - 2

        For j As Integer = 0 To num_exp

            ' Total mass minus the mass held in the liquid, (VolLiqAdd + VolLiqSol) times exp_liq,
            ' divided by exp_liq and then by MasSol. E.g. mass 100, volumes 10 and 5,
            ' concentration 2 and MasSol 5 give (100 - 30) / 2 / 5 = 7. A zero concentration gives
            ' an infinite or NaN result in Double arithmetic.
            exp_kdApp(j) = (exp_mas(j) - (VolLiqAdd + (VolLiqSol)) * exp_liq(j)) / exp_liq(j) / MasSol
        Next

    End Sub

    Private Sub CancButton_Click(sender As Object, e As EventArgs) Handles CancButton.Click

        Application.Exit()
    End Sub

    ''' <summary>
    ''' Copies the whole grid of the open tab to the clipboard with headers, then clears the
    ''' selection again so the grid looks as before.
    ''' </summary>
    Private Sub CopyToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CopyToolStripMenuItem.Click

        Dim Dgv As DataGridView
        If SettingsTabControl.SelectedIndex = 0 Then
            Dgv = ExpDataDGV
        Else
            Dgv = ParameterDataGridView
        End If


        With Dgv
            .MultiSelect = True
            .SelectAll()
            .ClipboardCopyMode = DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
            Clipboard.SetDataObject(.GetClipboardContent, True)
            For Each cell In .SelectedCells
                cell.selected = False
            Next
        End With

    End Sub

    ''' <summary>
    ''' Pastes tab-separated clipboard text into the open tab's grid, one line per row and one field
    ''' per column, starting at the first selected cell. Each value goes through the cell's editing
    ''' control, so the grid's usual edit and validation handling applies to it.
    ''' </summary>
    Private Sub PasteToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PasteToolStripMenuItem.Click

        Dim Dgv As DataGridView
        If SettingsTabControl.SelectedIndex = 0 Then
            Dgv = ExpDataDGV
        Else
            Dgv = ParameterDataGridView
        End If

        If IsNothing(Dgv) Then Exit Sub
        If Not Clipboard.ContainsText Then Exit Sub
        If Dgv.SelectedCells.Count <= 0 Then Exit Sub

        ' Lines are split on CR LF. The loop below stops before the last element, which is empty
        ' when the text ends with a line break.
        Dim rowSplitter = New String() {Chr(13) & Chr(10)}
        Dim colSplitter = New Char() {Chr(9)}

        Dim upperLeftCell = GetTopLeftSelectedCell(Dgv.SelectedCells)
        If IsNothing(upperLeftCell) Then Exit Sub

        Dim input = Clipboard.GetText(TextDataFormat.Text)

        Dim startCellColumnIndex As Integer = Dgv.SelectedCells(0).ColumnIndex
        Dim startCellRowIndex As Integer = Dgv.SelectedCells(0).RowIndex

        Dim columnCount As Integer = Dgv.Columns.Count

        Dim inputRows = input.Split(rowSplitter, StringSplitOptions.None)
        For i As Integer = 0 To inputRows.Length - 2
            Dim inputCells = inputRows(i).Split(colSplitter)
            Dim RowsCount As Integer = Dgv.Rows.Count
            For j As Integer = 0 To inputCells.Length - 1

                ' Skips fields that would fall past the last column and lines past the grid's
                ' current row count.
                If i <= RowsCount - 1 AndAlso startCellColumnIndex + j + 1 <= columnCount Then

                    ' The test is made on the current cell, not the target: it must be writable
                    ' and its value type must not be a .NET value type.
                    If Not Dgv.CurrentCell.ReadOnly And Not Dgv.CurrentCell.ValueType.IsValueType Then
                        ' The parameter grid has no new-row line, so targets below its last row
                        ' are skipped rather than created.
                        If Dgv Is ParameterDataGridView And startCellRowIndex + i >= Dgv.Rows.Count Then
                            i += 1
                        Else
                            Dim cell As DataGridViewCell = Dgv.Rows(startCellRowIndex + i).Cells(startCellColumnIndex + j)
                            Dgv.CurrentCell = cell
                            Dgv.BeginEdit(False)
                            Dgv.EditingControl.Text = inputCells(j)
                        End If

                        ' Validate raises the validation events for the edit, and if one cancels,
                        ' the rest of the paste is dropped. Moving the current cell back to the
                        ' top-left cell then commits the edited value.
                        If Not Validate() Then Return
                        Dgv.CurrentCell = upperLeftCell
                        Dgv.EndEdit()
                    End If
                End If

            Next
        Next


    End Sub

    ''' <summary>
    ''' Orders the selection by row, then column, and returns the first cell, the top-left one; an
    ''' empty selection gives Nothing.
    ''' </summary>
    Public Function GetTopLeftSelectedCell(cells As DataGridViewSelectedCellCollection) As DataGridViewCell
        If IsNothing(cells) OrElse cells.Count <= 0 Then Return Nothing
        Dim result = cells.Cast(Of DataGridViewCell).OrderBy(Function(c) c.RowIndex).ThenBy(Function(c) c.ColumnIndex).ToList()
        Return result(0)
    End Function

    ''' <summary>
    ''' Reads every parameter row into its named model variable, into Names and initials at the same
    ''' row index, and in calibration mode into LB and UB. NumParam counts rows whose name is
    ''' recognised and NumActParam counts checked ones. Rows with other names are passed over, so
    ''' their array slots keep earlier values.
    ''' </summary>
    Public Sub EnterParamValues()

        NumParam = 0
        NumActParam = 0

        With ParameterDataGridView
            For i As Integer = 0 To .Rows.Count - 1

                ' Every case has the same shape, and only the target variable differs. A checked
                ' row takes its bounds from the LB and UB columns; an unchecked one gets both set
                ' to its value, so a bounded solver cannot move it.
                Select Case .Item("Param", i).Value

                    Case "M_0"
                        MasIni = .Item("Val", i).Value
                        Names(i) = .Item("Param", i).Value
                        initials(i) = .Item("Val", i).Value
                        NumParam += 1
                        If calibration Then
                            If .Item("Fit", i).Value = True Then
                                LB(i) = .Item("LB", i).Value
                                UB(i) = .Item("UB", i).Value
                                NumActParam += 1
                            Else
                                LB(i) = .Item("Val", i).Value
                                UB(i) = LB(i)
                            End If
                        End If

                    Case "M_sol"
                        MasSol = .Item("Val", i).Value
                        Names(i) = .Item("Param", i).Value
                        initials(i) = .Item("Val", i).Value
                        NumParam += 1
                        If calibration Then
                            If .Item("Fit", i).Value = True Then
                                LB(i) = .Item("LB", i).Value
                                UB(i) = .Item("UB", i).Value
                                NumActParam += 1
                            Else
                                LB(i) = .Item("Val", i).Value
                                UB(i) = LB(i)
                            End If
                        End If

                    Case "V_sol"
                        VolLiqSol = .Item("Val", i).Value
                        Names(i) = .Item("Param", i).Value
                        initials(i) = .Item("Val", i).Value
                        NumParam += 1
                        If calibration Then
                            If .Item("Fit", i).Value = True Then
                                LB(i) = .Item("LB", i).Value
                                UB(i) = .Item("UB", i).Value
                                NumActParam += 1
                            Else
                                LB(i) = .Item("Val", i).Value
                                UB(i) = LB(i)
                            End If
                        End If

                    Case "V_add"
                        VolLiqAdd = .Item("Val", i).Value
                        Names(i) = .Item("Param", i).Value
                        initials(i) = .Item("Val", i).Value
                        NumParam += 1
                        If calibration Then
                            If .Item("Fit", i).Value = True Then
                                LB(i) = .Item("LB", i).Value
                                UB(i) = .Item("UB", i).Value
                                NumActParam += 1
                            Else
                                LB(i) = .Item("Val", i).Value
                                UB(i) = LB(i)
                            End If
                        End If

                    Case "cont_OC" 'fixed content in org carbon
                        CntOm = .Item("Val", i).Value
                        Names(i) = .Item("Param", i).Value
                        initials(i) = .Item("Val", i).Value
                        NumParam += 1
                        If calibration Then
                            If .Item("Fit", i).Value = True Then
                                LB(i) = .Item("LB", i).Value
                                UB(i) = .Item("UB", i).Value
                                NumActParam += 1
                            Else
                                LB(i) = .Item("Val", i).Value
                                UB(i) = LB(i)
                            End If
                        End If

                    Case "c_LR"
                        ConLiqRef = .Item("Val", i).Value
                        Names(i) = .Item("Param", i).Value
                        initials(i) = .Item("Val", i).Value
                        NumParam += 1
                        If calibration Then
                            If .Item("Fit", i).Value = True Then
                                LB(i) = .Item("LB", i).Value
                                UB(i) = .Item("UB", i).Value
                                NumActParam += 1
                            Else
                                LB(i) = .Item("Val", i).Value
                                UB(i) = LB(i)
                            End If
                        End If

                    Case "ExpFre"
                        ExpFre = .Item("Val", i).Value
                        Names(i) = .Item("Param", i).Value
                        initials(i) = .Item("Val", i).Value
                        NumParam += 1
                        If calibration Then
                            If .Item("Fit", i).Value = True Then
                                LB(i) = .Item("LB", i).Value
                                UB(i) = .Item("UB", i).Value
                                NumActParam += 1
                            Else
                                LB(i) = .Item("Val", i).Value
                                UB(i) = LB(i)
                            End If
                        End If

                    Case "KOC_EQ"
                        KomEql = .Item("Val", i).Value
                        Names(i) = .Item("Param", i).Value
                        initials(i) = .Item("Val", i).Value
                        NumParam += 1
                        If calibration Then
                            If .Item("Fit", i).Value = True Then
                                LB(i) = .Item("LB", i).Value
                                UB(i) = .Item("UB", i).Value
                                NumActParam += 1
                            Else
                                LB(i) = .Item("Val", i).Value
                                UB(i) = LB(i)
                            End If
                        End If

                    Case "f_NEQ"
                        FacSorNeqEql = .Item("Val", i).Value
                        Names(i) = .Item("Param", i).Value
                        initials(i) = .Item("Val", i).Value
                        NumParam += 1
                        If calibration Then
                            If .Item("Fit", i).Value = True Then
                                LB(i) = .Item("LB", i).Value
                                UB(i) = .Item("UB", i).Value
                                NumActParam += 1
                            Else
                                LB(i) = .Item("Val", i).Value
                                UB(i) = LB(i)
                            End If
                        End If

                    Case "k_des"
                        CofRatDes = .Item("Val", i).Value
                        Names(i) = .Item("Param", i).Value
                        initials(i) = .Item("Val", i).Value
                        NumParam += 1
                        If calibration Then
                            If .Item("Fit", i).Value = True Then
                                LB(i) = .Item("LB", i).Value
                                UB(i) = .Item("UB", i).Value
                                NumActParam += 1
                            Else
                                LB(i) = .Item("Val", i).Value
                                UB(i) = LB(i)
                            End If
                        End If

                    Case "DT50_EQ"
                        DT50ref = .Item("Val", i).Value
                        Names(i) = .Item("Param", i).Value
                        initials(i) = .Item("Val", i).Value
                        NumParam += 1
                        If calibration Then
                            If .Item("Fit", i).Value = True Then
                                LB(i) = .Item("LB", i).Value
                                UB(i) = .Item("UB", i).Value
                                NumActParam += 1
                            Else
                                LB(i) = .Item("Val", i).Value
                                UB(i) = LB(i)
                            End If
                        End If

                End Select

            Next
        End With

        ' In validation mode there is no Fit column, so the count comes from NumParamUpDown
        ' instead.
        If Not calibration Then NumActParam = Convert.ToInt32(NumParamUpDown.Value)

    End Sub

    Private Sub DataBaseButton_Click(sender As Object, e As EventArgs) Handles DataBaseButton.Click

        DataBase.Show(Me)
    End Sub

    ''' <summary>
    ''' The Fit column exists only in calibration mode.
    ''' </summary>
    Private Sub AllCheckBox_CheckedChanged(sender As Object, e As EventArgs) Handles AllCheckBox.CheckedChanged

        With ParameterDataGridView
            For i As Integer = 0 To .RowCount - 1
                .Item("Fit", i).Value = AllCheckBox.Checked
            Next
        End With

    End Sub

    ''' <summary>
    ''' Runs one bounded Nelder-Mead minimisation of ObjFunc from the current initials within LB and
    ''' UB. Weights are computed first because ObjFunc reads them, and BestObj is reset so that the
    ''' stop fallback reflects this run only. Results go into calisol: index 0 takes the solver's
    ''' result value, 1 the objective and 2 onward the parameters.
    ''' </summary>
    Public Sub NelderMeadFit()

        sbcalidetails.AppendLine(ReportHead.ToString)

        Dim indexparam(NumParam) As Integer
        Dim Stval(), bndl(), bndu() As Double
        'Matching
        For i = 0 To NumParam - 1
            indexparam(i) = FindIndex(Names(i))
        Next

        ReDim Stval(NumParam - 1)
        ReDim bndl(NumParam - 1)
        ReDim bndu(NumParam - 1)


        ' Stval, bndl and bndu follow the order of indexparam, which matches the order in which
        ' ObjFunc reads x through Names(j).
        For i = 0 To NumParam - 1
            Stval(i) = initials(indexparam(i))
            bndl(i) = LB(indexparam(i))
            bndu(i) = UB(indexparam(i))
        Next

        CalculateWeights()

        BestObj = Double.MaxValue
        solution = NelderMeadSolver.Solve(AddressOf ObjFunc, Stval, bndl, bndu)

        sbcalidetails.AppendLine("Input")
        sbcalidetails.AppendLine("Param" + Chr(9) + "Initial value" + Chr(9) + "LB" + Chr(9) + "UB")
        For i = 0 To NumParam - 1
            sbcalidetails.AppendLine(Names(indexparam(i)) + Chr(9) + Stval(i).ToString + Chr(9) + bndl(i).ToString + Chr(9) + bndu(i).ToString)
        Next

        'Output in calisol array between GUI and calculation
        calisol(0) = solution.Result

        ' GetSolutionValue(0) is read as the objective. Variables are read back as 1 to NumParam
        ' into calisol(2) to calisol(NumParam + 1). After a stop the solver ended on the
        ' Double.MinValue that ObjFunc returned, so the best point evaluated before it stands.
        calisol(1) = If(stoppen, BestObj, solution.GetSolutionValue(0)) 'function value

        For i = 2 To NumParam + 1
            calisol(i) = If(stoppen, BestX(i - 2), solution.GetValue(i - 1))
        Next

    End Sub

    ''' <summary>
    ''' Sizes the weight arrays to num_exp + 1 points and fills them in one of three ways.
    ''' Unweighted, every point counts as 1. With MeanWeight, each series gets one weight, 1 over
    ''' the square of its mean, e.g. a mean mass of 50 gives 1/2500; a mean that is not positive is
    ''' treated as 1. Otherwise each point gets 1 over its own value squared, e.g. 20 gives 1/400,
    ''' and values at or below 0.0001 get 1.
    ''' </summary>
    Public Sub CalculateWeights()

        ReDim mas_weights(num_exp)
        ReDim liq_weights(num_exp)

        If Not WeightedLeastSquares Then
            For j As Integer = 0 To num_exp
                mas_weights(j) = 1
                liq_weights(j) = 1
            Next
        Else

            If MeanWeight Then

                Dim SolStat As New Statisics(exp_mas, exp_cal_mas, num_exp + 1)

                Dim mean_exp_mas As Double = SolStat.Mean(exp_mas, num_exp + 1)
                Dim mean_exp_liq As Double = SolStat.Mean(exp_liq, num_exp + 1)

                If mean_exp_mas <= 0 Then mean_exp_mas = 1
                If mean_exp_liq <= 0 Then mean_exp_liq = 1

                ' calculate the weights according to M&L 2001 p25 middle
                For j As Integer = 0 To num_exp
                    mas_weights(j) = 1 / mean_exp_mas ^ 2
                    liq_weights(j) = 1 / mean_exp_liq ^ 2
                Next

            Else

                ' calculate the weights according to M&L 2001 p25 top
                For j As Integer = 0 To num_exp
                    If exp_mas(j) <= 0.0001 Then
                        mas_weights(j) = 1
                    Else
                        mas_weights(j) = 1 / exp_mas(j) ^ 2
                    End If

                    If exp_liq(j) <= 0.0001 Then 'liquid concentrations
                        liq_weights(j) = 1
                    Else
                        liq_weights(j) = 1 / exp_liq(j) ^ 2
                    End If

                Next

            End If
        End If

    End Sub

    ''' <summary>
    ''' Objective for NelderMeadSolver. It copies the trial vector into the model variables by
    ''' matching Names(j), runs the model and returns the weighted sum of squared differences for
    ''' the mass and liquid series. E.g. one point with weights 1, mass 10 against 8 and
    ''' concentration 2 against 1 gives 4 + 1 = 5. An x value whose name matches no case is not
    ''' used.
    ''' </summary>
    Public Function ObjFunc(ByVal x() As Double) As Object

        Dim Obj As Double = 0

        ' After a stop the model is not run. Double.MinValue lies below any real objective, and
        ' NelderMeadFit then takes BestObj and BestX instead of the solver's answer.
        If stoppen Then
            Return Double.MinValue
        End If

        'Assign x, P array to variables
        For j As Integer = 0 To NumParam - 1
            Select Case Names(j)

                Case "M_0"
                    MasIni = x(j)
                Case "M_sol"
                    MasSol = x(j)
                Case "V_sol"
                    VolLiqSol = x(j)
                Case "V_add"
                    VolLiqAdd = x(j)
                Case "cont_OC"
                    CntOm = x(j)
                Case "c_LR"
                    ConLiqRef = x(j)
                Case "ExpFre"
                    ExpFre = x(j)
                Case "KOC_EQ"
                    KomEql = x(j)
                Case "f_NEQ"
                    FacSorNeqEql = x(j)
                Case "k_des"
                    CofRatDes = x(j)
                Case "DT50_EQ"
                    DT50ref = x(j)
            End Select

        Next

        RunModel()

        For j As Integer = 0 To num_exp

            Obj += mas_weights(j) * (exp_mas(j) - exp_cal_mas(j)) ^ 2
            Obj += liq_weights(j) * (exp_liq(j) - exp_cal_liq(j)) ^ 2

        Next

        ' Clone gives BestX an array of its own, so later trial vectors passed in by the solver do
        ' not change it.
        If Obj < BestObj Then
            BestObj = Obj
            BestX = x.Clone()
        End If

        ' Counts evaluations in the text box, whose text OKButton_Click resets to 0 before the
        ' fits.
        CounterTextBox.Text = (CInt(CounterTextBox.Text) + 1).ToString
        ObjFunTextBox.Text = CStr(Obj)
        OptiProgressBar.PerformStep()

        ' Halving a full bar keeps it moving through long fits; DoEvents then lets the form
        ' repaint and receive the Stop click that sets stoppen.
        If OptiProgressBar.Value = OptiProgressBar.Maximum Then OptiProgressBar.Value = OptiProgressBar.Value / 2
        Application.DoEvents()

        Return Obj
    End Function


    Private Sub TransformButton_Click(sender As Object, e As EventArgs) Handles TransformButton.Click

        ' Loads the grid values into the shared model variables before Transformation is opened.
        EnterParamValues()
        Transformation.Show()

    End Sub

    Private Sub CheckUpdatesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CheckUpdatesToolStripMenuItem.Click

        InfoUpdate.Show()

    End Sub

    ''' <summary>
    ''' Shares the Cancel button's exit path, which ends the application.
    ''' </summary>
    Private Sub ExitToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ExitToolStripMenuItem.Click
        CancButton.PerformClick()
    End Sub

    Private Sub AboutToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AboutToolStripMenuItem.Click
        ReleaseForm.Show()
    End Sub

    Private Sub SettingsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SettingsToolStripMenuItem.Click
        Settings.Show()
    End Sub

    Private Sub StepLabel_Click(sender As Object, e As EventArgs) Handles StepLabel.Click

    End Sub

    Private Sub ExpDataPictureBox_Click(sender As Object, e As EventArgs) Handles ExpDataPictureBox.Click
        MsgBox("Please enter here the experimental data: time in days, total mass in µg of pesticide and the liquid concentration in µg/mL.", MsgBoxStyle.Information)
    End Sub

    Private Sub ParamPictureBox_Click(sender As Object, e As EventArgs) Handles ParamPictureBox.Click
        MsgBox("This table contains the system specific parameters (white cell background) and sorption specific parameters (green cell background). The default checked parameters are the suggested fitting parameters according to EFSA 2018.", MsgBoxStyle.Information)
    End Sub

    ''' <summary>
    ''' Sets a starting KOC_EQ from the other inputs as MasIni / VolLiqSol / (ConLiqRef * CntOm),
    ''' e.g. 100 / 10 / (2 * 0.02) = 250. The value is written into the Val cell of the KOC_EQ row,
    ''' which FindIndex locates because Names is indexed by grid row.
    ''' </summary>
    Private Sub InitialValueButton_Click(sender As Object, e As EventArgs) Handles InitialValueButton.Click
        EnterParamValues()
        KomEql = MasIni / VolLiqSol / (ConLiqRef * CntOm)
        ParameterDataGridView.Item("Val", FindIndex("KOC_EQ")).Value = KomEql
    End Sub

End Class

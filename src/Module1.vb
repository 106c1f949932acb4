' Global state and numerics for a two-site sorption kinetics model. In the equilibrium domain the
' substance follows Freundlich sorption and first-order transformation, and a set of
' non-equilibrium sites takes it up at a first-order exchange rate. Parameters sit in public
' module variables: function1_fvec, CalculateFunctionValue and CalJacMatrix overwrite them and
' call RunModel, which integrates by explicit Euler steps and writes daily results to cal_* and
' values at observation times to exp_cal_*. EstimateCovariance turns central-difference
' sensitivities from CalJacMatrix into standard errors. WriteReport assembles the text report from
' these arrays, MainForm's grids and the Statisics class, and PerformTtest reads the table that
' ReadtTable loads. Because all routines share these globals, each RunModel call replaces the
' previous outputs, and observation data, num_exp and exp_day must be set before any run.
Imports System.Math
Module Module1
    ''' <summary>
    ''' GetDirectoryName drops the last folder of UserAppDataPath, so the database is looked up in a
    ''' Data folder one level above the per-user application data folder; SourcePath names a file of
    ''' the same name in a Data folder beside the executable.
    ''' </summary>
    Public dbsource As String = IO.Path.GetDirectoryName(Application.UserAppDataPath) + "\Data\SorpKin.sqlite" 'Datenbank'
    Public SourcePath As String = IO.Path.GetDirectoryName(Application.ExecutablePath) + "\Data\SorpKin.sqlite"

    Public VersionDateID As Integer

    ''' <summary>
    ''' When True, WriteReport adds the fitted parameter table and, if NumActParam &gt; 0, the
    ''' standard errors, t-test probabilities and confidence intervals.
    ''' </summary>
    Public calibration As Boolean = True
    ''' <summary>
    ''' NumParam is how many entries of Names and c function1_fvec maps onto globals, and the column
    ''' count CalJacMatrix gives the Jacobians; NumActParam is subtracted as fitted parameters in
    ''' every degrees-of-freedom count.
    ''' </summary>
    Public NumParam, NumActParam As Integer
    ''' <summary>
    ''' Names and initials have eleven slots, 0 to 10; function1_fvec reads Names(i) only for i
    ''' below NumParam.
    ''' </summary>
    Public Names(10) As String 'Array with names of parameters'
    Public initials(10) As Double 'Array with initial values of parameters'

    'Variables for performing numerical simulations'
    Public NumSimulations As Integer = 0
    Public RangeFactor As Double = 0.5
    Public TotalRange As Boolean = False

    ''' <summary>
    ''' Within this module both flags only choose which text and which Chi² lines WriteReport
    ''' prints; the weights themselves arrive through mas_weights and liq_weights.
    ''' </summary>
    Public WeightedLeastSquares As Boolean = True
    Public MeanWeight As Boolean = False
    ''' <summary>
    ''' mas_weights(i) and liq_weights(i) belong to observation i of total mass and liquid
    ''' concentration; their square roots scale Jacobian rows and residuals in EstimateCovariance,
    ''' so with 101 slots num_exp can be at most 100.
    ''' </summary>
    Public mas_weights(100) As Double
    Public liq_weights(100) As Double

    'Variables for t distribution table used for calculation of significance of parameters'
    Public tTable(2000, 100) As Double

    Public solution As Microsoft.SolverFoundation.Services.INonlinearSolution

    'Variables for Jacobian matrix calculation'
    Public MasJacobian(100, 11) As Double
    ''' <summary>
    ''' MasJacobian and LiqJacobian hold the derivative of simulated total mass and liquid
    ''' concentration at each observation time with respect to each parameter; CalJacMatrix
    ''' redimensions all three to (num_exp, NumParam - 1) before filling them.
    ''' </summary>
    Public LiqJacobian(100, 11) As Double
    Public Jacobian(100, 11) As Double

    'Variables for initial values'
    Public MasIni As Double = 0
    ''' <summary>
    ''' Parameter set read by RunModel; function1_fvec, CalculateFunctionValue and CalJacMatrix
    ''' overwrite these before each run, so whatever was set last decides the next result.
    ''' </summary>
    Public MasSol As Double = 0
    Public VolLiqSol As Double = 0
    ''' <summary>
    ''' VolLiqSus is derived in RunModel as VolLiqSol + VolLiqAdd and is the liquid volume behind
    ''' the ConSus concentration.
    ''' </summary>
    Public VolLiqSus, VolLiqAdd As Double
    Public CntOm As Double = 0
    Public ConLiqRef As Double = 0
    Public ExpFre As Double = 0
    Public KomEql As Double = 0
    Public FacSorNeqEql As Double = 0
    ''' <summary>
    ''' CofRatTra is not an input: RunModel recomputes it from DT50ref at the start of every run.
    ''' </summary>
    Public CofRatDes As Double = 0
    Public CofRatTra As Double = 0

    ''' <summary>
    ''' RunModel sets CofRatTra = ArrheniusFactor(Tref) * ln 2 / DT50ref; with Tref = 20 the factor
    ''' is 1, so DT50ref = 10 gives about 0.0693 per day.
    ''' </summary>
    Public DT50ref As Double = 0
    Public Tref As Double = 20

    ''' <summary>
    ''' Derived in RunModel as CofFreEql = KomEql * CntOm and CofFreNeq = FacSorNeqEql * CofFreEql;
    ''' e.g. KomEql 100, CntOm 0.02 and FacSorNeqEql 0.5 give 2 and 1.
    ''' </summary>
    Public CofFreEql As Double
    Public CofFreNeq As Double

    'For calculations'
    Public Mas As Double = 0
    ''' <summary>
    ''' Integration state of RunModel; after a run these hold the values of its last time step.
    ''' </summary>
    Public XNeq As Double = 0
    Public ConPor As Double = 0
    Public ConSus As Double = 0
    Public XEqSus As Double = 0
    Public KdApp As Double = 0
    Public MasEql As Double = 0
    Public XEq As Double = 0
    Public epsx As Double
    Public maxits As Integer

    ''' <summary>
    ''' num_exp is the last valid index of the observation arrays, not their count: loops run 0 To
    ''' num_exp and Statisics receives num_exp + 1 points.
    ''' </summary>
    Public num_exp As Integer
    ''' <summary>
    ''' Observation times in days; RunModel consumes them in order, so they must be ascending, and
    ''' slot i of exp_mas, exp_liq and exp_kdApp belongs to the same time.
    ''' </summary>
    Public exp_time(1000) As Double
    Public exp_mas(1000) As Double
    Public exp_liq(1000) As Double, exp_kdApp(1000) As Double
    ''' <summary>
    ''' exp_cal_* receive the simulated values at observation i, filled by RunModel at the step that
    ''' reaches exp_time(i).
    ''' </summary>
    Public exp_cal_mas(1000) As Double, exp_cal_liq(1000) As Double, exp_cal_KdApp(1000) As Double

    ''' <summary>
    ''' exp_day is the simulated span in days; RunModel stores one row per day in cal_*, and
    ''' WriteReport prints rows 0 to exp_day, so it must stay within the 1001 slots.
    ''' </summary>
    Public exp_day As Integer
    Public cal_time(1000) As Double
    Public cal_mas(1000) As Double, cal_liq(1000) As Double, cal_KdApp(1000) As Double
    Public cal_XEq(1000) As Double, cal_XNeq(1000) As Double

    ''' <summary>
    ''' WriteReport prints calisol(1) as the objective value and calisol(j + 2) as the value of
    ''' parameter grid row j.
    ''' </summary>
    Public calisol(15) As Double

    Public RememberMyLastPath As String
    ''' <summary>
    ''' The running main and result windows; DataBase tells by its owner which one opened it.
    ''' </summary>
    Public m_MainForm As MainForm
    Public m_Result As Result
    '========================================================'
    'This Section contains generel functions used in the program'
    '========================================================'

    Public Function Uniform(ByVal upperbound As Double, ByVal lowerbound As Double) As Double
        ' Rnd returns a value in [0, 1), so the result lies in [lowerbound, upperbound); the upper
        ' bound is the first argument. Uniform(10, 2) computes 8 * Rnd() + 2.
        Dim height, x As Double

        height = upperbound - lowerbound
        x = height * Rnd() + lowerbound
        Uniform = x

    End Function
    ''' <summary>
    ''' Returns {index, value} of the smallest entry of Data from Startindex to Endindex, both
    ''' included, with the index stored as a Double. The strict &lt; keeps the first of equal
    ''' minima: for {3, 1, 1} over 0..2 the result is {1, 1}.
    ''' </summary>
    Public Function Minimum(ByVal Data() As Double, ByVal Startindex As Integer, ByVal Endindex As Integer) As Double()

        Dim Minimumarray(1) As Double
        Dim x, y As Double
        Dim i As Integer

        y = Data(Startindex)
        x = Startindex
        For i = Startindex To Endindex
            If Data(i) < y Then
                x = i
                y = Data(i)
            End If
        Next
        Minimumarray(0) = x
        Minimumarray(1) = y
        Minimum = Minimumarray

    End Function
    '========================================================='
    ' This section contains functions to calculate the solute transport in soil'
    '========================================================='

    'Function to calculate vector fi containing values of residuals between computed and observed data
    Public Sub function1_fvec(ByVal c() As Double, ByVal fi() As Double, ByVal obj As Object)

        ' Sets the globals named in Names(0..NumParam-1) from c, runs the model and fills fi with
        ' two signed sums of calculated minus observed values: fi(0) for total mass, fi(1) for
        ' liquid concentration, over observations 0 to num_exp. A name not listed in the Select
        ' leaves every global unchanged, and "DT50_EQ" sets DT50ref directly rather than through a
        ' rate as CalculateFunctionValue does.
        Dim i As Integer

        ' Both sums below accumulate with +=, so they must start from zero on every call.
        fi(0) = 0
        fi(1) = 0

        'Set parameter values for fitting
        For i = 0 To NumParam - 1
            Select Case Names(i)
                Case "M_0"
                    MasIni = c(i)
                Case "M_sol"
                    MasSol = c(i)
                Case "V_sol"
                    VolLiqSol = c(i)
                Case "V_add"
                    VolLiqAdd = c(i)
                Case "cont_OC"
                    CntOm = c(i)
                Case "c_LR"
                    ConLiqRef = c(i)
                Case "ExpFre"
                    ExpFre = c(i)
                Case "KOC_EQ"
                    KomEql = c(i)
                Case "f_NEQ"
                    FacSorNeqEql = c(i)
                Case "k_des"
                    CofRatDes = c(i)
                Case "DT50_EQ"
                    DT50ref = c(i)
            End Select
        Next

        ' RunModel reads the globals set just above, so it has to follow the loop.
        Call RunModel()

        ' These loops read exp_cal_* that this RunModel call has just refilled.
        For i = 0 To num_exp
            fi(0) += (exp_cal_mas(i) - exp_mas(i))
        Next

        For i = 0 To num_exp
            fi(1) += (exp_cal_liq(i) - exp_liq(i))
        Next

    End Sub

    'Primary function to calculate the fate after application, solving the set of differential equations'
    Public Sub RunModel()

        'Definition of numeric simulation parameter'
        Dim dt As Double, T_steps As Double
        ' Integrates from time 0 to exp_day with explicit Euler steps. Total mass is transformed
        ' at CofRatTra, but only the part outside the non-equilibrium sites is affected, and the
        ' non-equilibrium content XNeq relaxes at CofRatDes toward a Freundlich value of the pore
        ' concentration. Each step also derives liquid concentrations and the apparent sorption
        ' coefficient, stores one row per simulated day in cal_*, and fills exp_cal_* when the
        ' clock reaches an observation time.
        Dim tstep As Double
        Dim calstep As Integer
        Dim time As Double = 0
        Dim i_expstep As Integer
        Dim n As Integer

        ' With ArrheniusFactor(20) = 1, DT50ref = 10 gives CofRatTra = 0.693 / 10 = 0.0693;
        ' DT50ref must be non-zero.
        CofRatTra = ArrheniusFactor(Tref) * Log(2) / DT50ref
        VolLiqSus = VolLiqSol + VolLiqAdd
        CofFreEql = KomEql * CntOm
        CofFreNeq = FacSorNeqEql * CofFreEql

        'Definition of initial values'
        Mas = MasIni
        ' Every run restarts from MasIni with nothing on the non-equilibrium sites, so an earlier
        ' run affects this one only through the globals it reads.
        XNeq = 0

        dt = 0.0003
        ' The step keeps the fastest rate times the step near 0.0003 and is then cut to a whole
        ' fraction of an hour. Because CInt rounds to nearest, adding 1 makes calstep larger than
        ' 1/24/tstep, so T_steps never exceeds tstep. Example: rates 0.0693 and 0.03 give tstep =
        ' 0.00433 d, 1/24/tstep = 9.6, calstep = 11 and T_steps = 0.00379 d.
        tstep = dt / Max(CofRatTra, CofRatDes)
        calstep = CInt(1 / 24 / tstep) + 1
        T_steps = 1 / 24 / calstep

        i_expstep = 0
        n = 0

        time = 0

        ' The bounds give CInt(exp_day / T_steps) + 2 iterations, enough to pass exp_day so that
        ' day exp_day and observations at it are reached.
        For i As Integer = 0 To CInt(exp_day / T_steps) + 1

            ' MasEql is the mass in the equilibrium domain: total mass minus the per-gram
            ' non-equilibrium content XNeq times MasSol; XEq expresses it per unit of MasSol.
            MasEql = Mas - MasSol * XNeq

            XEq = MasEql / MasSol
            ' ConPor solves the Freundlich balance with the volume VolLiqSol and ConSus with the
            ' larger VolLiqSus; ConPor drives uptake on the non-equilibrium sites, while ConSus is
            ' the concentration stored and compared with measured liquid values.
            ConPor = Freundlich(MasEql, MasSol, VolLiqSol, CofFreEql, ConLiqRef, ExpFre)
            ConSus = Freundlich(MasEql, MasSol, VolLiqSus, CofFreEql, ConLiqRef, ExpFre)

            ' XEqSus is the Freundlich content in equilibrium with ConSus; KdApp adds XNeq and
            ' divides by ConSus, so it rises as the non-equilibrium sites fill.
            XEqSus = (CofFreEql * ConLiqRef * (ConSus / ConLiqRef) ^ ExpFre)
            KdApp = (XEqSus + XNeq) / ConSus
            ' Both updates use start-of-step values; the XNeq update does not read Mas, so their
            ' order does not matter. Transformation acts on Mas - MasSol * XNeq, so mass held on
            ' non-equilibrium sites is not transformed.
            Mas = Mas + T_steps * (-CofRatTra * (Mas - MasSol * XNeq))
            XNeq = XNeq + T_steps * (CofRatDes * (CofFreNeq * ConLiqRef * (ConPor / ConLiqRef) ^ ExpFre - XNeq))

            ' 1 / T_steps equals 24 * calstep, the number of steps in one day, so rows are stored
            ' at day boundaries. The stored Mas and XNeq are already advanced by this step, while
            ' ConSus, KdApp and XEq are from its start.
            If i Mod (1 / T_steps) = 0 Then
                cal_time(n) = time
                cal_mas(n) = Mas
                cal_liq(n) = ConSus
                cal_KdApp(n) = KdApp
                cal_XEq(n) = XEq
                cal_XNeq(n) = XNeq
                n += 1
            End If
            ' Each observation is matched at the first step within T_steps of its time, and
            ' i_expstep then moves on, so it is matched once. The inner check gives a directly
            ' following observation with the same time the same model values in the same step.
            If Abs(time - exp_time(i_expstep)) <= T_steps Then
                exp_cal_mas(i_expstep) = Mas
                exp_cal_liq(i_expstep) = ConSus
                exp_cal_KdApp(i_expstep) = KdApp
                i_expstep += 1
                If exp_time(i_expstep) = exp_time(i_expstep - 1) Then
                    exp_cal_mas(i_expstep) = Mas
                    exp_cal_liq(i_expstep) = ConSus
                    exp_cal_KdApp(i_expstep) = KdApp
                    i_expstep += 1
                End If
            End If
            time += T_steps
        Next

    End Sub

    'Subprogramm used for calculation of the numerical Jacobian matrix.'
    Public Sub CalculateFunctionValue(ByVal p() As Double)

        ' Runs the model with the eleven values in p (M_0, M_sol, V_sol, V_add, cont_OC, c_LR,
        ' ExpFre, KOC_EQ, f_NEQ, k_des, rate) and then restores the globals. The rate goes in as
        ' the DT50ref that RunModel turns back into it. Only the simulation output arrays, and
        ' CofRatTra until the next run, keep the effect. p needs at least 11 entries.
        Dim backup(10) As Double

        ' The backup slots follow the order of p, which is also the column order CalJacMatrix
        ' uses.
        backup(0) = MasIni
        backup(1) = MasSol
        backup(2) = VolLiqSol
        backup(3) = VolLiqAdd
        backup(4) = CntOm
        backup(5) = ConLiqRef
        backup(6) = ExpFre
        backup(7) = KomEql
        backup(8) = FacSorNeqEql
        backup(9) = CofRatDes
        backup(10) = DT50ref

        MasIni = p(0)
        MasSol = p(1)
        VolLiqSol = p(2)
        VolLiqAdd = p(3)
        CntOm = p(4)
        ConLiqRef = p(5)
        ExpFre = p(6)
        KomEql = p(7)
        FacSorNeqEql = p(8)
        CofRatDes = p(9)
        ' Example: at Tref = 20 the factor is 1, so p(10) = 0.0693 gives DT50ref = 10, and
        ' RunModel turns that back into CofRatTra = 0.0693.
        DT50ref = ArrheniusFactor(Tref) * Log(2) / p(10)

        Call RunModel()

        MasIni = backup(0)
        MasSol = backup(1)
        VolLiqSol = backup(2)
        VolLiqAdd = backup(3)
        CntOm = backup(4)
        ConLiqRef = backup(5)
        ExpFre = backup(6)
        KomEql = backup(7)
        FacSorNeqEql = backup(8)
        CofRatDes = backup(9)
        DT50ref = backup(10)

    End Sub
    ''' <summary>
    ''' Logarithm of a to base n, e.g. alog(10, 1000) = 3; for a of zero or below, a itself is
    ''' returned. The parameters are untyped, so arguments arrive as Object and are converted at run
    ''' time.
    ''' </summary>
    Public Function alog(ByVal n, ByVal a)

        alog = a

        If a > 0 Then
            alog = Math.Log(a) / Math.Log(n)
        End If

    End Function
    'this function makes a string out of a number with best presentation'
    Public Function Stil(ByVal w As Double, ByVal n As Integer) As String
        ' Formats w right-aligned in a field of 12 characters, and longer strings are left as they
        ' are. n = 0 uses the general format, and n = 2 to 6 gives that many decimals. n = -1 with
        ' positive w gives 6 decimals when |log10 w| < 5, i.e. between 1e-5 and 1e5, and
        ' "0.00E+00" otherwise. Example: Stil(3.14159, 3) is "3.142" with seven leading spaces.
        Dim s1, s2 As String

        s1 = ""

        If n = 0 Then
            s1 = Format(w, "")
        Else

            If n = -1 And w <> 0 Then
                If Math.Abs(alog(10, w)) < 5 Then
                    n = 6
                Else
                    s1 = Format(w, "0.00E+00")
                    n = Len(s1)
                    ' The scientific form is complete, so the jump skips the Select and goes
                    ' straight to the padding.
                    GoTo 10
                End If
            End If

            Select Case n
                Case 2 : s1 = Format(w, "0.00")
                Case 3 : s1 = Format(w, "0.000")
                Case 4 : s1 = Format(w, "0.0000")
                Case 5 : s1 = Format(w, "0.00000")
                Case 6 : s1 = Format(w, "0.000000")
            End Select
        End If
10:
        ' Space pads on the left, so numbers line up on their right edge in the report columns.
        If Len(s1) < 12 Then
            s2 = Space(12 - Len(s1)) + s1
        Else
            s2 = s1
        End If

        Stil = s2

    End Function

    'Function to write the report of the analysis'
    Public Function WriteReport() As System.Text.StringBuilder

        ' Builds the text report in a fixed order: header, input tables copied from MainForm's
        ' grids, and, when calibration is set, fitted parameters with uncertainty. Goodness-of-fit
        ' statistics follow for the combined and separate data sets, then
        ' measured-versus-predicted tables and the daily simulated series. It reads exp_*,
        ' exp_cal_* and cal_* as left by the last RunModel, so a run with the final parameters
        ' must come first; the uncertainty part calls EstimateCovariance, which reruns the model
        ' 23 times.
        Dim ReportBuilder As New System.Text.StringBuilder

        Dim i, j As Integer, n As Integer
        Dim DF, TDF As Integer

        'variables for statistics'
        Dim expValues(), calValues(), Time() As Double
        Dim masStatComplete As Statisics
        Dim liqStatComplete As Statisics
        Dim kdAppStatComplete As Statisics
        Dim n_data As Integer
        Dim Covariance() As Double


        '====
        ReportBuilder.AppendLine()
        ReportBuilder.AppendLine("SorpKinAnalysis - Two-site aged sorption model")
        ReportBuilder.AppendLine("Kinetic sorption analysis (Leistra et al. 2001)")
        ReportBuilder.AppendLine(StartForm.Copyright.Text)
        ReportBuilder.AppendLine()
        ReportBuilder.AppendLine()
        ReportBuilder.AppendLine("Version:" & vbTab & StartForm.Version)
        ReportBuilder.AppendLine("Date of this report:" & vbTab & Date.Today.ToString("dd/MM/yyyy") & " " & Now.ToShortTimeString)
        ReportBuilder.AppendLine()
        ReportBuilder.AppendLine("Study:" & vbTab & MainForm.StudyTextBox.Text)
        ReportBuilder.AppendLine("Description:" & vbTab & MainForm.DescrTextBox.Text)
        ReportBuilder.AppendLine()
        ReportBuilder.AppendLine()
        ReportBuilder.AppendLine("INPUT DATA")
        ReportBuilder.AppendLine()
        ReportBuilder.AppendLine()
        ReportBuilder.AppendLine(MainForm.TabPage1.Text)
        ReportBuilder.AppendLine()
        ReportBuilder.AppendLine(DGVtoString(MainForm.ExpDataDGV))
        ReportBuilder.AppendLine()
        ReportBuilder.AppendLine(MainForm.TabPage2.Text)
        ReportBuilder.AppendLine()

        ' DGVtoString skips invisible columns, so Unit and Descr are hidden only while the grid is
        ' converted and shown again right after.
        MainForm.ParameterDataGridView.Columns.Item("Unit").Visible = False
        MainForm.ParameterDataGridView.Columns.Item("Descr").Visible = False
        ReportBuilder.AppendLine(DGVtoString(MainForm.ParameterDataGridView))
        MainForm.ParameterDataGridView.Columns.Item("Unit").Visible = True
        MainForm.ParameterDataGridView.Columns.Item("Descr").Visible = True

        ReportBuilder.AppendLine()
        ReportBuilder.AppendLine()

        ReportBuilder.AppendLine()
        ReportBuilder.AppendLine("OUTPUT DATA")
        ReportBuilder.AppendLine()
        '===================================================================================

        ReDim expValues(2 * (num_exp + 1))
        ReDim calValues(2 * (num_exp + 1))
        ReDim Time(2 * (num_exp + 1))

        ' The combined set has mass observations in slots 0 to num_exp and liquid observations in
        ' slots num_exp + 1 to 2 * num_exp + 1, with the same times; num_exp = 4 gives n_data =
        ' 10. The arrays have one slot more, but only n_data are counted.
        n_data = 2 * (num_exp + 1)

        'Saving calculated values as reference values for calculating statistics'

        For i = 0 To num_exp
            Time(i) = exp_time(i)
            Time(num_exp + i + 1) = exp_time(i)
            expValues(i) = exp_mas(i)
            expValues(num_exp + i + 1) = exp_liq(i)
            calValues(i) = exp_cal_mas(i)
            calValues(num_exp + i + 1) = exp_cal_liq(i)
        Next

        ReportBuilder.AppendLine()

        ' stats is the combined set used for TDF, the Chi² without replicates and the first block
        ' of evaluation figures.
        Dim stats As New Statisics(expValues, calValues, n_data)
        stats.TimeData = Time

        ' TDF selects the tTable column in PerformTtest, so it must lie within 0 to 100.
        TDF = CInt(stats.TotalDegreeOfFreedom(NumActParam))

        If calibration = True Then

            'Writing parameter fitting result
            ReportBuilder.AppendLine("Result of parameter fitting (objective function value: " + Stil(calisol(1), 5) + ")")
            ReportBuilder.AppendLine()

            ' One line per grid row; row j prints calisol(j + 2), so the grid rows and calisol
            ' must share the same parameter order.
            ReportBuilder.AppendLine("Parameter" + Chr(9) +
                                     "    Value" + Chr(9) +
                                     "Unit" + Chr(9) +
                                     "Category" + Chr(9) +
                                     "Description")

            For j = 0 To MainForm.ParameterDataGridView.RowCount - 1

                ReportBuilder.AppendLine(MainForm.ParameterDataGridView("Param", j).Value + Chr(9) +
                                         Stil(calisol(j + 2), 3) + Chr(9) +
                                         MainForm.ParameterDataGridView("Unit", j).Value + Chr(9) +
                                         MainForm.ParameterDataGridView("Cat", j).Value + Chr(9) +
                                         MainForm.ParameterDataGridView("Descr", j).Value + Chr(9))
            Next
            ReportBuilder.AppendLine()

            If NumActParam > 0 Then

                'Writing uncertainty of parameter'
                ReportBuilder.AppendLine("Parameter uncertainty")

                'Calculating standard error of parameters'
                ' Covariance(j) is indexed by grid row, so the parameter grid rows must follow the
                ' fixed parameter order of the Jacobian columns.
                Covariance = EstimateCovariance()

                ReportBuilder.AppendLine("Parameter" + Chr(9) +
                                         "     Value" + Chr(9) +
                                         "Standard Error" + Chr(9) +
                                         "    Prob > t")

                For j = 0 To MainForm.ParameterDataGridView.RowCount - 1

                    ' Only rows ticked in the Fit column are printed, but calisol and Covariance
                    ' are still indexed by the grid row j.
                    If MainForm.ParameterDataGridView("Fit", j).Value = True Then

                        ReportBuilder.AppendLine((MainForm.ParameterDataGridView("Param", j).Value + Chr(9) +
                            Stil(calisol(j + 2), 6) + Chr(9) +
                            Stil(Covariance(j), 6) + Chr(9) +
                            Stil(PerformTtest(calisol(j + 2), Covariance(j), TDF), 6)))

                    End If
                Next
                ReportBuilder.AppendLine()

                ReportBuilder.AppendLine("Parameter" + Chr(9) +
                                             "     Value" + Chr(9) +
                                             "Lower Bound" + Chr(9) +
                                             "Upper Bound")

                For j = 0 To MainForm.ParameterDataGridView.RowCount - 1
                    If MainForm.ParameterDataGridView("Fit", j).Value = True Then

                        ' The interval is value ± 1.96 standard errors, the normal 95% quantile,
                        ' independent of TDF; value 2.0 with SE 0.1 gives 1.804 to 2.196.
                        ReportBuilder.AppendLine((MainForm.ParameterDataGridView("Param", j).Value + Chr(9) +
                            Stil(calisol(j + 2), 6) + Chr(9) +
                            Stil(calisol(j + 2) - 1.96 * Covariance(j), 6) + Chr(9) +
                            Stil(calisol(j + 2) + 1.96 * Covariance(j), 6)))
                    End If
                Next

                ReportBuilder.AppendLine()
                ReportBuilder.AppendLine("Upper and lower bounds of parameter is not taken into account in the calculation of 95% confidence intervals.")

            End If

        End If

        ReportBuilder.AppendLine()
        ReportBuilder.AppendLine()
        ReportBuilder.AppendLine("EVALUATION")
        ReportBuilder.AppendLine()
        ReportBuilder.AppendLine()
        ReportBuilder.AppendLine()

        ' Per-quantity statistics use num_exp + 1 observations each; the apparent sorption
        ' coefficient appears only here, not in the combined set.
        masStatComplete = New Statisics(exp_mas, exp_cal_mas, num_exp + 1)
        liqStatComplete = New Statisics(exp_liq, exp_cal_liq, num_exp + 1)
        kdAppStatComplete = New Statisics(exp_kdApp, exp_cal_KdApp, num_exp + 1)

        masStatComplete.TimeData = exp_time
        liqStatComplete.TimeData = exp_time
        kdAppStatComplete.TimeData = exp_time

        ' Degrees of freedom count mass and liquid observations net of their replicates, minus the
        ' fitted parameters: 10 mass and 10 liquid values with 2 replicates each and 3 fitted
        ' parameters give 8 + 8 - 3 = 13.
        DF = masStatComplete.Number - masStatComplete.NumReplicates + (liqStatComplete.Number - liqStatComplete.NumReplicates) - NumActParam

        '======================================================================================'
        ReportBuilder.AppendLine(vbTab + "Complete Data Set")
        ' No obs. shows n_data including replicates, while Deg. of Freedom is net of them.
        ReportBuilder.AppendLine("No obs." + vbTab + n_data.ToString)
        ReportBuilder.AppendLine("No act. param." + vbTab + NumActParam.ToString)
        ReportBuilder.AppendLine("Deg. of Freedom" + vbTab + DF.ToString)

        If masStatComplete.NumReplicates + liqStatComplete.NumReplicates > 0 Then
            'Calculation when replicates are existing!!!!
            Dim masStatNormalized As Statisics = masStatComplete.DeleteReplicates
            ' With replicates, Chi² is computed on the sets returned by DeleteReplicates. The loop
            ' fills both halves with masStatNormalized.Number entries, so the two reduced sets
            ' must have the same length.
            Dim liqStatNormalized As Statisics = liqStatComplete.DeleteReplicates

            Dim OneSetObsValues(masStatNormalized.Number + liqStatNormalized.Number) As Double
            Dim OneSetCalValues(masStatNormalized.Number + liqStatNormalized.Number) As Double
            Dim OneSet_Time(masStatNormalized.Number + liqStatNormalized.Number) As Double

            For i = 0 To masStatNormalized.Number - 1

                OneSet_Time(i) = masStatNormalized.TimeData(i)
                OneSet_Time(masStatNormalized.Number + i) = liqStatNormalized.TimeData(i)
                OneSetObsValues(i) = masStatNormalized.Observed(i)
                OneSetObsValues(masStatNormalized.Number + i) = liqStatNormalized.Observed(i)
                OneSetCalValues(i) = masStatNormalized.Calculated(i)
                OneSetCalValues(masStatNormalized.Number + i) = liqStatNormalized.Calculated(i)

            Next

            Dim OneSetStatistics As New Statisics(OneSetObsValues, OneSetCalValues, 2 * masStatNormalized.Number)
            OneSetStatistics.TimeData = OneSet_Time

            ' Chi² gets the same DF whether or not replicates were removed; the weighted variant
            ' is printed only when WeightedLeastSquares is True.
            ReportBuilder.AppendLine("Model error (Chi²)" + vbTab + OneSetStatistics.ChiSquareModelError(DF).ToString("0.000000"))
            If WeightedLeastSquares = True Then
                ReportBuilder.AppendLine("Weighted ME (Chi²)" + vbTab + OneSetStatistics.WeightedChiSquareModelError(DF).ToString("0.000000"))
            End If

        Else
            ' Without replicates the combined set built earlier is used directly.
            ReportBuilder.AppendLine("Model error (Chi²)" + vbTab + stats.ChiSquareModelError(DF).ToString("0.000000"))
            If WeightedLeastSquares = True Then
                ReportBuilder.AppendLine("Weighted ME (Chi²)" + vbTab + stats.WeightedChiSquareModelError(DF).ToString("0.000000"))
            End If
        End If
        '=====================================================

        ReportBuilder.AppendLine("Coeff. of Det. (R²)" + vbTab + stats.RSquare.ToString("0.000000"))
        ' R², efficiency, deviations, SRMSE and STE always use the full combined set, replicates
        ' included.
        ReportBuilder.AppendLine("Model efficiency" + vbTab + stats.ModelEfficiency.ToString("0.000000"))
        ReportBuilder.AppendLine("Abs. deviation" + vbTab + stats.AbsoluteDeviation(stats.Observed, stats.Calculated, stats.Number).ToString("0.000000"))
        ReportBuilder.AppendLine("Quadr. deviation" + vbTab + stats.QuadraticDeviation(stats.Observed, stats.Calculated, stats.Number).ToString("0.000000"))
        ReportBuilder.AppendLine("SRMSE" + vbTab + stats.ScaledRootMeanSquaredError.ToString("0.000000"))
        ReportBuilder.AppendLine("STE" + vbTab + stats.ScaledTotalError.ToString("0.000000"))
        ReportBuilder.AppendLine()
        ReportBuilder.AppendLine()

        ReportBuilder.AppendLine()
        ReportBuilder.AppendLine()

        ReportBuilder.AppendLine(vbTab + "Total mass (µg)" + vbTab + "Conc liq. phase (µg/mL)")
        ReportBuilder.AppendLine("No obs." + vbTab + masStatComplete.Number.ToString + vbTab + liqStatComplete.Number.ToString)
        ReportBuilder.AppendLine("Coeff. of Det. (R²)" + vbTab + masStatComplete.RSquare.ToString("0.000000") + vbTab + liqStatComplete.RSquare.ToString("0.000000"))
        ReportBuilder.AppendLine("Model efficiency" + vbTab + masStatComplete.ModelEfficiency.ToString("0.000000") + vbTab + liqStatComplete.ModelEfficiency.ToString("0.000000"))
        ReportBuilder.AppendLine("Abs. deviation" + vbTab + masStatComplete.AbsoluteDeviation(masStatComplete.Observed, masStatComplete.Calculated, masStatComplete.Number).ToString("0.000000") +
                                 vbTab + liqStatComplete.AbsoluteDeviation(liqStatComplete.Observed, liqStatComplete.Calculated, liqStatComplete.Number).ToString("0.000000"))
        ReportBuilder.AppendLine("Quadr. deviation" + vbTab + masStatComplete.QuadraticDeviation(masStatComplete.Observed, masStatComplete.Calculated, masStatComplete.Number).ToString("0.000000") +
                                 vbTab + liqStatComplete.QuadraticDeviation(liqStatComplete.Observed, liqStatComplete.Calculated, liqStatComplete.Number).ToString("0.000000"))
        ReportBuilder.AppendLine("SRMSE" + vbTab + masStatComplete.ScaledRootMeanSquaredError.ToString("0.000000") + vbTab + liqStatComplete.ScaledRootMeanSquaredError.ToString("0.000000"))
        ReportBuilder.AppendLine("STE" + vbTab + masStatComplete.ScaledTotalError.ToString("0.000000") + vbTab + liqStatComplete.ScaledTotalError.ToString("0.000000"))
        ReportBuilder.AppendLine()
        ReportBuilder.AppendLine()
        ReportBuilder.AppendLine(vbTab + "App. sorp. coeff. (mL/g)")
        ReportBuilder.AppendLine("No obs." + vbTab + kdAppStatComplete.Number.ToString)
        ReportBuilder.AppendLine("Coeff. of Det. (R²)" + vbTab + kdAppStatComplete.RSquare.ToString("0.000000"))
        ReportBuilder.AppendLine("Model efficiency" + vbTab + kdAppStatComplete.ModelEfficiency.ToString("0.000000"))
        ReportBuilder.AppendLine("Abs. deviation" + vbTab + kdAppStatComplete.AbsoluteDeviation(kdAppStatComplete.Observed, kdAppStatComplete.Calculated, kdAppStatComplete.Number).ToString("0.000000"))
        ReportBuilder.AppendLine("Quadr. deviation" + vbTab + kdAppStatComplete.QuadraticDeviation(kdAppStatComplete.Observed, kdAppStatComplete.Calculated, kdAppStatComplete.Number).ToString("0.000000"))
        ReportBuilder.AppendLine("SRMSE" + vbTab + kdAppStatComplete.ScaledRootMeanSquaredError.ToString("0.000000"))
        ReportBuilder.AppendLine("STE" + vbTab + kdAppStatComplete.ScaledTotalError.ToString("0.000000"))

        'MEASURED VERSUS PREDICTED VALUES
        '============================

        ReportBuilder.AppendLine()
        ' Data rows below end with Chr(13) alone, while AppendLine ends lines with
        ' Environment.NewLine, so the two line endings are mixed in the text.
        ReportBuilder.AppendLine()
        ReportBuilder.AppendLine("MEASURED VERSUS PREDICTED VALUES (%)")
        ReportBuilder.AppendLine()
        ReportBuilder.AppendLine("Total mass (µg)")
        ReportBuilder.AppendLine()
        ReportBuilder.Append("       Time" + vbTab + "     Measured" + vbTab + "     Predicted" + vbTab + "     Residuals")
        ' The Weight column is added only when parameters were fitted, matching the optional cell
        ' in each row below.
        If NumActParam > 0 Then
            ReportBuilder.Append(vbTab + "Weight")
        End If
        ReportBuilder.Append(Chr(13))
        ' Rows 0 to RowCount - 2 are printed, one fewer than the grid's row count, with values
        ' taken from the arrays at the same index; grid and arrays must therefore be in the same
        ' order. Residuals are measured minus predicted, the opposite sign of fi in
        ' function1_fvec.
        For n = 0 To MainForm.ExpDataDGV.RowCount - 2
            ReportBuilder.Append(Stil(exp_time(n), 3) + vbTab + Stil(exp_mas(n), 6) + vbTab + Stil(exp_cal_mas(n), 6) + vbTab + Stil(exp_mas(n) - exp_cal_mas(n), 6))
            If NumActParam > 0 Then
                ReportBuilder.Append(vbTab + Stil(mas_weights(n), 5))
            End If
            ReportBuilder.Append(Chr(13))
        Next

        ReportBuilder.AppendLine()
        ReportBuilder.AppendLine()
        ReportBuilder.AppendLine()
        ReportBuilder.AppendLine("Conc liq. phase (µg/mL)")
        ReportBuilder.AppendLine()
        ReportBuilder.Append("       Time" + vbTab + "     Measured" + vbTab + "     Predicted" + vbTab + "     Residuals")
        If NumActParam > 0 Then
            ReportBuilder.Append(vbTab + "Weight")
        End If
        ReportBuilder.Append(Chr(13))

        For n = 0 To MainForm.ExpDataDGV.RowCount - 2
            ReportBuilder.Append(Stil(exp_time(n), 3) + vbTab + Stil(exp_liq(n), 6) + vbTab + Stil(exp_cal_liq(n), 6) + vbTab + Stil(exp_liq(n) - exp_cal_liq(n), 6))
            If NumActParam > 0 Then
                ReportBuilder.Append(vbTab + Stil(liq_weights(n), 5))
            End If
            ReportBuilder.Append(Chr(13))
        Next

        ReportBuilder.AppendLine()
        ReportBuilder.AppendLine()
        ReportBuilder.AppendLine()
        ReportBuilder.AppendLine("App. sorp. coeff. (mL/g)")
        ReportBuilder.AppendLine()
        ReportBuilder.Append("       Time" + vbTab + "     Measured" + vbTab + "     Predicted" + vbTab + "     Residuals")
        If NumActParam > 0 Then
            ReportBuilder.Append(vbTab + "Weight")
        End If
        ReportBuilder.Append(Chr(13))

        For n = 0 To MainForm.ExpDataDGV.RowCount - 2
            ReportBuilder.Append(Stil(exp_time(n), 6) + vbTab + Stil(exp_kdApp(n), 6) + vbTab + Stil(exp_cal_KdApp(n), 6) + vbTab + Stil(exp_kdApp(n) - exp_cal_KdApp(n), 6))
            If NumActParam > 0 Then
                ReportBuilder.Append(vbTab + Stil(liq_weights(n), 5))
            End If
            ReportBuilder.Append(Chr(13))
        Next

        ReportBuilder.AppendLine()
        ReportBuilder.AppendLine()
        ReportBuilder.AppendLine()
        ReportBuilder.AppendLine("Time (days)" + vbTab + "Total mass (µg)" + vbTab + "Conc liq. phase (µg/mL)" + vbTab + "App. sorp. coeff. (mL/g)")


        ' One row per simulated day from cal_*, day 0 through exp_day, as stored by RunModel at
        ' each day boundary.
        For n = 0 To exp_day
            ReportBuilder.AppendLine(Stil(cal_time(n), 6) + vbTab + Stil(cal_mas(n), 6) + vbTab + Stil(cal_liq(n), 6) + vbTab + Stil(cal_KdApp(n), 6))
        Next

        ReportBuilder.AppendLine()
        ReportBuilder.AppendLine()
        ReportBuilder.AppendLine("Sorption trends")
        ReportBuilder.AppendLine("XEq = content sorbed at equilibrium sites in µg/g")
        ReportBuilder.AppendLine("XNeq = content sorbed at non-equilibrium sites in µg/g")
        ReportBuilder.AppendLine()
        ReportBuilder.AppendLine("       Time (days)" + vbTab + "     Xeq (µg/g)" + vbTab + "     Xneq (µg/g)")
        ' XEq and XNeq come from the same daily rows, so each line matches the time printed in the
        ' table above.
        For n = 0 To exp_day
            ReportBuilder.AppendLine(Stil(cal_time(n), 6) + vbTab + Stil(cal_XEq(n), 6) + vbTab + Stil(cal_XNeq(n), 6))
        Next

        ReportBuilder.AppendLine()
        ReportBuilder.AppendLine()
        ReportBuilder.AppendLine()

        ' The closing notes depend only on NumActParam > 0 and on the WeightedLeastSquares and
        ' MeanWeight flags.
        If NumActParam > 0 Then

            ReportBuilder.AppendLine()
            If WeightedLeastSquares = True Then
                ReportBuilder.AppendLine("The objective function is based on weighted least squares of observed data and by model predicted data.")
                If MeanWeight = True Then
                    ReportBuilder.AppendLine("The weight for each data point is equal to (1/mean)² of the respective observation data.")
                Else
                    ReportBuilder.AppendLine("The weight for each data point is equal to (1/observation)².")
                End If
            Else
                ReportBuilder.AppendLine("The objective function is an ordinary least square function based on the quadratic deviations of observed data and by model predicted data. No weights are used.")
            End If
            ReportBuilder.AppendLine()
            ReportBuilder.AppendLine("The objective function is based on observed mass of substance in soil and observed concentration of substance in liquid phase. The apparent sorption coefficient is calculated for each measurement. However, it is not used in optimization.")
            ReportBuilder.AppendLine("The calibration was done using the Nelder Mead solver by Microsoft Solver Foundation. The implementation of the solver implements the method described in Nelder, J.A. and Mead, R., ""A Simplex Method for Function Minimization"", Computer Journal 7 (4): 308-313 (Jan., 1965) with the modifications described in Lee, D. and Wiswall, M., ""A Parallel Implementation of the Simplex Function Minimization Routine"". ")

        End If

        Return ReportBuilder
    End Function

    'Three functions to prepare the string for the report file'
    Public Function Runden(ByVal Val As Double) As Double

        ' Values whose remainder modulo 10 exceeds 1 are rounded to an integer, e.g. 21.3 gives
        ' 21. Others are rounded to two significant figures, e.g. 0.0456 gives 3 decimals and
        ' 0.046. The decimals are limited to 0..15. A negative value is rounded as its magnitude
        ' and keeps its sign.
        Dim anz As Integer

        ' Mod keeps the sign of Val, so any negative value fails the first test and reaches the
        ' recursion through the last branch. CInt rounds halves to even, so 22.5 gives 22.
        If (Val Mod 10) > 1 Then
            Val = CInt(Val)
            Return Val
        ElseIf Val = 0 Then
            Return 0
        Else
            If Val < 0 Then Return -Runden(-Val)
            ' Math.Round accepts only 0 to 15 digits, hence the clamps: 1e-20 gives anz = 21,
            ' which is cut to 15 and rounds to 0, and 50000.5 gives anz = -3, which is raised to
            ' 0.
            anz = CInt(((-Math.Floor(Math.Log10(Val))) + 1))
            If anz < 0 Then anz = 0
            If anz > 15 Then anz = 15
            Val = Math.Round(Val, anz)
            Return Val
        End If


    End Function
    ''' <summary>
    ''' Returns the visible columns as tab-separated text: a header line of HeaderText values, then
    ''' one line per grid row, every line ending with vbCr. A cell whose value is Nothing
    ''' contributes neither text nor tab.
    ''' </summary>
    Public Function DGVtoString(ByVal DGV As DataGridView) As String

        Dim tableString As String
        Dim i, j As Integer
        tableString = ""

        With DGV
            For i = 0 To .ColumnCount - 1
                If .Columns(i).Visible = True Then
                    tableString += .Columns(i).HeaderText.ToString() + vbTab
                End If

            Next
            tableString += vbCr
            For j = 0 To .Rows.Count - 1
                For i = 0 To .ColumnCount - 1
                    If .Columns(i).Visible = True Then
                        If .Item(i, j).Value Is Nothing Then
                        Else
                            tableString += .Item(i, j).Value.ToString() + vbTab
                        End If
                    End If
                Next
                tableString += vbCr
            Next
        End With

        Return tableString
    End Function

    '===============================================================
    Public Function DTx(ByVal x As Integer, ByVal k_deg As Double) As Double
        ' Time for x percent to dissipate under first-order decline at rate k_deg: ln(100 / (100 -
        ' x)) / k_deg. Example: x = 50 and k_deg = 0.0693 give ln 2 / 0.0693 = 10; x must stay
        ' below 100 and k_deg non-zero.
        Dim rest As Double
        rest = 100 - x

        DTx = Math.Log(100 / rest) / k_deg
    End Function

    ''' <summary>
    ''' Solves the balance Mas = VolLiq * C + MasSol * Kd(C) * C for the liquid concentration C by
    ''' fixed-point iteration from ConLiqRef, with Kd(C) = CofFreEql * (C / ConLiqRef)^(ExpFre - 1).
    ''' With ExpFre = 1, Kd is constant, so the second pass confirms the first: Mas 100, MasSol 10,
    ''' VolLiq 50 and CofFreEql 5 give C = 100 / (50 + 50) = 1.
    ''' </summary>
    Public Function Freundlich(ByVal Mas As Double, ByVal MasSol As Double, ByVal VolLiq As Double, ByVal CofFreEql As Double, ByVal ConLiqRef As Double, ByVal ExpFre As Double) As Double

        Dim accurate As Double = 1.0E-04                 'Zug. Genauigkeit"
        Dim guess As Double
        Dim KdGuess As Double
        Dim previousGuess As Double

        guess = ConLiqRef
        ' previousGuess starts at 0, so the loop runs at least once unless the start guess is
        ' zero, in which case 0 is returned at once. It stops when the relative change is at most
        ' 1e-4.
        Do Until (Abs(guess - previousGuess) <= accurate * Abs(guess))
            previousGuess = guess
            ' The floor of 1e-30 keeps the power finite when the guess reaches 0 and ExpFre < 1,
            ' where 0 raised to a negative power would be infinite.
            KdGuess = CofFreEql * ConLiqRef ^ (1 - ExpFre) * (Math.Max(guess, 1.0E-30) ^ (ExpFre - 1))
            guess = Mas / (VolLiq + MasSol * KdGuess)
        Loop

        Return guess

    End Function
    Public Function ReplaceSpaces(ByVal a As String) As String

        Return a.Replace(" ", "")

    End Function
    Public Function ReplaceDots(ByVal a As String) As String

        Return a.Replace(".", "")

    End Function

    'Visual changes by extra functions to store room
    Public Sub DesignDataGridView(ByVal DGV As DataGridView)

        ' Sets Arial 10 regular on the column headers and on each column's default cell style,
        ' creating a new Font for every column.
        With DGV

            .ColumnHeadersDefaultCellStyle.Font = New Font("Arial", 10, FontStyle.Regular)

            For i As Integer = 0 To .ColumnCount - 1

                .Columns(i).DefaultCellStyle.Font = New Font("Arial", 10, FontStyle.Regular)

            Next

        End With

    End Sub
    ''' <summary>
    ''' Colours items alternately: the first, third and later odd items counting from 1 get white
    ''' text on RGB(0, 146, 116), the others black on white, and sub-items get the same colours.
    ''' BeginUpdate and EndUpdate make the list repaint once. Sub-item colours show only when the
    ''' item's UseItemStyleForSubItems is False.
    ''' </summary>
    Public Sub DesignListview(ByVal LSV As ListView)

        LSV.BeginUpdate()

        With LSV.Items

            For i As Integer = 1 To .Count

                Dim b1 As Color = Color.FromArgb(0, 146, 116)
                Dim f1 As Color = Color.White

                If i Mod 2 = 0 Then
                    b1 = Color.White
                    f1 = Color.Black
                End If

                With .Item(i - 1)

                    .BackColor = b1
                    .ForeColor = f1

                    For j As Integer = 0 To .SubItems.Count - 1

                        .SubItems(j).BackColor = b1
                        .SubItems(j).ForeColor = f1

                    Next

                End With

            Next

        End With

        LSV.EndUpdate()

    End Sub
    'Function to perform t distribution test of significance of parameters'
    Public Function PerformTtest(ByVal Paramval As Double, ByVal SE As Double, ByVal DF As Integer) As Double


        ' Looks up the tabulated value for t = Paramval / SE in column DF of tTable, interpolating
        ' linearly between rows 0.01 apart in t. A t of 20 or more uses row 2000, and a t of 0 or
        ' below returns -9 as a marker rather than a probability. ReadtTable must have run first,
        ' and DF must lie within 0 to 100.
        Dim Prob1, Prob2, Prob As Double
        Dim tValue As Double
        Prob = 0

        Prob1 = 0
        Prob2 = 0

        tValue = Paramval / SE
        If tValue < 20 And tValue > 0 Then
            ' Int takes the row at or below t, and the rest of t * 100 weighs the next row.
            ' Example: t = 2.347 reads rows 234 and 235 and takes 0.7 of the step between them.
            Prob1 = tTable(Int(tValue * 100), DF)
            Prob2 = tTable(Int(tValue * 100) + 1, DF)
            Prob = Prob1 + (Prob2 - Prob1) * (tValue * 100 - Int(tValue * 100))

        Else
            If tValue > 0 Then
                Prob = tTable(2000, DF)
            End If
            If tValue <= 0 Then
                Prob = -9
            End If

        End If

        PerformTtest = Prob

    End Function
    'Function to calculate the temperature dependency of parameters
    Public Function ArrheniusFactor(ByVal TRef As Double) As Double

        ' Returns exp(-(Ea / R) * (1/293.15 - 1/T)) with Ea = 54 kJ/mol and T = TRef + 273.15, so
        ' the factor is exactly 1 at 20 °C. TRef is passed ByVal, so adding 273.15 leaves the
        ' caller's value unchanged.
        Dim Ea As Double = 54                           'in kJ
        Dim T1 As Double = 293.15                       'in Kelvin
        TRef += 273.15
        Dim R As Double = 8.31432                       'in J (mol K)

        ArrheniusFactor = Math.Exp(-(Ea * 1000 / R) * ((1 / T1) - (1 / TRef)))

    End Function

    'Other numerical functions'
    '=========================
    Public Function InverseMatrix(ByVal Matrix(,) As Double, ByVal dimMatrix As Integer)

        ' Inverts a dimMatrix by dimMatrix matrix by Gauss-Jordan elimination on [Matrix | I]:
        ' forward elimination with a row swap for a zero pivot, back elimination, then division by
        ' the diagonal. A zero product of pivots returns the all-zero matrix. Example: [[2, 1],
        ' [1, 1]] has pivots 2 and 0.5 and gives [[1, -1], [-1, 2]]. No return type is declared,
        ' so the Double(,) comes back as Object.
        Dim MatrixResult(dimMatrix - 1, dimMatrix - 1) As Double
        Dim Value As Double = 0
        Dim PivotProduct As Double = 0
        Dim MatrixX(dimMatrix - 1, 2 * dimMatrix - 1) As Double

        For i As Integer = 0 To (dimMatrix - 1)

            For j As Integer = 0 To (dimMatrix - 1)
                MatrixX(i, j) = Matrix(i, j)
            Next
            For j As Integer = dimMatrix To (2 * dimMatrix - 1)
                If i = j - dimMatrix Then
                    MatrixX(i, j) = 1
                Else
                    MatrixX(i, j) = 0
                End If
            Next
        Next

        For i As Integer = 0 To dimMatrix - 1

            ' A zero pivot is replaced by the first row below with a non-zero entry in that
            ' column; the swap covers the full augmented width, identity half included.
            If MatrixX(i, i) = 0 Then
                For j As Integer = (i + 1) To (dimMatrix - 1)
                    If MatrixX(j, i) <> 0 Then
                        SwapLine(MatrixX, (2 * dimMatrix - 1), i, j)
                        Exit For
                    End If
                Next

            End If

            For j As Integer = (i + 1) To (dimMatrix - 1)
                ' Value is the multiple of the pivot row that clears row j in column i; columns
                ' left of i are already zero and are skipped.
                Value = MatrixX(j, i) / MatrixX(i, i)    'Multiplikator'
                For k As Integer = i To (2 * dimMatrix - 1)
                    MatrixX(j, k) = MatrixX(j, k) - Value * MatrixX(i, k)
                Next k
            Next j
        Next

        ' The diagonal product of the triangular matrix equals the determinant up to the sign of
        ' the swaps, so zero marks a singular matrix.
        PivotProduct = 1
        For i As Integer = 0 To (dimMatrix - 1)
            PivotProduct = PivotProduct * MatrixX(i, i)
        Next

        If PivotProduct = 0 Then
            Return (MatrixResult)
        Else

            ' Back elimination clears the entries above each pivot, last column first, leaving
            ' only the diagonal in the left half.
            For i As Integer = (dimMatrix - 1) To 1 Step (-1)   'Umwandlung von oben gefüllter Dreiecksmatrix zu 1er-Matrix'
                For j As Integer = (i - 1) To 0 Step (-1)
                    Value = MatrixX(j, i) / MatrixX(i, i)        'Multiplikator'
                    For k As Integer = i To (2 * dimMatrix - 1)
                        MatrixX(j, k) = MatrixX(j, k) - Value * MatrixX(i, k)
                    Next k
                Next j
            Next i

            Dim Ausgleich As Double = 0

            ' Dividing each row by its diagonal entry turns the left half into I, so the right
            ' half is the inverse.
            For i As Integer = 0 To (dimMatrix - 1)
                Ausgleich = MatrixX(i, i)
                For j As Integer = 0 To (dimMatrix - 1)
                    MatrixResult(i, j) = MatrixX(i, j + dimMatrix) / Ausgleich
                Next
            Next

        End If

        Return (MatrixResult)
    End Function

    ''' <summary>
    ''' Exchanges rows lineA and lineB in columns 0 to ColLength inclusive, so ColLength is the last
    ''' column index, not a count. Arrays are references, so the caller's matrix changes even though
    ''' it is passed ByVal.
    ''' </summary>
    Public Sub SwapLine(ByVal Matrix(,) As Double, ByVal ColLength As Integer, ByVal lineA As Integer, ByVal lineB As Integer)

        Dim Value As Double = 0

        For i As Integer = 0 To ColLength
            Value = Matrix(lineA, i)
            Matrix(lineA, i) = Matrix(lineB, i)
            Matrix(lineB, i) = Value
        Next
    End Sub

    ''' <summary>
    ''' Loads t-Table.txt from a Statistics folder beside the executable into tTable. The first line
    ''' is skipped; file line i, counting the skipped line as 0, fills row i, and its tab-separated
    ''' fields fill columns 0, 1, 2 and so on. CDbl parses with the current culture, and more than
    ''' 2000 data lines or 101 fields would exceed tTable's bounds.
    ''' </summary>
    Public Sub ReadtTable()

        Dim myStreamReader As System.IO.StreamReader
        Dim tTablePath As String

        tTablePath = System.IO.Path.GetDirectoryName(Application.ExecutablePath) + "\Statistics\t-Table.txt"
        myStreamReader = New System.IO.StreamReader(tTablePath)

        Dim tmp As String = ""
        Dim tLine As String
        Dim tArray As New ArrayList

        Do
            tmp = myStreamReader.ReadLine()
            If Not (tmp Is Nothing) Then
                tArray.Add(tmp)

            End If
        Loop Until tmp Is Nothing
        myStreamReader.Close()

        ' Starting at 1 skips the first line and leaves row 0 of tTable untouched.
        For i As Integer = 1 To tArray.Count - 1

            tLine = tArray(i)
            Dim tValues As String() = tLine.Split(New Char() {vbTab})
            For j As Integer = 0 To tValues.Length - 1
                tTable(i, j) = CDbl(tValues(j))
            Next
        Next

    End Sub
    '============================================================================'
    'THE FOLLOWING FUNCTIONS ARE ONLY USED FOR CALIBRATION OF PARAMETERS'
    '============================================================================'

    'Calculates Jacobian matrix'
    Public Sub CalJacMatrix()

        ' Builds sensitivities by central differences for eleven parameters in fixed column order:
        ' M_0, M_sol, V_sol, V_add, cont_OC, c_LR, ExpFre, KOC_EQ, f_NEQ, k_des and DT50ref. Each
        ' is moved by ±0.1% of its current value and the model is run at both values before it is
        ' restored. For every observation, (f+ - f-) / (2 * deltaX) is stored. Columns 0 to 10 are
        ' always written, so NumParam must be 11, and each parameter must be non-zero because
        ' deltaX scales with it.
        Dim BaseValue, deltaX As Double, i As Integer, n As Integer
        ' matarray(i, q, s) uses q = 0 for total mass and 1 for liquid concentration, and s = 0
        ' for the lowered and 1 for the raised run; every parameter block reuses it.
        Dim matarray(num_exp, 1, 1) As Double

        ReDim MasJacobian(num_exp, NumParam - 1)
        ReDim LiqJacobian(num_exp, NumParam - 1)
        ReDim Jacobian(num_exp, NumParam - 1)

        'M_0
        BaseValue = MasIni
        ' Example: MasIni = 100 gives deltaX = 0.1, runs at 99.9 and 100.1, and divides the
        ' difference by 0.2. The blocks below repeat this pattern, each restoring its parameter
        ' before the next one starts.
        deltaX = 0.001 * BaseValue
        MasIni = BaseValue - deltaX
        Call RunModel()

        For i = 0 To num_exp
            matarray(i, 0, 0) = exp_cal_mas(i)
            matarray(i, 1, 0) = exp_cal_liq(i)
        Next
        MasIni = BaseValue + deltaX
        Call RunModel()
        For i = 0 To num_exp
            matarray(i, 0, 1) = exp_cal_mas(i)
            matarray(i, 1, 1) = exp_cal_liq(i)
        Next
        MasIni = BaseValue
        For i = 0 To num_exp
            MasJacobian(i, 0) = (matarray(i, 0, 1) - matarray(i, 0, 0)) / (2 * deltaX)
            LiqJacobian(i, 0) = (matarray(i, 1, 1) - matarray(i, 1, 0)) / (2 * deltaX)
        Next

        'MAS SOL
        BaseValue = MasSol
        deltaX = 0.001 * BaseValue
        MasSol = BaseValue - deltaX
        Call RunModel()
        For i = 0 To num_exp

            matarray(i, 0, 0) = exp_cal_mas(i)
            matarray(i, 1, 0) = exp_cal_liq(i)
        Next
        MasSol = BaseValue + deltaX
        Call RunModel()
        For i = 0 To num_exp

            matarray(i, 0, 1) = exp_cal_mas(i)
            matarray(i, 1, 1) = exp_cal_liq(i)
        Next
        MasSol = BaseValue
        For i = 0 To num_exp
            MasJacobian(i, 1) = (matarray(i, 0, 1) - matarray(i, 0, 0)) / (2 * deltaX)
            LiqJacobian(i, 1) = (matarray(i, 1, 1) - matarray(i, 1, 0)) / (2 * deltaX)
        Next

        'VOL LIQ SOL
        BaseValue = VolLiqSol
        deltaX = 0.001 * BaseValue
        VolLiqSol = BaseValue - deltaX
        Call RunModel()
        For i = 0 To num_exp

            matarray(i, 0, 0) = exp_cal_mas(i)
            matarray(i, 1, 0) = exp_cal_liq(i)
        Next
        VolLiqSol = BaseValue + deltaX
        Call RunModel()
        For i = 0 To num_exp

            matarray(i, 0, 1) = exp_cal_mas(i)
            matarray(i, 1, 1) = exp_cal_liq(i)
        Next
        VolLiqSol = BaseValue
        For i = 0 To num_exp
            MasJacobian(i, 2) = (matarray(i, 0, 1) - matarray(i, 0, 0)) / (2 * deltaX)
            LiqJacobian(i, 2) = (matarray(i, 1, 1) - matarray(i, 1, 0)) / (2 * deltaX)
        Next

        'VOL LIQ ADD
        BaseValue = VolLiqAdd
        deltaX = 0.001 * BaseValue
        VolLiqAdd = BaseValue - deltaX
        Call RunModel()
        For i = 0 To num_exp

            matarray(i, 0, 0) = exp_cal_mas(i)
            matarray(i, 1, 0) = exp_cal_liq(i)
        Next
        VolLiqAdd = BaseValue + deltaX
        Call RunModel()
        For i = 0 To num_exp

            matarray(i, 0, 1) = exp_cal_mas(i)
            matarray(i, 1, 1) = exp_cal_liq(i)
        Next
        VolLiqAdd = BaseValue
        For i = 0 To num_exp
            MasJacobian(i, 3) = (matarray(i, 0, 1) - matarray(i, 0, 0)) / (2 * deltaX)
            LiqJacobian(i, 3) = (matarray(i, 1, 1) - matarray(i, 1, 0)) / (2 * deltaX)

        Next

        'cont_OC
        BaseValue = CntOm
        deltaX = 0.001 * BaseValue
        CntOm = BaseValue - deltaX
        Call RunModel()
        For i = 0 To num_exp

            matarray(i, 0, 0) = exp_cal_mas(i)
            matarray(i, 1, 0) = exp_cal_liq(i)
        Next
        CntOm = BaseValue + deltaX
        Call RunModel()
        For i = 0 To num_exp

            matarray(i, 0, 1) = exp_cal_mas(i)
            matarray(i, 1, 1) = exp_cal_liq(i)
        Next
        Call RunModel()
        CntOm = BaseValue
        For i = 0 To num_exp
            MasJacobian(i, 4) = (matarray(i, 0, 1) - matarray(i, 0, 0)) / (2 * deltaX)
            LiqJacobian(i, 4) = (matarray(i, 1, 1) - matarray(i, 1, 0)) / (2 * deltaX)
        Next

        'c_LR
        BaseValue = ConLiqRef
        deltaX = 0.001 * BaseValue
        ConLiqRef = BaseValue - deltaX
        Call RunModel()
        For i = 0 To num_exp

            matarray(i, 0, 0) = exp_cal_mas(i)
            matarray(i, 1, 0) = exp_cal_liq(i)
        Next
        ConLiqRef = BaseValue + deltaX
        Call RunModel()
        For i = 0 To num_exp

            matarray(i, 0, 1) = exp_cal_mas(i)
            matarray(i, 1, 1) = exp_cal_liq(i)
        Next
        ConLiqRef = BaseValue
        For i = 0 To num_exp
            MasJacobian(i, 5) = (matarray(i, 0, 1) - matarray(i, 0, 0)) / (2 * deltaX)
            LiqJacobian(i, 5) = (matarray(i, 1, 1) - matarray(i, 1, 0)) / (2 * deltaX)

        Next

        'ExpFre
        BaseValue = ExpFre
        deltaX = 0.001 * BaseValue
        ExpFre = BaseValue - deltaX
        Call RunModel()
        For i = 0 To num_exp

            matarray(i, 0, 0) = exp_cal_mas(i)
            matarray(i, 1, 0) = exp_cal_liq(i)
        Next
        ExpFre = BaseValue + deltaX
        Call RunModel()
        For i = 0 To num_exp

            matarray(i, 0, 1) = exp_cal_mas(i)
            matarray(i, 1, 1) = exp_cal_liq(i)
        Next
        ExpFre = BaseValue
        For i = 0 To num_exp
            MasJacobian(i, 6) = (matarray(i, 0, 1) - matarray(i, 0, 0)) / (2 * deltaX)
            LiqJacobian(i, 6) = (matarray(i, 1, 1) - matarray(i, 1, 0)) / (2 * deltaX)
        Next

        'KOC_EQ
        BaseValue = KomEql
        deltaX = 0.001 * BaseValue
        KomEql = BaseValue - deltaX
        Call RunModel()
        For i = 0 To num_exp

            matarray(i, 0, 0) = exp_cal_mas(i)
            matarray(i, 1, 0) = exp_cal_liq(i)
        Next
        KomEql = BaseValue + deltaX
        Call RunModel()
        For i = 0 To num_exp

            matarray(i, 0, 1) = exp_cal_mas(i)
            matarray(i, 1, 1) = exp_cal_liq(i)
        Next
        KomEql = BaseValue
        For i = 0 To num_exp
            MasJacobian(i, 7) = (matarray(i, 0, 1) - matarray(i, 0, 0)) / (2 * deltaX)
            LiqJacobian(i, 7) = (matarray(i, 1, 1) - matarray(i, 1, 0)) / (2 * deltaX)
        Next

        'f_NEQ
        BaseValue = FacSorNeqEql
        deltaX = 0.001 * BaseValue
        FacSorNeqEql = BaseValue - deltaX
        Call RunModel()
        For i = 0 To num_exp

            matarray(i, 0, 0) = exp_cal_mas(i)
            matarray(i, 1, 0) = exp_cal_liq(i)
        Next
        FacSorNeqEql = BaseValue + deltaX
        Call RunModel()
        For i = 0 To num_exp

            matarray(i, 0, 1) = exp_cal_mas(i)
            matarray(i, 1, 1) = exp_cal_liq(i)
        Next
        FacSorNeqEql = BaseValue
        For i = 0 To num_exp
            MasJacobian(i, 8) = (matarray(i, 0, 1) - matarray(i, 0, 0)) / (2 * deltaX)
            LiqJacobian(i, 8) = (matarray(i, 1, 1) - matarray(i, 1, 0)) / (2 * deltaX)
        Next

        'k_des
        BaseValue = CofRatDes
        deltaX = 0.001 * BaseValue
        CofRatDes = BaseValue - deltaX
        Call RunModel()
        For i = 0 To num_exp

            matarray(i, 0, 0) = exp_cal_mas(i)
            matarray(i, 1, 0) = exp_cal_liq(i)
        Next
        CofRatDes = BaseValue + deltaX
        Call RunModel()
        For i = 0 To num_exp

            matarray(i, 0, 1) = exp_cal_mas(i)
            matarray(i, 1, 1) = exp_cal_liq(i)
        Next
        CofRatDes = BaseValue
        For i = 0 To num_exp
            MasJacobian(i, 9) = (matarray(i, 0, 1) - matarray(i, 0, 0)) / (2 * deltaX)
            LiqJacobian(i, 9) = (matarray(i, 1, 1) - matarray(i, 1, 0)) / (2 * deltaX)
        Next

        'DT50_EQ
        BaseValue = DT50ref
        deltaX = 0.001 * BaseValue
        DT50ref = BaseValue - deltaX
        Call RunModel()
        For i = 0 To num_exp

            matarray(i, 0, 0) = exp_cal_mas(i)
            matarray(i, 1, 0) = exp_cal_liq(i)
        Next
        DT50ref = BaseValue + deltaX
        Call RunModel()
        For i = 0 To num_exp

            matarray(i, 0, 1) = exp_cal_mas(i)
            matarray(i, 1, 1) = exp_cal_liq(i)
        Next
        DT50ref = BaseValue
        For i = 0 To num_exp
            MasJacobian(i, 10) = (matarray(i, 0, 1) - matarray(i, 0, 0)) / (2 * deltaX)
            LiqJacobian(i, 10) = (matarray(i, 1, 1) - matarray(i, 1, 0)) / (2 * deltaX)
        Next

        'Booking the Results back in a variable'
        Call RunModel()

        ' The preceding run refills exp_cal_* and cal_* for the restored base values. Each
        ' Jacobian row then adds the square-root-weighted mass and liquid sensitivities at one
        ' observation time, so the matrix has num_exp + 1 rows, not one per quantity.
        For n = 0 To NumParam - 1
            For i = 0 To num_exp
                Jacobian(i, n) = Math.Sqrt(mas_weights(i)) * MasJacobian(i, n) + Math.Sqrt(liq_weights(i)) * LiqJacobian(i, n)
            Next
        Next

    End Sub

    ''' <summary>
    ''' Returns a standard error per parameter index: the square root of each diagonal entry of
    ''' (JᵀJ)⁻¹ times the mean squared weighted residual over both quantities. CalJacMatrix runs
    ''' first and leaves the model outputs at the base parameters, which the residuals below read. A
    ''' singular JᵀJ gives the zero inverse and so zero standard errors.
    ''' </summary>
    Public Function EstimateCovariance() As Double()

        Call CalJacMatrix()

        Dim c1(NumParam - 1, NumParam - 1) As Double
        Dim i, j, n As Integer, c As Double
        Dim dim_c As Integer

        For i = 0 To NumParam - 1
            For j = 0 To NumParam - 1
                For n = 0 To num_exp
                    ' c1 = JᵀJ, summed over the num_exp + 1 observation rows.
                    c1(i, j) += Jacobian(n, i) * Jacobian(n, j)
                Next
            Next
        Next

        ' dim_c is the last index, so the size passed to InverseMatrix is dim_c + 1 = NumParam.
        dim_c = NumParam - 1
        Dim cinv(dim_c, dim_c) As Double

        cinv = InverseMatrix(c1, dim_c + 1)                     'Inverse calculation by modified Gauss-Solution'

        Dim messarea(2 * (num_exp + 1)) As Double
        Dim Error_ref(2 * (num_exp + 1)) As Double
        Dim Time(2 * (num_exp + 1)) As Double
        Dim nofact As Integer

        nofact = 2 * (num_exp + 1)

        For i = 0 To num_exp
            Time(i) = exp_time(i)
            Time(num_exp + i + 1) = exp_time(i)

            'The the weight is inserted in the error etimation
            messarea(i) = Math.Sqrt(mas_weights(i)) * exp_mas(i)
            ' Observed and simulated values are scaled by the same sqrt(weight), so their
            ' difference is the weighted residual: weight 4, observed 10 and simulated 9 give 20
            ' and 18, a residual of 2.
            messarea(num_exp + i + 1) = Math.Sqrt(liq_weights(i)) * exp_liq(i)
            Error_ref(i) = Math.Sqrt(mas_weights(i)) * exp_cal_mas(i)
            Error_ref(num_exp + i + 1) = Math.Sqrt(liq_weights(i)) * exp_cal_liq(i)
        Next

        Dim stats As New Statisics(messarea, Error_ref, nofact)
        stats.TimeData = Time
        ' c is the mean squared weighted residual over the 2 * (num_exp + 1) stacked points.
        c = stats.MeanSquaredError(messarea, Error_ref, nofact)

        Dim covar(dim_c) As Double
        For i = 0 To dim_c
            ' Example: cinv(i, i) = 0.04 and c = 2.25 give a standard error of sqrt(0.09) = 0.3.
            covar(i) = Math.Sqrt(cinv(i, i) * c)
        Next

        Return covar
    End Function

End Module

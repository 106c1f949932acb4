''' <summary>
''' Compares an observed series with a calculated series of the same length and reduces the pair to
''' fit measures such as scaled errors, model efficiency, squared correlation and chi-square based
''' errors. Both series, an optional time series and a name are held as parallel arrays plus a
''' count, and the count alone decides how many entries every method reads. The instance measures
''' are built from the array helpers Sum, Mean, QuadraticDeviation and TotalSumSquares. The
''' chi-square model errors look up a table by degrees of freedom, which DegreeOfFreedom can supply
''' after removing fitted parameters and replicates. DeleteReplicates returns a new instance with
''' one averaged observation per time point.
''' </summary>
Public Class Statisics
    'https://www.dwd.de/DE/leistungen/klimadatendeutschland/statliste/statlex_html.html?view=nasPublication&nn=16102#doc16052bodyText3

    'combination observed calculated for use as single object

    Private TimeDataValue As Double()
    ''' <summary>
    ''' Observed, calculated and time arrays are indexed in parallel, so entry i of each belongs to
    ''' the same sample; they may be longer than NumberValue.
    ''' </summary>
    Private ObservedValue As Double()
    Private CalculatedValue As Double()
    ''' <summary>
    ''' Count of samples read by every method, including replicate counting and table output.
    ''' </summary>
    Private NumberValue As Integer
    ''' <summary>
    ''' Heading printed above the table by DataToString.
    ''' </summary>
    Private DataNameValue As String

    ''' <summary>
    ''' Stores the caller's array references rather than copies, so later changes to those arrays
    ''' show up in every measure; time data and name must be set through the properties.
    ''' </summary>
    Sub New(ByVal ObservedValues() As Double, ByVal CalculatedValues() As Double, ByVal NumberValues As Integer)
        ObservedValue = ObservedValues
        CalculatedValue = CalculatedValues
        NumberValue = NumberValues
    End Sub
    ''' <summary>
    ''' With a count of zero, Sum returns 0 and the Double division 0/0 gives NaN rather than an
    ''' error.
    ''' </summary>
    Function Mean(ByVal Data() As Double, ByVal NumberData As Integer) As Double
        Return Sum(Data, NumberData) / NumberData
    End Function

    ''' <summary>
    ''' Returns a two-entry array holding the index (as a Double) and the value, scanning Startindex
    ''' to Endindex inclusive. Example: Data {3, 7, 7, 2}, range 0 to 3 gives {1, 7}.
    ''' </summary>
    Function Maximum(ByVal Data() As Double, ByVal Startindex As Integer, ByVal Endindex As Integer) As Double()
        'gibt neben dem Maximum auch die Indexstelle zurück, wichtig für die Statistik nach einem Zeitpunkt
        Dim Maximumarray(1) As Double
        Dim maximumvalue As Double = 0
        Dim maximumindex As Integer = Startindex
        ' Seeding with the first value in range, instead of 0, keeps all-negative data correct.
        maximumvalue = Data(Startindex)

        For i = Startindex To Endindex
            ' A strict comparison keeps the earliest index when the maximum repeats.
            If Data(i) > maximumvalue Then
                maximumindex = i
                maximumvalue = Data(i)
            End If
        Next
        Maximumarray(0) = maximumindex
        Maximumarray(1) = maximumvalue
        Return Maximumarray
    End Function

    ''' <summary>
    ''' Mirror of Maximum: returns {index, value} of the smallest entry in the inclusive range,
    ''' keeping the first index on ties.
    ''' </summary>
    Function Minimum(ByVal Data() As Double, ByVal Startindex As Integer, ByVal Endindex As Integer) As Double()
        Dim Minimumarray(1) As Double
        Dim minimumvalue As Double = 0
        Dim minimumindex As Integer = Startindex
        minimumvalue = Data(Startindex)

        For i = Startindex To Endindex
            If Data(i) < minimumvalue Then
                minimumindex = i
                minimumvalue = Data(i)
            End If
        Next
        Minimumarray(0) = minimumindex
        Minimumarray(1) = minimumvalue
        Return Minimumarray
    End Function
    ''' <summary>
    ''' Adds only the first NumberData entries, so longer arrays are allowed.
    ''' </summary>
    Function Sum(ByVal Data() As Double, ByVal NumberData As Integer) As Double
        Dim sum_xy As Double = 0

        For i = 0 To NumberData - 1
            sum_xy = sum_xy + Data(i)
        Next
        Return sum_xy
    End Function
    Function AbsoluteDeviation(ByVal Data1() As Double, ByVal Data2() As Double, ByVal NumberData As Integer) As Double
        Dim sum_xy As Double = 0

        For i = 0 To NumberData - 1
            sum_xy = sum_xy + Math.Abs(Data1(i) - Data2(i))
        Next
        Return sum_xy
    End Function
    ''' <summary>
    ''' Sum of squared differences; the order of the two arrays does not change the result. Example:
    ''' {10, 20} against {12, 18} gives 4 + 4 = 8.
    ''' </summary>
    Function QuadraticDeviation(ByVal Data1() As Double, ByVal Data2() As Double, ByVal NumberData As Integer) As Double
        Dim sum_xy As Double = 0

        For i = 0 To NumberData - 1
            sum_xy = sum_xy + (Data1(i) - Data2(i)) ^ 2
        Next
        Return sum_xy
    End Function
    ''' <summary>
    ''' Example: squared sum 8 over 2 samples gives 2.
    ''' </summary>
    Function MeanSquaredError(ByVal Data1() As Double, ByVal Data2() As Double, ByVal NumberData As Integer) As Double
        Return QuadraticDeviation(Data1, Data2, NumberData) / NumberData
    End Function
    ''' <summary>
    ''' Sum of absolute deviations divided by the sum of observations. Example: observed {10, 20},
    ''' calculated {12, 18}: (2 + 2) / 30 = 0.133.
    ''' </summary>
    Function ScaledTotalError() As Double
        Return AbsoluteDeviation(ObservedValue, CalculatedValue, NumberValue) / Sum(ObservedValue, NumberValue)
    End Function

    ''' <summary>
    ''' Root of the mean squared deviation divided by the observed mean. Example: observed {10, 20},
    ''' calculated {12, 18}: sqrt(8 / 2) / 15 = 0.133.
    ''' </summary>
    Function ScaledRootMeanSquaredError() As Double
        Return Math.Sqrt(QuadraticDeviation(CalculatedValue, ObservedValue, NumberValue) / NumberValue) / Mean(ObservedValue, NumberValue)
    End Function

    ''' <summary>
    ''' Sums |1 - a/b| per sample; a zero in Data2 yields an infinite or NaN result.
    ''' </summary>
    Function AbsoluteRelativeDeviation(ByVal Data1() As Double, ByVal Data2() As Double, ByVal NumberData As Integer) As Double
        Dim sum_xy As Double = 0

        For i = 0 To NumberData - 1
            sum_xy = sum_xy + Math.Abs(1 - Data1(i) / Data2(i))
        Next
        Return sum_xy
    End Function
    ''' <summary>
    ''' One minus squared deviation over the observed total sum of squares; a perfect fit gives 1.
    ''' Example: observed {10, 20}, calculated {12, 18}: 1 - 8 / 50 = 0.84.
    ''' </summary>
    Function ModelEfficiency() As Double
        Return 1 - QuadraticDeviation(CalculatedValue, ObservedValue, NumberValue) / TotalSumSquares(ObservedValue, NumberValue)
    End Function

    ''' <summary>
    ''' Squared Pearson correlation: summed products of deviations from each mean, divided by the
    ''' root of both total sums of squares, then squared. Example: observed {10, 20}, calculated
    ''' {12, 18}: 30 / sqrt(50 * 18) = 1, so 1. A constant series gives 0/0 and NaN.
    ''' </summary>
    Function RSquare() As Double
        Dim stotal As Double = 0
        Dim si As Integer



        For si = 0 To NumberValue - 1
            stotal = stotal + (ObservedValue(si) - Mean(ObservedValue, NumberValue)) * (CalculatedValue(si) - Mean(CalculatedValue, NumberValue))
        Next
        Return (stotal / (Math.Sqrt(TotalSumSquares(ObservedValue, NumberValue) * TotalSumSquares(CalculatedValue, NumberValue)))) ^ 2
    End Function

    ''' <summary>
    ''' The loop runs over the instance's NumberValue entries while the mean uses NumberData; every
    ''' caller here passes NumberValue, so both agree.
    ''' </summary>
    Function TotalSumSquares(ByVal Data() As Double, ByVal NumberData As Integer) As Double
        Dim tsq As Double = 0
        Dim si As Integer


        For si = 0 To NumberValue - 1
            tsq = tsq + (Data(si) - Mean(Data, NumberData)) ^ 2
        Next

        Return tsq
    End Function

    ''' <summary>
    ''' Same table as ChiQuadratTabelle, indexed by degrees of freedom from 1 to 57.
    ''' </summary>
    Public Function ChiSquareTableValue(ByVal DegreeeofFreedom As Integer) As Double
        Dim chi As Double

        Select Case DegreeeofFreedom

            ' Zero degrees of freedom returns the marker -99; a negative value or one above 57
            ' matches no case and returns the default 0.
            Case Is = 0
                chi = -99
            Case 1
                chi = 3.841459149
            Case 2
                chi = 5.99146455
            Case 3
                chi = 7.81472776
            Case 4
                chi = 9.48772904
            Case 5
                chi = 11.0704978
            Case 6
                chi = 12.5915872
            Case 7
                chi = 14.0671404
            Case 8
                chi = 15.5073131
            Case 9
                chi = 16.9189776
            Case 10
                chi = 18.3070381
            Case 11
                chi = 19.6751376
            Case 12
                chi = 21.0260698
            Case 13
                chi = 22.3620325
            Case 14
                chi = 23.6847913
            Case 15
                chi = 24.9957901
            Case 16
                chi = 26.2962276
            Case 17
                chi = 27.5871116
            Case 18
                chi = 28.8692994
            Case 19
                chi = 30.1435272
            Case 20
                chi = 31.4104329
            Case 21
                chi = 32.6705733409
            Case 22
                chi = 33.9244384714
            Case 23
                chi = 35.1724616269
            Case 24
                chi = 36.4150285018
            Case 25
                chi = 37.6524841335
            Case 26
                chi = 38.8851386598
            Case 27
                chi = 40.1132720694
            Case 28
                chi = 41.3371381514
            Case 29
                chi = 42.5569678043
            Case 30
                chi = 43.7729718257
            Case 31
                chi = 44.9853432804
            Case 32
                chi = 46.1942595203
            Case 33
                chi = 47.3998839191
            Case 34
                chi = 48.6023673673
            Case 35
                chi = 49.8018495682
            Case 36
                chi = 50.9984601657
            Case 37
                chi = 52.1923197301
            Case 38
                chi = 53.383540623
            Case 39
                chi = 54.5722277589
            Case 40
                chi = 55.7584792789
            Case 41
                chi = 56.9423871468
            Case 42
                chi = 58.1240376809
            Case 43
                chi = 59.3035120269
            Case 44
                chi = 60.4808865823
            Case 45
                chi = 61.6562333763
            Case 46
                chi = 62.8296204114
            Case 47
                chi = 64.0011119722
            Case 48
                chi = 65.1707689036
            Case 49
                chi = 66.338648863
            Case 50
                chi = 67.5048065495
            Case 51
                chi = 68.6692939123
            Case 52
                chi = 69.8321603398
            Case 53
                chi = 70.9934528338
            Case 54
                chi = 72.153216167
            Case 55
                chi = 73.3114930291
            Case 56
                chi = 74.4683241593
            Case 57
                chi = 75.6237484694
        End Select
        Return chi
    End Function

    ''' <summary>
    ''' Sums squared deviation divided by the observation per sample. Example: observed {10, 20},
    ''' calculated {12, 18}: 4 / 10 + 4 / 20 = 0.6. A zero observation divides by zero.
    ''' </summary>
    Function ChiSquare() As Double
        'Nach Eckstein (2008): Modellbildung und Simulation
        Dim chi As Double

        chi = 0

        For i = 0 To NumberValue - 1
            chi = chi + ((ObservedValue(i) - CalculatedValue(i)) ^ 2 / ObservedValue(i))
        Next

        Return chi
    End Function

    'Funktion ChiSquare ist fehlerbehaftet für reine Kurvenregressionen, da Erwartungswert und Varianz als funktional abhängig angesehen werden

    Function ChiSquareModelError(ByVal DegreeFreedom As Integer) As Double
        'DWD Software
        'Berechnung einer Modellabweichung von der der Standartabweichung des beobachteten Wertes, die durch die Freiheitsgrade geteilt wird
        'möglicherweise anders oder unsicherere Berechnung, da Chi2 sich nur auf  den mittleren Fehler bezieht
        ' Example: observed mean 50, squared deviation sum 9.6, two degrees of freedom: 2 *
        ' sqrt(9.6 / 5.99146455) = 2.53 percent. With zero degrees the table gives -99 and
        ' Math.Sqrt returns NaN; above 57 it gives 0 and the result is infinite.
        Return (100 / Mean(ObservedValue, NumberValue)) * Math.Sqrt(QuadraticDeviation(CalculatedValue, ObservedValue, NumberValue) / ChiQuadratTabelle(DegreeFreedom))
    End Function

    ''' <summary>
    ''' Sums squared deviations relative to the squared observation, divides by the table value and
    ''' returns the root as a percentage. Example: observed {10, 20}, calculated {12, 18}, one
    ''' degree: 4 / 100 + 4 / 400 = 0.05, sqrt(0.05 / 3.841459149) * 100 = 11.4.
    ''' </summary>
    Function WeightedChiSquareModelError(ByVal DegreeFreedom As Integer) As Double
        'Nach Eckstein (2017) gilt als Varianz der Messungen n.(vi/mi)^2, wobei v die Varianz und m der Mittelwert ist

        Dim QuadraticSum As Double

        QuadraticSum = 0

        For i = 0 To NumberValue - 1
            ' Observations of zero or below are divided by 0.000001 instead of their square,
            ' avoiding a division by zero while weighting those samples heavily.
            If (ObservedValue(i) > 0) Then
                QuadraticSum = QuadraticSum + (CalculatedValue(i) - ObservedValue(i)) ^ 2 / ObservedValue(i) ^ 2

            Else : QuadraticSum = QuadraticSum + (CalculatedValue(i) - ObservedValue(i)) ^ 2 / (0.000001)
            End If
        Next

        Return 100 * Math.Sqrt(QuadraticSum / ChiQuadratTabelle(DegreeFreedom))
    End Function

    ''' <summary>
    ''' Builds a tab-separated table with a blank line, the name, a header and one row per sample.
    ''' TimeData must be assigned first, since the constructor leaves it empty.
    ''' </summary>
    Public Function DataToString() As System.Text.StringBuilder
        Dim s As System.Text.StringBuilder

        s = New System.Text.StringBuilder
        s.AppendLine()
        s.AppendLine(DataNameValue)
        s.AppendLine()
        s.AppendLine("#" & vbTab & "Time" & vbTab & "Observation" & vbTab & "Calculation")
        For i = 0 To NumberValue - 1
            ' Row numbers start at 1, and calculated values are fixed to three decimals while time
            ' and observation use default formatting.
            s.AppendLine((i + 1).ToString & vbTab & TimeDataValue(i).ToString & vbTab & ObservedValue(i).ToString & vbTab & CalculatedValue(i).ToString("0.000"))
        Next
        s.AppendLine()
        Return s
    End Function
    ''' <summary>
    ''' Setting stores the array reference as given; DataToString, DegreeOfFreedom, NumReplicates
    ''' and DeleteReplicates read it.
    ''' </summary>
    Property TimeData As Double()
        Get
            Return TimeDataValue
        End Get
        Set(value As Double())
            TimeDataValue = value
        End Set
    End Property

    Property Observed As Double()
        Get
            Return ObservedValue
        End Get
        Set(value As Double())
            ObservedValue = value
        End Set
    End Property
    Property Calculated As Double()
        Get
            Return CalculatedValue
        End Get
        Set(value As Double())
            CalculatedValue = value
        End Set
    End Property
    Property DataName As String
        Get
            Return DataNameValue
        End Get
        Set(value As String)
            DataNameValue = value
        End Set
    End Property
    ''' <summary>
    ''' Changing Number changes how many entries every measure reads, without resizing the arrays.
    ''' </summary>
    Property Number As Integer
        Get
            Return NumberValue
        End Get
        Set(value As Integer)
            NumberValue = value
        End Set
    End Property

    ''' <summary>
    ''' Log-scale slope between two time indices: (ln y2 - ln y1) / (t2 - t1). Example: 10 at t = 0
    ''' and 20 at t = 2 gives ln 2 / 2 = 0.347. Non-positive data give NaN or infinity, and equal
    ''' times divide by zero.
    ''' </summary>
    Function GrowthRate(ByVal timeindex_fix As Integer, ByVal timeindex_interest As Integer, ByVal TimePointData() As Double, ByVal Data() As Double) As Double
        Return (Math.Log(Data(timeindex_interest)) - Math.Log(Data(timeindex_fix))) / (TimePointData(timeindex_interest) - TimePointData(timeindex_fix))
    End Function

    ''' <summary>
    ''' Used by both chi-square model errors; zero gives -99, and values outside 0 to 57 fall
    ''' through to 0.
    ''' </summary>
    Public Function ChiQuadratTabelle(ByVal DegreeeofFreedom As Integer) As Double

        Dim Chi As Double

        'https://de.wikipedia.org/wiki/Chi-Quadrat-Verteilung

        Select Case DegreeeofFreedom

            Case Is = 0
                Chi = -99
            Case 1
                Chi = 3.841459149
            Case 2
                Chi = 5.99146455
            Case 3
                Chi = 7.81472776
            Case 4
                Chi = 9.48772904
            Case 5
                Chi = 11.0704978
            Case 6
                Chi = 12.5915872
            Case 7
                Chi = 14.0671404
            Case 8
                Chi = 15.5073131
            Case 9
                Chi = 16.9189776
            Case 10
                Chi = 18.3070381
            Case 11
                Chi = 19.6751376
            Case 12
                Chi = 21.0260698
            Case 13
                Chi = 22.3620325
            Case 14
                Chi = 23.6847913
            Case 15
                Chi = 24.9957901
            Case 16
                Chi = 26.2962276
            Case 17
                Chi = 27.5871116
            Case 18
                Chi = 28.8692994
            Case 19
                Chi = 30.1435272
            Case 20
                Chi = 31.4104329
            Case 21
                Chi = 32.6705733409
            Case 22
                Chi = 33.9244384714
            Case 23
                Chi = 35.1724616269
            Case 24
                Chi = 36.4150285018
            Case 25
                Chi = 37.6524841335
            Case 26
                Chi = 38.8851386598
            Case 27
                Chi = 40.1132720694
            Case 28
                Chi = 41.3371381514
            Case 29
                Chi = 42.5569678043
            Case 30
                Chi = 43.7729718257
            Case 31
                Chi = 44.9853432804
            Case 32
                Chi = 46.1942595203
            Case 33
                Chi = 47.3998839191
            Case 34
                Chi = 48.6023673673
            Case 35
                Chi = 49.8018495682
            Case 36
                Chi = 50.9984601657
            Case 37
                Chi = 52.1923197301
            Case 38
                Chi = 53.383540623
            Case 39
                Chi = 54.5722277589
            Case 40
                Chi = 55.7584792789
            Case 41
                Chi = 56.9423871468
            Case 42
                Chi = 58.1240376809
            Case 43
                Chi = 59.3035120269
            Case 44
                Chi = 60.4808865823
            Case 45
                Chi = 61.6562333763
            Case 46
                Chi = 62.8296204114
            Case 47
                Chi = 64.0011119722
            Case 48
                Chi = 65.1707689036
            Case 49
                Chi = 66.338648863
            Case 50
                Chi = 67.5048065495
            Case 51
                Chi = 68.6692939123
            Case 52
                Chi = 69.8321603398
            Case 53
                Chi = 70.9934528338
            Case 54
                Chi = 72.153216167
            Case 55
                Chi = 73.3114930291
            Case 56
                Chi = 74.4683241593
            Case 57
                Chi = 75.6237484694
        End Select
        Return Chi
    End Function

    Function TotalDegreeOfFreedom(ByVal num_active As Integer) 'Data from different experiments may have been combined
        ' Example: 10 samples and 3 active parameters give 7; more parameters than samples is
        ' clamped to 0.
        Return Math.Max(0, NumberValue - num_active)
    End Function

    ''' <summary>
    ''' Degrees of freedom after subtracting active parameters and repeated time points. Example:
    ''' times {1, 1, 1, 2}, one active parameter: two replicates, so 4 - 1 - 2 = 1, never below 0.
    ''' </summary>
    Function DegreeOfFreedom(ByVal num_active As Integer)
        Dim temp(NumberValue) As Double
        Dim NumberReplicate_temp As Integer

        ' A copy of the observations is marked instead of ObservedValue, so counting leaves the
        ' instance data unchanged.
        For i = 0 To NumberValue - 1
            temp(i) = ObservedValue(i)
        Next

        NumberReplicate_temp = 0 'Wie viele Replikate?

        For i = 0 To NumberValue - 1
            For j = i + 1 To NumberValue - 1
                If TimeDataValue(i) = TimeDataValue(j) Then
                    ' Only entries not yet marked are paired, so each extra sample at a time point
                    ' counts once. Example: three samples at time 1 count 2.
                    If (temp(i) >= 0) And (temp(j) >= 0) Then
                        NumberReplicate_temp = NumberReplicate_temp + 1
                        ' Marking the later entry with -1 stops it from being paired again when
                        ' the outer loop reaches it.
                        temp(j) = -1
                    End If
                End If
            Next
        Next

        DegreeOfFreedom = Math.Max(0, NumberValue - num_active - NumberReplicate_temp)
    End Function

    ''' <summary>
    ''' Same counting as DegreeOfFreedom without the subtraction: the number of samples beyond the
    ''' first at each repeated time.
    ''' </summary>
    Function NumReplicates() As Integer
        Dim temp(NumberValue) As Double
        Dim NumberReplicate_temp As Integer

        For i = 0 To NumberValue - 1
            temp(i) = ObservedValue(i)
        Next

        NumberReplicate_temp = 0 'Wie viele Replikate?

        For i = 0 To NumberValue - 1
            For j = i + 1 To NumberValue - 1
                If TimeDataValue(i) = TimeDataValue(j) Then
                    If (temp(i) >= 0) And (temp(j) >= 0) Then
                        NumberReplicate_temp = NumberReplicate_temp + 1
                        temp(j) = -1
                    End If
                End If
            Next
        Next

        NumReplicates = NumberReplicate_temp
    End Function

    ''' <summary>
    ''' Collapses samples sharing a time into one, averaging the observations and keeping the first
    ''' calculated value. Times must be sorted ascending. Example: times {1, 1, 2}, observed {4, 6,
    ''' 8}, calculated {5, 5, 9} give times {1, 2}, observed {5, 8}, calculated {5, 9}.
    ''' </summary>
    Function DeleteReplicates() As Statisics
        Dim cleantime(NumberValue) As Double
        Dim cleanobs(NumberValue) As Double
        Dim cleancalc(NumberValue) As Double
        Dim cleanindex As Integer
        Dim groupcount As Integer
        Dim cleannum As Integer

        cleanindex = 1
        cleantime(0) = TimeData(0)
        cleancalc(0) = CalculatedValue(0)

        For i = 1 To NumberValue - 1
            ' Only a rise in time opens a new group, so equal neighbours are merged into the group
            ' before them.
            If TimeData(i) > TimeData(i - 1) Then
                cleantime(cleanindex) = TimeData(i)
                cleancalc(cleanindex) = CalculatedValue(i)
                cleanindex = cleanindex + 1
            End If
        Next

        groupcount = 0
        cleannum = cleanindex
        cleanindex = 0

        ' Second pass totals the observations of the current time group and counts them in
        ' groupcount.
        For i = 0 To NumberValue - 1

            If TimeData(i) = cleantime(cleanindex) Then
                cleanobs(cleanindex) = cleanobs(cleanindex) + ObservedValue(i)
                groupcount = groupcount + 1
            Else
                ' A new time closes the current group: its total becomes the mean, and the next
                ' group index is used.
                cleanobs(cleanindex) = cleanobs(cleanindex) / groupcount
                cleanindex = cleanindex + 1
                ' Stepping i back makes the loop read the same sample again, now compared with the
                ' next group's time.
                i = i - 1
                groupcount = 0
            End If
        Next
        ' The last group is never closed inside the loop, so it is averaged here.
        cleanobs(cleanindex) = cleanobs(cleanindex) / groupcount

        ' The result's count is the number of distinct times; its arrays stay one longer than the
        ' original count, with unused entries left at 0.
        DeleteReplicates = New Statisics(cleanobs, cleancalc, cleannum)
        DeleteReplicates.TimeData = cleantime

    End Function

End Class

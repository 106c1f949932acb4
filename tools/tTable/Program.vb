' Writes the table of Student's t that Module1.ReadtTable reads: a header line, then line i for
' t = i / 100 (i = 1 to 2000): t, then the one-sided P(T > t) for 1 to 100 degrees of freedom,
' tab-separated with '.' as decimal separator. The program's build runs it.
Imports System.Globalization
Imports System.IO
Imports MathNet.Numerics.Distributions

Module Program
    Sub Main(args As String())
        Dim inv = CultureInfo.InvariantCulture
        Using w As New StreamWriter(args(0))
            w.WriteLine("t" + String.Concat(Enumerable.Range(1, 100).Select(Function(df) vbTab + df.ToString)))
            For i = 1 To 2000
                Dim t = i / 100
                w.WriteLine(t.ToString("0.00", inv) + String.Concat(Enumerable.Range(1, 100).Select(Function(df) vbTab + StudentT.CDF(0, 1, df, -t).ToString("0.000000", inv))))
            Next
        End Using
    End Sub
End Module

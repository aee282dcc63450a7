' Stand-in for the monthly weather statistics program WXPM3020.exe, which is not to be had here.
' It reads the daily file Wyoming.DLY in its working folder (a name line, a line with the number
' of years and the first year, then .dly lines) and writes Wyoming.INP: a name line, a second
' line, then one line for each statistic with its twelve monthly values six wide (columns 1-72)
' and its name from column 73. A value of 999 is missing and left out.
Module WXPM3020
    ReadOnly Names() As String = {"TMX", "TMN", "SDMX", "SDMN", "PRCP", "SDRF", "SKRF", "PW|D", "PW|W", "DAYP", "RAD", "RHUM"}

    Function Mean(ByVal values As List(Of Double)) As Double
        Return If(values.Count = 0, 0, values.Average())
    End Function

    Function Deviation(ByVal values As List(Of Double)) As Double
        If values.Count < 2 Then Return 0
        Dim m As Double = Mean(values)
        Return Math.Sqrt(values.Sum(Function(v) (v - m) ^ 2) / (values.Count - 1))
    End Function

    Function Skew(ByVal values As List(Of Double)) As Double
        Dim s As Double = Deviation(values)
        If values.Count < 3 Or s = 0 Then Return 0
        Dim m As Double = Mean(values)
        Dim n As Integer = values.Count
        Return n * values.Sum(Function(v) ((v - m) / s) ^ 3) / ((n - 1) * (n - 2))
    End Function

    Sub Main()
        Dim lines() As String = File.ReadAllLines("Wyoming.DLY")
        ' per month: daily max, min, precipitation, radiation, humidity
        Dim tmx(12), tmn(12), prcp(12), srad(12), rhum(12) As List(Of Double)
        Dim months(12) As HashSet(Of Integer)
        Dim dry(12), wetAfterDry(12), wet(12), wetAfterWet(12) As Integer
        For m As Integer = 1 To 12
            tmx(m) = New List(Of Double) : tmn(m) = New List(Of Double) : prcp(m) = New List(Of Double)
            srad(m) = New List(Of Double) : rhum(m) = New List(Of Double) : months(m) = New HashSet(Of Integer)
        Next
        Dim before As Double = 999
        For Each line As String In lines.Skip(2)
            If line.Trim() = "" Then Continue For
            Dim year As Integer = CInt(Mid(line, 1, 6))
            Dim m As Integer = CInt(Mid(line, 7, 4))
            Dim v(5) As Double
            For k As Integer = 0 To 5
                v(k) = Val(Mid(line, 15 + 6 * k, 6))
            Next
            months(m).Add(year)
            If v(0) <> 999 Then srad(m).Add(v(0))
            If v(1) <> 999 Then tmx(m).Add(v(1))
            If v(2) <> 999 Then tmn(m).Add(v(2))
            If v(4) <> 999 Then rhum(m).Add(v(4))
            If v(3) <> 999 Then
                prcp(m).Add(v(3))
                If before <> 999 Then
                    If before > 0 Then
                        wet(m) += 1
                        If v(3) > 0 Then wetAfterWet(m) += 1
                    Else
                        dry(m) += 1
                        If v(3) > 0 Then wetAfterDry(m) += 1
                    End If
                End If
            End If
            before = v(3)
        Next
        Dim rows As New List(Of Func(Of Integer, Double)) From {
            Function(m) Mean(tmx(m)), Function(m) Mean(tmn(m)), Function(m) Deviation(tmx(m)), Function(m) Deviation(tmn(m)),
            Function(m) If(months(m).Count = 0, 0, prcp(m).Sum() / months(m).Count), Function(m) Deviation(prcp(m)), Function(m) Skew(prcp(m)),
            Function(m) If(dry(m) = 0, 0, wetAfterDry(m) / dry(m)), Function(m) If(wet(m) = 0, 0, wetAfterWet(m) / wet(m)),
            Function(m) If(months(m).Count = 0, 0, prcp(m).Where(Function(p) p > 0).Count() / months(m).Count),
            Function(m) Mean(srad(m)), Function(m) Mean(rhum(m))}
        Using inp As StreamWriter = File.CreateText("Wyoming.INP")
            inp.WriteLine(If(lines.Length > 0, lines(0).Trim(), "Wyoming"))
            inp.WriteLine("  monthly statistics from the daily file")
            For r As Integer = 0 To rows.Count - 1
                Dim text As String = ""
                For m As Integer = 1 To 12
                    text &= rows(r)(m).ToString("0.00").PadLeft(6)
                Next
                inp.WriteLine(text & Names(r))
            Next
        End Using
    End Sub
End Module

' Stand-in for the weather generator WXGN3020.exe, which is not to be had here. It generates no
' random weather: it reads EPIC.SIT (line 4: the number of years and the first year, four wide
' each; last line: the daily file's name), Wth1.DAT (after two header lines, its monthly lines in
' the order TMX, TMN, SDMX, SDMN, PRCP, SDRF, SKRF, PW|D, PW|W, DAYP, a shared line, RAD, RHUM),
' WindA.DAT (after two header lines, UAVM, the monthly mean wind) and the daily file, and writes
' EPIC3050.DLY: two header lines, then a .dly line for each day from 1 January of the first year
' to 31 December of the last. A day missing from the daily file, or a value of 999, takes that
' month's mean, with the month's precipitation spread over its days.
Module WXGN3020
    Function Monthly(ByVal line As String) As Double()
        Dim values(12) As Double
        For m As Integer = 1 To 12
            values(m) = Val(Mid(line, 6 * m - 5, 6))
        Next
        Return values
    End Function

    Sub Main()
        Dim site() As String = File.ReadAllLines("EPIC.SIT")
        Dim years As Integer = CInt(Mid(site(3), 1, 4))
        Dim first As Integer = CInt(Mid(site(3), 5, 4))
        Dim weather() As String = File.ReadAllLines("Wth1.DAT").Skip(2).Where(Function(l) l.Trim() <> "").ToArray()
        Dim wind() As Double = Monthly(File.ReadAllLines("WindA.DAT")(2))
        ' the means in the .dly's order: radiation, max and min temperature, precipitation, humidity, wind
        Dim means()() As Double = {Monthly(weather(11)), Monthly(weather(0)), Monthly(weather(1)), Monthly(weather(4)), Monthly(weather(12)), wind}
        Dim days As New Dictionary(Of Date, Double())
        For Each line As String In File.ReadAllLines(site.Last(Function(l) l.Trim() <> "").Trim())
            If line.Trim() = "" Then Continue For
            Dim values(5) As Double
            For k As Integer = 0 To 5
                values(k) = Val(Mid(line, 15 + 6 * k, 6))
            Next
            days(New Date(CInt(Mid(line, 1, 6)), CInt(Mid(line, 7, 4)), CInt(Mid(line, 11, 4)))) = values
        Next
        Using dly As StreamWriter = File.CreateText("EPIC3050.DLY")
            dly.WriteLine(site(0).Trim())
            dly.WriteLine(years.ToString().PadLeft(4) & first.ToString().PadLeft(4))
            Dim day As New Date(first, 1, 1)
            Do While day.Year < first + years
                Dim known() As Double = Nothing
                days.TryGetValue(day, known)
                Dim text As String = day.Year.ToString().PadLeft(6) & day.Month.ToString().PadLeft(4) & day.Day.ToString().PadLeft(4)
                For k As Integer = 0 To 5
                    Dim value As Double = If(known Is Nothing, 999, known(k))
                    If value = 999 Then value = means(k)(day.Month) / If(k = 3, Date.DaysInMonth(day.Year, day.Month), 1)
                    text &= value.ToString("0.00").PadLeft(6)
                Next
                dly.WriteLine(text)
                day = day.AddDays(1)
            Loop
        End Using
    End Sub
End Module

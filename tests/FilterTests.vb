''' <summary>The four filters: Convert picks a text file and a place to save, and writes the .dly.</summary>
Public Class FilterTests

    ''' <summary>
    ''' Convert writes the text to in.txt in a new folder and passes in.txt and out.dly to Run,
    ''' whose ticker types them into the file dialogs in the order they open: the first dialog (the
    ''' file to read) gets in.txt and the second (the place to save) gets out.dly. It returns the
    ''' output's lines, or Nothing when out.dly is missing or empty, so a refused file reads as
    ''' Nothing.
    ''' </summary>
    Private Shared Function Convert(ByVal makeForm As Func(Of Form), ByVal text As String) As String()
        Dim folder As String = NewFolder()
        File.WriteAllText(folder & "in.txt", text)
        UI.Run(Sub()
                   Dim f As Form = makeForm()
                   f.Show()
                   Click(f, "cmdStart")
                   f.Close()
               End Sub, folder & "in.txt", folder & "out.dly")
        ' A zero-length out.dly counts as no output, the same as a missing one.
        Return If(File.Exists(folder & "out.dly") AndAlso New FileInfo(folder & "out.dly").Length > 0, File.ReadAllLines(folder & "out.dly"), Nothing)
    End Function

    <Fact>
    Public Sub NoaaConvertsItsFile()
        ' Started points the filter's My.Application.Info at the filter's own assembly before the
        ' form is built, so the filter looks for its files in its own folder.
        Dim lines = Convert(Function() Started(Function() New NOAAFIlter.Main()),
            "STATION,STATION_NAME,DATE,PRCP,TMAX,TMIN" & vbCrLf &
            "GHCND:USW00012918,HOUSTON HOBBY AIRPORT TX US,20200102,0.50,77,59" & vbCrLf &
            "GHCND:USW00012918,HOUSTON HOBBY AIRPORT TX US,20200101,0.00,68,50" & vbCrLf &
            "GHCND:USW00012918,HOUSTON HOBBY AIRPORT TX US,20200103,-9999,-9999,41" & vbCrLf)
        ' The days come out in date order although the file lists 2 January first: 77 °F gives (77
        ' - 32) × 5 / 9 = 25.00, and 0.50 in gives 12.70 mm. On the third day the -9999
        ' precipitation becomes 999.00, and the missing maximum becomes the minimum plus 5 (5.00 +
        ' 5 = 10.00).
        Assert.Equal({"  2020   1   1   0.0 20.00 10.00  0.00  0.00  0.00",
                      "  2020   1   2   0.0 25.00 15.00 12.70  0.00  0.00",
                      "  2020   1   3   0.0 10.00  5.00999.00  0.00  0.00"}, lines)
        ' Messages holds the text of each message box shown during this run, and the last one is
        ' the import notice.
        Assert.Contains("SUCCESSFULLY IMPORTED", Messages.Last())
    End Sub

    <Fact>
    Public Sub ExCalcwpConvertsItsFile()
        ' The expected rows drop 30 February and write the trace "T" as 0.00. The first value is
        ' radiation: 500 langleys × 0.04184 is about 20.9 MJ, printed 21.0.
        Dim lines = Convert(Function() Started(Function() New ExCal__cwp.Main()),
            "CS01,01/01/2020,x,x,77,59,x,85,500,3.5,x,x,x,x,x,0.50" & vbCrLf &
            "CS01,01/02/2020,x,x,M,41,x,60,2400,2.0,x,x,x,x,x,T" & vbCrLf &
            "CS01,02/29/2020,x,x,68,50,x,60,400,2.0,x,x,x,x,x,0" & vbCrLf &
            "CS01,02/30/2020,x,x,70,50,x,60,400,2.0,x,x,x,x,x,0" & vbCrLf)
        ' °F to °C, inches to mm, langleys to MJ, humidity to a fraction; a missing max is min + 5;
        ' 29 February 2020 is kept
        Assert.Equal({"  2020   1   1  21.0 25.00 15.00 12.70  0.85  3.50 0.000",
                      "  2020   1   2 100.0 10.00  5.00  0.00  0.60  2.00 0.000",
                      "  2020   2  29  17.0 20.00 10.00  0.00  0.60  2.00 0.000"}, lines)
    End Sub

    <Fact>
    Public Sub BeaumontConvertsItsFile()
        ' An unreadable maximum ("xx") becomes the minimum plus 5 (10 gives 15.00), and the trace
        ' "T" becomes 0.00.
        Dim lines = Convert(Function() Started(Function() New BeaumontFilter.Main()),
            "Date" & vbTab & "Air Temp Max(ºC)" & vbTab & "Air Temp Min(ºC)" & vbTab & "Rain(cm)" & vbCrLf &
            "1/2/2020" & vbTab & "25.1" & vbTab & "15.2" & vbTab & "0.5" & vbCrLf &
            "1/1/2020" & vbTab & "xx" & vbTab & "10" & vbTab & "T" & vbCrLf &
            "4/31/2020" & vbTab & "20" & vbTab & "10" & vbTab & "0" & vbCrLf &
            "2/29/2020" & vbTab & "20" & vbTab & "10" & vbTab & "0" & vbCrLf &
            "1/3/2020" & vbTab & "60" & vbTab & "-55" & vbTab & "60" & vbCrLf)
        ' cm to mm; out of Valdata's limits is 999; 31 April is dropped, 29 February 2020 kept
        Assert.Equal({"  2020   1   1   0.0 15.00 10.00  0.00  0.00  0.00",
                      "  2020   1   2   0.0 25.10 15.20  5.00  0.00  0.00",
                      "  2020   1   3   0.0999.00999.00999.00  0.00  0.00",
                      "  2020   2  29   0.0 20.00 10.00  0.00  0.00  0.00"}, lines)
    End Sub

    <Fact>
    Public Sub TexasEtConvertsItsFile()
        ' Winds of 8 and 12 mph average to 10 mph, which is 4.47 m/s; 10 and 0 also give 4.47, and
        ' 0 and 0 give 0.00. Fahrenheit below freezing converts as well: 14 °F is -10.00 and -2 °F
        ' is -18.89, where the two fields run together.
        Dim lines = Convert(Function() Started(Function() New TexasEtFilter.Main()),
            "Date,PET,MaxTemp,MinTemp,RH,Solar,Rain,Wind,Wind2" & vbCrLf &
            "(yyyy-mm-dd),(in),(F),(F),(%),(MJ),(in),(mph),(mph)" & vbCrLf &
            "2020-01-02,0.1,77,59,65,12.3,0.50,8,12" & vbCrLf &
            "2020-01-01,0.1,68,50,80,10.2,0,10,0" & vbCrLf &
            "2020-01-03,0.1,x,41,70,9,x,0,0" & vbCrLf &
            "2020-02-29,0.01,14,-2,80,30,0.00,10,0" & vbCrLf)
        ' the second line is skipped; two wind readings are averaged, mph to m/s; 29 February
        ' of a leap year is kept, and a dash after the date is a minus sign
        Assert.Equal({"  2020   1   1   0.4 20.00 10.00  0.00  0.80  4.47 0.000",
                      "  2020   1   2   0.5 25.00 15.00 12.70  0.65  4.47 0.000",
                      "  2020   1   3   0.4 10.00  5.00999.00  0.70  0.00 0.000",
                      "  2020   2  29   1.3-10.00-18.89  0.00  0.80  4.47 0.000"}, lines)
        ' a file with no day in it fails in Valdata and is not reported as imported
        Assert.Null(Convert(Function() Started(Function() New TexasEtFilter.Main()), "Date,PET,MaxTemp" & vbCrLf & "(yyyy-mm-dd),(in),(F)" & vbCrLf))
        ' Run clears Messages at its start, so this check sees only the empty file's run.
        Assert.DoesNotContain(Messages, Function(m) m.Contains("SUCCESSFULLY"))
    End Sub

    <Fact>
    Public Sub EachFilterRefusesAFileOfAnotherKind()
        ' This Beaumont-style text is used twice: unchanged it is the wrong kind of file for
        ' TexasET, and with "Max" changed to "High" its header no longer matches what the Beaumont
        ' filter expects.
        Dim beaumont As String = "Date" & vbTab & "Air Temp Max(ºC)" & vbTab & "Air Temp Min(ºC)" & vbCrLf & "1/2/2020" & vbTab & "25.1" & vbTab & "15.2" & vbCrLf
        ' Each case holds the form to build, the file text, and the kind name the refusal message
        ' must contain. ExCal is refused once for a "Station,Date" header row and once for month
        ' 13.
        Dim cases = New List(Of Tuple(Of Func(Of Form), String, String)) From {
            Tuple.Create(Of Func(Of Form), String, String)(Function() Started(Function() New NOAAFIlter.Main()), "STATION,NAME,DATE,PRCP" & vbCrLf & "X,Y,20200101,0" & vbCrLf, "NOAA"),
            Tuple.Create(Of Func(Of Form), String, String)(Function() Started(Function() New ExCal__cwp.Main()), "Station,Date,x" & vbCrLf & "CS01,01/01/2020,x" & vbCrLf, "Noaa"),
            Tuple.Create(Of Func(Of Form), String, String)(Function() Started(Function() New ExCal__cwp.Main()), "CS01,13/01/2020,x" & vbCrLf, "Noaa"),
            Tuple.Create(Of Func(Of Form), String, String)(Function() Started(Function() New BeaumontFilter.Main()), beaumont.Replace("Max", "High"), "Beaumont"),
            Tuple.Create(Of Func(Of Form), String, String)(Function() Started(Function() New TexasEtFilter.Main()), beaumont, "TexasET")}
        For Each refused In cases
            ' Assert.Null works here because Convert returns Nothing when no output is written.
            Assert.Null(Convert(refused.Item1, refused.Item2))
            ' Exactly one message is allowed, the refusal itself, so the filter must show no
            ' further message box.
            Assert.Equal({" The File you seleced is not a valued " & refused.Item3 & " txt File"}, Messages)
        Next
        ' a refused file leaves nothing behind: the next good file converts
        Assert.NotNull(Convert(Function() Started(Function() New ExCal__cwp.Main()), "CS01,01/01/2020,x,x,77,59,x,85,500,3.5,x,x,x,x,x,0.50" & vbCrLf))
    End Sub

    <Fact>
    Public Sub EachFilterChecksTheDayAgainstItsMonth()
        ' CkMyDate is called directly on a new instance of each filter, and its result is read
        ' from that filter's shared GoodDate flag.
        Dim checks As New List(Of Action(Of Integer, Integer)) From {
            Sub(m, d) Call New NOAAFIlter.Main().CkMyDate(m, d),
            Sub(m, d) Call New ExCal__cwp.Main().CkMyDate(m, d),
            Sub(m, d) Call New BeaumontFilter.Main().CkMyDate(m, d),
            Sub(m, d) Call New TexasEtFilter.Main().CkMyDate(m, d)}
        Dim gooddate As Func(Of Boolean)() = {Function() NOAAFIlter.GoodDate, Function() ExCal__cwp.GoodDate, Function() BeaumontFilter.GoodDate, Function() TexasEtFilter.GoodDate}
        ' LeapY is shared in each filter, and CkMyDate reads it to decide whether 29 February is
        ' allowed.
        Dim setLeap As Action(Of Boolean)() = {Sub(v) NOAAFIlter.LeapY = v, Sub(v) ExCal__cwp.LeapY = v, Sub(v) BeaumontFilter.LeapY = v, Sub(v) TexasEtFilter.LeapY = v}
        For i As Integer = 0 To 3
            ' Each case is month, day, leap flag and expected GoodDate, where 1 is true. For
            ' example, {2, 29, 0, 0} refuses 29 February outside a leap year, while {13, 1} and
            ' {12, 0} refuse a month or day out of range.
            For Each c In {({4, 30, 0, 1}), ({4, 31, 0, 0}), ({2, 29, 1, 1}), ({2, 29, 0, 0}), ({2, 28, 0, 1}), ({13, 1, 0, 0}), ({12, 0, 0, 0})}
                setLeap(i)(c(2) = 1)
                ' All four flags are reset to True before each call, so a False left by the
                ' previous case cannot pass for this one.
                NOAAFIlter.GoodDate = True : ExCal__cwp.GoodDate = True : BeaumontFilter.GoodDate = True : TexasEtFilter.GoodDate = True
                checks(i)(c(0), c(1))
                Assert.True(gooddate(i)() = (c(3) = 1), "filter " & i & ": " & c(0) & "/" & c(1))
            Next
        Next
    End Sub
End Class

Imports WeatherImport
Imports Dao = Microsoft.Office.Interop.Access.Dao

''' <summary>Create and update weather stations, through the two weather programs' stand-ins.</summary>
Public Class StationBuildTests

    ''' <summary>The value of a column in the first row of a table whose field matches.</summary>
    Friend Shared Function Value(ByVal mdb As String, ByVal table As String, ByVal field As String, ByVal match As String, ByVal column As String) As Object
        Dim db As Dao.Database = New Dao.DBEngine().OpenDatabase(mdb)
        Dim rs As Dao.Recordset = db.OpenRecordset(table)
        Dim found As Object = Nothing
        Do Until rs.EOF Or found IsNot Nothing
            If rs.Fields(field).Value = match Then found = rs.Fields(column).Value
            rs.MoveNext()
        Loop
        db.Close()
        Return found
    End Function

    ''' <summary>Types into a box and leaves it, as a person does.</summary>
    Friend Shared Sub Enter(ByVal box As TextBox, ByVal text As String, ByVal nextBox As Control)
        box.Focus()
        box.Text = text
        nextBox.Focus()
    End Sub

    ''' <summary>Deletes TXAUSTIN's RHUM row of monthly statistics.</summary>
    Friend Shared Sub LoseRhum(ByVal folder As String)
        Dim db As Dao.Database = New Dao.DBEngine().OpenDatabase(folder & "stations.mdb")
        db.Execute("DELETE FROM WEATHER_DATA WHERE LOOKUP = 'TXAUSTIN' AND FIELD_NAME = 'RHUM'")
        db.Close()
    End Sub

    <Fact>
    Public Sub UpdateAddsTheDaysAndTheGeneratorFillsTheRest()
        Dim folder As String = StationTests.Stations()
        LoseRhum(folder)
        Dim added As String = WeatherImportTests.Dly(folder, "added.dly", "  2019   1   1   9.0 11.00  1.00  2.00  0.50  3.00   400", "  2019   1   2   8.2999.00  3.19  0.00  0.80  4.49", "  2020   1   2  10.0 12.00  2.00  0.00  0.60  2.00")
        UI.Run(Sub()
                   Click(WeatherImportTests.Menu(), "CmdAddDly")
                   Dim update As frmUpdateWS = WeatherImport.My.MyProject.Forms.frmUpdateWS
                   ' a station short of its RHUM row: the monthly lines before it are written
                   update.cboSW.SelectedItem = "TXAUSTIN"
                   Assert.Equal(2 + 12 * 2, File.ReadAllLines(WeatherImportTests.Installed & "Wth1.DAT").Length)
                   ' a station whose daily file holds a blank line is refused with a message
                   update.cboSW.SelectedItem = "TXHOUSTON"
                   File.AppendAllLines(folder & "txaus.dly", {"", "  2019  12  31   8.2 20.15  3.19  0.00  0.80  4.49"})
                   update.cboSW.SelectedItem = "TXAUSTIN"
                   Assert.Single(Messages)
                   update.cboSW.SelectedItem = "TXHOUSTON"
                   Files.Enqueue(added)
                   update.cmdGetDly.PerformClick()
                   ' a day without CO2 after one with it is written to the generator without CO2
                   Assert.Equal(50, File.ReadAllLines(WeatherImportTests.Installed & "Ep3456.wh1")(1).Length)
                   update.CmdContinue.PerformClick()
                   Assert.Equal("TXHOUSTON Weather Station Add dly is completed", Messages.Last())
               End Sub, folder & "stations.mdb")
        Dim days() As String = File.ReadAllLines(folder & "txhou.dly")
        Assert.Equal(365 + 366, days.Length)
        Assert.StartsWith("  2019   1   1     9    11     1     2   0.5     3", days(0))
        ' a 999 the added file brings takes the month's mean from the generator
        Dim january As Double = Value(folder & "stations.mdb", "WEATHER_DATA", "FIELD_NAME", "TMX", "JANUARY")
        Assert.StartsWith("  2019   1   2   8.2" & f6_2(Math.Round(january, 2)) & "  3.19  0.00   0.8  4.49", days(1))
        Assert.StartsWith("  2020   1   2    10    12     2  0.00   0.6     2", days(366))
        ' a day the files lack takes its month's means from the station's monthly statistics
        Dim june As Double = Value(folder & "stations.mdb", "WEATHER_DATA", "FIELD_NAME", "TMX", "JUNE")
        Assert.Equal(Math.Round(june, 2), Val(Mid(days(365 + 31 + 29 + 31 + 30 + 31 + 14), 21, 6)))
    End Sub

    <Fact>
    Public Sub CreateFromAnExistingStationMergesADlyAndAddsTheStation()
        Dim folder As String = StationTests.Stations()
        LoseRhum(folder)
        ' nothing left by an earlier generator run stands in for the files this job writes
        File.Delete(WeatherImportTests.Installed & "WindA.DAT")
        File.Delete(WeatherImportTests.Installed & "EPIC3050.DLY")
        Dim merged As String = WeatherImportTests.Dly(folder, "merge.dly", "  2019   1   1   9.0 11.00  1.00  2.00  0.50  3.00", "  2020   1   1   8.0 12.00  2.00  0.00  0.60  2.00", "  2020   1   2   8.2999.00  3.19  0.00  0.80  4.49")
        UI.Run(Sub()
                   Files.Enqueue(folder & "stations.mdb")
                   Click(WeatherImportTests.Menu(), "cmdCWS")
                   Dim add As AddSW = WeatherImport.My.MyProject.Forms.AddSW
                   ' a station short of its RHUM row: the monthly lines before it are written
                   add.cboLoc.SelectedItem = "TXAUSTIN"
                   Assert.Equal(2 + 12 * 2, File.ReadAllLines(WeatherImportTests.Installed & "Wth1.DAT").Length)
                   ' a station whose daily file is missing is refused with a message
                   add.cboLoc.SelectedItem = "TXHOUSTON"
                   File.Delete(folder & "txaus.dly")
                   add.cboLoc.SelectedItem = "TXAUSTIN"
                   Assert.StartsWith("Could not find file", Messages.Single())
                   add.cboLoc.SelectedItem = "TXHOUSTON"
                   Files.Enqueue(merged)
                   add.cmdYes.PerformClick()
                   Enter(add.txtNewWS, "TXNEW", add.txtDly)
                   Enter(add.txtDly, "txnew", add.txtNewWS)
                   add.cmdContinue.PerformClick()
                   Assert.Equal("Complete Adding Weather Station", Messages.Last())
               End Sub)
        Dim days() As String = File.ReadAllLines(folder & "txnew.dly")
        Assert.Equal(365 + 366, days.Length)
        Assert.StartsWith("  2019   1   1     9    11     1     2   0.5     3", days(0))
        ' the generator fills the 999 and the days the files lack with the station's January means
        Dim tmx As String = f6_2(Math.Round(Value(folder & "stations.mdb", "WEATHER_DATA", "FIELD_NAME", "TMX", "JANUARY"), 2))
        Assert.StartsWith("  2020   1   2   8.2" & tmx & "  3.19  0.00   0.8  4.49", days(366))
        Assert.Equal("  2020   1   3", days(367).Substring(0, 14))
        Assert.Equal(tmx, days(367).Substring(20, 6))
        Assert.Equal("txnew", Value(folder & "stations.mdb", "WEATHER_LIST", "LOOKUP", "TXNEW", "STATION"))
        Assert.Equal(29.65, Value(folder & "stations.mdb", "WEATHER_LIST", "LOOKUP", "TXNEW", "LATITUDE"))
        Assert.Equal(12, StationTests.Rows(folder & "stations.mdb", "WEATHER_DATA", "TXNEW"))
        ' the generator's monthly lines: thirteen, in Write_Weather2Set's order, the shared line twelfth
        Dim wth() As String = File.ReadAllLines(WeatherImportTests.Installed & "Wth1.DAT").Skip(2).Where(Function(l) l <> "").ToArray()
        Assert.Equal(13, wth.Length)
        Assert.Equal(f6_2(Value(folder & "stations.mdb", "WEATHER_DATA", "FIELD_NAME", "TMX", "JANUARY")), wth(0).Substring(0, 6))
        Assert.Equal(String.Concat(Enumerable.Repeat("  0.00", 12)), wth(10))
        ' the monthly statistics come from the new daily file: the Januaries' mean maximum
        Dim january As Double = days.Where(Function(d) Mid(d, 7, 4) = "   1").Average(Function(d) Val(Mid(d, 21, 6)))
        Assert.Equal(Math.Round(january, 2), CDbl(Value(folder & "stations.mdb", "WEATHER_DATA", "LOOKUP", "TXNEW", "JANUARY")), 2)
    End Sub

    <Fact>
    Public Sub CreateFromTwoYearsOfDaysAddsTheStationAndItsMonthlyFile()
        Dim folder As String = StationTests.Stations()
        Dim year2019() As String = File.ReadAllLines(folder & "txhou.dly")
        Dim twoYears As String = WeatherImportTests.Dly(folder, "two.dly", year2019.Select(Function(d) "  2018" & d.Substring(6)).Concat(year2019).ToArray())
        ' a year short of a day, or only one year, is not two complete years
        Dim shortYear As String = WeatherImportTests.Dly(folder, "short.dly", File.ReadAllLines(twoYears).Where(Function(d, i) i <> 40).ToArray())
        UI.Run(Sub()
                   Click(WeatherImportTests.Menu(), "cmdCWSDLY")
                   Dim make As frmWXPM = WeatherImport.My.MyProject.Forms.frmWXPM
                   For Each refused In {shortYear, folder & "txaus.dly"}
                       Files.Enqueue(refused)
                       make.cmdGetDly.PerformClick()
                       Assert.StartsWith(" to make a Month weather File for new weather station you must have two years of data.", Messages.Last())
                       Assert.False(make.Panel1.Visible)
                   Next
                   Files.Enqueue(twoYears)
                   make.cmdGetDly.PerformClick()
                   make.cmdTiger.PerformClick()
                   Assert.True(WeatherImport.My.MyProject.Forms.frmTigerMap.Visible)
                   WeatherImport.My.MyProject.Forms.frmTigerMap.cmdClose.PerformClick()
                   Assert.True(make.Visible)
                   make.cboSW.SelectedItem = "TXHOUSTON"
                   make.txtNewWS.Text = "TXTWO"
                   make.txtDly.Text = "txtwo"
                   make.cmdContinue.PerformClick()
                   Assert.Equal("new Weather Station TXTWO Add is Complete", Messages.Last())
               End Sub, folder & "stations.mdb")
        Dim days() As String = File.ReadAllLines(folder & "txtwo.dly")
        Assert.Equal(730, days.Length)
        Assert.Equal("txtwo", Value(folder & "stations.mdb", "WEATHER_LIST", "LOOKUP", "TXTWO", "STATION"))
        Assert.Equal("48201", Value(folder & "stations.mdb", "WEATHER_LIST", "LOOKUP", "TXTWO", "FIPS"))
        Assert.Equal(12, StationTests.Rows(folder & "stations.mdb", "WEATHER_DATA", "TXTWO"))
        Dim january As Double = days.Take(31).Concat(days.Skip(365).Take(31)).Average(Function(d) Val(Mid(d, 21, 6)))
        Assert.Equal(Math.Round(january, 2), CDbl(Value(folder & "stations.mdb", "WEATHER_DATA", "LOOKUP", "TXTWO", "JANUARY")), 2)
    End Sub
    <Fact>
    Public Sub MissingDaysAndValuesTakeTheCalendarDaysAverage()
        Dim folder As String = StationTests.Stations()
        Dim filled As New Dictionary(Of String, Double())
        UI.Run(Sub()
                   Click(WeatherImportTests.Menu(), "cmdCWSDLY")
                   Dim make As frmWXPM = WeatherImport.My.MyProject.Forms.frmWXPM
                   MyDatabase.Execute("delete from dly_temp")
                   Dim days As Dao.Recordset = MyDatabase.OpenRecordset("dly_temp")
                   ' year, month, day, tmax, tmin, wind
                   For Each d In {({2018, 1, 1, 10, 0, 2}), ({2018, 1, 3, 14, 0, 4}), ({2019, 1, 1, 999, 0, 999}), ({2019, 1, 2, 12, 0, 3}), ({2020, 1, 2, 16, 0, 5}), ({2020, 1, 1, 30, 40, 6})}
                       days.AddNew()
                       days!Year = d(0) : days!Month = d(1) : days!Day = d(2) : days!Tmax = d(3) : days!Tmin = d(4) : days!wind = d(5)
                       days!SRAD = 10 : days!precip = 0 : days!RHUM = 0.5 : days!CO2 = 0
                       days.Update()
                   Next
                   days.Close()
                   make.GetAve()
                   FillAveTbl()
                   make.FindMissing2()
                   make.Find999()
                   days = MyDatabase.OpenRecordset("dly_temp")
                   Do Until days.EOF
                       filled(days!Year & "-" & days!Month & "-" & days!Day) = {days!Tmax, days!wind}
                       days.MoveNext()
                   Loop
               End Sub, folder & "stations.mdb")
        ' every day from the first to the last, once
        Assert.Equal(365 + 365 + 2, filled.Count)
        ' 2018-01-02 was missing: January 2's means over the years, 12 and 16 for tmax and 3 and 5 for wind
        Assert.Equal({14.0, 4.0}, filled("2018-1-2"))
        ' a 999 takes the day's mean; a maximum below its minimum is left out of the mean
        Assert.Equal({10.0, 4.0}, filled("2019-1-1"))
        Assert.Equal({30.0, 6.0}, filled("2020-1-1"))
    End Sub
End Class

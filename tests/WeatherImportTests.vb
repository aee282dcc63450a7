Imports WeatherImport

''' <summary>WeatherImport's main menu: units, Excel text, combine, edit/check and the download screen.</summary>
Public Class WeatherImportTests
    ''' <summary>
    ''' Base directory with any trailing slashes trimmed and one "/" appended, so file names such as
    ''' Units.txt can be joined to it by plain concatenation.
    ''' </summary>
    Friend Shared ReadOnly Installed As String = AppDomain.CurrentDomain.BaseDirectory.TrimEnd("/"c) & "/"

    ''' <summary>Starts WeatherImport as its start does, its windows closed: the main menu, shown.</summary>
    Friend Shared Function Menu() As fMain
        ' The open forms are copied into a list first, because closing a form changes
        ' Application.OpenForms while it is being enumerated.
        For Each open As Form In Application.OpenForms.Cast(Of Form)().ToList()
            open.Close()
        Next
        ' Setting a My.Forms default instance to Nothing disposes it, so the next access builds a
        ' fresh main menu instead of reusing one left by an earlier test.
        WeatherImport.My.MyProject.Forms.fMain = Nothing
        Dim main As fMain = Started(Function() WeatherImport.My.MyProject.Forms.fMain)
        main.Show()
        Return main
    End Function

    ''' <summary>
    ''' Writes each given line into folder &amp; name and returns that path; no separator is
    ''' inserted, so the folder must already end with one.
    ''' </summary>
    Friend Shared Function Dly(ByVal folder As String, ByVal name As String, ByVal ParamArray lines() As String) As String
        File.WriteAllLines(folder & name, lines)
        Return folder & name
    End Function

    ''' <summary>Types a value into a cell of the edit grid and leaves it, as a person does.</summary>
    Friend Shared Sub Type(ByVal grid As DataGridView, ByVal row As Integer, ByVal col As Integer, ByVal value As String)
        ' BeginEdit(True) opens the cell with its text selected and EndEdit commits it; moving the
        ' current cell one column left then leaves the cell as a person would, so col must be at
        ' least 1.
        grid.Focus()
        grid.CurrentCell = grid.Rows(row).Cells(col)
        grid.BeginEdit(True)
        grid.EditingControl.Text = value
        grid.EndEdit()
        grid.CurrentCell = grid.Rows(row).Cells(col - 1)
    End Sub

    ''' <summary>
    ''' Units chosen on the menu go into Units.txt, and a later start and the edit grid follow them.
    ''' </summary>
    <Fact>
    Public Sub UnitsAreKeptInUnitsTxtForTheNextStart()
        Dim file As String = Dly(NewFolder(), "units.dly", "  2020   1   1  10.5 25.00 15.00 12.70  0.00  0.00")
        UI.Run(Sub()
                   Menu().rdUnit2.PerformClick()
                   Assert.Equal({"English", "1"}, IO.File.ReadAllLines(Installed & "Units.txt"))
                   ' the next start reads English back, and Edit shows and takes °F
                   Dim editor As frmEdit = Edit(file)
                   Assert.Equal("English", Cv(0, 1))
                   ' Row 2 is the file's first day, and column 5 shows its Tmax: the stored 25 °C
                   ' appears as 25 × 9/5 + 32 = 77 °F.
                   Assert.Equal(77.0, CDbl(editor.DataGridView1.Rows(2).Cells(5).Value))
                   ' Typing 86 °F into column 6 is saved as (86 − 32) × 5/9 = 30 °C, which the
                   ' rewritten file shows.
                   Type(editor.DataGridView1, 2, 6, "86")
                   editor.cmdSave.PerformClick()
                   editor.cmdBack2.PerformClick()
                   Dim again As fMain = Menu()
                   Assert.True(again.rdUnit2.Checked)
                   ' Switching back to metric rewrites Units.txt, which the assertion after the
                   ' run checks.
                   again.rdUnit1.PerformClick()
               End Sub)
        Assert.Equal({"Metric", "2"}, IO.File.ReadAllLines(Installed & "Units.txt"))
        ' Values are rewritten at fixed widths: 25.00 becomes 25, 12.70 becomes 12.7, and an
        ' absent last column becomes 0.000.
        Assert.Equal({"  2020   1   1  10.5    30    15  12.7  0.00  0.00 0.000"}, IO.File.ReadAllLines(file))
    End Sub

    <Fact>
    Public Sub ExcelTextInFahrenheitAndInchesBecomesADly()
        Dim folder As String = NewFolder()
        ' Rows are out of date order, one has a blank Tmin, one a blank precipitation plus extra
        ' columns, and one names day 30 of month 2.
        File.WriteAllText(folder & "excel.txt", "Year" & vbTab & "Month" & vbTab & "Day" & vbTab & "SRAD" & vbTab & "Tmax" & vbTab & "Tmin" & vbTab & "Precip" & vbCrLf &
                          "2020" & vbTab & "1" & vbTab & "2" & vbTab & "12" & vbTab & "68" & vbTab & "50" & vbTab & "" & vbTab & "65" & vbTab & "3.5" & vbTab & "410" & vbCrLf &
                          "2020" & vbTab & "1" & vbTab & "1" & vbTab & "10.5" & vbTab & "77" & vbTab & "" & vbTab & "0.5" & vbCrLf &
                          "2020" & vbTab & "2" & vbTab & "30" & vbTab & "10" & vbTab & "77" & vbTab & "59" & vbTab & "0.5" & vbCrLf)
        UI.Run(Sub()
                   Click(Menu(), "cmdExcel")
                   Dim units As frmExcelFile = WeatherImport.My.MyProject.Forms.frmExcelFile
                   ' Fahrenheit, inches and the save choice are picked before continuing; the path
                   ' queued next is the one the save step gets.
                   units.optTemp0.PerformClick()
                   units.optRain0.PerformClick()
                   units.optSave0.PerformClick()
                   Files.Enqueue(folder & "new.dly")
                   units.cmdCont.PerformClick()
               End Sub, folder & "excel.txt")
        ' a blank Tmin or precip stays the missing marker 999 through the unit change
        Dim written() As String = {"  2020   1   1  10.5    25   999  12.7  0.00  0.00 0.000", "  2020   1   2    12    20    10   999    65   3.5   410"}
        ' Jan 1 comes out first: 77 °F gives 25 °C and 0.5 in × 25.4 gives 12.7 mm; Jan 2 gives 68
        ' → 20 and 50 → 10 with 65, 3.5 and 410 carried; the impossible date is not written.
        Assert.Equal(written, File.ReadAllLines(folder & "new.dly"))
        ' a save cancelled the next time writes nothing over the file saved before
        UI.Run(Sub()
                   Click(Menu(), "cmdExcel")
                   Dim units As frmExcelFile = WeatherImport.My.MyProject.Forms.frmExcelFile
                   units.optTemp1.PerformClick()
                   units.optRain1.PerformClick()
                   units.optSave0.PerformClick()
                   ' No path is queued this time, so the save step gets none.
                   units.cmdCont.PerformClick()
               End Sub, folder & "excel.txt")
        Assert.Contains("did not complete", Messages.Last())
        Assert.Equal(written, File.ReadAllLines(folder & "new.dly"))
    End Sub

    <Fact>
    Public Sub CombineKeepsTheFirstFilesDaysAndAddsTheOthers()
        Dim folder As String = NewFolder()
        ' The first file has days 1 and 3, the second days 1 and 2; both start with day 1 but with
        ' different values.
        Dim first As String = Dly(folder, "first.dly", "  2020   1   1  10.5    25    15  12.7  0.00  0.00 0.000", "  2020   1   3    11    21    11     0     0     0   420")
        Dim second As String = Dly(folder, "second.dly", "  2020   1   1     1     2     3     4     5     6", "  2020   1   2    12    20    10  0.00    65   3.5 0.000")
        ' The combined days are written over the second file: day 1 from the first file, day 2
        ' from the second and day 3 from the first, in date order, with the 0 values padded to
        ' 0.00.
        UI.Run(Sub() Click(Menu(), "cmdCombine"), first, second)
        Assert.Equal({"  2020   1   1  10.5    25    15  12.7  0.00  0.00 0.000", "  2020   1   2    12    20    10  0.00    65   3.5 0.000", "  2020   1   3    11    21    11  0.00  0.00  0.00   420"}, File.ReadAllLines(second))
    End Sub

    ''' <summary>Opens a .dly for editing from the menu: Edit/Check, then the .dly button.</summary>
    Friend Shared Function Edit(ByVal file As String) As frmEdit
        ' Edit/Check opens a selection screen; the path is queued before its .dly button, which
        ' then opens the grid editor.
        Click(Menu(), "cmdEditFile")
        Files.Enqueue(file)
        Click(WeatherImport.My.MyProject.Forms.frmEdit1, "cmdSelDly")
        Return WeatherImport.My.MyProject.Forms.frmEdit
    End Function

    <Fact>
    Public Sub AnEditSavedIsRewrittenToTheDly()
        ' The third day has a blank precipitation field, and only the first day has a CO2 value.
        Dim file As String = Dly(NewFolder(), "edit.dly", "  2020   1   1  10.5 25.00 15.00 12.70  0.00  0.00   400", "  2020   1   2  12.0 20.00 10.00  0.00 65.00  3.50", "  2020   1   3  12.0 20.00 10.00       65.00  3.50")
        UI.Run(Sub()
                   Dim editor As frmEdit = Edit(file)
                   ' Three days give five rows, the days starting at row 2.
                   Assert.Equal(5, editor.DataGridView1.Rows.Count)
                   Assert.Equal(25.0, CDbl(editor.DataGridView1.Rows(2).Cells(5).Value))
                   Type(editor.DataGridView1, 3, 6, "23.45")
                   Type(editor.DataGridView1, 3, 10, "2.5")
                   ' The typed texts are held in DelArray at the typed column and row, and any
                   ' edit makes the save button visible.
                   Assert.Equal("23.45 2.5 True", DelArray(6, 3) & " " & DelArray(10, 3) & " " & editor.cmdSave.Visible)
                   editor.cmdSave.PerformClick()
                   Assert.Equal(23.45, CDbl(editor.DataGridView1.Rows(3).Cells(5).Value))
                   editor.cmdBack2.PerformClick()
               End Sub)
        ' a metric Tmax keeps its decimals, the CO2 of the day not edited is written again, and a
        ' blank precipitation is missing
        Assert.Equal({"  2020   1   1  10.5    25    15  12.7  0.00  0.00   400", "  2020   1   2    12 23.45    10   2.5    65   3.5 0.000", "  2020   1   3    12    20    10   999    65   3.5 0.000"}, IO.File.ReadAllLines(file))
    End Sub

    <Fact>
    Public Sub MissingDaysAreAddedAsMissingValues()
        ' 2020 is a leap year, so both Feb 29 and Mar 1 are absent between the two days.
        Dim file As String = Dly(NewFolder(), "gap.dly", "  2020   2  28  10.5 25.00 15.00 12.70  0.00  0.00", "  2020   3   2  12.0 20.00 10.00  0.00 65.00  3.50")
        UI.Run(Sub()
                   Dim editor As frmEdit = Edit(file)
                   editor.cmdMissDay.PerformClick()
                   ' Two days plus the two added ones give six rows; row 3 is Feb 29, marked red
                   ' as missing.
                   Assert.Equal(6, editor.DataGridView1.Rows.Count)
                   Assert.Equal(Color.Red, editor.DataGridView1.Rows(3).Cells(5).Style.BackColor)
                   editor.cmdBack2.PerformClick()
               End Sub)
        Assert.Equal({"  2020   2  28  10.5    25    15  12.7  0.00  0.00 0.000",
                      "  2020   2  29   999   999   999   999   999   999   999",
                      "  2020   3   1   999   999   999   999   999   999   999",
                      "  2020   3   2    12    20    10  0.00    65   3.5 0.000"}, IO.File.ReadAllLines(file))
    End Sub

    <Fact>
    Public Sub ADayIsAddedAndABadOrKnownOneRefused()
        Dim file As String = Dly(NewFolder(), "add.dly", "  2021   1   1  10.5 25.00 15.00 12.70  0.00  0.00")
        UI.Run(Sub()
                   Dim editor As frmEdit = Edit(file)
                   Dim add As AddDayEdit = WeatherImport.My.MyProject.Forms.AddDayEdit
                   ' 2021 is not a leap year, so Feb 29 is refused; Jan 1 is already in the file;
                   ' only Jan 2 is added.
                   For Each day In {"2021,2,29", "2021,1,1", "2021,1,2"}
                       editor.cmdAddrec.PerformClick()
                       Dim ymd() As String = day.Split(","c)
                       add.txtYear.Text = ymd(0)
                       add.txtMonth.Text = ymd(1)
                       add.txtDay.Text = ymd(2)
                       add.cmdOK.PerformClick()
                   Next
                   ' Only the two refused days leave a message; the accepted one does not.
                   Assert.Equal({"The date you entered is not a valid date", "This date is already in the weather file"}, Messages)
                   Assert.True(AddDate)
                   Assert.Equal(4, editor.DataGridView1.Rows.Count)
                   editor.cmdBack2.PerformClick()
               End Sub)
        Assert.Equal({"  2021   1   1  10.5    25    15  12.7  0.00  0.00 0.000", "  2021   1   2   999   999   999   999   999   999   999"}, IO.File.ReadAllLines(file))
    End Sub

    ''' <summary>The processes whose command line names the program.</summary>
    Friend Shared Function Running(ByVal program As String) As List(Of Integer)
        Dim found As New List(Of Integer)
        ' Each numeric directory under /proc is a process id; this test's own process is skipped.
        For Each proc As String In Directory.GetDirectories("/proc")
            Dim id As Integer
            If Integer.TryParse(Path.GetFileName(proc), id) AndAlso id <> Process.GetCurrentProcess().Id Then
                Try
                    ' A process can end between the listing and the read, and the IOException from
                    ' its cmdline is then ignored.
                    If IO.File.ReadAllText(proc & "/cmdline").Contains(program) Then found.Add(id)
                Catch ex As IOException
                End Try
            End If
        Next
        Return found
    End Function

    <Fact>
    Public Sub TheDownloadScreenListsTheSitesAndConvertStartsTheSitesFilter()
        UI.Run(Sub()
                   Click(Menu(), "Button1")
                   Dim download As fDownLoad = WeatherImport.My.MyProject.Forms.fDownLoad
                   ' Four sites are listed, the first shown by default, and the filter program
                   ' chosen follows the selected site.
                   Assert.Equal(4, download.cboAddress.Items.Count)
                   Assert.Equal("https://texaset.tamu.edu/", download.cboAddress.Text)
                   Assert.Equal("TexasEtFilter.exe", DlyString)
                   download.cboAddress.SelectedItem = "https://www.ncdc.noaa.gov/cdo-web/"
                   Assert.Equal("NOAAFIlter.exe", DlyString)
                   Assert.Equal("Convert NOAA Weather .txt File To Weather File(.dly)", download.cmdConvert.Text)
                   ' Help opens the PDF viewer form on a file that has to exist on disk.
                   download.CmdMHelp.PerformClick()
                   Assert.EndsWith("NOAA.pdf", WeatherImport.My.MyProject.Forms.frmAdobe.AxAcroPDF1.src)
                   Assert.True(IO.File.Exists(WeatherImport.My.MyProject.Forms.frmAdobe.AxAcroPDF1.src))
                   download.cmdConvert.PerformClick()
               End Sub)
        Dim started As List(Of Integer) = Nothing
        ' Polls up to 50 times, 100 ms apart, about 5 seconds in all, for the started filter.
        For wait As Integer = 1 To 50
            started = Running("NOAAFIlter.exe")
            If started.Count > 0 Then Exit For
            Threading.Thread.Sleep(100)
        Next
        Assert.NotEmpty(started)
        ' a filter that cannot load what lies beside it ends in its Load; a started one stays open
        Threading.Thread.Sleep(3000)
        Dim stillRunning As List(Of Integer) = Running("NOAAFIlter.exe")
        ' Filters still running are killed before the comparison, so a failing assertion leaves no
        ' process behind; equality means each started filter was still open after 3 seconds.
        stillRunning.ForEach(Sub(id) Process.GetProcessById(id).Kill())
        Assert.Equal(started, stillRunning)
    End Sub

    <Fact>
    Public Sub NewCellsAreCheckedAgainstTheirRanges()
        Dim file As String = Dly(NewFolder(), "ranges.dly", "  2020   1   1  10.5 25.00 15.00 12.70  0.00  0.00")
        UI.Run(Sub()
                   Dim grid As DataGridView = Edit(file).DataGridView1
                   ' Row 2 is the only day; -1 in column 4 is refused with the "less then 0"
                   ' message and the cell is cleared.
                   Type(grid, 2, 4, "-1")
                   ' The queued answers reply to the next keep-it questions: Yes keeps 400 in
                   ' column 10, No clears 60 in column 6.
                   Buttons.Enqueue("Yes")
                   Type(grid, 2, 10, "400")
                   Buttons.Enqueue("No")
                   Type(grid, 2, 6, "60")
                   ' 150 in column 12 is cleared with a message but no question; 5 in column 14
                   ' passes, and "abc" in column 8 is cleared without a message, giving four
                   ' messages in all.
                   Type(grid, 2, 12, "150")
                   Type(grid, 2, 14, "5")
                   Type(grid, 2, 8, "abc")
                   Assert.Equal({"", "400", "", "", "5", ""}, {4, 10, 6, 12, 14, 8}.Select(Function(c) CStr(DelArray(c, 2))))
                   Assert.Equal(4, Messages.Count)
                   Assert.Contains("Can not be less then 0", Messages(0))
                   Assert.Contains("out of the upper range. do you want to keep it", Messages(1))
                   Assert.Contains("out of the upper range. ", Messages(3))
                   ' Back without rewrite leaves the file as it was
                   WeatherImport.My.MyProject.Forms.frmEdit.cmdBack.PerformClick()
                   Assert.True(WeatherImport.My.MyProject.Forms.frmEdit1.Visible)
               End Sub)
        Assert.Equal({"  2020   1   1  10.5 25.00 15.00 12.70  0.00  0.00"}, IO.File.ReadAllLines(file))
    End Sub

    <Fact>
    Public Sub LeapYearsAndMonthLengths()
        ' 1900 is a century not divisible by 400, so not leap; 2000 is; 2024 is divisible by 4;
        ' 2023 is not.
        Assert.Equal({False, True, True, False}, {1900, 2000, 2024, 2023}.Select(Function(y) CBool(Leapyear(y))))
        ' the same where the decimal separator is a comma
        Dim culture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        ' Run again under a culture that writes decimals with a comma, then the thread's culture
        ' is restored even if the assertion fails.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
        Try
            Assert.False(CBool(Leapyear(2023)))
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = culture
        End Try
        ' Each case is year, month, day, and 1 for a valid date; Leapyear runs for the year before
        ' the check, and GoodDate is reset to True so a previous case's result cannot carry over.
        For Each c In {({2024, 2, 29, 1}), ({2023, 2, 29, 0}), ({2023, 4, 31, 0}), ({2023, 4, 30, 1}), ({2023, 13, 1, 0}), ({2023, 1, 0, 0})}
            Leapyear(c(0))
            GoodDate = True
            CkMyDate(c(1), c(2))
            Assert.True(GoodDate = (c(3) = 1), c(0) & "/" & c(1) & "/" & c(2))
        Next
    End Sub

    <Fact>
    Public Sub TheFormattersPadToTheirWidths()
        ' Each formatter right-aligns to its width: 10.54 rounds to 10.5, 2.5 drops its trailing
        ' zeros, zero keeps 0.00 or 0.000 in the two- and three-decimal forms, and 0.04 rounds to
        ' a bare 0.
        Assert.Equal({"  2020", "  12", "   0", "  10.5", "   2.5", "  0.00", " 0.000", "     0"},
                     {f6x_0(2020), f4x_0(12), f4x_0(0), f6_1(10.54), f6_2(2.5), f6_2(0), f6_3(0), f6_1(0.04)})
    End Sub
End Class

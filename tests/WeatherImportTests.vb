Imports WeatherImport

''' <summary>WeatherImport's main menu: units, Excel text, combine, edit/check and the download screen.</summary>
Public Class WeatherImportTests
    Friend Shared ReadOnly Installed As String = AppDomain.CurrentDomain.BaseDirectory.TrimEnd("/"c) & "/"

    ''' <summary>Starts WeatherImport as its start does: the main menu, shown.</summary>
    Friend Shared Function Menu() As fMain
        WeatherImport.My.MyProject.Forms.fMain = Nothing
        Dim main As fMain = Started(Function() WeatherImport.My.MyProject.Forms.fMain)
        main.Show()
        Return main
    End Function

    Friend Shared Function Dly(ByVal folder As String, ByVal name As String, ByVal ParamArray lines() As String) As String
        File.WriteAllLines(folder & name, lines)
        Return folder & name
    End Function

    ''' <summary>Types a value into a cell of the edit grid and leaves it, as a person does.</summary>
    Friend Shared Sub Type(ByVal grid As DataGridView, ByVal row As Integer, ByVal col As Integer, ByVal value As String)
        grid.Focus()
        grid.CurrentCell = grid.Rows(row).Cells(col)
        grid.BeginEdit(True)
        grid.EditingControl.Text = value
        grid.EndEdit()
        grid.CurrentCell = grid.Rows(row).Cells(col - 1)
    End Sub

    <Fact>
    Public Sub UnitsAreKeptInUnitsTxtForTheNextStart()
        UI.Run(Sub()
                   Menu().rdUnit2.PerformClick()
                   Assert.Equal({"English", "1"}, File.ReadAllLines(Installed & "Units.txt"))
                   Dim again As fMain = Menu()
                   Assert.True(again.rdUnit2.Checked)
                   Assert.Equal("English", Cv(0, 1))
                   again.rdUnit1.PerformClick()
               End Sub)
        Assert.Equal({"Metric", "2"}, File.ReadAllLines(Installed & "Units.txt"))
    End Sub

    <Fact>
    Public Sub ExcelTextInFahrenheitAndInchesBecomesADly()
        Dim folder As String = NewFolder()
        File.WriteAllText(folder & "excel.txt", "Year" & vbTab & "Month" & vbTab & "Day" & vbTab & "SRAD" & vbTab & "Tmax" & vbTab & "Tmin" & vbTab & "Precip" & vbCrLf &
                          "2020" & vbTab & "1" & vbTab & "2" & vbTab & "12" & vbTab & "68" & vbTab & "50" & vbTab & "0" & vbTab & "65" & vbTab & "3.5" & vbCrLf &
                          "2020" & vbTab & "1" & vbTab & "1" & vbTab & "10.5" & vbTab & "77" & vbTab & "59" & vbTab & "0.5" & vbCrLf &
                          "2020" & vbTab & "2" & vbTab & "30" & vbTab & "10" & vbTab & "77" & vbTab & "59" & vbTab & "0.5" & vbCrLf)
        UI.Run(Sub()
                   Click(Menu(), "cmdExcel")
                   Dim units As frmExcelFile = WeatherImport.My.MyProject.Forms.frmExcelFile
                   units.optTemp0.PerformClick()
                   units.optRain0.PerformClick()
                   units.optSave0.PerformClick()
                   Files.Enqueue(folder & "new.dly")
                   units.cmdCont.PerformClick()
               End Sub, folder & "excel.txt")
        Assert.Equal({"  2020   1   1  10.5    25    15  12.7  0.00  0.00 0.000", "  2020   1   2    12    20    10  0.00    65   3.5 0.000"}, File.ReadAllLines(folder & "new.dly"))
    End Sub

    <Fact>
    Public Sub CombineKeepsTheFirstFilesDaysAndAddsTheOthers()
        Dim folder As String = NewFolder()
        Dim first As String = Dly(folder, "first.dly", "  2020   1   1  10.5    25    15  12.7  0.00  0.00 0.000", "  2020   1   3    11    21    11     0     0     0")
        Dim second As String = Dly(folder, "second.dly", "  2020   1   1     1     2     3     4     5     6", "  2020   1   2    12    20    10  0.00    65   3.5 0.000")
        UI.Run(Sub() Click(Menu(), "cmdCombine"), first, second)
        Assert.Equal({"  2020   1   1  10.5    25    15  12.7  0.00  0.00 0.000", "  2020   1   2    12    20    10  0.00    65   3.5 0.000", "  2020   1   3    11    21    11  0.00  0.00  0.00 0.000"}, File.ReadAllLines(second))
    End Sub

    ''' <summary>Opens a .dly for editing from the menu: Edit/Check, then the .dly button.</summary>
    Friend Shared Function Edit(ByVal file As String) As frmEdit
        Click(Menu(), "cmdEditFile")
        Files.Enqueue(file)
        Click(WeatherImport.My.MyProject.Forms.frmEdit1, "cmdSelDly")
        Return WeatherImport.My.MyProject.Forms.frmEdit
    End Function

    <Fact>
    Public Sub AnEditSavedIsRewrittenToTheDly()
        Dim file As String = Dly(NewFolder(), "edit.dly", "  2020   1   1  10.5 25.00 15.00 12.70  0.00  0.00", "  2020   1   2  12.0 20.00 10.00  0.00 65.00  3.50")
        UI.Run(Sub()
                   Dim editor As frmEdit = Edit(file)
                   Assert.Equal(4, editor.DataGridView1.Rows.Count)
                   Assert.Equal(25.0, CDbl(editor.DataGridView1.Rows(2).Cells(5).Value))
                   Type(editor.DataGridView1, 3, 6, "30")
                   Type(editor.DataGridView1, 3, 10, "2.5")
                   Assert.Equal("30 2.5 True", DelArray(6, 3) & " " & DelArray(10, 3) & " " & editor.cmdSave.Visible)
                   editor.cmdSave.PerformClick()
                   Assert.Equal(30.0, CDbl(editor.DataGridView1.Rows(3).Cells(5).Value))
                   editor.cmdBack2.PerformClick()
               End Sub)
        Assert.Equal({"  2020   1   1  10.5    25    15  12.7  0.00  0.00 0.000", "  2020   1   2    12    30    10   2.5    65   3.5 0.000"}, IO.File.ReadAllLines(file))
    End Sub

    <Fact>
    Public Sub MissingDaysAreAddedAsMissingValues()
        Dim file As String = Dly(NewFolder(), "gap.dly", "  2020   2  28  10.5 25.00 15.00 12.70  0.00  0.00", "  2020   3   2  12.0 20.00 10.00  0.00 65.00  3.50")
        UI.Run(Sub()
                   Dim editor As frmEdit = Edit(file)
                   editor.cmdMissDay.PerformClick()
                   Assert.Equal(6, editor.DataGridView1.Rows.Count)
                   Assert.Equal(Color.Red, editor.DataGridView1.Rows(3).Cells(5).Style.BackColor)
                   editor.cmdBack2.PerformClick()
               End Sub)
        Assert.Equal({"  2020   2  28  10.5    25    15  12.7  0.00  0.00 0.000",
                      "  2020   2  29   999   999   999   999   999   999 0.000",
                      "  2020   3   1   999   999   999   999   999   999 0.000",
                      "  2020   3   2    12    20    10  0.00    65   3.5 0.000"}, IO.File.ReadAllLines(file))
    End Sub

    <Fact>
    Public Sub ADayIsAddedAndABadOrKnownOneRefused()
        Dim file As String = Dly(NewFolder(), "add.dly", "  2021   1   1  10.5 25.00 15.00 12.70  0.00  0.00")
        UI.Run(Sub()
                   Dim editor As frmEdit = Edit(file)
                   Dim add As AddDayEdit = WeatherImport.My.MyProject.Forms.AddDayEdit
                   For Each day In {"2021,2,29", "2021,1,1", "2021,1,2"}
                       editor.cmdAddrec.PerformClick()
                       Dim ymd() As String = day.Split(","c)
                       add.txtYear.Text = ymd(0)
                       add.txtMonth.Text = ymd(1)
                       add.txtDay.Text = ymd(2)
                       add.cmdOK.PerformClick()
                   Next
                   Assert.Equal({"The date you entered is not a valid date", "This date is already in the weather file"}, Messages)
                   Assert.True(AddDate)
                   Assert.Equal(4, editor.DataGridView1.Rows.Count)
                   editor.cmdBack2.PerformClick()
               End Sub)
        Assert.Equal({"  2021   1   1  10.5    25    15  12.7  0.00  0.00 0.000", "  2021   1   2   999   999   999   999   999   999 0.000"}, IO.File.ReadAllLines(file))
    End Sub
End Class

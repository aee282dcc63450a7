Imports System.IO
''' <summary>
''' cmdStart checks that the chosen file's first line is a NOAA header. Climatolfilter1 then loads
''' its days into dly_temp, Valdata cleans each row in place, and WriteflatfileTb writes the table
''' to the chosen .dly file. All of these steps share the one database opened at load.
''' </summary>
Public Class Main
    ' convert a NOAA Climate Data Online daily summaries .txt file (comma text, standard units) to dly
    ' STATION,STATION_NAME,DATE,PRCP,TMAX,TMIN with the date as yyyymmdd; -9999 marks a missing value
    Dim tyear As Integer
    ''' <summary>
    ''' Scratch values for the line being parsed in Climatolfilter1; each is set again for every
    ''' line, so nothing carries from one row to the next.
    ''' </summary>
    Dim tmon As Integer
    Dim Tday As Integer
    Dim tMax As Double
    Dim tMin As Double
    Dim tprecip As Double
    Dim Climateline As String
    Dim sdate As String
    Dim smax As String
    Dim smin As String
    Dim sprecip As String

    Private Sub Main_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.CenterToScreen()
        ProgressBar1.Visible = False
        ' EditDLY.mdb must sit in the program's own folder
        WMDBPath = My.Application.Info.DirectoryPath
        WMDBPath = WMDBPath & "\"
        WFFile = WMDBPath & "EditDLY.mdb"
        ' MyDatabaseWf stays open for the form's life, and each import reuses it.
        MyWorkspace = DAODBEngine_definst.Workspaces(0)
        MyDatabaseWf = MyWorkspace.OpenDatabase(WFFile)
    End Sub

    Private Sub ButExit_Click(sender As System.Object, e As System.EventArgs) Handles ButExit.Click
        End
    End Sub

    Private Sub cmdStart_Click(sender As System.Object, e As System.EventArgs) Handles cmdStart.Click
        Dim OpenFileDialog1 As New OpenFileDialog
        Dim Header() As String
        OpenFileDialog1.InitialDirectory = WMDBPath & "Imported files"
        OpenFileDialog1.Title = "Find NOAA Weather .txt File"
        OpenFileDialog1.Filter = "Weather file (*.txt)|*.txt|All Files (*.*)|*.*"
        OpenFileDialog1.FilterIndex = 1
        OpenFileDialog1.RestoreDirectory = True
        If OpenFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            importfilename = OpenFileDialog1.FileName
        Else
            MsgBox(" no NOAA WeatherFile.txt were found")
            Exit Sub
        End If
        ' only the first line is checked: its first three fields must be STATION, STATION_NAME and DATE
        Dim sr As StreamReader = File.OpenText(importfilename)
        ' The two extra commas make Split give at least three fields. A short first line such as
        ' STATION alone, or an empty file whose ReadLine gives Nothing, then fails the test below
        ' instead of indexing past the array.
        Buffer = sr.ReadLine() & ",,"
        sr.Close()
        Header = Split(Buffer, ",")
        If Trim(Header(0)) <> "STATION" Or Trim(Header(1)) <> "STATION_NAME" Or Trim(Header(2)) <> "DATE" Then
            MsgBox(" The File you seleced is not a valued NOAA txt File", MsgBoxStyle.Critical)
            Exit Sub
        End If
        Climatolfilter1()
    End Sub

    Sub Climatolfilter1()
        Dim myStream As Stream
        Dim saveFileDialog1 As New SaveFileDialog
        Dim Fields() As String
        ' Any runtime error from here on jumps to getfile. sr is still Nothing if the failure
        ' comes before the input is reopened, which is why getfile tests it.
        On Error GoTo getfile
        saveFileDialog1.InitialDirectory = WMDBPath & "Imported files"
        saveFileDialog1.Title = "Set name and location to Save File"
        saveFileDialog1.Filter = "Weather Files (*.dly)|*.dly"
        saveFileDialog1.FilterIndex = 2
        saveFileDialog1.RestoreDirectory = True
        If saveFileDialog1.ShowDialog() = DialogResult.OK Then
            ' The chosen file is opened only to see that it can be made, and is closed at once.
            ' Just its name is kept, and WriteflatfileTb writes the lines into it later.
            myStream = saveFileDialog1.OpenFile()
            If (myStream IsNot Nothing) Then
                Exportfilename = saveFileDialog1.FileName
                myStream.Close()
            End If
        Else
            MsgBox("The import climate operation has been canceled", MsgBoxStyle.Information, MyApTitle & " from:  CombClimfiles")
            Exit Sub
        End If
        ProgressBar1.Visible = True
        ProgressBar1.Value = 0
        ' dly_temp is emptied so that it holds only this file's days, since Valdata and
        ' WriteflatfileTb read the whole table.
        MyDatabaseWf.Execute("delete from dly_temp")
        DlyTbl = MyDatabaseWf.OpenRecordset("dly_temp")
        Qg = 0
        Qt = 0
        Dim sr As StreamReader = File.OpenText(importfilename)
        With DlyTbl
            ' the header line is skipped
            Climateline = sr.ReadLine()
            Do Until sr.Peek() = -1
                Qg = Qg + 1
                If Qg = 5 Then
                    Qg = 0
                    Qt = Qt + 1
                    If Qt = 101 Then Qt = 0
                    ProgressBar1.Value = Qt
                End If
                Climateline = sr.ReadLine()
                ' Blank lines are skipped, but they have already counted toward the progress bar.
                If Len(Climateline) = 0 Then Continue Do
                ' Five extra commas guarantee that Fields(2) to Fields(5) exist. A line ending
                ' after the date gets empty precipitation and temperatures, which are not numeric
                ' and so become 999.
                Fields = Split(Climateline & ",,,,,", ",")
                sdate = Trim(Fields(2))
                sprecip = Trim(Fields(3))
                smax = Trim(Fields(4))
                smin = Trim(Fields(5))
                ' A DATE that is not eight numeric characters, such as a repeated header, drops
                ' the line. For example, 20240229 gives year 2024, month 2, day 29.
                If Len(sdate) <> 8 Or Not IsNumeric(sdate) Then Continue Do
                tyear = CInt(Mid(sdate, 1, 4))
                tmon = CInt(Mid(sdate, 5, 2))
                Tday = CInt(Mid(sdate, 7, 2))
                ' Gregorian leap rule, set before CkMyDate reads LeapY: 2024 and 2000 are leap
                ' years, 1900 is not.
                LeapY = tyear Mod 4 = 0 And (tyear Mod 100 <> 0 Or tyear Mod 400 = 0)
                ' CkMyDate only ever clears GoodDate, so it is reset for each line. An impossible
                ' date such as 20230229 drops the line.
                GoodDate = True
                CkMyDate(tmon, Tday)
                If GoodDate = False Then Continue Do
                ' degrees F to C and inches to mm; -9999 falls outside Valdata's limits and becomes 999
                If IsNumeric(smax) Then tMax = FarenToCent(CDbl(smax)) Else tMax = 999
                If IsNumeric(smin) Then tMin = FarenToCent(CDbl(smin)) Else tMin = 999
                If IsNumeric(sprecip) Then
                    ' For example, 1.00 inch gives 25.4 once rounded to two places below.
                    tprecip = CDbl(sprecip) * 25.3999996185303
                ElseIf UCase(sprecip) = "T" Then
                    tprecip = 0
                Else
                    tprecip = 999
                End If
                .AddNew()
                .Fields("year").Value = tyear
                .Fields("Month").Value = tmon
                .Fields("Day").Value = Tday
                ' These four columns are set explicitly to 0 rather than left to whatever default
                ' the table gives.
                .Fields("Solar_Radiation").Value = 0
                .Fields("Max_Temperature").Value = Math.Round(tMax, 2)
                .Fields("Min_Temperature").Value = Math.Round(tMin, 2)
                .Fields("Total_Precipitation").Value = Math.Round(tprecip, 2)
                .Fields("Relative_Humidity").Value = 0
                .Fields("Wind_Speed").Value = 0
                .Fields("CO2").Value = 0
                .Update()
            Loop
            .Close()
        End With
        sr.Close()
        ' FoundMdb is set True only here. Valdata or WriteflatfileTb turn it False on error, and
        ' each If below then skips the remaining work.
        DlyTbl = Nothing
        FoundMdb = True
        Call Valdata()
        If FoundMdb Then Call WriteflatfileTb()
        If FoundMdb Then MsgBox(importfilename & " has been SUCCESSFULLY IMPORTED as  " & Exportfilename)
        Exit Sub
getfile:
        ' This is reached from any failure in the dialog, the read loop or the table writes.
        ' dly_temp may already hold part of the file, and neither Valdata nor WriteflatfileTb
        ' runs.
        If sr IsNot Nothing Then sr.Close()
        If Err.Number = 32755 Then
            MsgBox("The import climate operation has been canceled", MsgBoxStyle.Information, MyApTitle & " from:  Climatolfilter1")
        Else
            MsgBox("The import climate operation has been Error out It did not complete the operation", MsgBoxStyle.Information, MyApTitle & " from:  Climatolfilter1")
            MsgBox(Err.Description)
        End If
        Err.Clear()
    End Sub

    ''' <summary>
    ''' Sets GoodDate to False for a month outside 1 to 12 or a day outside the month; February has
    ''' 29 days when LeapY is set.
    ''' </summary>
    Sub CkMyDate(ByRef m As Integer, ByRef i As Integer)
        ' The month is tested first, so MonthDays(m - 1) is only read for months 1 to 12. With
        ' LeapY False, month 2 day 29 exceeds 28 and clears GoodDate. m and i are ByRef but never
        ' changed.
        Dim MonthDays() As Integer = {31, If(LeapY, 29, 28), 31, 30, 31, 30, 31, 31, 30, 31, 30, 31}
        If m < 1 Or m > 12 Then
            GoodDate = False
        ElseIf i < 1 Or i > MonthDays(m - 1) Then
            GoodDate = False
        End If
    End Sub

    ''' <summary>
    ''' Walks every row of dly_temp and rewrites it. Values outside -50 to 50 degrees, or outside 0
    ''' to 500 mm, become 999, and a 999 passes through unchanged since it is above both limits. An
    ''' empty table makes MoveFirst fail, which lands in the handler and clears FoundMdb.
    ''' </summary>
    Sub Valdata()
        On Error GoTo mainA_valdat
        DlyTbl = MyDatabaseWf.OpenRecordset("dly_temp")
        With DlyTbl
            .Index = "date"
            .MoveFirst()
            Do Until .EOF
                .Edit()
                If .Fields("Max_Temperature").Value < -50 Or .Fields("Max_Temperature").Value > 50 Then .Fields("Max_Temperature").Value = 999
                If .Fields("Min_Temperature").Value < -50 Or .Fields("Min_Temperature").Value > 50 Then .Fields("Min_Temperature").Value = 999
                If .Fields("Total_Precipitation").Value < 0 Or .Fields("Total_Precipitation").Value > 500 Then .Fields("Total_Precipitation").Value = 999
                'set max temp to min temp +5 if one exists
                If .Fields("Max_Temperature").Value = 999 And .Fields("Min_Temperature").Value <> 999 Then
                    ' For example, a day with a min of 10 and no max gets a max of 15; a missing
                    ' min is never filled from the max.
                    .Fields("Max_Temperature").Value = .Fields("Min_Temperature").Value + 5
                End If
                .Update()
                .MoveNext()
            Loop
            .Close()
        End With
        DlyTbl = Nothing
        Exit Sub
mainA_valdat:
        FoundMdb = False
        MsgBox(" The import climate operation has been Error out It did not complete the operation. The txt. File selected has no date in it or is not compatible to the selected filter")
        Err.Clear()
    End Sub

    Sub WriteflatfileTb()
        On Error GoTo mainA_writflatfiletb
        ' This writer replaces the file that the save dialog made. If it cannot be created,
        ' objWriter stays Nothing and the handler skips closing it.
        Dim objWriter As New System.IO.StreamWriter(Exportfilename)
        DlyTbl = MyDatabaseWf.OpenRecordset("dly_temp")
        With DlyTbl
            .Index = "date"
            ' Each day becomes one line: year, month and day, then solar radiation, max and min
            ' temperature, precipitation, humidity and wind, read in the order of the date index.
            ' CO2 is kept in the table but not written.
            Do Until .EOF
                ' solar radiation, humidity, wind and CO2 are not in the file and stay 0
                Buffer = f6x_0(CInt(.Fields("Year").Value)) & f4x_0(CInt(.Fields("Month").Value)) & f4x_0(CInt(.Fields("Day").Value))
                Buffer = Buffer & f6_1(Val(.Fields("Solar_Radiation").Value)) & f6_2(Val(.Fields("Max_Temperature").Value))
                Buffer = Buffer & f6_2(Val(.Fields("Min_Temperature").Value)) & f6_2(Val(.Fields("Total_Precipitation").Value))
                Buffer = Buffer & f6_2(Val(.Fields("Relative_Humidity").Value)) & f6_2(Val(.Fields("Wind_Speed").Value))
                objWriter.Write(Buffer & vbCrLf)
                .MoveNext()
            Loop
            .Close()
        End With
        DlyTbl = Nothing
        objWriter.Close()
        ' The bar is hidden only after a successful write; an error leaves it showing.
        ProgressBar1.Value = 0
        ProgressBar1.Visible = False
        Exit Sub
mainA_writflatfiletb:
        ' Clearing FoundMdb stops the success message in Climatolfilter1.
        FoundMdb = False
        If objWriter IsNot Nothing Then objWriter.Close()
        MsgBox(Err.Description + " mainA_writflatfiletb")
        Err.Clear()
    End Sub

    ''' <summary>
    ''' For example, 212 gives 100, 32 gives 0 and -40 gives -40.
    ''' </summary>
    Function FarenToCent(ByVal temp As Double) As Double
        FarenToCent = (temp - 32) / 1.8
    End Function
End Class

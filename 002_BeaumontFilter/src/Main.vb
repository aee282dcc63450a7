' Imports a tab-delimited text weather file into a fixed-width daily climate file, staging the
' rows in the dly_temp table of EditDLY.mdb. Main_Load opens that database first, because every
' later step reads or writes it through MyDatabaseWf. The path then runs cmdStart_Click (header
' check), Climatolfilter1 (parse each line into dly_temp and scale precipitation), Valdata (range
' checks and unit conversion) and WriteflatfileTb (null defaults and output). The steps share the
' DlyTbl recordset, the Qg/Qt progress counters and FoundMdb, which a failure in Valdata or
' WriteflatfileTb clears so that later steps and the success message are skipped.
Imports System.IO
Imports System.Reflection
Public Class Main
    ''' <summary>
    ''' Parsed values are kept at class level, so they persist from one input line to the next.
    ''' </summary>
    Dim Clfound As Boolean
    Dim tyear As Integer
    Dim tmon As Integer
    Dim Tday As Integer
    Dim tyear2 As Integer
    Dim tmon2Tday2 As Integer
    Dim tsrad As Double
    Dim tMax As Double
    Dim tMin As Double
    Dim tprecip As Double
    Dim trhum As Double
    Dim twv As Double
    Dim Climateline As String
    Dim smax As String
    Dim smin As String
    Dim sprecip As String
    Dim syear As String
    Dim smon As String
    Dim sday As String
    Dim ssrad As String
    Dim srhum As String
    Dim swv As String
    Dim IQ As Integer
    Private Sub Main_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.CenterToScreen()
        ' EditDLY.mdb is looked for in the folder of the running executable.
        WMDBPath = My.Application.Info.DirectoryPath
        WMDBPath = WMDBPath & "\"
        WFFile = WMDBPath & "EditDLY.mdb"
        'open EditDLY.mdb
        MyWorkspace = DAODBEngine_definst.Workspaces(0)
        MyDatabaseWf = MyWorkspace.OpenDatabase(WFFile, Missing.Value, Missing.Value, Missing.Value)
    End Sub
    Private Sub ButExit_Click(sender As System.Object, e As System.EventArgs) Handles ButExit.Click
        End
    End Sub

    ''' <summary>
    ''' Reads only the first line of the chosen file and checks that its first three tab-separated
    ''' headers match exactly before passing control to Climatolfilter1, which reopens the file by
    ''' the shared importfilename.
    ''' </summary>
    Private Sub cmdStart_Click(sender As System.Object, e As System.EventArgs) Handles cmdStart.Click
        ' Create an instance of StreamReader to read from a file.
        Dim OpenFileDialog1 As New OpenFileDialog
        Dim DateString, TMaxString, TMinString As String
        Dim IQ As Integer
        OpenFileDialog1.InitialDirectory = CMPath & "import\climate"
        OpenFileDialog1.Title = "Find Weather .txt File"
        OpenFileDialog1.Filter = "Weather file (*.txt)|*.txt"
        OpenFileDialog1.FilterIndex = 1
        OpenFileDialog1.RestoreDirectory = True
        If OpenFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            importfilename = OpenFileDialog1.FileName
            Dim Importfileinfo As New System.IO.FileInfo(importfilename)
        Else
            MsgBox(" no Beaumont WeatherFile.txt were found")
            Exit Sub
        End If
        Dim sr As StreamReader = File.OpenText(importfilename)
        Buffer = sr.ReadLine()
        sr.Close()
        DateString = ""
        TMaxString = ""
        TMinString = ""
        Y = 0
        ' An empty file gives a Nothing line, Len returns 0, this loop never runs, and DateString
        ' stays empty, so the check below rejects the file.
        For IQ = 1 To Len(Buffer)
            CharB = Mid(Buffer, IQ, 1)
            ' Character code 9 is a tab; each tab moves Y to the next column, and any text after
            ' the third column is ignored.
            If Asc(CharB) = 9 Then
                Y = Y + 1
            Else
                Select Case Y
                    Case 0
                        DateString = DateString + CharB
                    Case 1
                        TMaxString = TMaxString + CharB
                    Case 2
                        TMinString = TMinString + CharB
                End Select
            End If
        Next
        ' Trim allows spaces around each header, but the text itself must match character for
        ' character, including the degree sign.
        If Trim(DateString) <> "Date" Then
            MsgBox(" The File you seleced is not a valued Beaumont txt File", MsgBoxStyle.Critical)
            Exit Sub
        End If
        If Trim(TMaxString) <> "Air Temp Max(ºC)" Then
            MsgBox(" The File you seleced is not a valued Beaumont txt File", MsgBoxStyle.Critical)
            Exit Sub
        End If
        If Trim(TMinString) <> "Air Temp Min(ºC)" Then
            MsgBox(" The File you seleced is not a valued Beaumont txt File", MsgBoxStyle.Critical)
            Exit Sub
        End If
        Climatolfilter1()
    End Sub
    ''' <summary>
    ''' Asks for the output name, rebuilds dly_temp from the import file, multiplies precipitation
    ''' by 10, then calls Valdata and WriteflatfileTb; any runtime error jumps to getfile, which
    ''' closes the reader and reports.
    ''' </summary>
    Sub Climatolfilter1()
        Dim myStream As Stream
        Dim saveFileDialog1 As New SaveFileDialog
        On Error GoTo getfile
        saveFileDialog1.InitialDirectory = CMPath & "import\climate"
        saveFileDialog1.Title = "Set name and location to Save File"
        saveFileDialog1.Filter = "Weather Files (*.dly)|*.dly"
        saveFileDialog1.FilterIndex = 2
        saveFileDialog1.RestoreDirectory = True
        If saveFileDialog1.ShowDialog() = DialogResult.OK Then
            ' OpenFile creates the chosen file, which is closed at once; only its name is kept,
            ' and WriteflatfileTb later overwrites it.
            myStream = saveFileDialog1.OpenFile()
            If (myStream IsNot Nothing) Then
                Exportfilename = saveFileDialog1.FileName
                myStream.Close()
            End If
        Else
            MsgBox("The import climate operation has been canceled", MsgBoxStyle.Information, "Message from:  CombClimfiles")
            Exit Sub
        End If
        ProgressBar1.Visible = True
        ProgressBar1.Value = 0
        ' Clearing the table first means it holds only rows from this import.
        MyDatabaseWf.Execute("delete from dly_temp")
        DlyTbl = MyDatabaseWf.OpenRecordset("dly_temp")
        Qg = 0
        Qt = 0
        ' Create an instance of StreamReader to read from a file.
        Dim sr As StreamReader = File.OpenText(importfilename)
        With DlyTbl
            ' Read and display the lines from the file until the end 
            ' of the file is reached.
            Climateline = sr.ReadLine()
            Do Until sr.Peek() = -1
                ' Qg counts lines; every 5th line advances Qt, which wraps from 101 back to 0 so
                ' the bar value stays between 0 and 100.
                Qg = Qg + 1
                If Qg = 5 Then
                    Qg = 0
                    Qt = Qt + 1
                    If Qt = 101 Then Qt = 0
                    ProgressBar1.Value = Qt
                End If
                Climateline = sr.ReadLine()
                syear = ""
                smon = ""
                sday = ""
                ssrad = ""
                smax = ""
                smin = ""
                sprecip = ""
                srhum = ""
                swv = ""
                Y = 0
                Q = 0
                CharB = ""
                ' Blank lines add no row.
                If Len(Climateline) = 0 Then GoTo Nextline
                For IQ = 1 To Len(Climateline)
                    CharB = Mid(Climateline, IQ, 1)
                    ' Both a tab and a slash (code 47) end a column, so a date written as
                    ' month/day/year fills columns 0 to 2 and the tab-separated values after it
                    ' fill columns 3 to 5.
                    If Asc(CharB) = 9 Then
                        'tab
                        Y = Y + 1
                        GoTo GetNextChar
                    Else
                        If Asc(CharB) = 47 Then
                            Y = Y + 1
                            GoTo GetNextChar
                        End If
                        If Y < 0 Then
                            GoTo GetNextChar
                        End If
                        Select Case Y

                            Case 0
                                smon = smon + CharB
                            Case 1
                                sday = sday + CharB
                            Case 2
                                syear = syear + CharB
                            Case 3
                                smax = smax + CharB
                            Case 4
                                smin = smin + CharB
                            Case 5
                                sprecip = sprecip + CharB
                        End Select
                    End If
GetNextChar:
                Next IQ
                ' A non-numeric year, month or day is not reset, so it keeps the value parsed from
                ' the previous line.
                If IsNumeric(syear) Then tyear = CInt(syear)
                If IsNumeric(smon) Then tmon = CInt(smon)
                If IsNumeric(sday) Then Tday = CInt(sday)
                GoodDate = True
                ' Gregorian rule: 2000 is a leap year (divisible by 400), but 1900 is not
                ' (divisible by 100 and not by 400).
                LeapY = tyear Mod 4 = 0 And (tyear Mod 100 <> 0 Or tyear Mod 400 = 0)
                ' CkMyDate only ever sets GoodDate to False, which is why it is set to True just
                ' above.
                CkMyDate(tmon, Tday)
                If GoodDate = False Then GoTo Nextline
                'solar radiation
                If IsNumeric(ssrad) Then tsrad = CInt(ssrad) Else tsrad = 0
                'Max temp
                If IsNumeric(smax) Then
                    tMax = CDbl(smax)
                    ' 999 marks a missing value from here on; later steps test for it.
                    If tMax > 200 Then tMax = 999
                Else : tMax = 999
                End If
                'min temp
                If IsNumeric(smin) Then
                    tMin = CDbl(smin)
                    If tMin > 200 Then tMin = 999
                Else : tMin = 999
                End If
                'total precip
                If IsNumeric(sprecip) Then
                    tprecip = CDbl(sprecip)
                    If tprecip > 999 Then tprecip = Math.Round(999, 2)
                Else
                    ' A "T" entry (any case) is stored as 0 precipitation; any other non-numeric
                    ' text becomes the 999 marker.
                    If UCase(sprecip) = "T" Then
                        tprecip = 0
                    Else : tprecip = 999
                    End If
                End If
                If IsNumeric(srhum) Then trhum = CDbl(srhum) Else trhum = 0
                If IsNumeric(swv) Then twv = CDbl(swv) Else twv = 0
                syear = ""
                smon = ""
                sday = ""
                ssrad = ""
                smax = ""
                smin = ""
                sprecip = ""
                srhum = ""
                swv = ""
                .AddNew()
                .Fields("year").Value = tyear
                .Fields("Month").Value = tmon
                .Fields("Day").Value = Tday
                ' Solar radiation, humidity, wind and CO2 are always written as 0, because none of
                ' them is read from the import columns.
                .Fields("Solar_Radiation").Value = 0
                tMax = Math.Round(tMax, 2)
                .Fields("Max_Temperature").Value = tMax
                tMin = Math.Round(tMin, 2)
                .Fields("Min_Temperature").Value = tMin
                tprecip = Math.Round(tprecip, 2)
                .Fields("Total_Precipitation").Value = tprecip
                .Fields("Relative_Humidity").Value = 0
                .Fields("Wind_Speed").Value = 0
                .Fields("CO2").Value = 0
                .Update()
Nextline:
            Loop
        End With
        sr.Close()
        'convert in to mm
        With DlyTbl
            .MoveFirst()
            ' If dly_temp is empty, MoveFirst raises an error, and control goes to getfile.
            Do Until .EOF
                tprecip = .Fields("Total_Precipitation").Value
                ' The 999 marker and 0 are skipped so the marker is not scaled up; for example,
                ' 0.5 becomes 5.
                If tprecip = 999 Then GoTo Nextdataline
                If tprecip = 0 Then GoTo Nextdataline
                tprecip = tprecip * 10
                .Edit()
                .Fields("Total_Precipitation").Value = Math.Round(tprecip, 2)
                .Update()
Nextdataline:
                .MoveNext()
            Loop
            .Close()
        End With
        DlyTbl = Nothing
        ' Valdata or WriteflatfileTb clear FoundMdb on error, which stops the next step and the
        ' success message.
        FoundMdb = True
        Call Valdata()
        If FoundMdb Then Call WriteflatfileTb()
        If FoundMdb Then MsgBox(importfilename & " has been SUCCESSFULLY IMPORTED as  " & Exportfilename)
        Exit Sub
getfile:
        If sr IsNot Nothing Then sr.Close()
        ' Error number 32755 is reported as a cancel rather than a failure.
        If Err.Number = 32755 Then
            MsgBox("The import climate operation has been canceled", MsgBoxStyle.Information, "Message from:  Climatolfilter1")
        Else
            MsgBox("The import climate operation has been Error out It did not complete the operation", MsgBoxStyle.Information, "Message from:  Climatolfilter1")
            MsgBox(Err.Description)
        End If
        Err.Clear()
        Exit Sub
    End Sub
    ''' <summary>
    ''' Sets GoodDate to False when month m is outside 1 to 12, or when day i is outside the range
    ''' for that month, using the LeapY flag for February (29 or 28 days); it leaves GoodDate
    ''' untouched for a valid date.
    ''' </summary>
    Sub CkMyDate(ByRef m As Integer, ByRef i As Integer)
        ' check leap year
        On Error GoTo mainA_CkMyDate
        If m < 1 Or m > 12 Then GoodDate = False : GoTo badDate
        If m = 1 And i < 1 Or m = 1 And i > 31 Then GoodDate = False
        If m = 2 Then If LeapY And i < 1 Or m = 2 And LeapY And i > 29 Then GoodDate = False : GoTo badDate
        If m = 2 Then If LeapY = False And i < 1 Or m = 2 And LeapY = False And i > 28 Then GoodDate = False : GoTo badDate
        If m = 3 And i < 1 Or m = 3 And i > 31 Then GoodDate = False
        If m = 4 And i < 1 Or m = 4 And i > 30 Then GoodDate = False
        If m = 5 And i < 1 Or m = 5 And i > 31 Then GoodDate = False
        If m = 6 And i < 1 Or m = 6 And i > 30 Then GoodDate = False
        If m = 7 And i < 1 Or m = 7 And i > 31 Then GoodDate = False
        If m = 8 And i < 1 Or m = 8 And i > 31 Then GoodDate = False
        If m = 9 And i < 1 Or m = 9 And i > 30 Then GoodDate = False
        If m = 10 And i < 1 Or m = 10 And i > 31 Then GoodDate = False
        If m = 11 And i < 1 Or m = 11 And i > 30 Then GoodDate = False
        If m = 12 And i < 1 Or m = 12 And i > 31 Then GoodDate = False
badDate:
        Exit Sub
mainA_CkMyDate:
        MsgBox(Err.Description + " mainA_CkMyDate")
        Err.Clear()
    End Sub
    ''' <summary>
    ''' Walks dly_temp in the order of its "date" index and, for each row, converts solar radiation,
    ''' replaces out-of-range values with 999 (temperature, precipitation) or 0 (humidity, wind),
    ''' then fills a missing maximum temperature from the minimum.
    ''' </summary>
    Sub Valdata()
        On Error GoTo mainA_valdat
        Dim tempValue As Double
        Dim idre As Boolean = False
        DlyTbl = MyDatabaseWf.OpenRecordset("dly_temp")
        With DlyTbl
            ' idre is set to True here before the loop, so the conversion branch below runs for
            ' every row.
            idre = True
            .Index = "date"
            .MoveFirst()
            Do Until .EOF
                Qg = Qg + 1
                If Qg = 5 Then
                    Qg = 0
                    Qt = Qt + 1
                    If Qt = 101 Then Qt = 0
                    ProgressBar1.Value = Qt
                End If
                .Edit()

                'replace values are not num
                If .Fields("Solar_Radiation").Value < 0 Then .Fields("Solar_Radiation").Value = 0
                'convert langleys to MJ/SqmM per day
                If idre = True Then
                    tempValue = 0
                    ' Because Climatolfilter1 writes 0 for solar radiation, the result is 0 for
                    ' rows it created.
                    tempValue = .Fields("Solar_Radiation").Value * 0.04184
                    .Fields("Solar_Radiation").Value = Math.Round(tempValue, 2)
                End If
                ' Temperatures outside -50 to 50 become the 999 marker; an earlier 999 also stays
                ' 999 because it is above 50.
                If .Fields("Max_Temperature").Value < -50 Then .Fields("Max_Temperature").Value = 999
                If .Fields("Max_Temperature").Value > 50 Then .Fields("Max_Temperature").Value = 999
                If .Fields("Min_Temperature").Value < -50 Then .Fields("Min_Temperature").Value = 999
                If .Fields("Min_Temperature").Value > 50 Then .Fields("Min_Temperature").Value = 999
                ' Precipitation above 500 (including an existing 999) is set to 999, so a scaled
                ' value such as 60 becomes 600 and is then marked missing.
                If .Fields("Total_Precipitation").Value < 0 Then .Fields("Total_Precipitation").Value = 999
                If .Fields("Total_Precipitation").Value > 500 Then .Fields("Total_Precipitation").Value = 999
                If .Fields("Relative_Humidity").Value < 0 Then .Fields("Relative_Humidity").Value = 0
                If .Fields("Relative_Humidity").Value > 100 Then .Fields("Relative_Humidity").Value = 0
                If .Fields("Wind_Speed").Value < 0 Then .Fields("Wind_Speed").Value = 0
                If .Fields("Wind_Speed").Value > 40 Then .Fields("Wind_Speed").Value = 0
                ' Update saves the range fixes before the maximum temperature is read again below.
                .Update()
                If .Fields("Max_Temperature").Value = 999 Then
                    'set max temp to min temp +5 if one exists
                    If .Fields("Min_Temperature").Value <> 999 Then
                        .Edit()
                        ' For example, minimum 12.3 with maximum 999 gives a maximum of 17.3.
                        .Fields("Max_Temperature").Value = .Fields("Min_Temperature").Value + 5
                        .Update()
                    End If
                End If
                .MoveNext()
            Loop
            .Close()
        End With
        DlyTbl = Nothing
        Exit Sub
mainA_valdat:
        ' An error here, such as MoveFirst on an empty table, leaves FoundMdb False, so
        ' Climatolfilter1 skips writing the output.
        FoundMdb = False
        MsgBox(" The import climate operation has been Error out It did not complete the operation. The txt. File selected has no date in it or is not compatible to the selected filter")
        Err.Clear()
    End Sub
    ''' <summary>
    ''' Makes two passes over dly_temp: the first replaces null fields with 999 for temperatures and
    ''' precipitation and 0 for the rest; the second writes one fixed-width line per row to
    ''' Exportfilename, in "date" index order.
    ''' </summary>
    Sub WriteflatfileTb()
        On Error GoTo mainA_writflatfiletb
        Dim s_year As String, s_month As String
        Dim s_day, s_Sun, smax_temp, smin_temp, sprecip, srelative_humidity, swind, sCO2 As String
        Dim iyear, iday, imonth As Integer
        Dim co2 As String, CO2Dimension As Int16
        Dim Qa As Double, Qv As Double
        Dim IQ As Integer, s5 As String
        s_year = ""
        s_month = ""
        s_day = ""
        s_Sun = ""
        smax_temp = ""
        smin_temp = ""
        sprecip = ""
        srelative_humidity = ""
        swind = ""
        sCO2 = ""
        co2 = 0.0
        'open file to hold the results
        Dim objWriter As New System.IO.StreamWriter(Exportfilename)
        DlyTbl = MyDatabaseWf.OpenRecordset("dly_temp")
        With DlyTbl
            .Index = "date"
            .MoveFirst()
            Do Until .EOF
                Qg = Qg + 1
                ' This step advances the progress bar every 2 records rather than every 5,
                ' continuing from the Qt value left by the earlier steps.
                If Qg = 2 Then
                    Qg = 0
                    Qt = Qt + 1
                    If Qt = 101 Then Qt = 0
                    ProgressBar1.Value = Qt
                End If
                .Edit()
                If IsDBNull(.Fields("Solar_Radiation").Value) = True Then .Fields("Solar_Radiation").Value = 0
                If IsDBNull(.Fields("Max_Temperature").Value) = True Then .Fields("Max_Temperature").Value = 999
                If IsDBNull(.Fields("Min_Temperature").Value) = True Then .Fields("Min_Temperature").Value = 999
                If IsDBNull(.Fields("Total_Precipitation").Value) = True Then .Fields("Total_Precipitation").Value = 999
                If IsDBNull(.Fields("Relative_Humidity").Value) = True Then .Fields("Relative_Humidity").Value = 0
                If IsDBNull(.Fields("Wind_Speed").Value) = True Then .Fields("Wind_Speed").Value = 0
                If IsDBNull(.Fields("CO2").Value) = True Then .Fields("CO2").Value = 0
                .Update()
                .MoveNext()
            Loop
            .Close()
        End With
        DlyTbl = Nothing
        'open check/war file
        DlyTbl = MyDatabaseWf.OpenRecordset("dly_temp")
        With DlyTbl
            .Index = "date"
            '             "Ra-Solar_radiation   Ma-max_Temp  Mi-min_Temp  PRE-total_precip   Rh-rela_humidity            WN-wind_speed     C02
            s5 = "########################################################################################################################"
            s5 = "year mon day   Ra    Ma     Mi        PRE Rh  WN      C02"
            .MoveFirst()
            Do Until .EOF
                iyear = CInt(.Fields("Year").Value)
                iday = CInt(.Fields("Day").Value)
                imonth = CInt(.Fields("Month").Value)
                s_year = f6x_0(iyear)
                s_month = f4x_0(imonth)
                s_day = f4x_0(iday)
                Qa = Val(.Fields("Solar_Radiation").Value)
                s_Sun = f6_1(Qa)
Mittemp:
                Qa = Val(.Fields("Max_Temperature").Value)
                smax_temp = f6_2(Qa)
                Qa = Val(.Fields("Min_Temperature").Value)
                smin_temp = f6_2(Qa)
                Qa = Val(.Fields("Total_Precipitation").Value)
                sprecip = f6_2(Qa)
                ' Precipitation is forced to exactly 6 characters: longer text keeps its first 6,
                ' and shorter text is left-padded, so "5.00" becomes "  5.00".
                If Len(sprecip) > 6 Then
                    sprecip = Mid(sprecip, 1, 6)
                ElseIf Len(sprecip) < 6 Then
                    For IQ = 1 To 6
                        sprecip = " " & sprecip
                        If Len(sprecip) = 6 Then Exit For
                    Next
                End If
                Qa = Val(.Fields("Relative_Humidity").Value)
                srelative_humidity = f6_2(Qa)
                Qa = Val(.Fields("Wind_Speed").Value)
                swind = f6_2(Qa)
                ' When CO2 is 0, the CO2 formatting is skipped and sCO2 keeps its earlier value,
                ' which is empty at the start; in this import flow CO2 is always 0.
                If Val(.Fields("CO2").Value) = 0 Then GoTo nextrecord
                co2 = CStr(Val(.Fields("CO2").Value))
                CO2Dimension = Len(co2)
                Qv = Val(.Fields("CO2").Value)
                ' CO2 is rounded to 2, then 1, then 0 decimals until its text is 6 characters or
                ' fewer; for example, 412.3456 (8 characters) becomes 412.35 and stops there.
                If CO2Dimension > 6 Then
                    Qv = Math.Round(Qv, 2)
                    co2 = CStr(Qv)
                    CO2Dimension = Len(co2)
                End If
                If CO2Dimension > 6 Then
                    Qv = Math.Round(Qv, 1)
                    co2 = CStr(Qv)
                    CO2Dimension = Len(co2)
                End If
                If CO2Dimension > 6 Then
                    Qv = Math.Round(Qv, 0)
                    co2 = CStr(Qv)
                    CO2Dimension = Len(co2)
                End If
                sCO2 = f6_3(Qv)
nextrecord:
                Buffer = ""
                ' Fields are concatenated with no separator, so their column positions come only
                ' from the widths the formatting functions return.
                Buffer = s_year & s_month & s_day & s_Sun & smax_temp & smin_temp & sprecip & srelative_humidity & swind & sCO2
                objWriter.Write(Buffer & vbCrLf)
                .MoveNext()
            Loop
            .Close()
        End With
        DlyTbl = Nothing
        ' Close the instance of the StreamWriter.
        objWriter.Close()
        ProgressBar1.Value = 0
        ProgressBar1.Visible = False
        Exit Sub
mainA_writflatfiletb:
        FoundMdb = False
        ' The writer is closed on error so the partly written file is released; FoundMdb False
        ' suppresses the success message.
        If objWriter IsNot Nothing Then objWriter.Close()
        MsgBox(Err.Description + " mainA_writflatfiletb")
        Err.Clear()
    End Sub

    ''' <summary>
    ''' Converts Fahrenheit to Celsius and also writes the result back into the ByRef argument; for
    ''' example, 212 gives (212 - 32) / 1.8 = 100.
    ''' </summary>
    Function FarenToCent(ByRef temp As Object)
        On Error GoTo mainA_FarenToCent
        temp = (CDbl(temp) - 32) / 1.8
        FarenToCent = temp
        Exit Function
' If temp cannot be converted to Double, temp is left unchanged and the function returns without
' setting a result, so it returns Nothing.
mainA_FarenToCent:
        Err.Clear()
        Exit Function
    End Function
End Class

' Converts a comma-separated daily weather text file into a fixed-width .dly text file, using the
' dly_temp table of the EditDLY.mdb Access database as a staging area. The Start button checks the
' first line, then Climatolfilter1 asks for an output name, empties dly_temp and loads one row per
' valid, non-repeated date with converted units. Valdata then walks the rows in date order and
' replaces out-of-range values with 999 or 0. WriteflatfileTb fills nulls and writes each row as
' one text line. The stages share the DlyTbl recordset, the Qg/Qt progress counters and the
' FoundMdb flag; Valdata clears that flag on error to skip the export, and a cleared flag from
' either stage skips the success message.
Imports System.IO


Public Class Main
    ''' <summary>
    ''' Holds the string form of the humidity and wind values just before they are stored.
    ''' </summary>
    Dim ck As String
    Dim Climateline As String
    Dim Clfound As Boolean

    Dim tMax As Double                                '---------------REAL
    Dim tMin As Double                                '---------------REAL
    Dim tprecip As Double                          '---------------REAL
    Dim tyear As Integer                             '---------------LONG
    Dim tmon As Integer                             '----------------INT
    Dim Tday As Integer                              '----------------INT
    ''' <summary>
    ''' tyear2, tmon2 and Tday2 keep the date of the last row added, so a line that repeats that
    ''' date right after it is skipped. tyear2 starts at 0 for each import.
    ''' </summary>
    Dim tyear2 As Integer                            '---------------LONG
    Dim tmon2 As Integer                            '----------------INT
    Dim Tday2 As Integer                             '----------------INT
    Dim tsrad As Integer                               '----------------INT
    Dim trhum As Double                                '---------------REAL
    Dim twv As Double                                   '---------------REAL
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
        ' The database and the "Imported files" folder used by both file dialogs are looked up
        ' next to the executable, so EditDLY.mdb must sit in the application folder or
        ' OpenDatabase fails at startup.
        WMDBPath = My.Application.Info.DirectoryPath              ' Windows My Database Path
        WMDBPath = WMDBPath & "\"
        WFFile = WMDBPath & "EditDLY.mdb"
        MyWorkspace = DAODBEngine_definst.Workspaces.Item(0)
        MyDatabaseWf = MyWorkspace.OpenDatabase(WFFile)
        ProgressBar1.Visible = False
        ProgressBar1.Minimum = 0
        ' The bar's range is 0 to 300, but the import stages only ever set it between 0 and 100,
        ' so it never fills.
        ProgressBar1.Maximum = 300
        ProgressBar1.Value = 0
    End Sub


    ''' <summary>
    ''' Checks that the chosen file looks like the expected format before any conversion starts.
    ''' Only its first line is read here.
    ''' </summary>
    Private Sub cmdStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdStart.Click
        Dim objReader As StreamReader
        Dim openFileDialog1 As New OpenFileDialog()
        Dim X As Integer
        openFileDialog1.InitialDirectory = WMDBPath & "Imported files"
        openFileDialog1.Title = "Find CWP Weather .txt File"
        openFileDialog1.Filter = "Weather file (*.txt)|*.txt|All Files (*.*)|*.*"
        openFileDialog1.FilterIndex = 1
        openFileDialog1.RestoreDirectory = True
        Dim FileInf As IO.FileInfo
        If openFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            importfilename = openFileDialog1.FileName
            FileInf = New IO.FileInfo(importfilename)
        Else
            MsgBox(" no WeatherFile.txt were found")
            Exit Sub
        End If
        objReader = File.OpenText(importfilename)
        Buffer = objReader.ReadLine()
        ' first  line
        objReader.Close()
        Y = 0
        syear = ""
        ' Commas split the first line into fields. Only the text between the first and second
        ' comma is kept, so Y = 1 selects field 1.
        For X = 1 To Len(Buffer)
            CharB = Mid(Buffer, X, 1)
            If CharB = "," Then
                Y = Y + 1
            Else
                Select Case Y
                    Case 1
                        syear = syear + CharB
                End Select
            End If

        Next X

        syear = Trim(syear)
        ' Field 1 must start with a number from 1 to 12, the month that Climatolfilter1 reads from
        ' the same place. For example, "X,07/15/1990,..." gives "07", which is 7 and is accepted;
        ' a header line with text there gives 0 and is rejected.
        If Val(Mid(syear, 1, 2)) > 0 Then
            If Val(Mid(syear, 1, 2)) < 13 Then
                Climatolfilter1()
            Else
                MsgBox(" The File you seleced is not a valued Noaa txt File", MsgBoxStyle.Critical)
                Exit Sub
            End If
        Else
            MsgBox(" The File you seleced is not a valued Noaa txt File", MsgBoxStyle.Critical)
            Exit Sub
        End If


    End Sub
    ''' <summary>
    ''' Does the main import. It gets the output file name, rebuilds dly_temp from every line of the
    ''' input, then calls Valdata and, if that did not fail, WriteflatfileTb.
    ''' </summary>
    Sub Climatolfilter1()
        On Error GoTo filterclimerr
        Dim myStream As Stream
        Dim X As Double
        Dim Y As Integer
        Dim CharB As String
        '-------------------------------------------------------------------------------------------------------------
        Dim saveFileDialog1 As New SaveFileDialog()
        saveFileDialog1.InitialDirectory = WMDBPath & "Imported files"
        saveFileDialog1.Title = "Set name and location to Save CWP File"
        saveFileDialog1.Filter = "Weather Files (*.dly)|*.dly"
        saveFileDialog1.FilterIndex = 2
        saveFileDialog1.RestoreDirectory = True
        If saveFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' Opening and closing the stream only serves to get the chosen name, which creates or
            ' empties that file; WriteflatfileTb later overwrites it with File.CreateText.
            myStream = saveFileDialog1.OpenFile()

            If (myStream IsNot Nothing) Then
                Exportfilename = saveFileDialog1.FileName                          ' Code to write the stream goes here.
                myStream.Close()
            End If
        Else
            MsgBox("The import climate operation has been canceled", MsgBoxStyle.Information, MyApTitle & " from:  CombClimfiles")
            Exit Sub
        End If
        Dim objReader2 As StreamReader
        objReader2 = File.OpenText(importfilename)
        Buffer = objReader2.ReadLine()                          ' first  line
        objReader2.Close()

        With ProgressBar1
            .Visible = True
            .Value = 0
        End With
        ' dly_temp is emptied first so that each import holds only the rows of the file just
        ' chosen.
        MyDatabaseWf.Execute("delete from dly_temp")
        DlyTbl = MyDatabaseWf.OpenRecordset("dly_temp")
        '------------------------------------------------------------------------------------------------------------------------------
        Qg = 0
        Qt = 0
        tyear2 = 0
        objReader2 = File.OpenText(importfilename)
        With DlyTbl

            Do While objReader2.Peek <> -1
                Qg = Qg + 1
                If Qg = 5 Then
                    Qg = 0
                    Qt = Qt + 1
                    If Qt = 101 Then
                        Qt = 0
                    End If
                    Me.ProgressBar1.Value = Qt
                End If
                Climateline = objReader2.ReadLine()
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
                ' Empty lines give a length of 0 and are skipped without a row.
                If Len(Climateline) Then
                    For X = 1 To Len(Climateline)
                        CharB = Mid(Climateline, X, 1)
                        ' Both commas and slashes end a field, so a date such as 07/15/1990 splits
                        ' into fields 1, 2 and 3. The other columns are counted after those
                        ' splits; for example, field 17 is precipitation.
                        If Asc(CharB) = 44 Then                                    ' Asc(CharB) = 44 is a comma. when found  count it
                            Y = Y + 1

                        ElseIf Asc(CharB) = 47 Then                                    ' Asc(CharB) = 47 is a right leaning slash. when found  count it
                            Y = Y + 1
                        Else
                            Select Case Y

                                Case 1
                                    smon = smon + CharB
                                Case 2
                                    sday = sday + CharB
                                Case 3
                                    syear = syear + CharB
                                Case 6
                                    smax = smax + CharB
                                Case 7
                                    smin = smin + CharB
                                Case 9
                                    srhum = srhum + CharB
                                Case 10
                                    ssrad = ssrad + CharB
                                Case 11
                                    swv = swv + CharB
                                Case 17
                                    sprecip = sprecip + CharB
                            End Select
                        End If

                    Next X

                    ' A field that is not numeric leaves tyear, tmon or Tday at the value from the
                    ' previous line, because these are class fields and are not reset here.
                    If IsNumeric(syear) Then tyear = syear
                    If IsNumeric(smon) Then tmon = smon
                    If IsNumeric(sday) Then Tday = sday
                    ' GoodDate must be set True before CkMyDate, which can only set it False.
                    ' LeapY must also be set first, because CkMyDate reads it for February.
                    GoodDate = True
                    ' Gregorian leap rule: 1996 and 2000 are leap years, 1900 is not.
                    LeapY = tyear Mod 4 = 0 And (tyear Mod 100 <> 0 Or tyear Mod 400 = 0)
                    CkMyDate(tmon, Tday)
                    If GoodDate = False Then
                        Continue Do
                    End If
                    ' Only a date equal to the one just written is dropped; the same date
                    ' appearing again later, after another date, is still added.
                    If tyear2 = tyear AndAlso tmon2 = tmon AndAlso Tday2 = Tday Then Continue Do
                    tyear2 = tyear
                    tmon2 = tmon
                    Tday2 = Tday
                    '---------------------------------------------------------------------------------------------------------------------------------
                    If IsNumeric(ssrad) Then
                        ' tsrad is an Integer, so the text is rounded to a whole number before
                        ' scaling and the scaled result is rounded again. For example, 500 ×
                        ' 0.04184 = 20.92 gives 21.
                        tsrad = ssrad
                        tsrad = CInt(tsrad * 0.04184)
                    Else
                        tsrad = 0
                    End If

                    If IsNumeric(smax) Then
                        tMax = smax
                        ' Converts Fahrenheit to Celsius. 999 is the missing-value marker for
                        ' temperatures, used both for non-numeric text and for results above 200.
                        tMax = FarenToCent(tMax)
                        If tMax > 200 Then tMax = 999
                    Else
                        tMax = 999
                    End If

                    If IsNumeric(smin) Then
                        tMin = smin
                        tMin = FarenToCent(tMin)
                        If tMin > 200 Then tMin = 999
                    Else
                        tMin = 999
                    End If
                    If IsNumeric(sprecip) Then
                        tprecip = sprecip
                        ' Scales the amount by about 25.4, inches to millimetres. For example, 1.5
                        ' gives 38.1, and results above 999 are capped at 999.
                        tprecip = tprecip * 25.3999996185303
                        If tprecip > 999 Then tprecip = Math.Round(999, 2)
                    Else
                        ' A "T" trace reading is stored as 0 rather than as the 999 used for other
                        ' non-numeric text.
                        If UCase(sprecip) = "T" Then         ' trace of precipitation
                            tprecip = 0
                        Else
                            tprecip = 999
                        End If
                    End If

                    If IsNumeric(srhum) Then                                     'RH at 7AM local time
                        trhum = srhum
                        ' Divides a reading of 85 into 0.85. Non-numeric text stores 0.
                        trhum = trhum / 100
                    Else
                        trhum = 0
                    End If
                    If IsNumeric(swv) Then                                     'Wind speed (m/s) Average over day
                        twv = swv
                    Else
                        twv = 0
                    End If
                    '-----------------------------------------------------------------------------------------------------

                    syear = ""
                    smon = ""
                    sday = ""
                    ssrad = ""
                    smax = ""
                    smin = ""
                    sprecip = ""
                    srhum = ""
                    swv = ""
                    ' Writes one dly_temp row per accepted line. CO2 is always stored as 0 here.
                    .AddNew()
                    .Fields("year").Value = tyear
                    .Fields("Month").Value = tmon
                    .Fields("Day").Value = Tday

                    .Fields("Solar_Radiation").Value = tsrad
                    .Fields("Max_Temperature").Value = tMax
                    .Fields("Min_Temperature").Value = tMin
                    .Fields("Total_Precipitation").Value = tprecip
                    ck = trhum
                    If ck = "" Then
                        .Fields("Relative_Humidity").Value = 0
                    Else
                        .Fields("Relative_Humidity").Value = trhum
                    End If
                    ck = twv
                    If ck = "" Then
                        .Fields("Wind_Speed").Value = 0
                    Else
                        .Fields("Wind_Speed").Value = twv
                    End If
                    .Fields("CO2").Value = 0

                    .Update(1)

                End If

            Loop

            objReader2.Close()
            .Close()

        End With
        DlyTbl = Nothing
        FoundMdb = True
        Valdata()

        If FoundMdb Then WriteflatfileTb()
        If FoundMdb Then MsgBox(importfilename & " has been SUCCESSFULLY IMPORTED as  " & Exportfilename, MsgBoxStyle.Information)
        Exit Sub
filterclimerr:
        ' The reader is closed on the error path so the input file is not left open.
        If objReader2 IsNot Nothing Then objReader2.Close()
        ' Error number 32755 is treated as a cancel and only shows an information message. Any
        ' other error also shows its description.
        If Err.Number() = 32755 Then
            MsgBox("The import climate operation has been canceled", MsgBoxStyle.Information, MyApTitle & " from:  Climatolfilter1")
        Else
            MsgBox("The import climate operation has been Error out It did not complete the operation", MsgBoxStyle.Information, MyApTitle & " from:  Climatolfilter1")
            MsgBox(Err.Description)
        End If
        Err.Clear()
    End Sub

    ''' <summary>
    ''' Checks that m is a month from 1 to 12 and that i is a valid day of that month. February
    ''' allows 29 days only when LeapY is True; for example, 2/29 in 1900 is rejected. The result is
    ''' reported only through GoodDate, which is set False on failure and never set True here.
    ''' </summary>
    Sub CkMyDate(ByRef m As Integer, ByRef i As Integer)
        On Error GoTo mainA_CkMyDate_Err
        If m < 1 Or m > 12 Then
            GoodDate = False
            Exit Sub
        End If

        If m = 1 And (i < 1 Or i > 31) Then
            GoodDate = False
            Exit Sub
        End If

        If m = 2 Then
            If LeapY = True And (i < 1 Or i > 29) Then
                GoodDate = False
                Exit Sub
            ElseIf LeapY = False And (i < 1 Or i > 28) Then
                GoodDate = False
                Exit Sub
            End If

        End If

        If m = 3 And (i < 1 Or i > 31) Then
            GoodDate = False
            Exit Sub
        End If


        If m = 4 And (i < 1 Or i > 30) Then
            GoodDate = False
            Exit Sub
        End If

        If m = 5 And (i < 1 Or i > 31) Then
            GoodDate = False
            Exit Sub
        End If

        If m = 6 And (i < 1 Or i > 30) Then
            GoodDate = False
            Exit Sub
        End If

        If m = 7 And (i < 1 Or i > 31) Then
            GoodDate = False
            Exit Sub
        End If

        If m = 8 And (i < 1 Or i > 31) Then
            GoodDate = False
            Exit Sub
        End If

        If m = 9 And (i < 1 Or i > 30) Then
            GoodDate = False
            Exit Sub
        End If

        If m = 10 And (i < 1 Or i > 31) Then
            GoodDate = False
            Exit Sub
        End If
        If m = 11 And (i < 1 Or i > 30) Then
            GoodDate = False
            Exit Sub
        End If

        If m = 12 And (i < 1 Or i > 31) Then
            GoodDate = False
            Exit Sub
        End If
        Exit Sub

mainA_CkMyDate_Err:
        MsgBox(Err.Description & " mainA_CkMyDate")
        Err.Clear()

    End Sub

    ''' <summary>
    ''' Cleans up the stored rows before export. An error, for instance from MoveFirst on an empty
    ''' dly_temp, clears FoundMdb so Climatolfilter1 skips writing the output file.
    ''' </summary>
    Sub Valdata()
        On Error GoTo mainA_ValdataCC_Err

        Dim uvo As Boolean = False
        Dim ux As Double
        DlyTbl = MyDatabaseWf.OpenRecordset("dly_temp")
        With DlyTbl
            .MoveFirst()

            ' The first pass only checks whether any stored solar value is above 100. If one is,
            ' every row's value is scaled in the second pass, so the choice applies to the whole
            ' file.
            Do While .EOF <> True           'test solar radiaion is adjusted
                If .Fields("Solar_Radiation").Value > 100 Then
                    uvo = True
                    Exit Do
                End If
                .MoveNext()
            Loop
            ' Setting the "date" index makes the second pass visit rows in date order; it leaves
            ' the cursor at no row, which is why MoveFirst follows.
            .Index = "date"
            .MoveFirst()
            Do While .EOF <> True
                ' Qg and Qt are not reset, so the progress bar continues from where the import
                ' loop left it.
                Qg = Qg + 1
                If Qg = 5 Then
                    Qg = 0
                    Qt = Qt + 1
                    If Qt = 101 Then
                        Qt = 0
                    End If
                    Me.ProgressBar1.Value = Qt
                End If
                .Edit()
                'SOLAR RADIATION
                If .Fields("Solar_Radiation").Value < 0 Then
                    .Fields("Solar_Radiation").Value = 0
                End If
                If uvo = True Then                     ' adjust solar radiation to be equalent of solar error rule 
                    ux = 0
                    ' For example, a stored 600 becomes 600 × 0.0418 = 25.08.
                    ux = .Fields("Solar_Radiation").Value * 0.0418
                    .Fields("Solar_Radiation").Value = Math.Round(ux, 2)
                End If

                'MAXTEMPERATURE
                If .Fields("Max_Temperature").Value < -50 Then
                    .Fields("Max_Temperature").Value = 999
                End If
                If .Fields("Max_Temperature").Value > 50 Then
                    .Fields("Max_Temperature").Value = 999
                End If

                'MINTEMPERATURE
                If .Fields("Min_Temperature").Value < -50 Then
                    .Fields("Min_Temperature").Value = 999
                End If
                If .Fields("Min_Temperature").Value > 50 Then
                    .Fields("Min_Temperature").Value = 999
                End If
                'PRECIP
                If .Fields("Total_Precipitation").Value < 0 Then
                    .Fields("Total_Precipitation").Value = 999
                End If
                If .Fields("Total_Precipitation").Value > 500 Then
                    .Fields("Total_Precipitation").Value = 999
                End If
                'Relative_Humidity 
                If .Fields("Relative_Humidity").Value < 0 Then
                    .Fields("Relative_Humidity").Value = 0
                End If
                If .Fields("Relative_Humidity").Value > 100 Then
                    .Fields("Relative_Humidity").Value = 0
                End If

                'Wind_Speed
                If .Fields("Wind_Speed").Value < 0 Then
                    .Fields("Wind_Speed").Value = 0
                End If
                If .Fields("Wind_Speed").Value > 40 Then
                    .Fields("Wind_Speed").Value = 0
                End If

                .Update(1)
                ' This check runs after the update, so it sees the cleaned values. When only the
                ' maximum is missing, it is estimated as the minimum plus 5; for example, a
                ' minimum of 12.3 gives 17.3.
                If .Fields("Max_Temperature").Value = 999 Then
                    If .Fields("Min_Temperature").Value <> 999 Then
                        .Edit()
                        .Fields("Max_Temperature").Value = .Fields("Min_Temperature").Value + 5
                        .Update(1)
                    End If
                End If


                .MoveNext()

            Loop
            .Close()
        End With


        Exit Sub
mainA_ValdataCC_Err:
        FoundMdb = False
        MsgBox(" The import climate operation has been Error out It did not complete the operation. The txt. File selected has no date in it or is not compatible to the selected filter")
        Err.Clear()

    End Sub

    ' -----------------UPDATE is only set for DLY_TEMP BECAUSE WE EDIT THAT TABLE PERMENTNLY.
    Sub WriteflatfileTb()
        ' Writes the export file in two passes over dly_temp in date order. The first pass
        ' replaces nulls with the same default values used during import, and the second builds
        ' one line per row from fixed-width fields. Any error clears FoundMdb, which stops the
        ' success message.
        On Error GoTo writeflatfiletbErr
        Dim maxField As String = ""
        Dim minField As String = ""
        Dim co2Field As String = ""
        Dim precipField As String = ""
        Dim humidityField As String = ""
        Dim co2Text As String = ""
        Dim yearField As String = ""
        Dim rowYear As Integer
        Dim rowDay As Integer
        Dim rowMonth As Integer
        Dim co2Value As Double
        Dim dayField As String = ""
        Dim windField As String = ""
        Dim solarField As String = ""
        Dim monthField As String
        Dim dlyWriter As StreamWriter
        ' CreateText replaces whatever the save dialog left in the export file.
        dlyWriter = File.CreateText(Exportfilename)
        DlyTbl = MyDatabaseWf.OpenRecordset("dly_temp")
        With DlyTbl
            .Index = "date"
            .MoveFirst()
            Do While .EOF <> True
                Qg = Qg + 1
                If Qg = 5 Then
                    Qg = 0
                    Qt = Qt + 1
                    If Qt = 101 Then
                        Qt = 0
                    End If
                    Me.ProgressBar1.Value = Qt
                End If
                .Edit()
                If IsDBNull(.Fields("Solar_Radiation").Value) Then
                    .Fields("Solar_Radiation").Value = 0
                End If

                If IsDBNull(.Fields("Max_Temperature").Value) Then
                    .Fields("Max_Temperature").Value = 999
                End If

                If IsDBNull(.Fields("Min_Temperature").Value) Then
                    .Fields("Min_Temperature").Value = 999
                End If
                If IsDBNull(.Fields("Total_Precipitation").Value) Then
                    .Fields("Total_Precipitation").Value = 999
                End If

                If IsDBNull(.Fields("Relative_Humidity").Value) Then
                    .Fields("Relative_Humidity").Value = 0
                End If
                If IsDBNull(.Fields("Wind_Speed").Value) Then
                    .Fields("Wind_Speed").Value = 0
                End If
                If IsDBNull(.Fields("CO2").Value) Then
                    .Fields("CO2").Value = 0
                End If

                .Update(1)
                .MoveNext()
            Loop
            .Close()
        End With
        ' The recordset is reopened so the second pass starts over at the first date.
        DlyTbl = MyDatabaseWf.OpenRecordset("dly_temp")
        With DlyTbl
            .Index = "date"
            .MoveFirst()
            Do While .EOF <> True
                Qg = Qg + 1
                If Qg = 5 Then
                    Qg = 0
                    Qt = Qt + 1
                    If Qt = 101 Then
                        Qt = 0
                    End If
                    Me.ProgressBar1.Value = Qt
                End If
                rowYear = .Fields("Year").Value
                rowDay = .Fields("Day").Value
                rowMonth = .Fields("Month").Value

                ' The f6x_0, f4x_0, f6_1, f6_2 and f6_3 helpers turn each value into its column
                ' text. The fields are joined with no separators, so column widths decide where
                ' each field sits in the line.
                yearField = f6x_0(rowYear)
                monthField = f4x_0(rowMonth)
                dayField = f4x_0(rowDay)

                solarField = f6_1(Val(.Fields("Solar_Radiation").Value))
                maxField = f6_2(Val(.Fields("Max_Temperature").Value))
                minField = f6_2(Val(.Fields("Min_Temperature").Value))
                precipField = f6_2(Val(.Fields("Total_Precipitation").Value))
                ' Precipitation is forced to exactly 6 characters: it is cut to its first 6
                ' characters or padded with leading spaces. For example, "12.5" becomes "  12.5",
                ' and an empty field becomes six spaces.
                If Len(precipField) > 6 Then
                    precipField = Mid(precipField, 1, 6)
                Else
                    If Len(precipField) < 6 Then
                        For w As Integer = 1 To 6
                            precipField = " " & precipField
                            If Len(precipField) = 6 Then Exit For
                        Next
                    End If
                End If
                humidityField = f6_2(Val(.Fields("Relative_Humidity").Value))
                windField = f6_2(Val(.Fields("Wind_Speed").Value))
                ' Only a zero CO2 value builds co2Field. For any other value, co2Field keeps what the
                ' last zero row set, or "" if no zero row came first.
                If Val(.Fields("CO2").Value) = 0 Then
                    co2Text = Val(.Fields("CO2").Value)      ' give me back the same in string form
                    X = Len(co2Text)                         ' get the length of what I wont to cut out of it.
                    co2Value = Val(.Fields("CO2").Value)
                    If X > 6 Then                      ' I may not need this
                        co2Value = Math.Round(co2Value, 2)
                        co2Text = co2Value
                        X = Len(co2Text)
                    End If
                    If X > 6 Then                       ' I may not need this
                        co2Value = Math.Round(co2Value, 1)
                        co2Text = co2Value
                        X = Len(co2Text)
                    End If
                    If X > 6 Then                       ' .... or this
                        co2Value = Math.Round(co2Value, 0)
                        co2Text = co2Value
                        X = Len(co2Text)
                    End If

                    co2Field = f6_3(co2Value)
                End If
                Buffer = ""
                Buffer = yearField & monthField & dayField & solarField & maxField & minField & precipField & humidityField & windField & co2Field

                ' vbNewLine ends each line with carriage return and line feed.
                dlyWriter.Write(Buffer & vbNewLine)
                .MoveNext()
            Loop
            .Close()
        End With
        dlyWriter.Close()
        ' The bar is hidden only after a successful write. The error path leaves it showing.
        ProgressBar1.Value = 0
        ProgressBar1.Visible = False
        Exit Sub
writeflatfiletbErr:
        FoundMdb = False
        ' The writer is closed on the error path so the partly written file is released.
        If dlyWriter IsNot Nothing Then dlyWriter.Close()
        MsgBox(Err.Description & " mainA_writflatfiletb")
        Err.Clear()
    End Sub

    ''' <summary>
    ''' Converts Fahrenheit to Celsius, for example 50 to 10 or 212 to 100. Because temp is ByRef,
    ''' the caller's variable is also changed. On a conversion error the function returns Nothing,
    ''' which becomes 0 when stored in a Double.
    ''' </summary>
    Function FarenToCent(ByRef temp)
        On Error GoTo farentocenterror
        temp = (((CDbl(temp) - 32) * 5) / 9)
        Return temp
farentocenterror:
        Err.Clear()
    End Function


    ''' <summary>
    ''' End stops the whole application at once, without running the form's closing events.
    ''' </summary>
    Private Sub ButExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButExit.Click
        End
    End Sub
End Class

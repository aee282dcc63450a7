' Converts a comma-separated TexasET weather text file into a fixed-width .dly file, staging the
' rows in the dly_temp table of EditDLY.mdb. Main_Load opens the database. The Start button checks
' the header and hands off to Climatolfilter1, which parses each line, converts units and inserts
' one row per date. Valdata then enforces ranges in place, and WriteflatfileTb fills nulls and
' writes the rows in "date" index order. GoodDate and LeapY pass the date check between
' Climatolfilter1 and CkMyDate, FoundMdb decides whether the file is written, and Qg/Qt carry the
' progress count across all three passes.
Imports System.IO

Public Class Main
    ' convert TexasET_file.txt to dly
    'Note  for TexasET a user can decide to use averge wind speed or not
    'look at lines   twv = twv
    Private ck, ck2 As String
    Private Clfound As Boolean
    Private tMax As Double, tMin As Double, tprecip As Double
    Private tsrad As Double, trhum As Double, twv As Double, twv2 As Double
    ''' <summary>
    ''' tyear2, tmon2 and Tday2 hold the last accepted date, so a line repeating it can be skipped.
    ''' </summary>
    Private tyear As Integer, tyear2 As Integer, tmon As Integer, tmon2 As Integer, Tday As Integer, Tday2 As Integer
    ''' <summary>
    ''' These strings collect the characters of each field of the current line and are cleared
    ''' before and after every line.
    ''' </summary>
    Private Climateline As String, smax As String, smin As String, sprecip As String, syear As String
    Private smon As String, sday As String, ssrad As String, srhum As String, swv As String, swv2 As String
    Private IQ As Integer

    Private Sub Main_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ProgressBar1.Visible = False
        ' The trailing backslash lets this path be joined directly to the mdb name and to the
        ' "Imported files" folder.
        WMDBPath = My.Application.Info.DirectoryPath
        WMDBPath &= "\"
        WFFile = WMDBPath & "EditDLY.mdb"
        MyWorkspace = DAODBEngine_definst.Workspaces(0)
        ' The database stays open for the life of the form, and every later pass runs its queries
        ' and recordsets against it.
        MyDatabaseWf = MyWorkspace.OpenDatabase(WFFile)

    End Sub

    Private Sub cmdStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdStart.Click
        ' selects the climatol file
        Dim OpenFileDialog1 As New System.Windows.Forms.OpenFileDialog()
        OpenFileDialog1.InitialDirectory = WMDBPath & "Imported files"
        OpenFileDialog1.Title = "Find TexasET Weather .txt File"
        OpenFileDialog1.Filter = "Weather file (*.txt)|*.txt|Weather Files(*.cgi)|*.cgi|All Files (*.*)|*.*"
        OpenFileDialog1.FilterIndex = 1
        OpenFileDialog1.RestoreDirectory = True
        If OpenFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            importfilename = OpenFileDialog1.FileName
            Dim fileFormatcheck As New System.IO.FileInfo(importfilename)
        Else
            MsgBox(" no WeatherFile.txt were found")
            Exit Sub
        End If
        'checks one line of file to see if it is a Datac file all the way back to call 
        Dim objReader As StreamReader
        ' Only the header line is read here; Climatolfilter1 reopens the file and reads it from
        ' the start.
        objReader = File.OpenText(importfilename)
        Buffer = objReader.ReadLine
        objReader.Close()
        Dim DateString As String = ""
        Dim PETString As String = ""
        Dim TMaxString As String = ""
        Dim CharPos As Integer
        Y = 0
        ' Splits the header at commas into the first three fields, so "Date,PET,MaxTemp,MinTemp"
        ' gives "Date", "PET" and "MaxTemp"; later fields are ignored.
        For CharPos = 1 To Len(Buffer)
            CharB = (Mid(Buffer, CharPos, 1))
            If Asc(CharB) = 44 Then ' comma is present; bump field index
                Y = Y + 1
            Else
                Select Case Y
                    Case 0
                        DateString = DateString + CharB
                    Case 1
                        PETString = PETString + CharB
                    Case 2
                        TMaxString = TMaxString + CharB
                End Select
            End If
        Next CharPos
        ' A mismatch in any of the three names stops the import before the save dialog is shown.
        If Trim(DateString) <> "Date" Then
            MsgBox(" The File you seleced is not a valued TexasET txt File", MsgBoxStyle.Critical)
            Exit Sub
        ElseIf Trim(PETString) <> "PET" Then
            MsgBox(" The File you seleced is not a valued TexasET txt File", MsgBoxStyle.Critical)
            Exit Sub
        ElseIf Trim(TMaxString) <> "MaxTemp" Then
            MsgBox(" The File you seleced is not a valued TexasET txt File", MsgBoxStyle.Critical)
            Exit Sub
        End If
        Call Climatolfilter1()
    End Sub

    ''' <summary>
    ''' Asks for the output name, rebuilds dly_temp from the import file one row per valid date,
    ''' then runs Valdata and, only if FoundMdb survives it, WriteflatfileTb.
    ''' </summary>
    Public Sub Climatolfilter1()

        'start of THIS is only for a climatol data file "db" type
        On Error GoTo 10
        Dim myStream As IO.Stream
        Dim SaveFileDialog1 As New System.Windows.Forms.SaveFileDialog()

        SaveFileDialog1.InitialDirectory = WMDBPath & "Imported files"
        SaveFileDialog1.Title = "Set name and location to Save File"
        SaveFileDialog1.Filter = "Weather Files (*.dly)|*.dly"
        SaveFileDialog1.FilterIndex = 2
        SaveFileDialog1.RestoreDirectory = True

        If SaveFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            ' OpenFile creates or empties the chosen file, and closing it at once keeps only the
            ' name; WriteflatfileTb recreates the file later.
            myStream = SaveFileDialog1.OpenFile()
            If (myStream IsNot Nothing) Then
                ' GET FILE STREM HERE
                Exportfilename = SaveFileDialog1.FileName
                myStream.Close()
            End If
        Else
            MsgBox("The import climate operation has been canceled", _
                MsgBoxStyle.Information, "Message from:  CombClimfiles")
            Exit Sub
        End If

        Dim objReader As StreamReader
        objReader = File.OpenText(importfilename)
        Buffer = objReader.ReadLine
        objReader.Close()
        ProgressBar1.Visible = True
        ProgressBar1.Value = 0
        ' Emptying dly_temp makes each import start from a blank table, so the rows of any earlier
        ' import are lost.
        MyDatabaseWf.Execute("delete from dly_temp")
        DlyTbl = MyDatabaseWf.OpenRecordset("dly_temp")
        Qg = 0
        Qt = 0
        ' Resetting tyear2 to 0 keeps the first data line from matching the duplicate check.
        tyear2 = 0

        objReader = File.OpenText(importfilename)
        Dim CharPos As Integer
        Dim rsD As dao.Recordset = DlyTbl

        Climateline = objReader.ReadLine
        ' Both the header and the line after it are discarded, so parsing starts on the third
        ' line.
        Climateline = objReader.ReadLine
        While objReader.Peek <> -1
            ' Every fifth line bumps Qt, and Qt wraps from 101 to 0, so the bar cycles through
            ' 0..100 rather than showing completion; after 505 lines it is back at 0.
            Qg = Qg + 1
            If Qg = 5 Then
                Qg = 0
                Qt = Qt + 1
                If Qt = 101 Then
                    Qt = 0
                End If
                ProgressBar1.Value = Qt
            End If
            Climateline = objReader.ReadLine
            syear = ""
            smon = ""
            sday = ""
            ssrad = ""
            smax = ""
            smin = ""
            sprecip = ""
            srhum = ""
            swv = ""
            swv2 = ""
            Y = 0
            Q = 0
            CharB = ""

            ' An empty line is skipped without changing the remembered date.
            If Len(Climateline) = 0 Then GoTo Endofthe_While ' nothing in line  ???
            For CharPos = 1 To Len(Climateline)    ' Loop over the string.
                CharB = Mid$(Climateline, CharPos, 1)

                ' The comma advances the field index, and so does a dash within the date, so
                ' year-month-day fills fields 0 to 2. A later dash is a value's minus sign.
                If Asc(CharB) = 44 Then ' comma is present; bump field index
                    Y = Y + 1
                ElseIf Asc(CharB) = 45 And Y < 2 Then
                    Y = Y + 1                ' dash character
                Else
                    If Y < 0 Then GoTo Endofthe_For ' negative date reject
                    ' After the date, the field order is 3 PET, 4 max temperature, 5 min, 6
                    ' humidity, 7 solar radiation, 8 precipitation, and 9 and 10 the two wind
                    ' readings.
                    Select Case Y
                        Case 0
                            syear = syear + CharB
                        Case 1
                            smon = smon + CharB
                        Case 2
                            sday = sday + CharB
                        ' Characters of field 3 are dropped.
                        Case 3
                        Case 4
                            smax = smax + CharB
                        Case 5
                            smin = smin + CharB
                        Case 6
                            srhum = srhum + CharB
                        Case 7
                            ssrad = ssrad + CharB
                        Case 8
                            sprecip = sprecip + CharB
                        Case 9
                            swv = swv + CharB
                        Case 10
                            swv2 = swv2 + CharB
                    End Select
                End If
Endofthe_For:
            Next CharPos

            '...........................................................................

            If IsNumeric(syear) = True Then
                tyear = CInt(syear)
            End If

            If IsNumeric(smon) = True Then
                tmon = CInt(smon)
            End If
            If IsNumeric(sday) = True Then
                Tday = CInt(sday)
            End If
            ' GoodDate is set to True first because CkMyDate can only clear it.
            GoodDate = True

            ' Gregorian rule: 2016 and 2000 are leap years, 1900 is not. CkMyDate reads LeapY, so
            ' it must be set before that call.
            LeapY = tyear Mod 4 = 0 And (tyear Mod 100 <> 0 Or tyear Mod 400 = 0)
            CkMyDate(tmon, Tday)
            If GoodDate = False Then GoTo Endofthe_While
            ' Only the previous accepted date is compared, so a repeat that is not on adjacent
            ' lines is still stored.
            If tyear2 = tyear And tmon2 = tmon And Tday2 = Tday Then GoTo Endofthe_While ' rejects form of duplicate data???
            tyear2 = tyear
            tmon2 = tmon
            Tday2 = Tday

            ' CInt rounds to a whole number, so 612.6 becomes 613; text becomes 0.
            If IsNumeric(ssrad) = True Then tsrad = CInt(ssrad) Else tsrad = 0

            ' A value over 200 or a non-numeric value becomes 999. FarenToCent later turns 999
            ' into 537.22, and Valdata's above-50 check turns that back into 999.
            If IsNumeric(smax) = True Then
                tMax = smax
                If tMax > 200 Then
                    tMax = 999
                End If
            Else
                tMax = 999
            End If

            If IsNumeric(smin) = True Then
                tMin = smin
                If tMin > 200 Then
                    tMin = 999
                End If
            Else
                tMin = 999 ' when problems with a field, one needs to make it clear
            End If

            ' "T" counts as 0, other text becomes 999, and numeric values are capped at 999 before
            ' rounding.
            If IsNumeric(sprecip) = True Then
                tprecip = sprecip
                If tprecip > 999 Then tprecip = 999
                tprecip = Math.Round(tprecip, 2)
            Else
                If UCase(sprecip) = "T" Then
                    tprecip = 0
                Else
                    tprecip = 999
                End If
            End If

            If IsNumeric(srhum) = True Then trhum = CDbl(srhum) Else trhum = 0
            If IsNumeric(swv) = True Then twv = CDbl(swv) Else twv = 0
            If IsNumeric(swv2) = True Then twv2 = CDbl(swv2) Else twv2 = 0

            syear = ""
            smon = ""
            sday = ""
            ssrad = ""
            smax = ""
            smin = ""
            sprecip = ""
            srhum = ""
            swv = ""
            swv2 = ""
            'add record to array and set data; doing one year at a time---------------
            rsD.AddNew()

            rsD!year = tyear
            rsD!Month = tmon
            rsD!Day = Tday
            rsD!Solar_Radiation = tsrad
            tMax = FarenToCent(tMax)
            tMax = Math.Round(tMax, 2)
            rsD!Max_Temperature = tMax
            tMin = FarenToCent(tMin)
            tMin = Math.Round(tMin, 2)
            rsD!Min_Temperature = tMin
            ' A value of 0.5 becomes 12.70. The 999 marker becomes 25374.6, which is over 500, so
            ' Valdata sets it back to 999.
            tprecip = tprecip * 25.3999996185303
            tprecip = Math.Round(tprecip, 2)
            rsD!Total_Precipitation = tprecip
            ck = CStr(trhum)
            If ck = "" Then
                rsD!Relative_Humidity = 0
            Else
                ' Humidity is stored as a fraction, so 65 becomes 0.65, and Valdata's 0..100 check
                ' then passes any input from 0 to 10000.
                trhum = trhum / 100
                rsD!Relative_Humidity = trhum
            End If
            ck = CStr(twv)
            ck2 = CStr(twv2)
            If ck = "" Then twv = 0
            If ck2 = "" Then twv2 = 0
            ' When both wind readings are zero, Wind_Speed is left unset and keeps the table's
            ' default of 0.
            If twv = 0 And twv2 = 0 Then GoTo bypass
            ' If one reading is zero, the other is scaled alone, so 10 becomes 4.47. If both are
            ' nonzero, they are averaged first, so 8 and 12 give 10 and then 4.47.
            If twv = 0 Then
                twv2 = twv2 * 0.4469
                twv2 = Math.Round(twv2, 2)
                rsD!Wind_Speed = twv2
                GoTo bypass
            End If
            If twv2 = 0 Then
                twv = twv * 0.4469
                twv = Math.Round(twv, 2)
                rsD!Wind_Speed = twv
                GoTo bypass
            End If
            If twv <> 0 And twv2 <> 0 Then
                twv = (twv2 + twv) / 2
                twv = twv * 0.4469
                twv = Math.Round(twv, 2)
                rsD!Wind_Speed = twv
            End If
bypass:
            ' CO2 is always stored as 0, so the CO2 branch in WriteflatfileTb runs for every row
            ' from this import.
            rsD!CO2 = 0 'no data
            rsD.Update()

Endofthe_While:
        End While
        objReader.Close()

        rsD.Close()
        rsD = Nothing
        ' Valdata and WriteflatfileTb each clear FoundMdb on error, so the success message appears
        ' only when both complete.
        FoundMdb = True
        Call Valdata()
        If FoundMdb Then Call WriteflatfileTb()  ' writes a flat tb4art file from mdb
        If FoundMdb Then MsgBox(importfilename & " has been SUCCESSFULLY IMPORTED as  " & Exportfilename, MsgBoxStyle.Information)
        Exit Sub
10:
        ' Rows already inserted stay in dly_temp, but Valdata and the file write are not run.
        If objReader IsNot Nothing Then objReader.Close()
        If Err.Number = 32755 Then
            'User hit the Cancel button.
            MsgBox("The import climate operation has been canceled", _
                MsgBoxStyle.Information, "Message from:  Climatolfilter1")
        Else ' makes notice of the error
            MsgBox("The import climate operation has been Error out It did not complete the operation", MsgBoxStyle.Information, "Message from:  Climatolfilter1")
            MsgBox(Err.Description)
        End If
        Err.Clear()

    End Sub

    ''' <summary>
    ''' Clears GoodDate when the month is outside 1..12 or the day is outside that month's length;
    ''' February uses LeapY. Day 29 of month 2 is rejected when LeapY is False and accepted in 2016.
    ''' It never sets GoodDate to True and does not change either argument.
    ''' </summary>
    Public Sub CkMyDate(ByRef m As Integer, ByRef i As Integer)
        On Error GoTo 10
        If m < 1 Or m > 12 Then
            GoodDate = False
            GoTo theend
        End If
        If m = 1 And (i < 1 Or i > 31) Then
            GoodDate = False
            GoTo theend
        End If
        If m = 2 Then
            If LeapY = True And (i < 1 Or i > 29) Then
                GoodDate = False
                GoTo theend
            ElseIf LeapY = False And (i < 1 Or i > 28) Then
                GoodDate = False
                GoTo theend
            End If
        End If
        If m = 3 And (i < 1 Or i > 31) Then
            GoodDate = False
            GoTo theend
        End If
        If m = 4 And (i < 1 Or i > 30) Then
            GoodDate = False
            GoTo theend
        End If
        If m = 5 And (i < 1 Or i > 31) Then
            GoodDate = False
            GoTo theend
        End If
        If m = 6 And (i < 1 Or i > 30) Then
            GoodDate = False
            GoTo theend
        End If
        If m = 7 And (i < 1 Or i > 31) Then
            GoodDate = False
            GoTo theend
        End If
        If m = 8 And (i < 1 Or i > 31) Then
            GoodDate = False
            GoTo theend
        End If
        If m = 9 And (i < 1 Or i > 30) Then
            GoodDate = False
            GoTo theend
        End If
        If m = 10 And (i < 1 Or i > 31) Then
            GoodDate = False
            GoTo theend
        End If
        If m = 11 And (i < 1 Or i > 30) Then
            GoodDate = False
            GoTo theend
        End If
        If m = 12 And (i < 1 Or i > 31) Then
            GoodDate = False
            GoTo theend
        End If
theend:
        Exit Sub
10:
        MsgBox(Err.Description & " mainA_CkMyDate")
        Err.Clear()
    End Sub

    ''' <summary>
    ''' Cleans dly_temp in place in "date" index order. It must run once per import, because the
    ''' solar factor is applied to the stored value each time.
    ''' </summary>
    Public Sub Valdata()
        'this is used in filter part of prog it filters out out-of-bounds or no data exists
        On Error GoTo 10
        Dim gofix As Double = 0.0
        Dim Meelear As Boolean = False

        DlyTbl = MyDatabaseWf.OpenRecordset("dly_temp")
        Dim rsD1 As dao.Recordset = DlyTbl
        Meelear = True

        ' An empty dly_temp makes MoveFirst fail, so the handler clears FoundMdb and no flat file
        ' is written. The progress counters continue from the parse pass.
        rsD1.Index = "date"
        rsD1.MoveFirst()
        Do Until rsD1.EOF
            Qg = Qg + 1
            If Qg = 5 Then
                Qg = 0
                Qt = Qt + 1
                If Qt = 101 Then
                    Qt = 0
                End If
                ProgressBar1.Value = Qt
            End If
            rsD1.Edit()
            If rsD1!Solar_Radiation < 0 Then rsD1!Solar_Radiation = 0
            If Meelear = True Then
                gofix = 0.0
                ' Meelear is set to True just above, so every row is converted; 500 becomes 20.92.
                gofix = rsD1!Solar_Radiation * 0.04184 ' convert meelearls sorad to mj/m2
                rsD1.Fields("Solar_Radiation").Value = Math.Round(gofix, 2)
            End If
            ' Temperatures outside -50..50 and precipitation outside 0..500 become the 999 marker;
            ' humidity and wind out of range become 0.
            If rsD1!Max_Temperature < -50 Then rsD1!Max_Temperature = 999
            If rsD1!Max_Temperature > 50 Then rsD1!Max_Temperature = 999
            If rsD1!Min_Temperature < -50 Then rsD1!Min_Temperature = 999
            If rsD1!Min_Temperature > 50 Then rsD1!Min_Temperature = 999
            If rsD1!Total_Precipitation < 0 Then rsD1!Total_Precipitation = 999
            If rsD1!Total_Precipitation > 500 Then rsD1!Total_Precipitation = 999
            If rsD1!Relative_Humidity < 0 Then rsD1!Relative_Humidity = 0
            If rsD1!Relative_Humidity > 100 Then rsD1!Relative_Humidity = 0
            If rsD1!Wind_Speed < 0 Then rsD1!Wind_Speed = 0
            If rsD1!Wind_Speed > 40 Then rsD1!Wind_Speed = 0
            rsD1.Update()
            ' sets ranges for the wxgen program  , but note that spaces on the end of 6 character fields
            'should not  have  7 characters written into the cell located in "main_write204flatfiletb(fieldtime)".
            If rsD1!Max_Temperature = 999 Then
                If rsD1!Min_Temperature <> 999 Then
                    rsD1.Edit()
                    rsD1!Max_Temperature = rsD1!Min_Temperature + 5
                    rsD1.Update()
                End If
            End If

            rsD1.MoveNext()
        Loop
        rsD1.Close()
        rsD1 = Nothing

        Exit Sub
10:
        FoundMdb = False
        MsgBox(" The import climate operation has been Error out It did not complete the operation. The txt. File selected has no date in it or is not compatible to the selected filter")
        Err.Clear()
    End Sub


    'start of This subroutine will form the screen editting database into a wxgen readable flat file
    Public Sub WriteflatfileTb()
        On Error GoTo 10
        Dim YEAR As String, month As String, Day As String, Solar_Radiation As String, Max_Temperature As String, Min_Temperature As String
        Dim Total_Precipitation As String, Relative_Humidity As String, CO2 As String
        Dim objWriter As StreamWriter
        Dim rowYear As Integer
        Dim CO2Field As String = ""
        Dim Wind_Speed As String = ""
        Dim y As Integer
        Dim CO2Value As Double
        ' CreateText overwrites the empty file made by the save dialog.
        objWriter = File.CreateText(Exportfilename)

        DlyTbl = MyDatabaseWf.OpenRecordset("dly_temp")
        Dim rsT As dao.Recordset = DlyTbl
        rsT.Index = "date"
        rsT.MoveFirst()
        '  if nulls  (blanks) exists in a field these settings replace them so processing does not crash
        Do Until rsT.EOF ' fixes issues like no solar_rad to a value used later to provide a dly file
            Qg = Qg + 1
            If Qg = 2 Then
                Qg = 0
                Qt = Qt + 1
                If Qt = 101 Then
                    Qt = 0
                End If
                ProgressBar1.Value = Qt
            End If
            rsT.Edit()
            ' Nulls get the same markers as elsewhere, 999 for temperatures and precipitation and
            ' 0 for the rest, so Val in the second pass always sees a number.
            If IsDBNull(rsT!Solar_Radiation) Then rsT!Solar_Radiation = 0
            If IsDBNull(rsT!Max_Temperature) Then rsT!Max_Temperature = 999
            If IsDBNull(rsT!Min_Temperature) Then rsT!Min_Temperature = 999
            If IsDBNull(rsT!Total_Precipitation) Then rsT!Total_Precipitation = 999
            If IsDBNull(rsT!Relative_Humidity) Then rsT!Relative_Humidity = 0
            If IsDBNull(rsT!Wind_Speed) Then rsT!Wind_Speed = 0
            If IsDBNull(rsT!CO2) Then rsT!CO2 = 0
            rsT.Update()
            rsT.MoveNext()

        Loop
        rsT.Close()
        rsT = Nothing

        DlyTbl = MyDatabaseWf.OpenRecordset("dly_temp")
        Dim rsT2 As dao.Recordset = DlyTbl
        ' Rows are written in "date" index order, whatever the order of the input lines.
        rsT2.Index = "date" ' sort by date
        rsT2.MoveFirst()
        Dim rowDay As Integer, rowMonth As Integer
        Do While rsT2.EOF = False

            rowYear = CInt(rsT2!Year)
            rowDay = CInt(rsT2!Day)
            rowMonth = CInt(rsT2!Month)
            ' The formatted fields are joined with no separators, so each column's position
            ' depends on the width each helper returns.
            YEAR = f6x_0(rowYear)
            month = f4x_0(rowMonth)
            Day = f4x_0(rowDay)

            Solar_Radiation = f6_1(Val(rsT2!Solar_Radiation))

            Max_Temperature = f6_2(Val(rsT2!Max_Temperature))

            Min_Temperature = f6_2(Val(rsT2!Min_Temperature))

            Total_Precipitation = f6_2(Val(rsT2!Total_Precipitation))
            ' Precipitation is forced to exactly six characters: longer text keeps its first six,
            ' and shorter text is padded on the left, so "12.7" becomes "  12.7".
            If Len(Total_Precipitation) > 6 Then
                Total_Precipitation = Mid(Total_Precipitation, 1, 6)
            ElseIf Len(Total_Precipitation) < 6 Then
                For y = 1 To 6
                    Total_Precipitation = " " & Total_Precipitation
                    If Len(Total_Precipitation) = 6 Then Exit For
                Next y
            End If

            Relative_Humidity = f6_2(Val(rsT2!Relative_Humidity))

            Wind_Speed = f6_2(Val(rsT2!Wind_Speed))

            ' The rounding steps shorten CO2's text to six characters or fewer by dropping
            ' decimals in turn; for 0 the text is "0" and none of them apply.
            If Val(rsT2!CO2) = 0 Then ' this prevents the matlab part ( green line) from seeing CO2 values
                CO2 = CStr(Val(rsT2!CO2))
                y = Len(CO2)
                CO2Value = Val(rsT2!CO2)
                If y > 6 Then
                    CO2Value = Math.Round(CO2Value, 2)
                    CO2 = CStr(CO2Value)
                    y = Len(CO2)
                End If
                If y > 6 Then
                    CO2Value = Math.Round(CO2Value, 1)
                    CO2 = CStr(CO2Value)
                    y = Len(CO2)
                End If
                If y > 6 Then
                    CO2Value = Math.Round(CO2Value, 0)
                    CO2 = CStr(CO2Value)
                    y = Len(CO2)
                End If
                CO2Field = f6_3(CO2Value)
            End If

            Buffer = ""
            Buffer = YEAR & month & Day & Solar_Radiation & Max_Temperature & Min_Temperature
            Buffer = Buffer & Total_Precipitation & Relative_Humidity & Wind_Speed & CO2Field
            ' Each record ends with CRLF.
            objWriter.Write(Buffer & vbCrLf)
            rsT2.MoveNext()
        Loop
        rsT2.Close()
        rsT2 = Nothing
        objWriter.Close()
        ' The bar is reset and hidden only when the write succeeds.
        ProgressBar1.Value = 0
        ProgressBar1.Visible = False
        Exit Sub
10:
        FoundMdb = False
        ' On error the writer is closed, and the lines already written stay in the file.
        If objWriter IsNot Nothing Then objWriter.Close()
        MsgBox(Err.Description & " mainA_writflatfiletb")
        Err.Clear()

    End Sub

    ''' <summary>
    ''' The argument and the result are untyped, so arithmetic runs on Object values: 212 gives 100,
    ''' 50 gives 10, and the marker 999 gives 537.22.
    ''' </summary>
    Public Function FarenToCent(ByRef temp)
        ' Converts a Fahrenheit temperature (argument temp) to Celsius
        ' and returns it (the Celsius version of temp).
        On Error GoTo 10
        FarenToCent = ((temp - 32) / 1.8)
        Exit Function
10:
        Err.Clear()
        Exit Function
    End Function

End Class

' Reads fixed-width daily weather text into the dly_temp table, converts and gap-fills it there,
' and writes it back out as fixed-width files. Data moves through dly_temp: fillfirstfile and
' ReadWxgnFile write it, Changetemp, ChangeRain and MissingDayA change it in place, FillAveTbl
' averages it into DlyTempAve, and Writeflatfile and WriteWYOMING read it out. BuildMOFile chains
' WriteWYOMING, runWXPM and ReadINP so an external program turns the daily file into monthly
' values in TempMonth. The routines share module-level state instead of parameters: LeapY and
' GoodDate carry date checks, and DlyTbl and buffer are reused by each pass. Most routines trap
' errors with On Error GoTo, so a failure ends the routine without reaching its caller.
Imports System.IO
Module Weather

#Region "Global Var"
    ''' <summary>
    ''' Start year, month and day of the first record in date order, set by WriteWYOMING; only STY
    ''' is written out, as part of the second header line.
    ''' </summary>
    Private STY As Integer
    Private STM As Integer
    Private STD As Integer

#End Region

#Region "Sub"

    ''' <summary>
    ''' Checks that day i is valid for month m and sets GoodDate to False if not. It never sets
    ''' GoodDate to True, so the caller must reset it before each call. February relies on LeapY
    ''' having been set first for the same year. Example: m=2, i=29 with LeapY False fails the 1..28
    ''' test, so GoodDate becomes False. A month outside 1..12 fails at once.
    ''' </summary>
    Sub CkMyDate(ByVal m As Integer, ByVal i As Integer)
        On Error GoTo ErrBlk


        If m < 1 Or m > 12 Then
            GoodDate = False
            Exit Sub
        End If
        If m = 1 And (i < 1 Or i > 31) Then
            GoodDate = False
            Exit Sub
        End If
        If m = 2 Then
            If LeapY And (i < 1 Or i > 29) Then
                GoodDate = False
                Exit Sub
            End If
            If LeapY = False And (i < 1 Or i > 28) Then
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
ErrBlk:
        Err.Clear()
    End Sub

    ''' <summary>
    ''' Decides whether myyear is a leap year, stores the answer in the shared LeapY and returns it.
    ''' A year ending in "00" is divided by 400, any other by 4, and the year counts as a leap year
    ''' only when the text form of the quotient has no decimal point.
    ''' </summary>
    Function Leapyear(ByVal myyear As Integer)
        On Error GoTo ErrBlk
        Dim StYr As String
        Dim quotient As Double


        '+*************************************************************
        StYr = Right(Trim(myyear), 2)
        ' Picks the divisor from the last two digits of the year's text. Examples: 2000 gives
        ' 2000/400 = 5, so leap; 1900 gives 4.75, so not leap; 2024 gives 506, so leap; 2023 gives
        ' 505.75, so not leap.
        If StYr = "00" Then
            Y = 0
        Else
            Y = 1
        End If

        Select Case Y
            Case 0
                quotient = myyear / 400
            Case 1
                quotient = myyear / 4
        End Select

        ' LeapY starts True and is cleared only when the scan below finds a character with code
        ' 46, the decimal point, in the quotient's text.
        LeapY = True
        Dim i As Integer
        Dim j As Integer
        Dim k As Integer
        j = 1
        k = Len(Str(quotient))
        For i = j To k
            CharX = Mid(Str(quotient), i, 1)
            Select Case Asc(CharX)
                Case 46
                    LeapY = False
                    Exit For
            End Select
        Next
        Leapyear = LeapY
        Exit Function
ErrBlk:
        MsgBox(Err.Description)
        Err.Clear()
    End Function

    ''' <summary>
    ''' Builds the shared Cv table used for unit switching. Rows 1 and 2 hold factors for each
    ''' measure, with labels in row 1, rows 4 and 5 hold the matching unit labels, and columns 3 to
    ''' 9 each hold one measure. Row 6 holds the elevation factors and labels. Row 0 copies row 1
    ''' and row 3 copies row 4, so rows 0 and 3 start out showing the English side. CvSw is set to 1
    ''' at the end.
    ''' </summary>
    Sub Convert()
        On Error GoTo ErrBlk
        ReDim Cv(6, 9)
        Cv(1, 1) = "English"
        Cv(2, 1) = "Metric"

        Cv(1, 2) = "Change to Metric"
        Cv(2, 2) = "Change to English"

        Cv(1, 3) = 1
        Cv(2, 3) = 1
        Cv(4, 3) = "MJ"
        Cv(5, 3) = "MJ"

        Cv(1, 4) = 2
        Cv(2, 4) = 1
        Cv(4, 4) = "Fahr."
        Cv(5, 4) = "Cent."

        Cv(1, 5) = 0.0393700003623962
        Cv(2, 5) = 1
        Cv(4, 5) = "Inches"
        Cv(5, 5) = "mm"

        Cv(1, 6) = 25.3999996185303
        Cv(2, 6) = 1
        Cv(4, 6) = "mm"
        Cv(5, 6) = "In"

        Cv(1, 7) = 1
        Cv(2, 7) = 1
        Cv(4, 7) = "%"
        Cv(5, 7) = "%"

        Cv(1, 8) = 2.23699998855591
        Cv(2, 8) = 1
        Cv(4, 8) = "miles/hr"
        Cv(5, 8) = "m/sec."

        Cv(1, 9) = 0.447027206420898
        Cv(2, 9) = 1
        Cv(4, 9) = "m/sec."
        Cv(5, 9) = "miles/hr"

        'Climate Elevation
        Cv(6, 1) = 3.28080010414124
        Cv(6, 2) = 0.304800003767014
        Cv(6, 3) = "m"
        Cv(6, 4) = "ft"

        ' Row 0 becomes a copy of the English row and row 3 a copy of its unit labels; only
        ' columns 3 to 9 of row 3 are copied.
        Cv(0, 1) = Cv(1, 1)
        Cv(0, 2) = Cv(1, 2)
        Cv(0, 3) = Cv(1, 3)
        Cv(0, 4) = Cv(1, 4)
        Cv(0, 5) = Cv(1, 5)
        Cv(0, 6) = Cv(1, 6)
        Cv(0, 7) = Cv(1, 7)
        Cv(0, 8) = Cv(1, 8)
        Cv(0, 9) = Cv(1, 9)

        Cv(3, 3) = Cv(4, 3)
        Cv(3, 4) = Cv(4, 4)
        Cv(3, 5) = Cv(4, 5)
        Cv(3, 6) = Cv(4, 6)
        Cv(3, 7) = Cv(4, 7)
        Cv(3, 8) = Cv(4, 8)
        Cv(3, 9) = Cv(4, 9)

        CvSw = 1

Exit Sub
ErrBlk:
        Err.Clear()

    End Sub

    ''' <summary>
    ''' Empties dly_temp, then adds one row for each line of importfilename that holds a valid date
    ''' not already in the table. Each line must be called through Leapyear and then CkMyDate, in
    ''' that order, because CkMyDate reads the LeapY that Leapyear sets.
    ''' </summary>
    Sub fillfirstfile()
        On Error GoTo ErrBlk
        Dim column As String

        ' The table is cleared first, so rows from any earlier import are lost even if reading the
        ' file later fails.
        MyDatabase.Execute("delete from dly_temp")
        DlyTbl = MyDatabase.OpenRecordset("dly_temp")

        Dim sr As StreamReader = File.OpenText(importfilename)

        With DlyTbl
            Do While sr.Peek <> -1
                ' Fixed-width layout: year in chars 1-6, month 7-10, day 11-14, then six-character
                ' fields for SRAD, tMax, tMin, precip, RHUM and wind starting at 15, 21, 27, 33,
                ' 39 and 45, and an optional CO2 at 51.
                buffer = sr.ReadLine()

                ' GoodDate is reset for each line because CkMyDate can only clear it.
                GoodDate = True
                LeapY = Leapyear(Val(Mid(buffer, 1, 6)))
                CkMyDate(Val(Mid(buffer, 7, 4)), Val(Mid(buffer, 11, 4)))
                '****************************************************
                .Index = "date"
                ' Seeking on the year, month and day key means a date that appears twice in the
                ' file is stored once, from its first line; later lines for that date are dropped.
                .Seek("=", Val(Mid(buffer, 1, 6)), Val(Mid(buffer, 7, 4)), Val(Mid(buffer, 11, 4)))
                If .NoMatch = True Then
                    If GoodDate = True Then
                        .AddNew()
                        If IsNumeric(Val(Mid(buffer, 1, 6))) Then
                            If IsNumeric(Val(Mid(buffer, 7, 4))) Then
                                If IsNumeric(Val(Mid(buffer, 11, 4))) Then
                                    .Fields("year").Value = CInt(Mid(buffer, 1, 6))
                                    .Fields("Month").Value = CInt(Mid(buffer, 7, 4))
                                    .Fields("Day").Value = CInt(Mid(buffer, 11, 4))
                                    ' A non-numeric SRAD is stored as 0, while a non-numeric tMax,
                                    ' tMin or precip is stored as 999. The later passes skip
                                    ' values equal to 999.
                                    If IsNumeric(Mid(buffer, 15, 6)) = False Then
                                        .Fields("SRAD").Value = 0
                                    Else
                                        .Fields("SRAD").Value = (Val(Trim(Mid(buffer, 15, 6))))
                                    End If
                                    If IsNumeric(Mid(buffer, 21, 6)) = False Then
                                        .Fields("tMax").Value = 999
                                    Else
                                        .Fields("tMax").Value = (Val(Trim(Mid(buffer, 21, 6))))
                                    End If
                                    If IsNumeric(Mid(buffer, 27, 6)) = False Then
                                        .Fields("tMin").Value = 999
                                    Else
                                        .Fields("tMin").Value = (Val(Trim(Mid(buffer, 27, 6))))
                                    End If
                                    If IsNumeric(Mid(buffer, 33, 6)) = False Then
                                        .Fields("precip").Value = 999
                                    Else
                                        .Fields("precip").Value = (Val(Trim(Mid(buffer, 33, 6))))
                                    End If
                                    ' RHUM, wind and CO2 only check for blanks, which become 0.
                                    ' Example: "  65.0" gives 65, and six spaces give 0.
                                    column = Trim(Mid(buffer, 39, 6))
                                    If column = "" Then
                                        .Fields("RHUM").Value = 0
                                    Else
                                        .Fields("RHUM").Value = (Val(Trim(Mid(buffer, 39, 6))))
                                    End If
                                    column = Trim(Mid(buffer, 45, 6))
                                    If column = "" Then
                                        .Fields("wind").Value = 0
                                    Else
                                        .Fields("wind").Value = (Val(Trim(Mid(buffer, 45, 6))))
                                    End If
                                    ' The CO2 field is read only when the line is longer than 51
                                    ' characters. Shorter lines, such as those that end after the
                                    ' wind field, store 0.
                                    If Len(buffer) > 51 Then
                                        column = Trim(Mid(buffer, 51, 6))
                                        If column = "" Then
                                            .Fields("CO2").Value = 0
                                        Else
                                            .Fields("CO2").Value = Val(Trim(Mid(buffer, 51, 6)))
                                        End If
                                    Else
                                        .Fields("CO2").Value = 0
                                    End If
                                    .Update()
                                End If
                            End If
                        End If
                    End If
                End If
            Loop
            sr.Close()
            .Close()
        End With
Exit Sub
ErrBlk:
        ' On any error the reader is closed and the user is told the import did not finish. Rows
        ' added before the failure stay in dly_temp.
        If sr IsNot Nothing Then sr.Close()
        Err.Clear()
        MsgBox("The import climate operation has been Error out It did not complete the operation", MsgBoxStyle.Information, "Message from:  fillfirstfile")
    End Sub

    ''' <summary>
    ''' Celsius to Fahrenheit. Example: 100 gives 100*1.8+32 = 212.
    ''' </summary>
    Function CentToFaren(ByVal temp)
        On Error GoTo ErrBlk
        temp = (temp * 1.8) + 32
        CentToFaren = temp
Exit Function
ErrBlk:
        Err.Clear()
    End Function

    ''' <summary>
    ''' Fahrenheit to Celsius. Example: 50 gives (50-32)/1.8 = 10.
    ''' </summary>
    Function FarenToCent(ByVal temp)
        On Error GoTo ErrBlk
        temp = (temp - 32) / 1.8
        FarenToCent = temp
Exit Function
ErrBlk:
        Err.Clear()
    End Function

    ''' <summary>
    ''' Fills the shared MonthArray12 for months 1 to 12. Column 0 and column 4 hold the month
    ''' number, column 1 the full name, column 2 the day count and column 3 the short name. Rows 0
    ''' and 13 and column 5 are left untouched.
    ''' </summary>
    Sub LoadMonth12()
        Dim j As Integer

        ReDim MonthArray12(13, 5)
        For j = 1 To 12
            MonthArray12(j, 0) = j
            MonthArray12(j, 1) = ""
            MonthArray12(j, 2) = ""
            MonthArray12(j, 3) = ""
            MonthArray12(j, 4) = ""
        Next

        MonthArray12(1, 1) = "January"
        MonthArray12(2, 1) = "February"
        MonthArray12(3, 1) = "March"
        MonthArray12(4, 1) = "April"
        MonthArray12(5, 1) = "May"
        MonthArray12(6, 1) = "June"
        MonthArray12(7, 1) = "July"
        MonthArray12(8, 1) = "August"
        MonthArray12(9, 1) = "September"
        MonthArray12(10, 1) = "October"
        MonthArray12(11, 1) = "November"
        MonthArray12(12, 1) = "December"

        MonthArray12(1, 2) = 31
        ' February is always stored as 28 here. MissingDayA raises it to 29 itself when LeapY is
        ' set.
        MonthArray12(2, 2) = 28
        MonthArray12(3, 2) = 31
        MonthArray12(4, 2) = 30
        MonthArray12(5, 2) = 31
        MonthArray12(6, 2) = 30
        MonthArray12(7, 2) = 31
        MonthArray12(8, 2) = 31
        MonthArray12(9, 2) = 30
        MonthArray12(10, 2) = 31
        MonthArray12(11, 2) = 30
        MonthArray12(12, 2) = 31

        MonthArray12(1, 3) = "Jan."
        MonthArray12(2, 3) = "Feb."
        MonthArray12(3, 3) = "Mar."
        MonthArray12(4, 3) = "Apr."

        MonthArray12(5, 3) = "May"
        MonthArray12(6, 3) = "June"
        MonthArray12(7, 3) = "July"

        MonthArray12(8, 3) = "Aug."
        MonthArray12(9, 3) = "Sep."
        MonthArray12(10, 3) = "Oct."
        MonthArray12(11, 3) = "Nov."

        MonthArray12(12, 3) = "Dec."

        MonthArray12(1, 4) = 1
        MonthArray12(2, 4) = 2
        MonthArray12(3, 4) = 3
        MonthArray12(4, 4) = 4
        MonthArray12(5, 4) = 5
        MonthArray12(6, 4) = 6
        MonthArray12(7, 4) = 7
        MonthArray12(8, 4) = 8
        MonthArray12(9, 4) = 9
        MonthArray12(10, 4) = 10
        MonthArray12(11, 4) = 11
        MonthArray12(12, 4) = 12
    End Sub

    ''' <summary>
    ''' Writes every dly_temp row, in date order, as one fixed-width line of Exportfilename. The
    ''' line holds the date, SRAD, tMax, tMin, precip, RHUM, wind and CO2, in the same order as the
    ''' import layout.
    ''' </summary>
    Sub Writeflatfile()
        On Error GoTo ErrBlk
        Dim mysrad As String
        Dim myTmax As String
        Dim myTmin As String
        Dim myPrecip As String
        Dim myrhum As String
        Dim mywind As String
        Dim myCO2 As String

        Dim mydmY As String = ""
        Dim mydmM As String = ""
        Dim mydmD As String = ""
        Dim myday As Integer
        Dim i As Integer

        Dim myyear As Integer
        Dim CO2Val As Double
        Dim CO2Text As String

        DlyTbl = MyDatabase.OpenRecordset("dly_temp")

        Dim sw As StreamWriter = File.CreateText(Exportfilename)
        With DlyTbl
            .Index = "date"
            .MoveFirst()
            Do Until .EOF
                myyear = .Fields("Year").Value
                myday = (.Fields("Day").Value)
                ' i briefly holds the month. It is formatted on the next lines before the precip
                ' padding loop reuses i as a counter.
                i = .Fields("Month").Value
                mydmY = f6x_0(myyear)
                mydmM = f4x_0(i)
                mydmD = f4x_0(myday)
                mysrad = f6_1(Val(.Fields("SRAD").Value))
                myTmax = f6_2(Val(.Fields("Tmax").Value))
                myTmin = f6_2(Val((.Fields("Tmin").Value)))
                myPrecip = f6_2(Val(.Fields("precip").Value))
                ' Forces precip to exactly six characters. Longer text keeps its first six
                ' characters, and shorter text is left-padded with spaces. Example: "12.5" becomes
                ' "  12.5".
                If Len(myPrecip) > 6 Then
                    myPrecip = Mid(myPrecip, 1, 6)
                Else
                    If Len(myPrecip) < 6 Then
                        For i = 1 To 6
                            myPrecip = " " & myPrecip
                            If Len(myPrecip) = 6 Then Exit For
                        Next
                    End If
                End If
                myrhum = f6_2(Val(.Fields("RHUM").Value))
                mywind = f6_2(Val(.Fields("wind").Value))
                ' CO2 is rounded to fewer decimals, step by step, until its text is at most six
                ' characters. Example: 12345.678 gives "12345.68" (8 chars), then "12345.7" (7),
                ' then "12346" (5). A value of 380.12345 stops after the first step at "380.12".
                CO2Text = Val(.Fields("CO2").Value)
                X = Len(CO2Text)

                CO2Val = Val(.Fields("CO2").Value)

                If X > 6 Then
                    CO2Val = Math.Round(CO2Val, 2)
                    CO2Text = CStr(CO2Val)
                    X = Len(CO2Text)
                End If
                If X > 6 Then
                    CO2Val = Math.Round(CO2Val, 1)
                    CO2Text = CStr(CO2Val)
                    X = Len(CO2Text)
                End If

                If X > 6 Then
                    CO2Val = Math.Round(CO2Val, 0)
                    CO2Text = CStr(CO2Val)
                    X = Len(CO2Text)
                End If
                myCO2 = f6_3(CO2Val)
                buffer = ""
                buffer = mydmY & mydmM & mydmD & mysrad & myTmax & myTmin & myPrecip & myrhum & mywind & myCO2

                sw.Write(buffer & vbCrLf)
                .MoveNext()
            Loop
            .Close()
        End With
        sw.Close()

Exit Sub
ErrBlk:
        ' On failure the writer is closed so the partial file is released, and a message is shown.
        If sw IsNot Nothing Then sw.Close()
        Err.Clear()
        MsgBox("The import climate operation has been Error out It did not complete the operation", MsgBoxStyle.Information, "Message from:  WriteFlatefile")
    End Sub

    ''' <summary>
    ''' Converts Tmax and Tmin in place from Fahrenheit to Celsius, as the .dly stores them. Each run
    ''' converts the stored values again, so it must run only once on Fahrenheit data. The
    ''' missing marker 999 is left as it is.
    ''' </summary>
    Sub Changetemp()

        ' Has no error handler, unlike the import and export routines, so a failure here, such as
        ' on an empty table, reaches the caller.
        DlyTbl = MyDatabase.OpenRecordset("dly_temp")

        With DlyTbl
            .Index = "date"
            .MoveFirst()
            Do Until .EOF
                .Edit()
                If .Fields("Tmax").Value <> 999 Then .Fields("Tmax").Value = FarenToCent(.Fields("Tmax").Value)
                If .Fields("Tmin").Value <> 999 Then .Fields("Tmin").Value = FarenToCent(.Fields("Tmin").Value)
                .Update()
                .MoveNext()
            Loop
            .Close()
        End With

    End Sub

    Sub ChangeRain()

        ' Has no error handler either; a failure partway through leaves the earlier rows already
        ' converted.
        DlyTbl = MyDatabase.OpenRecordset("dly_temp")

        With DlyTbl
            .Index = "date"
            .MoveFirst()
            Do Until .EOF
                .Edit()
                ' Inches to mm, rounded to 2 decimals. Example: 0.5 in gives 12.7 mm. A 999
                ' missing marker is left as it is.
                If .Fields("precip").Value <> 999 Then .Fields("precip").Value = Math.Round(.Fields("precip").Value * 25.3999996185303, 2)
                .Update()
                .MoveNext()
            Loop
            .Close()
        End With

    End Sub

    ''' <summary>
    ''' Writes dly_temp to Wyofilename in two passes. The first pass counts year changes into
    ''' Numyear and records the first date. The second pass writes a name line, a line with the year
    ''' count and start year, then one line per day in the same format as Writeflatfile.
    ''' </summary>
    Sub WriteWYOMING()
        On Error GoTo ErrBlk
        Dim mysrad As String
        Dim myTmax As String
        Dim myTmin As String
        Dim myPrecip As String
        Dim myrhum As String
        Dim mywind As String
        Dim myCO2 As String

        Dim mydmY As String = ""
        Dim mydmM As String = ""
        Dim mydmD As String = ""
        Dim myday As Integer
        Dim i As Integer

        Dim lastyear As Integer
        Dim myyear As Integer
        Dim CO2Val As Double
        Dim CO2Text As String
        DlyTbl = MyDatabase.OpenRecordset("dly_temp")

        Dim sw As StreamWriter = File.CreateText(Wyofilename)
        With DlyTbl

            .Index = "date"
            .MoveFirst()
            ' The first row in date order sets STY, STM and STD.
            STY = .Fields("year").Value
            STM = .Fields("month").Value
            STD = .Fields("day").Value

            lastyear = .Fields("year").Value

            Do Until .EOF
                ' Adds one to Numyear for each change of year after the first row. Numyear is not
                ' reset here, so the written count is its value on entry plus the number of
                ' changes. Example: years 2001 to 2003 add 2.
                If lastyear <> .Fields("year").Value Then
                    Numyear = Numyear + 1
                    lastyear = .Fields("year").Value
                End If
                .MoveNext()
            Loop
            buffer = "Wyoming.DLY"

            sw.Write(buffer & vbCrLf)
            buffer = myi4(Numyear) & myi4(STY)

            sw.Write(buffer & vbCrLf)
            .Index = "date"
            .MoveFirst()
            Do Until .EOF
                myyear = .Fields("Year").Value
                myday = (.Fields("Day").Value)
                i = .Fields("Month").Value
                mydmY = f6x_0(myyear)
                mydmM = f4x_0(i)
                mydmD = f4x_0(myday)
                mysrad = f6_1(Val(.Fields("SRAD").Value))
                myTmax = f6_2(Val(.Fields("Tmax").Value))
                myTmin = f6_2(Val((.Fields("Tmin").Value)))
                myPrecip = f6_2(Val(.Fields("precip").Value))
                ' Same six-character precip padding and CO2 rounding as in Writeflatfile, so both
                ' outputs share one line layout.
                If Len(myPrecip) > 6 Then
                    myPrecip = Mid(myPrecip, 1, 6)
                Else
                    If Len(myPrecip) < 6 Then
                        For i = 1 To 6
                            myPrecip = " " & myPrecip
                            If Len(myPrecip) = 6 Then Exit For
                        Next
                    End If
                End If
                myrhum = f6_2(Val(.Fields("RHUM").Value))
                mywind = f6_2(Val(.Fields("wind").Value))
                CO2Text = Val(.Fields("CO2").Value)
                X = Len(CO2Text)

                CO2Val = Val(.Fields("CO2").Value)
                If X > 6 Then
                    CO2Val = Math.Round(CO2Val, 2)
                    CO2Text = CStr(CO2Val)
                    X = Len(CO2Text)
                End If
                If X > 6 Then
                    CO2Val = Math.Round(CO2Val, 1)
                    CO2Text = CStr(CO2Val)
                    X = Len(CO2Text)
                End If

                If X > 6 Then
                    CO2Val = Math.Round(CO2Val, 0)
                    CO2Text = CStr(CO2Val)
                    X = Len(CO2Text)
                End If
                myCO2 = f6_3(CO2Val)
                buffer = ""
                buffer = mydmY & mydmM & mydmD & mysrad & myTmax & myTmin & myPrecip & myrhum & mywind & myCO2

                sw.Write(buffer & vbCrLf)
                .MoveNext()
            Loop
            .Close()
        End With
        sw.Close()
        '************************************************************
Exit Sub
ErrBlk:
        If sw IsNot Nothing Then sw.Close()
        Err.Clear()
        MsgBox("The import climate operation has been Error out It did not complete the operation", MsgBoxStyle.Information, "Message from:  fillfirstfile")
    End Sub

    ''' <summary>
    ''' Deletes the old Wyoming.DLY, .INP and .OUT from WPath, writes a new DLY, runs the external
    ''' program and loads its Wyoming.INP with ReadINP. The files are deleted first so the existence
    ''' checks below can only find output from this run.
    ''' </summary>
    Sub BuildMOFile()
        On Error GoTo ErrBlk

        Dim i As Integer
        Exists = System.IO.File.Exists(WPath & "Wyoming.DLY")
        If Exists Then
            Dim oldFile As New IO.FileInfo(WPath & "Wyoming.DLY")
            oldFile.Delete()
        End If

        Exists = System.IO.File.Exists(WPath & "Wyoming.INP")
        If Exists Then
            Dim oldFile As New IO.FileInfo(WPath & "Wyoming.INP")
            oldFile.Delete()
        End If

        Exists = System.IO.File.Exists(WPath & "Wyoming.OUT")
        If Exists Then
            Dim oldFile As New IO.FileInfo(WPath & "Wyoming.OUT")
            oldFile.Delete()
        End If

        WriteWYOMING()
        ' A short pause after writing the file, before the external program is started.
        wait(100)
        runWXPM()

        ' frmSave is closed before polling, whether or not the monthly file later appears.
        frmSave.Close()
        i = 0
        ' Polls for Wyoming.INP with about 200 ms between tries. After the sixth failed check the
        ' routine exits without calling ReadINP, so TempMonth keeps its old contents. i never goes
        ' past 6, so the Case Else branch is not reached.
        Do
            Exists = System.IO.File.Exists(WPath & "Wyoming.INP")
            If Exists Then Exit Do
            i = i + 1
            Select Case i
                Case 1
                Case 2
                Case 3
                Case 4
                Case 5
                Case 6
                    Exit Sub
                Case Else
                    Exit Do
            End Select

            wait(100)
            wait(100)
        Loop

        ReadINP()

Exit Sub
ErrBlk:
        MsgBox(Err.Description)
        Err.Clear()
    End Sub

    ''' <summary>
    ''' Runs the external monthly program from WPath and blocks until it exits. On Unix the .exe is
    ''' started directly; elsewhere the .bat file is used.
    ''' </summary>
    Sub runWXPM()
        On Error GoTo ErrorHandler
        ' The working directory is changed to WPath so the program finds and writes its files
        ' there.
        ChDir(WPath)

        Dim myTime As Long
        Dim i As Integer
        '***********************************
        Dim wxpmProcess As New Process
        Dim theargs As New ProcessStartInfo("" & WPath & If(Environment.OSVersion.Platform = PlatformID.Unix, "WXPM3020.exe", "WXPM3020A.bat"))


        wxpmProcess.StartInfo = theargs
        wxpmProcess.Start()
        '***********************************

        'Now tell it to just run and don't bother us until it's done
        wxpmProcess.WaitForExit()
        If myTime <> 0 Then
            wait(myTime)
        End If
        ' Checks for Wyoming.INP up to four times, with about 300 ms between tries. A missing file
        ' is not reported here; BuildMOFile and ReadINP poll again afterwards.
        i = 0
        Do
            Exists = System.IO.File.Exists(WPath & "Wyoming.INP")
            If Exists Then
                Exit Do
            End If
            i = i + 1
            If i = 4 Then
                Exit Do
            End If
            wait(100)
            wait(100)
            wait(100)

        Loop


Exit Sub
ErrorHandler:
        MsgBox(Err.Description)
        Err.Clear()
    End Sub

    ''' <summary>
    ''' Same launch pattern as runWXPM, for the daily generator program, waiting for EPIC3050.DLY.
    ''' </summary>
    Sub runWXGN()
        On Error GoTo ErrorHandler

        ChDir(WPath)

        Dim myTime As Long
        Dim i As Integer

        '***********************************
        Dim wxgnProcess As New Process
        Dim theargs As New ProcessStartInfo("" & WPath & If(Environment.OSVersion.Platform = PlatformID.Unix, "WXGN3020.exe", "WXGN3020A.bat"))

        wxgnProcess.StartInfo = theargs
        wxgnProcess.Start()
        '***********************************
        'Now tell it to just run and don't bother us until it's done
        wxgnProcess.WaitForExit()
        If myTime <> 0 Then
            wait(myTime)
        End If
        i = 0

        ' Checks for EPIC3050.DLY up to four times, about 600 ms apart. On the fourth miss the
        ' routine returns at once. When the file is found, it waits another 600 ms before
        ' returning.
        Do
            Exists = System.IO.File.Exists(WPath & "EPIC3050.DLY")
            If Exists Then
                Exit Do
            End If
            i = i + 1
            If i = 4 Then
                Exit Sub
            End If

            wait(200)
            wait(200)
            wait(200)

        Loop
        wait(200)
        wait(200)
        wait(200)
Exit Sub
ErrorHandler:
        MsgBox(Err.Description)
        Err.Clear()
    End Sub

    ''' <summary>
    ''' Loads Wyoming.INP into TempMonth, one row per non-blank data line, each tagged with
    ''' NewWFName in LOOKUP. If the file is still absent after four checks, a message is shown and
    ''' TempMonth is left unchanged.
    ''' </summary>
    Sub ReadINP()
        On Error GoTo ErrBlk

        Dim inLine As String
        Dim i As Integer

        '*******************************************************************************
        i = 0
        Do
            Exists = System.IO.File.Exists(WPath & "Wyoming.INP")
            If Exists Then
                Exit Do
            End If
            i = i + 1
            If i = 4 Then
                MsgBox("Month file is not been written form WXPM3020.exe ")
                Exit Sub
            End If

            wait(100)
            wait(100)
            wait(100)
        Loop

        ' TempMonth is cleared only after the file is known to exist, so a missing file does not
        ' wipe the previous results.
        MyDatabase.Execute("delete from TempMonth")
        Dim sr As StreamReader = File.OpenText(WPath & "Wyoming.INP")

        MyTempMoTbl = MyDatabase.OpenRecordset("TempMonth")

        With MyTempMoTbl
            ' The first two lines are headers, the first of them being the station name, and are
            ' skipped.
            inLine = sr.ReadLine                  'STNAME

            inLine = sr.ReadLine

            Do While sr.Peek <> -1
                inLine = sr.ReadLine
                If Len(inLine) <> 0 Then
                    .AddNew()
                    .Fields("LOOKUP").Value = NewWFName
                    ' Month k is read from the six characters starting at 1+6*(k-1). Example:
                    ' December starts at 1+6*11 = 67. The five characters from 73 are stored as
                    ' FIELD_NAME.
                    .Fields("JANUARY").Value = (Val(Mid$(inLine, 1, 6)))
                    .Fields("FEBRUARY").Value = (Val(Mid$(inLine, 7, 6)))
                    .Fields("MARCH").Value = (Val(Mid$(inLine, 13, 6)))
                    .Fields("APRIL").Value = (Val(Mid$(inLine, 19, 6)))
                    .Fields("MAY").Value = (Val(Mid$(inLine, 25, 6)))
                    .Fields("JUNE").Value = (Val(Mid$(inLine, 31, 6)))
                    .Fields("JULY").Value = (Val(Mid$(inLine, 37, 6)))
                    .Fields("AUGUST").Value = (Val(Mid$(inLine, 43, 6)))
                    .Fields("SEPTEMBER").Value = (Val(Mid$(inLine, 49, 6)))
                    .Fields("OCTOBER").Value = (Val(Mid$(inLine, 55, 6)))
                    .Fields("NOVEMBER").Value = (Val(Mid$(inLine, 61, 6)))
                    .Fields("DECEMBER").Value = (Val(Mid$(inLine, 67, 6)))
                    .Fields("FIELD_NAME").Value = Trim(Mid$(inLine, 73, 5))
                    .Update()
                End If
            Loop
            sr.Close()
        End With
Exit Sub
ErrBlk:
        Err.Clear()

        '*********************************************************
    End Sub

    ''' <summary>
    ''' Pauses for interval milliseconds while calling Application.DoEvents, so the form keeps
    ''' handling events during the pause. A zero or negative interval returns at once.
    ''' </summary>
    Sub wait(ByVal interval As Integer)
        Dim sw As New Stopwatch
        sw.Start()
        Do While sw.ElapsedMilliseconds < interval
            Application.DoEvents()
        Loop
        sw.Stop()
    End Sub

    ''' <summary>
    ''' Converts a day of the year to a two-digit month string, using leap-year month lengths, and
    ''' stores the day within that month in the shared Dayj. Example: 60 gives "02" with Dayj 29, 61
    ''' gives "03" with Dayj 1, and 366 gives "12" with Dayj 31.
    ''' </summary>
    Function JulMoLeap(ByVal iday As Integer) As String
        On Error GoTo ErrBlk

        If iday < 32 Then
            JulMoLeap = "01"
            Dayj = iday
            Exit Function
        End If

        If iday < 61 Then
            JulMoLeap = "02"
            Dayj = iday - 31
            Exit Function
        End If

        If iday < 92 Then
            JulMoLeap = "03"
            Dayj = iday - 60
            Exit Function
        End If

        If iday < 122 Then
            JulMoLeap = "04"
            Dayj = iday - 91
            Exit Function
        End If

        If iday < 153 Then
            JulMoLeap = "05"
            Dayj = iday - 121
            Exit Function
        End If

        If iday < 183 Then
            JulMoLeap = "06"
            Dayj = iday - 152
            Exit Function
        End If

        If iday < 214 Then
            JulMoLeap = "07"
            Dayj = iday - 182
            Exit Function
        End If

        If iday < 245 Then
            JulMoLeap = "08"
            Dayj = iday - 213
            Exit Function
        End If

        If iday < 275 Then
            JulMoLeap = "09"
            Dayj = iday - 244
            Exit Function
        End If

        If iday < 306 Then
            JulMoLeap = "10"
            Dayj = iday - 274
            Exit Function
        End If

        If iday < 336 Then
            JulMoLeap = "11"
            Dayj = iday - 305
            Exit Function
        End If
        ' Any day from 336 up, including values above 366, lands in December with Dayj = iday-335.
        JulMoLeap = "12"
        Dayj = iday - 335

        Exit Function
ErrBlk:
        Err.Clear()

    End Function

    ''' <summary>
    ''' Computes per-calendar-day averages across all years. It first zeroes every sum and count in
    ''' DlyTempAve, then adds each dly_temp row into the row for its month and day, then divides
    ''' each sum by its own count and rounds to two decimals. MissingDayA reads the resulting
    ''' columns that end in A.
    ''' </summary>
    Sub FillAveTbl()
        On Error GoTo ErrBlk
        DlyTbl = MyDatabase.OpenRecordset("dly_temp")
        DlyAveTbl = MyDatabase.OpenRecordset("DlyTempAve")
        With DlyAveTbl
            .MoveFirst()
            Do While .EOF = False

                .Edit()
                .Fields("SRAD").Value = 0
                .Fields("Tmax").Value = 0
                .Fields("Tmin").Value = 0
                .Fields("precip").Value = 0
                .Fields("RHUM").Value = 0
                .Fields("wind").Value = 0
                .Fields("Num").Value = 0
                .Fields("NumS").Value = 0
                .Fields("NumT").Value = 0
                .Fields("NumR").Value = 0
                .Fields("NumW").Value = 0
                .Fields("NumP").Value = 0
                .Fields("SRADA").Value = 0
                .Fields("TmaxA").Value = 0
                .Fields("TminA").Value = 0
                .Fields("precipA").Value = 0
                .Fields("RHUMA").Value = 0
                .Fields("windA").Value = 0

                .Update()
                .MoveNext()
            Loop
        End With
        With DlyTbl
            .MoveFirst()
            Do While .EOF = False
                ' The code relies on DlyTempAve holding a row for every month and day pair that
                ' appears in dly_temp; the Edit that follows needs the Seek to succeed.
                DlyAveTbl.Index = "Idate"
                DlyAveTbl.Seek("=", .Fields("month").Value, .Fields("Day").Value)
                DlyAveTbl.Edit()

                ' Each measure has its own counter, so a skipped value does not lower the other
                ' averages. SRAD and RHUM count only values above 0, precip counts any value
                ' except 999, and wind counts values from 0 up.
                If .Fields("SRAD").Value <> 999 Then
                    If .Fields("SRAD").Value > 0 Then
                        DlyAveTbl.Fields("SRAD").Value += .Fields("SRAD").Value
                        DlyAveTbl.Fields("NumS").Value += 1
                    End If
                End If

                If .Fields("Tmax").Value <> 999 Then
                    ' Tmax is used only when it is above Tmin, and Tmin only when it is below
                    ' Tmax. Example: Tmax 30 with a missing Tmin of 999 fails the test, so neither
                    ' value is added.
                    If .Fields("Tmax").Value > .Fields("Tmin").Value Then
                        DlyAveTbl.Fields("Tmax").Value += .Fields("Tmax").Value
                        DlyAveTbl.Fields("Num").Value += 1
                    End If
                End If
                If .Fields("Tmin").Value <> 999 Then
                    If .Fields("Tmin").Value < .Fields("Tmax").Value Then
                        DlyAveTbl.Fields("Tmin").Value += .Fields("Tmin").Value
                        DlyAveTbl.Fields("NumT").Value += 1
                    End If
                End If
                If .Fields("precip").Value <> 999 Then
                    DlyAveTbl.Fields("precip").Value += (.Fields("precip").Value)
                    DlyAveTbl.Fields("NumP").Value += 1
                End If
                If .Fields("RHUM").Value <> 999 Then
                    If .Fields("RHUM").Value > 0 Then
                        DlyAveTbl.Fields("RHUM").Value += .Fields("RHUM").Value
                        DlyAveTbl.Fields("NumR").Value += 1
                    End If
                End If
                If .Fields("wind").Value <> 999 Then
                    If .Fields("wind").Value > -0.0001 Then
                        DlyAveTbl.Fields("wind").Value += .Fields("wind").Value
                        DlyAveTbl.Fields("NumW").Value += 1
                    End If
                End If

                DlyAveTbl.Update()
                .MoveNext()
            Loop
        End With

        ' Do the Average
        With DlyAveTbl
            .MoveFirst()
            Do While .EOF = False
                .Edit()
                ' Each division is guarded by its count. A count of 0 leaves the average at the 0
                ' set in the first pass. Example: Jan 1 Tmax values 10, 12 and 14 give a sum of 36
                ' and Num 3, so TmaxA is 12.
                If .Fields("NumS").Value <> 0 Then
                    .Fields("SRADA").Value = .Fields("SRAD").Value / .Fields("NumS").Value
                End If

                If .Fields("Num").Value <> 0 Then
                    .Fields("TmaxA").Value = .Fields("Tmax").Value / .Fields("Num").Value
                End If

                If .Fields("NumT").Value <> 0 Then
                    .Fields("TminA").Value = .Fields("Tmin").Value / .Fields("NumT").Value
                End If

                If .Fields("NumP").Value <> 0 Then
                    .Fields("precipA").Value = .Fields("precip").Value / .Fields("NumP").Value
                End If

                If .Fields("NumR").Value <> 0 Then
                    .Fields("RHUMA").Value = (.Fields("RHUM").Value) / .Fields("NumR").Value
                End If

                If .Fields("NumW").Value <> 0 Then
                    .Fields("windA").Value = .Fields("wind").Value / .Fields("NumW").Value
                End If

                .Update()
                .MoveNext()
            Loop

            .MoveFirst()
            Do While .EOF = False
                .Edit()
                .Fields("SRADA").Value = Math.Round(.Fields("SRADA").Value, 2)
                .Fields("TmaxA").Value = Math.Round(.Fields("TmaxA").Value, 2)
                .Fields("TminA").Value = Math.Round(.Fields("TminA").Value, 2)
                .Fields("precipA").Value = Math.Round(.Fields("precipA").Value, 2)
                .Fields("RHUMA").Value = Math.Round(.Fields("RHUMA").Value, 2)
                .Fields("windA").Value = Math.Round(.Fields("windA").Value, 2)
                .Update()
                .MoveNext()
            Loop
        End With

Exit Sub
ErrBlk:
        MsgBox(Err.Description, MsgBoxStyle.Critical)
        Err.Clear()

    End Sub

    ''' <summary>
    ''' Adds a dly_temp row for every calendar day missing between the earliest and latest year
    ''' present, copying values from the DlyTempAve averages. It needs LoadMonth12 for the day
    ''' counts and FillAveTbl for the averages to have run first.
    ''' </summary>
    Sub MissingDayA()
        On Error GoTo ErrBlk
        Dim firstyear As Integer
        Dim lastyear As Integer
        Dim monthdays As Integer
        Dim month As Integer
        Dim fillyear As Integer
        Dim day As Integer

        DlyAveTbl = MyDatabase.OpenRecordset("DlyTempAve")
        DlyTbl = MyDatabase.OpenRecordset("dly_temp")

        ' Find the begining year and end year
        firstyear = 9999
        ' 9999 and 0 are start values that the first row always replaces.
        lastyear = 0
        With DlyTbl
            .MoveFirst()
            Do While .EOF = False
                If .Fields("year").Value < firstyear Then firstyear = .Fields("year").Value
                If .Fields("year").Value > lastyear Then lastyear = .Fields("year").Value
                .MoveNext()
            Loop

            ' Fill missing with the average
            For fillyear = firstyear To lastyear
                ' Called only for its effect on the shared LeapY; the return value is not used.
                Leapyear(fillyear)
                For month = 1 To 12
                    monthdays = MonthArray12(month, 2)
                    If LeapY = True Then
                        If month = 2 Then
                            ' In a leap year February gets 29 days, so Feb 29 is filled from the
                            ' average for month 2, day 29.
                            monthdays = 29
                        End If
                    End If
                    For day = 1 To monthdays
                        '******************
                        .Index = "date"
                        .Seek("=", fillyear, month, day)

                        If .NoMatch = True Then
                            'Search if the data exist on the DlyAve table
                            DlyAveTbl.Index = "Idate"
                            ' The added row takes the averages for the same month and day. CO2 is
                            ' not set for these rows.
                            DlyAveTbl.Seek("=", month, day)
                            .AddNew()
                            .Fields("year").Value = fillyear
                            .Fields("month").Value = month
                            .Fields("day").Value = day
                            .Fields("SRAD").Value = DlyAveTbl.Fields("SRADA").Value
                            .Fields("tMax").Value = DlyAveTbl.Fields("tMaxA").Value
                            .Fields("tMin").Value = DlyAveTbl.Fields("tMinA").Value
                            .Fields("precip").Value = DlyAveTbl.Fields("precipA").Value
                            .Fields("RHUM").Value = DlyAveTbl.Fields("RHUMA").Value
                            .Fields("wind").Value = DlyAveTbl.Fields("windA").Value
                            .Update()
                        End If
                    Next
                Next
            Next
            .Close()
        End With
Exit Sub
ErrBlk:
        Err.Clear()

    End Sub

    ''' <summary>
    ''' Merges importfilename2 into dly_temp without clearing it. Lines with a new date are added
    ''' with CO2 0, and lines with a date already present overwrite that row's values but keep its
    ''' CO2. The first two lines are skipped as headers.
    ''' </summary>
    Sub ReadWxgnFile()
        On Error GoTo ErrBlk

        DlyTbl = MyDatabase.OpenRecordset("dly_temp")
        Dim sr As StreamReader = File.OpenText(importfilename2)

        With DlyTbl
            buffer = sr.ReadLine()
            buffer = sr.ReadLine()
            Do While sr.Peek <> -1
                buffer = sr.ReadLine()

                '****************************************************
                .Index = "date"
                .Seek("=", Val(Mid(buffer, 1, 6)), Val(Mid(buffer, 7, 4)), Val(Mid(buffer, 11, 4)))

                If .NoMatch = True Then

                    .AddNew()
                    .Fields("year").Value = CInt(Mid(buffer, 1, 6))
                    .Fields("Month").Value = CInt(Mid(buffer, 7, 4))
                    .Fields("Day").Value = CInt(Mid(buffer, 11, 4))

                    ' There are no missing-value checks here, unlike fillfirstfile. Val turns a
                    ' blank or non-numeric field into 0, not 999.
                    .Fields("SRAD").Value = (Val(Trim(Mid(buffer, 15, 6))))
                    .Fields("tMax").Value = (Val(Trim(Mid(buffer, 21, 6))))
                    .Fields("tMin").Value = (Val(Trim(Mid(buffer, 27, 6))))
                    .Fields("precip").Value = (Val(Trim(Mid(buffer, 33, 6))))
                    .Fields("RHUM").Value = (Val(Trim(Mid(buffer, 39, 6))))
                    .Fields("wind").Value = (Val(Trim(Mid(buffer, 45, 6))))
                    .Fields("CO2").Value = 0
                    .Update()
                Else
                    .Edit()
                    .Fields("year").Value = CInt(Mid(buffer, 1, 6))
                    .Fields("Month").Value = CInt(Mid(buffer, 7, 4))
                    .Fields("Day").Value = CInt(Mid(buffer, 11, 4))

                    .Fields("SRAD").Value = (Val(Trim(Mid(buffer, 15, 6))))
                    .Fields("tMax").Value = (Val(Trim(Mid(buffer, 21, 6))))
                    .Fields("tMin").Value = (Val(Trim(Mid(buffer, 27, 6))))
                    .Fields("precip").Value = (Val(Trim(Mid(buffer, 33, 6))))
                    .Fields("RHUM").Value = (Val(Trim(Mid(buffer, 39, 6))))
                    .Fields("wind").Value = (Val(Trim(Mid(buffer, 45, 6))))
                    .Update()
                End If
            Loop
            sr.Close()
            .Close()
        End With
Exit Sub
ErrBlk:
        ' On failure the reader and frmSave are closed and an error is shown. Rows already merged
        ' stay in dly_temp.
        If sr IsNot Nothing Then sr.Close()
        frmSave.Close()
        MsgBox(" Error in read Wxgn output File", MsgBoxStyle.Critical)
        Err.Clear()

    End Sub

#End Region

End Module

' Builds a new weather station from a daily weather (.dly) file and registers it in the station
' database. Loading the form fills the station, wind and county lists. cmdGetDly_Click reads the
' chosen file into the dly_temp table, then calls GotTwoYr, GetAve, FillAveTbl, FindMissing2,
' Find999 and BuildMOFile in turn. cmdContinue_Click, which refuses to run while importfilename is
' empty, takes the typed site details, adds WEATHER_LIST and WEATHER_DATA rows and calls
' writeflatfile. WrightSite and WriteDirtyFile write EPIC.SIT and a fixed-width .wh1 file. The
' steps pass data through module-level recordsets and variables such as importfilename, TwoYRGood,
' FipsX, SITENAME and StateX, so the order in which they run matters.
Imports System.IO
Public Class frmWXPM

    ''' <summary>
    ''' County lookup filled by LoadDropdowns: row 1 holds county names, row 2 the matching Fips
    ''' codes, and cell (0, 0) holds the last used column index, which cboCounty_LostFocus uses as
    ''' its loop bound.
    ''' </summary>
    Private ConArry(0, 0) As Object

    Private Sub frmWXPM_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Stacks lbltile2 and lbltile3 directly under lbltile1 at the same left edge, so the three
        ' labels read as one block whatever their designer positions are.
        Me.CenterToScreen()
        Panel1.Visible = False
        lbltile2.Left = lbltile1.Left
        lbltile2.Top = lbltile1.Top + lbltile1.Height
        lbltile3.Left = lbltile1.Left
        lbltile3.Top = lbltile2.Top + lbltile2.Height
        lbltile3.Text = ""
        lbltile1.Text = "Datebase to Add Weather station to : " & MDBPath
        lbltile2.Text = "Path to Weather station Dly : " & DLYPath

        ' The lists must be loaded before the station list is used, because LoadDropdowns also
        ' sets SITENAME and StateX, which cmdContinue_Click copies into every new station row.
        LoadDropdowns()
        Label5.Text = "ELEVATION in (" & Cv(3, 5) & ")"
        RichTextBox1.SelectionBullet = True
        RichTextBox1.Text = "1. To find latitude and longitude of a point, click on Find Latitude and Longitude using Web Site Map" & vbCrLf _
        & "2. Enter the Address of location in address box and click GO or zoom in on location" & vbCrLf _
        & "3. Write down Latitude and Longitude" & vbCrLf _
        & "4. Close Web page"
    End Sub

    ''' <summary>
    ''' Fills the three combo boxes from WEATHER_LIST, WIND LIST and COUNTIES, each read in index
    ''' order. It also keeps SITE_NAME and STATE from the first WEATHER_LIST record in Lookup order,
    ''' so each new station inherits the site and state of that record.
    ''' </summary>
    Public Sub LoadDropdowns()
        Dim XX As Integer
        ' LOADS THE COMBO BOXES WITH INFORMATION
        WSTable = DatabaseOut.OpenRecordset("WEATHER_LIST")
        ' CLEAR ALL COMBO BOX ITEMS
        cboSW.Items.Clear()
        cboWind.Items.Clear()
        cboCounty.Items.Clear()

        With WSTable
            ' fills the LookUp dropdown box
            .Index = "Lookup"
            .MoveFirst()
            SITENAME = .Fields("SITE_NAME").Value
            StateX = .Fields("STATE").Value
            While Not .EOF
                cboSW.Items.Add(Trim(.Fields("Lookup").Value))
                .MoveNext()
            End While
        End With

        'fills the Wind spead list box
        MyTable = DatabaseOut.OpenRecordset("WIND LIST")

        With MyTable
            .Index = "Lookup"
            .MoveFirst()
            While Not .EOF
                cboWind.Items.Add(Trim(.Fields("Lookup").Value))
                .MoveNext()
            End While
        End With

        'fill the counties list box
        MyTable = DatabaseOut.OpenRecordset("COUNTIES")
        ' Sized from RecordCount with five spare columns, so every county record gets a column in
        ' rows 1 and 2.
        ReDim ConArry(2, MyTable.RecordCount + 5)
        ' XX starts at -1 so the first county lands in column 0. For example, with three counties
        ' XX ends at 2, and ConArry(0, 0) = 2 makes the lookup loop run over columns 0 to 2.
        XX = -1
        With MyTable
            .Index = "county_name"
            .MoveFirst()
            While Not .EOF
                XX = XX + 1
                cboCounty.Items.Add(Trim(.Fields("County").Value))
                ConArry(1, XX) = Trim(.Fields("County").Value)
                ConArry(2, XX) = Trim(.Fields("Fips").Value)
                .MoveNext()
            End While
            ConArry(0, 0) = XX
        End With
    End Sub


    Private Sub cmdBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBack.Click
        ' Both databases are closed before fMain is shown again, so any later use of this form has
        ' to reopen them.
        DatabaseOut.Close()
        dbsDB.Close()
        ' RETURN HOME
        Me.Close()
        fMain.Show()
    End Sub


    ''' <summary>
    ''' Checks that dly_temp holds at least two usable years and sets TwoYRGood. The first pass
    ''' walks the records in date order and stores each new year in YearList, starting at index 1.
    ''' The second pass counts the clean days of each listed year. A year counts only with more than
    ''' 364 such days, so a year needs at least 365.
    ''' </summary>
    Public Sub GotTwoYr()
        ' make sure teher is tow year in file
        DlyTbl = MyDatabase.OpenRecordset("dly_temp")
        Dim XX, PrevYear, YSize As Integer
        Dim YearList(0), DayCount, FullYears As Integer
        ' The list is sized from the record count plus a margin, which is always more than the
        ' number of distinct years.
        ReDim YearList(DlyTbl.RecordCount + 50)
        YSize = 0
        With DlyTbl
            .Index = "date"
            .MoveFirst()
            PrevYear = !Year
            YSize = YSize + 1
            YearList(YSize) = !Year
            While Not .EOF
                ' This works because the "date" index returns records grouped by year, so each
                ' year is appended once. For example, data covering three calendar years gives
                ' YSize = 3.
                If !Year <> PrevYear Then
                    PrevYear = !Year
                    YSize = YSize + 1
                    YearList(YSize) = !Year
                End If
                .MoveNext()
            End While
        End With
        If YSize < 2 Then
            MsgBox(" to make a Month weather File for new weather station you must have two years of data." & _
                   "no Days can be missing or have missing date (999).", MsgBoxStyle.Critical)
            lbltile3.Text = ""
            importfilename = ""
            TwoYRGood = False
            ' On failure, importfilename is cleared as well, so cmdContinue_Click will refuse to
            ' build a station from this file.
            fraWait1.Close()
        Else
            ' Slot 0 now holds the count, and the loop below reads it as its upper bound.
            YearList(0) = YSize
            FullYears = 0
            With DlyTbl
                For XX = 1 To YearList(0)
                    DayCount = 0
                    ' Each year rescans the whole table from the start, so this pass costs the
                    ' number of years times the number of records.
                    .MoveFirst()
                    While Not .EOF
                        If !YEAR = YearList(XX) Then
                            ' One 999 in tMax, tMin or precip rejects that whole year: the jump
                            ' lands past the FullYears increment, and the next year starts again
                            ' from the first record.
                            If !tMax = 999 Then GoTo NoOkay2
                            If !tMin = 999 Then GoTo NoOkay2
                            If !precip = 999 Then GoTo NoOkay2
                            DayCount = DayCount + 1
                        End If
                        .MoveNext()
                    End While
                    ' A year with all 365 days (or 366 in a leap year) reaches this point with
                    ' DayCount 365 or 366 and is counted. A year with a single missing record
                    ' stops at 364 and is not.
                    If DayCount > 364 Then FullYears = FullYears + 1
NoOkay2:
                Next
                If FullYears < 2 Then
                    MsgBox(" to make a Month weather File for new weather station you must have two years of data." & _
                           "no Days can be missing or have missing date (999).", MsgBoxStyle.Critical)
                    lbltile3.Text = ""
                    TwoYRGood = False
                    importfilename = ""
                    fraWait1.Close()
                Else
                    TwoYRGood = True

                End If
            End With
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds DlyTempAve as 366 rows, one per day of a leap year. JdateL is the leap-year day
    ''' number. Jdate maps it onto a 365-day count with 0 reserved for the 60th day. The month and
    ''' day columns are filled from JulMoLeap and Dayj. Errors are reported in a message box and the
    ''' method returns early.
    ''' </summary>
    Public Sub GetAve()
        On Error GoTo ERR_OUT
        Dim XX As Integer
        'CLEAR TEMP AVE TABLE
        MyDatabase.Execute("delete from DlyTempAve")
        DlyAveTbl = MyDatabase.OpenRecordset("DlyTempAve")
        'FILL TEMP AVE TABLE
        With DlyAveTbl
            For XX = 1 To 366
                .AddNew()
                !JdateL = XX
                .Update()
            Next

            .MoveFirst()
            Do While Not .EOF
                .Edit()
                ' Worked mapping: JdateL 59 keeps Jdate 59, JdateL 60 gets 0, JdateL 61 gets 60
                ' and JdateL 366 gets 365. So every day after the 60th lines up with the same day
                ' of a non-leap year.
                If !JdateL < 60 Then
                    !Jdate = !JdateL
                ElseIf !JdateL = 60 Then
                    !Jdate = 0
                ElseIf !JdateL > 60 Then
                    !Jdate = !JdateL - 1
                End If
                .Update()
                .MoveNext()
            Loop
            .MoveFirst()
            Do While Not .EOF
                ' X is assigned here and passed to JulMoLeap, and Dayj is read right after that
                ' call, so the two assignments below rely on this order.
                X = !JdateL
                .Edit()
                !month = JulMoLeap(X)
                !day = Dayj
                .Update()
                .MoveNext()
            Loop
        End With
        Exit Sub

ERR_OUT:
        MsgBox(Err.Description & " IN GetAve")
        Err.Clear()
    End Sub

    ''' <summary>
    ''' Inserts an empty dly_temp record for every calendar day between the first and last stored
    ''' dates that has no record yet. It seeks on the "date" index by year, month and day. Month
    ''' lengths come from MonthArray12 (loaded by LoadMonth12), and February uses 29 or 28 days
    ''' depending on LeapY, which LeapYear sets for the current year.
    ''' </summary>
    Public Sub FindMissing2()
        Dim Day, LSY, MoYear As Integer
        Dim XX, YY, ZZ, FYear, FMonth, FDay, LYear, LMonth, LDay As Integer
        Dim CMonth, CYear, CDay As String
        On Error GoTo ERR_OUT
        Call LoadMonth12()
        DlyTbl = MyDatabase.OpenRecordset("dly_temp")
        With DlyTbl ' find missing days and add them to DlyTempTbl and make Value when copied to DLY table 999
            .Index = "date"
            .MoveFirst()
            FYear = !YEAR
            FMonth = !month
            FDay = !day
            .MoveLast()
            LYear = !YEAR
            LMonth = !month
            LDay = !day
            ' Single-year case. For example, with a first record on day 15 of month 3 and a last
            ' record on day 3 of month 5, it checks month 3 days 15 to 31, all of month 4, and
            ' month 5 days 1 to 3.
            If FYear = LYear Then
                XX = FYear
                LeapYear(XX)
                For YY = FMonth To LMonth
                    If YY = FMonth Then
                        Day = FDay
                    Else
                        Day = 1
                    End If
                    If YY = LMonth Then
                        MoYear = LDay
                    Else
                        If YY = 2 Then
                            If LeapY Then
                                MoYear = 29
                            Else
                                MoYear = 28
                            End If
                        Else
                            MoYear = MonthArray12(YY, 2)
                        End If
                    End If
                    For ZZ = Day To MoYear
                        .Index = "date"
                        ' Seek needs the "date" index to be current, so the index is set again
                        ' before each Seek. A NoMatch result means the day is absent and a record
                        ' with only its date is added.
                        .Seek("=", Val(XX), YY, ZZ)
                        If .NoMatch Then
                            .AddNew()
                            !YEAR = Val(XX)
                            !month = YY
                            !day = ZZ
                            .Update()
                        End If

                    Next
                Next
            Else
                ' Multi-year case. MoYear first holds the starting month of the year, and is then
                ' reused as the last day of the current month.
                For XX = FYear To LYear
                    LeapYear(XX)
                    If XX = FYear Then
                        MoYear = FMonth
                    Else
                        MoYear = 1
                    End If
                    If XX = LYear Then
                        LSY = LMonth
                    Else
                        LSY = 12
                    End If
                    For YY = MoYear To LSY
                        If XX = FYear Then
                            If YY = FMonth Then
                                Day = FDay
                            Else
                                Day = 1
                            End If
                        End If
                        ' In the last year, the final month stops at the last stored day. Every
                        ' other month runs to its full length.
                        If XX = LYear Then
                            If YY = LMonth Then
                                MoYear = LDay
                            Else
                                If YY = 2 Then
                                    If LeapY Then
                                        MoYear = 29
                                    Else
                                        MoYear = 28
                                    End If
                                Else
                                    MoYear = MonthArray12(YY, 2)
                                End If
                            End If
                        Else
                            If YY = 2 Then
                                If LeapY Then
                                    MoYear = 29
                                Else
                                    MoYear = 28
                                End If
                            Else
                                MoYear = MonthArray12(YY, 2)
                            End If
                        End If
                        For ZZ = Day To MoYear
                            .Index = "date"
                            .Seek("=", Val(XX), YY, ZZ)
                            If .NoMatch Then
                                .AddNew()
                                !YEAR = Val(XX)
                                !month = YY
                                !day = ZZ
                                .Update()
                            End If

                        Next
                    Next
                Next
            End If

            .Close()
        End With

        Exit Sub

ERR_OUT:
        MsgBox(Err.Description)
        Err.Clear()
    End Sub

    ''' <summary>
    ''' Replaces every 999 value in dly_temp with the day-of-year average from DlyTempAve, matched
    ''' on month and day through the "Idate" index. A 999 in CO2 becomes 0 instead of an average.
    ''' This must run after GetAve and FillAveTbl, because those build the averages table it reads.
    ''' </summary>
    Sub Find999()
        On Error GoTo Err_OUT
        DlyAveTbl = MyDatabase.OpenRecordset("DlyTempAve")
        DlyTbl = MyDatabase.OpenRecordset("dly_temp")

        Dim XX As Integer
        Dim YY As Integer
        With DlyTbl
            .MoveFirst()
            Do While Not .EOF
                XX = !month
                YY = !day
                DlyAveTbl.Index = "Idate"
                ' The seek is done once per daily record, before any field is checked, so all
                ' seven replacements for that record read the same average row.
                DlyAveTbl.Seek("=", XX, YY)

                If !SRAD = 999 Then
                    .Edit()
                    !SRAD = DlyAveTbl!SRADA
                    .Update()
                End If
                If !tMax = 999 Then
                    .Edit()
                    !tMax = DlyAveTbl!tMaxA
                    .Update()
                End If
                If !tMin = 999 Then
                    .Edit()
                    !tMin = DlyAveTbl!tMinA
                    .Update()
                End If
                If !precip = 999 Then
                    .Edit()
                    !precip = DlyAveTbl!precipA
                    .Update()
                End If
                If !RHUM = 999 Then
                    .Edit()
                    !RHUM = DlyAveTbl!RHUMA
                    .Update()
                End If
                If !wind = 999 Then
                    .Edit()
                    !wind = DlyAveTbl!windA
                    .Update()
                End If
                If !CO2 = 999 Then
                    .Edit()
                    !CO2 = 0
                    .Update()
                End If
                .MoveNext()

            Loop

            .Close()
        End With
        DlyAveTbl.Close()

        Exit Sub
Err_OUT:
        MsgBox(Err.Description & " IN Find999")
        Err.Clear()
    End Sub
    ''' <summary>
    ''' Reads a DLY file into dly_temp and prepares it for building a monthly file. The wait form
    ''' stays up while the form is hidden, and both are restored on every exit after the file is
    ''' read.
    ''' </summary>
    Private Sub cmdGetDly_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGetDly.Click
        Dim month As String
        On Error GoTo ERR_OUT
        importfilename = ""
        ' dly_temp is emptied before the file dialog opens, so cancelling the dialog also leaves
        ' the table empty.
        MyDatabase.Execute("delete from dly_temp")
        OpenFileDialog1.FileName = ""
        OpenFileDialog1.InitialDirectory = ""
        OpenFileDialog1.Title = "Open a DLY file to make Weather staion from"
        OpenFileDialog1.Filter = "Weather Files (*.dly)|*.dly"
        OpenFileDialog1.ShowDialog()
        importfilename = OpenFileDialog1.FileName
        If importfilename = "" Then Exit Sub
        lbltile3.Text = "DLY file to make Weather staion from : " & importfilename
        fraWait1.Show()
        Me.Hide()
        DlyTbl = MyDatabase.OpenRecordset("dly_temp")
        Using IMPORTFILE As StreamReader = File.OpenText(importfilename)
            With DlyTbl
                While IMPORTFILE.Peek() <> -1 ' (not at end of file)
                    buffer = Trim(IMPORTFILE.ReadLine)
                    ' Lines whose first four characters are not numeric, such as headings, are
                    ' skipped.
                    If IsNumeric(Mid(buffer, 1, 4)) = True Then
                        ' Fixed columns: year in 1-4, month in 5-8, day in 9-12, then
                        ' six-character fields from column 13 for SRAD, tMax, tMin, precip, RHUM
                        ' and wind. CO2 is read from column 49 only when the trimmed line is
                        ' longer than 50 characters; otherwise it is stored as 0.
                        .AddNew()
                        !YEAR = CInt(Mid(buffer, 1, 4))
                        !month = CInt(Mid(buffer, 5, 4))
                        !day = CInt(Mid(buffer, 9, 4))
                        !SRAD = Val(Trim(Mid(buffer, 13, 6)))
                        !tMax = Val(Trim(Mid(buffer, 19, 6)))
                        !tMin = Val(Trim(Mid(buffer, 25, 6)))
                        !precip = Val(Trim(Mid(buffer, 31, 6)))
                        !RHUM = Val(Trim(Mid(buffer, 37, 6)))
                        !wind = Val(Trim(Mid(buffer, 43, 6)))
                        If Len(buffer) > 50 Then
                            !CO2 = Val(Trim(Mid(buffer, 49, 6)))
                        Else
                            !CO2 = 0
                        End If
                        .Update()
                    End If
                End While
                IMPORTFILE.Close()
                .Close()
            End With
        End Using
        fraWait1.Refresh()

        ' make sure teher is tow year in file
        Call GotTwoYr()
        ' Stops here when the two-year check fails, since GotTwoYr has already shown the message
        ' and cleared importfilename.
        If TwoYRGood = False Then
            fraWait1.Close()
            Me.Show()
            Exit Sub
        End If
        fraWait1.Refresh()
        Call GetAve()
        fraWait1.Refresh()
        Call FillAveTbl()
        fraWait1.Refresh()
        DlyTbl = MyDatabase.OpenRecordset("dly_temp")
        With DlyTbl
            .Index = "date"
            .MoveFirst()
            FYear = !YEAR
            ' Makes sure the data starts on day 1 of month 1 of the first year and ends on day 31
            ' of month 12 of the last year, so FindMissing2 fills whole calendar years.
            If !day <> 1 Then
                .AddNew()
                !YEAR = FYear
                !month = 1
                !day = 1
                .Update()
            End If
            .Index = "date"
            ' MoveFirst again so the month test sees the new first record. For example, a first
            ' record on day 15 of month 3 fails the day test and gets a day-1 month-1 record
            ' added. After repositioning, the month test then passes, so no second copy is added.
            .MoveFirst()
            If !month <> 1 Then
                .AddNew()
                !YEAR = FYear
                !month = 1
                !day = 1
                .Update()
            End If
            .MoveLast()
            LYear = !YEAR
            If !day <> 31 Then
                .AddNew()
                !YEAR = LYear
                !month = 12
                !day = 31
                .Update()
            End If
            .Index = "date"
            ' The same re-read at the end keeps a record added for the day-31 test from being
            ' added again by the month-12 test.
            .MoveLast()
            If !month <> 12 Then
                .AddNew()
                !YEAR = LYear
                !month = 12
                !day = 31
                .Update()
            End If
        End With

        Call wait(100)
        fraWait1.Refresh()
        ' Missing days are added before Find999 runs, and Find999 replaces 999 values with
        ' averages.
        Call FindMissing2()
        Call wait(100)
        Call Find999()
        Call wait(100)
        fraWait1.Refresh()
        ' The shared WYOFILENAME is set just before BuildMOFile is called.
        WYOFILENAME = WPath & "Wyoming.DLY"
        Call BuildMOFile()
        fraWait1.Close()
        Me.Show()
        ' Panel1 is shown only after the whole chain has completed without an error.
        Panel1.Visible = True

        Exit Sub

ERR_OUT:
        fraWait1.Close()
        Me.Show()
        MsgBox("The make new Weather station operation has been Error out It did not complete the operation", MsgBoxStyle.Information, _
               "Message from:  Wxpm cndContinue")
        Err.Clear()
        Exit Sub
    End Sub
    Private Sub cmdTiger_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTiger.Click

        frmTigerMap.Show()
        Me.Hide()
    End Sub


    Private Sub cboSW_KeyDown1(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cboSW.KeyDown
        ' Keystrokes are swallowed, so the station can only be picked from the list, never typed.
        e.SuppressKeyPress = True
    End Sub

    ''' <summary>
    ''' Fills the county, location, elevation, wind station and FipsX from the WEATHER_LIST record
    ''' whose trimmed Lookup equals the selected text. The scan runs to the end, so if several
    ''' records match, the last one wins.
    ''' </summary>
    Private Sub cboSW_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboSW.SelectedValueChanged
        Dim SW As String
        Dim X As Integer
        SW = cboSW.Text
        If SW = "" Then Exit Sub
        WSTable = DatabaseOut.OpenRecordset("WEATHER_LIST")
        With WSTable
            .Index = "Lookup"
            .MoveFirst()
            While Not .EOF
                If Trim(!Lookup) = SW Then
                    cboCounty.Text = !County
                    txtLat.Text = !Latitude
                    txtLong.Text = !Longitude
                    ' The stored elevation is multiplied by Cv(0, 5) for display, while
                    ' cmdContinue_Click multiplies the typed value by Cv(0, 6) before storing. The
                    ' two factors must be changed together.
                    txtElev.Text = !ELEVATION * Cv(0, 5)
                    cboWind.Text = !WIND_STATION
                    FipsX = !Fips
                End If
                .MoveNext()
            End While
            .Close()
        End With
    End Sub

    Private Sub cboCounty_KeyDown1(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cboCounty.KeyDown
        e.SuppressKeyPress = True
    End Sub

    ''' <summary>
    ''' Sets FipsX from the county name by a linear scan of ConArry columns 0 to ConArry(0, 0). If
    ''' the text matches no county, FipsX keeps whatever value it had before.
    ''' </summary>
    Private Sub cboCounty_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboCounty.LostFocus
        Dim X As Integer
        For X = 0 To ConArry(0, 0)
            If ConArry(1, X) = cboCounty.Text Then
                FipsX = ConArry(2, X)
            End If
        Next
    End Sub

    Private Sub cboWind_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cboWind.KeyDown
        e.SuppressKeyPress = True
    End Sub

    ''' <summary>
    ''' Checks every required input, stops on the first blank one, and refuses a DLY name that
    ''' already exists as a file in DLYPath.
    ''' </summary>
    Private Sub cmdContinue_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdContinue.Click
        On Error GoTo ERR_OUT
        If importfilename = "" Then
            MsgBox("No Dly has been  Select from Find .Dly to make new Weather Station from button", MsgBoxStyle.Critical)
            Exit Sub
        End If
        If cboCounty.Text = "" Then
            MsgBox("A County must be Select", MsgBoxStyle.Critical)
            Exit Sub
        End If
        If cboWind.Text = "" Then
            MsgBox("A Wind Station must be Select", MsgBoxStyle.Critical)
            Exit Sub
        End If
        If txtNewWS.Text = "" Then
            MsgBox("A New Weather Station must be Enter", MsgBoxStyle.Critical)
            Exit Sub
        End If
        If txtDly.Text = "" Then
            MsgBox("A New Dly Name must be Enter", MsgBoxStyle.Critical)
            Exit Sub
        End If
        If txtLat.Text = "" Then
            MsgBox("Latitude can not be blank", MsgBoxStyle.Critical)
            Exit Sub
        End If

        If txtLong.Text = "" Then
            MsgBox("Longitude can not be blank", MsgBoxStyle.Critical)
            Exit Sub
        End If

        If txtElev.Text = "" Then
            MsgBox("Elevation can not be blank", MsgBoxStyle.Critical)
            Exit Sub
        End If

        Exists = File.Exists(DLYPath & txtDly.Text & ".dly")
        If Exists = True Then
            MsgBox("the Dly Name Enter as already been used. Enter new name", MsgBoxStyle.Critical)
            txtDly.Text = ""
            Exit Sub
        End If
        fraWait1.Show()
        Me.Hide()
        importfilename2 = WPath & "EPIC3050.DLY"
        Call wait(300)
        ' Copies the form values into shared variables, which the rest of this method and
        ' writeflatfile use.
        LatX = txtLat.Text
        LongX = txtLong.Text
        ElevX = txtElev.Text
        WindSX = cboWind.Text
        Exportfilename = DLYPath & txtDly.Text & ".dly"
        NewWSX = txtDly.Text
        NewWFName = txtNewWS.Text
        CountyX = cboCounty.Text
        fraWait1.Refresh()
        MyTempMoTbl = MyDatabase.OpenRecordset("TempMonth")
        Dim buffer As String
        Dim USForecast As StreamReader
        ' TempMonth is reloaded from Wyoming.INP only when it has fewer than three records.
        ' Otherwise the existing rows are reused as they are.
        If MyTempMoTbl.RecordCount < 3 Then
            USForecast = File.OpenText(WPath & "Wyoming.INP")
            With MyTempMoTbl
                ' The first two lines of Wyoming.INP are read and discarded as a header.
                buffer = USForecast.ReadLine()
                buffer = USForecast.ReadLine()
                While USForecast.Peek() <> -1
                    buffer = USForecast.ReadLine()
                    If Len(buffer) <> 0 Then
                        ' Each non-empty line gives twelve six-character monthly values in columns
                        ' 1 to 72 and a field name in columns 73 to 77.
                        .AddNew()
                        !lookup = NewWFName
                        !JANUARY = Val(Mid(buffer, 1, 6))
                        !FEBRUARY = Val(Mid(buffer, 7, 6))
                        !MARCH = Val(Mid(buffer, 13, 6))
                        !APRIL = Val(Mid(buffer, 19, 6))
                        !MAY = Val(Mid(buffer, 25, 6))
                        !JUNE = Val(Mid(buffer, 31, 6))
                        !JULY = Val(Mid(buffer, 37, 6))
                        !AUGUST = Val(Mid(buffer, 43, 6))
                        !SEPTEMBER = Val(Mid(buffer, 49, 6))
                        !OCTOBER = Val(Mid(buffer, 55, 6))
                        !NOVEMBER = Val(Mid(buffer, 61, 6))
                        !DECEMBER = Val(Mid(buffer, 67, 6))
                        !FIELD_NAME = Trim(Mid(buffer, 73, 5))

                        .Update()
                    End If
                End While
                USForecast.Close()
            End With
        End If
        fraWait1.Refresh()
        WSTable = DatabaseOut.OpenRecordset("WEATHER_LIST")
        With WSTable
            ' SITENAME and StateX come from the first WEATHER_LIST record read by LoadDropdowns or
            ' by the refresh below, not from any input on this form.
            .AddNew()
            !SITE_NAME = SITENAME
            !Lookup = NewWFName
            !STATE = StateX
            !County = CountyX
            !Fips = FipsX
            !STATION = NewWSX
            !Latitude = LatX
            !Longitude = LongX
            !ELEVATION = ElevX * Cv(0, 6)
            !YWI = 0
            !BTA = 0
            !EXPK = 0
            !WIND_STATION = WindSX
            .Update()
            .Close()
        End With
        fraWait1.Refresh()
        WSDataTbl = DatabaseOut.OpenRecordset("WEATHER_DATA")
        With WSDataTbl
            ' Every TempMonth row is copied to WEATHER_DATA under the new station's Lookup name.
            MyTempMoTbl.MoveFirst()
            While Not MyTempMoTbl.EOF
                .AddNew()
                !lookup = NewWFName
                !FIELD_NAME = MyTempMoTbl!FIELD_NAME
                !JANUARY = MyTempMoTbl!JANUARY
                !FEBRUARY = MyTempMoTbl!FEBRUARY
                !MARCH = MyTempMoTbl!MARCH
                !APRIL = MyTempMoTbl!APRIL
                !MAY = MyTempMoTbl!MAY
                !JUNE = MyTempMoTbl!JUNE
                !JULY = MyTempMoTbl!JULY
                !AUGUST = MyTempMoTbl!AUGUST
                !SEPTEMBER = MyTempMoTbl!SEPTEMBER
                !OCTOBER = MyTempMoTbl!OCTOBER
                !NOVEMBER = MyTempMoTbl!NOVEMBER
                !DECEMBER = MyTempMoTbl!DECEMBER
                .Update()
                MyTempMoTbl.MoveNext()
            End While
            .Close()
        End With
        MyTempMoTbl.Close()

        Call writeflatfile()

        txtNewWS.Text = ""
        txtDly.Text = ""
        fraWait1.Close()
        Me.Show()

        MsgBox("new Weather Station " & NewWFName & " Add is Complete")
        ' The station list is reloaded so the new station appears, and SITENAME and StateX are
        ' refreshed from the first record.
        WSTable = DatabaseOut.OpenRecordset("WEATHER_LIST")
        ' CLEAR ALL COMBO BOX ITEMS
        cboSW.Items.Clear()
        With WSTable
            ' fills the LookUp dropdown box
            .Index = "Lookup"
            .MoveFirst()
            SITENAME = .Fields("SITE_NAME").Value
            StateX = .Fields("STATE").Value
            While Not .EOF
                cboSW.Items.Add(Trim(.Fields("Lookup").Value))
                .MoveNext()
            End While
            .Close()
        End With

        ' Clears the shared values and the inputs, and hides Panel1, so the next station has to
        ' start again from cmdGetDly_Click.
        LatX = 0
        Call wait(100)
        txtLat.Text = ""
        LongX = 0
        Call wait(100)
        txtLong.Text = ""
        ElevX = 0
        Call wait(100)
        txtElev.Text = ""
        WindSX = ""
        Call wait(100)
        cboWind.Text = ""
        Exportfilename = ""
        NewWSX = ""
        Call wait(100)
        txtDly.Text = ""
        NewWFName = ""
        Call wait(100)
        txtNewWS.Text = ""
        CountyX = ""
        Call wait(100)
        cboCounty.Text = ""
        lbltile3.Text = ""
        Call wait(100)
        Panel1.Visible = False
        Exit Sub
ERR_OUT:
        fraWait1.Close()
        Me.Show()
        MsgBox("The make new Weather station operation has been Error out It did not complete the operation", MsgBoxStyle.Information, _
               "Message from:  Wxpm cndContinue")
        Err.Clear()
        Exit Sub
    End Sub

    Private Sub txtElev_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtElev.KeyPress
        ' Allows backspace (8) and the period (46) through. Any other character outside the digit
        ' codes 48 to 57 is replaced by ChrW(0), so for example "a" (97) and "-" (45) are dropped.
        If Asc(e.KeyChar) = 8 Then
            Exit Sub
        End If ' backspace
        If Asc(e.KeyChar) = 46 Then
            Exit Sub
        End If
        If Asc(e.KeyChar) < 48 Then ' Less than zero
            e.KeyChar = ChrW(0)
        End If
        If Asc(e.KeyChar) > 57 Then ' Greater than 57
            e.KeyChar = ChrW(0)
        End If
    End Sub

    Private Sub txtLat_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtLat.KeyPress
        If Asc(e.KeyChar) = 8 Then
            Exit Sub
        End If ' backspace
        If Asc(e.KeyChar) = 46 Then
            Exit Sub
        End If ' .
        ' Unlike elevation, latitude also accepts the minus sign (45), so values south of the
        ' equator can be entered.
        If Asc(e.KeyChar) = 45 Then
            Exit Sub
        End If ' -
        If Asc(e.KeyChar) < 48 Then ' Less than zero
            e.KeyChar = ChrW(0)
        End If
        If Asc(e.KeyChar) > 57 Then ' Greater than 57
            e.KeyChar = ChrW(0)
        End If
    End Sub

    Private Sub txtLong_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtLong.KeyPress
        If Asc(e.KeyChar) = 8 Then
            Exit Sub
        End If ' backspace
        If Asc(e.KeyChar) = 46 Then
            Exit Sub
        End If  '  .
        ' The minus sign (45) is allowed here too, for values west of the prime meridian.
        If Asc(e.KeyChar) = 45 Then
            Exit Sub
        End If ' -
        If Asc(e.KeyChar) < 48 Then ' Less than zero
            e.KeyChar = ChrW(0)
        End If
        If Asc(e.KeyChar) > 57 Then ' Greater than 57
            e.KeyChar = ChrW(0)
        End If
    End Sub

    ''' <summary>
    ''' Clears txtNewWS and warns when its trimmed text matches any existing Lookup name, ignoring
    ''' case. For example, " north " would clash with "NORTH".
    ''' </summary>
    Private Sub txtNewWS_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNewWS.LostFocus
        Dim ErrorX As Boolean
        If txtNewWS.Text = "" Then
            Exit Sub
        End If
        WSTable = DatabaseOut.OpenRecordset("WEATHER_LIST")
        ErrorX = False
        With WSTable
            ' fills the LookUp dropdown box
            .Index = "Lookup"
            .MoveFirst()
            While Not .EOF
                If UCase$(Trim(.Fields("Lookup").Value)) = UCase$(Trim(txtNewWS.Text)) Then
                    ErrorX = True
                End If
                .MoveNext()
            End While
        End With
        If ErrorX = True Then
            MsgBox("The Name " & txtNewWS.Text & " has already been used in this Database. re-enter New Weather Station Name", MsgBoxStyle.Critical)
            txtNewWS.Text = ""
        End If
    End Sub
    ''' <summary>
    ''' Writes EPIC.SIT in WPath, replacing any existing file. It writes a title line, a timestamp
    ''' line, a blank line, one line of eight fields formatted by myi4 (starting with Numyear and
    ''' FYear), one line of four f8_2 values from WSArray2(1) to WSArray2(4), and then WSArray2(5).
    ''' Errors are cleared with no message.
    ''' </summary>
    Public Sub WrightSite()
        ' this makes a epic.sit file from an existing weather Station

        On Error GoTo ERR_OUT
        Exists = File.Exists(WPath & "EPIC.SIT")
        If Exists = True Then
            Dim myFile As New FileInfo(WPath & "EPIC.SIT")
            myFile.Delete()
        End If
        Dim TextFile As TextWriter
        TextFile = File.CreateText(WPath & "EPIC.SIT")
        buffer = "Wether"
        TextFile.WriteLine(buffer)
        buffer = "  " & Now
        TextFile.WriteLine(buffer)
        buffer = ""
        TextFile.WriteLine(buffer)
        buffer = myi4(Numyear)
        buffer = buffer & myi4(FYear)
        buffer = buffer & myi4(1) '((yrskip)
        buffer = buffer & myi4(1) '(begyr)
        buffer = buffer & myi4(0)
        buffer = buffer & myi4(2345)
        buffer = buffer & myi4(0)
        buffer = buffer & myi4(0)
        TextFile.WriteLine(buffer)

        buffer = f8_2(WSArray2(1)) '(GLAT)
        buffer = buffer & f8_2(WSArray2(2)) '(GLON)
        buffer = buffer & f8_2(WSArray2(3)) '(GELEV)
        buffer = buffer & f8_2(WSArray2(4)) '(TLAG)
        TextFile.WriteLine(buffer)
        buffer = WSArray2(5) '(GNAME)
        TextFile.WriteLine(buffer)
        TextFile.Close()

        Exit Sub
ERR_OUT:
        Err.Clear()
    End Sub
    ''' <summary>
    ''' Writes one fixed-width line per dly_temp record, in date order, to Ep3456.wh1 in WPath. Each
    ''' line holds year, month, day, SRAD, tMax, tMin, precip, RHUM, wind and an optional CO2 field.
    ''' </summary>
    Public Sub WriteDirtyFile()
        Dim SRAD As String
        Dim DAY As String
        Dim MONTH As String
        Dim TMAX As String
        Dim TMIN As String
        Dim PRECIP As String
        Dim RHUM As String
        Dim WIND As String
        Dim C02 As String
        Dim buffer1 As String, AA As Integer, BB As Integer
        Dim YEAR As Integer, Day2 As Integer, Month2 As Integer, CO2b As String
        Dim X As Integer, YearX As String
        On Error GoTo ERR_OUT
        YearX = ""
        MONTH = ""
        DAY = ""
        SRAD = ""
        TMAX = ""
        TMIN = ""
        PRECIP = ""
        RHUM = ""
        WIND = ""
        C02 = ""

        DlyTbl = MyDatabase.OpenRecordset("dly_temp")
        Dim CO2X As String, CO2Dbl As Double
        CO2X = ""
        Dim wh1File As TextWriter
        wh1File = File.CreateText(WPath & "Ep3456.wh1")
        With DlyTbl
            .Index = "date"
            .MoveFirst()
            While Not .EOF
                YEAR = !YEAR
                Day2 = !day
                Month2 = !month
                YearX = f6x_0(YEAR)
                MONTH = f4x_0(Month2)
                DAY = f4x_0(Day2)
                SRAD = f6_1(Val(!SRAD))
                TMAX = f6_2(Val(!tMax))
                TMIN = f6_2(Val(!tMin))
                PRECIP = f6_2(Val(!precip))
                ' Forces precip to exactly six characters: longer text is cut, and shorter text is
                ' padded on the left with spaces. For example, "1.5" becomes "   1.5".
                If Len(PRECIP) > 6 Then
                    PRECIP = Mid(PRECIP, 1, 6)
                ElseIf Len(PRECIP) < 6 Then
                    For X = 1 To 6
                        PRECIP = " " & PRECIP
                        If Len(PRECIP) = 6 Then
                            Exit For
                        End If
                    Next
                End If
                RHUM = f6_2(Val(!RHUM))
                WIND = f6_2(Val(!wind))
                CO2X = ""
                ' A CO2 of 0 writes no CO2 column, so those lines end after the wind field.
                If Val(!CO2) <> 0 Then
                    buffer = CStr(Val(!CO2))
                    AA = Len(buffer)
                    CO2Dbl = Val(!CO2)
                    ' Rounds to 2, then 1, then 0 decimals until the text fits six characters. For
                    ' example, 412.3456 (8 characters) becomes 412.35 (6 characters) at the first
                    ' step and stops there.
                    If AA > 6 Then
                        CO2Dbl = Val(!CO2)
                        CO2Dbl = Math.Round(CO2Dbl, 2)
                        buffer = CStr(CO2Dbl)
                        AA = Len(buffer)
                    End If
                    If AA > 6 Then
                        CO2Dbl = Val(!CO2)
                        CO2Dbl = Math.Round(CO2Dbl, 1)
                        buffer = CStr(CO2Dbl)
                        AA = Len(buffer)
                    End If
                    If AA > 6 Then
                        CO2Dbl = Val(!CO2)
                        CO2Dbl = Math.Round(CO2Dbl, 0)
                        buffer = CStr(CO2Dbl)
                        AA = Len(buffer)
                    End If
                    CO2X = f6_3(CO2Dbl)
                End If
                buffer = ""
                buffer = YearX & MONTH & DAY & SRAD & TMAX & TMIN & PRECIP & RHUM & WIND & CO2X
                wh1File.Write(buffer & vbCrLf)
                .MoveNext()
            End While
            .Close()
        End With
        wh1File.Close()

        Exit Sub
ERR_OUT:
        Err.Clear()
        MsgBox("The import climate operation has been Error out It did not complete the operation", MsgBoxStyle.Information, _
               "Message from:  WriteDirtyFile")
        Exit Sub
    End Sub

    Private Sub txtDly_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDly.TextChanged

    End Sub
End Class

' Adds a new weather station to an Access weather database by basing it on a station the database
' already holds. On load the form asks for the .mdb file, opens it through IsPathOK, and fillLoc
' reads the station list into the shared WSArray and the cboLoc list. Choosing a station copies
' its row to WSArray2, loads its daily .dly file into the dly_temp table, and writes
' monthly-statistics and wind files into WPath. cmdYes can then merge a second .dly file over
' dly_temp. cmdContinue needs a chosen station and both new names; it writes the site and daily
' input files, calls runWXGN, reads its output back, writes the new .dly file, and records the
' station through AddWStoFDB. Nearly all state lives in shared variables outside this class,
' including the open databases, recordsets and paths, so these steps must run in this order.
Imports System
Imports dao = Microsoft.Office.Interop.Access.Dao
Imports System.IO
Public Class AddSW

    ''' <summary>
    ''' Lookup text of the station chosen in cboLoc. Write_Weather2Set uses it as the first key of
    ''' every WEATHER_DATA seek except the MISSING_LINE row.
    ''' </summary>
    Dim SWnamed As String
    Private Sub AddSW_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Runs when the form opens. It resets the station values, asks for the database, works out
        ' the folders, opens the database and fills the station list. Any runtime error goes to
        ' the handler at the end, including errors raised inside IsPathOK's callees or fillLoc.
        On Error GoTo ErrorHandler
        Me.CenterToScreen()
        importfilename = ""
        ' Setting LatX back to 0 means cmdContinue does nothing until a station is picked again in
        ' cboLoc, because cboLoc_SelectedIndexChanged is what sets LatX from the chosen row.
        LatX = 0
        LongX = 0
        ElevX = 0
        WindSX = 0
        OpenFileDialog1.FileName = ""
        OpenFileDialog1.InitialDirectory = ""
        OpenFileDialog1.Title = "Open Database"
        OpenFileDialog1.Filter = "Database (*.mdb)|*.mdb"
        ' If the dialog is cancelled, FileName stays empty. MDBPath is then empty, so IsPathOK
        ' finds no file and opens nothing.
        OpenFileDialog1.ShowDialog()
        MDBPath = OpenFileDialog1.FileName

        Dim stPos As Integer
        Dim stVal As String
        Dim i As Integer
        Dim p As Integer
        stVal = ""

        Dim rVal As Integer
        Dim testString2 As String
        Dim raw2 As String

        stPos = Len(MDBPath)
        stVal = ""
        ' Finds the position of the last \ or /. For "C:\data\w.mdb", p is 8, MDBName is
        ' "w.mdb" and MDBPath2 is "C:\data\". With neither p stays 0 and the whole path
        ' becomes MDBName.
        For i = 1 To stPos
            stVal = Mid$(MDBPath, i, 1)
            If stVal = "\" Or stVal = "/" Then
                p = i
            End If
        Next i
        ' The length argument stPos is at least as long as the rest of the string, so MDBName gets
        ' everything after the last separator.
        MDBName = Mid$(MDBPath, p + 1, stPos)
        MDBPath2 = Mid(MDBPath, 1, p)
        ' DLYPath starts as the database folder. The three marker checks below may extend it with
        ' a subfolder, and fillLoc, cmdContinue and txtDly_LostFocus all build .dly file paths
        ' from it.
        DLYPath = Mid(MDBPath, 1, p)
        ' The path and each marker are both upper-cased, so the match ignores case. IndexOf
        ' returns -1 when the marker is absent. For example, with "c:\winepic\w.mdb", the WinEPIC
        ' test matches and DLYPath becomes "c:\winepic\EPIC\".
        testString2 = UCase(DLYPath)
        raw2 = "cpm0320V2"
        raw2 = UCase(raw2)
        rVal = testString2.IndexOf(raw2, 0)
        If rVal <> -1 Then
            DLYPath = DLYPath & "EPIC\"
        End If

        raw2 = "WinEPIC"
        raw2 = UCase(raw2)
        ' Each marker is tested on its own against the same upper-cased copy of the folder, so a
        ' later test is not affected by text added to DLYPath by an earlier one.
        rVal = testString2.IndexOf(raw2, 0)
        If rVal <> -1 Then
            DLYPath = DLYPath & "EPIC\"
        End If
        raw2 = "WinAPEX"
        raw2 = UCase(raw2)
        rVal = testString2.IndexOf(raw2, 0)
        If rVal <> -1 Then
            DLYPath = DLYPath & "apexprog\"
        End If
        ' IsPathOK opens dbsDB and DatabaseOut as a side effect. fillLoc then reads WEATHER_LIST
        ' through DatabaseOut, so this call must come first.
        IsPathOK(MDBPath2, MDBName)
        fillLoc()
        Exit Sub
ErrorHandler:
        ' Error 91 is the object-not-set error. It arises, for example, when fillLoc uses
        ' DatabaseOut and it was never opened. In that case the form closes and the main form is
        ' shown again instead of leaving an empty list.
        If Err.Number = 91 Then
            Err.Clear()
            fMain.Show()
            Me.Close()
            Exit Sub
        End If
        ' Any other error is shown to the user and the form stays open with whatever was loaded
        ' before the failure.
        MsgBox((Err.Description))
        Err.Clear()
        Exit Sub
    End Sub

    Private Sub cmdBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBack.Click
        ' Both database handles opened by IsPathOK are closed before control returns to the main
        ' form.
        DatabaseOut.Close()
        dbsDB.Close()
        Me.Close()
        fMain.Show()
    End Sub

    Private Sub txtNewWS_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtNewWS.LostFocus

        ' An empty box leaves NewWFName as it was. CheckNewName then checks that earlier value
        ' again, and it exits at once if the value is empty.
        If txtNewWS.Text <> "" Then
            NewWFName = txtNewWS.Text
        End If
        CheckNewName()

    End Sub

    ''' <summary>
    ''' Loads every WEATHER_LIST row into WSArray and the cboLoc list. Row n of the array holds the
    ''' station in columns 1 to 14, in the order of the field reads below.
    ''' cboLoc_SelectedIndexChanged finds a station by matching column 1 against the combo text.
    ''' </summary>
    Sub fillLoc()
        Dim xnum As Integer
        xnum = 0
        NewWSX = ""
        txtNewWS.Text = ""
        WSTable = DatabaseOut.OpenRecordset("WEATHER_LIST")
        Dim lx As Integer
        ' The second bound is the record count plus 50 spare rows. For 120 stations the rows run 0
        ' to 170, and only 1 to 120 are filled.
        lx = WSTable.RecordCount + 50
        ReDim WSArray(15, lx)
        cboLoc.Items.Clear()

        With WSTable
            ' Reading through the Lookup index returns the stations sorted by lookup name, so
            ' cboLoc and WSArray share that order.
            .Index = "Lookup"
            .MoveFirst()
            While (.EOF = False)
                xnum = xnum + 1
                cboLoc.Items.Add(Trim(.Fields("Lookup").Value))
                WSArray(1, xnum) = Trim(.Fields("Lookup").Value)
                ' Column 2 is the full path of the station's daily file, made from DLYPath, the
                ' STATION code and ".DLY". For example, DLYPath "C:\data\" and station "AB12" give
                ' "C:\data\AB12.DLY".
                WSArray(2, xnum) = DLYPath & Trim(.Fields("STATION").Value) & ".DLY"
                WSArray(3, xnum) = Trim(.Fields("LATITUDE").Value)
                WSArray(4, xnum) = Trim(.Fields("LONGITUDE").Value)
                WSArray(5, xnum) = Trim(.Fields("ELEVATION").Value)
                WSArray(6, xnum) = Trim(.Fields("WIND_STATION").Value)
                WSArray(7, xnum) = Trim(.Fields("STATION").Value)
                WSArray(8, xnum) = Trim(.Fields("SITE_NAME").Value)
                WSArray(9, xnum) = Trim(.Fields("STATE").Value)
                WSArray(10, xnum) = Trim(.Fields("COUNTY").Value)
                WSArray(11, xnum) = Trim(.Fields("FIPS").Value)
                WSArray(12, xnum) = Trim(.Fields("YWI").Value)
                WSArray(13, xnum) = Trim(.Fields("BTA").Value)
                WSArray(14, xnum) = Trim(.Fields("EXPK").Value)
                .MoveNext()
            End While
            ' The station count is kept in cell (0,0). cboLoc_SelectedIndexChanged reads it as the
            ' upper bound of its search.
            WSArray(0, 0) = xnum
        End With


    End Sub

    ''' <summary>
    ''' Merges a second daily file into dly_temp. Dates already present are overwritten with the
    ''' file's values, and new dates are added. Any earlier data in the table is kept for dates the
    ''' file lacks.
    ''' </summary>
    Private Sub cmdYes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdYes.Click
        On Error GoTo ErrorHandler
        importfilename = ""
        OpenFileDialog1.FileName = ""
        OpenFileDialog1.InitialDirectory = ""
        OpenFileDialog1.Title = "Open A dly file to add to another dly File"
        OpenFileDialog1.Filter = "Daily File (*.dly)|*.dly"
        OpenFileDialog1.ShowDialog()

        importfilename = OpenFileDialog1.FileName
        ' A cancelled dialog leaves the name empty, and the merge is skipped without touching
        ' dly_temp.
        If importfilename = "" Then
            Exit Sub
        End If
        fraWait1.Show()
        DlyTbl = MyDatabase.OpenRecordset("dly_temp")

        Dim strmRead As StreamReader
        strmRead = File.OpenText(importfilename)
        With DlyTbl
            While Not strmRead.Peek = -1
                buffer = strmRead.ReadLine()
                .Index = "date"
                ' Each line is fixed-width. Year is read from characters 1 to 6, month from 7 to
                ' 10 and day from 11 to 14, and these three values are the seek key on the date
                ' index. Each weather value then takes 6 characters, starting at 15.
                .Seek("=", Val(Mid(buffer, 1, 6)), Val(Mid(buffer, 7, 4)), Val(Mid(buffer, 11, 4)))
                ' No row exists for this date, so a new row is created with all the values from
                ' the line.
                If .NoMatch Then
                    .AddNew()
                    .Fields("year").Value = CInt(Mid(buffer, 1, 6))
                    .Fields("Month").Value = CInt(Mid(buffer, 7, 4))

                    .Fields("Day").Value = CInt(Mid(buffer, 11, 4))
                    .Fields("SRAD").Value = Val(Trim(Mid(buffer, 15, 6)))
                    .Fields("tMax").Value = Val(Trim(Mid(buffer, 21, 6)))
                    .Fields("tMin").Value = Val(Trim(Mid(buffer, 27, 6)))
                    .Fields("precip").Value = Val(Trim(Mid(buffer, 33, 6)))
                    .Fields("RHUM").Value = Val(Trim(Mid(buffer, 39, 6)))
                    .Fields("wind").Value = Val(Trim(Mid(buffer, 45, 6)))
                    ' CO2 is read from characters 51 to 56 only when the line is longer than 51
                    ' characters. Shorter lines store 0.
                    If Len(buffer) > 51 Then
                        .Fields("CO2").Value = Val(Trim(Mid(buffer, 51, 6)))
                    Else
                        .Fields("CO2").Value = 0
                    End If
                    .Update()
                Else
                    ' The date already exists, so its row is overwritten field by field with the
                    ' same layout as a new row.
                    .Edit()
                    .Fields("year").Value = CInt(Mid(buffer, 1, 6))
                    .Fields("Month").Value = CInt(Mid(buffer, 7, 4))
                    .Fields("Day").Value = CInt(Mid(buffer, 11, 4))
                    .Fields("SRAD").Value = Val(Trim(Mid(buffer, 15, 6)))
                    .Fields("tMax").Value = Val(Trim(Mid(buffer, 21, 6)))
                    .Fields("tMin").Value = Val(Trim(Mid(buffer, 27, 6)))
                    .Fields("precip").Value = Val(Trim(Mid(buffer, 33, 6)))
                    .Fields("RHUM").Value = Val(Trim(Mid(buffer, 39, 6)))
                    .Fields("wind").Value = Val(Trim(Mid(buffer, 45, 6)))
                    If Len(buffer) > 51 Then
                        .Fields("CO2").Value = Val(Trim(Mid(buffer, 51, 6)))
                    Else
                        .Fields("CO2").Value = 0
                    End If
                    .Update()
                End If
            End While
            strmRead.Close()
            .Close()

        End With
        fraWait1.Close()
        Exit Sub
ErrorHandler:
        ' The reader is closed before the message, so the chosen file is not left open after a
        ' failed line, such as a non-numeric date field rejected by CInt.
        If strmRead IsNot Nothing Then strmRead.Close()
        MsgBox((Err.Description))
        Err.Clear()
        fraWait1.Close()
    End Sub

    ' This routine fills missing dates in the Dly_temp table
    ' So that every year will have a complete set of days
    ' Nan flags will be use to fill in the missing variable later
    Sub FindMissing2()
        ' The loop bounds come from the first and last rows in date order. New rows get only year,
        ' month and day, and their weather fields are left for later processing.
        Dim j1, j2, J As Integer
        Dim m1, m2, m As Integer
        Dim d1, d2, d As Integer
        Dim x1, x2, x As Integer
        Dim dStart, dEnd As Integer

        On Error GoTo ErrorHandler
        ' LoadMonth12 runs first because the day count for every month except February comes from
        ' column 2 of MonthArray12.
        LoadMonth12()
        DlyTbl = MyDatabase.OpenRecordset("dly_temp")
        With DlyTbl
            .Index = "date"
            ' Because the date index is set, MoveFirst and MoveLast give the earliest and latest
            ' dates. An empty table raises an error here, and the handler reports it.
            .MoveFirst()
            j1 = .Fields("year").Value
            m1 = .Fields("month").Value
            d1 = .Fields("day").Value
            .MoveLast()
            j2 = .Fields("year").Value
            m2 = .Fields("month").Value
            d2 = .Fields("day").Value
            ' When the first and last records share a year, only months m1 to m2 of that year are
            ' walked. The first month starts at d1 and the last month stops at d2.
            If j1 = j2 Then
                ' only 1 year to check
                J = j1
                Leapyear(J)
                For m = m1 To m2
                    ' --- Find start and stop day
                    If m = m1 Then
                        dStart = d1
                    Else
                        dStart = 1
                    End If
                    If m = m2 Then
                        dEnd = d2
                    Else
                        ' February's length is 29 or 28, depending on LeapY as read after Leapyear
                        ' was called for this year. Other months take their length from
                        ' MonthArray12.
                        If m = 2 Then
                            If LeapY = True Then
                                dEnd = 29
                            Else
                                dEnd = 28
                            End If
                        Else
                            dEnd = CInt(MonthArray12(m, 2))
                        End If
                    End If
                    For d = dStart To dEnd
                        .Index = "date"
                        ' A date is added only when the seek on (year, month, day) finds nothing,
                        ' so running the fill twice adds no duplicates.
                        .Seek("=", Val(J), m, d)
                        If .NoMatch Then
                            .AddNew()
                            .Fields("year").Value = Val(J)
                            .Fields("month").Value = m
                            .Fields("day").Value = d
                            .Update()
                        End If

                    Next
                Next
            Else
                ' Across several years, the first year starts at m1/d1, the last year ends at
                ' m2/d2, and years between are full. For data from 1990-11-15 to 1992-02-10, the
                ' dates covered are 1990-11-15 to 12-31, all of 1991, and 1992-01-01 to 02-10.
                For x = j1 To j2
                    Leapyear(x)
                    ' --- Find start and stop month
                    If x = j1 Then
                        x1 = m1
                    Else
                        x1 = 1
                    End If
                    If x = j2 Then
                        x2 = m2
                    Else
                        x2 = 12
                    End If
                    For m = x1 To x2
                        ' --- Find start and stop day
                        If x = j1 Then
                            If m = m1 Then
                                dStart = d1
                            Else
                                dStart = 1
                            End If
                        Else
                            dStart = 1
                        End If
                        If x = j2 Then
                            If m = m2 Then
                                dEnd = d2
                            Else
                                If m = 2 Then
                                    If LeapY = True Then
                                        dEnd = 29
                                    Else
                                        dEnd = 28
                                    End If
                                Else
                                    dEnd = CInt(MonthArray12(m, 2))
                                End If
                            End If
                        Else
                            If m = 2 Then
                                If LeapY = True Then
                                    dEnd = 29
                                Else
                                    dEnd = 28
                                End If
                            Else

                                dEnd = CInt(MonthArray12(m, 2))
                            End If
                        End If
                        For d = dStart To dEnd
                            .Index = "date"
                            .Seek("=", Val(x), m, d)
                            If .NoMatch Then
                                .AddNew()
                                .Fields("year").Value = Val(x)
                                .Fields("month").Value = m
                                .Fields("day").Value = d
                                .Update()
                            End If
                        Next
                    Next
                Next
            End If
        End With
        ' DlyTbl is closed only on success. After an error the handler shows the message and the
        ' recordset stays open.
        DlyTbl.Close()
        Exit Sub
ErrorHandler:
        MsgBox((Err.Description))
        Err.Clear()
    End Sub
    ''' <summary>
    ''' Checks that NewWFName is not already a LOOKUP value in WEATHER_LIST. On a match it warns the
    ''' user and clears both NewWFName and txtNewWS, so cmdContinue will refuse to run until a new
    ''' name is entered.
    ''' </summary>
    Sub CheckNewName()
        On Error GoTo ErrorHandler
        If NewWFName = "" Then
            Exit Sub
        End If
        WSListTbl = DatabaseOut.OpenRecordset("WEATHER_LIST")
        WSListTbl.MoveFirst()
        While WSListTbl.EOF = False
            If NewWFName <> "" Then
                ' Both sides are trimmed and upper-cased, so "Ames " and "AMES" count as the same
                ' name.
                If Trim(UCase(WSListTbl.Fields("LOOKUP").Value)) = Trim(UCase(NewWFName)) Then
                    MsgBox(("The name " & NewWFName & " has aready in use"), MsgBoxStyle.Exclamation)
                    NewWFName = ""
                    txtNewWS.Text = ""
                    Exit Sub
                End If
            End If
            WSListTbl.MoveNext()
        End While
        Exit Sub
ErrorHandler:
        ' Errors are cleared without a message. For example, MoveFirst on an empty WEATHER_LIST
        ' ends the check silently, and the name is accepted.
        Err.Clear()

    End Sub


    ''' <summary>
    ''' Opens the chosen database twice. dbsDB is opened through the DAO engine with the connect
    ''' string built here, and DatabaseOut is opened through Myworkspace. The result is True only
    ''' when both opens succeed.
    ''' </summary>
    Function IsPathOK(ByVal xPath As String, ByVal Mydb As String) As Boolean

        Dim testLetter As String
        On Error GoTo ErrorHandler


        Dim testLen As Integer
        testLen = Len(Mydb)
        ' find the file extend size
        testLen = testLen - 4
        ' mite need to test file extend
        testLetter = UCase(Mid(Mydb, 1, 1))
        ' The pwd part of the connect string begins with the upper-cased first letter of the
        ' database file name, followed by a fixed suffix.
        strOpenPwd = ";pwd=" & testLetter & "PASSWORD_SUFFIX_PLACEHOLDER"

        If LCase(Mid(Mydb, testLen, 4)) <> ".mdb" Then
            If UCase(Mid(Mydb, testLen, 4)) <> ".MDB" Then
                Mydb = Mydb & ".mdb"
            End If
        End If
        'Check whether or not database exists
        Exists = File.Exists(MDBPath)
        ' The existence test uses the full path in MDBPath. A missing file returns False before
        ' either open is tried, so DatabaseOut keeps whatever it held before.
        If Not Exists Then
            Return False
        End If

        ' dbsDB and DatabaseOut stay open until cmdBack_Click closes them.
        dbsDB = DAODBEngine_definst.OpenDatabase(MDBPath, True, False, strOpenPwd)
        DatabaseOut = Myworkspace.OpenDatabase(MDBPath)
        Return True
ErrorHandler:
        ' Any failure in the opens returns False. If the first open succeeded, dbsDB may still be
        ' set.
        IsPathOK = False
        Err.Clear()
    End Function

    ''' <summary>
    ''' Builds the new station. It exits quietly unless a station has been chosen (LatX is set only
    ''' by cboLoc_SelectedIndexChanged) and the .dly name, the station name and the combo text are
    ''' all filled in.
    ''' </summary>
    Private Sub cmdContinue_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdContinue.Click
        If LatX = 0 Then
            Exit Sub
        End If
        If txtDly.Text = "" Then
            Exit Sub
        End If
        If txtNewWS.Text = "" Then
            Exit Sub
        End If
        If cboLoc.Text = "" Then
            Exit Sub
        End If
        ' The file-name check is repeated here because txtDly_LostFocus may not have run since the
        ' text last changed.
        Exists = File.Exists(DLYPath & txtDly.Text & ".dly")
        If Exists = True Then
            MsgBox("the Dly Name Enter as already been used. Enter new name", MsgBoxStyle.Critical)
            txtDly.Text = ""
            Exit Sub
        End If
        ' NewWSX is fixed here and later becomes the STATION value in WEATHER_LIST and the name of
        ' the written .dly file.
        NewWSX = txtDly.Text
        Exportfilename = DLYPath & NewWSX & ".dly"
        frmSave.Show()
        Me.Hide()
        DlyTbl = MyDatabase.OpenRecordset("dly_temp")
        With DlyTbl
            ' With the date index set, the first and last rows give the earliest and latest years
            ' in dly_temp. An empty table raises an error here, and this method has no handler.
            .Index = "date"

            .MoveFirst()
            FYear = .Fields("year").Value
            .MoveLast()
            LYear = .Fields("year").Value
        End With

        ' The year count includes both ends. For example, data from 1990 to 2019 gives Numyear 30.
        Numyear = (LYear - FYear) + 1
        ' WrightSite needs Numyear and FYear set above. The file it writes names Ep3456.wh1, which
        ' WriteDirtyFile produces next. Both files are written before runWXGN is called, and the
        ' generator's EPIC3050.DLY is read back into dly_temp before the .dly is written.
        WrightSite()
        ' A wait call sits between each step that writes or reads the files in WPath.
        wait(100)
        WriteDirtyFile()
        runWXGN()
        wait(300)
        ' importfilename2 must be set before ReadWxgnFile, which reads that file back into
        ' dly_temp as the comment above describes.
        importfilename2 = WPath & "EPIC3050.DLY"
        ReadWxgnFile()
        ' Exportfilename is set again to the new .dly path under DLYPath just before
        ' Writeflatfile.
        Exportfilename = DLYPath & NewWSX & ".dly"
        Wyofilename = WPath & "Wyoming.DLY"
        wait(100)
        Writeflatfile()
        wait(100)
        BuildMOFile()
        wait(100)
        ' The database rows are added only after all files have been written, so an earlier
        ' failure leaves WEATHER_LIST unchanged.
        AddWStoFDB()
        frmSave.Close()
        fMain.Show()
        MsgBox("Complete Adding Weather Station")
    End Sub

    ''' <summary>
    ''' Registers the new station. It fills TempMonth from Wyoming.INP when needed, adds one
    ''' WEATHER_LIST row built from WSArray2 with the new names, then copies every TempMonth row
    ''' into WEATHER_DATA. No error handler is present, so a failure here reaches the caller.
    ''' </summary>
    Public Sub AddWStoFDB()
        Dim buffer As String
        MyTempMoTbl = MyDatabase.OpenRecordset("TempMonth")
        ' The file is read only when TempMonth holds fewer than 3 rows. Otherwise its existing
        ' rows are copied below as they stand, LOOKUP values included.
        If MyTempMoTbl.RecordCount < 3 Then
            wait(200)

            wait(200)
            wait(200)
            Dim strmRead As StreamReader
            strmRead = File.OpenText(WPath & "Wyoming.INP")
            With MyTempMoTbl
                ' The first two lines of Wyoming.INP are read and thrown away before the data
                ' lines.
                buffer = strmRead.ReadLine()
                buffer = strmRead.ReadLine()
                While Not strmRead.Peek = -1
                    buffer = strmRead.ReadLine()
                    ' Empty lines are skipped, so a trailing blank line adds no row.
                    If Len(buffer) <> 0 Then
                        .AddNew()
                        .Fields("LOOKUP").Value = NewWFName
                        ' Each data line holds twelve 6-character monthly values. January uses
                        ' characters 1 to 6 and December uses 67 to 72, and the field name follows
                        ' in characters 73 to 77.
                        .Fields("JANUARY").Value = Val(Mid(buffer, 1, 6))
                        .Fields("FEBRUARY").Value = Val(Mid(buffer, 7, 6))
                        .Fields("MARCH").Value = Val(Mid(buffer, 13, 6))
                        .Fields("APRIL").Value = Val(Mid(buffer, 19, 6))
                        .Fields("MAY").Value = Val(Mid(buffer, 25, 6))
                        .Fields("JUNE").Value = Val(Mid(buffer, 31, 6))
                        .Fields("JULY").Value = Val(Mid(buffer, 37, 6))
                        .Fields("AUGUST").Value = Val(Mid(buffer, 43, 6))
                        .Fields("SEPTEMBER").Value = Val(Mid(buffer, 49, 6))
                        .Fields("OCTOBER").Value = Val(Mid(buffer, 55, 6))
                        .Fields("NOVEMBER").Value = Val(Mid(buffer, 61, 6))
                        .Fields("DECEMBER").Value = Val(Mid(buffer, 67, 6))
                        .Fields("FIELD_NAME").Value = Trim(Mid(buffer, 73, 5))
                        .Update()
                    End If
                End While
                strmRead.Close()

            End With
        End If
        ' Adding the new weather station to the WEATHER_LIST table
        WSTable = DatabaseOut.OpenRecordset("WEATHER_LIST")
        With WSTable
            .AddNew()
            ' Station details are copied from WSArray2, which holds the station picked in cboLoc.
            ' Only LOOKUP and STATION take the new names.
            .Fields("SITE_NAME").Value = WSArray2(8)
            .Fields("LOOKUP").Value = NewWFName
            .Fields("STATE").Value = WSArray2(9)
            .Fields("COUNTY").Value = WSArray2(10)
            .Fields("FIPS").Value = WSArray2(11)
            ' STATION is set to NewWSX, so fillLoc will later build this station's daily path as
            ' DLYPath & NewWSX & ".DLY".
            .Fields("STATION").Value = NewWSX
            .Fields("LATITUDE").Value = WSArray2(3)
            .Fields("LONGITUDE").Value = WSArray2(4)
            .Fields("ELEVATION").Value = WSArray2(5)
            .Fields("YWI").Value = WSArray2(12)

            .Fields("BTA").Value = WSArray2(13)
            .Fields("EXPK").Value = WSArray2(14)
            .Fields("WIND_STATION").Value = WSArray2(6)
            .Update()
            .Close()
        End With

        WSDataTbl = DatabaseOut.OpenRecordset("WEATHER_DATA")
        With WSDataTbl
            ' Every TempMonth row is copied with its own LOOKUP value, field name and twelve
            ' monthly values.
            MyTempMoTbl.MoveFirst()
            While MyTempMoTbl.EOF = False
                .AddNew()

                .Fields("LOOKUP").Value = MyTempMoTbl.Fields("LOOKUP").Value
                .Fields("FIELD_NAME").Value = MyTempMoTbl.Fields("FIELD_NAME").Value
                .Fields("JANUARY").Value = MyTempMoTbl.Fields("JANUARY").Value
                .Fields("FEBRUARY").Value = MyTempMoTbl.Fields("FEBRUARY").Value
                .Fields("MARCH").Value = MyTempMoTbl.Fields("MARCH").Value
                .Fields("APRIL").Value = MyTempMoTbl.Fields("APRIL").Value
                .Fields("MAY").Value = MyTempMoTbl.Fields("MAY").Value
                .Fields("JUNE").Value = MyTempMoTbl.Fields("JUNE").Value
                .Fields("JULY").Value = MyTempMoTbl.Fields("JULY").Value
                .Fields("AUGUST").Value = MyTempMoTbl.Fields("AUGUST").Value
                .Fields("SEPTEMBER").Value = MyTempMoTbl.Fields("SEPTEMBER").Value
                .Fields("OCTOBER").Value = MyTempMoTbl.Fields("OCTOBER").Value
                .Fields("NOVEMBER").Value = MyTempMoTbl.Fields("NOVEMBER").Value
                .Fields("DECEMBER").Value = MyTempMoTbl.Fields("DECEMBER").Value
                .Update()
                MyTempMoTbl.MoveNext()

            End While
            .Close()
        End With
        MyTempMoTbl.Close()



    End Sub


    ''' <summary>
    ''' Rebuilds DlyTempAve with one row per day of a leap year. Each row gets a JdateL day number,
    ''' a Jdate number that leaves out 29 February, and a month and day.
    ''' </summary>
    Sub GetAve()
        Dim i As Integer
        On Error GoTo ErrorHandler
        ' The table is emptied first, so repeated runs do not pile up copies of the 366 rows.
        MyDatabase.Execute("delete from DlyTempAve")
        DlyAveTbl = MyDatabase.OpenRecordset("DlyTempAve")
        With DlyAveTbl
            For i = 1 To 366
                .AddNew()
                .Fields("JdateL").Value = i
                .Update()
            Next
            .MoveFirst()
            While .EOF = False
                .Edit()
                ' JdateL below 60 keeps its number, 60 (29 February in a leap year) gets 0, and
                ' later days move down by one. For example, JdateL 61 gives Jdate 60 and JdateL
                ' 366 gives 365.
                If .Fields("JdateL").Value < 60 Then
                    .Fields("Jdate").Value = .Fields("JdateL").Value
                Else : If .Fields("JdateL").Value = 60 Then
                        .Fields("Jdate").Value = 0
                    Else : If .Fields("JdateL").Value > 60 Then
                            .Fields("Jdate").Value = .Fields("JdateL").Value - 1
                        End If
                    End If
                End If
                .Update()
                .MoveNext()
            End While
            .MoveFirst()
            While .EOF = False
                X = .Fields("JdateL").Value
                .Edit()


                'update month year date and jdate from the JulianMonth 
                .Fields("month").Value = JulMoLeap(X)
                .Fields("day").Value = Dayj
                .Update()

                .MoveNext()
            End While
        End With
        Exit Sub
ErrorHandler:
        MsgBox((Err.Description & " IN GetAve"))
        Err.Clear()
    End Sub


    ''' <summary>
    ''' Replaces every 999 value in dly_temp with the value for the same month and day from
    ''' DlyTempAve. A CO2 value of 999 becomes 0 instead.
    ''' </summary>
    Sub Find999()
        Dim i As Integer, d As Integer

        On Error GoTo ErrorHandler
        DlyAveTbl = MyDatabase.OpenRecordset("DlyTempAve")
        DlyTbl = MyDatabase.OpenRecordset("dly_temp")
        With DlyTbl
            .MoveFirst()
            While .EOF = False
                i = .Fields("month").Value
                d = .Fields("day").Value
                DlyAveTbl.Index = "Idate"
                ' The seek runs before the field tests, so every replacement below copies from the
                ' average row of this record's month and day.
                DlyAveTbl.Seek("=", i, d)
                ' Each field is checked and updated on its own, so a day with only tMax at 999
                ' changes only tMax.
                If .Fields("SRAD").Value = 999 Then
                    .Edit()
                    .Fields("SRAD").Value = DlyAveTbl.Fields("SRADA").Value
                    .Update()
                End If

                If .Fields("tMax").Value = 999 Then
                    .Edit()
                    .Fields("tMax").Value = DlyAveTbl.Fields("tMaxA").Value
                    .Update()
                End If

                If .Fields("tMin").Value = 999 Then
                    .Edit()
                    .Fields("tMin").Value = DlyAveTbl.Fields("tMinA").Value
                    .Update()
                End If
                If .Fields("precip").Value = 999 Then
                    .Edit()
                    .Fields("precip").Value = DlyAveTbl.Fields("precipA").Value
                    .Update()
                End If
                If .Fields("RHUM").Value = 999 Then
                    .Edit()
                    .Fields("RHUM").Value = DlyAveTbl.Fields("RHUMA").Value
                    .Update()
                End If

                If .Fields("wind").Value = 999 Then
                    .Edit()
                    .Fields("wind").Value = DlyAveTbl.Fields("windA").Value
                    .Update()
                End If
                If .Fields("CO2").Value = 999 Then
                    .Edit()
                    .Fields("CO2").Value = 0
                    .Update()
                End If
                .MoveNext()
            End While
            .Close()
        End With
        DlyAveTbl.Close()
        Exit Sub
ErrorHandler:
        MsgBox((Err.Description & " IN Find999"))
        Err.Clear()
    End Sub
    ''' <summary>
    ''' Writes EPIC.SIT in WPath with a fixed layout: a title, a timestamp, a blank line, a line of
    ''' whole-number settings, a line of location values, and the daily file name.
    ''' </summary>
    Sub WrightSite()

        ' Sub to set up EPIC.SIT file and write to it. 
        On Error GoTo ErrorHandler

        ' Any old file is deleted first, so the output holds only this run's lines.
        Exists = File.Exists((WPath & "EPIC.SIT"))
        If Exists = True Then
            Dim MyFile As FileInfo
            MyFile = New FileInfo((WPath & "EPIC.SIT"))
            MyFile.Delete()
        End If

        Dim outFile As TextWriter
        outFile = File.CreateText((WPath & "EPIC.SIT"))
        buffer = "Wether"
        outFile.WriteLine(buffer)
        buffer = "  " + CStr(Now)
        outFile.WriteLine(buffer)
        buffer = ""
        outFile.WriteLine(buffer)
        ' Eight myi4 fields, starting with Numyear and FYear. Both must be set before this call,
        ' as cmdContinue_Click does.
        buffer = myi4(Numyear)
        buffer = buffer + myi4(FYear)
        buffer = buffer + myi4(1)
        buffer = buffer + myi4(1)
        buffer = buffer + myi4(0)
        buffer = buffer + myi4(2345)
        buffer = buffer + myi4(0)
        buffer = buffer + myi4(0)
        outFile.WriteLine(buffer)
        ' Latitude, longitude, the constant 1 and elevation, each formatted by f8_2, taken from
        ' the station chosen in cboLoc.
        buffer = f8_2(WSArray2(3))
        buffer = buffer + f8_2(WSArray2(4))
        buffer = buffer + f8_2(1)
        buffer = buffer + f8_2(WSArray2(5))
        outFile.WriteLine(buffer)
        ' This last line names the daily file that WriteDirtyFile creates in the same folder.
        buffer = "Ep3456.wh1"
        outFile.WriteLine(buffer)

        outFile.Close()

        Exit Sub
ErrorHandler:
        ' Errors are cleared with no message, so a failed write shows nothing to the user.
        Err.Clear()
    End Sub


    Private Sub txtDly_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDly.LostFocus
        ' A name that already exists as a .dly file under DLYPath is rejected and the box is
        ' cleared. cmdContinue_Click repeats this check.
        If txtDly.Text <> "" Then
            Exists = File.Exists(DLYPath & txtDly.Text & ".dly")
            If Exists = True Then
                MsgBox("the Dly Name Enter as already been used. Enter new name", MsgBoxStyle.Critical)
                txtDly.Text = ""
            End If
        Else
            ' This runs only when the box is empty, so NewWSX is cleared here. The real value is
            ' set in cmdContinue_Click.
            NewWSX = txtDly.Text
        End If

    End Sub

    Private Sub txtDly_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDly.TextChanged

    End Sub

    ''' <summary>
    ''' Runs when a station is picked. It copies that station's WSArray row into WSArray2 and the
    ''' LatX, LongX, ElevX and WindSX values, reloads dly_temp from the station's daily file, and
    ''' writes Wth1.DAT and WindA.DAT.
    ''' </summary>
    Private Sub cboLoc_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboLoc.SelectedIndexChanged
        On Error GoTo ErrorHandler

        Dim i As Integer, xnum As Integer
        ' ReDim without Preserve clears WSArray2, so an unmatched name leaves every element empty.
        ReDim WSArray2(15)
        LatX = 0
        LongX = 0
        ElevX = 0
        WindSX = 0

        ' The search stops at the count that fillLoc stored in cell (0,0), which skips the spare
        ' rows.
        xnum = WSArray(0, 0)

        For i = 1 To xnum
            ' Both sides are trimmed before comparing. The first matching row wins because of Exit
            ' For.
            If Trim(WSArray(1, i)) = Trim(cboLoc.Text) Then
                SWnamed = WSArray(1, i)
                WSArray2(1) = WSArray(1, i)
                WSArray2(2) = WSArray(2, i)
                WSArray2(3) = WSArray(3, i)
                WSArray2(4) = WSArray(4, i)
                WSArray2(5) = WSArray(5, i)
                WSArray2(6) = WSArray(6, i)
                WindSX = WSArray(6, i)
                WSArray2(7) = WSArray(7, i)
                WSArray2(8) = WSArray(8, i)
                WSArray2(9) = WSArray(9, i)
                WSArray2(10) = WSArray(10, i)
                WSArray2(11) = WSArray(11, i)
                WSArray2(12) = WSArray(12, i)
                WSArray2(13) = WSArray(13, i)
                WSArray2(14) = WSArray(14, i)
                LatX = WSArray(3, i)
                LongX = WSArray(4, i)
                ElevX = WSArray(5, i)
                WindSX = WSArray(6, i)
                ' The daily file path comes from column 2, which fillLoc built from DLYPath and
                ' the STATION code.
                importfilename = WSArray(2, i)
                Exit For
            End If
        Next

        '=======================================================
        '  Get The dly data
        '=======================================================
        MyDatabase.Execute("delete from dly_temp")
        ' dly_temp was emptied just above, so it holds only the chosen station's lines when this
        ' loop ends.
        DlyTbl = MyDatabase.OpenRecordset("dly_temp")
        Dim strmRead1 As StreamReader
        strmRead1 = File.OpenText(importfilename)
        With DlyTbl
            While Not strmRead1.Peek = -1
                buffer = strmRead1.ReadLine()
                ' Unlike cmdYes_Click, each line is added with no date seek. The line layout is
                ' the same fixed-width one: year 1-6, month 7-10, day 11-14, then 6-character
                ' values.
                .AddNew()
                .Fields("year").Value = CInt(Mid(buffer, 1, 6))
                .Fields("Month").Value = CInt(Mid(buffer, 7, 4))

                .Fields("Day").Value = CInt(Mid(buffer, 11, 4))
                .Fields("SRAD").Value = Val(Trim(Mid(buffer, 15, 6)))
                .Fields("tMax").Value = Val(Trim(Mid(buffer, 21, 6)))
                .Fields("tMin").Value = Val(Trim(Mid(buffer, 27, 6)))
                .Fields("precip").Value = Val(Trim(Mid(buffer, 33, 6)))
                .Fields("RHUM").Value = Val(Trim(Mid(buffer, 39, 6)))
                .Fields("wind").Value = Val(Trim(Mid(buffer, 45, 6)))
                If Len(buffer) > 51 Then
                    .Fields("CO2").Value = Val(Trim(Mid(buffer, 51, 6)))

                Else
                    .Fields("CO2").Value = 0
                End If
                .Update()
            End While
            strmRead1.Close()
            .Close()
        End With
        ' Write_Weather2Set seeks WEATHER_DATA by SWnamed, and Write_WindSet seeks Wind Data by
        ' WindSX; the loop above sets both.
        Write_Weather2Set()
        Write_WindSet()

        Exit Sub
ErrorHandler:
        ' The reader is closed before the error message, so the daily file is not left locked.
        If strmRead1 IsNot Nothing Then strmRead1.Close()
        MsgBox(Err.Description)
        Err.Clear()
    End Sub
    ''' <summary>
    ''' Writes WindA.DAT in WPath. After two header lines come 17 lines, one for each wind value,
    ''' with the twelve months across each line, and then a blank line.
    ''' </summary>
    Sub Write_WindSet()
        On Error GoTo ErrorHandler

        Exists = File.Exists((WPath & "WindA.DAT"))
        If Exists = True Then
            Dim MyFile As FileInfo
            MyFile = New FileInfo((WPath & "WindA.DAT"))
            MyFile.Delete()
        End If

        MyTable = DatabaseOut.OpenRecordset("Wind Data")

        Dim outFile As TextWriter
        outFile = File.CreateText((WPath & "WindA.DAT"))
        ' Static keeps the array between calls. The clearing loop below resets rows 1 to 12, so
        ' values from an earlier station do not carry over.
        Static WindA(12, 23) As String
        buffer = ""
        buffer = "1  WeatherImport"
        outFile.WriteLine(buffer)
        buffer = "  " + CStr(Now)
        outFile.WriteLine(buffer)

        Dim im As Integer
        Dim xq As Integer
        For im = 1 To 12
            For xq = 1 To 23
                WindA(im, xq) = ""
            Next
        Next

        Dim i As Integer
        With MyTable
            For i = 1 To 12
                .Index = "By_month"
                ' The By_month index is searched by WindSX and month. WindSX was set from the
                ' chosen station's WIND_STATION column.
                .Seek("=", WindSX, i)
                ' A month with no matching row keeps empty strings, so that month's column is left
                ' out of every output line.
                If Not .NoMatch AndAlso .Fields("Month").Value = i Then
                    WindA(i, 1) = f6_2(.Fields("UAVM").Value)
                    WindA(i, 2) = f6_2(.Fields("D1").Value)
                    WindA(i, 3) = f6_2(.Fields("D2").Value)
                    WindA(i, 4) = f6_2(.Fields("D3").Value)
                    WindA(i, 5) = f6_2(.Fields("D4").Value)
                    WindA(i, 6) = f6_2(.Fields("D5").Value)
                    WindA(i, 7) = f6_2(.Fields("D6").Value)
                    WindA(i, 8) = f6_2(.Fields("D7").Value)
                    WindA(i, 9) = f6_2(.Fields("D8").Value)
                    WindA(i, 10) = f6_2(.Fields("D9").Value)
                    WindA(i, 11) = f6_2(.Fields("D10").Value)
                    WindA(i, 12) = f6_2(.Fields("D11").Value)
                    WindA(i, 13) = f6_2(.Fields("D12").Value)
                    WindA(i, 14) = f6_2(.Fields("D13").Value)
                    WindA(i, 15) = f6_2(.Fields("D14").Value)
                    WindA(i, 16) = f6_2(.Fields("D15").Value)
                    WindA(i, 17) = f6_2(.Fields("D16").Value)

                End If
            Next
            For i = 1 To 17
                buffer = WindA(1, i)
                buffer = buffer + WindA(2, i)
                buffer = buffer + WindA(3, i)
                buffer = buffer + WindA(4, i)
                buffer = buffer + WindA(5, i)
                buffer = buffer + WindA(6, i)
                buffer = buffer + WindA(7, i)
                buffer = buffer + WindA(8, i)
                buffer = buffer + WindA(9, i)
                buffer = buffer + WindA(10, i)
                buffer = buffer + WindA(11, i)
                buffer = buffer + WindA(12, i)

                outFile.WriteLine(buffer)

            Next i
            buffer = ""
            outFile.WriteLine(buffer)
            outFile.Close()

        End With
        Exit Sub
ErrorHandler:
        ' The writer is closed before the error is cleared. Lines written so far stay in the file.
        If outFile IsNot Nothing Then outFile.Close()
        Err.Clear()

    End Sub
    ''' <summary>
    ''' Writes Wth1.DAT in WPath. After two header lines come the WEATHER_DATA rows of the chosen
    ''' station, in a fixed field order. Each row is written as twelve monthly values formatted by
    ''' f6_2, followed by a blank line.
    ''' </summary>
    Sub Write_Weather2Set()
        On Error GoTo ErrorHandler

        Exists = File.Exists((WPath & "Wth1.DAT"))
        If Exists = True Then
            Dim MyFile As FileInfo
            MyFile = New FileInfo(WPath & "Wth1.DAT")
            MyFile.Delete()
        End If

        MyTable = DatabaseOut.OpenRecordset("WEATHER_DATA")

        Dim outFile As TextWriter
        outFile = File.CreateText(WPath & "Wth1.DAT")
        Static Weather2A(12, 23) As String
        buffer = ""
        buffer = "1  WeatherImport"
        outFile.WriteLine(buffer)
        buffer = "  " + CStr(Now)
        outFile.WriteLine(buffer)

        Dim im As Integer
        Dim xq As Integer
        For im = 0 To 12
            For xq = 1 To 23
                Weather2A(im, xq) = ""
            Next
        Next


        With MyTable
            .Index = "Field_order"
            ' The Field_order index is searched by station lookup and field code. TMX comes first,
            ' and each later code follows in the order the output needs.
            .Seek("=", SWnamed, "TMX")
            ' When the station has no TMX row, the file is closed holding only the two header
            ' lines.
            If .NoMatch Then
                outFile.Close()
            Else
                buffer = f6_2(CDbl(.Fields("January").Value))
                buffer = buffer + f6_2(CDbl(.Fields("February").Value))
                buffer = buffer + f6_2(CDbl(.Fields("March").Value))
                buffer = buffer + f6_2(CDbl(.Fields("April").Value))
                buffer = buffer + f6_2(CDbl(.Fields("May").Value))
                buffer = buffer + f6_2(CDbl(.Fields("June").Value))
                buffer = buffer + f6_2(CDbl(.Fields("July").Value))
                buffer = buffer + f6_2(CDbl(.Fields("August").Value))
                buffer = buffer + f6_2(CDbl(.Fields("September").Value))
                buffer = buffer + f6_2(CDbl(.Fields("October").Value))
                buffer = buffer + f6_2(CDbl(.Fields("November").Value))
                buffer = buffer + f6_2(CDbl(.Fields("December").Value))
                ' WriteLine adds its own line end after the extra CrLf, so each data line is
                ' followed by an empty line.
                outFile.WriteLine(buffer + ControlChars.CrLf)
                .Index = "Field_order"
                .Seek("=", SWnamed, "TMN")
                If .NoMatch Then
                    ' A missing row jumps to the handler, which closes the file. The file then
                    ' keeps only the rows written before the missing one.
                    GoTo ErrorHandler
                End If

                buffer = f6_2(CDbl(.Fields("January").Value))
                buffer = buffer + f6_2(CDbl(.Fields("February").Value))
                buffer = buffer + f6_2(CDbl(.Fields("March").Value))
                buffer = buffer + f6_2(CDbl(.Fields("April").Value))
                buffer = buffer + f6_2(CDbl(.Fields("May").Value))
                buffer = buffer + f6_2(CDbl(.Fields("June").Value))
                buffer = buffer + f6_2(CDbl(.Fields("July").Value))
                buffer = buffer + f6_2(CDbl(.Fields("August").Value))
                buffer = buffer + f6_2(CDbl(.Fields("September").Value))
                buffer = buffer + f6_2(CDbl(.Fields("October").Value))
                buffer = buffer + f6_2(CDbl(.Fields("November").Value))
                buffer = buffer + f6_2(CDbl(.Fields("December").Value))
                outFile.WriteLine(buffer + ControlChars.CrLf)
                .Index = "Field_order"
                .Seek("=", SWnamed, "SDMX")
                If .NoMatch Then
                    GoTo ErrorHandler
                End If

                buffer = f6_2(CDbl(.Fields("January").Value))
                buffer = buffer + f6_2(CDbl(.Fields("February").Value))
                buffer = buffer + f6_2(CDbl(.Fields("March").Value))
                buffer = buffer + f6_2(CDbl(.Fields("April").Value))
                buffer = buffer + f6_2(CDbl(.Fields("May").Value))
                buffer = buffer + f6_2(CDbl(.Fields("June").Value))
                buffer = buffer + f6_2(CDbl(.Fields("July").Value))
                buffer = buffer + f6_2(CDbl(.Fields("August").Value))
                buffer = buffer + f6_2(CDbl(.Fields("September").Value))
                buffer = buffer + f6_2(CDbl(.Fields("October").Value))
                buffer = buffer + f6_2(CDbl(.Fields("November").Value))
                buffer = buffer + f6_2(CDbl(.Fields("December").Value))
                outFile.WriteLine(buffer + ControlChars.CrLf)
                .Index = "Field_order"
                .Seek("=", SWnamed, "SDMN")
                If .NoMatch Then
                    GoTo ErrorHandler
                End If

                buffer = f6_2(CDbl(.Fields("January").Value))
                buffer = buffer + f6_2(CDbl(.Fields("February").Value))
                buffer = buffer + f6_2(CDbl(.Fields("March").Value))
                buffer = buffer + f6_2(CDbl(.Fields("April").Value))
                buffer = buffer + f6_2(CDbl(.Fields("May").Value))
                buffer = buffer + f6_2(CDbl(.Fields("June").Value))
                buffer = buffer + f6_2(CDbl(.Fields("July").Value))
                buffer = buffer + f6_2(CDbl(.Fields("August").Value))
                buffer = buffer + f6_2(CDbl(.Fields("September").Value))
                buffer = buffer + f6_2(CDbl(.Fields("October").Value))
                buffer = buffer + f6_2(CDbl(.Fields("November").Value))
                buffer = buffer + f6_2(CDbl(.Fields("December").Value))
                outFile.WriteLine(buffer + ControlChars.CrLf)
                .Index = "Field_order"
                .Seek("=", SWnamed, "PRCP")
                If .NoMatch Then
                    GoTo ErrorHandler
                End If

                buffer = f6_2(CDbl(.Fields("January").Value))
                buffer = buffer + f6_2(CDbl(.Fields("February").Value))
                buffer = buffer + f6_2(CDbl(.Fields("March").Value))
                buffer = buffer + f6_2(CDbl(.Fields("April").Value))
                buffer = buffer + f6_2(CDbl(.Fields("May").Value))
                buffer = buffer + f6_2(CDbl(.Fields("June").Value))
                buffer = buffer + f6_2(CDbl(.Fields("July").Value))
                buffer = buffer + f6_2(CDbl(.Fields("August").Value))
                buffer = buffer + f6_2(CDbl(.Fields("September").Value))
                buffer = buffer + f6_2(CDbl(.Fields("October").Value))
                buffer = buffer + f6_2(CDbl(.Fields("November").Value))
                buffer = buffer + f6_2(CDbl(.Fields("December").Value))
                outFile.WriteLine(buffer + ControlChars.CrLf)
                .Index = "Field_order"
                .Seek("=", SWnamed, "SDRF")
                If .NoMatch Then
                    GoTo ErrorHandler
                End If

                buffer = f6_2(CDbl(.Fields("January").Value))
                buffer = buffer + f6_2(CDbl(.Fields("February").Value))
                buffer = buffer + f6_2(CDbl(.Fields("March").Value))
                buffer = buffer + f6_2(CDbl(.Fields("April").Value))
                buffer = buffer + f6_2(CDbl(.Fields("May").Value))
                buffer = buffer + f6_2(CDbl(.Fields("June").Value))
                buffer = buffer + f6_2(CDbl(.Fields("July").Value))
                buffer = buffer + f6_2(CDbl(.Fields("August").Value))
                buffer = buffer + f6_2(CDbl(.Fields("September").Value))
                buffer = buffer + f6_2(CDbl(.Fields("October").Value))
                buffer = buffer + f6_2(CDbl(.Fields("November").Value))
                buffer = buffer + f6_2(CDbl(.Fields("December").Value))
                outFile.WriteLine(buffer + ControlChars.CrLf)
                .Index = "Field_order"
                .Seek("=", SWnamed, "SKRF")
                If .NoMatch Then
                    GoTo ErrorHandler
                End If
                buffer = f6_2(CDbl(.Fields("January").Value))
                buffer = buffer + f6_2(CDbl(.Fields("February").Value))
                buffer = buffer + f6_2(CDbl(.Fields("March").Value))
                buffer = buffer + f6_2(CDbl(.Fields("April").Value))
                buffer = buffer + f6_2(CDbl(.Fields("May").Value))
                buffer = buffer + f6_2(CDbl(.Fields("June").Value))
                buffer = buffer + f6_2(CDbl(.Fields("July").Value))
                buffer = buffer + f6_2(CDbl(.Fields("August").Value))
                buffer = buffer + f6_2(CDbl(.Fields("September").Value))
                buffer = buffer + f6_2(CDbl(.Fields("October").Value))
                buffer = buffer + f6_2(CDbl(.Fields("November").Value))
                buffer = buffer + f6_2(CDbl(.Fields("December").Value))
                outFile.WriteLine(buffer + ControlChars.CrLf)
                .Index = "Field_order"
                .Seek("=", SWnamed, "PW|D")
                If .NoMatch Then
                    GoTo ErrorHandler
                End If

                buffer = f6_2(CDbl(.Fields("January").Value))
                buffer = buffer + f6_2(CDbl(.Fields("February").Value))
                buffer = buffer + f6_2(CDbl(.Fields("March").Value))
                buffer = buffer + f6_2(CDbl(.Fields("April").Value))
                buffer = buffer + f6_2(CDbl(.Fields("May").Value))
                buffer = buffer + f6_2(CDbl(.Fields("June").Value))
                buffer = buffer + f6_2(CDbl(.Fields("July").Value))
                buffer = buffer + f6_2(CDbl(.Fields("August").Value))
                buffer = buffer + f6_2(CDbl(.Fields("September").Value))
                buffer = buffer + f6_2(CDbl(.Fields("October").Value))
                buffer = buffer + f6_2(CDbl(.Fields("November").Value))
                buffer = buffer + f6_2(CDbl(.Fields("December").Value))
                outFile.WriteLine(buffer + ControlChars.CrLf)
                .Index = "Field_order"
                .Seek("=", SWnamed, "PW|W")
                If .NoMatch Then
                    GoTo ErrorHandler
                End If
                buffer = f6_2(CDbl(.Fields("January").Value))
                buffer = buffer + f6_2(CDbl(.Fields("February").Value))
                buffer = buffer + f6_2(CDbl(.Fields("March").Value))
                buffer = buffer + f6_2(CDbl(.Fields("April").Value))
                buffer = buffer + f6_2(CDbl(.Fields("May").Value))
                buffer = buffer + f6_2(CDbl(.Fields("June").Value))
                buffer = buffer + f6_2(CDbl(.Fields("July").Value))
                buffer = buffer + f6_2(CDbl(.Fields("August").Value))
                buffer = buffer + f6_2(CDbl(.Fields("September").Value))
                buffer = buffer + f6_2(CDbl(.Fields("October").Value))
                buffer = buffer + f6_2(CDbl(.Fields("November").Value))
                buffer = buffer + f6_2(CDbl(.Fields("December").Value))
                outFile.WriteLine(buffer + ControlChars.CrLf)

                .Index = "Field_order"
                .Seek("=", SWnamed, "DAYP")
                If .NoMatch Then
                    GoTo ErrorHandler
                End If
                buffer = f6_2(CDbl(.Fields("January").Value))
                buffer = buffer + f6_2(CDbl(.Fields("February").Value))
                buffer = buffer + f6_2(CDbl(.Fields("March").Value))
                buffer = buffer + f6_2(CDbl(.Fields("April").Value))
                buffer = buffer + f6_2(CDbl(.Fields("May").Value))
                buffer = buffer + f6_2(CDbl(.Fields("June").Value))
                buffer = buffer + f6_2(CDbl(.Fields("July").Value))
                buffer = buffer + f6_2(CDbl(.Fields("August").Value))
                buffer = buffer + f6_2(CDbl(.Fields("September").Value))
                buffer = buffer + f6_2(CDbl(.Fields("October").Value))
                buffer = buffer + f6_2(CDbl(.Fields("November").Value))
                buffer = buffer + f6_2(CDbl(.Fields("December").Value))
                outFile.WriteLine(buffer + ControlChars.CrLf)

                .Index = "Field_order"
                ' This row is looked up by the fixed keys MISSING_LINE and ZERO_LINE rather than
                ' by station, so every station's file shares the same line at this position.
                .Seek("=", "MISSING_LINE", "ZERO_LINE")
                If .NoMatch Then
                    GoTo ErrorHandler
                End If
                buffer = f6_2(CDbl(.Fields("January").Value))
                buffer = buffer + f6_2(CDbl(.Fields("February").Value))
                buffer = buffer + f6_2(CDbl(.Fields("March").Value))
                buffer = buffer + f6_2(CDbl(.Fields("April").Value))
                buffer = buffer + f6_2(CDbl(.Fields("May").Value))
                buffer = buffer + f6_2(CDbl(.Fields("June").Value))
                buffer = buffer + f6_2(CDbl(.Fields("July").Value))
                buffer = buffer + f6_2(CDbl(.Fields("August").Value))
                buffer = buffer + f6_2(CDbl(.Fields("September").Value))
                buffer = buffer + f6_2(CDbl(.Fields("October").Value))
                buffer = buffer + f6_2(CDbl(.Fields("November").Value))
                buffer = buffer + f6_2(CDbl(.Fields("December").Value))
                outFile.WriteLine(buffer + ControlChars.CrLf)
                ' This value is replaced at once by the RAD line below, so it is never written.
                buffer = " "
                .Index = "Field_order"
                .Seek("=", SWnamed, "RAD")
                If .NoMatch Then
                    GoTo ErrorHandler
                End If
                buffer = f6_2(CDbl(.Fields("January").Value))
                buffer = buffer + f6_2(CDbl(.Fields("February").Value))
                buffer = buffer + f6_2(CDbl(.Fields("March").Value))
                buffer = buffer + f6_2(CDbl(.Fields("April").Value))
                buffer = buffer + f6_2(CDbl(.Fields("May").Value))
                buffer = buffer + f6_2(CDbl(.Fields("June").Value))
                buffer = buffer + f6_2(CDbl(.Fields("July").Value))
                buffer = buffer + f6_2(CDbl(.Fields("August").Value))
                buffer = buffer + f6_2(CDbl(.Fields("September").Value))
                buffer = buffer + f6_2(CDbl(.Fields("October").Value))
                buffer = buffer + f6_2(CDbl(.Fields("November").Value))
                buffer = buffer + f6_2(CDbl(.Fields("December").Value))
                outFile.WriteLine(buffer + ControlChars.CrLf)
                .Index = "Field_order"
                .Seek("=", SWnamed, "RHUM")
                If .NoMatch Then
                    GoTo ErrorHandler
                End If
                buffer = f6_2(CDbl(.Fields("January").Value))
                buffer = buffer + f6_2(CDbl(.Fields("February").Value))
                buffer = buffer + f6_2(CDbl(.Fields("March").Value))
                buffer = buffer + f6_2(CDbl(.Fields("April").Value))
                buffer = buffer + f6_2(CDbl(.Fields("May").Value))
                buffer = buffer + f6_2(CDbl(.Fields("June").Value))
                buffer = buffer + f6_2(CDbl(.Fields("July").Value))
                buffer = buffer + f6_2(CDbl(.Fields("August").Value))
                buffer = buffer + f6_2(CDbl(.Fields("September").Value))
                buffer = buffer + f6_2(CDbl(.Fields("October").Value))
                buffer = buffer + f6_2(CDbl(.Fields("November").Value))
                buffer = buffer + f6_2(CDbl(.Fields("December").Value))
                outFile.WriteLine(buffer + ControlChars.CrLf)

                ' A final empty line ends the file after RHUM.
                buffer = ""
                outFile.WriteLine(buffer)

                outFile.Close()

            End If
        End With

        Exit Sub
ErrorHandler:
        If outFile IsNot Nothing Then outFile.Close()
        Err.Clear()

    End Sub

    ''' <summary>
    ''' Writes every dly_temp row, in date order, to Ep3456.wh1 in WPath. Each line joins
    ''' fixed-width year, month, day and seven weather values, which is the file that WrightSite
    ''' names in EPIC.SIT.
    ''' </summary>
    Sub WriteDirtyFile()
        Dim outYer As String = ""
        Dim outMon As String = ""
        Dim outDay As String = ""
        Dim outSrad As String = ""
        Dim outTmax As String = ""
        Dim outTmin As String = ""
        Dim outPrecip As String = ""
        Dim outRhum As String = ""
        Dim outWind As String = ""
        Dim outCO2 As String = ""

        Dim Y1 As Integer
        Dim d1 As Integer
        Dim m1 As Integer
        Dim CO2Val As Double

        On Error GoTo ErrorHandler
        DlyTbl = MyDatabase.OpenRecordset("dly_temp")
        Dim outFile As TextWriter
        ' CreateText overwrites any earlier Ep3456.wh1, so rows from a previous run are not kept.
        outFile = File.CreateText(WPath & "Ep3456.wh1")
        With DlyTbl
            .Index = "date"
            .MoveFirst()

            While .EOF = False
                ' get the file ready to save outy
                Y1 = .Fields("Year").Value
                d1 = .Fields("Day").Value
                m1 = .Fields("Month").Value
                ' The year uses the f6x_0 formatter and month and day use f4x_0, so the date
                ' fields keep the layout read elsewhere: year 1-6, month 7-10, day 11-14.
                outYer = f6x_0(Y1)
                outMon = f4x_0(m1)
                outDay = f4x_0(d1)
                outSrad = f6_1(Val(.Fields("SRAD").Value))
                outTmax = f6_2(Val(.Fields("Tmax").Value))
                outTmin = f6_2(Val(.Fields("Tmin").Value))
                outPrecip = f6_2(Val(.Fields("precip").Value))
                ' These three line force the file being formated to 6
                ' the correct way it save the data.
                ' Have not figured out why it mite be a dll problem
                ' This fixed is mite generate a snowball problem.
                '======================
                If Len((outPrecip)) > 6 Then
                    ' Text longer than 6 characters keeps only its first 6. Shorter text is padded
                    ' on the left with spaces until it is 6 long, so "1.5" becomes "   1.5".
                    outPrecip = Mid((outPrecip), 1, 6)
                Else : If Len((outPrecip)) < 6 Then
                        For X As Integer = 1 To 6
                            outPrecip = " " & outPrecip
                            If Len(outPrecip) = 6 Then
                                Exit For
                            End If
                        Next X
                    End If
                End If

                outRhum = f6_2(Val(.Fields("RHUM").Value))
                outWind = f6_2(Val(.Fields("wind").Value))
                CO2Val = Val(.Fields("CO2").Value)
                Dim CO2Text As String
                ' The length of CO2Val as text decides how far to round before formatting.
                CO2Text = CO2Val
                X = Len(CO2Text)

                CO2Val = Val(.Fields("CO2").Value)
                ' The value is rounded in steps of 2, then 1, then 0 decimals, stopping as soon as
                ' its text fits in 6 characters. For example, 380.1234 is 8 characters long and
                ' becomes 380.12 at the first step, which fits.
                If X > 6 Then
                    ' it is to long, round it to 2 places
                    CO2Val = Math.Round(CO2Val, 2)
                    CO2Text = CO2Val
                    X = Len(CO2Text)
                End If
                If X > 6 Then
                    ' it is to long, round it to 1 place
                    CO2Val = Math.Round(CO2Val, 1)
                    CO2Text = CO2Val
                    X = Len(CO2Text)
                End If
                If X > 6 Then
                    ' it is to long, round it to a whole number
                    CO2Val = Math.Round(CO2Val, 0)
                    CO2Text = CO2Val
                    X = Len(CO2Text)
                End If
                ' f6_3 formats the CO2 value after any rounding above, and it becomes the last
                ' field on the line.
                outCO2 = f6_3(CO2Val)
                buffer = ""
                buffer = outYer & outMon & outDay & outSrad & outTmax & outTmin & outPrecip & outRhum & outWind & outCO2
                ' Write adds no line ending, so vbCrLf is appended by hand.
                outFile.Write(buffer & vbCrLf)
                .MoveNext()
            End While
            .Close()
        End With

        outFile.Close()
        Exit Sub
ErrorHandler:
        ' On any error, the writer is closed so Ep3456.wh1 is not left open, the error is cleared,
        ' and a message tells the user the import did not finish.
        If outFile IsNot Nothing Then outFile.Close()
        Err.Clear()

        ' After this message cmdContinue_Click still goes on to runWXGN, because the error is not
        ' passed back to it.
        MsgBox("The import climate operation has been Error out It did not complete the operation", vbInformation, "Message from:  WriteDirtyFile")
        Exit Sub
    End Sub

End Class

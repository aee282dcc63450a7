' Builds the input files for updating one weather station. Picking a station in cboSW loads that
' station's existing .dly file into the dly_temp table and writes the monthly statistics file
' Wth1.DAT and the monthly wind file WindA.DAT. cmdGetDly then merges a user-chosen .dly file into
' dly_temp by date and writes EPIC.SIT and the daily file Ep3456.wh1. CmdContinue runs runWXGN,
' waits for EPIC3050.DLY to appear, and hands it to ReadWxgnFile and Writeflatfile. The steps must
' run in that order, because each one relies on shared variables set by the one before: SWnamed,
' NewWSX, WindSX, WSArray2, FYear and Numyear, plus the contents of dly_temp.
Imports System.IO

Public Class frmUpdateWS

    ''' <summary>
    ''' Lookup text of the station chosen in cboSW. It is the first Seek key for every station row
    ''' read by Write_Weather2Set and appears in the completion message, so
    ''' cboSW_SelectedIndexChanged must set it before either of those runs.
    ''' </summary>
    Dim SWnamed As String
    ''' <summary>
    ''' Both action buttons start hidden, so the user has to pick a station before any DLY import or
    ''' WXGN run is offered. The combo is filled in the order of the "Lookup" index.
    ''' </summary>
    Private Sub frmUpdateWS_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.CenterToScreen()
        cmdGetDly.Visible = False
        CmdContinue.Visible = False
        lbltile3.Text = ""
        lbltile1.Text = "Datebase to update Weather station is : " & vbCrLf & MDBPath
        lbltile2.Text = "Path to Weather station Dly : " & vbCrLf & DLYPath
        WSTable = DatabaseOut.OpenRecordset("WEATHER_LIST")
        cboSW.Items.Clear()
        With WSTable
            ' SW STATION LOOKUPS FROM WEATER_LIST
            .Index = "Lookup"
            .MoveFirst()
            ' SITENAME and StateX are read from the first record in Lookup order, before the loop.
            ' They do not come from the station the user later selects.
            SITENAME = .Fields("SITE_NAME").Value
            StateX = .Fields("STATE").Value
            Do While .EOF = False
                ' Items are trimmed because the selection handler compares Trim(Lookup) with
                ' cboSW.Text. If the padding were left in, no selected item would ever equal a
                ' trimmed field.
                cboSW.Items.Add(Trim(.Fields("Lookup").Value))
                .MoveNext()
            Loop
        End With
    End Sub

    Private Sub cboSW_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboSW.Enter
        ' Hiding the button on focus means it only becomes visible again once
        ' cboSW_SelectedIndexChanged has finished loading a station without error.
        cmdGetDly.Visible = False
    End Sub

    ''' <summary>
    ''' Writes WindA.DAT from the "Wind Data" table for the wind station WindSX. It collects 17
    ''' values per month (UAVM and D1 to D16) and writes them transposed, so that each output line
    ''' is one value across the twelve months.
    ''' </summary>
    Public Sub Write_WindSet()
        On Error GoTo eWrite_WindSet
        Exists = My.Computer.FileSystem.FileExists(WPath & "WindA.DAT")
        If Exists = True Then
            Dim delFile As New System.IO.FileInfo(WPath & "WindA.DAT")
            delFile.Delete()
        End If

        MyTable = DatabaseOut.OpenRecordset("Wind Data")
        Dim filenum As TextWriter
        filenum = System.IO.File.CreateText(WPath & "WindA.DAT")
        ' The array is Static, so it keeps its contents between calls. The clearing loop below is
        ' what stops a previous station's wind values from appearing in this station's file.
        Static Monthly(12, 23) As String
        Dim j, k, I As Integer
        With MyTable
            '--------------------------------------------------------------------------------
            buffer = ""
            buffer = "1  WeatherImport"
            filenum.WriteLine(buffer)
            buffer = "  " & Now
            filenum.WriteLine(buffer)
            '--------------------------------------------------------------------------------
            For j = 1 To 12
                For k = 1 To 23
                    Monthly(j, k) = ""
                Next
            Next
            ' The "By_month" index is keyed on wind station and month number. Each pass looks up
            ' one month, j = 1 to 12, for WindSX.
            For j = 1 To 12
                .Index = "By_month"
                ' The NoMatch check below guards against a failed Seek. A month with no row for
                ' WindSX leaves its cells empty, and that month's column is then absent from every
                ' output line.
                .Seek("=", WindSX, j)
                ' The Month field is checked again after the Seek, so a cell is filled only when
                ' the row found really is month j.
                If Not .NoMatch AndAlso .Fields("Month").Value = j Then
                    Monthly(j, 1) = f6_2(.Fields("UAVM").Value)
                    Monthly(j, 2) = f6_2(.Fields("D1").Value)
                    Monthly(j, 3) = f6_2(.Fields("D2").Value)
                    Monthly(j, 4) = f6_2(.Fields("D3").Value)
                    Monthly(j, 5) = f6_2(.Fields("D4").Value)
                    Monthly(j, 6) = f6_2(.Fields("D5").Value)
                    Monthly(j, 7) = f6_2(.Fields("D6").Value)
                    Monthly(j, 8) = f6_2(.Fields("D7").Value)
                    Monthly(j, 9) = f6_2(.Fields("D8").Value)
                    Monthly(j, 10) = f6_2(.Fields("D9").Value)
                    Monthly(j, 11) = f6_2(.Fields("D10").Value)
                    Monthly(j, 12) = f6_2(.Fields("D11").Value)
                    Monthly(j, 13) = f6_2(.Fields("D12").Value)
                    Monthly(j, 14) = f6_2(.Fields("D13").Value)
                    Monthly(j, 15) = f6_2(.Fields("D14").Value)
                    Monthly(j, 16) = f6_2(.Fields("D15").Value)
                    Monthly(j, 17) = f6_2(.Fields("D16").Value)
                End If
            Next

            For I = 1 To 17
                buffer = Monthly(1, I)
                buffer = buffer & Monthly(2, I)
                buffer = buffer & Monthly(3, I)
                buffer = buffer & Monthly(4, I)
                buffer = buffer & Monthly(5, I)
                buffer = buffer & Monthly(6, I)
                buffer = buffer & Monthly(7, I)
                buffer = buffer & Monthly(8, I)
                buffer = buffer & Monthly(9, I)
                buffer = buffer & Monthly(10, I)
                buffer = buffer & Monthly(11, I)
                buffer = buffer & Monthly(12, I)
                filenum.WriteLine(buffer)
            Next
            ' Writes the single empty line that closes the file after the 17 data rows.
            buffer = ""
            filenum.WriteLine(buffer)
            filenum.Close()
        End With
        Exit Sub
eWrite_WindSet:
        ' On any error the writer is closed, so the file keeps whatever lines were already
        ' written. The error is then cleared and no message is shown.
        If filenum IsNot Nothing Then filenum.Close()
        Err.Clear()

    End Sub
    ''' <summary>
    ''' Writes Wth1.DAT: two header lines, then 13 rows of twelve monthly values from WEATHER_DATA,
    ''' looked up by station name and element code on the "Field_order" index. The order of the
    ''' Seeks below fixes the order of the rows in the file.
    ''' </summary>
    Public Sub Write_Weather2Set()
        On Error GoTo eWrite_Weather2Setl
        Exists = My.Computer.FileSystem.FileExists(WPath & "Wth1.DAT")
        If Exists = True Then
            Dim delFile As New System.IO.FileInfo(WPath & "Wth1.DAT")
            delFile.Delete()
        End If


        MyTable = DatabaseOut.OpenRecordset("WEATHER_DATA")
        Dim filenum As TextWriter
        filenum = System.IO.File.CreateText(WPath & "Wth1.DAT")
        Static Monthly(12, 23) As String
        Dim j, k As Integer
        With MyTable
            buffer = ""
            buffer = "1  WeatherImport"
            filenum.WriteLine(buffer)
            buffer = "  " & Now
            filenum.WriteLine(buffer)
            For j = 0 To 12
                For k = 1 To 23
                    Monthly(j, k) = ""
                Next
            Next
            '  "Field_order", "element", "Temp", "January", "February", "March", "April", "May", "June", "July", "August", "September", "October", "November", "December"
            '------------------------TMX--------------------------------
            .Index = "Field_order"
            ' The first key is the trimmed lookup text from cboSW, so WEATHER_DATA rows must use
            ' that same text to be found.
            .Seek("=", SWnamed, "TMX")
            ' A missing element jumps straight to the handler. The file is closed there and keeps
            ' only the rows written before the missing one, and the caller gets no error.
            If .NoMatch = True Then GoTo eWrite_Weather2Setl
            buffer = f6_2(.Fields("January").Value)
            buffer = buffer & f6_2(.Fields("February").Value)
            buffer = buffer & f6_2(.Fields("March").Value)
            buffer = buffer & f6_2(.Fields("April").Value)
            buffer = buffer & f6_2(.Fields("May").Value)
            buffer = buffer & f6_2(.Fields("June").Value)
            buffer = buffer & f6_2(.Fields("July").Value)
            buffer = buffer & f6_2(.Fields("August").Value)
            buffer = buffer & f6_2(.Fields("September").Value)
            buffer = buffer & f6_2(.Fields("October").Value)
            buffer = buffer & f6_2(.Fields("November").Value)
            buffer = buffer & f6_2(.Fields("December").Value)
            ' Appending vbCrLf inside WriteLine adds an extra empty line after every data row, so
            ' data rows and blank lines alternate.
            filenum.WriteLine(buffer & vbCrLf)
            '----------------------------TMN---------------------------------------------
            .Index = "Field_order"
            .Seek("=", SWnamed, "TMN")
            If .NoMatch = True Then GoTo eWrite_Weather2Setl
            buffer = f6_2(.Fields("January").Value)
            buffer = buffer & f6_2(.Fields("February").Value)
            buffer = buffer & f6_2(.Fields("March").Value)
            buffer = buffer & f6_2(.Fields("April").Value)
            buffer = buffer & f6_2(.Fields("May").Value)
            buffer = buffer & f6_2(.Fields("June").Value)
            buffer = buffer & f6_2(.Fields("July").Value)
            buffer = buffer & f6_2(.Fields("August").Value)
            buffer = buffer & f6_2(.Fields("September").Value)
            buffer = buffer & f6_2(.Fields("October").Value)
            buffer = buffer & f6_2(.Fields("November").Value)
            buffer = buffer & f6_2(.Fields("December").Value)
            filenum.WriteLine(buffer & vbCrLf)
            '-----------------------------------SDMX-----------------------------------
            .Index = "Field_order"
            .Seek("=", SWnamed, "SDMX")
            If .NoMatch = True Then GoTo eWrite_Weather2Setl
            buffer = f6_2(.Fields("January").Value)
            buffer = buffer & f6_2(.Fields("February").Value)
            buffer = buffer & f6_2(.Fields("March").Value)
            buffer = buffer & f6_2(.Fields("April").Value)
            buffer = buffer & f6_2(.Fields("May").Value)
            buffer = buffer & f6_2(.Fields("June").Value)
            buffer = buffer & f6_2(.Fields("July").Value)
            buffer = buffer & f6_2(.Fields("August").Value)
            buffer = buffer & f6_2(.Fields("September").Value)
            buffer = buffer & f6_2(.Fields("October").Value)
            buffer = buffer & f6_2(.Fields("November").Value)
            buffer = buffer & f6_2(.Fields("December").Value)
            filenum.WriteLine(buffer & vbCrLf)
            '--------------------------------------SDMN ----------------------------------
            .Index = "Field_order"
            .Seek("=", SWnamed, "SDMN")
            If .NoMatch = True Then GoTo eWrite_Weather2Setl
            buffer = f6_2(.Fields("January").Value)
            buffer = buffer & f6_2(.Fields("February").Value)
            buffer = buffer & f6_2(.Fields("March").Value)
            buffer = buffer & f6_2(.Fields("April").Value)
            buffer = buffer & f6_2(.Fields("May").Value)
            buffer = buffer & f6_2(.Fields("June").Value)
            buffer = buffer & f6_2(.Fields("July").Value)
            buffer = buffer & f6_2(.Fields("August").Value)
            buffer = buffer & f6_2(.Fields("September").Value)
            buffer = buffer & f6_2(.Fields("October").Value)
            buffer = buffer & f6_2(.Fields("November").Value)
            buffer = buffer & f6_2(.Fields("December").Value)
            filenum.WriteLine(buffer & vbCrLf)
            '------------------------------------PRCP----------------------------------
            .Index = "Field_order"
            .Seek("=", SWnamed, "PRCP")
            If .NoMatch = True Then GoTo eWrite_Weather2Setl
            buffer = f6_2(.Fields("January").Value)
            buffer = buffer & f6_2(.Fields("February").Value)
            buffer = buffer & f6_2(.Fields("March").Value)
            buffer = buffer & f6_2(.Fields("April").Value)
            buffer = buffer & f6_2(.Fields("May").Value)
            buffer = buffer & f6_2(.Fields("June").Value)
            buffer = buffer & f6_2(.Fields("July").Value)
            buffer = buffer & f6_2(.Fields("August").Value)
            buffer = buffer & f6_2(.Fields("September").Value)
            buffer = buffer & f6_2(.Fields("October").Value)
            buffer = buffer & f6_2(.Fields("November").Value)
            buffer = buffer & f6_2(.Fields("December").Value)
            filenum.WriteLine(buffer & vbCrLf)
            '----------------------------------SDRF----------------------------
            .Index = "Field_order"
            .Seek("=", SWnamed, "SDRF")
            If .NoMatch = True Then GoTo eWrite_Weather2Setl
            buffer = f6_2(.Fields("January").Value)
            buffer = buffer & f6_2(.Fields("February").Value)
            buffer = buffer & f6_2(.Fields("March").Value)
            buffer = buffer & f6_2(.Fields("April").Value)
            buffer = buffer & f6_2(.Fields("May").Value)
            buffer = buffer & f6_2(.Fields("June").Value)
            buffer = buffer & f6_2(.Fields("July").Value)
            buffer = buffer & f6_2(.Fields("August").Value)
            buffer = buffer & f6_2(.Fields("September").Value)
            buffer = buffer & f6_2(.Fields("October").Value)
            buffer = buffer & f6_2(.Fields("November").Value)
            buffer = buffer & f6_2(.Fields("December").Value)
            filenum.WriteLine(buffer & vbCrLf)
            '-----------------------------------SKRF--------------------------------
            .Index = "Field_order"
            .Seek("=", SWnamed, "SKRF")
            If .NoMatch = True Then GoTo eWrite_Weather2Setl
            buffer = f6_2(.Fields("January").Value)
            buffer = buffer & f6_2(.Fields("February").Value)
            buffer = buffer & f6_2(.Fields("March").Value)
            buffer = buffer & f6_2(.Fields("April").Value)
            buffer = buffer & f6_2(.Fields("May").Value)
            buffer = buffer & f6_2(.Fields("June").Value)
            buffer = buffer & f6_2(.Fields("July").Value)
            buffer = buffer & f6_2(.Fields("August").Value)
            buffer = buffer & f6_2(.Fields("September").Value)
            buffer = buffer & f6_2(.Fields("October").Value)
            buffer = buffer & f6_2(.Fields("November").Value)
            buffer = buffer & f6_2(.Fields("December").Value)
            filenum.WriteLine(buffer & vbCrLf)
            '------------------------------------------PW|D-----------------------------------
            .Index = "Field_order"
            .Seek("=", SWnamed, "PW|D")
            If .NoMatch = True Then GoTo eWrite_Weather2Setl
            buffer = f6_2(.Fields("January").Value)
            buffer = buffer & f6_2(.Fields("February").Value)
            buffer = buffer & f6_2(.Fields("March").Value)
            buffer = buffer & f6_2(.Fields("April").Value)
            buffer = buffer & f6_2(.Fields("May").Value)
            buffer = buffer & f6_2(.Fields("June").Value)
            buffer = buffer & f6_2(.Fields("July").Value)
            buffer = buffer & f6_2(.Fields("August").Value)
            buffer = buffer & f6_2(.Fields("September").Value)
            buffer = buffer & f6_2(.Fields("October").Value)
            buffer = buffer & f6_2(.Fields("November").Value)
            buffer = buffer & f6_2(.Fields("December").Value)
            filenum.WriteLine(buffer & vbCrLf)
            '--------------------------------PW|W---------------
            .Index = "Field_order"
            .Seek("=", SWnamed, "PW|W")
            If .NoMatch = True Then GoTo eWrite_Weather2Setl
            buffer = f6_2(.Fields("January").Value)
            buffer = buffer & f6_2(.Fields("February").Value)
            buffer = buffer & f6_2(.Fields("March").Value)
            buffer = buffer & f6_2(.Fields("April").Value)
            buffer = buffer & f6_2(.Fields("May").Value)
            buffer = buffer & f6_2(.Fields("June").Value)
            buffer = buffer & f6_2(.Fields("July").Value)
            buffer = buffer & f6_2(.Fields("August").Value)
            buffer = buffer & f6_2(.Fields("September").Value)
            buffer = buffer & f6_2(.Fields("October").Value)
            buffer = buffer & f6_2(.Fields("November").Value)
            buffer = buffer & f6_2(.Fields("December").Value)
            filenum.WriteLine(buffer & vbCrLf)
            '--------------------------------------------DAYP-----------------
            .Index = "Field_order"
            .Seek("=", SWnamed, "DAYP")
            If .NoMatch = True Then GoTo eWrite_Weather2Setl
            buffer = f6_2(.Fields("January").Value)
            buffer = buffer & f6_2(.Fields("February").Value)
            buffer = buffer & f6_2(.Fields("March").Value)
            buffer = buffer & f6_2(.Fields("April").Value)
            buffer = buffer & f6_2(.Fields("May").Value)
            buffer = buffer & f6_2(.Fields("June").Value)
            buffer = buffer & f6_2(.Fields("July").Value)
            buffer = buffer & f6_2(.Fields("August").Value)
            buffer = buffer & f6_2(.Fields("September").Value)
            buffer = buffer & f6_2(.Fields("October").Value)
            buffer = buffer & f6_2(.Fields("November").Value)
            buffer = buffer & f6_2(.Fields("December").Value)
            filenum.WriteLine(buffer & vbCrLf)
            '--------------------------------------------MISSING LINE-----------------
            .Index = "Field_order"
            ' This Seek uses fixed keys instead of SWnamed, so every station gets the same
            ' MISSING_LINE/ZERO_LINE row between DAYP and RAD. That row must exist in
            ' WEATHER_DATA, or the file stops here.
            .Seek("=", "MISSING_LINE", "ZERO_LINE")

            If .NoMatch = True Then GoTo eWrite_Weather2Setl
            buffer = f6_2(.Fields("January").Value)
            buffer = buffer & f6_2(.Fields("February").Value)
            buffer = buffer & f6_2(.Fields("March").Value)
            buffer = buffer & f6_2(.Fields("April").Value)
            buffer = buffer & f6_2(.Fields("May").Value)
            buffer = buffer & f6_2(.Fields("June").Value)
            buffer = buffer & f6_2(.Fields("July").Value)
            buffer = buffer & f6_2(.Fields("August").Value)
            buffer = buffer & f6_2(.Fields("September").Value)
            buffer = buffer & f6_2(.Fields("October").Value)
            buffer = buffer & f6_2(.Fields("November").Value)
            buffer = buffer & f6_2(.Fields("December").Value)
            filenum.WriteLine(buffer & vbCrLf)
            buffer = " "
            '----------------------------------------------rad----------------------------------
            .Index = "Field_order"
            .Seek("=", SWnamed, "RAD")
            If .NoMatch = True Then GoTo eWrite_Weather2Setl
            buffer = f6_2(.Fields("January").Value)
            buffer = buffer & f6_2(.Fields("February").Value)
            buffer = buffer & f6_2(.Fields("March").Value)
            buffer = buffer & f6_2(.Fields("April").Value)
            buffer = buffer & f6_2(.Fields("May").Value)
            buffer = buffer & f6_2(.Fields("June").Value)
            buffer = buffer & f6_2(.Fields("July").Value)
            buffer = buffer & f6_2(.Fields("August").Value)
            buffer = buffer & f6_2(.Fields("September").Value)
            buffer = buffer & f6_2(.Fields("October").Value)
            buffer = buffer & f6_2(.Fields("November").Value)
            buffer = buffer & f6_2(.Fields("December").Value)

            filenum.WriteLine(buffer & vbCrLf)
            '------------------------------------------RHUM------------------------------
            .Index = "Field_order"
            .Seek("=", SWnamed, "RHUM")
            If .NoMatch = True Then GoTo eWrite_Weather2Setl
            buffer = f6_2(.Fields("January").Value)
            buffer = buffer & f6_2(.Fields("February").Value)
            buffer = buffer & f6_2(.Fields("March").Value)
            buffer = buffer & f6_2(.Fields("April").Value)
            buffer = buffer & f6_2(.Fields("May").Value)
            buffer = buffer & f6_2(.Fields("June").Value)
            buffer = buffer & f6_2(.Fields("July").Value)
            buffer = buffer & f6_2(.Fields("August").Value)
            buffer = buffer & f6_2(.Fields("September").Value)
            buffer = buffer & f6_2(.Fields("October").Value)
            buffer = buffer & f6_2(.Fields("November").Value)
            buffer = buffer & f6_2(.Fields("December").Value)
            filenum.WriteLine(buffer & vbCrLf)
            buffer = ""
            ' Writes one more empty line after the final RHUM row and its own trailing blank line.
            filenum.WriteLine(buffer)
            filenum.Close()

        End With
        Exit Sub
eWrite_Weather2Setl:
        ' Same cleanup as in Write_WindSet: the partial file is closed and the error is cleared
        ' silently.
        If filenum IsNot Nothing Then filenum.Close()
        Err.Clear()
    End Sub

    ''' <summary>
    ''' Merges a user-chosen .dly file into dly_temp, which already holds the selected station's own
    ''' data. It then derives the first year and the year count, and writes EPIC.SIT and Ep3456.wh1
    ''' for the WXGN step.
    ''' </summary>
    Private Sub cmdGetDly_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGetDly.Click

        On Error GoTo cmdGetDly_ClickErr

        importfilename = ""
        OpenFileDialog1.FileName = ""
        OpenFileDialog1.InitialDirectory = ""
        OpenFileDialog1.Title = "Open a DLY file to make Weather staion from"
        OpenFileDialog1.Filter = "Weather Files (*.dly)|*.dly"
        OpenFileDialog1.ShowDialog()
        importfilename = OpenFileDialog1.FileName

        ' A cancelled dialog leaves FileName empty, which ends the click without changing
        ' anything.
        If importfilename = "" Then
            Exit Sub ':*** bypass this all
        End If


        lbltile3.Text = "DLY file selected to add to Weather staion : " & vbCrLf & importfilename
        fraWait1.Show()

        ' The form stays hidden while the wait form shows. Both the normal path and the error
        ' handler call Me.Show to bring it back.
        Me.Hide()
        DlyTbl = MyDatabase.OpenRecordset("dly_temp")
        Dim inputfile As StreamReader
        inputfile = File.OpenText(importfilename)

        With DlyTbl
            ' Peek returns -1 only at end of stream, so every line is processed, including a final
            ' line with no line ending.
            Do While inputfile.Peek() <> -1
                ' The columns are counted after trimming. Year is 1 to 4, month 5 to 8, day 9 to
                ' 12, then six-character fields from 13 for SRAD, tMax, tMin, precip, RHUM, wind
                ' and, optionally, CO2 at 49 to 54.
                buffer = Trim(inputfile.ReadLine())
                .Index = "date"
                ' The "date" index is keyed on year, month and day. Val turns blank or non-numeric
                ' text into 0 for the lookup, whereas the CInt calls below raise an error on such
                ' text, which sends control to the handler.
                .Seek("=", Val(Mid$(buffer, 1, 4)), Val(Mid$(buffer, 5, 4)), Val(Mid$(buffer, 9, 4)))

                ' A date not yet in dly_temp is added. A date already present is overwritten, so
                ' for overlapping days the chosen file's values replace those loaded from the
                ' station's own .dly.
                If .NoMatch = True Then

                    .AddNew()
                    .Fields("year").Value = CInt(Mid$(buffer, 1, 4))
                    .Fields("Month").Value = CInt(Mid$(buffer, 5, 4))
                    .Fields("Day").Value = CInt(Mid$(buffer, 9, 4))
                    .Fields("SRAD").Value = Val(Trim(Mid$(buffer, 13, 6)))
                    .Fields("tMax").Value = Val(Trim(Mid$(buffer, 19, 6)))
                    .Fields("tMin").Value = Val(Trim(Mid$(buffer, 25, 6)))
                    .Fields("precip").Value = Val(Trim(Mid$(buffer, 31, 6)))
                    .Fields("RHUM").Value = Val(Trim(Mid$(buffer, 37, 6)))
                    .Fields("wind").Value = Val(Trim(Mid$(buffer, 43, 6)))
                    ' CO2 is read only when the trimmed line is longer than 50 characters. Shorter
                    ' lines, including those of exactly 49 or 50 characters, store 0, which
                    ' WriteDirtyFile later treats as having no CO2 value.
                    If Len(buffer) > 50 Then
                        .Fields("CO2").Value = Val(Trim(Mid$(buffer, 49, 6)))
                    Else
                        .Fields("CO2").Value = 0
                    End If
                    .Update(1)
                Else
                    .Edit()
                    .Fields("year").Value = CInt(Mid$(buffer, 1, 4))
                    .Fields("Month").Value = CInt(Mid$(buffer, 5, 4))
                    .Fields("Day").Value = CInt(Mid$(buffer, 9, 4))
                    .Fields("SRAD").Value = Val(Trim(Mid$(buffer, 13, 6)))
                    .Fields("tMax").Value = Val(Trim(Mid$(buffer, 19, 6)))
                    .Fields("tMin").Value = Val(Trim(Mid$(buffer, 25, 6)))
                    .Fields("precip").Value = Val(Trim(Mid$(buffer, 31, 6)))
                    .Fields("RHUM").Value = Val(Trim(Mid$(buffer, 37, 6)))
                    .Fields("wind").Value = Val(Trim(Mid$(buffer, 43, 6)))
                    If Len(buffer) > 50 Then
                        .Fields("CO2").Value = Val(Trim(Mid$(buffer, 49, 6)))
                    Else
                        .Fields("CO2").Value = 0
                    End If
                    .Update(1)
                End If
            Loop
        End With

        inputfile.Close()
        DlyTbl.Close()

        fraWait1.Refresh()

        ' The table is reopened so that the first and last records can be read in "date" order
        ' after the merge.
        DlyTbl = MyDatabase.OpenRecordset("dly_temp")

        With DlyTbl
            '-------------------------------------------
            ' get start and last year
            '-------------------------------------------
            .Index = "date"
            .MoveFirst()

            ' In "date" order the first record holds the earliest year and the last record holds
            ' the latest year.
            FYear = .Fields("year").Value
            .MoveLast()

            LYear = .Fields("year").Value

        End With
        ' The year span is inclusive. For example, FYear 1990 and LYear 2019 give Numyear = 2019 -
        ' 1990 + 1 = 30.
        Numyear = LYear - FYear + 1

        frmSave.Refresh()
        wait(100)
        ' WrightSite must run after FYear and Numyear are set, because it writes both into
        ' EPIC.SIT. WriteDirtyFile then writes the merged dly_temp rows to the file named in
        ' EPIC.SIT.
        WrightSite()
        WriteDirtyFile()
        fraWait1.Close()
        Me.Show()
        ' Only a completed merge reveals CmdContinue. cmdGetDly is hidden so that the same merge
        ' cannot be started twice from this state.
        CmdContinue.Visible = True
        cmdGetDly.Visible = False
        Exit Sub
cmdGetDly_ClickErr:
        ' The reader may still be open if the error came during the read loop, so it is closed
        ' before the form is shown again.
        If inputfile IsNot Nothing Then inputfile.Close()
        fraWait1.Close()

        Me.Show()
        MsgBox("The make new Weather station operation has been Error out It did not complete the operation", MsgBoxStyle.Information, "Message from:  Wxpm cndContinue")
        Err.Clear()
    End Sub

    ''' <summary>
    ''' Runs the WXGN step and polls for its output file, EPIC3050.DLY. When the file appears, it
    ''' passes the file to ReadWxgnFile and Writeflatfile, then resets the form for another station.
    ''' </summary>
    Private Sub CmdContinue_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdContinue.Click
        On Error GoTo eCmdcontinue
        frmSave.Show()
        ' Any old EPIC3050.DLY is deleted first, so the existence check below can only succeed on
        ' a file produced by this run of runWXGN.
        Exists = My.Computer.FileSystem.FileExists(WPath & "EPIC3050.DLY")
        If Exists = True Then
            Dim delFile1 As New System.IO.FileInfo(WPath & "EPIC3050.DLY")
            delFile1.Delete()
        End If
        runWXGN()
        Dim count As Integer
        count = 0
waitbuild1:
        Exists = My.Computer.FileSystem.FileExists(WPath & "EPIC3050.DLY")
        If Exists = True Then GoTo nebuildone
        count = count + 1
        ' Each miss increases count. Misses 1 to 5 wait and then check again, and the sixth miss
        ' reports failure. That makes six checks with five waits in between before giving up.
        Select Case count
            Case 1, 2, 3, 4, 5
                wait(300)
                wait(200)
            Case 6
                MsgBox(" Update Dly could not be build", MsgBoxStyle.Critical)
                frmSave.Close()
                Exit Sub
            Case Else
                GoTo nebuildone
        End Select
        GoTo waitbuild1

nebuildone:
        ' ReadWxgnFile is given the path through importfilename2, so this variable must be set
        ' before the call.
        importfilename2 = WPath & "EPIC3050.DLY"
        ReadWxgnFile()
        wait(300)
        wait(300)
        Writeflatfile()
        MsgBox(SWnamed & " Weather Station Add dly is completed")
        frmSave.Close()
        ' Hiding both buttons and clearing cboSW returns the form to its starting state, so the
        ' next station has to be selected again.
        cmdGetDly.Visible = False
        CmdContinue.Visible = False
        cboSW.Text = ""

        Exit Sub
eCmdcontinue:
        frmSave.Close()
        MsgBox(" Error in read Wxgn output File", MsgBoxStyle.Critical)
        Err.Clear()
        Exit Sub
    End Sub

    ''' <summary>
    ''' Closes DatabaseOut and dbsDB before returning to fMain. After this, no recordset opened from
    ''' them on this form can be used.
    ''' </summary>
    Private Sub cmdBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBack.Click
        DatabaseOut.Close()
        dbsDB.Close()  'data base for screen comanads
        Me.Close()
        fMain.Show()
    End Sub

    ''' <summary>
    ''' Writes EPIC.SIT. It contains a title line, a timestamp, a blank line, a line of eight 4-wide
    ''' integers, a line of four 8-wide decimals from WSArray2, and the name of the daily weather
    ''' file.
    ''' </summary>
    Public Sub WrightSite()
        On Error GoTo eWrightsite
        Exists = My.Computer.FileSystem.FileExists(WPath & "EPIC.SIT")
        If Exists = True Then
            Dim delFile As New System.IO.FileInfo(WPath & "EPIC.SIT")
            delFile.Delete()
        End If
        Dim filenum As TextWriter
        filenum = System.IO.File.CreateText(WPath & "EPIC.SIT")

        buffer = "Wether"
        filenum.WriteLine(buffer)
        buffer = "  " & Now
        filenum.WriteLine(buffer)
        buffer = ""
        filenum.WriteLine(buffer)
        ' The first two integers are the year count and the first year from cmdGetDly_Click. The
        ' other six are fixed constants written unchanged for every station.
        buffer = myi4(Numyear)
        buffer = buffer & myi4(FYear)
        buffer = buffer & myi4(1)
        buffer = buffer & myi4(1)
        buffer = buffer & myi4(0)
        buffer = buffer & myi4(2345)
        buffer = buffer & myi4(0)
        buffer = buffer & myi4(0)
        filenum.WriteLine(buffer)
        ' WSArray2 was filled by cboSW_SelectedIndexChanged with latitude, longitude, the constant
        ' 1 and elevation, in that order. Each is written with f8_2.
        buffer = f8_2(WSArray2(1))
        buffer = buffer & f8_2(WSArray2(2))
        buffer = buffer & f8_2(WSArray2(3))
        buffer = buffer & f8_2(WSArray2(4))
        filenum.WriteLine(buffer)
        ' This line names Ep3456.wh1, the file that WriteDirtyFile writes next, so the two file
        ' names must stay in step.
        buffer = WSArray2(5)
        filenum.WriteLine(buffer)
        filenum.Close()
        Exit Sub
' Errors here are cleared without any message, so cmdGetDly_Click carries on to WriteDirtyFile
' even if EPIC.SIT was not written.
eWrightsite:
        Err.Clear()
    End Sub
    ''' <summary>
    ''' Writes every dly_temp row, in date order, to Ep3456.wh1 as one fixed-width line. Each line
    ''' holds year, month, day, radiation, max and min temperature, precipitation, humidity, wind
    ''' and, when it is not zero, CO2.
    ''' </summary>
    Public Sub WriteDirtyFile()
        On Error GoTo eOutpdirty
        Dim Yeari, Day, Month As String
        Dim Mmonth, MDay As String
        Dim MRHUM, Mprecip, Mrad, MTmax, MTmin, MCO2 As String

        Yeari = "" : Mmonth = "" : MDay = "" : Mrad = "" : Mprecip = "" : MTmax = "" : MTmin = "" : MRHUM = ""
        Dim yearx, dayx, monthx As Integer
        Dim filenum As TextWriter
        Dim WindX As String = ""
        Dim CO2 As String = ""

        DlyTbl = MyDatabase.OpenRecordset("dly_temp")
        ' File.CreateText overwrites any existing Ep3456.wh1, so the file holds only this run's
        ' rows.
        filenum = System.IO.File.CreateText(WPath & "Ep3456.wh1")
        Dim save1 As Integer
        With DlyTbl
            ' Using the "date" index makes the output chronological, whatever order the rows were
            ' added in.
            .Index = "date"
            .MoveFirst()

            Do While .EOF = False
                yearx = .Fields("Year").Value
                dayx = .Fields("Day").Value
                monthx = .Fields("Month").Value
                Yeari = f6x_0(yearx)
                Mmonth = f4x_0(monthx)
                MDay = f4x_0(dayx)
                Mrad = f6_1(Val(.Fields("SRAD").Value))
                MTmax = f6_2(Val(.Fields("Tmax").Value))
                MTmin = f6_2(Val(.Fields("Tmin").Value))
                Mprecip = f6_2(Val(.Fields("precip").Value))
                ' Precipitation is forced to exactly six characters. A longer result keeps its
                ' leftmost six characters, and a shorter one gets leading spaces. For example, a
                ' 4-character value gets two spaces in front.
                If Len(Mprecip) > 6 Then
                    Mprecip = Mid$(Mprecip, 1, 6)
                ElseIf Len(Mprecip) < 6 Then
                    ' Each pass adds one leading space and leaves the loop as soon as the length
                    ' reaches 6. Six passes are enough for any starting length below 6.
                    For save1 = 1 To 6
                        Mprecip = Space(1) & Mprecip
                        If Len(Mprecip) = 6 Then GoTo next1
                    Next save1
next1:
                End If
                MRHUM = f6_2(Val(.Fields("RHUM").Value))
                WindX = f6_2(Val(.Fields("wind").Value))
                CO2 = ""
                ' A CO2 value of 0, including the 0 stored for short input lines, leaves CO2
                ' empty, so that line ends after the wind field.
                If Val(.Fields("CO2").Value) <> 0 Then
                    Dim CO2Text As String
                    Dim X As Long
                    Dim CO2Val As Double

                    ' The value is rounded more coarsely until its text is at most six characters.
                    ' For example, 412.3456 has 8 characters, rounds to 412.35 with 6 characters
                    ' and stops there; f6_3 then formats 412.35.
                    CO2Text = Val(.Fields("CO2").Value)
                    X = Len(CO2Text)
                    CO2Val = Val(.Fields("CO2").Value)
                    If X > 6 Then
                        CO2Val = Math.Round(CO2Val, 2)
                        CO2Text = CO2Val
                        X = Len(CO2Text)
                    End If
                    If X > 6 Then
                        CO2Val = Math.Round(CO2Val, 1)
                        CO2Text = CO2Val
                        X = Len(CO2Text)
                    End If
                    If X > 6 Then
                        CO2Val = Math.Round(CO2Val, 0)
                        CO2Text = CO2Val
                        X = Len(CO2Text)
                    End If
                    CO2 = f6_3(CO2Val)
                End If
                buffer = ""
                ' The field order here fixes the column layout of the daily file that EPIC.SIT
                ' points to.
                buffer = Yeari & Mmonth & MDay & Mrad & MTmax & MTmin & Mprecip & MRHUM & WindX & CO2
                filenum.Write(buffer & vbCrLf)
                .MoveNext()

            Loop
            ' Closing the recordset is the last step of the normal path. The error handler neither
            ' closes it nor closes the writer.
            .Close()
            filenum.Close()
        End With
        Exit Sub
eOutpdirty:
        Err.Clear()
        MsgBox("The import climate operation has been Error out It did not complete the operation", MsgBoxStyle.Information, "Message from:  WriteDirtyFile")
    End Sub

    ''' <summary>
    ''' Selecting a station loads its metadata from WEATHER_LIST and its existing .dly file into an
    ''' emptied dly_temp. It then writes Wth1.DAT and WindA.DAT and reveals cmdGetDly, which is the
    ''' only place that makes the button visible.
    ''' </summary>
    Private Sub cboSW_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboSW.SelectedIndexChanged
        On Error GoTo ecboSW_SelectedIndexChanged
        ' ReDim discards the previous station's WSArray2 values before the new ones are filled in.
        ReDim WSArray2(24)
        SWnamed = cboSW.Text
        If SWnamed = "" Then Exit Sub
        WSTable = DatabaseOut.OpenRecordset("WEATHER_LIST")
        With WSTable
            .Index = "Lookup"
            .MoveFirst()
            ' The whole table is scanned without stopping at the first match. If two rows share a
            ' lookup value, the last one in index order supplies the values.
            Do While .EOF = False
                If Trim(.Fields("Lookup").Value) = SWnamed Then
                    NewWSX = .Fields("Station").Value
                    WindSX = .Fields("WIND_STATION").Value
                    WSArray2(1) = .Fields("LATITUDE").Value
                    WSArray2(2) = .Fields("LONGITUDE").Value
                    WSArray2(3) = 1
                    WSArray2(4) = .Fields("ELEVATION").Value
                    WSArray2(5) = "Ep3456.wh1"
                End If
                .MoveNext()
            Loop
        End With
        ' The station's .dly file is found by its Station code, NewWSX, inside DLYPath. If the
        ' file is missing, the button stays hidden and nothing is loaded.
        Exists = File.Exists(DLYPath & NewWSX & ".dly")

        If Exists = False Then
            MsgBox(DLYPath & NewWSX & ".dlywas not found for  " & SWnamed & " Weather Station  ", MsgBoxStyle.Critical)
            cmdGetDly.Visible = False
            Exit Sub
        End If
        '----------------------------------------------------------------------
        Exportfilename = DLYPath & NewWSX & ".dly"

        lbltile2.Text = "The .dly file to be update is : " & vbCrLf & Exportfilename
        '----------------------------------------------------------------------
        MyDatabase.Execute("delete from dly_temp")
        DlyTbl = MyDatabase.OpenRecordset("dly_temp")
        Dim inputfile As StreamReader
        inputfile = File.OpenText(Exportfilename)

        With DlyTbl

            Do While inputfile.Peek() <> -1
                buffer = Trim(inputfile.ReadLine())

                ' Every line is added without a Seek, which relies on the table having just been
                ' emptied. The column layout is the same as in cmdGetDly_Click.
                .AddNew()
                .Fields("year").Value = CInt(Mid$(buffer, 1, 4))
                .Fields("Month").Value = CInt(Mid$(buffer, 5, 4))
                .Fields("Day").Value = CInt(Mid$(buffer, 9, 4))
                .Fields("SRAD").Value = Val(Trim(Mid$(buffer, 13, 6)))
                .Fields("tMax").Value = Val(Trim(Mid$(buffer, 19, 6)))
                .Fields("tMin").Value = Val(Trim(Mid$(buffer, 25, 6)))
                .Fields("precip").Value = Val(Trim(Mid$(buffer, 31, 6)))
                .Fields("RHUM").Value = Val(Trim(Mid$(buffer, 37, 6)))
                .Fields("wind").Value = Val(Trim(Mid$(buffer, 43, 6)))
                If Len(buffer) > 50 Then
                    .Fields("CO2").Value = Val(Trim(Mid$(buffer, 49, 6)))
                Else
                    .Fields("CO2").Value = 0
                End If
                .Update(1)
            Loop
        End With
        inputfile.Close()
        DlyTbl.Close()
        ' Both writers depend on values set above: Write_Weather2Set on SWnamed and Write_WindSet
        ' on WindSX. Neither reports failure, so cmdGetDly is shown even if one of them stopped
        ' early.
        Write_Weather2Set()
        wait(300)
        Write_WindSet()

        cmdGetDly.Visible = True
        Exit Sub
ecboSW_SelectedIndexChanged:
        ' The reader is closed if the error happened while loading the .dly. The raw error text is
        ' then shown to the user.
        If inputfile IsNot Nothing Then inputfile.Close()
        MsgBox(Err.Description)
        Err.Clear()
    End Sub
End Class

''' <summary>
''' Drives a start-up form that prepares a working database and settings, then sends the user to the
''' weather-file tasks. Load copies a template Access database beside the program, reads or creates
''' a two-line units file, writes a launcher batch file, fills the active conversion rows of the
''' shared cv table and opens the working database through DAO. The import handlers empty the
''' dly_temp table and refill it, either from a tab-delimited text file or from two fixed-width
''' daily files, and use the table's date index to keep one record per year, month and day. The
''' three database handlers split a chosen .mdb path into folder and name and derive a daily-file
''' folder. They move to the next form only when IsPathOK can open that database. State passes
''' between forms through the Globle members, so Load must run before any handler that uses
''' MyDatabase or Myworkspace.
''' </summary>
Public Class fMain

    ''' <summary>
    ''' This re-centres the form each time it is activated, including when another form shows it
    ''' again.
    ''' </summary>
    Private Sub fMain_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Me.CenterToScreen()
    End Sub

    ''' <summary>
    ''' Order matters here: WPath must be set before any file is touched, the template copy must
    ''' finish before MyDatabase is opened on it, and Units.txt must be read before the radio
    ''' buttons and cv rows are set from Units and CvSw.
    ''' </summary>
    Private Sub fMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim buffer2 As String, buffer3 As String
        Me.CenterToScreen()
        Globle.WPath = My.Application.Info.DirectoryPath
        ' Every path below is built by plain concatenation, so WPath must end in the platform's
        ' path separator.
        Globle.WPath = Globle.WPath + IO.Path.DirectorySeparatorChar

        ' The working copy is deleted first because FileInfo.CopyTo without an overwrite flag
        ' throws when the target exists. Each start therefore begins from the untouched template
        ' in the Databases subfolder.
        Globle.Exists = System.IO.File.Exists(Globle.WPath & "Weatherimport.mdb")
        If Globle.Exists Then
            Dim fi4 As New System.IO.FileInfo(Globle.WPath & "Weatherimport.mdb")
            fi4.Delete()
        End If
        Dim fi As New System.IO.FileInfo(Globle.WPath & "Databases\Weatherimport.mdb")
        fi.CopyTo(Globle.WPath & "Weatherimport.mdb")
        ' Convert runs against the fresh copy before MyDatabase is opened on it at the end of
        ' Load.
        Convert()


        ' Units.txt holds two lines: the unit name and the CvSw switch. When the file is missing
        ' it is created as Metric with switch 2, the same pair that rdUnit1 writes.
        Globle.Exists = System.IO.File.Exists(Globle.WPath & "Units.txt")
        If Not Globle.Exists Then
            Dim MyFile As System.IO.StreamWriter
            MyFile = System.IO.File.CreateText(Globle.WPath & "Units.txt")
            Globle.Units = "Metric"
            MyFile.WriteLine(Globle.Units)
            Globle.CvSw = 2
            MyFile.WriteLine(Globle.CvSw)

            MyFile.Close()
        Else
            Dim MyFile As System.IO.StreamReader
            MyFile = System.IO.File.OpenText(Globle.WPath & "Units.txt")
            Globle.Units = MyFile.ReadLine
            Globle.CvSw = 2
            ' CInt raises an error on an empty or non-numeric second line, and Load has no handler
            ' for it.
            Globle.CvSw = CInt(MyFile.ReadLine)
            MyFile.Close()

        End If
        Globle.Exists = System.IO.File.Exists(Globle.WPath & "WXPM3020A.bat")
        ' buffer3 ends as START "" "WXPM3020.exe". The empty quoted pair is START's window title,
        ' which stops the quoted program name from being taken as the title.
        buffer2 = ChrW(34)
        buffer3 = "START"
        buffer3 = buffer3 & " "
        buffer3 = buffer3 & buffer2
        buffer3 = buffer3 & buffer2
        buffer3 = buffer3 & " "
        buffer3 = buffer3 & buffer2
        buffer3 = buffer3 & "WXPM3020.exe"
        buffer3 = buffer3 & buffer2
        Dim myFile1 As System.IO.StreamWriter
        ' The batch file is rewritten on every start, so its cd line always points at the current
        ' program folder.
        myFile1 = System.IO.File.CreateText(Globle.WPath & "WXPM3020A.bat")
        myFile1.WriteLine("cd " & Globle.WPath)
        myFile1.WriteLine(buffer3)
        myFile1.Close()
        ' Any Units value other than exactly Metric, including a blank first line, selects the
        ' second button.
        If Globle.Units = "Metric" Then
            rdUnit1.Checked = True
            rdUnit2.Checked = False
        Else
            rdUnit1.Checked = False
            rdUnit2.Checked = True
        End If
        ' cv row 0 columns 1 to 9 and row 3 columns 3 to 9 form the active set. Switch 1 fills
        ' them from rows 1 and 4, and switch 2 fills them from rows 2 and 5. Any other switch
        ' value leaves them as they were.
        If Globle.CvSw = 1 Then
            Globle.cv(0, 1) = Globle.cv(1, 1)
            Globle.cv(0, 2) = Globle.cv(1, 2)
            Globle.cv(0, 3) = Globle.cv(1, 3)
            Globle.cv(0, 4) = Globle.cv(1, 4)
            Globle.cv(0, 5) = Globle.cv(1, 5)
            Globle.cv(0, 6) = Globle.cv(1, 6)
            Globle.cv(0, 7) = Globle.cv(1, 7)
            Globle.cv(0, 8) = Globle.cv(1, 8)
            Globle.cv(0, 9) = Globle.cv(1, 9)
            Globle.cv(3, 3) = Globle.cv(4, 3)
            Globle.cv(3, 4) = Globle.cv(4, 4)
            Globle.cv(3, 5) = Globle.cv(4, 5)
            Globle.cv(3, 6) = Globle.cv(4, 6)
            Globle.cv(3, 7) = Globle.cv(4, 7)
            Globle.cv(3, 8) = Globle.cv(4, 8)
            Globle.cv(3, 9) = Globle.cv(4, 9)

        ElseIf Globle.CvSw = 2 Then
            Globle.cv(0, 1) = Globle.cv(2, 1)
            Globle.cv(0, 2) = Globle.cv(2, 2)
            Globle.cv(0, 3) = Globle.cv(2, 3)
            Globle.cv(0, 4) = Globle.cv(2, 4)
            Globle.cv(0, 5) = Globle.cv(2, 5)
            Globle.cv(0, 6) = Globle.cv(2, 6)
            Globle.cv(0, 7) = Globle.cv(2, 7)
            Globle.cv(0, 8) = Globle.cv(2, 8)
            Globle.cv(0, 9) = Globle.cv(2, 9)
            Globle.cv(3, 3) = Globle.cv(5, 3)
            Globle.cv(3, 4) = Globle.cv(5, 4)
            Globle.cv(3, 5) = Globle.cv(5, 5)
            Globle.cv(3, 6) = Globle.cv(5, 6)
            Globle.cv(3, 7) = Globle.cv(5, 7)
            Globle.cv(3, 8) = Globle.cv(5, 8)
            Globle.cv(3, 9) = Globle.cv(5, 9)
        End If
        ' Workspace 0 is the engine's default workspace. IsPathOK reuses this same Myworkspace to
        ' open a chosen database.
        Globle.Myworkspace = Globle.DAODBEngine_definst.Workspaces.Item(0)
        Globle.MyDatabase = Globle.Myworkspace.OpenDatabase(Globle.WPath + "Weatherimport.mdb")
    End Sub

    ''' <summary>
    ''' End stops the whole program at once, without raising form closing events for this form or
    ''' the others.
    ''' </summary>
    Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click

        End

    End Sub

    ''' <summary>
    ''' The form is hidden rather than closed so the next form can show it again, and the Activated
    ''' handler then re-centres it.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Hide()
        fDownLoad.Show()
    End Sub

    Private Sub cmdEditFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEditFile.Click
        frmEdit1.Show()
        Me.Hide()
    End Sub

    ''' <summary>
    ''' Clicking a checked button rewrites Units.txt and reloads the active cv rows, so the choice
    ''' survives a restart. This button pairs Metric with switch 2 and copies from rows 2 and 5, the
    ''' same as the Metric branch in Load.
    ''' </summary>
    Private Sub rdUnit1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdUnit1.Click
        If rdUnit1.Checked Then
            Dim MyFile As System.IO.StreamWriter
            MyFile = System.IO.File.CreateText(Globle.WPath & "Units.txt")
            Globle.Units = "Metric"
            MyFile.WriteLine(Globle.Units)
            Globle.CvSw = 2
            MyFile.WriteLine(Globle.CvSw)
            MyFile.Close()
            ' Clearing the other button keeps exactly one of the pair checked.
            rdUnit2.Checked = False
            Globle.cv(0, 1) = Globle.cv(2, 1)
            Globle.cv(0, 2) = Globle.cv(2, 2)
            Globle.cv(0, 3) = Globle.cv(2, 3)
            Globle.cv(0, 4) = Globle.cv(2, 4)
            Globle.cv(0, 5) = Globle.cv(2, 5)
            Globle.cv(0, 6) = Globle.cv(2, 6)
            Globle.cv(0, 7) = Globle.cv(2, 7)
            Globle.cv(0, 8) = Globle.cv(2, 8)
            Globle.cv(0, 9) = Globle.cv(2, 9)
            Globle.cv(3, 3) = Globle.cv(5, 3)
            Globle.cv(3, 4) = Globle.cv(5, 4)
            Globle.cv(3, 5) = Globle.cv(5, 5)
            Globle.cv(3, 6) = Globle.cv(5, 6)
            Globle.cv(3, 7) = Globle.cv(5, 7)
            Globle.cv(3, 8) = Globle.cv(5, 8)
            Globle.cv(3, 9) = Globle.cv(5, 9)
        End If
    End Sub

    ''' <summary>
    ''' This mirrors rdUnit1: English is stored with switch 1, and the active cv rows are copied
    ''' from rows 1 and 4.
    ''' </summary>
    Private Sub rdUnit2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdUnit2.Click
        If rdUnit2.Checked Then
            Dim MyFile As System.IO.StreamWriter
            MyFile = System.IO.File.CreateText(Globle.WPath & "Units.txt")
            Globle.Units = "English"
            MyFile.WriteLine(Globle.Units)
            Globle.CvSw = 1
            MyFile.WriteLine(Globle.CvSw)
            MyFile.Close()
            rdUnit1.Checked = False
            Globle.cv(0, 1) = Globle.cv(1, 1)
            Globle.cv(0, 2) = Globle.cv(1, 2)
            Globle.cv(0, 3) = Globle.cv(1, 3)
            Globle.cv(0, 4) = Globle.cv(1, 4)
            Globle.cv(0, 5) = Globle.cv(1, 5)
            Globle.cv(0, 6) = Globle.cv(1, 6)
            Globle.cv(0, 7) = Globle.cv(1, 7)
            Globle.cv(0, 8) = Globle.cv(1, 8)
            Globle.cv(0, 9) = Globle.cv(1, 9)
            Globle.cv(3, 3) = Globle.cv(4, 3)
            Globle.cv(3, 4) = Globle.cv(4, 4)
            Globle.cv(3, 5) = Globle.cv(4, 5)
            Globle.cv(3, 6) = Globle.cv(4, 6)
            Globle.cv(3, 7) = Globle.cv(4, 7)
            Globle.cv(3, 8) = Globle.cv(4, 8)
            Globle.cv(3, 9) = Globle.cv(4, 9)
        End If
    End Sub

    ''' <summary>
    ''' Imports a tab-delimited text export into dly_temp, one record per accepted day, then shows
    ''' frmExcelFile. Fields are read by position: year, month, day, SRAD, tMax, tMin, precip, and
    ''' optionally RHUM, wind and CO2.
    ''' </summary>
    Private Sub cmdExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExcel.Click
        Dim myFile As System.IO.StreamReader
        Dim lngChar As Char
        Dim ctrblank As Integer
        Dim buffer_array() As String
        Dim iCount As Integer
        Dim yy As String
        Globle.importfilename = ""
        OpenFileDialog1.FileName = ""
        OpenFileDialog1.InitialDirectory = ""
        OpenFileDialog1.Title = "Open A File Saved As Excal Text"
        OpenFileDialog1.Filter = "Excal Files (*.txt)|*.txt|All Files (*.*)|*.*"
        OpenFileDialog1.ShowDialog()
        Globle.importfilename = OpenFileDialog1.FileName

        ' Every error from here on, including a failure to open the chosen file name, goes to
        ' MyErrorHandler.
        On Error GoTo MyErrorHandler

        ' dly_temp is emptied first, so it holds only rows from this import when frmExcelFile
        ' opens.
        Globle.MyDatabase.Execute("delete from dly_temp")
        Globle.DlyTbl = Globle.MyDatabase.OpenRecordset("dly_temp")
        lngChar = vbCrLf

        myFile = System.IO.File.OpenText(Globle.importfilename)
        With Globle.DlyTbl
            Do While myFile.Peek <> -1

                Globle.buffer = myFile.ReadLine
                buffer_array = Split(Globle.buffer, vbTab, , vbBinaryCompare)
                ' Lines whose first character is not a digit, such as column headings, are
                ' skipped. Lines whose year, month or day field is not numeric are skipped as
                ' well.
                If IsNumeric(Mid(Globle.buffer, 1, 1)) = False Then
                    Continue Do
                End If
                If IsNumeric(buffer_array(0)) = False Then
                    Continue Do
                End If
                If IsNumeric(buffer_array(1)) = False Then
                    Continue Do
                End If
                If IsNumeric(buffer_array(2)) = False Then
                    Continue Do
                End If
                ' Rank is 1 for the split result, so ctrblank is the index of the last field. A
                ' 10-field line gives 9 and reads RHUM, wind and CO2, while a 7-field line gives 6
                ' and sets all three to 0. Fields 3 to 6 are read without this check, so each
                ' accepted line needs at least 7 fields.
                iCount = buffer_array.Rank
                ctrblank = buffer_array.GetUpperBound(iCount - 1)
                ' GoodDate is reset to True for each row before CkMyDate is given the month and
                ' day. LeapY is computed from the year ahead of that call.
                Globle.GoodDate = True
                Globle.LeapY = Leapyear(buffer_array(0))
                Call CkMyDate(buffer_array(1), buffer_array(2))
                .Index = "date"
                ' The Seek matches year, month and day on the date index. Only an unmatched date
                ' with GoodDate still True is added, so when a date repeats in the file the first
                ' row is kept.
                .Seek("=", buffer_array(0), buffer_array(1), buffer_array(2))
                If .NoMatch Then
                    If Globle.GoodDate Then
                        .AddNew()

                        .Fields("year").Value = CInt(buffer_array(0))
                        .Fields("Month").Value = CInt(buffer_array(1))
                        .Fields("Day").Value = CInt(buffer_array(2))
                        ' SRAD stores 0 for a non-numeric field or 999. tMax, tMin and precip
                        ' instead store 999 for a non-numeric field and otherwise keep the number
                        ' as read.
                        If IsNumeric(buffer_array(3)) = False Then
                            .Fields("SRAD").Value = 0
                        Else
                            If CDbl(buffer_array(3)) = 999 Then
                                .Fields("SRAD").Value = 0
                            Else
                                ' The field text itself is assigned here, unlike the CDbl values
                                ' assigned to the other fields.
                                .Fields("SRAD").Value = buffer_array(3)
                            End If
                        End If

                        If IsNumeric(buffer_array(4)) = False Then
                            .Fields("tMax").Value = 999
                        Else
                            .Fields("tMax").Value = CDbl(buffer_array(4))
                        End If
                        If IsNumeric(buffer_array(5)) = False Then
                            .Fields("tMin").Value = 999
                        Else
                            .Fields("tMin").Value = CDbl(buffer_array(5))
                        End If

                        If IsNumeric(buffer_array(6)) = False Then
                            .Fields("precip").Value = 999
                        Else
                            .Fields("precip").Value = CDbl(buffer_array(6))
                        End If
                        ' For the optional fields, a missing field, a blank field or 999 becomes
                        ' 0. A non-blank, non-numeric value makes CDbl raise an error, which ends
                        ' the import through the handler, and rows already updated stay in
                        ' dly_temp.
                        If ctrblank > 6 Then
                            yy = Trim(buffer_array(7))
                            If yy = "" Then
                                .Fields("RHUM").Value = 0
                            Else
                                If CDbl(buffer_array(7)) = 999 Then
                                    .Fields("RHUM").Value = 0
                                Else
                                    .Fields("RHUM").Value = CDbl(buffer_array(7))
                                End If
                            End If
                        Else
                            .Fields("RHUM").Value = 0
                        End If

                        If ctrblank > 7 Then
                            yy = Trim(buffer_array(8))
                            If yy = "" Then
                                .Fields("wind").Value = 0
                            Else
                                If CDbl(buffer_array(8)) = 999 Then
                                    .Fields("wind").Value = 0
                                Else
                                    .Fields("wind").Value = CDbl(buffer_array(8))
                                End If
                            End If
                        Else
                            .Fields("wind").Value = 0
                        End If

                        If ctrblank > 8 Then
                            yy = Trim(buffer_array(9))
                            If yy = "" Then
                                .Fields("CO2").Value = 0
                            Else
                                If CDbl(buffer_array(9)) = 999 Then
                                    .Fields("CO2").Value = 0
                                Else
                                    .Fields("CO2").Value = CDbl(buffer_array(9))
                                End If
                            End If
                        Else
                            .Fields("CO2").Value = 0
                        End If
                        .Update()

                    End If
                End If
            Loop

            myFile.Close()
            .Close()
        End With

        ' frmExcelFile is shown only after the whole file has been read and the recordset closed.
        frmExcelFile.Show()
        Me.Hide()

        Exit Sub
' The handler closes the reader if it was opened, shows the error text and then a format message,
' and stays on this form.
MyErrorHandler:
        If myFile IsNot Nothing Then myFile.Close()
        MsgBox(Err.Description)
        Call Err.Clear()

        MsgBox("The Excal file convertion operation has been Error out It did not complete the operation" & vbCrLf & "Your Excal text file is not in the correct format reopen the Excal sheet check the data and resave as text(Tab delimited)", vbCritical)


        Exit Sub
    End Sub

    ''' <summary>
    ''' Merges two fixed-width daily files through dly_temp. Every line of the first file is loaded,
    ''' then lines of the second file are added only for dates not already present, and
    ''' Writeflatfile is called once the merge is complete. The two files are cut with different
    ''' column layouts.
    ''' </summary>
    Private Sub cmdCombine_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCombine.Click
        Dim myFile As System.IO.StreamReader
        Dim myFile1 As System.IO.StreamReader
        On Error GoTo MyErrorHandler
        Globle.importfilename = ""
        OpenFileDialog1.FileName = ""
        OpenFileDialog1.InitialDirectory = ""
        OpenFileDialog1.Title = "Open A dly file to add to another dly File"
        OpenFileDialog1.Filter = "Daily File (*.dly)|*.dly"
        OpenFileDialog1.ShowDialog()
        Globle.importfilename = OpenFileDialog1.FileName

        Globle.MyDatabase.Execute("delete from dly_temp")
        Globle.DlyTbl = Globle.MyDatabase.OpenRecordset("dly_temp")

        myFile = System.IO.File.OpenText(Globle.importfilename)
        With Globle.DlyTbl
            Do While myFile.Peek <> -1
                ' Lines of the first file are trimmed, then cut at fixed positions: year 1-4,
                ' month 5-8, day 9-12, and six-character fields from 13. A trimmed line starting
                ' 2001   1   5 gives year 2001, month 1 and day 5.
                Globle.buffer = Trim(myFile.ReadLine)
                ' There is no Seek here because dly_temp was just emptied, so every line is added,
                ' repeated dates included.
                .AddNew()

                .Fields("year").Value = CInt(Mid(Globle.buffer, 1, 4))
                .Fields("Month").Value = CInt(Mid(Globle.buffer, 5, 4))
                .Fields("Day").Value = CInt(Mid(Globle.buffer, 9, 4))
                ' Val returns 0 for blank or non-numeric text, so a short line stores 0 in its
                ' trailing fields without raising an error. CInt on the date columns still raises
                ' one.
                .Fields("SRAD").Value = Val(Trim(Mid(Globle.buffer, 13, 6)))
                .Fields("tMax").Value = Val(Trim(Mid(Globle.buffer, 19, 6)))
                .Fields("tMin").Value = Val(Trim(Mid(Globle.buffer, 25, 6)))
                .Fields("precip").Value = Val(Trim(Mid(Globle.buffer, 31, 6)))
                .Fields("RHUM").Value = Val(Trim(Mid(Globle.buffer, 37, 6)))
                .Fields("wind").Value = Val(Trim(Mid(Globle.buffer, 43, 6)))
                ' CO2 is read only from lines longer than 50 characters; shorter lines store 0.
                If Len(Globle.buffer) > 50 Then
                    .Fields("CO2").Value = Val(Trim(Mid(Globle.buffer, 49, 6)))
                Else
                    .Fields("CO2").Value = 0
                End If
                .Update()
            Loop

            myFile.Close()
            .Close()
        End With

        Globle.Exportfilename = ""
        OpenFileDialog1.FileName = ""
        OpenFileDialog1.InitialDirectory = ""
        OpenFileDialog1.Title = "Open A dly file you want to add the another dly File to"
        OpenFileDialog1.Filter = "Daily File (*.dly)|*.dly"
        OpenFileDialog1.ShowDialog()
        Globle.Exportfilename = OpenFileDialog1.FileName

        ' The table is reopened because the first recordset was closed. Its rows from the first
        ' file are what the Seek below compares against.
        Globle.DlyTbl = Globle.MyDatabase.OpenRecordset("dly_temp")

        myFile1 = System.IO.File.OpenText(Globle.Exportfilename)
        With Globle.DlyTbl
            Do While myFile1.Peek <> -1
                ' Lines of the second file are not trimmed and use a wider year column: year 1-6,
                ' month 7-10, day 11-14, fields from 15, and CO2 from 51 when the line is longer
                ' than 51 characters. A line starting   2001   1   5 gives 2001, 1 and 5 for the
                ' Seek.
                Globle.buffer = myFile1.ReadLine
                .Index = "date"
                .Seek("=", Val(Mid(Globle.buffer, 1, 6)), Val(Mid(Globle.buffer, 7, 4)), Val(Mid(Globle.buffer, 11, 4)))
                ' A line whose date was already loaded from the first file is skipped, so the
                ' first file's values win on overlapping days.
                If .NoMatch Then
                    .AddNew()
                    .Fields("year").Value = CInt(Mid(Globle.buffer, 1, 6))
                    .Fields("Month").Value = CInt(Mid(Globle.buffer, 7, 4))
                    .Fields("Day").Value = CInt(Mid(Globle.buffer, 11, 4))
                    .Fields("SRAD").Value = Val(Trim(Mid(Globle.buffer, 15, 6)))
                    .Fields("tMax").Value = Val(Trim(Mid(Globle.buffer, 21, 6)))
                    .Fields("tMin").Value = Val(Trim(Mid(Globle.buffer, 27, 6)))
                    .Fields("precip").Value = Val(Trim(Mid(Globle.buffer, 33, 6)))
                    .Fields("RHUM").Value = Val(Trim(Mid(Globle.buffer, 39, 6)))
                    .Fields("wind").Value = Val(Trim(Mid(Globle.buffer, 45, 6)))
                    If Len(Globle.buffer) > 51 Then
                        .Fields("CO2").Value = Val(Trim(Mid(Globle.buffer, 51, 6)))
                    Else
                        .Fields("CO2").Value = 0
                    End If
                    .Update()
                End If
            Loop

            myFile1.Close()
            .Close()
        End With

        ' Writeflatfile is called only after both recordsets are closed and the merge is complete.
        Call Writeflatfile()
        MsgBox("The Dly file " & Globle.importfilename & " as been add to " & Globle.Exportfilename, vbInformation)

        Exit Sub
' Any error closes whichever readers were opened and shows its message. This includes a cancelled
' dialog, which leaves an empty file name, and a non-numeric date column. Writeflatfile is then
' not called.
MyErrorHandler:
        If myFile IsNot Nothing Then myFile.Close()
        If myFile1 IsNot Nothing Then myFile1.Close()
        MsgBox(Err.Description)
        Call Err.Clear()
        Exit Sub
    End Sub

    Private Sub cmdCWS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCWS.Click
        Me.Hide()
        AddSW.Show()
    End Sub

    ''' <summary>
    ''' Picks a weather-station database and stores its name, its folder and a derived daily-file
    ''' folder in Globle. frmWXPM opens only when IsPathOK can open the file. A cancelled dialog
    ''' leaves MDBPath empty and the handler returns at once.
    ''' </summary>
    Private Sub cmdCWSDLY_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCWSDLY.Click
        Dim mypathlen As Integer
        Dim bufferx As String, bufferx1 As String
        Dim mydriver As String
        Dim XX As Integer
        Dim PathOK As Boolean
        Globle.importfilename = ""
        ' These location values are cleared on every pick, so none carry over from an earlier
        ' database.
        Globle.LatX = 0.0
        Globle.LongX = 0.0
        Globle.ElevX = 0.0
        Globle.WindSX = CStr(0)
        OpenFileDialog1.FileName = ""
        OpenFileDialog1.InitialDirectory = ""
        OpenFileDialog1.Title = "Open Database"
        OpenFileDialog1.Filter = "Database (*.mdb)|*.mdb"
        OpenFileDialog1.ShowDialog()
        Globle.MDBPath = OpenFileDialog1.FileName
        If Globle.MDBPath = "" Then
            Exit Sub
        End If
        mypathlen = Len(Globle.MDBPath)
        bufferx = ""
        Dim y As Integer
        ' y ends at the last \ or /. For C:\Data\ws.mdb, y is 8, MDBName is ws.mdb and MDBPath2
        ' is C:\Data\. With neither, y is 0 and the whole text becomes the name.
        For XX = 1 To mypathlen
            bufferx = Mid(Globle.MDBPath, XX, 1)
            If bufferx = "\" Or bufferx = "/" Then
                y = XX
            End If
        Next
        Globle.MDBName = Mid(Globle.MDBPath, y + 1, mypathlen) ' Me a new database name
        Globle.MDBPath2 = Mid(Globle.MDBPath, 1, y)
        Globle.DLYPath = Mid(Globle.MDBPath, 1, y)
        ' IndexOf is case-sensitive, so the folder and each marker are both upper-cased before
        ' comparing. Each marker found appends its subfolder, so a folder whose name contains both
        ' WINEPIC and WINAPEX ends with EPIC\apexprog\.
        mydriver = UCase(Globle.DLYPath)
        bufferx1 = "cpm0320V2"
        bufferx1 = UCase(bufferx1)
        y = mydriver.IndexOf(bufferx1, 0)
        If Not y = -1 Then
            Globle.DLYPath = Globle.DLYPath & "EPIC\"
        End If
        bufferx1 = "WinEPIC"
        bufferx1 = UCase(bufferx1)
        y = mydriver.IndexOf(bufferx1, 0)
        If Not y = -1 Then
            Globle.DLYPath = Globle.DLYPath & "EPIC\"
        End If
        bufferx1 = "WinAPEX"
        bufferx1 = UCase(bufferx1)
        y = mydriver.IndexOf(bufferx1, 0)
        If Not y = -1 Then
            Globle.DLYPath = Globle.DLYPath & "apexprog\"
        End If
        ' When the database cannot be opened, this form stays visible and no message is shown
        ' here.
        PathOK = IsPathOK(Globle.MDBPath2, Globle.MDBName)
        If PathOK Then
            Me.Hide()
            frmWXPM.Show()
        End If

    End Sub
    ''' <summary>
    ''' Returns True only when the database at Globle.MDBPath opens twice without error. The first
    ''' open goes through the DBEngine with the password string, and the second goes through the
    ''' workspace opened in Load. Any error jumps to the handler, which clears it and returns False.
    ''' </summary>
    Function IsPathOK(ByVal xPath As String, ByVal Mydb As String) As Boolean
        On Error GoTo MyErrorHandler
        Dim bufferx As String
        Dim ichoice As Boolean
        Dim myMDBlen As Integer

        ichoice = False
        myMDBlen = Len(Mydb)
        myMDBlen = myMDBlen - 4
        ' The password string is built from the upper-cased first letter of the file name plus a
        ' fixed suffix, and it is kept in Globle.strOpenPwd.
        bufferx = UCase(Mid(Mydb, 1, 1))
        Globle.strOpenPwd = ";pwd=" & bufferx & "DB_PASSWORD_SUFFIX"
        If Not LCase(Mid(Mydb, myMDBlen, 4)) = ".mdb" Then
            If Not UCase(Mid(Mydb, myMDBlen, 4)) = ".MDB" Then
                Mydb = Mydb + ".mdb"
            End If
        End If
        ' The True and False arguments open the file exclusively and writable.
        Globle.dbsDB = Globle.DAODBEngine_definst.OpenDatabase(Globle.MDBPath, True, False, Globle.strOpenPwd)
        Globle.DatabaseOut = Globle.Myworkspace.OpenDatabase(Globle.MDBPath)
        Return True
MyErrorHandler:
        ichoice = False
        Call Err.Clear()
        Return ichoice
    End Function

    ''' <summary>
    ''' Uses the same path handling as cmdCWSDLY, but a database that opens leads to frmUpdateWS.
    ''' </summary>
    Private Sub CmdAddDly_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdAddDly.Click
        Dim mypathlen As Integer
        Dim bufferx As String, bufferx1 As String
        Dim mydriver As String
        Dim XX As Integer
        Dim PathOK As Boolean
        Globle.importfilename = ""
        Globle.LatX = 0.0
        Globle.LongX = 0.0
        Globle.ElevX = 0.0
        Globle.WindSX = CStr(0)
        OpenFileDialog1.FileName = ""
        OpenFileDialog1.InitialDirectory = ""
        OpenFileDialog1.Title = "Open Database"
        OpenFileDialog1.Filter = "Database (*.mdb)|*.mdb"
        OpenFileDialog1.ShowDialog()
        Globle.MDBPath = OpenFileDialog1.FileName
        If Globle.MDBPath = "" Then
            Exit Sub
        End If
        mypathlen = Len(Globle.MDBPath)
        bufferx = ""
        Dim y As Integer
        For XX = 1 To mypathlen
            bufferx = Mid(Globle.MDBPath, XX, 1)
            If bufferx = "\" Or bufferx = "/" Then
                y = XX
            End If
        Next
        Globle.MDBName = Mid(Globle.MDBPath, y + 1, mypathlen) 'new database name
        Globle.MDBPath2 = Mid(Globle.MDBPath, 1, y)
        Globle.DLYPath = Mid(Globle.MDBPath, 1, y)
        mydriver = UCase(Globle.DLYPath)
        bufferx1 = "cpm0320V2"
        bufferx1 = UCase(bufferx1)
        y = mydriver.IndexOf(bufferx1, 0)
        If Not y = -1 Then
            Globle.DLYPath = Globle.DLYPath & "EPIC\"
        End If
        bufferx1 = "WinEPIC"
        bufferx1 = UCase(bufferx1)
        y = mydriver.IndexOf(bufferx1, 0)
        If Not y = -1 Then
            Globle.DLYPath = Globle.DLYPath & "EPIC\"
        End If
        bufferx1 = "WinAPEX"
        bufferx1 = UCase(bufferx1)
        y = mydriver.IndexOf(bufferx1, 0)
        If Not y = -1 Then
            Globle.DLYPath = Globle.DLYPath & "apexprog\"
        End If
        PathOK = IsPathOK(Globle.MDBPath2, Globle.MDBName)
        If PathOK Then
            Me.Hide()
            frmUpdateWS.Show()
        End If
    End Sub

    ''' <summary>
    ''' Uses the same path handling again, leading to frmDeleteWS. DLYPath is assigned before
    ''' MDBPath2 here, which changes nothing because both take the same folder text.
    ''' </summary>
    Private Sub cmdDelSW_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDelSW.Click
        Dim mypathlen As Integer
        Dim bufferx As String, bufferx1 As String
        Dim mydriver As String
        Dim XX As Integer
        Dim PathOK As Boolean
        Globle.importfilename = ""
        Globle.LatX = 0.0
        Globle.LongX = 0.0
        Globle.ElevX = 0.0
        Globle.WindSX = CStr(0)
        OpenFileDialog1.FileName = ""
        OpenFileDialog1.InitialDirectory = ""
        OpenFileDialog1.Title = "Open Database"
        OpenFileDialog1.Filter = "Database (*.mdb)|*.mdb"
        OpenFileDialog1.ShowDialog()
        Globle.MDBPath = OpenFileDialog1.FileName
        If Globle.MDBPath = "" Then
            Exit Sub
        End If
        mypathlen = Len(Globle.MDBPath)
        bufferx = ""
        Dim y As Integer
        For XX = 1 To mypathlen
            bufferx = Mid(Globle.MDBPath, XX, 1)
            If bufferx = "\" Or bufferx = "/" Then
                y = XX
            End If
        Next
        Globle.MDBName = Mid(Globle.MDBPath, y + 1, mypathlen) ' Me a new database name
        Globle.DLYPath = Mid(Globle.MDBPath, 1, y)
        Globle.MDBPath2 = Mid(Globle.MDBPath, 1, y)
        mydriver = UCase(Globle.DLYPath)
        bufferx1 = "cpm0320V2"
        bufferx1 = UCase(bufferx1)
        y = mydriver.IndexOf(bufferx1, 0)
        If Not y = -1 Then
            Globle.DLYPath = Globle.DLYPath & "EPIC\"
        End If
        bufferx1 = "WinEPIC"
        bufferx1 = UCase(bufferx1)
        y = mydriver.IndexOf(bufferx1, 0)
        If Not y = -1 Then
            Globle.DLYPath = Globle.DLYPath & "EPIC\"
        End If
        bufferx1 = "WinAPEX"
        bufferx1 = UCase(bufferx1)
        y = mydriver.IndexOf(bufferx1, 0)
        If Not y = -1 Then
            Globle.DLYPath = Globle.DLYPath & "apexprog\"
        End If
        PathOK = IsPathOK(Globle.MDBPath2, Globle.MDBName)
        If PathOK Then
            Me.Hide()
            frmDeleteWS.Show()
        End If
    End Sub


    ''' <summary>
    ''' Resizing does not re-centre the form; only Load and activation do.
    ''' </summary>
    Private Sub fMain_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize

    End Sub

    Private Sub fMain_ResizeEnd(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ResizeEnd


    End Sub

    Private Sub Label1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label1.Click

    End Sub
End Class

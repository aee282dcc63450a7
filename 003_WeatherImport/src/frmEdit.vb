''' <summary>
''' Shows the dly_temp table of daily weather records in an editable grid, where each date row pairs
''' a current value with a New column for solar radiation, maximum and minimum temperature,
''' precipitation, RHUM, wind and CO2. SetupDataGrid fills both the grid and the shared DelArray
''' from the table, CellValidated range-checks each typed New value into DelArray, and cmdSave_Click
''' writes those values back and deletes records whose dates are no longer in the grid. CelEDIT
''' silences the validation handlers while the grid is being filled, and IsDel blocks further cell
''' editing after the Delete key until the user saves or reverts. ALLYR inserts date-only records
''' for calendar days missing between the first and last stored dates, and cmdBack2 writes the flat
''' file before closing.
''' </summary>
Public Class frmEdit
    ''' <summary>
    ''' Set back to 0 after a save or a clear of the New columns.
    ''' </summary>
    Dim jackrabbit As Integer
    Dim celchange As Boolean
    ''' <summary>
    ''' Text scanned by period for a "." character.
    ''' </summary>
    Dim dlyname As String
    ''' <summary>
    ''' Result of period: 1 when dlyname holds a ".", otherwise 0.
    ''' </summary>
    Dim KeyCK As Integer
    Dim Soilchflag As Integer
    Dim Oldrow As Integer, OldCol As Integer
    Dim temparray(0) As Integer
    Private Sub frmEdit_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The form opens in the same window state as fMain.
        Me.WindowState = fMain.WindowState
        Me.CenterToScreen()
        Me.Cursor = Cursors.WaitCursor
        fraWait1.Show()
        ' A recordset is opened here, and SetupDataGrid opens its own as well, so DlyTbl ends up
        ' holding the one from SetupDataGrid.
        DlyTbl = MyDatabase.OpenRecordset("dly_temp")
        Call SetupDataGrid()
        fraWait1.Close()
        Me.Cursor = Cursors.Default
        ' Scrolls so the last, most recent row is in view, because SetupDataGrid walks the table
        ' in date order.
        DataGridView1.FirstDisplayedScrollingRowIndex = DataGridView1.RowCount - 1
        ' The unit button shows Cv(0, 2), the same entry cmdEngMet_Click copies in when it
        ' switches units.
        cmdEngMet.Text = Cv(0, 2)
        ' Save and both revert buttons stay hidden until a cell edit or the Delete key shows them.
        cmdSave.Visible = False
        cmdSave1.Visible = False
        cmdSave2.Visible = False
        ' No rows are pending deletion yet, so CellBeginEdit allows editing.
        IsDel = False

    End Sub

    Private Sub cmdBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBack.Click
        Dim msgtxt As String
        ' Leaving through this button does not call Writeflatfile, unlike cmdBack2, so only the
        ' confirmation separates the two exits.
        msgtxt = MsgBox("Are you sure you want to exit without save changes?", vbInformation + vbYesNo, "Message from: Edit dly")
        If msgtxt = vbYes Then
            ' The null-conditional call skips the close when DatabaseOut has not been set.
            DatabaseOut?.Close()
            Me.Close()
            frmEdit1.Show()
        Else
            Exit Sub
        End If

    End Sub

    '----------------------------------------------------------------------------
    '  subroutine   : SetupDataGrid
    '  description  : set up the data grid 
    '  date_modified: 12-3-97 (dd/mm/yy format)
    '  reasons      : Changes.
    '----------------------------------------------------------------------------
    Public Sub SetupDataGrid()

        'Set up the spreadsheet and load in the dly_temp data from the database.

        On Error GoTo ErrHand:

        ' While CelEDIT is True, CellValidated and CellLeave return at once, so filling cells in
        ' code does not run the range prompts or write into the New entries of DelArray.
        CelEDIT = True
        ' A fresh recordset is opened on every call, so the grid reflects whatever a save, a
        ' revert or ALLYR has just written to the table.
        DlyTbl = MyDatabase.OpenRecordset("dly_temp")

        Call DataGridView1.Rows.Clear()

        ' With the "date" index set, the walk below visits records in date order, and that order
        ' ties grid row j to DelArray column j.
        DlyTbl.Index = "date"

        ' Row 0 holds unit labels and row 1 the Current/New headers, so data starts at row 2 and
        ' the last data row is RecordCount + 1. For example, 365 records give RecNum 366 and data
        ' rows 2 to 366.
        RecNum = 2
        RecNum = RecNum + DlyTbl.RecordCount - 1


        ' DelArray mirrors the grid: index 0 to 2 hold year, month and day, odd indexes 3 to 15
        ' the current values, even indexes 4 to 16 the pending New values, and 17 the delete flag
        ' set by cmdSave_Click.
        ReDim DelArray(20, RecNum)

        ' RecNum + 1 rows are added so that indexes 0 to RecNum all exist, two header rows plus
        ' one row per record.
        For intI = 1 To RecNum + 1
            DataGridView1.Rows.Add()

        Next intI
        RowNum = DataGridView1.Rows.Count

        ' Each odd column gets a unit label in row 0, and the New column beside it is shaded; tMax
        ' and tMin share the Cv(3, 4) label.
        DataGridView1.Rows(0).Cells(0).Value = Units

        DataGridView1.Rows(0).Cells(3).Value = Cv(3, 3)
        DataGridView1.Rows(0).Cells(4).Style.BackColor = Color.Gainsboro

        DataGridView1.Rows(0).Cells(5).Value = Cv(3, 4)
        DataGridView1.Rows(0).Cells(6).Style.BackColor = Color.Gainsboro

        DataGridView1.Rows(0).Cells(7).Value = Cv(3, 4)
        DataGridView1.Rows(0).Cells(8).Style.BackColor = Color.Gainsboro

        DataGridView1.Rows(0).Cells(9).Value = Cv(3, 5)
        DataGridView1.Rows(0).Cells(10).Style.BackColor = Color.Gainsboro

        DataGridView1.Rows(0).Cells(11).Value = "Fraction"
        DataGridView1.Rows(0).Cells(12).Style.BackColor = Color.Gainsboro

        DataGridView1.Rows(0).Cells(13).Value = Cv(3, 8)
        DataGridView1.Rows(0).Cells(14).Style.BackColor = Color.Gainsboro

        DataGridView1.Rows(0).Cells(15).Value = "ppm"
        DataGridView1.Rows(0).Cells(16).Style.BackColor = Color.Gainsboro


        ' Row 1 labels each value pair, the odd column as Current and the even column as New.
        DataGridView1.Rows(1).Cells(3).Value = "Current"

        DataGridView1.Rows(1).Cells(4).Value = "New"

        DataGridView1.Rows(1).Cells(5).Value = "Current"

        DataGridView1.Rows(1).Cells(6).Value = "New"

        DataGridView1.Rows(1).Cells(7).Value = "Current"

        DataGridView1.Rows(1).Cells(8).Value = "New"

        DataGridView1.Rows(1).Cells(9).Value = "Current"

        DataGridView1.Rows(1).Cells(10).Value = "New"

        DataGridView1.Rows(1).Cells(11).Value = "Current"

        DataGridView1.Rows(1).Cells(12).Value = "New"

        DataGridView1.Rows(1).Cells(13).Value = "Current"

        DataGridView1.Rows(1).Cells(14).Value = "New"

        DataGridView1.Rows(1).Cells(15).Value = "Current"

        DataGridView1.Rows(1).Cells(16).Value = "New"


        Dim y As Integer
        y = 0
        Dim j
        j = 1
        Dim oldyr As Integer
        oldyr = 0
        With DataGridView1
            DlyTbl.Index = "date"
            DlyTbl.MoveFirst()
            ' On an empty table MoveFirst raises an error, so the handler shows its message and
            ' the grid keeps only the two header rows.
            oldyr = DlyTbl.Fields("Year").Value
            Do While Not DlyTbl.EOF

                ' A record with a null Year is skipped without advancing j, so the last grid rows
                ' are left blank.
                If (IsDBNull(DlyTbl.Fields("Year").Value)) Then
                Else
                    ' Refreshes the wait frame once the data has advanced ten years past the last
                    ' refresh; with a first year of 1990 it refreshes at 2000, then 2010.
                    If oldyr + 10 = DlyTbl.Fields("Year").Value Then
                        fraWait1.Refresh()
                        oldyr = DlyTbl.Fields("Year").Value
                    End If
                    ' j starts at 1, so the first record lands on row 2, just below the headers.
                    j = j + 1


                    .Rows(j).Cells(0).Value = DlyTbl.Fields("Year").Value
                    DelArray(0, j) = DlyTbl.Fields("Year").Value


                    .Rows(j).Cells(1).Value = DlyTbl.Fields("Month").Value
                    DelArray(1, j) = DlyTbl.Fields("Month").Value

                    .Rows(j).Cells(2).Value = DlyTbl.Fields("Day").Value
                    DelArray(2, j) = DlyTbl.Fields("Day").Value


                    'solar radiation
                    .Rows(j).Cells(3).Value = Math.Round(DlyTbl.Fields("SRAD").Value, 2)

                    DelArray(3, j) = Math.Round(DlyTbl.Fields("SRAD").Value, 2)

                    ' Solar radiation is shown rounded to two places, and a value above 40 is
                    ' shaded yellow.
                    If .Rows(j).Cells(3).Value > 40 Then

                        .Rows(j).Cells(3).Style.BackColor = Color.Yellow

                    Else
                        .Rows(j).Cells(3).Style.BackColor = Color.Gainsboro
                    End If

                    ' When Cv(0, 4) is 2, tMax is shown through CentToFaren; a stored 999 is shown
                    ' unchanged and shaded red instead. The yellow (above 50) and magenta (tMax
                    ' below tMin) tests read the raw stored fields, so a stored 55 is yellow in
                    ' either unit mode.
                    If Cv(0, 4) = 2 Then
                        If DlyTbl.Fields("tMax").Value = 999 Then
                            .Rows(j).Cells(5).Value = Math.Round(DlyTbl.Fields("tMax").Value, 2)
                            DelArray(5, j) = Math.Round(DlyTbl.Fields("tMax").Value, 2)
                            .Rows(j).Cells(5).Style.BackColor = Color.Red
                        Else
                            .Rows(j).Cells(5).Value = Math.Round(CentToFaren(DlyTbl.Fields("tMax").Value), 2)
                            DelArray(5, j) = Math.Round(CentToFaren(DlyTbl.Fields("tMax").Value), 2)
                            If DlyTbl.Fields("tMax").Value > 50 Then

                                .Rows(j).Cells(5).Style.BackColor = Color.Yellow
                            ElseIf DlyTbl.Fields("tMax").Value < DlyTbl.Fields("tMin").Value Then
                                .Rows(j).Cells(5).Style.BackColor = Color.Magenta
                            Else
                                .Rows(j).Cells(5).Style.BackColor = Color.Gainsboro
                            End If
                        End If
                    Else
                        .Rows(j).Cells(5).Value = DlyTbl.Fields("tMax").Value
                        DelArray(5, j) = DlyTbl.Fields("tMax").Value
                        If DlyTbl.Fields("tMax").Value = 999 Then
                            .Rows(j).Cells(5).Style.BackColor = Color.Red
                        Else
                            If DlyTbl.Fields("tMax").Value > 50 Then
                                .Rows(j).Cells(5).Style.BackColor = Color.Yellow
                            ElseIf DlyTbl.Fields("tMax").Value < DlyTbl.Fields("tMin").Value Then

                                .Rows(j).Cells(5).Style.BackColor = Color.Magenta
                            Else
                                .Rows(j).Cells(5).Style.BackColor = Color.Gainsboro
                            End If

                        End If
                    End If


                    ' tMin follows the same rules as tMax: 999 is shown unchanged in red, the
                    ' display value passes through CentToFaren when Cv(0, 4) is 2, and the shading
                    ' tests use the raw fields.
                    If Cv(0, 4) = 2 Then
                        If DlyTbl.Fields("tMin").Value = 999 Then
                            .Rows(j).Cells(7).Value = Math.Round(DlyTbl.Fields("tMin").Value, 2)
                            DelArray(7, j) = Math.Round(DlyTbl.Fields("tMin").Value, 2)
                            .Rows(j).Cells(7).Style.BackColor = Color.Red
                        Else
                            .Rows(j).Cells(7).Value = Math.Round(CentToFaren(DlyTbl.Fields("tMin").Value), 2)
                            DelArray(7, j) = Math.Round(CentToFaren(DlyTbl.Fields("tMin").Value), 2)
                            If DlyTbl.Fields("tMin").Value > 50 Then

                                .Rows(j).Cells(7).Style.BackColor = Color.Yellow
                            ElseIf DlyTbl.Fields("tMax").Value < DlyTbl.Fields("tMin").Value Then
                                .Rows(j).Cells(7).Style.BackColor = Color.Magenta
                            Else
                                .Rows(j).Cells(7).Style.BackColor = Color.Gainsboro
                            End If
                        End If

                    Else
                        .Rows(j).Cells(7).Value = DlyTbl.Fields("tMin").Value
                        DelArray(7, j) = DlyTbl.Fields("tMin").Value
                        If .Rows(j).Cells(7).Value = 999 Then
                            .Rows(j).Cells(7).Style.BackColor = Color.Red
                        Else
                            If DlyTbl.Fields("tMin").Value > 50 Then
                                .Rows(j).Cells(7).Style.BackColor = Color.Yellow
                            ElseIf DlyTbl.Fields("tMax").Value < DlyTbl.Fields("tMin").Value Then
                                .Rows(j).Cells(7).Style.BackColor = Color.Magenta
                            Else
                                .Rows(j).Cells(7).Style.BackColor = Color.Gainsboro
                            End If
                        End If
                    End If


                    ' A stored 999 is shown as is in red; any other precip value is multiplied by
                    ' Cv(0, 5) for display, while the yellow test above 250 uses the raw stored
                    ' value.
                    If DlyTbl.Fields("precip").Value = 999 Then
                        .Rows(j).Cells(9).Value = DlyTbl.Fields("precip").Value
                        DelArray(9, j) = DlyTbl.Fields("precip").Value
                        .Rows(j).Cells(9).Style.BackColor = Color.Red
                    Else
                        .Rows(j).Cells(9).Value = Math.Round(DlyTbl.Fields("precip").Value * Cv(0, 5), 2)
                        DelArray(9, j) = Math.Round(DlyTbl.Fields("precip").Value * Cv(0, 5), 2)
                        If DlyTbl.Fields("precip").Value > 250 Then

                            .Rows(j).Cells(9).Style.BackColor = Color.Yellow
                        Else
                            .Rows(j).Cells(9).Style.BackColor = Color.Gainsboro
                        End If
                    End If

                    ' RHUM is shown unrounded and shaded yellow when above 1.
                    .Rows(j).Cells(11).Value = DlyTbl.Fields("RHUM").Value
                    DelArray(11, j) = DlyTbl.Fields("RHUM").Value
                    If DlyTbl.Fields("RHUM").Value > 1 Then
                        .Rows(j).Cells(11).Style.BackColor = Color.Yellow
                    Else
                        .Rows(j).Cells(11).Style.BackColor = Color.Gainsboro
                    End If


                    ' Wind is displayed multiplied by Cv(0, 8); the yellow test above 30 uses the
                    ' raw stored value.
                    .Rows(j).Cells(13).Value = Math.Round(DlyTbl.Fields("wind").Value * Cv(0, 8), 2)
                    DelArray(13, j) = Math.Round(DlyTbl.Fields("wind").Value * Cv(0, 8), 2)

                    If DlyTbl.Fields("wind").Value > 30 Then

                        .Rows(j).Cells(13).Style.BackColor = Color.Yellow
                    Else
                        .Rows(j).Cells(13).Style.BackColor = Color.Gainsboro
                    End If
                    ' CO2 is rounded to a whole number, so 380.6 shows as 381; above 700 or a
                    ' nonzero value below 250 is shaded yellow, and 0 is left unflagged.
                    .Rows(j).Cells(15).Value = Math.Round(DlyTbl.Fields("CO2").Value)
                    DelArray(15, j) = Math.Round(DlyTbl.Fields("CO2").Value)
                    If DlyTbl.Fields("CO2").Value > 700 Then
                        .Rows(j).Cells(15).Style.BackColor = Color.Yellow
                    ElseIf DlyTbl.Fields("CO2").Value <> 0 Then

                        If DlyTbl.Fields("CO2").Value < 250 Then
                            .Rows(j).Cells(15).Style.BackColor = Color.Yellow
                        Else
                            .Rows(j).Cells(15).Style.BackColor = Color.Gainsboro
                        End If
                    Else
                        .Rows(j).Cells(15).Style.BackColor = Color.Gainsboro
                    End If


                End If
                ' The rows are filled while walking the recordset from MoveFirst to EOF.
                DlyTbl.MoveNext()
            Loop
        End With
        ' CelEDIT is cleared only on the normal path; after an error it stays True, so the
        ' validation handlers keep returning early.
        CelEDIT = False
        Exit Sub
ErrHand:
        MsgBox(Err.Description)
        Err.Clear()
    End Sub
    '-------------------------------------------------------------------------
    ' subroutine   : cmdEngMet_Click
    ' description  : switch the units between the english system and metric
    '-------------------------------------------------------------------------
    Private Sub cmdEngMet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEngMet.Click
        ' Every error jumps to the handler, which shows the message and leaves the cursor and the
        ' button state as they were.
        On Error GoTo ErrHand:

        Cursor = Cursors.WaitCursor
        ' CvSw records which set is active: from 1, Cv rows 2 and 5 are copied into rows 0 and 3
        ' and CvSw becomes 2; from 2, rows 1 and 4 are copied in and CvSw becomes 1.
        Select Case CvSw
            Case 1
                Cv(0, 1) = Cv(2, 1)
                Cv(0, 2) = Cv(2, 2)
                Cv(0, 3) = Cv(2, 3)
                Cv(0, 4) = Cv(2, 4)
                Cv(0, 5) = Cv(2, 5)
                Cv(0, 6) = Cv(2, 6)
                Cv(0, 7) = Cv(2, 7)
                Cv(0, 8) = Cv(2, 8)
                Cv(0, 9) = Cv(2, 9)
                Cv(3, 3) = Cv(5, 3)
                Cv(3, 4) = Cv(5, 4)
                Cv(3, 5) = Cv(5, 5)
                Cv(3, 6) = Cv(5, 6)
                Cv(3, 7) = Cv(5, 7)
                Cv(3, 8) = Cv(5, 8)
                Cv(3, 9) = Cv(5, 9)

                CvSw = 2
            Case 2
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
        End Select
        ' Units and the button text take the new row 0 values, which SetupDataGrid also reads for
        ' its labels and factors.
        Units = Cv(0, 1)
        cmdEngMet.Text = Cv(0, 2)
        ' The button is disabled and the grid hidden while SetupDataGrid refills every row, so no
        ' click or edit lands on a grid being rebuilt.
        cmdEngMet.Enabled = False
        DataGridView1.Visible = False
        ' The rebuild drops anything typed in New columns; cell edits and the Delete key hide this
        ' button, so it cannot be clicked while those changes are pending.
        Call SetupDataGrid()
        DataGridView1.FirstDisplayedScrollingRowIndex = DataGridView1.RowCount - 1
        cmdBack2.Focus()
        cmdEngMet.Enabled = True
        DataGridView1.Visible = True
        cmdEngMet.Refresh()
        Cursor = Cursors.Default
        Exit Sub

ErrHand:
        MsgBox(Err.Description)
        Err.Clear()

    End Sub

   '-------------------------------------------------------------------------
   ' subroutine   : period
   ' description  : check period is there
   ' used by      : AddDay
   '-------------------------------------------------------------------------
   Public Sub period()
      Dim tmpstr As String
      On Error GoTo ErrHand:
      tmpstr = ""
      ' Walks dlyname one character at a time and stops at the first "."; "ab.c" sets KeyCK to 1,
      ' and text with no "." falls through and sets it to 0.
      For i = 1 To Len(dlyname)
         tmpstr = Mid$(dlyname, i, 1)
         If tmpstr = "." Then
            KeyCK = 1
            GoTo nextt
         End If
      Next

      ' Reached only when the loop found no ".", and also when dlyname is empty.
      KeyCK = 0
nextt:

      Exit Sub
ErrHand:
      MsgBox(Err.Description)
      Err.Clear()

   End Sub

   '-------------------------------------------------------------------------
   ' subroutine   : ALLYR
   ' description  : add missing days
   '-------------------------------------------------------------------------
   Public Sub ALLYR()
      Dim TY As Integer, TM As Integer, TD As Integer
      Dim firstyr As Integer, firstmo As Integer, firstda As Integer
      Dim lastyr As Integer, lastmo As Integer, lastda As Integer
      Dim loopmonth As Integer, LastMont As Integer
      Dim loopday As Integer, Lastday As Integer

      On Error GoTo ErrHand:
      ' LoadMonth12 runs first so that MonthArray12(TM, 2) holds the day count used for every
      ' month except February.
      fraWait1.Show()
      LoadMonth12()
      DlyTbl = MyDatabase.OpenRecordset("dly_temp")
      With DlyTbl
         '10-11-99 should have index set for year,month and day
         .Index = "date"
         ' The first and last records in index order give the span to fill; an empty table makes
         ' MoveFirst fail and the handler runs.
         .MoveFirst()
         firstyr = .Fields("year").Value
         firstmo = .Fields("month").Value
         firstda = .Fields("day").Value
         .MoveLast()
         lastyr = .Fields("year").Value
         lastmo = .Fields("month").Value
         lastda = .Fields("day").Value
         'year is same handle month
         If firstyr = lastyr Then
            ' When both dates fall in one year, only the months from firstmo to lastmo are walked:
            ' the first month starts at firstda and the last month stops at lastda.
            TY = firstyr
            ' Leapyear sets LeapY for the year, which decides between 28 and 29 days for February.
            Leapyear(TY)
            For TM = firstmo To lastmo
               If TM = firstmo Then
                  loopday = firstda
               Else
                  loopday = 1
               End If
               If TM = lastmo Then
                  Lastday = lastda
               Else
                  If TM = 2 Then
                     If LeapY Then
                        Lastday = 29
                     Else
                        Lastday = 28
                     End If
                  Else
                     Lastday = MonthArray12(TM, 2)
                  End If
               End If
               For TD = loopday To Lastday
                  .Index = "date"
                  ' Each date is looked up on the date index, and only a date with no match gets a
                  ' new record; the new record carries only year, month and day, so existing
                  ' records are never duplicated.
                  .Seek("=", Val(TY), TM, TD)
                  If .NoMatch Then
                     .AddNew()
                     .Fields("year").Value = Val(TY)
                     .Fields("month").Value = TM
                     .Fields("day").Value = TD
                     .Update()
                  End If
               Next TD
            Next TM
         Else
            'handle year
            For TY = firstyr To lastyr
               Leapyear(TY)
               If TY = firstyr Then
                  loopmonth = firstmo
               Else
                  loopmonth = 1
               End If
               If TY = lastyr Then
                  LastMont = lastmo
               Else
                  LastMont = 12
               End If

               For TM = loopmonth To LastMont
                  ' Only the first month of the first year starts at firstda; every other month
                  ' starts at day 1.
                  If TY = firstyr Then
                     If TM = firstmo Then
                        loopday = firstda
                     Else
                        loopday = 1
                     End If
                  Else
                     loopday = 1
                  End If
                  ' Only the last month of the last year stops at lastda; every other month runs
                  ' to its full length.
                  If TY = lastyr Then
                     If TM = lastmo Then
                        Lastday = lastda
                     Else
                        If TM = 2 Then
                           If LeapY Then
                              Lastday = 29
                           Else
                              Lastday = 28
                           End If
                        Else
                           Lastday = MonthArray12(TM, 2)
                        End If
                     End If
                  Else
                     If TM = 2 Then
                        If LeapY Then
                           Lastday = 29
                        Else
                           Lastday = 28
                        End If
                     Else
                        Lastday = MonthArray12(TM, 2)
                     End If
                  End If
                  For TD = loopday To Lastday
                     .Index = "date"
                     .Seek("=", Val(TY), TM, TD)
                     If .NoMatch Then
                        .AddNew()
                        .Fields("year").Value = Val(TY)
                        .Fields("month").Value = TM
                        .Fields("day").Value = TD
                        .Update()
                     End If
                  Next TD
               Next TM
            Next TY
         End If
         ' The recordset is closed before SetupDataGrid opens its own.
         .Close()
      End With
      DataGridView1.Visible = False
      ' The grid is rebuilt so the inserted dates appear as rows, with their value cells filled
      ' from whatever the new records hold.
      Call SetupDataGrid()
      'first refresh and last show will push to the end

      DataGridView1.Visible = True
      fraWait1.Close()
      'jump to end
      DataGridView1.FirstDisplayedScrollingRowIndex = DataGridView1.RowCount - 1
      DataGridView1.FirstDisplayedScrollingRowIndex = DataGridView1.RowCount - 5

      cmdEngMet.Focus()
      Exit Sub
ErrHand:
      MsgBox(Err.Description)
      Err.Clear()
   End Sub

   '-------------------------------------------------------------------------
   ' subroutine   : DataGridView1_CellBeginEdit
   ' description  : should not allowed edit anyone when some data is deled
   '-------------------------------------------------------------------------
   Private Sub DataGridView1_CellBeginEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles DataGridView1.CellBeginEdit
      ' IsDel is set by the Delete key and cleared by save, revert or fill, so cell editing stays
      ' blocked until one of those runs.
      If IsDel = True Then
         MsgBox("You must save or Back To Default before any more Editing")
         e.Cancel = True
      End If
   End Sub

   Private Sub DataGridView1_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellClick
         ' Clicking a cell in header row 0 or 1 makes it read-only; a row or column index of -1
         ' comes from clicking a header and is ignored.
         Q = e.RowIndex
         Dim ColIndex As Integer = e.ColumnIndex
         If Q < 2 AndAlso Q > -1 AndAlso ColIndex > -1 Then DataGridView1.Rows(Q).Cells(ColIndex).ReadOnly = True
   End Sub

   '-------------------------------------------------------------------------
   ' subroutine   : cmdSave_Click
   ' description  : save changes
   '-------------------------------------------------------------------------
   Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
      On Error GoTo ErrHand:
      dlyname = ""

      DlyTbl = MyDatabase.OpenRecordset("dly_temp")
      With DlyTbl
         DataGridView1.Visible = False
         fraWait1.Show()
         y = RecNum - 1
         dlyname = ""
         y = RecNum - 1
         dlyname = ""
         ' delete if there is no match 
         Dim delrowsw As Boolean
         ' Pass one flags for deletion each record loaded into DelArray whose year, month and day
         ' match no grid data row, by comparing every record with every row. For example, 365
         ' records against 364 remaining rows leaves one record flagged with DelArray(17, ii) = 1.
         For ii = 2 To RecNum
            delrowsw = False
            For jj = 2 To DataGridView1.Rows.Count - 1
               If DelArray(0, ii) = DataGridView1.Rows(jj).Cells(0).Value Then
                  If DelArray(1, ii) = DataGridView1.Rows(jj).Cells(1).Value Then
                     If DelArray(2, ii) = DataGridView1.Rows(jj).Cells(2).Value Then
                        delrowsw = True
                     End If
                  End If
               End If
            Next jj
            If delrowsw = False Then
               DelArray(17, ii) = 1
            End If
         Next ii

         ' Pass two seeks each loaded record by its date, then either deletes it or writes its
         ' pending New values.
         For i = 2 To RecNum
            Dim myyear As Integer, mymonth As Integer, myday As Integer
            myyear = DelArray(0, i)
            mymonth = DelArray(1, i)
            myday = DelArray(2, i)
            .Index = "date"
            .Seek("=", myyear, mymonth, myday)


            'first case deletion
            If DelArray(17, i) = 1 Then
               .Delete()

            Else
               ' Len of a trimmed entry is used as a condition, so an empty New entry is skipped
               ' and leaves the stored field unchanged; only fields with a typed value are
               ' written.
               If Len(Trim(DelArray(4, i))) Then
                  .Edit()
                  .Fields("SRAD").Value = DelArray(4, i)
                  .Update()
               End If

               If Len(Trim(DelArray(6, i))) Then
                  ' 999 is stored as typed; any other temperature passes through FarenToCent when
                  ' Cv(0, 4) is 2 and is rounded to four places.
                  If DelArray(6, i) = 999 Then
                     .Edit()
                     .Fields("Tmax").Value = DelArray(6, i)
                     .Update()
                  Else
                     If Cv(0, 4) = 2 Then
                        .Edit()
                        .Fields("Tmax").Value = Math.Round(FarenToCent(DelArray(6, i)), 4)
                        .Update()
                     Else
                        .Edit()
                        .Fields("Tmax").Value = Math.Round(DelArray(6, i), 4)
                        .Update()
                     End If
                  End If
               End If

               If Len(Trim(DelArray(8, i))) Then
                  If DelArray(8, i) = 999 Then
                     .Edit()
                     .Fields("Tmin").Value = DelArray(8, i)
                     .Update()
                  Else
                     If Cv(0, 4) = 2 Then
                        .Edit()
                        .Fields("Tmin").Value = Math.Round(FarenToCent(DelArray(8, i)), 4)
                        .Update()
                     Else
                        .Edit()
                        .Fields("Tmin").Value = Math.Round(DelArray(8, i), 4)
                        .Update()
                     End If
                  End If
               End If


               ' Precip is multiplied by Cv(0, 6) before storing, where the display multiplies by
               ' Cv(0, 5); 999 is stored unconverted.
               If Len(Trim(DelArray(10, i))) Then
                  If DelArray(10, i) = 999 Then
                     .Edit()
                     .Fields("precip").Value = DelArray(10, i)
                     .Update()
                  Else
                     .Edit()
                     .Fields("precip").Value = Math.Round(DelArray(10, i) * Cv(0, 6), 4)
                     .Update()
                  End If
               End If

               If Len(Trim(DelArray(12, i))) Then
                  .Edit()
                  .Fields("RHUM").Value = DelArray(12, i)
                  .Update()
               End If
               ' Wind is multiplied by Cv(0, 9) before storing, where the display multiplies by
               ' Cv(0, 8).
               If Len(Trim(DelArray(14, i))) Then
                  .Edit()
                  .Fields("wind").Value = Math.Round(DelArray(14, i) * Cv(0, 9), 4)
                  .Update()
               End If

               ' SRAD, RHUM and CO2 are stored exactly as typed, with no factor applied.
               If Len(Trim(DelArray(16, i))) Then
                  .Edit()
                  .Fields("CO2").Value = DelArray(16, i)
                  .Update()
               End If
            End If
         Next
      End With

      jackrabbit = 0
      DataGridView1.Visible = True
      IsDel = False
      ' Rebuilding the grid moves the saved values into the Current columns and empties the New
      ' columns and their DelArray entries.
      Call SetupDataGrid()
      fraWait1.Close()
      DataGridView1.FirstDisplayedScrollingRowIndex = DataGridView1.RowCount - 1
      cmdBack2.Focus()
      ' After a save only cmdSave2 stays visible among the save buttons, alongside add-record and
      ' unit switching.
      cmdSave.Visible = False
      cmdSave1.Visible = False
      cmdSave2.Visible = True
      cmdAddrec.Visible = True
      cmdEngMet.Visible = True
      Exit Sub
ErrHand:
      MsgBox(Err.Description)
      Err.Clear()
   End Sub
   '-------------------------------------------------------------------------------------
   ' subroutine   : cmdSave1_Click
   ' description  : cancel all changes made since last save ,clear new colum
   '-------------------------------------------------------------------------------------
   Private Sub cmdSave1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave1.Click
      On Error GoTo ErrHand:

      DataGridView1.Visible = False
      fraWait1.Show()
      y = RecNum - 1
      dlyname = ""
      ' Only the New columns (even indexes 4 to 16) are cleared, in both the grid and DelArray, so
      ' the next save writes nothing for them; the table itself is not touched.
      For i = 2 To RecNum

            Dim a As Integer
            a = 4
            DataGridView1.Rows(i).Cells(a).Value = ""
            DelArray(a, i) = ""
            a = 6
            DataGridView1.Rows(i).Cells(a).Value = ""
            DelArray(a, i) = ""
            a = 8
            DataGridView1.Rows(i).Cells(a).Value = ""
            DelArray(a, i) = ""
            a = 10
            DataGridView1.Rows(i).Cells(a).Value = ""
            DelArray(a, i) = ""
            a = 12
            DataGridView1.Rows(i).Cells(a).Value = ""
            DelArray(a, i) = ""
            a = 14
            DataGridView1.Rows(i).Cells(a).Value = ""
            DelArray(a, i) = ""
            a = 16
            DataGridView1.Rows(i).Cells(a).Value = ""
            DelArray(a, i) = ""
      Next

      jackrabbit = 0
      DataGridView1.Visible = True
      fraWait1.Cursor = Cursors.Default
      fraWait1.Close()
      frmSave.Close()

      cmdSave.Visible = False
      cmdSave1.Visible = False
      cmdSave2.Visible = False
      cmdAddrec.Visible = True
      cmdEngMet.Visible = True
      ' Clearing IsDel lets CellBeginEdit allow edits again.
      IsDel = False
        'jump to the last record
        DataGridView1.FirstDisplayedScrollingRowIndex = DataGridView1.RowCount - 1
        cmdBack2.Focus()

      Exit Sub
ErrHand:
      MsgBox(Err.Description)
      Err.Clear()
   End Sub
   '--------------------------------------------------------------------------------------
   ' subroutine   : cmdSave2_Click
   ' description  : cancel all the changes u have made since u open this
   '              : file
   '--------------------------------------------------------------------------------------
   Private Sub cmdSave2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave2.Click
      On Error GoTo ErrHand:

      lblInfo.Visible = True
      DataGridView1.Visible = False
      fraWait1.Show()
      cmdSave.Visible = False
      cmdSave1.Visible = False
      cmdSave2.Visible = False

      ' CvSw is reset to 1 before fillfirstfile runs, and the button text is then taken from Cv(0,
      ' 2).
      CvSw = 1

      Call fillfirstfile()
      cmdEngMet.Text = Cv(0, 2)
      ' The grid is rebuilt from dly_temp after fillfirstfile runs, so it shows whatever that call
      ' leaves in the table.
      Call SetupDataGrid()
      DataGridView1.FirstDisplayedScrollingRowIndex = DataGridView1.RowCount - 1
      cmdBack2.Focus()
      DataGridView1.Visible = True
      fraWait1.Cursor = Cursors.Default

      fraWait1.Close()
      frmSave.Close()
      cmdSave.Visible = False
      cmdSave1.Visible = False
      cmdSave2.Visible = False
      cmdAddrec.Visible = True
      cmdEngMet.Visible = True
      IsDel = False
      Exit Sub
ErrHand:
      MsgBox(Err.Description)
      Err.Clear()

   End Sub

   '-------------------------------------------------------------------------
   ' subroutine   : DataGridView1_CellEndEdit
   ' description  : show the save buttons when a cell has been edited
   '-------------------------------------------------------------------------
   Private Sub DataGridView1_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellEndEdit
      ' Any finished cell edit shows all three save buttons and hides add-record and unit
      ' switching, so the grid is not rebuilt while edits are pending.
      cmdSave.Visible = True
      cmdSave1.Visible = True
      cmdSave2.Visible = True
      cmdAddrec.Visible = False
      cmdEngMet.Visible = False
   End Sub

    Private Sub DataGridView1_CellLeave(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellLeave

        If CelEDIT = True Then Exit Sub

    End Sub

    Private Sub DataGridView1_CellValidated(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellValidated
        Dim Response As Integer, CheckV As Double, CentTemp As Double
        Dim Row As Integer, Col As Integer
        ' Only New-value cells of data rows are checked: rows 0 and 1 are headers, and columns 0
        ' to 3 hold the date and the first Current value.
        If CelEDIT = True Then Exit Sub
        Row = e.RowIndex
        If Row < 2 Then Exit Sub
        Col = e.ColumnIndex
        If Col < 4 Then Exit Sub
        ' Clearing a New cell, or typing text that is not a number, also clears its pending edit,
        ' so the save skips that field. The text typed is read, as Mono raises this event before
        ' it stores the value in the cell.
        If Not IsNumeric(DataGridView1.Rows(Row).Cells(Col).EditedFormattedValue) Then
            DelArray(Col, Row) = ""
        Else
            ' A numeric entry is first stored in DelArray, then cleared from DelArray and the cell
            ' when the user rejects it or it fails a hard limit.
            CheckV = DataGridView1.Rows(Row).Cells(Col).EditedFormattedValue

            Select Case Col

                ' Solar radiation below 0 is rejected outright; above 35 the user is asked whether
                ' to keep it.
                Case 4
                    DelArray(Col, Row) = CheckV
                    If CheckV < 0 Then
                        MsgBox(" then value of " & CheckV & " Can not be less then 0 and can not work")
                        DelArray(Col, Row) = ""
                        DataGridView1.Rows(Row).Cells(Col).Value = ""
                    End If

                    If CheckV > 35 Then
                        Response = MsgBox(" then value of " & CheckV & " is out of the range of 35. do you want to keep it anway? ", vbQuestion + vbYesNo, "Out of Range")
                        If Response = vbNo Then
                            DelArray(Col, Row) = ""
                            DataGridView1.Rows(Row).Cells(Col).Value = ""
                        End If
                    End If

                ' Temperatures are compared in the stored scale: when Cv(0, 4) is 2 the typed
                ' value passes through FarenToCent first, and outside -50 to 50 the user is asked.
                Case 6, 8
                    DelArray(Col, Row) = CheckV

                    If Cv(0, 4) = 2 Then
                        CentTemp = FarenToCent(CheckV)
                    Else
                        CentTemp = CheckV
                    End If
                    If CentTemp < (-50) Then
                        Response = MsgBox(" then value of " & CheckV & " is out of the range. do you want to keep it anway? ", vbQuestion + vbYesNo, "Out of Range")
                        If Response = vbNo Then
                            DelArray(Col, Row) = ""
                            DataGridView1.Rows(Row).Cells(Col).Value = ""
                        End If
                    End If

                    If CentTemp > 50 Then
                        Response = MsgBox(" then value of " & CheckV & " is out of the range. do you want to keep it anway? ", vbQuestion + vbYesNo, "Out of Range")
                        If Response = vbNo Then
                            DelArray(Col, Row) = ""
                            DataGridView1.Rows(Row).Cells(Col).Value = ""
                        End If
                    End If

                Case 10
                    ' 999 is accepted as is without range checks; any other value is scaled by
                    ' Cv(0, 6) as on save, rejected below 0 and questioned above 350. Typing 400
                    ' when Cv(0, 6) is 1 gives 400 and prompts.
                    If CheckV = 999 Then
                        DelArray(Col, Row) = CheckV
                    Else
                        DelArray(Col, Row) = CheckV
                        CentTemp = CheckV * Cv(0, 6)
                        If CentTemp < 0 Then
                            MsgBox(" then value of " & CheckV & " is out of the lower range can not work. ")
                            DelArray(Col, Row) = ""
                            DataGridView1.Rows(Row).Cells(Col).Value = ""
                        End If
                        If CentTemp > 350 Then
                            Response = MsgBox(" then value of " & CheckV & " is out of the upper range. do you want to keep it anway? ", vbQuestion + vbYesNo, "Out of Range")
                            If Response = vbNo Then
                                DelArray(Col, Row) = ""
                                DataGridView1.Rows(Row).Cells(Col).Value = ""
                            End If
                        End If
                    End If

                ' RHUM must lie from 0 to 100; values outside it are rejected without a prompt.
                Case 12
                    DelArray(Col, Row) = CheckV

                    If CheckV < 0 Then
                        MsgBox(" then value of " & CheckV & " is out of the lower range can not work. ")
                        DelArray(Col, Row) = ""
                        DataGridView1.Rows(Row).Cells(Col).Value = ""
                    End If
                    If CheckV > 100 Then
                        MsgBox(" then value of " & CheckV & " is out of the upper range. ")
                        DelArray(Col, Row) = ""
                        DataGridView1.Rows(Row).Cells(Col).Value = ""
                    End If

                ' Wind is scaled by Cv(0, 9) as on save; a result below 0 is rejected and one
                ' above 90 prompts.
                Case 14
                    DelArray(Col, Row) = CheckV
                    CentTemp = CheckV * Cv(0, 9)
                    If CentTemp < 0 Then
                        MsgBox(" then value of " & CheckV & " is out of the range. ")
                        DelArray(Col, Row) = ""
                        DataGridView1.Rows(Row).Cells(Col).Value = ""
                    End If
                    If CentTemp > 90 Then
                        Response = MsgBox(" then value of " & CheckV & " is out of the range. do you want to keep it anway? ", vbQuestion + vbYesNo, "Out of Range")
                        If Response = vbNo Then
                            DelArray(Col, Row) = ""
                            DataGridView1.Rows(Row).Cells(Col).Value = ""
                        End If
                    End If

                ' CO2 of 0 is accepted without checks; any nonzero value outside 250 to 700
                ' prompts.
                Case 16
                    DelArray(Col, Row) = CheckV
                    If CheckV <> 0 Then

                        If CheckV < 250 Then
                            Response = MsgBox(" then value of " & CheckV & " is out of the normal range 250 to 700. do you want to keep it anway? ", vbQuestion + vbYesNo, "Out of Range")
                            If Response = vbNo Then
                                DelArray(Col, Row) = ""
                                DataGridView1.Rows(Row).Cells(Col).Value = ""
                            End If
                        End If

                        If CheckV > 700 Then
                            Response = MsgBox(" then value of " & CheckV & " is out of the normal range 250 to 700. do you want to keep it anway? ", vbQuestion + vbYesNo, "Out of Range")
                            If Response = vbNo Then
                                DelArray(Col, Row) = ""
                                DataGridView1.Rows(Row).Cells(Col).Value = ""
                            End If
                        End If
                    End If

            End Select

        End If
    End Sub

    Private Sub DataGridView1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DataGridView1.KeyDown
        ' The Delete key shows save and full revert but hides cmdSave1, since clearing the New
        ' columns does nothing about deleted rows, and sets IsDel to block editing until one of
        ' those is used.
        If e.KeyValue = Keys.Delete Then
            cmdSave.Visible = True
            cmdSave1.Visible = False
            cmdSave2.Visible = True
            cmdAddrec.Visible = False
            cmdEngMet.Visible = False
            IsDel = True
        End If
    End Sub

    Private Sub DataGridView1_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView1.MouseClick
        ' Clicking the grid clears any hover text left in lblInfo.
        lblInfo.Text = ""

    End Sub

    ''' <summary>
    ''' The hover handlers put a description of each save button in lblInfo, and the leave handlers
    ''' clear it.
    ''' </summary>
    Private Sub cmdSave1_MouseHover(ByVal sender As Object, ByVal e As EventArgs) Handles cmdSave1.MouseHover
        lblInfo.Text = "Cancel all change(clear new colum)made scene last Save."
    End Sub
    Private Sub cmdSave2_MouseHover(ByVal sender As Object, ByVal e As EventArgs) Handles cmdSave2.MouseHover
        lblInfo.Text = "You are losing all the changes you have made to this Daily Weather file."
    End Sub

    Private Sub cmdSave_MouseHover(ByVal sender As Object, ByVal e As EventArgs) Handles cmdSave.MouseHover
        lblInfo.Text = "Saving all changes."
    End Sub
    Private Sub cmdSave_MouseLeave(ByVal sender As Object, ByVal e As EventArgs) Handles cmdSave.MouseLeave
        lblInfo.Text = ""
    End Sub
    Private Sub cmdSave2_MouseLeave(ByVal sender As Object, ByVal e As EventArgs) Handles cmdSave2.MouseLeave
        lblInfo.Text = ""
    End Sub
    Private Sub cmdSave1_MouseLeave(ByVal sender As Object, ByVal e As EventArgs) Handles cmdSave1.MouseLeave
        lblInfo.Text = ""
    End Sub
    Private Sub cmdAddrec_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAddrec.Click
        ' The add-date fields are reset before AddDayEdit opens.
        AddDate = False
        Addyear = 0
        AddMO = 0
        AddDay = 0
        AddDayEdit.Show()
    End Sub

    Private Sub cmdMissDay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMissDay.Click
        ' ALLYR writes new records straight to the table, so afterwards only the full revert is
        ' offered among the save buttons.
        Call ALLYR()
        DataGridView1.FirstDisplayedScrollingRowIndex = DataGridView1.RowCount - 1
        cmdBack2.Focus()
        cmdSave.Visible = False
        cmdSave1.Visible = False
        cmdSave2.Visible = True
        cmdAddrec.Visible = True
        IsDel = False
        cmdEngMet.Visible = True
    End Sub

    Private Sub cmdBack2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBack2.Click

        frmSave.Show()
        ' Exportfilename is set to importfilename before Writeflatfile runs, and frmSave stays
        ' shown during that call.
        Exportfilename = importfilename
        Call Writeflatfile()
        frmSave.Close()
        ' Both database handles are closed only when set, then control returns to frmEdit1.
        DatabaseOut?.Close()
        dbsDB?.Close()
        Me.Close()
        frmEdit1.Show()

    End Sub


End Class

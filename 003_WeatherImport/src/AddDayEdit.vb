''' <summary>
''' Adds one empty day to the dly_temp weather table from the year, month and day typed into the
''' form. Text that Val cannot read gives 0, so a blank year fails the TY &lt; 1 test. GoodDate is
''' set True just before CkMyDate, so a False afterwards comes from that check. A Seek on the "date"
''' index refuses a date already present. Otherwise the new row holds just the date, and the Add*
''' globals tell frmEdit, refreshed before the form closes, which day was added.
''' </summary>
Public Class AddDayEdit

    Private Sub AddDayEdit_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.CenterToScreen()
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Dim TY As Integer, TM As Integer, TD As Integer
        TY = Val(txtYear.Text)
        TM = Val(txtMonth.Text)
        TD = Val(txtDay.Text)
        Leapyear(TY)
        GoodDate = True
        CkMyDate(TM, TD)
        If TY < 1 Or GoodDate = False Then
            MsgBox("The date you entered is not a valid date", vbInformation, "Message from: Add A Day")
            Exit Sub
        End If
        DlyTbl = MyDatabase.OpenRecordset("dly_temp")
        With DlyTbl
            .Index = "date"
            .Seek("=", TY, TM, TD)
            If Not .NoMatch Then
                .Close()
                MsgBox("This date is already in the weather file", vbInformation, "Message from: Add A Day")
                Exit Sub
            End If
            ' the weather values keep the table's default, 999, as the days ALLYR adds
            .AddNew()
            .Fields("year").Value = TY
            .Fields("month").Value = TM
            .Fields("day").Value = TD
            .Update()
            .Close()
        End With
        AddDate = True
        Addyear = TY
        AddMO = TM
        AddDay = TD
        frmEdit.SetupDataGrid()
        Me.Close()
    End Sub

    Private Sub cmdBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBack.Click
        Me.Close()
    End Sub
End Class

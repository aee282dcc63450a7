Imports WeatherImport
Imports Dao = Microsoft.Office.Interop.Access.Dao

''' <summary>Station databases: edit a station's days, delete a station.</summary>
Public Class StationTests

    ''' <summary>A copy of the installed sample station database with its daily files.</summary>
    Friend Shared Function Stations() As String
        ' The returned path ends in "/" (from NewFolder), so callers add file names directly.
        Dim folder As String = NewFolder()
        For Each file As String In Directory.GetFiles(WeatherImportTests.Installed & "stations")
            IO.File.Copy(file, folder & Path.GetFileName(file))
        Next
        Return folder
    End Function

    ''' <summary>
    ''' Rows reads the whole table through DAO and trims each LOOKUP before comparing, so a lookup
    ''' stored with trailing blanks still counts.
    ''' </summary>
    Friend Shared Function Rows(ByVal mdb As String, ByVal table As String, ByVal lookup As String) As Integer
        Dim db As Dao.Database = New Dao.DBEngine().OpenDatabase(mdb)
        Dim rs As Dao.Recordset = db.OpenRecordset(table)
        Dim count As Integer = 0
        Do Until rs.EOF
            If Trim(rs.Fields("LOOKUP").Value) = lookup Then count += 1
            rs.MoveNext()
        Loop
        db.Close()
        Return count
    End Function

    <Fact>
    Public Sub EditByStationLoadsAndRewritesThatStationsDays()
        Dim folder As String = Stations()
        UI.Run(Sub()
                   Click(WeatherImportTests.Menu(), "cmdEditFile")
                   Dim pick As frmEdit1 = WeatherImport.My.MyProject.Forms.frmEdit1
                   ' The database path is queued before the click, so the file dialog cmdSelWS
                   ' opens receives it.
                   Files.Enqueue(folder & "stations.mdb")
                   pick.cmdSelWS.PerformClick()
                   Assert.Equal(folder, MDBPath2)
                   Assert.Equal({"TXAUSTIN", "TXHOUSTON"}, pick.cboSelST.Items.Cast(Of String)())
                   pick.cboSelST.SelectedItem = "TXHOUSTON"
                   Dim editor As frmEdit = WeatherImport.My.MyProject.Forms.frmEdit
                   Assert.Equal(367, editor.DataGridView1.Rows.Count)
                   Assert.Equal(22.68, CDbl(editor.DataGridView1.Rows(2).Cells(5).Value))
                   ' Grid row 2 holds 2019-01-01, as the check on days(0) shows; "21" goes into
                   ' its column 6.
                   WeatherImportTests.Type(editor.DataGridView1, 2, 6, "21")
                   editor.cmdSave.PerformClick()
                   editor.cmdBack2.PerformClick()
               End Sub)
        Dim days() As String = File.ReadAllLines(folder & "txhou.dly")
        Assert.Equal(365, days.Length)
        ' The typed value is written back as "    21", six wide, in place of that day's old value.
        Assert.Equal("  2019   1   1   8.2    21  4.12  0.00   0.8  4.14", days(0).Substring(0, 50))
    End Sub

    <Fact>
    Public Sub DeletingAStationLeavesNoRowNorFileOfIt()
        Dim folder As String = Stations()
        ' a lookup stored with trailing blanks is the one the list shows trimmed
        Dim db As Dao.Database = New Dao.DBEngine().OpenDatabase(folder & "stations.mdb")
        db.Execute("UPDATE WEATHER_LIST SET LOOKUP = 'TXAUSTIN  ' WHERE LOOKUP = 'TXAUSTIN'")
        db.Close()
        UI.Run(Sub()
                   Click(WeatherImportTests.Menu(), "cmdDelSW")
                   Dim delete As frmDeleteWS = WeatherImport.My.MyProject.Forms.frmDeleteWS
                   ' DLYPath ends in a backslash, so the folder's trailing "/" is swapped before
                   ' comparing.
                   Assert.Equal(folder.TrimEnd("/"c) & "\", DLYPath)
                   delete.cboSW.SelectedItem = "TXAUSTIN"
                   delete.cmdDelSW.PerformClick()
                   Assert.Equal({"TXHOUSTON"}, delete.cboSW.Items.Cast(Of String)())
                   Assert.False(File.Exists(folder & "txaus.dly"))
                   Assert.True(File.Exists(folder & "txhou.dly"))
                   Assert.Equal(0, Rows(folder & "stations.mdb", "WEATHER_DATA", "TXAUSTIN"))
                   Assert.Equal(0, Rows(folder & "stations.mdb", "WEATHER_LIST", "TXAUSTIN"))
                   Assert.Equal(12, Rows(folder & "stations.mdb", "WEATHER_DATA", "TXHOUSTON"))
                   Assert.Equal(1, Rows(folder & "stations.mdb", "WEATHER_LIST", "TXHOUSTON"))
                   ' the last station too, which leaves the list empty
                   delete.cboSW.SelectedItem = "TXHOUSTON"
                   delete.cmdDelSW.PerformClick()
                   Assert.Empty(delete.cboSW.Items)
                   delete.cmdBack.PerformClick()
               End Sub, folder.TrimEnd("/"c) & "\stations.mdb")
        ' After the last delete, its daily file and list row are checked outside the forms'
        ' thread.
        Assert.False(File.Exists(folder & "txhou.dly"))
        Assert.Equal(0, Rows(folder & "stations.mdb", "WEATHER_LIST", "TXHOUSTON"))
    End Sub
End Class

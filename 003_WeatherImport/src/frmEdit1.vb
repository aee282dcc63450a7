''' <summary>
''' Lets the user pick a daily weather (.dly) file to edit, either directly through a file dialog or
''' by choosing a station from an .mdb database's WEATHER_LIST table. Both routes set the shared
''' importfilename, hide this form behind fraWait1 while fillfirstfile runs, then show frmEdit.
''' Opening a database fills cboSelST and the shared WSArray with each station's lookup and its
''' derived .dly path. Choosing a combo entry then maps the text back to a path through WSArray.
''' Errors are shown in a message box and bring this form back.
''' </summary>
Public Class frmEdit1

    Private Sub cmdBack_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdBack.Click

        fMain.Show()
        Me.Close()


    End Sub

    Private Sub cmdSelDly_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSelDly.Click
        On Error GoTo oops
        ' MyLoad is reset before each direct file choice, and BackOut counts entries into the edit
        ' path; error 32755 decrements it again.
        MyLoad = False
        BackOut = BackOut + 1
        importfilename = ""
        OpenFileDialog1.FileName = ""
        OpenFileDialog1.InitialDirectory = ""
        OpenFileDialog1.Title = "Open A  DLY File To Edit"
        OpenFileDialog1.Filter = "Weather Files (*.dly)|*.dly"
        OpenFileDialog1.ShowDialog()

        importfilename = OpenFileDialog1.FileName

        ' FileName was cleared before the dialog opened, so an empty name means no file was chosen
        ' and this form stays visible.
        If importfilename = "" Then
            Exit Sub
        End If
        Me.Hide()
        fraWait1.Show()
        ' Refresh paints the wait form before fillfirstfile runs on this same thread.
        fraWait1.Refresh()
        fillfirstfile()
        fraWait1.Close()
        frmEdit.Show()

        Exit Sub
oops:
        ' For 32755, the BackOut increment is undone and this form returns. Other errors are
        ' shown, and this form returns.
        If Err.Number = 32755 Then
            Err.Clear()
            BackOut = BackOut - 1
            Me.Show()
            fraWait1.Close()
            Exit Sub
        End If
        MsgBox(Err.Description)
        Me.Show()
        fraWait1.Close()
        Err.Clear()
    End Sub

    Private Sub cmdSelWS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSelWS.Click
        On Error GoTo oops
        importfilename = ""
        OpenFileDialog1.FileName = ""
        OpenFileDialog1.InitialDirectory = ""
        OpenFileDialog1.Title = "Open Database"
        OpenFileDialog1.Filter = "Database (*.mdb)|*.mdb"
        OpenFileDialog1.ShowDialog()

        MDBPath = OpenFileDialog1.FileName

        Dim j As Integer
        j = Len(Globle.MDBPath)

        Dim TempS As String = ""
        Dim ii As Integer = 0
        Dim TemPS2 As String

        ' Finds the last \ or / so the folder keeps its trailing separator, e.g.
        ' "C:\cpm0320V2\x.mdb" gives ii = 13 and "C:\cpm0320V2\". With neither, ii stays 0
        ' and both paths become "".
        For i = 1 To j
            TempS = Mid(MDBPath, i, 1)

            If TempS = "\" Or TempS = "/" Then
                ii = i
            End If
        Next

        MDBPath2 = Mid(MDBPath, 1, ii)
        DLYPath = Mid(MDBPath, 1, ii)


        ' Both strings are upper-cased, so the folder test ignores case; "C:\cpm0320V2\" matches
        ' and becomes "C:\cpm0320V2\EPIC\".
        TemPS2 = UCase(DLYPath)
        Dim TestS2 As String = "cpm0320V2"
        TestS2 = UCase(TestS2)
        Dim p2 As Integer
        p2 = TemPS2.IndexOf(TestS2, 0)

        If p2 <> -1 Then
            DLYPath = (DLYPath + "EPIC" & "\")
        End If


        ' TemPS2 still holds the folder as it was before EPIC\ was added, so a folder containing
        ' both names gets EPIC\ and then apexprog\ appended.
        TestS2 = "WinAPEX"
        TestS2 = UCase(TestS2)
        p2 = TemPS2.IndexOf(TestS2, 0)
        If p2 <> -1 Then
            DLYPath = (DLYPath + "apexprog" & "\")
        End If


        DatabaseOut = Myworkspace.OpenDatabase(MDBPath)

        Dim kk As Integer
        kk = 0

        WSTable = DatabaseOut.OpenRecordset("WEATHER_LIST")



        Dim TotalStations As Integer
        ' Stations fill columns 1 to the record count, and (0,0) holds that count; the array is
        ' sized past the count, which leaves spare columns.
        TotalStations = WSTable.RecordCount + 1
        ReDim WSArray(2, TotalStations + 1)

        cboSelST.Items.Clear()
        With WSTable
            ' With this index set, the walk follows Lookup order, so combo entries and WSArray
            ' columns share the same order.
            .Index = "Lookup"
            .MoveFirst()
            Do While Not .EOF
                kk = kk + 1
                cboSelST.Items.Add(Trim(.Fields("Lookup").Value))
                WSArray(1, kk) = Trim(.Fields("Lookup").Value)
                ' The daily file path is the chosen folder plus the trimmed STATION value plus
                ' ".dly", the name the station's daily file is written and deleted under.
                WSArray(2, kk) = DLYPath + Trim(.Fields("STATION").Value) + ".dly"
                .MoveNext()
            Loop
        End With
        WSArray(0, 0) = kk
        Exit Sub
oops:
        MsgBox(Err.Description)
        Err.Clear()

    End Sub

    Private Sub cboSelST_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboSelST.SelectedValueChanged
        On Error GoTo oops
        Me.Hide()
        fraWait1.Show()


        Dim i As Integer
        ' Every column is checked, so with duplicate lookups the last match wins; with no match,
        ' importfilename keeps its previous value.
        For i = 1 To WSArray(0, 0)
            If WSArray(1, i) = cboSelST.Text Then
                importfilename = WSArray(2, i)
            End If
        Next i

        fillfirstfile()
        fraWait1.Close()
        frmEdit.Show()

        Exit Sub
oops:
        MsgBox(Err.Description)
        Me.Show()
        fraWait1.Close()
        Err.Clear()
    End Sub

    Private Sub frmEdit1_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Dim scrnHeight As Integer
        scrnHeight = System.Windows.Forms.Screen.PrimaryScreen.Bounds.Size.Height

        Dim scrnWidth As Integer
        scrnWidth = System.Windows.Forms.Screen.PrimaryScreen.Bounds.Size.Width

        ' The form recenters on each activation unless it is maximised or minimised.
        If Me.WindowState = FormWindowState.Normal Then
            Me.CenterToScreen()
        End If
    End Sub

    Private Sub cboSelST_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboSelST.SelectedIndexChanged


    End Sub

    Private Sub frmEdit1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.CenterToScreen()
    End Sub
End Class

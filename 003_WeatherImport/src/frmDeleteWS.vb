''' <summary>
''' Deletes a weather station picked by its trimmed Lookup value, using the shared DatabaseOut
''' database, which must already be open when the form loads. On load, the combo box is filled from
''' WEATHER_LIST in Lookup index order. Choosing an entry stores it in swnamed, scans WEATHER_LIST
''' for its STATION value, puts that value in the shared DlyName, and reveals the delete button, so
''' a selection must come before any delete. Deleting removes the DLYPath file named DlyName plus
''' ".dly" if it exists, then removes the matching rows in WEATHER_DATA and WEATHER_LIST, refills
''' the list and hides the button again. Back closes both databases and returns to fMain.
''' </summary>
Public Class frmDeleteWS

    Dim swnamed As String

    Private Sub cmdBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBack.Click
        DatabaseOut.Close()
        dbsDB.Close()
        Me.Close()
        fMain.Show()
    End Sub

    Private Sub frmDeleteWS_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        CenterToScreen()
        WSTable = DatabaseOut.OpenRecordset("WEATHER_LIST")
        cboSW.Items.Clear()
        cmdDelSW.Visible = False
        With WSTable
            .Index = "Lookup"
            If .RecordCount > 0 Then .MoveFirst()
            Do Until .EOF
                cboSW.Items.Add(Trim(.Fields("Lookup").Value))
                .MoveNext()
            Loop
            .Close()
        End With
    End Sub

    Private Sub cboSW_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboSW.SelectedValueChanged
        swnamed = cboSW.Text
        If swnamed = "" Then
See_Ya:
        Else
            WSTable = DatabaseOut.OpenRecordset("WEATHER_LIST")
            With WSTable
                .Index = "Lookup"
                .MoveFirst()
                Do Until .EOF
                    If Trim(.Fields("Lookup").Value) = swnamed Then
                        DlyName = .Fields("STATION").Value
                    End If
                    .MoveNext()
                Loop
                .Close()
            End With
            cmdDelSW.Visible = True
        End If
    End Sub

    Private Sub cmdDelSW_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDelSW.Click

        Exists = IO.File.Exists(DLYPath & DlyName & ".dly")
        If Exists Then
            Dim ThisFile As New System.IO.FileInfo(DLYPath & DlyName & ".dly")
            ThisFile.Delete()
        End If

        WSDataTbl = DatabaseOut.OpenRecordset("WEATHER_DATA")
        With WSDataTbl
            .MoveFirst()
            Do Until .EOF
                If Trim(.Fields("LOOKUP").Value) = swnamed Then
                    .Delete()
                End If
                .MoveNext()
            Loop
            .Close()
        End With

        WSTable = DatabaseOut.OpenRecordset("WEATHER_LIST")
        With WSTable
            .Index = "Lookup"
            .MoveFirst()
            Do Until .EOF
                If Trim(.Fields("Lookup").Value) = swnamed Then
                    .Delete()
                End If
                .MoveNext()
            Loop

            cboSW.Items.Clear()
            .Index = "Lookup"
            If .RecordCount > 0 Then .MoveFirst()
            Do Until .EOF
                cboSW.Items.Add(Trim(.Fields("Lookup").Value))
                .MoveNext()
            Loop
            .Close()
        End With

        cboSW.Text = ""
        cmdDelSW.Visible = False

    End Sub
End Class

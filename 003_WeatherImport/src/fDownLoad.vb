''' <summary>
''' Runs an embedded web browser over the addresses stored in the NetAddress table and lists them in
''' a combo box, opening the row whose AdresNum is 2 when the form loads. When an address is
''' selected, or the browser moves back or forward, the handler looks up the matching row through
''' the "Address" index and passes its AdresNum to SetuplstInfo. SetuplstInfo reads that row through
''' the "AdNum" index and decides whether the convert panel shows and what its button says. The
''' chosen dlyexe value stays in the shared DlyString until cmdConvert runs it with Shell. AdobeName
''' is refreshed from the matched row's AdobeFile for the help form.
''' </summary>
Public Class fDownLoad

    Private Sub cmdBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBack.Click
        Me.Close()
        fMain.Show()
    End Sub

    Private Sub fDownLoad_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Me.CenterToScreen()
    End Sub

    Private Sub fDownLoad_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AddressTbl = MyDatabase.OpenRecordset("NetAddress")
        cboAddress.Items.Clear()
        Q = 0
        With AddressTbl
            .MoveFirst()
            Do While Not .EOF
                ' The help button's visibility is reset for every row, so after the loop it
                ' reflects only the last row read.
                Q = .Fields("AdresNum").Value
                cboAddress.Items.Add(.Fields("Address").Value)
                If Q = 2 Then
                    StartingAddress = .Fields("Address").Value
                    AdobeName = .Fields("AdobeFile").Value
                    CmdMHelp.Visible = True
                Else
                    CmdMHelp.Visible = False
                End If
                .MoveNext()
            Loop
            .Close()
        End With
        ' In VB, Len of Nothing is 0, so a StartingAddress that was never set also skips
        ' navigation.
        If Len(StartingAddress) > 0 Then
            cboAddress.Text = StartingAddress
            Me.WebBrowser1.Navigate(StartingAddress)
        End If

        ' This configures the convert panel from row 2, the same row that supplied the starting
        ' address.
        SetuplstInfo(2)
    End Sub

    Private Sub cboAddress_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cboAddress.KeyDown
        ' Suppressing every key stops typed addresses, so the combo text changes only through list
        ' selection or back/forward syncing.
        e.SuppressKeyPress = True
    End Sub

    Private Sub CmdMHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdMHelp.Click
        frmAdobe.Show()
    End Sub

    Private Sub CmdWback_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        WebBrowser1.GoBack()
    End Sub

    Private Sub cmdRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        WebBrowser1.Refresh()
    End Sub

    Private Sub cmdWforward_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        WebBrowser1.GoForward()
    End Sub

    ''' <summary>
    ''' AdresNum picks the NetAddress row. On no match, DlyString and TitleString keep their previous
    ''' values; errors are swallowed and leave the panel as it was.
    ''' </summary>
    Public Sub SetuplstInfo(ByVal AdresNum As Integer)
        On Error GoTo Err_Handler
        Addresio = MyDatabase.OpenRecordset("NetAddress")
        With Addresio
            ' Seek works only on a table recordset with an index set, so Index must be assigned
            ' before Seek.
            .Index = "AdNum"
            .Seek("=", AdresNum)
            If Not .NoMatch Then
                ' UCase makes the check case-insensitive: "None" or "none" clears both strings and
                ' hides the panel below.
                If UCase(.Fields("dlyexe").Value) = "NONE" Then
                    DlyString = ""
                    TitleString = ""
                Else
                    DlyString = .Fields("dlyexe").Value
                    TitleString = .Fields("Tidle").Value
                End If
            End If
            .Close()
        End With
        If DlyString = "" Then
            frmConvert.Visible = False
        Else
            frmConvert.Visible = True
            cmdConvert.Text = TitleString
        End If
        Exit Sub
Err_Handler:
        Err.Clear()
    End Sub

    Private Sub cmdConvert_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdConvert.Click
        ' WPath and DlyString are joined with no separator, so WPath must end in one when
        ' DlyString is a bare file name. With Wait False, Shell returns the process ID straight
        ' away.
        Dim RetValue As Long = Shell(WPath & DlyString, AppWinStyle.NormalFocus, False, -1)
    End Sub

    Private Sub cboAddress_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboAddress.SelectedIndexChanged
        WebBrowser1.Navigate(cboAddress.Text)
        CmdMHelp.Visible = True
        AddressTbl = MyDatabase.OpenRecordset("NetAddress")
        With AddressTbl
            .Index = "Address"
            ' Seek needs an exact text match. On a miss, SetuplstInfo is not called and the
            ' convert panel keeps its previous state.
            .Seek("=", cboAddress.Text)
            If Not .NoMatch Then
                SetuplstInfo(.Fields("AdresNum").Value)
                AdobeName = .Fields("AdobeFile").Value
                CmdMHelp.Visible = True
            Else
                CmdMHelp.Visible = False
            End If
            .Close()
        End With
        ' The help form is closed after every selection, whether or not a row matched.
        frmAdobe.Close()
    End Sub

    Private Sub CmdWback_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs)
        WebBrowser1.GoBack()
        ' The lookup is keyed on the URL text. Uri formatting can add a trailing slash that the
        ' stored address lacks, and then Seek misses.
        cboAddress.Text = WebBrowser1.Url.ToString()
        CmdMHelp.Visible = True
        AddressTbl = MyDatabase.OpenRecordset("NetAddress")
        With AddressTbl
            .Index = "Address"
            .Seek("=", cboAddress.Text)
            If Not .NoMatch Then
                SetuplstInfo(.Fields("AdresNum").Value)
                AdobeName = .Fields("AdobeFile").Value
                CmdMHelp.Visible = True
            Else
                CmdMHelp.Visible = False
            End If
            .Close()
        End With
        frmAdobe.Close()
    End Sub

    Private Sub cmdWforward_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs)
        WebBrowser1.GoForward()
        ' Same URL-keyed lookup as the back handler, applied after a forward move.
        cboAddress.Text = WebBrowser1.Url.ToString()
        CmdMHelp.Visible = True
        AddressTbl = MyDatabase.OpenRecordset("NetAddress")
        With AddressTbl
            .Index = "Address"
            .Seek("=", cboAddress.Text)
            If Not .NoMatch Then
                SetuplstInfo(.Fields("AdresNum").Value)
                AdobeName = .Fields("AdobeFile").Value
                CmdMHelp.Visible = True
            Else
                CmdMHelp.Visible = False
            End If
            .Close()
        End With
        frmAdobe.Close()
    End Sub

    Private Sub cmdRefresh_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs)
        WebBrowser1.Refresh()
    End Sub

    Private Sub comWeb_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comWeb.Click
        ' Only moves the browser back. The combo text and convert panel are not updated.
        WebBrowser1.GoBack()
    End Sub
End Class

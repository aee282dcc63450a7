''' <summary>
''' Sizes the form to the primary screen less 50 pixels each way, centers it, and opens a
''' latitude/longitude page in the browser. Setting Height and Width in Load also raises Resize, so
''' the layout is applied before the form is first shown. Resize fits the browser to the form's
''' width, leaves 100 pixels of height, and puts the close button 5 pixels below the browser, 100
''' pixels in from its right edge. The navigation buttons use the browser's history, and closing
''' returns to frmWXPM.
''' </summary>
Public Class frmTigerMap


    Private Sub frmTigerMap_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim OSHeight As Integer = Screen.PrimaryScreen.Bounds.Size.Height
        Dim OSWidth As Integer = Screen.PrimaryScreen.Bounds.Size.Width
        Me.Height = OSHeight - 50
        Me.Width = OSWidth - 50
        Me.CenterToScreen()

        WebBrowser1.Navigate("http://www.itouchmap.com/latlong.html")

    End Sub
    Private Sub CmdWback_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdWback.Click
        WebBrowser1.GoBack()
    End Sub

    Private Sub cmdRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRefresh.Click
        WebBrowser1.Refresh()
    End Sub

    Private Sub cmdWforward_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdWforward.Click
        WebBrowser1.GoForward()
    End Sub

    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Me.Close()
        frmWXPM.Show()
    End Sub

   

    Private Sub frmTigerMap_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        WebBrowser1.Width = Me.Width
        WebBrowser1.Height = Me.Height - 100
        cmdClose.Top = WebBrowser1.Top + (WebBrowser1.Height + 5)
        cmdClose.Left = WebBrowser1.Left + (WebBrowser1.Width - 100)
    End Sub
End Class

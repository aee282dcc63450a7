''' <summary>
''' Centers the save form on the screen each time it loads.
''' </summary>
Public Class frmSave

    Private Sub frmSave_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.CenterToScreen()

    End Sub
End Class

''' <summary>
''' A form that does nothing but center itself on screen when it loads.
''' </summary>
Public Class fraWait1

    Private Sub fraWait1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.CenterToScreen()
    End Sub
End Class

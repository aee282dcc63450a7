' Shows a PDF in the embedded Acrobat control, loading the file named by WPath & AdobeName. The
' Back button closes the form.
Imports AxAcroPDFLib
Public Class frmAdobe

    Private Sub frmAdobe_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        CenterToScreen()

        AxAcroPDF1.src = WPath & AdobeName
    End Sub


    Private Sub cmdBack_Click(sender As System.Object, e As System.EventArgs) Handles cmdBack.Click

        Me.Close()

    End Sub
End Class

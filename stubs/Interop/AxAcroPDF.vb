' Stand-in for the PDF viewer control AxAcroPDFLib.AxAcroPDF of a document reader that is not
' to be had here. It renders nothing: it keeps the file it was given in src and shows its name.
Imports System.ComponentModel

Namespace AxAcroPDFLib

    Public Class AxAcroPDF
        Inherits Label
        Implements ISupportInitialize

        Private file As String = ""

        Public Property src As String
            Get
                Return file
            End Get
            Set(ByVal value As String)
                file = value
                Text = value
            End Set
        End Property

        Public Property OcxState As AxHost.State

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class
End Namespace

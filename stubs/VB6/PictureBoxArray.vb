' Stand-in for the VB6 compatibility library's PictureBoxArray
' (Microsoft.VisualBasic.Compatibility.VB6), which Mono does not ship: a control array of picture
' boxes, of which the program uses only its creation and initialization.
Imports System.ComponentModel

Namespace Microsoft.VisualBasic.Compatibility.VB6

    Public Class PictureBoxArray
        Inherits Component
        Implements ISupportInitialize

        Public Sub New(ByVal Container As IContainer)
            Container.Add(Me)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

    End Class

End Namespace

' Stands in for Microsoft.WindowsCE.Forms.InputPanel (the soft input panel of Windows CE).
' A plain Component: the program only declares InputPanel fields and makes two with New; none of
' its members are used. There is no soft keyboard here.

Namespace Microsoft.WindowsCE.Forms

    Public Class InputPanel
        Inherits System.ComponentModel.Component

        Public Sub New()
            MyBase.New()
        End Sub

    End Class

End Namespace

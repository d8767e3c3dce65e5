' Holds one description string for a list entry. ToString returns it, so a list showing this
' object displays that text.
Option Strict Off
Option Explicit On
Public Class thisListBoxItem
    Private mszDescription As String
    Public Property Description() As String
        Get
            Description = mszDescription
        End Get
        Set(ByVal Value As String)
            mszDescription = Value
        End Set
    End Property

    Public Overrides Function ToString() As String
        Return mszDescription
    End Function

End Class

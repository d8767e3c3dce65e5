''' <summary>
''' Pairs an integer Value with Description text; ToString returns Description, so a list control
''' displays the text.
''' </summary>
Public Class cRadComboItem
    Public Value As Integer
    Public Description As String

    Public Sub New(ByVal nValue As Integer, ByVal szDescription As String)
        Value = nValue
        Description = szDescription
    End Sub

    Public Overrides Function ToString() As String
        ToString = Description
    End Function

End Class

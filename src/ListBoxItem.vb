''' <summary>
''' Holds one string that list controls display as the item's text, because ToString returns that
''' value.
''' </summary>
Public Class ListBoxItem
    Dim mszTextValue As String

    Public Property TextValue() As String
        Get
            Return (mszTextValue)
        End Get
        Set(ByVal Value As String)
            mszTextValue = Value
        End Set
    End Property

    ''' <summary>
    ''' Returns Nothing until TextValue has been assigned.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return (mszTextValue)
    End Function
End Class

''' <summary>
''' Wraps a room name so that controls which display items through ToString show the name.
''' </summary>
Public Class RoomItem
    Dim szRoom As String

    Public Property Room() As String
        Get
            Return szRoom
        End Get
        Set(ByVal Value As String)
            szRoom = Value
        End Set
    End Property
    Public Overrides Function ToString() As String
        Return szRoom
    End Function
End Class

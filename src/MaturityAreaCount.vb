''' <summary>
''' Holds one maturity area's description with a running bin count, which pvteDeleteBin lowers by
''' one when a bin from that area is deleted.
''' </summary>
Public Class MaturityAreaCount

    Private mszDescription As String
    Private mlCount As Long

    Public Property Description() As String
        Get
            Return mszDescription
        End Get
        Set(ByVal Value As String)
            mszDescription = Value
        End Set
    End Property

    Public Property Count() As Long
        Get
            Return mlCount
        End Get
        Set(ByVal Value As Long)
            mlCount = Value
        End Set
    End Property

End Class

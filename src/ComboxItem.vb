''' <summary>
''' Pairs a Type string with a Description; ToString returns only the Description, so a list or
''' control that renders items through ToString shows the description while Type stays available on
''' the selected item.
''' </summary>
Public Class ComboxItem
#Region "Construction"

#End Region

#Region "Public Getters/Setters"
    Private mszType As String
    Public Property Type() As String
        Get
            Return mszType
        End Get
        Set(ByVal Value As String)
            mszType = Value
        End Set
    End Property

    Private mszDescription As String
    Public Property Description() As String
        Get
            Return mszDescription
        End Get
        Set(ByVal Value As String)
            mszDescription = Value
        End Set
    End Property

#End Region

#Region "Overrides"
    Public Overrides Function ToString() As String
        Return mszDescription
    End Function

#End Region

End Class

''' <summary>
''' Stores a list ID and a pallet string as plain read-write properties with no checks.
''' </summary>
Public Class CompletedPallets
    Private mszListID As String
    Private mszPallet As String

    Public Property ListID() As String
        Get
            Return mszListID
        End Get
        Set(ByVal value As String)
            mszListID = value
        End Set
    End Property

    Public Property Pallet() As String
        Get
            Return mszPallet
        End Get
        Set(ByVal value As String)
            mszPallet = value
        End Set
    End Property

    ''' <summary>
    ''' Gives just the pallet, so ListID is left out of any text form; an unset pallet yields
    ''' Nothing.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return mszPallet
    End Function
End Class

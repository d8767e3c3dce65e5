''' <summary>
''' Holds three text values for a truck company, each kept unchanged by its property and returned as
''' set, with Nothing until assigned.
''' </summary>
Public Class TruckCompany
    Private mszTruckCo As String
    Private mszDescription As String
    Private mszTruckNumber As String


    Public Property TruckCo() As String
        Get
            Return (mszTruckCo)
        End Get
        Set(ByVal Value As String)
            mszTruckCo = Value
        End Set
    End Property


    Public Property Description() As String
        Get
            Return (mszDescription)
        End Get
        Set(ByVal Value As String)
            mszDescription = Value
        End Set
    End Property

    Public Property TruckNumber() As String
        Get
            Return (mszTruckNumber)
        End Get
        Set(ByVal Value As String)
            mszTruckNumber = Value
        End Set
    End Property

    ''' <summary>
    ''' Returns Description instead of the type name, so anything that formats this object as text
    ''' shows the description, which is Nothing if never set.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return Description
    End Function
End Class

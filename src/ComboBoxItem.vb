''' <summary>
''' Holds seven independent values that can each be read and set, with no validation and no links
''' between them; ToString returns only Name, so any code that renders an item as text shows just
''' its name.
''' </summary>
Public Class ComboBoxItem
    Private mszName As String
    Private mnExpectedQuantity As Integer
    'new param
    Private szUsername As String
    ''' <summary>
    ''' Keeps the start time as free text rather than a DateTime, so no format is enforced; it stays
    ''' Nothing until assigned.
    ''' </summary>
    Private dat As String

    Private nPalletCount As Integer
    ''' <summary>
    ''' Defaults to 0, so an unset reading cannot be told apart from a real zero reading.
    ''' </summary>
    Private dPressureReading As Decimal
    ''' <summary>
    ''' Stays Guid.Empty until assigned.
    ''' </summary>
    Private gGuid As Guid

    'end new param
    Public Property [Name]() As String
        Get
            Return mszName
        End Get
        Set(ByVal value As String)
            mszName = value
        End Set
    End Property
    Public Property ExpectedQuantity() As Integer
        Get
            Return mnExpectedQuantity
        End Get
        Set(ByVal value As Integer)
            mnExpectedQuantity = value
        End Set
    End Property
    Public Property UserName() As String
        Get
            Return szUsername
        End Get
        Set(ByVal value As String)
            szUsername = value
        End Set
    End Property
    ''' <summary>
    ''' Callers must parse this text themselves before comparing or sorting start times.
    ''' </summary>
    Public Property DateTimeStarted() As String
        Get
            Return dat
        End Get
        Set(ByVal value As String)
            dat = value
        End Set
    End Property
    Public Property PalletCount() As Integer
        Get
            Return nPalletCount
        End Get
        Set(ByVal value As Integer)
            nPalletCount = value
        End Set
    End Property
    Public Property PressureReading() As Decimal
        Get
            Return dPressureReading
        End Get
        Set(ByVal value As Decimal)
            dPressureReading = value
        End Set
    End Property
    Public Property Guid() As Guid
        Get
            Return gGuid
        End Get
        Set(ByVal value As Guid)
            gGuid = value
        End Set
    End Property

    ''' <summary>
    ''' Returns Nothing if Name was never set.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return Name
    End Function

End Class

' Stands in for OpenNETCF.Win32.TimeZoneInformation and DateTimeEx (the device's time zone calls
' in OpenNETCF).
' A stand-in that changes nothing on the machine: DateTimeEx.SetTimeZoneInformation takes the time
' zone the program gives (DeviceDateTime.SetDeviceTimeZone) and leaves the machine's own time zone
' as it is (setting it needs root here, and belongs to the machine, not the program).
' Only the members that DeviceDateTime.vb uses are here.

Namespace OpenNETCF.Win32

    Public Class TimeZoneInformation

        Private mnBias As Integer
        Private mnDaylightBias As Integer
        Private mszStandardName As String = ""
        Private mszDaylightName As String = ""

        ''' <summary>
        ''' UTC minus local time, in minutes.
        ''' </summary>
        Public Property Bias() As Integer
            Get
                Return mnBias
            End Get
            Set(ByVal Value As Integer)
                mnBias = Value
            End Set
        End Property

        Public Property DaylightBias() As Integer
            Get
                Return mnDaylightBias
            End Get
            Set(ByVal Value As Integer)
                mnDaylightBias = Value
            End Set
        End Property

        Public Property StandardName() As String
            Get
                Return mszStandardName
            End Get
            Set(ByVal Value As String)
                mszStandardName = Value
            End Set
        End Property

        Public Property DaylightName() As String
            Get
                Return mszDaylightName
            End Get
            Set(ByVal Value As String)
                mszDaylightName = Value
            End Set
        End Property

    End Class

    Public NotInheritable Class DateTimeEx

        Private Sub New()
        End Sub

        ''' <summary>
        ''' Stand-in: checks that a time zone is given and changes nothing on the machine.
        ''' </summary>
        Public Shared Sub SetTimeZoneInformation(ByVal tzi As TimeZoneInformation)
            If tzi Is Nothing Then Throw New ArgumentNullException("tzi")
        End Sub

    End Class

End Namespace

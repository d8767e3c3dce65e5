' Stands in for OpenNETCF.Net.Networking, AdapterCollection, Adapter, AccessPointCollection and
' AccessPoint (the device's network adapters and their radio signal in OpenNETCF).
' Networking.GetAdapters lists the machine's network interfaces (System.Net.NetworkInformation),
' all but loopback, each read when GetAdapters is called. Adapter.SignalStrengthInDecibels is:
'   - 0 for an interface that is not up, which BeginEnd and OnScreenData read as "not associated";
'   - for an up interface with a radio (Linux: /sys/class/net/<name>/wireless), the signal level in
'     dBm from /proc/net/wireless, or 0 when it is not listed there (not associated);
'   - for an up interface with no radio (wired), -40 dBm: a strong signal, shown as 100%.
' NearbyAccessPoints is empty (an ordinary user cannot scan for access points here) and
' AssociatedAccessPoint is "".
' Only the members that BeginEnd.vb, Location.vb and OnScreenData.vb use are here.

Imports System.Collections.ObjectModel
Imports System.Globalization
Imports System.IO
Imports System.Net.NetworkInformation

Namespace OpenNETCF.Net

    Public Class AccessPoint

        Private ReadOnly mszName As String
        Private ReadOnly mabMacAddress() As Byte
        Private ReadOnly mnSignalStrengthInDecibels As Integer

        Friend Sub New(ByVal szName As String, ByVal abMacAddress() As Byte, ByVal nSignalStrengthInDecibels As Integer)
            mszName = szName
            mabMacAddress = abMacAddress
            mnSignalStrengthInDecibels = nSignalStrengthInDecibels
        End Sub

        Public ReadOnly Property Name() As String
            Get
                Return mszName
            End Get
        End Property

        Public ReadOnly Property MacAddress() As Byte()
            Get
                Return mabMacAddress
            End Get
        End Property

        Public ReadOnly Property SignalStrengthInDecibels() As Integer
            Get
                Return mnSignalStrengthInDecibels
            End Get
        End Property

    End Class

    Public Class AccessPointCollection
        Inherits ReadOnlyCollection(Of AccessPoint)

        Friend Sub New(ByVal lstAccessPoints As IList(Of AccessPoint))
            MyBase.New(lstAccessPoints)
        End Sub

    End Class

    Public Class Adapter

        ''' <summary>
        ''' The reading given for an up interface with no radio: strong enough for 100%.
        ''' </summary>
        Private Const WIRED_SIGNAL_DB As Integer = -40

        Private ReadOnly mszName As String
        Private ReadOnly mnSignalStrengthInDecibels As Integer

        Friend Sub New(ByVal nic As NetworkInterface)
            mszName = nic.Name
            If nic.OperationalStatus <> OperationalStatus.Up Then
                mnSignalStrengthInDecibels = 0
            ElseIf Directory.Exists("/sys/class/net/" & nic.Name & "/wireless") Then
                mnSignalStrengthInDecibels = pvteWirelessLevel(nic.Name)
            Else
                mnSignalStrengthInDecibels = WIRED_SIGNAL_DB
            End If
        End Sub

        Public ReadOnly Property Name() As String
            Get
                Return mszName
            End Get
        End Property

        Public ReadOnly Property SignalStrengthInDecibels() As Integer
            Get
                Return mnSignalStrengthInDecibels
            End Get
        End Property

        Public ReadOnly Property AssociatedAccessPoint() As String
            Get
                Return ""
            End Get
        End Property

        Public ReadOnly Property NearbyAccessPoints() As AccessPointCollection
            Get
                Return New AccessPointCollection(New List(Of AccessPoint)())
            End Get
        End Property

        ''' <summary>
        ''' The "level" column of /proc/net/wireless for the interface, in dBm; 0 when the interface
        ''' is not listed or the file cannot be read. E.g. "wlan0: 0000   54.  -56.  -256 ..." gives -56.
        ''' </summary>
        Private Shared Function pvteWirelessLevel(ByVal szInterface As String) As Integer
            Try
                For Each szLine As String In File.ReadAllLines("/proc/net/wireless")
                    Dim nColon As Integer = szLine.IndexOf(":"c)
                    If nColon < 0 OrElse szLine.Substring(0, nColon).Trim() <> szInterface Then Continue For
                    Dim aszFields() As String = szLine.Substring(nColon + 1).Split(New Char() {" "c, ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries)
                    If aszFields.Length < 3 Then Return 0
                    Dim dLevel As Double
                    If Not Double.TryParse(aszFields(2).TrimEnd("."c), NumberStyles.Float, CultureInfo.InvariantCulture, dLevel) Then Return 0
                    ' Some drivers give the level as an unsigned byte (200 for -56).
                    If dLevel > 0 Then dLevel -= 256
                    Return CInt(dLevel)
                Next
            Catch ex As Exception
            End Try
            Return 0
        End Function

    End Class

    Public Class AdapterCollection
        Inherits ReadOnlyCollection(Of Adapter)

        Friend Sub New(ByVal lstAdapters As IList(Of Adapter))
            MyBase.New(lstAdapters)
        End Sub

    End Class

    Public NotInheritable Class Networking

        Private Sub New()
        End Sub

        Public Shared Function GetAdapters() As AdapterCollection
            Dim lstAdapters As New List(Of Adapter)()
            For Each nic As NetworkInterface In NetworkInterface.GetAllNetworkInterfaces()
                If nic.NetworkInterfaceType = NetworkInterfaceType.Loopback Then Continue For
                lstAdapters.Add(New Adapter(nic))
            Next
            Return New AdapterCollection(lstAdapters)
        End Function

    End Class

End Namespace

' Stands in for OpenNETCF.IO.Serial.BasicPortSettings, DetailedPortSettings, HandshakeNone and the
' enums BaudRates, Parity, StopBits and RTSControlFlows (the serial port settings of OpenNETCF).
' Plain holders of the settings that Port hands to System.IO.Ports.SerialPort when it opens.
' Only the members and values that cScanControlSerialPort1/2.vb set are here (names written as the
' program writes them).

Namespace OpenNETCF.IO.Serial

    Public Enum BaudRates
        CBR_9600 = 9600
    End Enum

    ''' <summary>
    ''' Numbered as System.IO.Ports.Parity, which Port hands them to.
    ''' </summary>
    Public Enum Parity
        none = 0
    End Enum

    ''' <summary>
    ''' Numbered as System.IO.Ports.StopBits, which Port hands them to.
    ''' </summary>
    Public Enum StopBits
        one = 1
    End Enum

    ''' <summary>
    ''' enable: RTS on; handshake: RTS/CTS flow control.
    ''' </summary>
    Public Enum RTSControlFlows
        enable = 1
        handshake = 2
    End Enum

    Public Class BasicPortSettings

        Private meBaudRate As BaudRates = BaudRates.CBR_9600
        Private meParity As Parity = Parity.none
        Private meStopBits As StopBits = StopBits.one
        Private mnByteSize As Byte = 8

        Public Property BaudRate() As BaudRates
            Get
                Return meBaudRate
            End Get
            Set(ByVal Value As BaudRates)
                meBaudRate = Value
            End Set
        End Property

        Public Property Parity() As Parity
            Get
                Return meParity
            End Get
            Set(ByVal Value As Parity)
                meParity = Value
            End Set
        End Property

        Public Property StopBits() As StopBits
            Get
                Return meStopBits
            End Get
            Set(ByVal Value As StopBits)
                meStopBits = Value
            End Set
        End Property

        ''' <summary>
        ''' Data bits per character.
        ''' </summary>
        Public Property ByteSize() As Byte
            Get
                Return mnByteSize
            End Get
            Set(ByVal Value As Byte)
                mnByteSize = Value
            End Set
        End Property

    End Class

    Public Class DetailedPortSettings

        Private ReadOnly mobjBasicSettings As New BasicPortSettings()
        Private meRTSControl As RTSControlFlows = RTSControlFlows.enable

        ''' <summary>
        ''' The basic settings (Port.Settings).
        ''' </summary>
        Friend ReadOnly Property BasicSettings() As BasicPortSettings
            Get
                Return mobjBasicSettings
            End Get
        End Property

        Public Property RTSControl() As RTSControlFlows
            Get
                Return meRTSControl
            End Get
            Set(ByVal Value As RTSControlFlows)
                meRTSControl = Value
            End Set
        End Property

    End Class

    ''' <summary>
    ''' Settings with no flow control: RTS simply on.
    ''' </summary>
    Public Class HandshakeNone
        Inherits DetailedPortSettings

        Public Sub New()
            MyBase.New()
            Me.RTSControl = RTSControlFlows.enable
        End Sub

    End Class

End Namespace

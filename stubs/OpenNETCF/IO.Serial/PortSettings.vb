' Stands in for OpenNETCF.IO.Serial.BasicPortSettings, DetailedPortSettings, HandshakeNone and the
' enums BaudRates, Parity, StopBits and RTSControlFlows (the serial port settings of OpenNETCF).
' Plain holders of the settings that Port hands to System.IO.Ports.SerialPort when it opens.
' Only the members and values that cScanControlSerialPort1/2.vb set are here, with the few
' neighbouring values a serial line needs (names written as the program writes them).

Namespace OpenNETCF.IO.Serial

    Public Enum BaudRates
        CBR_1200 = 1200
        CBR_2400 = 2400
        CBR_4800 = 4800
        CBR_9600 = 9600
        CBR_19200 = 19200
        CBR_38400 = 38400
        CBR_57600 = 57600
        CBR_115200 = 115200
    End Enum

    Public Enum Parity
        none = 0
        odd = 1
        even = 2
        mark = 3
        space = 4
    End Enum

    Public Enum StopBits
        one = 0
        onePointFive = 1
        two = 2
    End Enum

    ''' <summary>
    ''' disable: RTS off; enable: RTS on; handshake: RTS/CTS flow control.
    ''' </summary>
    Public Enum RTSControlFlows
        disable = 0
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

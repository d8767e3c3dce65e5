' Turns bytes arriving on COM1 into cScanControl OnScan events. The constructor opens the port at
' 9600 baud, 8 data bits, no parity and one stop bit, and registers pvteSerialDataReceived. That
' handler appends each chunk as ASCII to mszScan and raises the accumulated text; an 8-byte chunk
' on a VC5090 or MC9090 is held for the next one instead.
Imports OpenNETCF.IO.Serial

Public Class cScanControlSerialPort1

    Implements cScanControl

    Public WithEvents MySerialPort As Port

    Public Event OnScan(ByVal sScanData As String) Implements cScanControl.OnScan

    Private mbAvailable As Boolean
    ''' <summary>
    ''' Accumulates text across DataReceived calls. It starts as Nothing, which concatenates as an
    ''' empty string, and is cleared after each OnScan.
    ''' </summary>
    Private mszScan As String

    Private mbIsVC5090 As Boolean
    Private mbIsMC9090 As Boolean

    Private mszSymbology As String

#Region "Properties"

    Public Property IsVC5090() As Boolean Implements cScanControl.IsVC5090
        Get
            Return mbIsVC5090
        End Get
        Set(ByVal Value As Boolean)
            mbIsVC5090 = Value
        End Set
    End Property

    Public Property IsMC9090() As Boolean Implements cScanControl.IsMC9090
        Get
            Return mbIsMC9090
        End Get
        Set(ByVal Value As Boolean)
            mbIsMC9090 = Value
        End Set
    End Property

    Public Property Symbology() As String Implements cScanControl.Symbology
        Get
            Return mszSymbology
        End Get
        Set(ByVal Value As String)
            mszSymbology = Value
        End Set
    End Property

#End Region


    Public Sub New()
        Try
            MySerialPort = New Port("COM1:", New OpenNETCF.IO.Serial.HandshakeNone)

            With MySerialPort

                .Settings.BaudRate = BaudRates.CBR_9600
                .Settings.Parity = Parity.none
                .Settings.StopBits = StopBits.one
                .Settings.ByteSize = 8
                .RThreshold = 1
                .InputLen = 0

                .DetailedSettings.RTSControl = RTSControlFlows.handshake

                ' If construction throws before this point, Available stays at its default False.
                ' The handler below is attached whether or not Open succeeded.
                If .Open = False Then
                    mbAvailable = False
                Else
                    mbAvailable = True
                End If

            End With

            AddHandler MySerialPort.DataReceived, AddressOf pvteSerialDataReceived
        Catch ex As Exception

            cErrorHandler.ApplicationErrorHandler("ScanLibrary", "cScanSerialPort1.New", ex.Message, True)

        End Try

    End Sub

    ''' <summary>
    ''' Detaches the handler before closing so that no further DataReceived callback reaches the
    ''' port while it is closed and disposed.
    ''' </summary>
    Public Sub Dispose() Implements cScanControl.Dispose

        RemoveHandler MySerialPort.DataReceived, AddressOf pvteSerialDataReceived
        If MySerialPort.IsOpen Then
            MySerialPort.Close()
        End If

        MySerialPort.Dispose()

    End Sub

    Public ReadOnly Property Available() As Boolean
        Get
            Return mbAvailable
        End Get
    End Property


    Private Sub pvteSerialDataReceived()

        ' This array is replaced by the one Input returns, so buffer.Length is the number of bytes
        ' actually read.
        Dim buffer(MySerialPort.InBufferCount - 1) As Byte
        buffer = MySerialPort.Input

        ' Every call writes these four log lines, even for an empty buffer.
        Log.WriteToLog("pvteSerialDataReceived", MySerialPort.GetType.ToString)
        Log.WriteToLog("pvteSerialDataReceived", System.Text.Encoding.UTF8.GetString(buffer, 0, buffer.Length))
        Log.WriteToLog("pvteSerialDataReceived", System.Text.Encoding.Unicode.GetString(buffer, 0, buffer.Length))
        Log.WriteToLog("pvteSerialDataReceived", System.Text.Encoding.ASCII.GetString(buffer, 0, buffer.Length))

        If buffer.Length > 0 Then

            mszScan = mszScan & System.Text.Encoding.ASCII.GetString(buffer, 0, buffer.Length)

            ' Example: on a VC5090, chunks of 8 then 4 bytes give one OnScan with all 12
            ' characters; without either flag they give two events, of 8 and 4.
            If buffer.Length = 8 And (IsVC5090 Or IsMC9090) Then
                'don't do anything at this point
                'there could be more characters coming
                'keep scanning
            Else
                RaiseEvent OnScan(mszScan)
                'make sure it only fires once
                'per scan
                mszScan = ""
            End If

        Else

            Log.WriteToLog("cScanControlSerialPort1.MySerialPort_DataReceived", "Buffer Empty")

        End If

    End Sub

End Class

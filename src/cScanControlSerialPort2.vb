' Reads barcode text from COM2 at 9600 baud, 8 data bits, no parity and one stop bit, and raises
' it through cScanControl.OnScan. DataReceived is handled only when the port opens, and open
' failures or constructor errors are shown to the user with MsgBox. Each chunk is appended as
' ASCII to mszScan. An 8-byte chunk is held back only when IsVC5090 is set; otherwise the
' accumulated text is raised and cleared.
Imports OpenNETCF.IO.Serial
Imports System.Text

Public Class cScanControlSerialPort2

    Implements cScanControl

    Public Event OnScan(ByVal sScanData As String) Implements cScanControl.OnScan

    Public WithEvents MySerialPort2 As Port

    Private mbAvailable As Boolean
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
            MySerialPort2 = New Port("COM2:", New OpenNETCF.IO.Serial.HandshakeNone)

            With MySerialPort2

                .Settings.BaudRate = BaudRates.CBR_9600
                .Settings.Parity = Parity.none
                .Settings.StopBits = StopBits.one
                .Settings.ByteSize = 8
                .RThreshold = 1
                .InputLen = 0
                .DetailedSettings.RTSControl = RTSControlFlows.handshake

                If .Open = False Then
                    mbAvailable = False
                    ' MsgBox is modal, so the constructor does not return until the user dismisses
                    ' it.
                    MsgBox("Serial Port #2 is not available.")
                Else
                    mbAvailable = True
                    AddHandler MySerialPort2.DataReceived, AddressOf pvteSerialDataReceived
                End If

            End With

        Catch ex As Exception
            MsgBox("cScanSerialPort2.New" & ex.Message)
        End Try

    End Sub

    Public Sub Dispose() Implements cScanControl.Dispose

        ' If Open failed, the handler was never added, and removing it then has no effect.
        RemoveHandler MySerialPort2.DataReceived, AddressOf pvteSerialDataReceived
        If MySerialPort2.IsOpen Then
            MySerialPort2.Close()
        End If

        MySerialPort2.Dispose()

    End Sub

    Public ReadOnly Property Available() As Boolean
        Get
            Return mbAvailable
        End Get
    End Property

    Private Sub pvteSerialDataReceived()

        Dim buffer(MySerialPort2.InBufferCount - 1) As Byte

        ' Input's array replaces the presized one, so buffer.Length is the byte count read.
        buffer = MySerialPort2.Input

        If buffer.Length > 0 Then

            mszScan = mszScan & System.Text.Encoding.ASCII.GetString(buffer, 0, buffer.Length)

            ' IsMC9090 plays no part here, so on an MC9090 every chunk raises OnScan at once.
            ' Example: chunks of 8 then 4 bytes give one 12-character event only when IsVC5090 is
            ' True.
            If buffer.Length = 8 And IsVC5090 Then
                'don't do anything at this point
                'there could be more characters coming
            Else
                RaiseEvent OnScan(mszScan)
                mszScan = ""
            End If

        Else

            ' An empty read leaves mszScan untouched, so a held 8-byte chunk still waits.
            Log.WriteToLog("cScanControlSerialPort2.MySerialPort_DataReceived", "Buffer Empty")

        End If

    End Sub

End Class

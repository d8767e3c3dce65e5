' Stands in for OpenNETCF.IO.Serial.Port and its CommEvent delegate (the serial port class of
' OpenNETCF), over System.IO.Ports.SerialPort.
' "COMn:" opens the device that the environment variable IXNOLOR_COMn names, by default
' /dev/ttyS(n-1) (COM1: is /dev/ttyS0); any other name is opened as it is given. So a scanner on a
' serial port works, and a pseudo-terminal can stand in for it (IXNOLOR_COM1=/dev/pts/3): Mono's
' SerialPort will not open a pseudo-terminal, so one is opened as a raw terminal (TerminalDevice).
' The settings (Settings, DetailedSettings) are applied when Open is called. Open returns False
' when the port cannot be opened.
' Mono's SerialPort does not raise its own DataReceived event, so while the port is open a reader
' thread takes in what arrives, keeps it in the input buffer (InBufferCount) and raises
' DataReceived, on that thread, each time at least RThreshold bytes are waiting (RThreshold 0: never).
' Input takes InputLen bytes from the buffer (InputLen 0: all of them).
' Only the members that cScanControlSerialPort1/2.vb use are here.

Imports System.Collections.Generic
Imports System.Diagnostics
Imports System.Globalization
Imports System.Threading

Namespace OpenNETCF.IO.Serial

    Public Delegate Sub CommEvent()

    Public Class Port
        Implements IDisposable

        Private Const READ_TIMEOUT_MS As Integer = 100

        Private ReadOnly mszPortName As String
        Private ReadOnly mobjSettings As DetailedPortSettings
        Private ReadOnly mobjLock As New Object()
        Private ReadOnly mlstInBuffer As New List(Of Byte)()
        ' The open device: a System.IO.Ports.SerialPort, or a TerminalDevice for a pseudo-terminal.
        Private mobjDevice As Object
        Private mthrReader As Thread
        Private mbStopReader As Boolean
        Private mnRThreshold As Integer = 1
        Private mnInputLen As Integer = 0

        Public Event DataReceived As CommEvent

        Public Sub New(ByVal szPortName As String, ByVal objSettings As DetailedPortSettings)
            If szPortName Is Nothing Then Throw New ArgumentNullException("szPortName")
            If objSettings Is Nothing Then Throw New ArgumentNullException("objSettings")
            mszPortName = szPortName
            mobjSettings = objSettings
        End Sub

        Public ReadOnly Property Settings() As BasicPortSettings
            Get
                Return mobjSettings.BasicSettings
            End Get
        End Property

        Public ReadOnly Property DetailedSettings() As DetailedPortSettings
            Get
                Return mobjSettings
            End Get
        End Property

        ''' <summary>
        ''' How many bytes must be waiting for DataReceived to be raised; 0 raises it never.
        ''' </summary>
        Public Property RThreshold() As Integer
            Get
                Return mnRThreshold
            End Get
            Set(ByVal Value As Integer)
                mnRThreshold = Value
            End Set
        End Property

        ''' <summary>
        ''' How many bytes Input takes at most; 0 takes all that are waiting.
        ''' </summary>
        Public Property InputLen() As Integer
            Get
                Return mnInputLen
            End Get
            Set(ByVal Value As Integer)
                mnInputLen = Value
            End Set
        End Property

        Public ReadOnly Property InBufferCount() As Integer
            Get
                SyncLock mobjLock
                    Return mlstInBuffer.Count
                End SyncLock
            End Get
        End Property

        ''' <summary>
        ''' Takes the waiting bytes out of the input buffer (at most InputLen of them when InputLen
        ''' is above 0); an empty array when none are waiting.
        ''' </summary>
        Public ReadOnly Property Input() As Byte()
            Get
                SyncLock mobjLock
                    Dim nCount As Integer = mlstInBuffer.Count
                    If mnInputLen > 0 AndAlso mnInputLen < nCount Then nCount = mnInputLen
                    Dim abData() As Byte = mlstInBuffer.GetRange(0, nCount).ToArray()
                    mlstInBuffer.RemoveRange(0, nCount)
                    Return abData
                End SyncLock
            End Get
        End Property

        Public ReadOnly Property IsOpen() As Boolean
            Get
                Dim objDevice As Object = mobjDevice
                If TypeOf objDevice Is TerminalDevice Then Return DirectCast(objDevice, TerminalDevice).IsOpen
                If TypeOf objDevice Is Global.System.IO.Ports.SerialPort Then Return DirectCast(objDevice, Global.System.IO.Ports.SerialPort).IsOpen
                Return False
            End Get
        End Property

        ''' <summary>
        ''' Opens the device with the current settings and starts the reader. True when the port is
        ''' open (also when it was already), False when it could not be opened.
        ''' </summary>
        Public Function Open() As Boolean
            If Me.IsOpen Then Return True

            Dim szDevice As String = DevicePath(mszPortName)
            Dim objDevice As Object = Nothing
            Dim sp As Global.System.IO.Ports.SerialPort = Nothing
            Try
                sp = New Global.System.IO.Ports.SerialPort(szDevice)
                pvteApplySettings(sp)
                sp.ReadTimeout = READ_TIMEOUT_MS
                sp.Open()
                objDevice = sp
            Catch exSerial As Exception
                If sp IsNot Nothing Then sp.Dispose()
                ' A terminal with no modem lines (a pseudo-terminal) is opened without SerialPort.
                If TypeOf exSerial Is Global.System.IO.IOException Then
                    Try
                        objDevice = TerminalDevice.Open(szDevice)
                    Catch exTerminal As Exception
                        Trace.WriteLine("OpenNETCF.IO.Serial.Port.Open " & szDevice & ": " & exTerminal.Message)
                    End Try
                End If
                If objDevice Is Nothing Then
                    Trace.WriteLine("OpenNETCF.IO.Serial.Port.Open " & szDevice & ": " & exSerial.Message)
                    Return False
                End If
            End Try

            SyncLock mobjLock
                mlstInBuffer.Clear()
            End SyncLock
            mobjDevice = objDevice
            Volatile.Write(mbStopReader, False)
            mthrReader = New Thread(AddressOf pvteReadLoop)
            mthrReader.IsBackground = True
            mthrReader.Name = "Serial reader " & mszPortName
            mthrReader.Start(objDevice)
            Return True
        End Function

        ''' <summary>
        ''' Stops the reader and closes the device. True when the port was open.
        ''' </summary>
        Public Function Close() As Boolean
            Dim objDevice As Object = mobjDevice
            If objDevice Is Nothing Then Return False

            Dim bWasOpen As Boolean = Me.IsOpen
            Volatile.Write(mbStopReader, True)
            mobjDevice = Nothing
            Dim thr As Thread = mthrReader
            mthrReader = Nothing
            ' The reader stops within one read timeout. A DataReceived handler that closes the port
            ' runs on the reader itself: no wait then (the reader stops once the handler returns).
            If thr IsNot Nothing AndAlso thr IsNot Thread.CurrentThread Then thr.Join(2000)
            Try
                If TypeOf objDevice Is TerminalDevice Then
                    DirectCast(objDevice, TerminalDevice).Close()
                Else
                    Dim sp As Global.System.IO.Ports.SerialPort = DirectCast(objDevice, Global.System.IO.Ports.SerialPort)
                    sp.Close()
                    sp.Dispose()
                End If
            Catch ex As Exception
                Trace.WriteLine("OpenNETCF.IO.Serial.Port.Close " & mszPortName & ": " & ex.Message)
            End Try
            Return bWasOpen
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            Me.Close()
            GC.SuppressFinalize(Me)
        End Sub

        ''' <summary>
        ''' The device for a port name: "COMn:" (or "COMn") is the device that IXNOLOR_COMn names,
        ''' else /dev/ttyS(n-1); any other name is returned as it is.
        ''' </summary>
        Friend Shared Function DevicePath(ByVal szPortName As String) As String
            Dim szName As String = szPortName.Trim().TrimEnd(":"c)
            Dim nNumber As Integer
            If szName.StartsWith("COM", StringComparison.OrdinalIgnoreCase) AndAlso _
               Integer.TryParse(szName.Substring(3), NumberStyles.None, CultureInfo.InvariantCulture, nNumber) AndAlso _
               nNumber >= 1 Then
                Dim szDevice As String = Environment.GetEnvironmentVariable("IXNOLOR_COM" & nNumber.ToString(CultureInfo.InvariantCulture))
                If Not String.IsNullOrEmpty(szDevice) Then Return szDevice
                Return "/dev/ttyS" & (nNumber - 1).ToString(CultureInfo.InvariantCulture)
            End If
            Return szPortName
        End Function

        Private Sub pvteApplySettings(ByVal sp As Global.System.IO.Ports.SerialPort)
            Dim objBasic As BasicPortSettings = mobjSettings.BasicSettings

            sp.BaudRate = CInt(objBasic.BaudRate)
            sp.DataBits = objBasic.ByteSize

            sp.Parity = CType(CInt(objBasic.Parity), Global.System.IO.Ports.Parity)
            sp.StopBits = CType(CInt(objBasic.StopBits), Global.System.IO.Ports.StopBits)

            Select Case mobjSettings.RTSControl
                Case RTSControlFlows.handshake
                    sp.Handshake = Global.System.IO.Ports.Handshake.RequestToSend
                Case Else
                    sp.Handshake = Global.System.IO.Ports.Handshake.None
                    sp.RtsEnable = True
            End Select
        End Sub

        ''' <summary>
        ''' Runs while the port is open: moves what arrives into the input buffer and raises
        ''' DataReceived when RThreshold bytes are waiting.
        ''' </summary>
        Private Sub pvteReadLoop(ByVal objDevice As Object)
            Dim abChunk(4095) As Byte

            Do While Not Volatile.Read(mbStopReader)
                Dim nRead As Integer
                Try
                    nRead = pvteReadChunk(objDevice, abChunk)
                Catch ex As Exception
                    If Volatile.Read(mbStopReader) OrElse Not Me.IsOpen Then Exit Do
                    Thread.Sleep(READ_TIMEOUT_MS)
                    Continue Do
                End Try
                If nRead <= 0 Then Continue Do

                Dim bRaise As Boolean
                SyncLock mobjLock
                    For nIndex As Integer = 0 To nRead - 1
                        mlstInBuffer.Add(abChunk(nIndex))
                    Next
                    bRaise = mnRThreshold > 0 AndAlso mlstInBuffer.Count >= mnRThreshold
                End SyncLock

                If bRaise AndAlso Not Volatile.Read(mbStopReader) Then
                    Try
                        RaiseEvent DataReceived()
                    Catch ex As Exception
                        ' A failing handler must not end the reader (nor the program, as it runs on
                        ' this thread).
                        Trace.WriteLine("OpenNETCF.IO.Serial.Port DataReceived handler: " & ex.ToString())
                    End Try
                End If
            Loop
        End Sub

        ''' <summary>
        ''' Reads what has come, waiting at most READ_TIMEOUT_MS: the number of bytes, 0 for none.
        ''' </summary>
        Private Shared Function pvteReadChunk(ByVal objDevice As Object, ByVal abChunk() As Byte) As Integer
            If TypeOf objDevice Is TerminalDevice Then
                Return DirectCast(objDevice, TerminalDevice).Read(abChunk, READ_TIMEOUT_MS)
            End If
            Try
                Dim nRead As Integer = DirectCast(objDevice, Global.System.IO.Ports.SerialPort).Read(abChunk, 0, abChunk.Length)
                If nRead <= 0 Then Thread.Sleep(READ_TIMEOUT_MS)
                Return nRead
            Catch ex As TimeoutException
                Return 0
            End Try
        End Function

    End Class

End Namespace

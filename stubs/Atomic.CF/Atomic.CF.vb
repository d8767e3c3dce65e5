' Stand-in for Atomic.CF.dll, the RF-coverage monitor on the handheld (Atomic.CF.Network).
' Here "in RF coverage" means: the network interface that the environment variable
' IXNOLOR_RF_ADAPTER names (the device's radio), or when it is unset any interface other than
' loopback, is up (System.Net.NetworkInformation). Network polls that test at the interval its constructor gives
' and raises NetworkConnected on each change; the Shared Connected and the instance IsConnected
' make the same test when asked.
' The event is raised through the SynchronizationContext of the thread that made the Network (the
' Windows Forms UI thread when a form made it); when that thread has none, it is raised on the
' timer's thread-pool thread.
' Only the types and members that BeginEnd.vb and the other callers use are here.

Imports System.Net.NetworkInformation
Imports System.Threading

Namespace Atomic.CF

    ''' <summary>
    ''' Why NetworkConnected was raised. BeginEnd.ConnectedEvent tests for Connected and treats
    ''' anything else as a loss of coverage.
    ''' </summary>
    Public Enum NetworkEventType As Integer
        Connected = 0
        Disconnected = 1
    End Enum

    Public Class NetworkEventArgs
        Inherits EventArgs

        Private ReadOnly meEventReason As NetworkEventType

        Public Sub New(ByVal eEventReason As NetworkEventType)
            meEventReason = eEventReason
        End Sub

        Public ReadOnly Property EventReason() As NetworkEventType
            Get
                Return meEventReason
            End Get
        End Property

    End Class

    Public Delegate Sub NetworkEventHandler(ByVal sender As Object, ByVal e As NetworkEventArgs)

    ''' <summary>
    ''' Watches network coverage. New(True, 5) polls every 5 seconds (BeginEnd.SetupAutoRf).
    ''' </summary>
    Public Class Network
        Implements IDisposable

        Private Const DEFAULT_INTERVAL_SECONDS As Integer = 5

        Private ReadOnly mobjLock As New Object()
        Private ReadOnly mobjContext As SynchronizationContext
        Private mtmrPoll As Timer
        Private mbLastConnected As Boolean
        Private mbDisposed As Boolean

        ''' <summary>
        ''' Raised when coverage is gained (EventReason Connected) or lost (Disconnected). Not
        ''' raised for the state found at construction.
        ''' </summary>
        Public Event NetworkConnected As NetworkEventHandler

        ''' <summary>
        ''' bMonitor True starts polling every nIntervalSeconds seconds (5 if not positive); False
        ''' makes a Network that only answers IsConnected and never raises NetworkConnected.
        ''' </summary>
        Public Sub New(ByVal bMonitor As Boolean, ByVal nIntervalSeconds As Integer)
            mobjContext = SynchronizationContext.Current
            mbLastConnected = pvteTestConnected()
            If bMonitor Then
                If nIntervalSeconds <= 0 Then nIntervalSeconds = DEFAULT_INTERVAL_SECONDS
                Dim nIntervalMs As Integer = nIntervalSeconds * 1000
                mtmrPoll = New Timer(AddressOf pvtePoll, Nothing, nIntervalMs, nIntervalMs)
            End If
        End Sub

        ''' <summary>
        ''' True while a network interface other than loopback is up.
        ''' </summary>
        Public Shared ReadOnly Property Connected() As Boolean
            Get
                Return pvteTestConnected()
            End Get
        End Property

        ''' <summary>
        ''' The same test as Connected, made when asked.
        ''' </summary>
        Public ReadOnly Property IsConnected() As Boolean
            Get
                Return pvteTestConnected()
            End Get
        End Property

        ''' <summary>
        ''' Stops polling. No NetworkConnected is raised afterwards. A second call does nothing.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
            SyncLock mobjLock
                If mbDisposed Then Return
                mbDisposed = True
                If mtmrPoll IsNot Nothing Then
                    mtmrPoll.Dispose()
                    mtmrPoll = Nothing
                End If
            End SyncLock
        End Sub

        Private Shared Function pvteTestConnected() As Boolean
            Try
                Dim szAdapter As String = Environment.GetEnvironmentVariable("IXNOLOR_RF_ADAPTER")
                For Each objInterface As NetworkInterface In NetworkInterface.GetAllNetworkInterfaces()
                    If objInterface.NetworkInterfaceType <> NetworkInterfaceType.Loopback AndAlso
                       (String.IsNullOrEmpty(szAdapter) OrElse objInterface.Name = szAdapter) AndAlso
                       objInterface.OperationalStatus = OperationalStatus.Up Then
                        Return True
                    End If
                Next
            Catch ex As Exception
                ' No interface information: treated as out of coverage.
            End Try
            Return False
        End Function

        ''' <summary>
        ''' Timer callback. A tick that finds the previous one still running is skipped.
        ''' </summary>
        Private Sub pvtePoll(ByVal objState As Object)
            If Not Monitor.TryEnter(mobjLock) Then Return
            Dim objArgs As NetworkEventArgs = Nothing
            Try
                If mbDisposed Then Return
                Dim bConnected As Boolean = pvteTestConnected()
                If bConnected = mbLastConnected Then Return
                mbLastConnected = bConnected
                objArgs = New NetworkEventArgs(If(bConnected, NetworkEventType.Connected, NetworkEventType.Disconnected))
            Finally
                Monitor.Exit(mobjLock)
            End Try

            If mobjContext IsNot Nothing Then
                mobjContext.Post(AddressOf pvteRaise, objArgs)
            Else
                pvteRaise(objArgs)
            End If
        End Sub

        Private Sub pvteRaise(ByVal objState As Object)
            If mbDisposed Then Return
            Try
                RaiseEvent NetworkConnected(Me, CType(objState, NetworkEventArgs))
            Catch ex As Exception
                ' A handler's exception must not end the process from a thread-pool thread; it is
                ' written to standard error and the next change is still raised.
                Console.Error.WriteLine("Atomic.CF.Network: NetworkConnected handler failed: " & ex.ToString())
            End Try
        End Sub

    End Class

End Namespace

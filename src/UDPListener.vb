' Listens on one UDP port on a background thread and raises RecievedData with the received
' datagram decoded as ASCII text. StartListening starts a thread that waits for a single datagram,
' closes the socket and exits. StopListenning sets the shared mbStopping flag and then sends a
' message to the same port on the local machine.
Imports System.Text
Imports System.Threading
Imports System.Net
Imports System.Net.Sockets

Public Class UDPListener
#Region "Events"
    Public Event RecievedData(ByVal szData As String)

#End Region

#Region "Private Variables"

    Private mThread As Thread
    Private mlPortToListenOn As Integer
    Private mbStopping As Boolean
#End Region

#Region "Public Functions"

    Public Sub StartListening()
        Try
            mbStopping = False
            mThread = New Thread(AddressOf ReceiveData)
            mThread.Start()
        Catch ex As Threading.ThreadStateException
            MsgBox("Listner.StartListening.ThreadStateException :" & ex.Message)
        Catch ex As Exception
            MsgBox("Listener.StartListening :" & ex.Message)
        End Try
    End Sub

    Private Sub ReceiveData()
        Try
            Dim Response() As Byte
            Dim Listener As UdpClient
            Dim myEndPoint As New IPEndPoint(IPAddress.Any, mlPortToListenOn)

            ' The port is bound anew on each start, so starting again while an earlier thread
            ' still holds the port fails here and the error goes to a message box.
            Listener = New UdpClient(mlPortToListenOn)

            '----- This is the 'wait' call
            Response = Listener.Receive(myEndPoint)
            Listener.Close()
            Listener = Nothing
            '----- Raise the event
            If Not mbStopping Then
                ' This runs on the worker thread, so handlers that touch UI controls must marshal
                ' the call; bytes above 127 decode to '?'.
                RaiseEvent RecievedData(Encoding.ASCII.GetString(Response, 0, Response.Length))
            End If

        Catch ex As Exception
            MsgBox("Listener.RecieveData.Exception - Port :" & Me.mlPortToListenOn.ToString & ", Error :" & ex.Message)
        Finally
            GC.Collect()
        End Try

    End Sub

    Public Sub StopListenning()
        ' Set before the send, so any datagram that arrives after this point is dropped instead of
        ' raised as data.
        mbStopping = True
        BeginEnd.SendMessage("127.0.0.1", mlPortToListenOn, "terminate", "")
        mThread = Nothing
    End Sub
#End Region

#Region "Construction"

    Public Sub New(ByVal lPortToListenOn As Integer)
        Me.mlPortToListenOn = lPortToListenOn
    End Sub

#End Region


End Class

' Stand-in for the Symbol (Zebra) device library Symbol.dll on the handheld: the barcode reader of
' the 8000-series devices (Symbol, Symbol.Generic, Symbol.Barcode) and the VC5090 WLAN radio
' (Symbol.WirelessLAN).
' The reader is a plain device stand-in with no scanner behind it: it is created, enabled and asked
' to read without error, but no read ever completes, so ReadNotify is never raised and no scan is
' delivered.
' Only the types and members that cScanControlSymbol8000G.vb and OnScreenData.vb use are here.

Imports System.Net.NetworkInformation

Namespace Symbol

    ''' <summary>
    ''' Result of a read, compared with SUCCESS by cScanControlSymbol8000G.MyReader_ReadNotify.
    ''' </summary>
    Public Enum Results As Integer
        SUCCESS = 0
        ''' <summary>
        ''' The stand-in's own value: the ReaderData was never filled by a read.
        ''' </summary>
        NO_DATA = 1
    End Enum

End Namespace

Namespace Symbol.Generic

    ''' <summary>
    ''' One read's result. The stand-in never fills one: Result stays NO_DATA and Text empty.
    ''' </summary>
    Public Class ReaderData
        Implements IDisposable

        Private ReadOnly meResult As Symbol.Results = Symbol.Results.NO_DATA
        Private ReadOnly mszText As String = ""

        Friend Sub New()
        End Sub

        Public ReadOnly Property Result() As Symbol.Results
            Get
                Return meResult
            End Get
        End Property

        Public ReadOnly Property Text() As String
            Get
                Return mszText
            End Get
        End Property

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub

    End Class

    ''' <summary>
    ''' The reader's actions. Enable/Disable/Flush only keep the state; Read records the pending
    ''' request, which never completes.
    ''' </summary>
    Public Class Actions

        Private mbEnabled As Boolean
        Private mobjPendingData As ReaderData

        Friend Sub New()
        End Sub

        Public Sub Enable()
            mbEnabled = True
        End Sub

        Public Sub Disable()
            mbEnabled = False
            mobjPendingData = Nothing
        End Sub

        Public Sub Flush()
            mobjPendingData = Nothing
        End Sub

        Public Function NewReaderData() As ReaderData
            Return New ReaderData()
        End Function

        Public Sub Read(ByVal objReaderData As ReaderData)
            If objReaderData Is Nothing Then Throw New ArgumentNullException("objReaderData")
            ' There is no scanner: the request stays pending until Flush or Disable.
            mobjPendingData = objReaderData
        End Sub

    End Class

    ''' <summary>
    ''' Base of the device readers (Symbol.Barcode.Reader). ReadNotify is never raised here.
    ''' </summary>
    Public Class Reader
        Implements IDisposable

        Private ReadOnly mobjActions As New Actions()

        Public Event ReadNotify As EventHandler

        Protected Sub New()
        End Sub

        Public ReadOnly Property Actions() As Actions
            Get
                Return mobjActions
            End Get
        End Property

        ''' <summary>
        ''' Nothing: no read has completed.
        ''' </summary>
        Public Function GetNextReaderData() As ReaderData
            Return Nothing
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            mobjActions.Disable()
        End Sub

    End Class

End Namespace

Namespace Symbol.Barcode

    ''' <summary>
    ''' The barcode reader. Opens without a device; never delivers a scan.
    ''' </summary>
    Public Class Reader
        Inherits Symbol.Generic.Reader

        Public Sub New()
            MyBase.New()
        End Sub

    End Class

End Namespace

Namespace Symbol.WirelessLAN

    ''' <summary>
    ''' Signal quality of the WLAN radio (OnScreenData.UpdateOSD on a VC5090).
    ''' </summary>
    Public Class Signal

        Private ReadOnly mnPercent As Integer

        Friend Sub New(ByVal nPercent As Integer)
            mnPercent = nPercent
        End Sub

        Public ReadOnly Property Percent() As Integer
            Get
                Return mnPercent
            End Get
        End Property

    End Class

    ''' <summary>
    ''' The WLAN radio. There is no radio to measure here: the signal is 100 percent while a
    ''' network interface other than loopback is up (the same test as the Atomic.CF stand-in's
    ''' RF coverage), otherwise 0.
    ''' </summary>
    Public Class Radio

        Public Sub New()
        End Sub

        Public ReadOnly Property Signal() As Signal
            Get
                Return New Signal(If(pvteIsNetworkUp(), 100, 0))
            End Get
        End Property

        Private Shared Function pvteIsNetworkUp() As Boolean
            Try
                For Each objInterface As NetworkInterface In NetworkInterface.GetAllNetworkInterfaces()
                    If objInterface.NetworkInterfaceType <> NetworkInterfaceType.Loopback AndAlso
                       objInterface.OperationalStatus = OperationalStatus.Up Then
                        Return True
                    End If
                Next
            Catch ex As Exception
                ' No interface information: treated as no signal.
            End Try
            Return False
        End Function

    End Class

End Namespace

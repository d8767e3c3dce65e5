' Stand-in for HHP.dll, the Hand Held Products / Honeywell (Dolphin) decoder library on the
' handheld (HHP.Device, HHP.DataCollection.Common, HHP.DataCollection.Decoding).
' A plain device stand-in with no scanner behind it: the decoder takes its settings and connects
' without error (Connect returns Success), but DecodeEvent is never raised, so no scan is
' delivered.
' Only the types and members that cScanControlHHP.vb uses are here.

Namespace HHP.Device

    ''' <summary>
    ''' The kind of scan engine (cScanControlHHP.Device shows it with ToString).
    ''' </summary>
    Public Enum ScannerType As Integer
        ''' <summary>
        ''' The stand-in's own value: there is no scan engine here.
        ''' </summary>
        NoScanner = 0
    End Enum

    Public Class UtilMethods

        Public Shared Function GetScannerType() As ScannerType
            Return ScannerType.NoScanner
        End Function

    End Class

End Namespace

Namespace HHP.DataCollection.Common

    ''' <summary>
    ''' Result of Connect/Disconnect.
    ''' </summary>
    Public Enum Result As Integer
        Success = 0
    End Enum

    ''' <summary>
    ''' Key that triggers a scan. The program only sets it from a number (CType(42, ...)).
    ''' </summary>
    Public Enum TriggerKeyEnum As Integer
        ''' <summary>
        ''' The stand-in's own value (an enum needs one member).
        ''' </summary>
        NoKey = 0
    End Enum

    ''' <summary>
    ''' Key sent after the data in virtual-key mode. The program only sets it from a number
    ''' (CType(0, ...)).
    ''' </summary>
    Public Enum VirtualKeyTermEnum As Integer
        ''' <summary>
        ''' The stand-in's own value (an enum needs one member).
        ''' </summary>
        NoTerminator = 0
    End Enum

End Namespace

Namespace HHP.DataCollection.Decoding

    ''' <summary>
    ''' The data of one decode.
    ''' </summary>
    Public Class DecodeResults

        Private ReadOnly mszMessage As String

        Public Sub New(ByVal szMessage As String)
            mszMessage = szMessage
        End Sub

        Public ReadOnly Property pchMessage() As String
            Get
                Return mszMessage
            End Get
        End Property

    End Class

    Public Class DecodeEventArgs
        Inherits EventArgs

        Private ReadOnly mobjDecodeResults As DecodeResults

        Public Sub New(ByVal objDecodeResults As DecodeResults)
            mobjDecodeResults = objDecodeResults
        End Sub

        Public ReadOnly Property DecodeResults() As DecodeResults
            Get
                Return mobjDecodeResults
            End Get
        End Property

    End Class

    Public Delegate Sub DecodeEventHandler(ByVal sender As Object, ByVal e As DecodeEventArgs)

    ''' <summary>
    ''' The decoder. The settings are only kept; Connect and Disconnect succeed; DecodeEvent is
    ''' never raised.
    ''' </summary>
    Public Class DecodeControl
        Implements IDisposable

        Private mbConnected As Boolean

        Public Event DecodeEvent As DecodeEventHandler

        Public Sub New()
        End Sub

        Public Property AimerTimeout As Integer
        Public Property AimIDDisplay As Boolean
        Public Property AutoConnect As Boolean
        Public Property AutoLEDs As Boolean
        Public Property AutoScan As Boolean
        Public Property AutoSounds As Boolean
        Public Property CodeIDDisplay As Boolean
        Public Property ContinuousScan As Boolean
        Public Property ScanTimeout As Integer
        Public Property TraceMode As Boolean
        Public Property TriggerKey As HHP.DataCollection.Common.TriggerKeyEnum
        Public Property VirtualKeyMode As Boolean
        Public Property VirtualKeyTerm As HHP.DataCollection.Common.VirtualKeyTermEnum

        Public Function Connect() As HHP.DataCollection.Common.Result
            mbConnected = True
            Return HHP.DataCollection.Common.Result.Success
        End Function

        Public Function Disconnect() As HHP.DataCollection.Common.Result
            mbConnected = False
            Return HHP.DataCollection.Common.Result.Success
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            mbConnected = False
        End Sub

    End Class

End Namespace

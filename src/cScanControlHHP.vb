' Adapts an HHP DecodeControl to the cScanControl interface. The constructor configures the
' control, connects it and records the outcome in Available. Each DecodeEvent is then forwarded as
' OnScan, and Dispose disconnects and releases the control. IsVC5090, IsMC9090 and Symbology are
' only stored here for callers.
Imports HHP.DataCollection.Common
Imports HHP.DataCollection.Decoding

Public Class cScanControlHHP

    Implements cScanControl

    Public Event OnScan(ByVal sScanData As String) Implements cScanControl.OnScan

    Public HHpDevice As HHP.Device.UtilMethods

    Public WithEvents MyHhpScanner As HHP.DataCollection.Decoding.DecodeControl

    Private mbAvailable As Boolean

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

    ''' <summary>
    ''' Calls the shared UtilMethods.GetScannerType, so it does not depend on this instance's
    ''' decoder.
    ''' </summary>
    Public ReadOnly Property Device() As String
        Get
            Return HHP.Device.UtilMethods.GetScannerType.ToString
        End Get
    End Property

    ''' <summary>
    ''' Needs MyHhpScanner to exist; after Dispose has set it to Nothing, assigning this throws.
    ''' </summary>
    Public WriteOnly Property AimTime() As Long
        Set(ByVal Value As Long)
            MyHhpScanner.AimerTimeout = Value
        End Set
    End Property

#End Region

    Public Sub New()
        Try
            MyHhpScanner = New DecodeControl

            With MyHhpScanner
                .AimerTimeout = 50
                .AimIDDisplay = False
                ' AutoConnect is off, which is why Connect is called explicitly once the settings
                ' are applied.
                .AutoConnect = False
                .AutoLEDs = True
                .AutoScan = True
                .AutoSounds = True
                .CodeIDDisplay = False
                .ContinuousScan = False
                .ScanTimeout = 5000
                .TraceMode = False
                .TriggerKey = CType(42, HHP.DataCollection.Common.TriggerKeyEnum)
                .VirtualKeyMode = False
                .VirtualKeyTerm = CType(0, HHP.DataCollection.Common.VirtualKeyTermEnum)

            End With


            ' Available ends True only if Connect returns Result.Success. Any other result, or an
            ' exception in the constructor, clears it, and the exception is reported instead of
            ' thrown.
            mbAvailable = True
            If MyHhpScanner.Connect() <> Result.Success Then
                mbAvailable = False
            Else
                mbAvailable = True
            End If

        Catch ex As Exception

            cErrorHandler.ApplicationErrorHandler("ScanLibrary", "cScanControlHHP.New", ex.Message, True)
            mbAvailable = False
        End Try

    End Sub

    ''' <summary>
    ''' Assumes the constructor created MyHhpScanner; once it has been set to Nothing, calling
    ''' Dispose again throws.
    ''' </summary>
    Public Sub Dispose() Implements cScanControl.Dispose
        MyHhpScanner.Disconnect()
        MyHhpScanner.Dispose()
        MyHhpScanner = Nothing
    End Sub

    Public ReadOnly Property Available() As Boolean
        Get
            Return mbAvailable
        End Get
    End Property

    Private Sub MyHhpScanner_DecodeEvent(ByVal sender As Object, ByVal e As HHP.DataCollection.Decoding.DecodeEventArgs) Handles MyHhpScanner.DecodeEvent
        ' Only the pchMessage text of DecodeResults is passed on.
        RaiseEvent OnScan(e.DecodeResults.pchMessage)

    End Sub


End Class

'Adding an event handler when a barcode is read
Imports Intermec.DataCollection


Public Class cScanControlIntermec700

    Implements cScanControl

    ''' <summary>
    ''' WithEvents wires bcr_BarcodeRead through its Handles clause; the field stays Nothing if the
    ''' reader cannot be created.
    ''' </summary>
    Private WithEvents bcr As Intermec.DataCollection.BarcodeReader

    Public Event OnScan(ByVal sScanData As String) Implements cScanControl.OnScan


    ''' <summary>
    ''' IsVC5090 and IsMC9090 are only stored; this class does not read them.
    ''' </summary>
    Private mbIsVC5090 As Boolean
    Private mszSymbology As String
    Private mbIsMC9090 As Boolean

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
        ' Create an instance of the barcode reader
        Try
            bcr = New Intermec.DataCollection.BarcodeReader
            ' Enable asynchronous reads, such as using events
            bcr.ThreadedRead(True)
        Catch ex As Exception
            ' Errors are reported and swallowed, so the object can exist without a working reader,
            ' and Dispose therefore checks bcr for Nothing. If only ThreadedRead fails, bcr is
            ' already assigned and still gets disposed.
            cErrorHandler.ApplicationErrorHandler("ScanLibrary", "cScanControlIntermec700.New", ex.Message, True)
        End Try

    End Sub

    Public Sub Dispose() Implements cScanControl.Dispose
        If bcr IsNot Nothing Then bcr.Dispose()
    End Sub

    ''' <summary>
    ''' Copies the read text into Symbology before raising OnScan, so afterwards Symbology holds the
    ''' barcode data itself, the same string sent to listeners.
    ''' </summary>
    Private Sub bcr_BarcodeRead(ByVal sender As Object, ByVal bre As BarcodeReadEventArgs) Handles bcr.BarcodeRead
        'Output the barcode data
        mszSymbology = bre.strDataBuffer
        RaiseEvent OnScan(bre.strDataBuffer)

    End Sub

End Class

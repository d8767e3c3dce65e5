' Stand-in for Intermec.DataCollection.dll, the Intermec (CK3/CV30/700-series) barcode reader
' library on the handheld.
' A plain device stand-in with no scanner behind it: the reader is created and set to threaded
' reads without error, but BarcodeRead is never raised, so no scan is delivered.
' Only the types and members that cScanControlIntermec700.vb uses are here.

Namespace Intermec.DataCollection

    ''' <summary>
    ''' The data of one read (BarcodeRead).
    ''' </summary>
    Public Class BarcodeReadEventArgs
        Inherits EventArgs

        Private ReadOnly mszDataBuffer As String

        Public Sub New(ByVal szDataBuffer As String)
            mszDataBuffer = szDataBuffer
        End Sub

        Public ReadOnly Property strDataBuffer() As String
            Get
                Return mszDataBuffer
            End Get
        End Property

    End Class

    Public Delegate Sub BarcodeReadEventHandler(ByVal sender As Object, ByVal bre As BarcodeReadEventArgs)

    ''' <summary>
    ''' The barcode reader. Opens without a device; never raises BarcodeRead.
    ''' </summary>
    Public Class BarcodeReader
        Implements IDisposable

        Private mbThreadedRead As Boolean

        Public Event BarcodeRead As BarcodeReadEventHandler

        Public Sub New()
        End Sub

        ''' <summary>
        ''' Only records the setting: there are no reads to deliver.
        ''' </summary>
        Public Sub ThreadedRead(ByVal bEnable As Boolean)
            mbThreadedRead = bEnable
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            mbThreadedRead = False
        End Sub

    End Class

End Namespace

Imports Symbol.Generic
Imports Symbol.Results

''' <summary>
''' Symbol reader that is read one scan at a time. Each ReadNotify requests the next read.
''' </summary>
Public Class cScanControlSymbol8000G

    Implements cScanControl

    Public Event OnScan(ByVal sScanData As String) Implements cScanControl.OnScan

    Private MyReader As Symbol.Generic.Reader = Nothing
    Private MyReaderData As Symbol.Generic.ReaderData = Nothing
    ''' <summary>
    ''' The delegate is kept in a field so that RemoveHandler gets the same instance that AddHandler
    ''' used.
    ''' </summary>
    Private MyReadNotifyHandler As System.EventHandler = Nothing

#Region "Properties"

    Private mbIsVC5090 As Boolean
    Private mbIsMC9090 As Boolean

    Private mszSymbology As String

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

    ''' <summary>
    ''' Actions are disabled before the reader is disposed. Each object is cleared, so a second
    ''' Dispose call skips it.
    ''' </summary>
    Public Sub Dispose() Implements cScanControl.Dispose
        ' Clean up resources when finished
        If MyReader IsNot Nothing Then
            MyReader.Actions.Disable()
            MyReader.Dispose()
            MyReader = Nothing
        End If

        If MyReaderData IsNot Nothing Then
            MyReaderData.Dispose()
            MyReaderData = Nothing
        End If

    End Sub

    Public Sub New()
        Try

            ' Create a new Reader Instance
            MyReader = New Symbol.Barcode.Reader
            ' ReaderData comes from the reader's own Actions, so the reader must exist first.
            MyReaderData = MyReader.Actions.NewReaderData()

            ' Enable Scanning
            MyReader.Actions.Enable()

            ' Setup event handler (ReadNotify)
            MyReadNotifyHandler = New System.EventHandler(AddressOf Me.MyReader_ReadNotify)

            ' begin reading; the scanner is controlled from this class
            StartRead()

        Catch ex As Exception

            ' A failure here is logged only. The reader objects may be left partly created.
            cErrorHandler.ApplicationErrorHandler("ScanLibrary", "cScanControlSymbol8000g.New", ex.Message, True)

        End Try

    End Sub

    ''' <summary>
    ''' Attaches the ReadNotify handler and requests one read into MyReaderData.
    ''' </summary>
    Private Sub StartRead()

        ' Continue if the Reader object was created successfully
        If MyReader Is Nothing And MyReaderData Is Nothing Then Return

        ' Add event handler for ReadNotify event (detach first so only one instance stays attached)
        RemoveHandler MyReader.ReadNotify, MyReadNotifyHandler
        AddHandler MyReader.ReadNotify, MyReadNotifyHandler

        ' Read the barcode
        MyReader.Actions.Read(MyReaderData)

    End Sub

    ''' <summary>
    ''' Detaching the handler stops further OnScan events. Flush discards any pending read.
    ''' </summary>
    Private Sub StopRead()

        ' Continue if the Reader object was created successfully
        If MyReader IsNot Nothing Then

            ' Remove the event handler for ReadNotify event
            RemoveHandler MyReader.ReadNotify, MyReadNotifyHandler

            ' Flush the barcode buffer
            MyReader.Actions.Flush()

        End If

    End Sub


    ' Event Handler (ReadNotify).  Signals when Read is complete
    Private Sub MyReader_ReadNotify(ByVal o As Object, ByVal e As System.EventArgs)

        ' If the next data is missing or not SUCCESS, the method requests the next read and
        ' returns without raising OnScan.
        Dim readerData As Symbol.Generic.ReaderData

        ' Get the next ReaderData
        readerData = MyReader.GetNextReaderData()

        ' Continue if the ReaderData object is valid
        If (readerData Is Nothing) Then StartRead() : Return

        ' Check the ReaderData result.  Continue if operation was successful
        If readerData.Result <> Symbol.Results.SUCCESS Then StartRead() : Return

        ' Pass on the barcode read
        RaiseEvent OnScan(readerData.Text)

        ' Read next
        StartRead()

    End Sub


End Class

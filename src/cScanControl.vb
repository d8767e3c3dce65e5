''' <summary>
''' Contract for a scanner wrapper: raises OnScan with a string, exposes symbology and device-model
''' flags, and lists scan device kinds.
''' </summary>
Public Interface cScanControl
    Event OnScan(ByVal szScan As String)
    Sub Dispose()
    Property Symbology() As String
    Property IsVC5090() As Boolean
    Property IsMC9090() As Boolean
    Enum eScanDevice
        None
        HhpScanControl
        SerialPort1
        SerialPort2
        Symbol8000G
        IntermecScanControl
    End Enum
End Interface

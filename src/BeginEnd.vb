' Holds the program's shared state: settings, the local SQL CE connection, scanners, the web
' service proxy, the RF network monitor and its timers. It also provides the startup and shutdown
' routines that build and tear down these objects. SetupAutoRf subscribes ConnectedEvent, which on
' each connect or disconnect starts or stops a send timer and a message-check timer. The send
' timer pushes queued location and pallet acknowledgement rows from gcnn through cLocation and
' reports through gobjEvents. gobjSetting, gobjEvents and gcnn must be assigned before these
' routines run, and gobjSplash as well when the forms timer is chosen. EndApplication closes the
' database, then disposes the scanners and the RF objects.
Imports Atomic.CF
Imports System.Threading
Imports Microsoft.Win32
Imports System.Data.SqlServerCe
Imports System.IO
Imports System.Xml
Imports System.Net
Imports System.Net.Sockets
Imports Symbol.Barcode
Imports Intermec.DataCollection


Module BeginEnd
  Public Const APP_TITLE As String = "Kiwi RF"
  Public Const APP_INFO As String = "ApplicationInformation.xml"
  Public Const BATTERY_MIN As Long = 20
  Public gobjSetting As cSettings
  Public gobjErrorHander As cErrorHandler
  Public gobjEvents As cObjectEvents
  Public gobjScanner1 As cScanControl
  Public gobjScanner2 As cScanControl
  Public gobjTimer As RadTimer
  Public gobjAutoMessageTimer As RadTimer
  Public gobjRFConnection As Atomic.CF.Network
  Public gszDatabaseConnection As String
  Public gszUserName As String
  Public gnSecurity As Integer
  Public gbUseZILFirstPallet As Boolean = False
  Dim objControlInvoker As ControlInvoker

  Public gobjSplash As SplashScreen
  Public gcnn As SqlCeConnection

  Public gwebKiwi As IxnoLor.localhost1.KiwiPpcRf
  ''' <summary>
  ''' Each SEC_ value is a distinct power of two from 1 to 262144, so several can be combined in one
  ''' Integer and tested with And.
  ''' </summary>
  Public Const SEC_ENQUIRY As Integer = 1
  Public Const SEC_REPACK_OFF As Integer = 2
  Public Const SEC_REPACK_ON As Integer = 4
  Public Const SEC_LOCATION As Integer = 8
  Public Const SEC_LOADOUT As Integer = 16
  Public Const SEC_BINRECEIPTS_MELNOTIA As Integer = 32
  Public Const SEC_BINRECEIPTS_GALRATRO As Integer = 64
  Public Const SEC_BINTIP_GALRATRO As Integer = 128
  Public Const SEC_BINRECEIPTS_GARNEVIK As Integer = 256
  Public Const SEC_COOLSTORETRANSFER As Integer = 512
  Public Const SEC_RESTRICT_HH_SETTINGS_ACCESS As Integer = 1024
  Public Const SEC_RESTRICT_MESSAGING_ACCESS As Integer = 2048
  Public Const SEC_COOLSTORE_ROOM_MAP As Integer = 4096
  Public Const SEC_CONDITION_CHECKING As Integer = 8192
  Public Const SEC_CHANGE_PALLET_PACK_TYPE As Integer = 16384
  Public Const SEC_LOADOUT_VALIDATION As Integer = 32768
  Public Const SEC_LOADOUT_BY_ORDER As Integer = 65536
  Public Const SEC_LOADOUT_LOADOUT_NOTE As Integer = 131072
  Public Const SEC_XSENSE_ATTACH_TO_PALLET As Integer = 262144

  Public gszSystemID As String
  Public gszLocationVersion As String
  Public Const LABEL_METHOD_KIWI As String = "K"
  Public Const PRIVILIO_SINGLE_DIGIT_DYNAMIC_ROW As String = "A"
  Public Const IXROLIO_ROW_HEIGHT As String = ""

  ''' <summary>
  ''' Appends one pipe-separated line per tblLocation row to Location.txt in the executable's
  ''' folder, creating the file if it is absent. Returns True only if every row is written. On any
  ''' exception it returns False, and szErrorMessage is set.
  ''' </summary>
  Public Function ExportLocationsToFile(ByRef cnn As SqlCeConnection, ByRef szErrorMessage As String) As Boolean

    Dim sqlCommand As SqlCeCommand
    Dim sqlReader As SqlCeDataReader
    Dim szSQL As String
    Dim myWriter As StreamWriter
    Dim stbValues As System.Text.StringBuilder
    Dim szPath As String = System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly.Location)

    Try

      szSQL = "SELECT * FROM tblLocation"
      sqlCommand = cnn.CreateCommand
      sqlCommand.CommandText = szSQL
      sqlCommand.CommandType = CommandType.Text
      sqlReader = sqlCommand.ExecuteReader
      stbValues = New System.Text.StringBuilder
      ' The True argument opens the file in append mode, so lines from earlier exports stay in the
      ' file.
      myWriter = New StreamWriter(szPath & "\Location.txt", True)

      While sqlReader.Read
        stbValues.Append("ITM|")
        ' Each line starts with the ITM tag and a 14-digit timestamp. A row stamped 5 March at
        ' 14:07:09 gives the yyyyMMdd date digits followed by 140709.
        stbValues.Append(CDate(sqlReader("fldDateTime")).ToString("yyyyMMddHHmmss") & "|")

        If IsDBNull(sqlReader("fldStore")) = True Then
          ' A null location field becomes 32 spaces, so every field keeps a fixed width of 32
          ' characters. Non-null values are right-aligned with leading spaces.
          stbValues.Append(Space(32) & "|")
        Else
          stbValues.Append(CStr(sqlReader("fldStore")).PadLeft(32) & "|")
        End If

        If IsDBNull(sqlReader("fldRoom")) = True Then
          stbValues.Append(Space(32) & "|")
        Else
          stbValues.Append(CStr(sqlReader("fldRoom")).PadLeft(32) & "|")
        End If

        If IsDBNull(sqlReader("fldRow")) = True Then
          stbValues.Append(Space(32) & "|")
        Else
          stbValues.Append(CStr(sqlReader("fldRow")).PadLeft(32) & "|")
        End If

        If IsDBNull(sqlReader("fldColumn")) = True Then
          stbValues.Append(Space(32) & "|")
        Else
          stbValues.Append(CStr(sqlReader("fldColumn")).PadLeft(32) & "|")
        End If

        If IsDBNull(sqlReader("fldHeight")) = True Then
          stbValues.Append(Space(32) & "|")
        Else
          stbValues.Append(CStr(sqlReader("fldHeight")).PadLeft(32) & "|")
        End If

        ' The item is left-padded with zeros instead of spaces, so "1234" becomes 28 zeros
        ' followed by 1234. The last field is column ordinal 9, written as it is with no padding
        ' or trailing pipe.
        stbValues.Append(CStr(sqlReader("fldItem")).PadLeft(32, "0"c) & "|")
        stbValues.Append(CStr(sqlReader(9)))

        myWriter.WriteLine(stbValues.ToString)
        ' The builder is emptied after each row so it can be reused for the next line.
        stbValues = stbValues.Remove(0, stbValues.Length)
      End While

      ' The Finally block still runs after this Return, so the file is flushed and closed and the
      ' reader is released.
      Return True

    Catch ex As Exception
      szErrorMessage = "BeginEnd.ExportLocationToFile:" & ex.Message
    Finally
      If (myWriter Is Nothing) = False Then
        myWriter.Flush()
        myWriter.Close()
      End If

      If (sqlReader Is Nothing) = False Then
        If sqlReader.IsClosed = False Then
          sqlReader.Close()
          sqlReader.Dispose()
        End If
      End If
    End Try
  End Function

  ''' <summary>
  ''' Deletes every row of tblLocation, the table that ExportLocationsToFile reads. Returns True
  ''' only if the delete succeeds; otherwise it returns False and fills szErrorMessage.
  ''' </summary>
  Public Function PurgeLocationFile(ByRef cnn As SqlCeConnection, ByRef szErrorMessage As String) As Boolean
    Dim sqlCommand As SqlCeCommand
    Dim szSQL As String
    Try


      szSQL = "DELETE tblLocation"

      sqlCommand = cnn.CreateCommand
      sqlCommand.CommandText = szSQL
      sqlCommand.ExecuteNonQuery()
      PurgeLocationFile = True

    Catch ex As Exception
      szErrorMessage = "BeginEnd.PurgeLocationFile:" & ex.Message
    Finally
      sqlCommand.Dispose()
    End Try
  End Function

  Public Sub EndApplication()

    ' Shutdown order: the database closes first, then the scanners are disposed, then the send
    ' timer, the network handler and the connection.
    RadSqlHelper.CloseDatabase(gcnn)
    RemoveScanners()
    RemoveAutoRF()

  End Sub

  ''' <summary>
  ''' Builds a new web service proxy and applies the configured timeout and URL. It then makes a
  ''' first call on a background thread so the caller is not blocked. ConnectedEvent calls this
  ''' again on each reconnect when AutoExportLocations is set.
  ''' </summary>
  Public Sub SetupWebService()
    gwebKiwi = New IxnoLor.localhost1.KiwiPpcRf()
    gwebKiwi.Timeout = gobjSetting.WebserviceTimeOut
    ' An empty address (Work Disconnected) keeps the proxy's default; Url refuses an empty URI.
    If gobjSetting.WebserviceUrl.Length > 0 Then gwebKiwi.Url = gobjSetting.WebserviceUrl

    Dim threadStart As New System.Threading.ThreadStart(AddressOf PrimeWebservices)
    threadWebServicePrimer = New Thread(threadStart)
    threadWebServicePrimer.Start()
  End Sub

  Private threadWebServicePrimer As Thread
  Private tRFSend As Threading.Thread
  ''' <summary>
  ''' The dataset and error text are discarded, and a failure is only logged, so nothing here
  ''' changes program state beyond the proxy's own.
  ''' </summary>
  Public Sub PrimeWebservices()

    Try
      Dim dataset As New DataSet
      Dim szError As String
      gwebKiwi.GetDatabaseNameList(dataset, szError)
    Catch ex As Exception
      cErrorHandler.WriteToLog("BeginEnd", "PrimeWebservices " & ex.Message, False)
    End Try

  End Sub

  ''' <summary>
  ''' ConnectedEvent handles later connection changes. When the network is already connected at
  ''' setup time, the send timer is started here directly.
  ''' </summary>
  Public Sub SetupAutoRf()
    gobjRFConnection = New Network(True, 5)
    AddHandler gobjRFConnection.NetworkConnected, AddressOf BeginEnd.ConnectedEvent
    If (gobjRFConnection.IsConnected And gobjSetting.AutoExportLocations) Then SetupTimer()
  End Sub

  ''' <summary>
  ''' Only starts the message timer when already connected; later connects are handled by
  ''' ConnectedEvent.
  ''' </summary>
  Public Sub SetupAutoMessages()
    If (gobjRFConnection.IsConnected And gobjSetting.AutoMessageCheck) Then SetupAutoMessageTimer()
  End Sub
  ''' <summary>
  ''' Both scanner references are cleared after disposal, so SetupScanners and later callers see
  ''' Nothing rather than a disposed object.
  ''' </summary>
  Public Sub RemoveScanners()
    Try
      If (gobjScanner1 Is Nothing) = False Then gobjScanner1.Dispose()
      If (gobjScanner2 Is Nothing) = False Then gobjScanner2.Dispose()
      gobjScanner1 = Nothing
      gobjScanner2 = Nothing
    Catch ex As Exception
      MsgBox("BeginEnd.RemoveScanners:" & ex.Message, MsgBoxStyle.Exclamation, APP_TITLE)
    End Try
  End Sub
  Public Sub RemoveAutoRF()
    Try
      ' The timer is stopped before the handler is detached and the connection disposed. After
      ' removal, a Connected event can no longer call SetupTimer.
      UnSetupTimer()
      RemoveHandler gobjRFConnection.NetworkConnected, AddressOf BeginEnd.ConnectedEvent
      gobjRFConnection.Dispose()
    Catch ex As Exception
      MsgBox("BeginEnd.RemoveAutoRf:" & ex.Message, MsgBoxStyle.Exclamation, APP_TITLE)
    End Try
  End Sub

  Public Sub SetupTimer()
    ' tRFSend is cleared only by UnSetupTimer, so later calls from ConnectedEvent on each
    ' reconnect do nothing here while the timer runs.
    If (tRFSend Is Nothing) Then
      Dim threadStart As New System.Threading.ThreadStart(AddressOf SetupTheTimer)
      tRFSend = New Threading.Thread(threadStart)
      tRFSend.Priority = Threading.ThreadPriority.Lowest
      tRFSend.Start()
    End If
  End Sub

  Public Sub SetupTheTimer()

    If CBool(gobjSetting.UseWindowsTimer) Then
      ' This thread ends at once and runs no message loop, so the forms timer is made on the
      ' splash screen's thread, whose loop runs for the whole program.
      gobjSplash.Invoke(New EventHandler(AddressOf SetupUpWindowsTimer))
    Else
      gobjTimer = New RadTimer()
      Dim tmr As System.Threading.Timer
      Dim tcb As New TimerCallback(AddressOf PerformRfSend)
      ' The first callback comes after 1 s, then every ConnectionTimerInterval seconds (30 gives
      ' 30000 ms). Callbacks run on pool threads, and a tick that arrives while a send is still
      ' running is skipped.
      tmr = New System.Threading.Timer(tcb, gobjTimer, 1000, gobjSetting.ConnectionTimerInterval * 1000)
      gobjTimer.mtmr = tmr
    End If
  End Sub

  ''' <summary>
  ''' Any previous message timer is disposed first, so repeated Connected events replace the timer
  ''' instead of adding another. The first check comes after 1 s, then every 60000 ms (one minute).
  ''' The state argument is ignored by PerformUserMessageCheck.
  ''' </summary>
  Public Sub SetupAutoMessageTimer()
    UnSetupAutoMessageTimer()
    gobjAutoMessageTimer = New RadTimer()
    Dim tmr As System.Threading.Timer
    Dim tcb As New TimerCallback(AddressOf PerformUserMessageCheck)
    tmr = New System.Threading.Timer(tcb, gobjTimer, 1000, 60000)
    gobjAutoMessageTimer.mtmr = tmr
  End Sub
  ''' <summary>
  ''' Runs on the splash screen's thread through Invoke. A forms timer fires its first tick after
  ''' one full interval, for example 30 s when ConnectionTimerInterval is 30. It is stored in
  ''' mtmrwin so UnSetupTimer can dispose it.
  ''' </summary>
  Public Sub SetupUpWindowsTimer()
    Dim objWinTimer As New System.Windows.Forms.Timer
    gobjTimer = New RadTimer()
    objWinTimer.Interval = gobjSetting.ConnectionTimerInterval * 1000
    AddHandler objWinTimer.Tick, AddressOf BeginEnd.UsingWindowsTimer
    objWinTimer.Enabled = True
    gobjTimer.mtmrwin = objWinTimer
  End Sub

  ''' <summary>
  ''' Forms-timer path of the RF send. It runs on the UI thread and sends queued location rows only.
  ''' Unlike PerformRfSend, it does not check signal strength or send pallet acknowledgements.
  ''' </summary>
  Public Sub UsingWindowsTimer(ByVal sender As Object, ByVal e As System.EventArgs)
    Try
      Dim szerror As String
      ' The timer is disabled while the send runs, so a slow send on the UI thread cannot be
      ' re-entered by further ticks.
      CType(sender, System.Windows.Forms.Timer).Enabled = False
      If (Not (gszDatabaseConnection Is Nothing)) AndAlso (gszDatabaseConnection.Length > 0) Then
        If (RadSqlHelper.GetLocationRecordCount(gcnn) > 0) Then
          If cLocation.SendLocationToRF(gcnn, False, szerror) = False Then
            cErrorHandler.ApplicationErrorHandler("BeginEnd", "PerformRfSend", szerror, False)
            cErrorHandler.WriteToLog("BeginEnd.PerformRfSend", szerror, False)
          Else
            gobjEvents.SendMessage(cObjectEvents.eMessageClass.RFSend, cObjectEvents.eMessageType.Completed, Nothing)
          End If
        End If
      End If
      CType(sender, System.Windows.Forms.Timer).Enabled = True
    Catch ex As Exception
      MsgBox("PerformRfSend :" & ex.Message & ", gcnn.state :" & gcnn.State.ToString, MsgBoxStyle.OkOnly, Nothing)
    End Try
  End Sub
  ''' <summary>
  ''' Handles both timer kinds, because only one of mtmr and mtmrwin is set, depending on
  ''' UseWindowsTimer.
  ''' </summary>
  Public Sub UnSetupTimer()
    If gobjTimer Is Nothing = False Then
      If gobjTimer.mtmr Is Nothing = False Then gobjTimer.mtmr.Dispose()
      If (gobjTimer.mtmrwin Is Nothing = False) Then gobjTimer.mtmrwin.Dispose()
      gobjTimer = Nothing
    End If
    ' Cleared so that SetupTimer can start the timer again.
    tRFSend = Nothing
  End Sub
  Public Sub UnSetupAutoMessageTimer()
    If gobjAutoMessageTimer Is Nothing = False Then
      If gobjAutoMessageTimer.mtmr Is Nothing = False Then gobjAutoMessageTimer.mtmr.Dispose()
      If (gobjAutoMessageTimer.mtmrwin Is Nothing = False) Then gobjAutoMessageTimer.mtmrwin.Dispose()
      gobjAutoMessageTimer = Nothing
    End If
  End Sub
  ''' <summary>
  ''' Only raises the AutoCheckForUserMessages event, and only while connected. The actual check is
  ''' done by whoever handles that event.
  ''' </summary>
  Public Sub PerformUserMessageCheck(ByVal state As Object)
    If gobjRFConnection.IsConnected = True Then
      gobjEvents.SendMessage(cObjectEvents.eMessageClass.AutoCheckForUserMessages, cObjectEvents.eMessageType.Updated, Nothing)
    End If
  End Sub

  ''' <summary>
  ''' Used only by PerformRfSend. TryEnter does not wait, so concurrent callbacks return at once
  ''' instead of queuing behind a running send.
  ''' </summary>
  Private objRfSendLock As New Object
  Public Sub PerformRfSend(ByVal state As Object)
    If Not Monitor.TryEnter(objRfSendLock) Then Return
    Try
      Dim szerror As String

      ' A signal quality of 25 or below skips the whole send for this tick and raises
      ' RFSignalStrengthLow. The Return still passes through Finally, which releases the lock.
      If GetSignalStrength() <= 25 Then
        gobjEvents.SendMessage(cObjectEvents.eMessageClass.RFSignalStrengthLow, cObjectEvents.eMessageType.Completed, True)
        Return
      Else
        gobjEvents.SendMessage(cObjectEvents.eMessageClass.RFSignalStrengthGood, cObjectEvents.eMessageType.Completed, True)
      End If
      If (Not (gszDatabaseConnection Is Nothing)) AndAlso (gszDatabaseConnection.Length > 0) Then
        If (RadSqlHelper.GetLocationRecordCount(gcnn) > 0) Then
          If cLocation.SendLocationToRF(gcnn, False, szerror) = False Then
            cErrorHandler.ApplicationErrorHandler("BeginEnd", "PerformRfSend", szerror, False)
            cErrorHandler.WriteToLog("BeginEnd.PerformRfSend", szerror, False)
          Else
            gobjEvents.SendMessage(cObjectEvents.eMessageClass.RFSend, cObjectEvents.eMessageType.Completed, Nothing)
          End If
        End If
        ' Pallet acknowledgements are sent even if the location send above failed. szerror is
        ' reused and holds the latest failure text.
        If (RadSqlHelper.GetPalletAcknowledgementRecordCount(gcnn) > 0) Then
          If cLocation.SendPalletAcknowledgementToRF(gcnn, szerror) = False Then
            cErrorHandler.ApplicationErrorHandler("BeginEnd", "PerformRfSend", szerror, False)
            cErrorHandler.WriteToLog("BeginEnd.PerformRfSend", szerror, False)
          Else
            gobjEvents.SendMessage(cObjectEvents.eMessageClass.RFSend, cObjectEvents.eMessageType.Completed, Nothing)
          End If
        End If
      End If
    Catch ex As Exception
      MsgBox("PerformRfSend :" & ex.Message & ", gcnn.state :" & gcnn.State.ToString, MsgBoxStyle.OkOnly, Nothing)
    Finally
      Monitor.Exit(objRfSendLock)
    End Try
  End Sub

  ''' <summary>
  ''' Converts wireless signal strength to a 0–100 quality figure. The range from -48 dB to -100 dB
  ''' maps linearly onto 100 down to 0. Adapters reporting 0 are skipped. When several adapters
  ''' report, the last one wins, and it returns 0 if none report or an exception occurs.
  ''' </summary>
  Private Function GetSignalStrength() As Integer
    Dim nSqi As Integer = 0
    Dim nCurrentDb As Integer = 0
    Dim Sif As OpenNETCF.Windows.Forms.SystemInformationEx
    Try
      For Each adapter As OpenNETCF.Net.Adapter In OpenNETCF.Net.Networking.GetAdapters
        nCurrentDb = adapter.SignalStrengthInDecibels
        If nCurrentDb = 0 Then Continue For 'not associated so test next adapter
        If nCurrentDb > -48 Then nCurrentDb = -48
        If nCurrentDb < -100 Then nCurrentDb = -100
        ' Worked example: -74 dB gives -26, then 26, then 2600, then 2600/52 = 50, then 100 - 50 =
        ' 50. A reading of -40 is clamped to -48 and gives 100. A reading of -110 is clamped to
        ' -100 and gives 0.
        nSqi = nCurrentDb + 48
        If nSqi < 0 Then nSqi = nSqi * -1
        nSqi = nSqi * 100
        nSqi = nSqi / 52
        nSqi = 100 - nSqi
      Next
      Return nSqi
    Catch ex As Exception
      Return 0
    Finally
      Sif = Nothing
    End Try
  End Function

  ''' <summary>
  ''' Any event reason other than Connected is treated as a disconnect and stops both timers. On
  ''' connect, a fresh proxy is built and its primer thread started before the send timer.
  ''' RFAvailable is raised in both cases so listeners can update their state.
  ''' </summary>
  Public Sub ConnectedEvent(ByVal sender As Object, ByVal e As Atomic.CF.NetworkEventArgs)
    If e.EventReason = NetworkEventType.Connected Then
      If gobjSetting.AutoExportLocations Then
        SetupWebService()
        SetupTimer()
      End If
      If gobjSetting.AutoMessageCheck Then SetupAutoMessageTimer()
      gobjEvents.SendMessage(cObjectEvents.eMessageClass.RFAvailable, cObjectEvents.eMessageType.Completed, True)
    Else
      UnSetupTimer()
      If gobjSetting.AutoMessageCheck Then UnSetupAutoMessageTimer()
      gobjEvents.SendMessage(cObjectEvents.eMessageClass.RFAvailable, cObjectEvents.eMessageType.Completed, False)
    End If
  End Sub

  ''' <summary>
  ''' Recreates both scanners from the settings, disposing any existing ones first. The None setting
  ''' leaves the slot as Nothing.
  ''' </summary>
  Public Sub SetupScanners()
    Dim bDeviceMC9090 As Boolean = False
    If (gobjScanner1 Is Nothing) = False Then gobjScanner1.Dispose()
    If (gobjScanner2 Is Nothing) = False Then gobjScanner2.Dispose()
    Select Case gobjSetting.Scanner1
      Case cScanControl.eScanDevice.None
        gobjScanner1 = Nothing
      Case cScanControl.eScanDevice.HhpScanControl
        gobjScanner1 = New cScanControlHHP
      Case cScanControl.eScanDevice.SerialPort1
        gobjScanner1 = New cScanControlSerialPort1()
      Case cScanControl.eScanDevice.SerialPort2
        gobjScanner1 = New cScanControlSerialPort2()
      Case cScanControl.eScanDevice.Symbol8000G
        gobjScanner1 = New cScanControlSymbol8000G
        ' bDeviceMC9090 is set only by the first scanner's Symbol8000G choice. It is then used to
        ' flag the second scanner as IsMC9090.
        bDeviceMC9090 = True
      Case cScanControl.eScanDevice.IntermecScanControl
        gobjScanner1 = New cScanControlIntermec700
    End Select
    Select Case gobjSetting.Scanner2
      Case cScanControl.eScanDevice.None
        gobjScanner2 = Nothing
      Case cScanControl.eScanDevice.HhpScanControl
        gobjScanner2 = New cScanControlHHP
      Case cScanControl.eScanDevice.SerialPort1
        gobjScanner2 = New cScanControlSerialPort1()
      Case cScanControl.eScanDevice.SerialPort2
        gobjScanner2 = New cScanControlSerialPort2()
      Case cScanControl.eScanDevice.Symbol8000G
        gobjScanner2 = New cScanControlSymbol8000G
      Case cScanControl.eScanDevice.IntermecScanControl
        gobjScanner2 = New cScanControlIntermec700
    End Select

    ' The IsVC5090 setting is copied to each scanner that exists, so a scanner built here never
    ' keeps an earlier value.
    If gobjSetting.IsVC5090 = True Then
      If gobjScanner1 Is Nothing = False Then gobjScanner1.IsVC5090 = True
      If gobjScanner2 Is Nothing = False Then gobjScanner2.IsVC5090 = True
    Else
      If gobjScanner1 Is Nothing = False Then gobjScanner1.IsVC5090 = False
      If gobjScanner2 Is Nothing = False Then gobjScanner2.IsVC5090 = False
    End If

    If Not (gobjScanner2 Is Nothing) Then
      If bDeviceMC9090 = True Then
        gobjScanner2.IsMC9090 = True
      End If
    End If

  End Sub

  ''' <summary>
  ''' Shows the web service address form and returns False if it was cancelled. It also returns
  ''' False if an exception is raised, because the function's default result is returned after the
  ''' error handler runs.
  ''' </summary>
  Public Function CheckWebServiceAddress() As Boolean
    Dim webservice As LocateWebService
    Try
      webservice = New LocateWebService
      webservice.OpenForm()
      If webservice.ForCancel Then
        Return False
      Else
        Return True
      End If

    Catch ex As Exception
      cErrorHandler.ApplicationErrorHandler("BeginEnd", "CheckWebServiceAddress", ex.Message, True)
    Finally
      webservice.Dispose()
    End Try
  End Function

  ''' <summary>
  ''' XmlConvert.EncodeName replaces characters not allowed in an XML name with _xHHHH_ escapes.
  ''' DecodeName in DecodeString reverses this. Both return False on failure and leave szDest
  ''' unchanged.
  ''' </summary>
  Public Function EncodeString(ByVal szSource As String, ByRef szDest As String) As Boolean
    Dim AE As New System.Text.ASCIIEncoding
    Try
      szDest = System.Xml.XmlConvert.EncodeName(szSource)
      EncodeString = True
    Catch ex As Exception
      cErrorHandler.ApplicationErrorHandler("cSettings", "pvteEncodeString", ex.Message, True)
    End Try
  End Function

  Public Function DecodeString(ByVal szSource As String, ByRef szDest As String) As Boolean

    Dim ue As New System.Text.UTF8Encoding
    Try
      szDest = System.Xml.XmlConvert.DecodeName(szSource)
      DecodeString = True
    Catch ex As Exception
      cErrorHandler.ApplicationErrorHandler("cSettings", "pvteDecodeString", ex.Message, True)
    End Try
  End Function

  ''' <summary>
  ''' Members take the values 0, 1, 2 and so on, in the order listed.
  ''' </summary>
  Public Enum RFIDModes As Integer
    Logon
    Logout
    Locations
    Marshalling
    Messaging
    PalletEnquiry
    RoomQuery
    RowQuery
  End Enum

  Public Enum MessageType As Integer
    GNRL
    POA
    PCC
    POV
    PLO
    PCT
  End Enum

  ''' <summary>
  ''' Accepts only items of length 8, 10 or 20. Ten-character items pass without any digit check.
  ''' Eight-character items get a fixed 12-character prefix, which makes them 20 long.
  ''' </summary>
  Public Function CheckItemsCheckDigit(ByVal szItem As String) As Boolean
    Dim nCDtotal As Integer
    Dim n2CDtotal As Integer
    Dim i As Integer
    Dim nTotalValue As Integer
    Dim strReturn As Integer
    'valid lengths
    If (szItem.Length = 8 Or szItem.Length = 20 Or szItem.Length = 10) = False Then
      Return False
    End If

    If szItem.Length = 8 Then
      szItem = "001941583500" & szItem
    End If

    If szItem.Length = 10 Then
      Return True
    End If
    ' Digits at even positions (0, 2, 4, …) are summed and weighted by 3, while odd positions are
    ' summed unweighted. Val turns a non-digit character into 0.
    For i = 0 To szItem.Length - 1 Step 2
      nCDtotal = nCDtotal + CInt(Val(szItem.Substring(i, 1)))
    Next
    nCDtotal = nCDtotal * 3
    For i = 1 To szItem.Length - 1 Step 2
      n2CDtotal = n2CDtotal + CInt(Val(szItem.Substring(i, 1)))
    Next
    nTotalValue = nCDtotal + n2CDtotal
    ' The check value is 10 minus the total's last digit, with 10 becoming 0. A total of 47 gives
    ' 3, and a total of 50 gives 0.
    strReturn = Int(10 - (nTotalValue Mod 10))
    If strReturn = 10 Then strReturn = 0
    If strReturn <> CInt(Val(szItem.Substring(szItem.Length))) Then
      Return False
    End If
    Return True
  End Function

  ''' <summary>
  ''' Returns False and warns when the battery is below the allowed percentage. A reading of 0 never
  ''' blocks, so with a limit of 20, a reading of 15 fails but 0 passes. BatteryStatus is read again
  ''' for each use, so the shown figure comes from a fresh reading.
  ''' </summary>
  Public Function OnOpenFormCheck(ByVal lAllowableBattery As Long) As Boolean
    If BatteryStatus() < lAllowableBattery And BatteryStatus() <> 0 Then
      MsgBox("Battery is low (" & BatteryStatus() & " %), please charge or replace device battery.", MsgBoxStyle.Exclamation, APP_TITLE)
      cErrorHandler.WriteToLog("BeginEnd", "Battery Low warning (" & BatteryStatus() & ")", True)
      Return False
    Else
      Return True
    End If
  End Function
  Public Function BatteryStatus() As Long
    Dim nMe As Long = CInt(OpenNETCF.Windows.Forms.SystemInformationEx.PowerStatus.BatteryLifePercent)
    Return nMe
  End Function

  ''' <summary>
  ''' Draws into a 75 by 75 area. A true result draws a green circle with "Ok". A false result draws
  ''' a red octagon, whose corners are cut 25 pixels in, with "Stop" and plays the error sound.
  ''' </summary>
  Public Sub DrawTrafficLight(ByVal grph As Graphics, ByVal bResult As Boolean)
    Dim szStatus As String
    Dim P() As Point
    Try
      If bResult = True Then
        Using brGreen As New SolidBrush(Color.Green)
          grph.FillEllipse(brGreen, New Rectangle(0, 0, 75, 75))
        End Using
        szStatus = "Ok"
      Else
        P = New Point() {New Point(25, 0), New Point(50, 0), New Point(75, 25), New Point(75, 50), New Point(50, 75), New Point(25, 75), New Point(0, 50), New Point(0, 25)}
        Using brRed As New SolidBrush(Color.Red)
          grph.FillPolygon(brRed, P)
        End Using
        szStatus = "Stop"
        RadSqlHelper.PlayErrorSound()
      End If
      Using fntStatus As New Font(FontFamily.GenericSansSerif, 15, FontStyle.Bold), brWhite As New SolidBrush(Color.White)
        Dim sizeTitle As SizeF = grph.MeasureString(szStatus, fntStatus)
        Dim sizeTitle2 As Size = sizeTitle.ToSize()
        ' Centres the label on the point 37.5, 37.5. Text 30 pixels wide and 18 high is drawn at
        ' 22.5, 28.5.
        grph.DrawString(szStatus, fntStatus, brWhite, 37.5 - sizeTitle2.Width / 2, 37.5 - sizeTitle2.Height / 2)
      End Using
    Catch ex As Exception
      cErrorHandler.ApplicationErrorHandler("LoadoutValidation", "pvteDrawTrafficLight", ex.Message, True)
    End Try
  End Sub

  ''' <summary>
  ''' Sends szMessage as one UDP datagram. True means the datagram was handed to the socket, and no
  ''' reply or delivery is checked. The address is parsed before the Try, so a malformed address
  ''' throws to the caller instead of returning False.
  ''' </summary>
  Public Function SendMessage(ByVal szIPAddress As String, ByVal nPort As Integer, ByVal szMessage As String, ByRef szErrorMessage As String) As Boolean
    Dim remoteIPAddress As IPAddress = IPAddress.Parse(szIPAddress)
    Dim udpClient As New UdpClient
    Try
      ' Sends a message to the host to which you have connected.
      Dim sendBytes As [Byte]() = System.Text.Encoding.ASCII.GetBytes(szMessage)
      ' Connect on a UDP client only sets the default remote endpoint used by the following Send;
      ' no handshake takes place.
      udpClient.Connect(remoteIPAddress, nPort)
      udpClient.Send(sendBytes, sendBytes.Length)
      Return True
    Catch ex As Exception
      szErrorMessage = ex.Message
      Return False
    Finally
      udpClient.Close()
    End Try
  End Function

End Module

' Implements the main menu form of an RF scanning application on the .NET Compact Framework.
' OpenForm lays the screen out for the device type, applies the security bit mask in gnSecurity to
' the buttons, starts message listening, sets locale, time zone and clock, and then shows the
' form. Buttons, menu items and digit keys open child forms, most of them cached in fields and
' handed tmrUserTimeOut so the idle logout can be paused and resumed. User messages come in
' through the UDP listener or the shared gobjEvents object; both paths fetch into mdatUserMessage
' and raise a UserMessagePrompt event that this same form handles. CloseForm disposes the cached
' forms, logs the user out, detaches the message handlers and hides the form, so OpenForm must run
' again before the next login. mlSite is set by security bits or by offline settings, and it picks
' which bin receipts form gets built.
Imports System.Data.SqlServerCe
Imports Atomic.CF
Imports IxnoLor.BeginEnd
Imports OpenNETCF.WinAPI
Imports System.IO
Public Class MainMenu

    ''' <summary>
    ''' Child forms kept here are created on first open and then reused. pvteCleanupForms disposes
    ''' many of them at logout, and some are also disposed and cleared by their own close handlers,
    ''' so the next open builds a fresh instance.
    ''' </summary>
    Private mfrmPalletEnquiry As PalletEnquiry
    Private mfrmCV30PalletEnquiry As CV30PalletEnquiry
    Private mfrmCV30Settings As CV30Settings

    Private mfrmWinCEPalletEnquiry As WinCEPalletEnquiry
    Private mfrmLoadouts As MelnoTiaLoadouts
    Private mfrmOrderValidation As OrderValidation
    Private mfrmSettings As Settings
    Private mfrmLoadoutValidation As LoadoutValidation
    Private mfrmNSSBinReciept As NSSBinReciept
    Private mfrmUserMessages As UserMessages
    Private mfrmCoolstoreLoadPlan As CoolstoreLoadPlan
    ''' <summary>
    ''' True only while the new-message box is on screen. A second UserMessagePrompt that arrives
    ''' meanwhile sees True and returns, so message boxes never stack.
    ''' </summary>
    Private mbNewMessageHasArrived As Boolean = False

    ''' <summary>
    ''' Passed to BinReceiptSettings.OpenForm, Yard from MenuItem20 and NSS from MenuItem21, so a
    ''' single cached settings form serves both receipt types.
    ''' </summary>
    Private Enum eBinReceiptType
        Yard = 0
        NSS = 1
    End Enum

    Private WithEvents mfrmLocation As Location
    Private WithEvents mfrmRepackReplace As RepackReplace
    Private WithEvents mfrmRepackDelete As RepackDelete
    Private WithEvents mfrmApplicationSettings As ApplicationSettings
    Private mfrmChangePalletPackType As ChangePalletPackType
    ''' <summary>
    ''' Typed as a plain Form because it holds either a MelnotiaBinReceipts or a
    ''' GarnevikBinReceipts, chosen by mlSite in pvteOpenBinReciepts. Its Closed event disposes it
    ''' and restarts the idle timer.
    ''' </summary>
    Private WithEvents mfrmBinReciepts As Windows.Forms.Form
    Private WithEvents mfrmBinTip As Windows.Forms.Form
    Private WithEvents mfrmBinReceiptSettings As BinReceiptSettings
    ''' <summary>
    ''' Created in OpenForm only when UseOSD is set, and disposed in CloseForm under the same
    ''' setting. mfrmLocation_Close_Form reads its Timer, which depends on that pairing.
    ''' </summary>
    Private mobjOSD As OnScreenData
    Private WithEvents mfrmTransfers As Transfers

    Private WithEvents mfrmBinTransfers As BinTransfer
    Private WithEvents mfrmRFIDLocations As RFIDLocations
    Private mfrmRoomQuery As RoomEnquiry

    ''' <summary>
    ''' MainMenu_KeyPress compares each value as a character through CStr and CChar, so
    ''' CK_PalletEnquiry = 1 matches the '1' key. CChar keeps only the first character, so a
    ''' two-digit value such as 10 would become '1' and clash with an existing entry.
    ''' </summary>
    Private Enum eControlKeypress
        CK_PalletEnquiry = 1
        CK_Location = 2
        CK_RepackOn = 3
        CK_RepackOff = 4
        CK_BinReceiptValidation = 5
        CK_BinTip = 6
        CK_LoadoutsValidation = 7
        CK_EnvelopeValidation = 8
        CK_OrderValidation = 9
    End Enum
    Private WithEvents mfrmPreCoolTemp As PrecoolTempRecord
    Private WithEvents mfrmConditionChecking As ConditionChecking
    ''' <summary>
    ''' Declared WithEvents, but no Handles clause names it. Its handler is attached with AddHandler
    ''' in OpenForm and mfrmRFIDLocations_Close_Form and removed in CloseForm, so those calls must
    ''' stay paired to avoid double delivery.
    ''' </summary>
    Public WithEvents mobjMessageFromKiwiPlus As UDPListener
    Public mdateTimeOfLastMessagesReceived As Date
    ''' <summary>
    ''' When a datagram's text equals this value, the receive handler returns before StartListening,
    ''' so listening stops until something restarts it.
    ''' </summary>
    Private Const mszStopListening As String = "terminate"
    ''' <summary>
    ''' Filled by every GetUsersMessagesFromKiwiPlus fetch and handed to UserMessages. It is created
    ''' once in OpenForm and kept across logins.
    ''' </summary>
    Public mdatUserMessage As DataSet
    ''' <summary>
    ''' The device address that user details were last refreshed for. OpenForm seeds it, so an
    ''' RFAvailable event calls RefreshUserDetails only after the address has changed.
    ''' </summary>
    Private mszCurrentIPAddress As String = ""
    Public WithEvents mobjObjectEvents As cObjectEvents

    ''' <summary>
    ''' Shared, so it is reachable through the class rather than an instance. OpenForm replaces it
    ''' with a newly formatted empty table at each login, which drops any rows from the previous
    ''' session.
    ''' </summary>
    Public Shared mdatLast20Transactions As DataTable


    Private Enum eSite As Long
        eMelnotia = 0
        eCaltarel = 1
        eGarnevik = 2
    End Enum

    ''' <summary>
    ''' Defaults to 0, which is eSite.eMelnotia, until a security bit or the offline settings set
    ''' it.
    ''' </summary>
    Private mlSite As Long

	Public Sub New()
		MyBase.New()

		'This call is required by the Windows Form Designer.
		InitializeComponent()

		'Add any initialization after the InitializeComponent() call
	End Sub

    ''' <summary>
    ''' Lays the form out for the CV30 screen. It hides the repack and bin buttons, shrinks the form
    ''' to 328 by 216 with a 322 by 134 tab area, moves coolstore transfer to the top-left corner
    ''' and messages below it, and shortens two captions. OpenForm calls it before the OSD control
    ''' is added.
    ''' </summary>
    Private Sub MainMenuCV30()
        cmdRepackOff.Visible = False
        cmdRepackOff.Enabled = False
        cmdRepackOn.Visible = False
        cmdRepackOn.Enabled = False
        cmdBinTransfer.Visible = False
        cmdNssBinTransfer.Visible = False
        btnNssBinReceipts.Visible = False
        btnBinReciepts.Visible = False
        cmdCoolstoreTransfer.Location = New Drawing.Point(8, 8)
        btnBinReciepts.Visible = False
        btnBinReciepts.Enabled = False
        Size = New Size(328, 216)
        tabRF.Size() = New Size(322, 134)

        cmdPalletEnquiry.Text = "Enquiry"
        cmdLocations.Text = "Locations"
        btnMessages.Location = New Drawing.Point(8, 56)
        btnConditionChecking.Visible = False
        cmdChangePalletPackType.Visible = False

        PictureBox1.Visible = False
    End Sub

    ''' <summary>
    ''' Reads the settings record from permanent memory. On failure it reports the error and leaves
    ''' the button and mlSite unchanged. In batch mode it enables bin receipts and selects
    ''' eGarnevik, so pvteOpenBinReciepts creates GarnevikBinReceipts.
    ''' </summary>
    Private Sub OpenGarnevikBinRecieptSettings()
        Dim objGarnevikBinReceiptSettings As cGarnevikBinReceiptSettings
        Dim szError As String

        Dim szLocation As String = GetPermanentMemoryPath()

        objGarnevikBinReceiptSettings = New cGarnevikBinReceiptSettings
        If Not objGarnevikBinReceiptSettings.OpenRecord(szLocation, szError) Then
            ApplicationErrorHandler("OpenGarnevikBinRecieptSettings", "mobjGarnevikBinReceiptSettings.OpenRecord", szError, True)
            Exit Sub
        End If

        If objGarnevikBinReceiptSettings.UseInBatchMode Then
            btnBinReciepts.Enabled = True
            mlSite = eSite.eGarnevik
        End If
    End Sub

    ''' <summary>
    ''' Runs for each piece of data passed up by the listener. Only the exact text NEWMESSAGE
    ''' triggers a fetch; any other text, apart from the stop word, just re-arms the listener. When
    ''' AutoMessageCheck is on, the handler returns at once with no fetch and no further
    ''' StartListening call.
    ''' </summary>
    Private Sub mobjMessageFromKiwiPlus_RecievedData(ByVal szData As String)
        Dim bMessagesFound As Boolean
        Dim szError As String = ""

        bMessagesFound = False

        Try
            If szData = mszStopListening Then
                Exit Sub
            End If

            If gobjSetting.AutoMessageCheck Then Exit Sub
            If szData = "NEWMESSAGE" Then
                ' A True return sends the prompt event with True, which shows the new-message box.
                ' A False return with error text shows that text; a False return without it sends
                ' the prompt with False, which the UserMessagePrompt case ignores.
                If Not RadSqlHelper.GetUsersMessagesFromKiwiPlus(mdatUserMessage, mdateTimeOfLastMessagesReceived, bMessagesFound, szError) Then
                    If szError.Length > 0 Then
                        MsgBox("mobjMessageFromKiwiPlus_RecievedData :" & szError)
                    Else
                        gobjEvents.SendMessage(cObjectEvents.eMessageClass.UserMessagePrompt, cObjectEvents.eMessageType.Updated, False)
                    End If
                Else
                    gobjEvents.SendMessage(cObjectEvents.eMessageClass.UserMessagePrompt, cObjectEvents.eMessageType.Updated, True)
                End If
            End If

            ' Re-arms the listener after each handled datagram. The early Exit Sub paths above
            ' skip this call, which is how the stop word and AutoMessageCheck end listening.
            mobjMessageFromKiwiPlus.StartListening()
        Catch ex As Exception
            ApplicationErrorHandler("RFIDLocations", "mobjMessageFromKiwiPlus", ex.Message, True)
        End Try
    End Sub

    ''' <summary>
    ''' Acts only on Updated messages. mobjObjectEvents is gobjEvents, so the prompt events this
    ''' handler sends through gobjEvents come back into this same handler as UserMessagePrompt,
    ''' which is where the message box is shown. Any exception raised inside is caught and
    ''' discarded.
    ''' </summary>
    Private Sub mobjObjectEvents_evtSendMessage(ByVal MessageClass As cObjectEvents.eMessageClass, ByVal MessageType As cObjectEvents.eMessageType, ByVal args As Object)
        Dim bMessagesFound As Boolean
        Dim szError As String = ""

        bMessagesFound = False

        Try
            Select Case MessageType
                Case cObjectEvents.eMessageType.Updated
                    Select Case MessageClass

                        Case cObjectEvents.eMessageClass.RFAvailable
                            If CBool(args) Then
                                ' RFAvailable with True does nothing unless the RF connection
                                ' reports it is connected; args False is ignored entirely.
                                If Not gobjRFConnection.IsConnected Then
                                    Exit Sub
                                End If

                                ' Blocks the calling thread for 20 seconds, so the address check
                                ' and fetch below start 20 seconds after the event arrives.
                                System.Threading.Thread.Sleep(20000)

                                ' Compares against the address stored at OpenForm or at the last
                                ' change. The new address is stored before the refresh call, and
                                ' the refresh result is not acted on.
                                If mszCurrentIPAddress <> gobjSetting.DeviceIPAddress Then
                                    mszCurrentIPAddress = gobjSetting.DeviceIPAddress
                                    If Not gwebKiwi.RefreshUserDetails(gszUserName, gszDatabaseConnection, mszCurrentIPAddress, szError) Then
                                    End If
                                End If

                                If Not RadSqlHelper.GetUsersMessagesFromKiwiPlus(mdatUserMessage, mdateTimeOfLastMessagesReceived, bMessagesFound, szError) Then
                                    If szError.Length > 0 Then
                                        MsgBox("MainMenu.mobjObjectEvents_evtSendMessage :" & szError)
                                    Else
                                        gobjEvents.SendMessage(cObjectEvents.eMessageClass.UserMessagePrompt, cObjectEvents.eMessageType.Updated, False)
                                    End If
                                Else
                                    gobjEvents.SendMessage(cObjectEvents.eMessageClass.UserMessagePrompt, cObjectEvents.eMessageType.Updated, True)
                                End If
                                ' Control.Invoke runs GetUsersMessagesFromKiwiPlus on the form's
                                ' UI thread, where it can change the cursor. This makes a second
                                ' fetch after the one just above, and that second fetch sends no
                                ' prompt.
                                Me.Invoke(New EventHandler(AddressOf GetUsersMessagesFromKiwiPlus))
                            End If

                        Case cObjectEvents.eMessageClass.UserMessagePrompt
                            If CBool(args) Then
                                ' Re-entry guard. MsgBox blocks until dismissed, and the flag is
                                ' cleared only afterwards, so any prompt raised while the box is
                                ' open returns here.
                                If mbNewMessageHasArrived Then
                                    Exit Sub
                                End If
                                mbNewMessageHasArrived = True
                                If CBool(gobjSetting.NewMessageSound) Then
                                    PlayNewMessageSound()
                                End If
                                MsgBox("New Message(s) have arrived.")
                                mbNewMessageHasArrived = False
                            End If
                        Case cObjectEvents.eMessageClass.AutoCheckForUserMessages
                            ' Unlike RFAvailable, this path fetches without checking the
                            ' connection first; any failure comes back as error text or a False
                            ' result.
                            If Not RadSqlHelper.GetUsersMessagesFromKiwiPlus(mdatUserMessage, mdateTimeOfLastMessagesReceived, bMessagesFound, szError) Then
                                If szError.Length > 0 Then
                                    MsgBox("MainMenu.mobjObjectEvents_evtSendMessage :" & szError)
                                Else
                                    gobjEvents.SendMessage(cObjectEvents.eMessageClass.UserMessagePrompt, cObjectEvents.eMessageType.Updated, False)
                                End If
                            Else
                                gobjEvents.SendMessage(cObjectEvents.eMessageClass.UserMessagePrompt, cObjectEvents.eMessageType.Updated, True)
                            End If
                        Case Else
                    End Select
                Case Else
            End Select


        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Has the EventHandler signature so Me.Invoke can call it. It fetches only while connected,
    ''' shows the wait cursor during the call and restores the default cursor in Finally, even after
    ''' an error. It never raises a prompt, whatever the result.
    ''' </summary>
    Private Sub GetUsersMessagesFromKiwiPlus(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim bMessagesFound As Boolean = False
        Dim szError As String

        bMessagesFound = False

        Try
            If gobjRFConnection.IsConnected Then
                Cursor.Current = Windows.Forms.Cursors.WaitCursor
                If Not RadSqlHelper.GetUsersMessagesFromKiwiPlus(mdatUserMessage, mdateTimeOfLastMessagesReceived, bMessagesFound, szError) Then
                    If szError.Length > 0 Then
                        MsgBox("MainMenu.mobjObjectEvents_evtSendMessage :" & szError)
                    End If
                End If
            End If
        Catch ex As Exception
            MsgBox("GetUsersMessagesFromKiwiPlus :" & ex.Message)
        Finally
            Cursor.Current = System.Windows.Forms.Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Prepares and shows the menu for a new login. The order matters: device layout runs before
    ''' the OSD control is placed, security runs before the message setup that reads
    ''' btnMessages.Enabled, and security also runs before the offline bin settings read, which can
    ''' override mlSite. Any exception ends the whole sequence with one message box, which can leave
    ''' later steps undone.
    ''' </summary>
    Public Sub OpenForm()
        Dim szErrorMessage As String = ""
        Dim nOsdForm As Short = 0

        'Used for the CV 30
        Try
            mszCurrentIPAddress = gobjSetting.DeviceIPAddress
            ' The device checks are separate If blocks rather than ElseIf. A CV31 shares the
            ' eCV30MAIN OSD layout, and a device matching none of them leaves nOsdForm at 0, so
            ' its OSD goes on TabPage1.
            If gobjSetting.IsCV30 Then
                nOsdForm = OnScreenData.eFORM.eCV30MAIN
                MainMenuCV30()
            End If
            If gobjSetting.IsCV31 Then
                nOsdForm = OnScreenData.eFORM.eCV30MAIN
                PictureBox1.Visible = False
                ResizeScreenForCV31(Me, True, 0, 0, False)
            End If
            If gobjSetting.IsVC5090 Then
                nOsdForm = OnScreenData.eFORM.eVC5090MAIN
                MainMenuVC5090()
            End If

            ' CV30, CV31 and VC5090 put the OSD on the form itself; on a VC5090 the tab control no
            ' longer exists after MainMenuVC5090. Every other device puts it on TabPage1.
            If CBool(gobjSetting.UseOSD) Then
                mobjOSD = New OnScreenData(nOsdForm)
                Select Case nOsdForm
                    Case OnScreenData.eFORM.eCV30MAIN, OnScreenData.eFORM.eVC5090MAIN
                        Me.Controls.Add(mobjOSD)
                    Case Else
                        TabPage1.Controls.Add(mobjOSD)
                End Select
            End If

            If gobjSetting.IsWinCE Then
                MainMenuWinCE()
            End If

            'Check that this form can open
            If Not OnOpenFormCheck(20) Then
            End If

            'Apply Security
            pvteApplySecurity()

            'setup auto call to check kiwiplus for messages
            If btnMessages.Enabled = True Then
                ' Set up only when pvteApplySecurity enabled btnMessages, meaning bit 2048 is set
                ' and the device is connected. The listener is built once, with 997, and kept
                ' across logins. CloseForm removes both handlers under the same test, so each
                ' OpenForm and CloseForm pair adds and removes one of each.
                If mobjMessageFromKiwiPlus Is Nothing Then mobjMessageFromKiwiPlus = New UDPListener(997)
                mobjMessageFromKiwiPlus.StartListening()
                mobjObjectEvents = gobjEvents
                ' Resets the last-received timestamp to a fixed early date at every login, before
                ' the first fetch, so that fetch is not limited by the previous session's
                ' timestamp.
                mdateTimeOfLastMessagesReceived = New Date(2000, 1, 1)
                If mdatUserMessage Is Nothing Then mdatUserMessage = New DataSet("UserMessages")
                AddHandler mobjMessageFromKiwiPlus.RecievedData, AddressOf mobjMessageFromKiwiPlus_RecievedData
                AddHandler mobjObjectEvents.evtSendMessage, AddressOf mobjObjectEvents_evtSendMessage
            End If
            'Set Local Locale and Timezone
            Dim clsDeviceDateTime As DeviceDateTime
            ' The locale is always set to NZ. A VC5090 calls SetDeviceTimeZone, while every other
            ' device is set to the NZ time zone.
            clsDeviceDateTime = New DeviceDateTime
            clsDeviceDateTime.SetDeviceLocaleToNz()
            If gobjSetting.IsVC5090 Then
                clsDeviceDateTime.SetDeviceTimeZone()
            Else
                clsDeviceDateTime.SetDeviceToNzTimeZone()
            End If


            'Do SyncTime with Server
            DoSyncTime()

            'Display main menu
            If Not gobjRFConnection.IsConnected Then
                ' Offline, pvteApplySecurity always enables btnBinReciepts and leaves mlSite
                ' unchanged. This settings read can then switch mlSite to eGarnevik when batch
                ' mode is on.
                OpenGarnevikBinRecieptSettings()
            End If
            Show()

            Me.Text = GetFormText()

            If CBool(gobjSetting.UserTimeout) Then
                ' The interval is in milliseconds and equals UserTimeoutTime times 100000. For
                ' example, a UserTimeoutTime of 3 gives 300000 ms, so the tick and the automatic
                ' logout come 300 seconds after the timer starts.
                tmrUserTimeOut.Interval = gobjSetting.UserTimeoutTime * 100000
                tmrUserTimeOut.Enabled = True
            Else
                tmrUserTimeOut.Enabled = False
            End If
            ' MenuItem17 moves the database into permanent memory and MenuItem18 moves it back.
            ' Only the move that matches where KiwiRF.sdf currently sits stays enabled; on a
            ' VC5090 both are disabled.
            If gobjSetting.IsVC5090 Then
                MenuItem17.Enabled = False
                MenuItem18.Enabled = False
            Else
                If File.Exists(GetCurrentPath() & "\KiwiRF.sdf") Then
                    MenuItem18.Enabled = False
                Else
                    MenuItem17.Enabled = False
                End If
            End If

            If (btnMessages.Enabled = True) Then
                If gobjRFConnection.IsConnected Then
                    ' Initial fetch at login, made only while connected. A True result raises the
                    ' prompt, so the user sees the new-message box right after the menu opens.
                    If Not RadSqlHelper.GetUsersMessagesFromKiwiPlus(mdatUserMessage, mdateTimeOfLastMessagesReceived, False, szErrorMessage) Then
                        If szErrorMessage.Length > 0 Then
                            MsgBox("OpenForm :" & szErrorMessage)
                        End If
                    Else
                        gobjEvents.SendMessage(cObjectEvents.eMessageClass.UserMessagePrompt, cObjectEvents.eMessageType.Updated, True)
                    End If
                End If
            End If

            ' The tab is matched by its caption, so renaming "Transfers" in the designer would
            ' hide every tab in Avo mode. On a VC5090 there are no tabs left to hide.
            If gobjSetting.IsAvo = True AndAlso tabRF IsNot Nothing Then
                Dim coll As New Microsoft.VisualBasic.Collection
                For Each objTabpage As TabPage In tabRF.TabPages
                    If Not objTabpage.Text = "Transfers" Then
                        objTabpage.Visible = False
                        objTabpage.Enabled = False
                    Else
                        objTabpage.Visible = True
                        objTabpage.Enabled = True
                    End If
                Next
            End If

            'Fill data table for last 20 transactions to be processed.
            mdatLast20Transactions = New DataTable
            ' FormatDataTable, from IxnoLor.Location, gives the empty table its layout before any
            ' transaction is added.
            IxnoLor.Location.FormatDataTable(mdatLast20Transactions)

        Catch ex As Exception
            MsgBox("OpenForm :" & ex.Message)

        End Try
    End Sub

    ''' <summary>
    ''' Flattens the tab pages for the VC5090. Whitelisted buttons are lifted out of every tab in
    ''' order, the tab control is destroyed, and the buttons are placed on the form in a
    ''' three-column grid with a bold 10-point font. The Bin Receipt Settings menu entry is removed
    ''' as well.
    ''' </summary>
    Private Sub MainMenuVC5090()
        Dim clsCollControls As New Microsoft.VisualBasic.Collection
        Dim rctControlSize As Drawing.Point
        Dim iLCPL As Integer
        Dim ftFont As New Drawing.Font("Microsoft Sans Serif", 10, FontStyle.Bold)

        For Each oTab As TabPage In tabRF.TabPages
            ' Always takes Controls(0) and removes it, rather than using For Each, because
            ' removing items changes the collection being walked; the loop ends when the tab is
            ' empty.
            Do While oTab.Controls.Count > 0
                Dim ctlTab As Windows.Forms.Control = oTab.Controls(0)
                oTab.Controls.Remove(ctlTab)
                Select Case ctlTab.Text
                    ' Matching is by caption. A control whose text is not listed is removed from
                    ' its tab and never re-added, so it leaves the screen.
                    Case "Enquiry", "Locations", "Coolstore", "Loadouts", "Envelope"
                        clsCollControls.Add(ctlTab)
                    Case "Messages", "Yard Bin Receipts", "Enquiry Lite"
                        clsCollControls.Add(ctlTab)
                End Select
            Loop
        Next

        ' After this, tabRF is Nothing. OpenForm's Avo block tests for that, while code that
        ' reaches tabRF without a test must not run on a VC5090.
        Me.Controls.Remove(tabRF)
        tabRF.Dispose()
        tabRF = Nothing

        iLCPL = 1
        ' Positions follow collection order: the 1st control goes to (8,28), the 2nd to (138,28),
        ' the 3rd to (8,80), through to the 6th at (138,132), and the 7th goes to (268,28).
        ' rctControlSize persists between passes, so an 8th or later control keeps the last
        ' position, (268,28).
        For Each ctlMain As Windows.Forms.Control In clsCollControls
            Me.Controls.Add(ctlMain)
            Select Case iLCPL
                Case 1
                    rctControlSize.X = 8
                    rctControlSize.Y = 28
                Case 2
                    rctControlSize.X = 138
                    rctControlSize.Y = 28
                Case 3
                    rctControlSize.X = 8
                    rctControlSize.Y = 80
                Case 4
                    rctControlSize.X = 138
                    rctControlSize.Y = 80
                Case 5
                    rctControlSize.X = 8
                    rctControlSize.Y = 132
                Case 6
                    rctControlSize.X = 138
                    rctControlSize.Y = 132
                Case 7
                    rctControlSize.X = 268
                    rctControlSize.Y = 28
            End Select
            ctlMain.Location = rctControlSize
            ctlMain.Font = ftFont
            iLCPL = iLCPL + 1
        Next

        PictureBox1.Location = New Drawing.Point(8, 232)

        ' Exit For leaves the inner loop right after Remove, so the submenu collection is not
        ' enumerated again after it has changed. Only the first matching item under each top-level
        ' menu is removed.
        For Each ctlMainMenu As Windows.Forms.MenuItem In mnuMenu.MenuItems
            For Each miMenuLevel2 As Windows.Forms.MenuItem In ctlMainMenu.MenuItems
                If miMenuLevel2.Text = "Bin Receipt Settings" Then
                    miMenuLevel2.Enabled = False
                    ctlMainMenu.MenuItems.Remove(miMenuLevel2)
                    Exit For
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' On WinCE the load map button stays hidden even if pvteApplySecurity later enables it and
    ''' moves it to (124,106), because no shown code sets its Visible back to True.
    ''' </summary>
    Private Sub MainMenuWinCE()
        btnCSLoadMap.Location = New Drawing.Point(8, 156)
        btnCSLoadMap.Visible = False
    End Sub

    ''' <summary>
    ''' One RFIDLocations instance serves both Locations and Marshalling; the mode string is passed
    ''' to each OpenForm call. Its Close_Form handler disposes it, so the next call builds a new
    ''' one.
    ''' </summary>
    Private Sub pvteOpenRFIDLocations(ByVal szMode As String)
        Try
            If mfrmRFIDLocations Is Nothing Then
                mfrmRFIDLocations = New RFIDLocations
                Cursor.Current = Windows.Forms.Cursors.WaitCursor
            End If
            mfrmRFIDLocations.OpenForm(tmrUserTimeOut, szMode)
        Catch ex As Exception
            ApplicationErrorHandler("MainMenu", "pvteOpenRFIDLocations", ex.Message, True)
        End Try
    End Sub

    ''' <summary>
    ''' Runs only when SyncTimeWithServer is set and the network reports connected. The server time
    ''' returned by gwebKiwi is written to the device clock. A failure is both reported and written
    ''' to the log, and the menu still opens.
    ''' </summary>
    Private Sub DoSyncTime()
        Dim objCore As New Core
        Dim dtNow As Date

        Try
            'Check Wifi active
            If CBool(gobjSetting.SyncTimeWithServer) And Network.Connected Then
                dtNow = gwebKiwi.GetServerDateTime()
                Core.SetLocalDateTime(dtNow)
            End If
        Catch ex As Exception
            ApplicationErrorHandler("MainMenu", "DoSyncTime", ex.Message, True)
            WriteToLog("MainMenu:DoSyncTime", ex.Message, False)
        Finally
            objCore = Nothing
            dtNow = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Ends the session. The user name must still be set for the logout calls, so clearing
    ''' gszUserName comes after them. The form is hidden rather than closed, so the next login
    ''' reuses it through OpenForm.
    ''' </summary>
    Public Sub CloseForm(ByVal szCloseType As String)
        Dim szError As String

        pvteCleanupForms()

        If CBool(gobjSetting.UseOSD) Then
            If Not mobjOSD Is Nothing Then
                mobjOSD.Dispose()
                mobjOSD = Nothing
            End If
        End If

        tmrUserTimeOut.Enabled = False

        ' CV30 or CV31 devices with RFID log out through the RFID call and also save the logout on
        ' the device; the second step runs even when the first fails. All other devices log out
        ' only while connected, and an offline logout makes no server call.
        If (gobjSetting.IsCV30 Or gobjSetting.IsCV31) And gobjSetting.IsRFID Then

            'Logoff Kiwiplus if Broadbee tag scanned
            If Not gwebKiwi.ProcessRFIDLogout(gszUserName, gobjSetting.DeviceIPAddress, szCloseType, szError) Then
                ApplicationErrorHandler("CloseForm", "gwebKiwi.ProcessRFIDLogout", szError, True)
            End If

            'Save the RFID Logout details.
            If Not SaveRFIDDetailsToDevice(gszUserName, RFIDModes.Logout.ToString(), szError) Then
                ApplicationErrorHandler("CloseForm", "RadSqlHelper.SaveRFIDDetailsToDevice", szError, True)
            End If

        Else

            'Logoff Kiwiplus using barcode
            If gobjRFConnection.IsConnected Then
                If Not gwebKiwi.ProcessLogout(gszUserName, gszDatabaseConnection, szError) Then
                    MsgBox("ProcessLogout :" & szError)
                End If
            End If
        End If

        gszUserName = ""

        ' Uses the same btnMessages.Enabled test that decided whether OpenForm added the handlers.
        ' pvteFormClose clears gnSecurity but does not re-apply security, so the button still
        ' reflects the state from login.
        If btnMessages.Enabled = True Then
            RemoveHandler mobjMessageFromKiwiPlus.RecievedData, AddressOf mobjMessageFromKiwiPlus_RecievedData
            RemoveHandler mobjObjectEvents.evtSendMessage, AddressOf mobjObjectEvents_evtSendMessage
            mobjMessageFromKiwiPlus.StopListenning()
        End If

        Hide()
    End Sub

    ''' <summary>
    ''' Maps bits of gnSecurity onto controls; most also require a live RF connection. Several
    ''' controls are set in more than one block, so the last block to touch a control decides its
    ''' state, and reordering blocks changes the result.
    ''' </summary>
    Private Sub pvteApplySecurity()
        ' For example, gnSecurity = 9 (bits 1 and 8) while connected enables both Pallet Enquiry
        ' and Locations. Offline it enables only Locations, because the bit 8 block does not check
        ' the connection.
        If ((gnSecurity And 1) = 1) And gobjRFConnection.IsConnected Then
            cmdPalletEnquiry.Enabled = True
        Else
            cmdPalletEnquiry.Enabled = False
        End If

        If ((gnSecurity And 4) = 4) And gobjRFConnection.IsConnected Then
            cmdRepackOn.Enabled = True
        Else
            cmdRepackOn.Enabled = False
        End If

        If ((gnSecurity And 2) = 2) And gobjRFConnection.IsConnected Then
            cmdRepackOff.Enabled = True
        Else
            cmdRepackOff.Enabled = False
        End If

        If ((gnSecurity And 8) = 8) Then
            cmdLocations.Enabled = True
        Else
            cmdLocations.Enabled = False
        End If

        If ((gnSecurity And 16) = 16) And gobjRFConnection.IsConnected Then
            cmdLoadouts.Enabled = True
        Else
            cmdLoadouts.Enabled = False
        End If

        If ((gnSecurity And 32768) = 32768) And gobjRFConnection.IsConnected Then
            cmdLoadoutsValidation.Enabled = True
        Else
            cmdLoadoutsValidation.Enabled = False
        End If

        If ((gnSecurity And 65536) = 65536) And gobjRFConnection.IsConnected Then
            btnOrder.Enabled = True
        Else
            btnOrder.Enabled = False
        End If

        If ((gnSecurity And 131072) = 131072) And gobjRFConnection.IsConnected Then
            btnContainer.Enabled = True
        Else
            btnContainer.Enabled = False
        End If

        ' Bits 32, 64 and 256 each set mlSite, so the last matching block wins: 256 gives
        ' eGarnevik over 64 (eCaltarel) over 32 (eMelnotia). While connected, the 256 block alone
        ' decides btnBinReciepts.Enabled; offline the button is always enabled.
        If ((gnSecurity And 32) = 32) And gobjRFConnection.IsConnected Then
            btnBinReciepts.Enabled = True
            mlSite = eSite.eMelnotia
        Else
            btnBinReciepts.Enabled = False
        End If

        If ((gnSecurity And 64) = 64) And gobjRFConnection.IsConnected Then
            btnBinReciepts.Enabled = True
            mlSite = eSite.eCaltarel
        End If

        If gobjRFConnection.IsConnected Then
            If ((gnSecurity And 256) = 256) Then
                btnBinReciepts.Enabled = True
                mlSite = eSite.eGarnevik
            Else
                btnBinReciepts.Enabled = False
            End If
        Else
            btnBinReciepts.Enabled = True
        End If

        If ((gnSecurity And 512) = 512) And gobjRFConnection.IsConnected Then
            cmdCoolstoreTransfer.Enabled = True
        Else
            cmdCoolstoreTransfer.Enabled = False
        End If

        ' This bit works in reverse: when it is set, MenuItem1 and MenuItem4 are disabled, and
        ' when it is clear they are enabled.
        If ((gnSecurity And 1024) = 1024) Then
            MenuItem1.Enabled = False
            MenuItem4.Enabled = False
        Else
            MenuItem1.Enabled = True
            MenuItem4.Enabled = True
        End If

        ' This device-type rule is always overwritten by the bit 8192 block below, so only that
        ' bit and the connection decide the button. Without them, the button is also hidden.
        If gobjSetting.IsCV30 Or gobjSetting.IsVC5090 Or gobjSetting.IsCV31 Then
            btnConditionChecking.Enabled = False
        Else
            btnConditionChecking.Enabled = True
        End If

        If ((gnSecurity And 2048) = 2048) And gobjRFConnection.IsConnected Then
            btnMessages.Enabled = True
        Else
            btnMessages.Enabled = False
        End If

        If ((gnSecurity And 8192) = 8192) And gobjRFConnection.IsConnected Then
            btnConditionChecking.Enabled = True
        Else
            btnConditionChecking.Enabled = False
            btnConditionChecking.Visible = False
        End If

        ' When enabled, the button moves to (124,106). When not enabled, it is both disabled and
        ' hidden.
        If ((gnSecurity And 4096) = 4096) And gobjRFConnection.IsConnected Then
            btnCSLoadMap.Enabled = True
            btnCSLoadMap.Location = New Drawing.Point(124, 106)
        Else
            btnCSLoadMap.Enabled = False
            btnCSLoadMap.Visible = False
        End If

        ' Avo mode hides the bin transfer, NSS and coolstore transfer buttons, then moves
        ' cmdLocations from TabPage1 onto TabPage3. There it takes btnBinReciepts' row and size
        ' and is enabled whatever bit 8 says.
        If gobjSetting.IsAvo Then
            cmdBinTransfer.Enabled = False
            cmdBinTransfer.Visible = False
            btnNssBinReceipts.Enabled = False
            btnNssBinReceipts.Visible = False
            cmdNssBinTransfer.Enabled = False
            cmdNssBinTransfer.Visible = False
            cmdCoolstoreTransfer.Visible = False
            MenuItem21.Enabled = False

            TabPage1.Controls.Remove(cmdLocations)
            TabPage3.Controls.Add(cmdLocations)
            cmdLocations.Visible = True
            cmdLocations.Enabled = True
            cmdLocations.Location = New Drawing.Point(cmdLocations.Location.X, btnBinReciepts.Location.Y)
            cmdLocations.Size = btnBinReciepts.Size
        End If

        ' Bit 512 also governs cmdCoolstoreTransfer. This cmdBinTransfer setting is replaced a few
        ' lines down by a test on the connection alone.
        If ((gnSecurity And 512) = 512) And gobjRFConnection.IsConnected Then
            cmdBinTransfer.Enabled = True
        Else
            cmdBinTransfer.Enabled = False
        End If

        If ((gnSecurity And 16384) = 16384) And gobjRFConnection.IsConnected Then
            cmdChangePalletPackType.Enabled = True
        Else
            cmdChangePalletPackType.Enabled = False
        End If

        ' These four buttons depend only on the connection. The Avo block above hides three of
        ' them but leaves Visible untouched here, so in Avo mode they can be enabled yet stay
        ' invisible.
        cmdNssBinTransfer.Enabled = gobjRFConnection.IsConnected
        btnNssBinReceipts.Enabled = gobjRFConnection.IsConnected
        cmdBinTransfer.Enabled = gobjRFConnection.IsConnected
        btnEnquiryLite.Enabled = gobjRFConnection.IsConnected

        ' Enables Loadouts even when bit 16 is clear or the device is offline.
        If gobjSetting.OverrideLoadoutSecurity = True Then
            cmdLoadouts.Enabled = True
        End If

        ' Decides the RFID Locations, RFID Marshalling and Apply HJ Hold buttons: they are enabled
        ' only when connected on a MelnoTia setting.
        If gobjRFConnection.IsConnected And gobjSetting.IsMelnoTia Then
            btnTempRecord.Enabled = True
            btnPreCool.Enabled = True

            btnRFIDLocations.Enabled = True
            btnRFIDMarshalling.Enabled = True

            btnApplyHJHold.Enabled = True

        Else

            btnRFIDLocations.Enabled = False
            btnRFIDMarshalling.Enabled = False
            btnTempRecord.Enabled = False
            btnPreCool.Enabled = False

            btnApplyHJHold.Enabled = False
        End If
        ' Runs after the block above, so btnPreCool and btnTempRecord end up enabled in every
        ' case.
        btnPreCool.Enabled = True
        btnTempRecord.Enabled = True
        btnPreCool.Enabled = True

    End Sub

    Private Sub cmdRepackOff_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdRepackOff.Click
        pvteOpenRepackOff()
    End Sub

    Private Sub cmdRepackOn_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdRepackOn.Click
        pvteOpenRepackOn()
    End Sub

    Private Sub cmdPalletEnquiry_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdPalletEnquiry.Click
        pvteOpenPalletEnquiry()
    End Sub

    Private Sub cmdLocations_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdLocations.Click
        pvteOpenLocations()
    End Sub

    ''' <summary>
    ''' A MarshallRoad site with an open PreCool form blocks logout until that form is closed, since
    ''' its Closed handler clears mfrmPreCoolTemp. Otherwise security is zeroed and CloseForm logs
    ''' out with the reason Logout.
    ''' </summary>
    Private Sub pvteFormClose()
        If gobjSetting.IsMelnoTiaMarshallRoad AndAlso mfrmPreCoolTemp IsNot Nothing Then
            MsgBox("You have existing PreCool samples that need to be sent, please finish these first and then log out.", MsgBoxStyle.Critical, "PreCooler Samples to Send")
            Exit Sub
        End If

        gnSecurity = 0

        CloseForm("Logout")
    End Sub

    ''' <summary>
    ''' Stops the idle timer while the repack form is open. The shared Close_Form handler restarts
    ''' it when UserTimeout is set.
    ''' </summary>
    Private Sub pvteOpenRepackOff()
        tmrUserTimeOut.Enabled = False

        If mfrmRepackDelete Is Nothing Then mfrmRepackDelete = New RepackDelete
        mfrmRepackDelete.OpenForm(CBool(gobjSetting.UseOSD), tmrUserTimeOut)
    End Sub

    ''' <summary>
    ''' Builds a new TempRecord on every call and keeps no reference, so nothing here disposes it.
    ''' </summary>
    Private Sub OpenTempRecording()
        Dim mfrmTempRecording As New TempRecord

        mfrmTempRecording.OpenForm(True, tmrUserTimeOut)
    End Sub

    ''' <summary>
    ''' Builds the form for the current mlSite only on first use; later calls show the same instance
    ''' until its Closed handler disposes it. eCaltarel or any other value returns without showing
    ''' anything and without stopping the timer.
    ''' </summary>
    Private Sub pvteOpenBinReciepts()
        If mfrmBinReciepts Is Nothing Then
            Cursor.Current = Windows.Forms.Cursors.WaitCursor
            Select Case mlSite
                Case eSite.eMelnotia
                    mfrmBinReciepts = New MelnotiaBinReceipts
                Case eSite.eCaltarel
                    ' No bin receipts form serves this site.
                    Exit Sub
                Case eSite.eGarnevik
                    mfrmBinReciepts = New GarnevikBinReceipts
                Case Else
                    Exit Sub
            End Select
        End If

        ' The timer stays off while the receipts form is open; mfrmBinReciepts_Closed restarts it.
        tmrUserTimeOut.Enabled = False
        mfrmBinReciepts.Show()

    End Sub

    Private Sub pvteOpenTransfers()
        If mfrmTransfers Is Nothing Then
            Cursor.Current = Windows.Forms.Cursors.WaitCursor
            mfrmTransfers = New Transfers
        End If

        mfrmTransfers.OpenForm(tmrUserTimeOut)

    End Sub

    ''' <summary>
    ''' cmdBinTransfer passes FLD and cmdNssBinTransfer passes NSS. One cached BinTransfer serves
    ''' both, and it is not disposed at logout.
    ''' </summary>
    Private Sub pvteOpenBinTransfers(ByVal szBinType As String)
        If mfrmBinTransfers Is Nothing Then
            Cursor.Current = Windows.Forms.Cursors.WaitCursor
            mfrmBinTransfers = New BinTransfer
        End If

        mfrmBinTransfers.OpenForm(tmrUserTimeOut, szBinType)

    End Sub

    Private Sub pvteOpenBinTip()
        Cursor.Current = Windows.Forms.Cursors.WaitCursor
        If mfrmBinTip Is Nothing Then
            Select Case mlSite
                Case eSite.eMelnotia
                    Exit Sub
                Case eSite.eCaltarel
                Case eSite.eGarnevik
                    Exit Sub
                Case Else
                    Exit Sub
            End Select
        End If


        mfrmBinTip.Show()
    End Sub

    Private Sub pvteOpenRepackOn()
        tmrUserTimeOut.Enabled = False
        If mfrmRepackReplace Is Nothing Then mfrmRepackReplace = New RepackReplace
        mfrmRepackReplace.OpenForm(CBool(gobjSetting.UseOSD), tmrUserTimeOut)
    End Sub

    ''' <summary>
    ''' A CV31 always opens Locations without OSD; every other device follows UseOSD.
    ''' </summary>
    Private Sub pvteOpenLocations()
        If mfrmLocation Is Nothing Then mfrmLocation = New Location
        If gobjSetting.IsCV31 Then
            mfrmLocation.OpenForm(False, tmrUserTimeOut, Nothing)
        Else
            mfrmLocation.OpenForm(CBool(gobjSetting.UseOSD), tmrUserTimeOut, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' mfrmPalletEnquiry is assigned only on the generic branch. On CV30 or VC5090, which share
    ''' CV30PalletEnquiry, and on WinCE, it stays Nothing, so those devices take the device test on
    ''' every call.
    ''' </summary>
    Private Sub pvteOpenPalletEnquiry()
        If mfrmPalletEnquiry Is Nothing Then
            If gobjSetting.IsCV30 Or gobjSetting.IsVC5090 Then
                If mfrmCV30PalletEnquiry Is Nothing Then mfrmCV30PalletEnquiry = New CV30PalletEnquiry
                mfrmCV30PalletEnquiry.OpenForm(tmrUserTimeOut)
            ElseIf gobjSetting.IsWinCE Then
                If mfrmWinCEPalletEnquiry Is Nothing Then mfrmWinCEPalletEnquiry = New WinCEPalletEnquiry
                mfrmWinCEPalletEnquiry.OpenForm(tmrUserTimeOut)
            Else
                If mfrmPalletEnquiry Is Nothing Then mfrmPalletEnquiry = New PalletEnquiry
                mfrmPalletEnquiry.OpenForm(tmrUserTimeOut)
            End If
        Else
            mfrmPalletEnquiry.OpenForm(tmrUserTimeOut)
        End If
    End Sub

    Private Sub pvteOpenLoadouts()
        If mfrmLoadouts Is Nothing Then mfrmLoadouts = New MelnoTiaLoadouts

        mfrmLoadouts.OpenForm(tmrUserTimeOut)
    End Sub

    Private Sub pvteOpenOrderValidation()
        If mfrmOrderValidation Is Nothing Then mfrmOrderValidation = New OrderValidation

        mfrmOrderValidation.OpenForm(tmrUserTimeOut)
    End Sub

    ''' <summary>
    ''' Both branches end in OpenForm on the cached instance. Its Close_Form handler disposes it, so
    ''' after a close the next click builds a new one.
    ''' </summary>
    Private Sub pvteOpenConditionChecking()
        Cursor.Current = Windows.Forms.Cursors.WaitCursor

        If mfrmConditionChecking Is Nothing Then
            If mfrmConditionChecking Is Nothing Then mfrmConditionChecking = New ConditionChecking

            mfrmConditionChecking.OpenForm()
        Else
            mfrmConditionChecking.OpenForm()
        End If
    End Sub

    ''' <summary>
    ''' Passes the shared message DataSet and the last-received timestamp, so the form shows what
    ''' the fetches have gathered.
    ''' </summary>
    Private Sub OpenUserMessages()
        If mfrmUserMessages Is Nothing Then mfrmUserMessages = New UserMessages

        mfrmUserMessages.OpenForm(mdatUserMessage, mdateTimeOfLastMessagesReceived, tmrUserTimeOut)
    End Sub

    ''' <summary>
    ''' Builds a new load plan form on every call; the mfrmCoolstoreLoadPlan field is left unused.
    ''' </summary>
    Private Sub OpenCoolstoreLoadPlan()
        Dim frmCoolstoreLoadPlan As New CoolstoreLoadPlan

        frmCoolstoreLoadPlan.OpenForm(tmrUserTimeOut)
    End Sub

    Private Sub pvteOpenLoadoutValidation()
        If mfrmLoadoutValidation Is Nothing Then mfrmLoadoutValidation = New LoadoutValidation

        mfrmLoadoutValidation.OpenForm(tmrUserTimeOut)

    End Sub

    Private Sub pvteOpenAbout()
        Dim mfrmAbout As New About

        mfrmAbout.OpenForm(tmrUserTimeOut)
    End Sub

    ''' <summary>
    ''' Auto RF is removed before the settings form opens. Its ApplicationSettingsClose event then
    ''' runs pvteRefreshApplicationSettings, which sets auto RF up again when AutoExportLocations is
    ''' on.
    ''' </summary>
    Private Sub MenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem3.Click
        Cursor.Current = Windows.Forms.Cursors.WaitCursor

        RemoveAutoRF()
        If mfrmApplicationSettings Is Nothing Then mfrmApplicationSettings = New ApplicationSettings
        mfrmApplicationSettings.OpenForm(tmrUserTimeOut)
    End Sub

	''' <summary>
	''' Rebuilds the web service and scanners from the saved settings, then starts or stops auto
	''' message checking to match AutoMessageCheck.
	''' </summary>
	Private Sub pvteRefreshApplicationSettings()
		SetupWebService()
		SetupScanners()
		If gobjSetting.AutoExportLocations Then SetupAutoRf()
        If gobjSetting.AutoMessageCheck Then
            SetupAutoMessages()
        Else
            UnSetupAutoMessageTimer()
        End If
    End Sub

    ''' <summary>
    ''' Each digit key opens a form only if its button is enabled, so keys follow the same security
    ''' as the buttons. '7' checks cmdLoadouts and opens Loadouts, '8' checks cmdLoadoutsValidation
    ''' and opens loadout validation, and '6' matches but does nothing.
    ''' </summary>
    Private Sub MainMenu_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        Select Case e.KeyChar
            Case CChar(CStr(eControlKeypress.CK_Location))
                If cmdLocations.Enabled Then
                    pvteOpenLocations()
                End If
            Case CChar(CStr(eControlKeypress.CK_PalletEnquiry))
                If cmdPalletEnquiry.Enabled Then
                    pvteOpenPalletEnquiry()
                End If
            Case CChar(CStr(eControlKeypress.CK_RepackOff))
                If cmdRepackOff.Enabled Then
                    pvteOpenRepackOff()
                End If
            Case CChar(CStr(eControlKeypress.CK_RepackOn))
                If cmdRepackOn.Enabled Then
                    pvteOpenRepackOn()
                End If
            Case CChar(CStr(eControlKeypress.CK_LoadoutsValidation))
                If cmdLoadouts.Enabled Then
                    pvteOpenLoadouts()
                End If
            Case CChar(CStr(eControlKeypress.CK_EnvelopeValidation))
                If cmdLoadoutsValidation.Enabled Then
                    pvteOpenLoadoutValidation()
                End If
            Case CChar(CStr(eControlKeypress.CK_OrderValidation))
                If btnOrder.Enabled Then
                    pvteOpenOrderValidation()
                End If

            Case CChar(CStr(eControlKeypress.CK_BinReceiptValidation))
                If btnBinReciepts.Enabled Then
                    pvteOpenBinReciepts()
                End If
            Case CChar(CStr(eControlKeypress.CK_BinTip))

        End Select
    End Sub

    Private Sub cmdLoadouts_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLoadouts.Click
        pvteOpenLoadouts()
    End Sub


    ''' <summary>
    ''' Exports locations first. Only after a successful export does it offer to purge the file;
    ''' declining keeps every location.
    ''' </summary>
    Private Sub mnuUtilitiesExportLocationsToFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuUtilitiesExportLocationsToFile.Click
        Dim szErrorMessage As String
        If Not ExportLocationsToFile(gcnn, szErrorMessage) Then
            ApplicationErrorHandler("MainMenu", "mnuUtilitiesExportLocationsToFile_Click", szErrorMessage, True)
            Exit Sub
        End If
        If MsgBox("Export Completed.  Do you want to purge locations.", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Kiwi RF") = MsgBoxResult.Yes Then
            If Not PurgeLocationFile(gcnn, szErrorMessage) Then
                ApplicationErrorHandler("MainMenu", "mnuUtilitiesPurgeLocations_Click", szErrorMessage, True)
            End If
        End If
    End Sub

    Private Sub mnuUtilitiesPurgeLocations_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuUtilitiesPurgeLocations.Click
        Dim szErrorMessage As String

        If MsgBox("Are you sure you want to purge all locations", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Kiwi RF") = MsgBoxResult.Yes Then
            If Not PurgeLocationFile(gcnn, szErrorMessage) Then
                ApplicationErrorHandler("MainMenu", "mnuUtilitiesPurgeLocations_Click", szErrorMessage, True)
                Exit Sub
            End If
        End If
    End Sub

    ''' <summary>
    ''' Despite its menu name, this runs pvtePurgeTopMostRecord, which offers to delete the single
    ''' top-most location record.
    ''' </summary>
    Private Sub mnuUtiltiesViewStatus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuUtiltiesViewStatus.Click
        Dim szErrorMessage As String
        If Not pvtePurgeTopMostRecord(szErrorMessage) Then
            ApplicationErrorHandler("MainMenu", "mnuUtiltiesViewStatus_Click", szErrorMessage, True)
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Returns True when there is no record (an ID of zero or less), when the user declines, or
    ''' after a successful delete. It returns False when opening or deleting the record fails, or on
    ''' an exception.
    ''' </summary>
    Private Function pvtePurgeTopMostRecord(ByVal szErrorMessage) As Boolean
        Dim lID As Integer
        Dim mobjLocation As cLocation
        Dim szMessage As String

        Try
            lID = cLocation.GetTopMostRecordID(gcnn, szErrorMessage)
            If lID > 0 Then
                mobjLocation = New cLocation
                With mobjLocation
                    If Not .OpenRecord(gcnn, lID, szErrorMessage) Then
                        Return False
                    End If
                    ' The confirmation lists the record's date and time, store, room, row, column
                    ' and pallet, so the user can check it before deleting.
                    szMessage = "Do you really want to purge :" & vbCrLf
                    szMessage = szMessage & "DateTime:" & .LocationDateTime & vbCrLf
                    szMessage = szMessage & "Store:" & .LocationStore & vbCrLf
                    szMessage = szMessage & "Room:" & .LocationRoom & vbCrLf
                    szMessage = szMessage & "Row:" & .LocationRow & vbCrLf
                    szMessage = szMessage & "Column:" & .LocationColumn & vbCrLf
                    szMessage = szMessage & "Pallet:" & .PalletNumber & vbCrLf
                    If MsgBox(szMessage, MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Kiwi RF") = MsgBoxResult.Yes Then
                        If Not .Delete(gcnn, szErrorMessage) Then
                            Return False
                        End If
                        MsgBox("Location record has been deleted.", MsgBoxStyle.Information, "Kiwi RF")
                    Else
                        Return True
                    End If
                End With
            End If

            Return True
        Catch ex As Exception
            szErrorMessage = "pvtePurgeTopMostRecord:" & ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Compacts the local database. The connection is closed first so the file is not in use, and
    ''' then reopened. The file is looked for in the application folder first, then in permanent
    ''' memory. Auto RF is stopped for the duration and restored afterwards if configured.
    ''' </summary>
    Private Sub MenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem6.Click
        Dim szCurrentPath As String
        Dim szDbLocation As String
        Dim szErrorMessage As String

        Try
            RemoveAutoRF()

            ' The database lives in the application folder or, after Copy Database To Persistent Storage, in permanent memory.
            szCurrentPath = If(File.Exists(GetCurrentPath() & "\KiwiRF.sdf"), GetCurrentPath(), GetPermanentMemoryPath())
            szDbLocation = szCurrentPath & "\KiwiRF.sdf"

            CloseDatabase(gcnn)
            CompactDb(szCurrentPath, szDbLocation)

            If Not OpenDatabase(szDbLocation, szErrorMessage) Then
                MsgBox("Failed to reopen Database after Compact", MsgBoxStyle.Critical, "Kiwi RF")
            End If

            If gobjSetting.AutoExportLocations Then
                SetupAutoRf()
            End If
        Catch ex As Exception
            MsgBox("Failed Compact Database, please contact support staff.", MsgBoxStyle.Critical, "Kiwi RF")
        End Try

    End Sub

    ''' <summary>
    ''' Raised when the application settings form closes, so changed settings take effect without a
    ''' new login.
    ''' </summary>
    Private Sub mfrmApplicationSettings_ApplicationSettingsClose() Handles mfrmApplicationSettings.ApplicationSettingsClose
        pvteRefreshApplicationSettings()
    End Sub

    ''' <summary>
    ''' Disposes and clears these cached forms at logout, so each is rebuilt on the next open.
    ''' Fields not listed here keep their instances across CloseForm and OpenForm.
    ''' </summary>
    Private Sub pvteCleanupForms()
        If Not mfrmApplicationSettings Is Nothing Then
            mfrmApplicationSettings.Dispose()
            mfrmApplicationSettings = Nothing
        End If

        If Not mfrmLocation Is Nothing Then
            mfrmLocation.Dispose()
            mfrmLocation = Nothing
        End If

        If Not mfrmLoadouts Is Nothing Then
            mfrmLoadouts.Dispose()
            mfrmLoadouts = Nothing
        End If

        If Not mfrmPalletEnquiry Is Nothing Then
            mfrmPalletEnquiry.Dispose()
            mfrmPalletEnquiry = Nothing
        End If

        If Not mfrmCV30PalletEnquiry Is Nothing Then
            mfrmCV30PalletEnquiry.Dispose()
            mfrmCV30PalletEnquiry = Nothing
        End If

        If Not mfrmRepackDelete Is Nothing Then
            mfrmRepackDelete.Dispose()
            mfrmRepackDelete = Nothing
        End If

        If Not mfrmRepackReplace Is Nothing Then
            mfrmRepackReplace.Dispose()
            mfrmRepackReplace = Nothing
        End If

        If Not mfrmSettings Is Nothing Then
            mfrmSettings.Dispose()
            mfrmSettings = Nothing
        End If

        If Not mfrmLoadoutValidation Is Nothing Then
            mfrmLoadoutValidation.Dispose()
            mfrmLoadoutValidation = Nothing
        End If

        If Not mfrmBinReciepts Is Nothing Then
            mfrmBinReciepts.Dispose()
            mfrmBinReciepts = Nothing
        End If

        If Not mfrmTransfers Is Nothing Then
            mfrmTransfers.Dispose()
            mfrmTransfers = Nothing
        End If

        If Not mfrmRFIDLocations Is Nothing Then
            mfrmRFIDLocations.Dispose()
            mfrmRFIDLocations = Nothing
        End If

        If Not mfrmConditionChecking Is Nothing Then
            mfrmConditionChecking.Dispose()
            mfrmConditionChecking = Nothing
        End If

        If Not mfrmUserMessages Is Nothing Then
            mfrmUserMessages.Dispose()
            mfrmUserMessages = Nothing
        End If

        If Not mfrmPreCoolTemp Is Nothing Then
            mfrmPreCoolTemp.Dispose()
            mfrmPreCoolTemp = Nothing
        End If
    End Sub

    Private Sub MenuItem9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem9.Click
        pvteOpenAbout()
    End Sub

    Private Sub cmdLoadoutsValidation_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLoadoutsValidation.Click
        pvteOpenLoadoutValidation()
    End Sub

    Private Sub MenuItem10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem10.Click
        pvteFormClose()
    End Sub

    Private Sub btnOrder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOrder.Click
        pvteOpenOrderValidation()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBinReciepts.Click
        pvteOpenBinReciepts()
    End Sub

    ''' <summary>
    ''' Restarts the idle timer that pvteOpenBinReciepts stopped, then disposes the form and clears
    ''' the field so the next open builds the form for the mlSite current at that time.
    ''' </summary>
    Private Sub mfrmBinReciepts_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles mfrmBinReciepts.Closed
        If CBool(gobjSetting.UserTimeout) Then
            tmrUserTimeOut.Interval = gobjSetting.UserTimeoutTime * 100000
            tmrUserTimeOut.Enabled = True
        End If
        mfrmBinReciepts.Dispose()
        mfrmBinReciepts = Nothing
    End Sub

    ''' <summary>
    ''' Only a CV30 uses CV30Settings; CV31, VC5090 and all other devices open Settings. Auto RF is
    ''' removed before either form opens.
    ''' </summary>
    Private Sub MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem2.Click
        Cursor.Current = Windows.Forms.Cursors.WaitCursor

        RemoveAutoRF()
        If gobjSetting.IsCV30 Then
            If mfrmCV30Settings Is Nothing Then mfrmCV30Settings = New CV30Settings
            mfrmCV30Settings.OpenForm(tmrUserTimeOut)
        Else
            If mfrmSettings Is Nothing Then mfrmSettings = New Settings
            mfrmSettings.OpenForm(tmrUserTimeOut)
        End If

    End Sub

    Private Sub cmdCoolstoreTransfer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCoolstoreTransfer.Click
        pvteOpenTransfers()
    End Sub

    ''' <summary>
    ''' Shared by the Location and both repack forms. It resumes the OSD timer, which needs mobjOSD
    ''' to exist whenever UseOSD is set, and restarts the idle timer that the repack openers
    ''' stopped.
    ''' </summary>
    Private Sub mfrmLocation_Close_Form() Handles mfrmLocation.Close_Form, mfrmRepackReplace.Close_Form, mfrmRepackDelete.Close_Form
        If CBool(gobjSetting.UseOSD) Then
            mobjOSD.Timer.Enabled = True
        End If

        If CBool(gobjSetting.UserTimeout) Then
            tmrUserTimeOut.Interval = gobjSetting.UserTimeoutTime * 100000
            tmrUserTimeOut.Enabled = True
        End If

    End Sub

    Private Sub btnRFIDLocations_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRFIDLocations.Click
        pvteOpenRFIDLocations(RFIDModes.Locations.ToString())
    End Sub

    Private Sub cmdBinTransfer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBinTransfer.Click
        pvteOpenBinTransfers("FLD")
    End Sub

    ''' <summary>
    ''' Deletes the \IPSM folder and everything under it when present; any exception is discarded.
    ''' </summary>
    Private Sub btnDeleteIPSM_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If Directory.Exists("\IPSM") Then
                Dim di As New DirectoryInfo("\IPSM")
                di.Delete(True)
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' The RFID form is hidden, disposed and cleared, so each later open builds a new one. Message
    ''' handling is then re-armed under the same btnMessages test that OpenForm uses.
    ''' </summary>
    Private Sub mfrmRFIDLocations_Close_Form() Handles mfrmRFIDLocations.Close_Form
        Try
            mfrmRFIDLocations.Hide()
            mfrmRFIDLocations.Dispose()
            mfrmRFIDLocations = Nothing

            If btnMessages.Enabled = True Then
                If mobjMessageFromKiwiPlus Is Nothing Then mobjMessageFromKiwiPlus = New UDPListener(997)
                ' OpenForm's handlers are still attached; they are taken off first so each is
                ' attached once.
                RemoveHandler mobjMessageFromKiwiPlus.RecievedData, AddressOf mobjMessageFromKiwiPlus_RecievedData
                RemoveHandler mobjObjectEvents.evtSendMessage, AddressOf mobjObjectEvents_evtSendMessage
                AddHandler mobjMessageFromKiwiPlus.RecievedData, AddressOf mobjMessageFromKiwiPlus_RecievedData
                AddHandler mobjObjectEvents.evtSendMessage, AddressOf mobjObjectEvents_evtSendMessage
                mobjMessageFromKiwiPlus.StartListening()
            End If
        Catch ex As Exception
            MsgBox("mfrmRFIDLocations_Close_Form :" & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Disables the timer first, so it cannot tick again while CloseForm runs its logout calls and
    ''' any message boxes.
    ''' </summary>
    Private Sub tmrUserTimeOut_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrUserTimeOut.Tick
        tmrUserTimeOut.Enabled = False

        CloseForm("Timeout")
    End Sub

    ''' <summary>
    ''' Public so that other code can restart the idle countdown. Turning the timer off and then on
    ''' again, with the interval recomputed, starts a full new period.
    ''' </summary>
    Public Sub ResetUserTimeout()
        If CBool(gobjSetting.UserTimeout) Then
            tmrUserTimeOut.Enabled = False
            tmrUserTimeOut.Interval = gobjSetting.UserTimeoutTime * 100000
            tmrUserTimeOut.Enabled = True
        End If
    End Sub

    Private Sub btnRFIDMarshalling_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRFIDMarshalling.Click
        pvteOpenRFIDLocations(RFIDModes.Marshalling.ToString())
    End Sub

    ''' <summary>
    ''' Drops and recreates tblGarnevikBinReceiptsBin, discarding every row it held. A failed drop
    ''' stops the step before any create is attempted.
    ''' </summary>
    Private Sub MenuItem14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem14.Click
        Dim szError As String
        If Not DropTable(gcnn, "tblGarnevikBinReceiptsBin", szError) Then
            MsgBox("DropTable :" & szError)
            Exit Sub
        End If
        If Not CreateGarnevikBinReceiptsBinTable(gcnn, szError) Then
            MsgBox("CreateGarnevikBinReceiptsBinTable :" & szError)
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Sends a fixed test text through gwebKiwi under the current user name and reports success or
    ''' the returned error.
    ''' </summary>
    Private Sub MenuItem15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem15.Click
        Dim szError As String
        Try
            If Not gwebKiwi.EmailErrorToVelleviks(gszUserName, "<< TEST EMAIL >>", szError) Then
                MsgBox("Email Error :" & szError)
                Exit Sub
            End If
            MsgBox("Message successfully sent to Torvovia KiwiRF support team.")
        Catch ex As Exception
            MsgBox("MenuItem15_Click() :" & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The room enquiry form is cached and reused; it is opened with an empty first argument each
    ''' time.
    ''' </summary>
    Private Sub btnRoomQuery_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRoomQuery.Click
        If mfrmRoomQuery Is Nothing Then
            Cursor.Current = Windows.Forms.Cursors.WaitCursor
            mfrmRoomQuery = New RoomEnquiry
        End If
        mfrmRoomQuery.OpenForm("", tmrUserTimeOut)
    End Sub

    Private Sub mnuScanDemo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuScanDemo.Click
        Exit Sub
    End Sub

    ''' <summary>
    ''' Moves KiwiRF.sdf from the application folder to permanent memory: close, copy, delete the
    ''' original, record the choice in the saved settings, then reopen from the new place. Finally
    ''' always logs out, even after the Catch's Exit Sub.
    ''' </summary>
    Private Sub MenuItem17_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem17.Click
        Dim szError As String
        Try
            CloseDatabase(gcnn)
            File.Copy(GetCurrentPath() & "\KiwiRF.sdf", GetPermanentMemoryPath() & "\KiwiRF.sdf")
            File.Delete(GetCurrentPath() & "\KiwiRF.sdf")
            gobjSetting.UsersChoiceForPersistentStorageForDatabase = "Yes"
            gobjSetting.SaveSettings(GetPermanentMemoryPath())
            If Not OpenDatabase(GetPermanentMemoryPath() & "\KiwiRF.sdf", szError) Then
                MsgBox(szError)
            End If
            MenuItem17.Enabled = False
            MenuItem18.Enabled = True
        Catch ex As Exception
            MsgBox(ex.Message)
            Exit Sub
        Finally
            CloseForm("Logout")
        End Try
    End Sub

    ''' <summary>
    ''' The reverse of MenuItem17: moves the database back to the application folder, saves the
    ''' choice as No and reopens it from there. Finally logs out after both success and failure.
    ''' </summary>
    Private Sub MenuItem18_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem18.Click
        Dim szError As String
        Try
            CloseDatabase(gcnn)
            File.Copy(GetPermanentMemoryPath() & "\KiwiRF.sdf", GetCurrentPath() & "\KiwiRF.sdf")
            File.Delete(GetPermanentMemoryPath() & "\KiwiRF.sdf")
            gobjSetting.UsersChoiceForPersistentStorageForDatabase = "No"
            gobjSetting.SaveSettings(GetPermanentMemoryPath())
            If Not OpenDatabase(GetCurrentPath() & "\KiwiRF.sdf", szError) Then
                MsgBox(szError)
            End If
            MenuItem18.Enabled = False
            MenuItem17.Enabled = True
        Catch ex As SqlServerCe.SqlCeException
            MsgBox(ex.Message)
            Exit Sub
        Catch ex As Exception
            MsgBox(ex.Message)
            Exit Sub
        Finally
            CloseForm("Logout")
        End Try

    End Sub

    ''' <summary>
    ''' Disposes and clears the form once it closes, so the next pvteOpenConditionChecking call
    ''' builds a new one.
    ''' </summary>
    Private Sub mfrmConditionChecking_Close_Form() Handles mfrmConditionChecking.Close_Form
        If Not mfrmConditionChecking Is Nothing Then
            mfrmConditionChecking.Dispose()
            mfrmConditionChecking = Nothing
        End If
    End Sub

    Private Sub btnConditionChecking_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnConditionChecking.Click
        pvteOpenConditionChecking()
    End Sub

    ''' <summary>
    ''' Stops the idle timer while the cached NSS receipt form is open.
    ''' </summary>
    Private Sub btnNssBinReciepts_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNssBinReceipts.Click
        tmrUserTimeOut.Enabled = False
        If mfrmNSSBinReciept Is Nothing Then mfrmNSSBinReciept = New NSSBinReciept
        mfrmNSSBinReciept.OpenForm(tmrUserTimeOut)
    End Sub

    Private Sub btnMessages_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMessages.Click
        OpenUserMessages()
    End Sub

    ''' <summary>
    ''' Reads the volume, sets the largest UInt32 value and then writes the saved value back before
    ''' playing Alarm5.wav from the application folder. snd is never assigned, so PlaySound gets no
    ''' flags.
    ''' </summary>
    Private Sub PlayNewMessageSound()
        Dim objCore As New Core
        Dim snd As Core.SoundFlags

        Try
            Dim vol As UInteger = objCore.GetVolume
            objCore.SetVolume(System.Convert.ToUInt32(4294967295L))
            objCore.SetVolume(vol)
            Core.PlaySound(GetCurrentPath() & "\Alarm5.wav", IntPtr.Zero, snd)
        Catch ex As Exception
            MsgBox("MenuItem19_Click :" & ex.Message)
        Finally
            objCore = Nothing
            snd = Nothing
        End Try
    End Sub

    Private Sub MenuItem19_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem19.Click
        PlayNewMessageSound()
    End Sub

    ''' <summary>
    ''' MenuItem20 and MenuItem21 share one cached settings form and differ only in the receipt type
    ''' passed: Yard here, NSS below.
    ''' </summary>
    Private Sub MenuItem20_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem20.Click
        Cursor.Current = Windows.Forms.Cursors.WaitCursor

        RemoveAutoRF()
        If mfrmBinReceiptSettings Is Nothing Then mfrmBinReceiptSettings = New BinReceiptSettings
        mfrmBinReceiptSettings.OpenForm(eBinReceiptType.Yard, tmrUserTimeOut)
    End Sub

    Private Sub MenuItem21_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem21.Click
        Cursor.Current = Windows.Forms.Cursors.WaitCursor

        RemoveAutoRF()
        If mfrmBinReceiptSettings Is Nothing Then mfrmBinReceiptSettings = New BinReceiptSettings
        mfrmBinReceiptSettings.OpenForm(eBinReceiptType.NSS, tmrUserTimeOut)
    End Sub

    Private Sub cmdNssBinTransfer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNssBinTransfer.Click
        pvteOpenBinTransfers("NSS")
    End Sub

    Private Sub Button1_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCSLoadMap.Click
        OpenCoolstoreLoadPlan()
    End Sub

    ''' <summary>
    ''' Builds a new GarnevikPalletEnquiry on every click and keeps no reference to it.
    ''' </summary>
    Private Sub btnEnquiryLite_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEnquiryLite.Click
        Dim GarnevikPallet As New GarnevikPalletEnquiry
        GarnevikPallet.OpenForm(True, tmrUserTimeOut)
    End Sub

    Private Sub btnTempRecord_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTempRecord.Click
        OpenTempRecording()
    End Sub

    Private Sub btnChangePalletPackType_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdChangePalletPackType.Click
        Dim frmChangePallet As New ChangePalletPackType()
        frmChangePallet.OpenForm(tmrUserTimeOut)
    End Sub

    Private Sub btnContainer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnContainer.Click
        Dim objContainer As New Container
        objContainer.OpenForm()
    End Sub
    
    Private Sub btnTemperature_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTemperature.Click
        Dim objTemperature As New TemperatureRecording
        objTemperature.OpenForm(tmrUserTimeOut)
    End Sub

    ''' <summary>
    ''' At a MarshallRoad site a single instance is kept, and a later click shows it again, so
    ''' pending samples survive until the form closes; pvteFormClose depends on this field.
    ''' Elsewhere each click builds a new form and replaces the field.
    ''' </summary>
    Private Sub btnPreCool_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPreCool.Click
        If gobjSetting.IsMelnoTiaMarshallRoad Then
            If mfrmPreCoolTemp Is Nothing Then
                mfrmPreCoolTemp = New PrecoolTempRecord
                mfrmPreCoolTemp.OpenForm()
            Else
                mfrmPreCoolTemp.Show()
            End If
        Else
            mfrmPreCoolTemp = New PrecoolTempRecord
            mfrmPreCoolTemp.OpenForm()
        End If

    End Sub

    ''' <summary>
    ''' Disposing and clearing the field lets pvteFormClose permit logout and lets the next click
    ''' build a new form.
    ''' </summary>
    Private Sub mfrmPreCoolTemp_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles mfrmPreCoolTemp.Closed
        If mfrmPreCoolTemp IsNot Nothing Then
            mfrmPreCoolTemp.Dispose()
            mfrmPreCoolTemp = Nothing
        End If
    End Sub

    Private Sub btnApplyHJHold_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnApplyHJHold.Click
        Dim objHotjobHold As New ApplyHJHold
        objHotjobHold.OpenForm(True, tmrUserTimeOut)
    End Sub

    Private Sub Button1_Click_2(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim objXsense As New XSenseRFID
        objXsense.OpenForm(True, tmrUserTimeOut)
    End Sub

    ''' <summary>
    ''' Drops and recreates tblTemperatureHeaderAirTemp and then tblTemperatureRoom, losing their
    ''' rows. A failed create on the first table is reported but does not stop the second pair; a
    ''' failed drop does.
    ''' </summary>
    Private Sub MenuItem22_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem22.Click
        Dim szError As String
        If Not DropTable(gcnn, "tblTemperatureHeaderAirTemp", szError) Then
            MsgBox("DropTable :" & szError)
            Exit Sub
        End If
        If Not CreateTemperatureHeaderAirTempTable(gcnn, szError) Then
            MsgBox("CreateTemperatureHeaderAirTempTable :" & szError)
        End If
        If Not DropTable(gcnn, "tblTemperatureRoom", szError) Then
            MsgBox("DropTable :" & szError)
            Exit Sub
        End If
        If Not CreateTemperatureRoomTable(gcnn, szError) Then
            MsgBox("CreateTemperatureRoom :" & szError)
            Exit Sub
        End If
    End Sub

End Class

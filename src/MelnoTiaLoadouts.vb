''' <summary>
''' Runs a loadout screen where an envelope is looked up and pallets are added to or removed from it
''' through gwebKiwi. Input comes from several places: Enter in the envelope and pallet boxes,
''' fixed-length text in RFID mode, and hooked scanner events. Scanner events are marshalled onto
''' the UI thread and split by length: a 15-character scan is an envelope and anything else is a
''' pallet. A loaded envelope fills the header labels and the pallet grid (mtblPallets), and its
''' delivery request must be non-empty before any pallet is handled; what a pallet entry then does
''' depends on the selected tab. OpenForm must run first, because it hooks the scanners and takes
''' the timeout timer that closeForm re-enables. Closing only hides the form, so the same instance
''' is reopened.
''' </summary>
Public Class MelnoTiaLoadouts
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Pallets of the current envelope, bound to grdPallets and searched on its first column to
    ''' decide add versus remove; it is replaced with a column-less empty table when no envelope
    ''' data is present.
    ''' </summary>
    Private mtblPallets As DataTable
    ''' <summary>
    ''' Carries a scan from pvteProcessScan to pvteUpdateUi, because the EventHandler passed to
    ''' Invoke cannot take the scan as an argument.
    ''' </summary>
    Private mszScan As String
    Private mszEnvelopeNumber As String
    ''' <summary>
    ''' Timeout timer owned by the caller; it is held disabled while this form is open and
    ''' re-enabled on close when UserTimeout is set.
    ''' </summary>
    Private mtmrUserTimeout As Timer
    Private myMainMenu As System.Windows.Forms.MainMenu
    Private mszSite As String
    ''' <summary>
    ''' True during OpenForm so grdOrderSummary_Paint skips its highlighting while controls are
    ''' still being moved.
    ''' </summary>
    Private mbFormIsLoading As Boolean
    ''' <summary>
    ''' Keeps the IsCV31 resize to one run, because the form is hidden rather than disposed and
    ''' OpenForm runs again on each reopen.
    ''' </summary>
    Private mbHasBeenResized As Boolean = False

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

#End Region

    ''' <summary>
    ''' Values are compared directly with tabLoadouts.SelectedIndex, so their order must match the
    ''' order of the tab pages: 0 Envelope, 1 Pallets, 2 Order Summary, 3 validation.
    ''' </summary>
    Private Enum euiTabs
        EnvelopeTab
        EnvelopePallets
        OrderSummaryTab
        EnvelopeValidation
    End Enum

    ''' <summary>
    ''' Sets up and shows the form. It hooks the scanners, selects the Envelope tab, applies the
    ''' layout chosen by the device flags, takes over the timeout timer, and leaves focus in the
    ''' envelope box.
    ''' </summary>
    Public Sub OpenForm(ByRef tmr As Timer)


        mbFormIsLoading = True

        If Not BeginEnd.OnOpenFormCheck(20) Then
        End If

        pvteSetupScanner()
        tabLoadouts.SelectedIndex = euiTabs.EnvelopeTab

        ' Timer1 resets tpLoadouts to white after SendLocation turns it red or green, so the
        ' colour lasts 4000 ms, about four seconds.
        Timer1.Interval = 4000

        If gobjSetting.IsCV30 Then
            CV30MelnoTiaLoadouts()
        End If


        If gobjSetting.IsCV31 Then

            If Not mbHasBeenResized Then
                RadSqlHelper.ResizeScreenForCV31(Me, True, 0, 0, False)
                mbHasBeenResized = True
            End If

        End If

        ' The IsVC5090 layout replaces the tabs with side-by-side panels; every other layout gets
        ' a fresh empty MainMenu.
        If gobjSetting.IsVC5090 Then
            VC5090MelnoTiaLoadouts()
        Else
            myMainMenu = New System.Windows.Forms.MainMenu
            Me.Menu = myMainMenu
        End If

        ' Disabled for as long as the form is open; closeForm re-enables it only when UserTimeout
        ' is set.
        mtmrUserTimeout = tmr
        mtmrUserTimeout.Enabled = False

        ' Enhanced loadouts need the room and row boxes at the top left, so the order number is
        ' pushed right to x 360 to make room.
        If gobjSetting.EnhancedLoadouts Then
            Label4.Location = New Point(360, Label4.Location.Y)
            lblOrderNumber.Location = New Point(360, lblOrderNumber.Location.Y)
            Label5.Location = New Point(8, 4)
            txtRoom.Location = New Point(44, 4)
            Label6.Location = New Point(84, 4)
            txtRow.Location = New Point(124, 4)
        End If

        Me.Show()
        txtEnvelope.SelectAll()
        txtEnvelope.Focus()

        ' Cleared only after Show, so the first paints of the order summary grid skip
        ' highlighting.
        mbFormIsLoading = False


    End Sub
    ''' <summary>
    ''' Flattens the tab control into three panels. Each page's controls move into the panel named
    ''' by the page title, and then the tab control is dropped and the panels sit at x 4, 244 and
    ''' 486.
    ''' </summary>
    Private Sub VC5090MelnoTiaLoadouts()

        Dim Page As TabPage
        Dim ctlControl As Control
        Dim szPageName As String
        Dim ex As System.Exception

        Try

            For Each Page In Me.tabLoadouts.TabPages
                ' Always takes index 0, because removing a control shifts the rest down; the loop
                ' ends when the page is empty.
                Do While Page.Controls.Count > 0
                    ctlControl = Page.Controls(0)
                    Page.Controls.Remove(ctlControl)
                    szPageName = Page.Text
                    ' Controls on a page whose title matches none of the three cases are removed
                    ' here and not re-added anywhere.
                    Select Case szPageName
                        Case "Envelope"
                            Me.pnlEnvelope.Controls.Add(ctlControl)
                        Case "Pallets"
                            Me.pnlPallets.Controls.Add(ctlControl)
                        Case "Order Summary"
                            Me.pnlOrder.Controls.Add(ctlControl)
                    End Select
                Loop
            Next

            Me.Controls.Remove(Me.tabLoadouts)
            Me.pnlEnvelope.Location = New Point(4, 4)

            Me.pnlPallets.Location = New Point(244, 4)
            Me.pnlOrder.Location = New Point(486, 4)
            Me.WindowState = FormWindowState.Maximized

        Catch ex
            ApplicationErrorHandler("MelnoTiaLoadouts", "VC5090MelnoTiaLoadouts", ex.Message, True)
        End Try


    End Sub
    ''' <summary>
    ''' Packs the controls into a 328 by 216 form with fixed coordinates. Some controls are set
    ''' twice, and the later values win; for example, tabLoadouts ends at 986 by 188 and lblPallet
    ''' at (8, 136).
    ''' </summary>
    Private Sub CV30MelnoTiaLoadouts()

        Me.Size = New Size(328, 216)

        Me.lblEnvelopes.Location = New Point(8, 7)
        Me.lblEnvelopes.Size = New Size(80, 16)

        Me.txtEnvelope.Location = New Point(92, 3)
        Me.txtEnvelope.Size = New Size(132, 20)

        Me.Label1.Location = New Point(8, 28)
        Me.Label1.Size = New Size(80, 16)

        Me.lblDeliveryRequest.Location = New Point(96, 28)
        Me.lblDeliveryRequest.Size = New Size(128, 16)

        Me.lblDispatchIsoDateCaption.Location = New Point(8, 47)
        Me.lblDispatchIsoDateCaption.Size = New Size(88, 16)

        Me.lblDespatchIsoDate.Location = New Point(100, 48)
        Me.lblDespatchIsoDate.Size = New Size(76, 16)

        Me.lblShipmentCaption.Location = New Point(180, 48)
        Me.lblShipmentCaption.Size = New Size(56, 16)

        Me.lblShipment.Location = New Point(240, 48)
        Me.lblShipment.Size = New Size(68, 16)

        Me.Label2.Location = New Point(8, 68)
        Me.Label2.Size = New Size(56, 16)

        Me.lblShipmentName.Location = New Point(68, 68)
        Me.lblShipmentName.Size = New Size(104, 16)

        Me.lblDispatchPortCaption.Location = New Point(176, 68)
        Me.lblDispatchPortCaption.Size = New Size(56, 16)

        Me.lblDestinationPort.Location = New Point(236, 68)
        Me.lblDestinationPort.Size = New Size(72, 16)
        ' Only the caption text changes here; the label keeps its Dispatch name.
        Me.lblDispatchPortCaption.Text = "Dest Port:"

        Me.lblTruckCaption.Location = New Point(8, 92)
        Me.lblTruckCaption.Size = New Size(88, 16)

        Me.lblTruck.Location = New Point(100, 92)
        Me.lblTruck.Size = New Size(124, 16)

        Me.lblLastPalletCaption.Location = New Point(8, 116)
        Me.lblLastPalletCaption.Size = New Size(72, 16)

        Me.lblLastPallet.Location = New Point(100, 116)
        Me.lblLastPallet.Size = New Size(124, 16)

        Me.lblPalletTotalCaption.Location = New Point(8, 140)
        Me.lblPalletTotalCaption.Size = New Size(72, 16)

        Me.lblPalletTotal.Location = New Point(100, 140)
        Me.lblPalletTotal.Size = New Size(124, 16)

        Me.grdPallets.Location = New Point(8, 8)
        Me.grdPallets.Size = New Size(224, 154)

        Me.Label3.Location = New Point(240, 12)
        Me.Label3.Size = New Size(68, 40)

        Me.lblRemovePalletTotal.Location = New Point(244, 60)
        Me.lblRemovePalletTotal.Size = New Size(60, 16)

        Me.cmdRemove.Location = New Point(250, 20)
        Me.cmdRemove.Size = New Size(64, 32)

        Me.Label4.Location = New Point(4, 4)
        Me.Label4.Size = New Size(72, 20)

        Me.lblOrderNumber.Location = New Point(84, 4)
        Me.lblOrderNumber.Size = New Size(140, 20)

        Me.grdOrderSummary.Location = New Point(8, 28)
        Me.grdOrderSummary.Size = New Size(300, 134)

        Me.tabLoadouts.Location = New Point(0, 0)
        Me.tabLoadouts.Size = New Size(322, 188)

        Me.lblPallet.Location = New Point(8, 192)
        Me.lblPallet.Size = New Size(44, 20)

        Me.txtPalletNumber.Location = New Point(56, 192)
        Me.txtPalletNumber.Size = New Size(184, 20)


        ' The three panels are used only by the IsVC5090 layout, so this layout hides them along
        ' with the panel navigation buttons.
        Me.pnlEnvelope.Visible = False
        Me.pnlPallets.Visible = False
        Me.pnlOrder.Visible = False
        Me.btnClose.Visible = False
        Me.btnClose.SendToBack()
        Me.btnOrdersBack.Visible = False
        Me.btnOrdersBack.SendToBack()

        Me.tabLoadouts.Size = New Size(986, 188)
        Me.grdPallets.Size = New Size(148, 124)

        Me.lblPallet.Location = New Point(8, 136)
        Me.lblPallet.Size = New Size(40, 20)
        ' The pallet label and box start behind the tabs; tabLoadouts_SelectedIndexChanged brings
        ' them forward only while the Pallets tab is shown.
        Me.lblPallet.SendToBack()

        Me.txtPalletNumber.Location = New Point(52, 136)
        Me.txtPalletNumber.SendToBack()

        ' Moves the button relative to its position above, from (250, 20) to (245, 80), below the
        ' total label.
        Me.cmdRemove.Location = New Point(Me.cmdRemove.Location.X - 5, Me.cmdRemove.Location.Y + 60)

    End Sub


    ''' <summary>
    ''' Unhooks the scanners before hiding, so scans stop reaching the hidden form; handlers are
    ''' hooked again on the next OpenForm.
    ''' </summary>
    Public Sub closeForm()
        pvteUnSetupScanner()
        If BeginEnd.gobjSetting.UserTimeout Then
            mtmrUserTimeout.Enabled = True
        End If

        Me.Hide()
    End Sub



    ''' <summary>
    ''' Scanner event target. It may run off the UI thread, so the scan is stored in mszScan and
    ''' handed to pvteUpdateUi through Invoke, which blocks until that call finishes. A scan
    ''' arriving while the form is hidden unhooks the handlers, and any error from that is ignored.
    ''' </summary>
    Private Sub pvteProcessScan(ByVal szScan As String)

        If Me.Visible Then

            mszScan = szScan
            Me.Invoke(New EventHandler(AddressOf pvteUpdateUi))

        Else
            Try
                pvteUnSetupScanner()
            Catch ex As Exception

            End Try
        End If

    End Sub
    ''' <summary>
    ''' Classifies the stored scan. Exactly 15 characters is an envelope: characters 8 to 13 are
    ''' shown, and the full scan is looked up. Any other length is a pallet, processed as if typed.
    ''' </summary>
    Private Sub pvteUpdateUi(ByVal sender As Object, ByVal e As EventArgs)

        Dim szErrorMessage As String

        If mszScan.Length = 15 Then

            Try
                ' Mid is 1-based, so a scan such as ABCDEFG123456XY shows 123456; a successful
                ' lookup then overwrites the box with the envelope from the returned table.
                txtEnvelope.Text = Mid(mszScan, 8, 6)
            Catch ex As Exception
                ApplicationErrorHandler("MelnoTiaLoadouts", "pvteUpdateUi", ex.Message, True)
                Exit Sub
            End Try


            ' Passes the whole 15-character scan, not the six characters shown in the box, to the
            ' envelope lookup.
            If Not pvteGetEnvelopeDetails(mszScan, szErrorMessage) Then
                ApplicationErrorHandler("Loadouts", "pvteGetEnvelopeDetails", szErrorMessage, True)
                txtEnvelope.SelectAll()
                txtEnvelope.Focus()
                Exit Sub
            Else
                txtPalletNumber.SelectAll()
                txtPalletNumber.Focus()
            End If
        Else
            ' The text is set before the call because pvteProcessPallet and the add routine read
            ' the pallet from this box through PalletNumber.
            txtPalletNumber.Text = mszScan
            pvteProcessPallet(PalletNumber, szErrorMessage)

        End If
        If Not BeginEnd.OnOpenFormCheck(20) Then
        End If

    End Sub

    ''' <summary>
    ''' Both scanners feed the same handler; a scanner object that does not exist is skipped.
    ''' </summary>
    Private Sub pvteSetupScanner()
        If gobjScanner1 IsNot Nothing Then
            AddHandler gobjScanner1.OnScan, AddressOf pvteProcessScan
        End If

        If gobjScanner2 IsNot Nothing Then
            AddHandler gobjScanner2.OnScan, AddressOf pvteProcessScan
        End If

    End Sub


    ''' <summary>
    ''' Must remove the same handlers that pvteSetupScanner added, so the two methods stay paired
    ''' around each open and close.
    ''' </summary>
    Private Sub pvteUnSetupScanner()

        If Not gobjScanner1 Is Nothing Then
            RemoveHandler gobjScanner1.OnScan, AddressOf pvteProcessScan
        End If
        If Not gobjScanner2 Is Nothing Then
            RemoveHandler gobjScanner2.OnScan, AddressOf pvteProcessScan
        End If

    End Sub

    ''' <summary>
    ''' Holds the pallet count as text and writes it to all three total labels, so the Envelope,
    ''' Pallets and panel views show the same count.
    ''' </summary>
    Private Property PalletTotal() As String
        Get
            Return lblPalletTotal.Text
        End Get
        Set(ByVal Value As String)
            lblPalletTotal.Text = Value
            lblRemovePalletTotal.Text = Value
            lblPalletsTotal.Text = Value
        End Set
    End Property
    ''' <summary>
    ''' A 20-character pallet number is shortened to its last 8 characters (Substring(12) keeps
    ''' indexes 12 to 19). The same cut is used when pvteProcessPallet searches mtblPallets.
    ''' </summary>
    Private Property LastPallet() As String
        Get
            Return lblLastPallet.Text
        End Get
        Set(ByVal Value As String)
            If Value.Length = 20 Then
                lblLastPallet.Text = Value.Substring(12)
            Else
                lblLastPallet.Text = Value
            End If
        End Set
    End Property

    Private Property DestinationPort() As String
        Get
            Return lblDestinationPort.Text
        End Get
        Set(ByVal Value As String)
            lblDestinationPort.Text = Value
        End Set
    End Property
    Private Property Truck() As String
        Get
            Return lblTruck.Text
        End Get
        Set(ByVal Value As String)
            lblTruck.Text = Value
        End Set
    End Property
    Private Property ShipmentName() As String
        Get
            Return lblShipmentName.Text
        End Get
        Set(ByVal Value As String)
            lblShipmentName.Text = Value
        End Set
    End Property
    Private Property Envelope() As String
        Get
            Return txtEnvelope.Text
        End Get
        Set(ByVal Value As String)
            txtEnvelope.Text = Value
        End Set
    End Property
    ''' <summary>
    ''' Mirrors the delivery request into the order number label. A non-empty value here is what
    ''' lets pvteProcessPallet act on pallets.
    ''' </summary>
    Private Property DeliveryRequest() As String
        Get
            Return lblDeliveryRequest.Text
        End Get
        Set(ByVal Value As String)
            lblDeliveryRequest.Text = Value
            Me.lblOrderNumber.Text = Value
        End Set
    End Property
    Private Property DespatchIsoDate() As String
        Get
            Return lblDespatchIsoDate.Text
        End Get
        Set(ByVal Value As String)
            lblDespatchIsoDate.Text = Value
        End Set
    End Property
    Private Property Shipment() As String
        Get
            Return lblShipment.Text
        End Get
        Set(ByVal Value As String)
            lblShipment.Text = Value
        End Set
    End Property
    Private Property PalletNumber() As String
        Get
            Return txtPalletNumber.Text
        End Get
        Set(ByVal Value As String)
            txtPalletNumber.Text = Value
        End Set
    End Property

    ''' <summary>
    ''' Set only when Enter is pressed in the envelope box and cleared on every other key.
    ''' pvteAddPalletToEnvelope uses it to reload an envelope that was typed but never confirmed.
    ''' </summary>
    Private mbUserHasValidated As Boolean = False

    ''' <summary>
    ''' Enter looks up the typed envelope when the RF link is up, and Escape closes. The flag is set
    ''' on Enter even when the box is empty or the lookup fails.
    ''' </summary>
    Private Sub txtEnvelope_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtEnvelope.KeyPress
        Dim szErrorMessage As String

        mbUserHasValidated = False

        If e.KeyChar = ChrW(Keys.Enter) Then

            mbUserHasValidated = True

            If Me.txtEnvelope.Text.Length > 0 Then
                If gobjRFConnection.IsConnected Then

                    If Not pvteGetEnvelopeDetails(Me.Envelope, szErrorMessage) Then
                        ApplicationErrorHandler("MelnotiaLoadouts", "txtEnvelope_KeyPress", szErrorMessage, True)
                        Exit Sub
                    Else
                        txtPalletNumber.Focus()
                    End If

                Else
                    MsgBox("You need to be in range of an Access Point to download Envelope information from Kiwi Plus.")
                End If

            End If
        ElseIf e.KeyChar = ChrW(Keys.Escape) Then
            closeForm()
            Me.Hide()

        End If

    End Sub

    ''' <summary>
    ''' Logs on again with the last user name, password and database stored in gobjSetting. If the
    ''' service fails without giving a message, a default message is supplied.
    ''' </summary>
    Private Function ReLogin(ByRef szErrorMessage As String) As Boolean

        Dim nPasswordChangesRequired As Integer = 0
        Dim szChangePasswordMessage As String = String.Empty

        If Not gwebKiwi.ProcessLogon(gobjSetting.LogonLastUserName, gobjSetting.LogonLastPassword, gobjSetting.LogonLastDatabaseConnection, nPasswordChangesRequired, szChangePasswordMessage, gobjSetting.DeviceIPAddress, gbUseZILFirstPallet, szErrorMessage) Then
            If szErrorMessage Is Nothing Then
                szErrorMessage = "Invalid logon, please check your Username/Password and Database connection."
            End If
            ReLogin = False
            Exit Function
        End If
        ReLogin = True
    End Function

    ''' <summary>
    ''' Fetches an envelope and fills the labels and pallet grid. On service failure, everything is
    ''' cleared and the total is set to 0. On a protocol error, the user may re-login instead.
    ''' </summary>
    Private Function pvteGetEnvelopeDetails(ByVal szEnvelope As String, _
                                            ByRef szErrorMessage As String) As Boolean

        Dim dstEnvelope As DataSet

        Try
            Cursor.Current = Cursors.WaitCursor
            ' Blanks the pallet box first. pvteAddPalletToEnvelope restores it after reloading,
            ' because its service call reads the pallet from this box.
            Me.PalletNumber = ""

            If Not gwebKiwi.GetEnvelope(gszUserName, gszDatabaseConnection, szEnvelope, dstEnvelope, False, szErrorMessage) Then
                Call pvtePopulateEnvelope(Nothing)
                ' The integer 0 becomes the string "0" through the String property.
                Me.PalletTotal = 0
                pvteGetEnvelopeDetails = False
                Exit Function
            End If

            pvtePopulateEnvelope(dstEnvelope)
            pvteGetEnvelopeDetails = True


        Catch ex As Exception


            ' Only a protocol error offers a re-login: an exception message containing
            ' "ProtocolError" after its first character (IndexOf returns 0 for a match at the very
            ' start, and that case falls to the generic handler), or, where the message does not
            ' name it (Mono), a WebException of status ProtocolError.
            Dim szMessage As String = "ProtocolError"
            If ex.Message.IndexOf(szMessage) > 0 OrElse (TypeOf ex Is System.Net.WebException AndAlso CType(ex, System.Net.WebException).Status = System.Net.WebExceptionStatus.ProtocolError) Then

                Dim szMssg As String = "Protocol Error - Jalrolor Timeout" & vbCrLf & vbCrLf & "Do you wish to re-login?"
                Dim szProtocolError = "Protocol Error"
                ' Answering No leaves the function's default False, with szErrorMessage as the
                ' service or exception left it.
                If MsgBox(szMssg, MsgBoxStyle.YesNo, szProtocolError) = MsgBoxResult.Yes Then
                    szErrorMessage = String.Empty
                    If Not ReLogin(szErrorMessage) Then
                        szErrorMessage = "ReLogin :" & szErrorMessage
                        Return False
                    End If

                    MsgBox("Successfully logged in, please try entering the Envelope Number again", MsgBoxStyle.OkOnly, "Login Successful")
                    ' Returns True although no envelope was loaded; the message asks the user to
                    ' enter the envelope again.
                    Return True
                End If
            Else
                ApplicationErrorHandler("MelnoTiaLoadouts", "pvteGetPalletEnvelope", ex.Message, True)
            End If

        Finally
            Cursor.Current = Cursors.Default
        End Try

    End Function


    ''' <summary>
    ''' Reads only row 0 of the Envelope table, so that table needs at least one row. A missing
    ''' dataset or table clears every header field, including the last pallet. The grid is refreshed
    ''' in both cases.
    ''' </summary>
    Private Sub pvtePopulateEnvelope(ByRef dstEnvelope As DataSet)

        Dim tblEnvelope As DataTable

        If dstEnvelope Is Nothing = True Then
            tblEnvelope = Nothing
        Else
            If dstEnvelope.Tables.Contains("Envelope") Then
                tblEnvelope = dstEnvelope.Tables("Envelope")
            Else
                tblEnvelope = Nothing
            End If
        End If

        If tblEnvelope Is Nothing = False Then
            With tblEnvelope
                Me.Envelope = CStr(.Rows(0).Item("Envelope"))
                Me.DeliveryRequest = CStr(.Rows(0).Item("DelReq"))
                Me.DespatchIsoDate = CStr(tblEnvelope.Rows(0).Item("DespatchIsoDate"))
                Me.Shipment = CStr(tblEnvelope.Rows(0).Item("Shipment"))
                Me.ShipmentName = CStr(tblEnvelope.Rows(0).Item("ShipmentName"))
                Me.DestinationPort = CStr(tblEnvelope.Rows(0).Item("DestinationPort"))
                Me.Truck = CStr(tblEnvelope.Rows(0).Item("Truck"))
            End With
        Else

            Me.Envelope = ""
            Me.DeliveryRequest = ""
            Me.DespatchIsoDate = ""
            Me.Shipment = ""
            Me.ShipmentName = ""
            Me.DestinationPort = ""
            Me.Truck = ""
            Me.LastPallet = ""

        End If

        pvtePopulateGrid(dstEnvelope)


    End Sub

    ''' <summary>
    ''' Rebinds grdPallets to the dataset's Pallets table and recounts the total. If there is no
    ''' dataset or no such table, it binds a new empty table with no columns, so the total becomes
    ''' "0".
    ''' </summary>
    Private Sub pvtePopulateGrid(ByRef dstEnvelope As DataSet)
        If dstEnvelope Is Nothing = True Then
            mtblPallets = New DataTable
        Else
            If dstEnvelope.Tables.Contains("Pallets") Then
                mtblPallets = dstEnvelope.Tables("Pallets")
            Else
                mtblPallets = New DataTable
            End If
        End If

        Me.grdPallets.DataSource = mtblPallets
        Me.grdPallets.Refresh()

        Me.PalletTotal = mtblPallets.Rows.Count.ToString

    End Sub
    ''' <summary>
    ''' Enter processes a non-empty pallet entry, and Escape closes the form.
    ''' </summary>
    Private Sub txtPalletNumber_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPalletNumber.KeyPress

        Dim szErrorMessage As String

        If e.KeyChar = ChrW(Keys.Enter) Then

            If Me.PalletNumber.Length > 0 Then
                pvteProcessPallet(PalletNumber, szErrorMessage)
            End If

        ElseIf e.KeyChar = ChrW(Keys.Escape) Then
            closeForm()
        End If
    End Sub


    ''' <summary>
    ''' Routes a pallet by the selected tab. The Envelope tab always adds it. The Pallets tab
    ''' removes it if it is already listed and adds it otherwise. The Order Summary tab asks before
    ''' removing, may validate and send a location, and then refreshes the summary. Any other tab
    ''' only removes, and only when IsVC5090 is set.
    ''' </summary>
    Private Function pvteProcessPallet(ByVal szPalletNumber As String, ByRef szErrorMessage As String) As Boolean

        Dim blnNoGrid As Boolean = False
        Dim aRows() As DataRow


        ' DeliveryRequest is filled only by a successful envelope load, so an empty value means no
        ' envelope and the user is sent back to the Envelope tab.
        If DeliveryRequest.Length > 0 Then
            Select Case tabLoadouts.SelectedIndex
                Case euiTabs.EnvelopeTab
                    If Not pvteAddPalletToEnvelope(szPalletNumber, szErrorMessage) Then
                    End If
                Case euiTabs.EnvelopePallets
                    Dim szSearchCriteria As String

                    If szPalletNumber.Length = 20 Then
                        szSearchCriteria = szPalletNumber.Substring(12)
                    Else
                        szSearchCriteria = szPalletNumber
                    End If
                    If mtblPallets.Columns.Count = 0 Then
                        blnNoGrid = True
                    Else
                        ' Matches the first column against the pallet number. Single quotes are
                        ' doubled for the DataTable filter syntax, so O'Neil becomes 'O''Neil'.
                        aRows = mtblPallets.Select(mtblPallets.Columns.Item(0).ColumnName & "='" & szSearchCriteria.Replace("'", "''") & "'")
                    End If

                    ' A column-less table means no envelope pallets, and Select returns an empty
                    ' array when nothing matches; both cases add the pallet.
                    If blnNoGrid OrElse aRows Is Nothing = True OrElse aRows.GetLength(0) = 0 Then
                        If Not pvteAddPalletToEnvelope(szPalletNumber, szErrorMessage) Then
                        End If
                    Else
                        If Not pvteRemovePalletFromEnvelope(szPalletNumber, szErrorMessage) Then
                            If Not szErrorMessage Is Nothing AndAlso szErrorMessage.Length > 0 Then
                                ApplicationErrorHandler("Loadouts", "pvteRemovePalletFromEnvelope", szErrorMessage, True)
                            End If
                        End If
                    End If
                Case euiTabs.OrderSummaryTab

                    Dim szSearchCriteria As String

                    If szPalletNumber.Length = 20 Then
                        szSearchCriteria = szPalletNumber.Substring(12)
                    Else
                        szSearchCriteria = szPalletNumber
                    End If
                    If mtblPallets.Columns.Count = 0 Then
                        blnNoGrid = True
                    Else
                        aRows = mtblPallets.Select(mtblPallets.Columns.Item(0).ColumnName & "='" & szSearchCriteria.Replace("'", "''") & "'")
                    End If

                    ' Recomputes the flag from the search result alone. If the table had no
                    ' columns, aRows is still Nothing and the flag becomes True, so the pallet is
                    ' added.
                    If Not aRows Is Nothing AndAlso aRows.GetLength(0) <> 0 Then
                        blnNoGrid = False
                    Else
                        blnNoGrid = True
                    End If

                    If blnNoGrid = True OrElse blnNoGrid = True Then

                        ' Is the 'advanced' loadouts operating?
                        If gobjSetting.EnhancedLoadouts Then

                            ' Yes: we want to check the destination before loading
                            'Check the Room/Row values inputed by the user are valid.
                            If Not ValidateLocation(szErrorMessage) Then
                                MsgBox(szErrorMessage)
                                Exit Function
                            End If

                            If Not pvteAddPalletToEnvelope(szPalletNumber, szErrorMessage) Then
                            Else

                                ' Reads the pallet from the text box rather than szPalletNumber;
                                ' the two hold the same value when the entry came through the box
                                ' or a scan.
                                SendLocation(PalletNumber)

                            End If

                        Else

                            If Not pvteAddPalletToEnvelope(szPalletNumber, szErrorMessage) Then
                            Else

                            End If

                        End If
                    Else
                        If MsgBox("Pallet already exists on theis Loadout, do you wish to remove it?", MsgBoxStyle.YesNo, "Pallets Exists") = MsgBoxResult.Yes Then
                            If Not pvteRemovePalletFromEnvelope(szPalletNumber, szErrorMessage) Then
                                If Not szErrorMessage Is Nothing AndAlso szErrorMessage.Length > 0 Then
                                    ApplicationErrorHandler("Loadouts", "pvteRemovePalletFromEnvelope", szErrorMessage, True)
                                End If
                            End If
                        Else
                            txtPalletNumber.Focus()
                            txtPalletNumber.SelectAll()
                        End If
                    End If

                    ' Requery order summary and populate grid
                    If Not pvtePopulateOrderSummary(szErrorMessage) Then
                        ApplicationErrorHandler("Loadouts", "pvteRemovePalletFromEnvelope", szErrorMessage, True)
                    End If


                ' Covers indexes other than the three named tabs, such as the validation tab.
                Case Else

                    'Removes a Pallet from the Envelope if it is the VC5090 and the Pallet is already on the form.
                    If gobjSetting.IsVC5090 Then
                        Dim szSearchCriteria As String

                        If szPalletNumber.Length = 20 Then
                            szSearchCriteria = szPalletNumber.Substring(12)
                        Else
                            szSearchCriteria = szPalletNumber
                        End If

                        ' Unlike the tab cases above, this has no check for a column-less table
                        ' before reading column 0.
                        aRows = mtblPallets.Select(mtblPallets.Columns.Item(0).ColumnName & "='" & szSearchCriteria.Replace("'", "''") & "'")

                        If aRows Is Nothing Then
                        ElseIf aRows.GetLength(0) = 0 Then
                        Else
                            If Not pvteRemovePalletFromEnvelope(szPalletNumber, szErrorMessage) Then
                                If Not szErrorMessage Is Nothing AndAlso szErrorMessage.Length > 0 Then
                                    ApplicationErrorHandler("Loadouts", "pvteRemovePalletFromEnvelope", szErrorMessage, True)
                                End If
                            End If
                        End If
                    End If

            End Select

        Else
            szErrorMessage = "Please enter an Envelope"
            ApplicationErrorHandler("Loadouts", "pvteProcessPallet", szErrorMessage, True)
            Me.tabLoadouts.SelectedIndex = euiTabs.EnvelopeTab
            txtEnvelope.SelectAll()
            Exit Function
        End If

    End Function
    ''' <summary>
    ''' Adds the pallet shown in the pallet box to the envelope. It reloads an unconfirmed envelope
    ''' first. It then calls the service until the call succeeds, fails outright, or a question is
    ''' declined.
    ''' </summary>
    Private Function pvteAddPalletToEnvelope(ByVal szPalletNumber As String, _
                                             ByRef szErrorMessage As String) As Boolean

        Dim nQuestionNumber As Integer
        Dim szQuestion As String
        Dim dstEnvelope As DataSet
        Dim blnPalletAddSuccess As Boolean = True
        Dim blnReturn As Boolean
        Try
            Cursor.Current = Cursors.WaitCursor

            If Not mbUserHasValidated Then
                'Check that the user has not entered a value for the Envelope when prompted to
                If Me.txtEnvelope.Text.Length > 0 Then
                    If gobjRFConnection.IsConnected Then

                        If Not pvteGetEnvelopeDetails(Me.Envelope, szErrorMessage) Then
                            ApplicationErrorHandler("MelnotiaLoadouts", "txtEnvelope_KeyPress", szErrorMessage, True)
                            Return False
                        Else
                            ' pvteGetEnvelopeDetails has just blanked the pallet box, so the
                            ' pallet is put back before the service call reads it.
                            PalletNumber = szPalletNumber
                            txtPalletNumber.Focus()
                            mbUserHasValidated = True
                        End If
                    Else
                        MsgBox("You need to be in range of an Access Point to download Envelope information from Kiwi Plus.")
                    End If
                End If
            End If
            ' blnPalletAddSuccess never changes; the loop exits only through one of the Return
            ' statements.
            Do While blnPalletAddSuccess

                dstEnvelope = New DataSet

                ' nQuestionNumber and szQuestion are passed on each pass, so after a Yes answer
                ' the repeated call carries the number of the question just answered.
                If Not gwebKiwi.AddPalletToEnvelope(gszUserName, gszDatabaseConnection, Me.Envelope, DeliveryRequest, PalletNumber, szQuestion, nQuestionNumber, dstEnvelope, szErrorMessage) Then

                    RadSqlHelper.PlayErrorSound()
                    ApplicationErrorHandler("MelnoTiaLoadouts", "AddPalletToEnvelope", szErrorMessage, True)
                    Return False
                End If

                ' Did we get a display table back - I guess this would only happen if an error has occured?
                If dstEnvelope.Tables.Contains("Errors") Then

                    ' The question is read from the first table of the dataset, not from the table
                    ' named Errors.
                    Dim szMessageBoxText As String = CStr(dstEnvelope.Tables.Item(0).Rows(0).Item("Question"))
                    nQuestionNumber = CInt(dstEnvelope.Tables.Item(0).Rows(0).Item("QuestionNumber"))

                    ' Question number 0 is a plain error that cannot be answered. Any other number
                    ' is a Yes/No question: Yes loops to repeat the add, and No ends with False.
                    If nQuestionNumber = 0 Then
                        RadSqlHelper.PlayErrorSound()
                        MsgBox(szMessageBoxText & " (" & nQuestionNumber.ToString & ")", MsgBoxStyle.Exclamation, "Kiwi RF")
                        Return False
                    Else

                        If MsgBox(szMessageBoxText & " (" & nQuestionNumber.ToString & ")", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Kiwi RF") = MsgBoxResult.Yes Then

                        Else
                            RadSqlHelper.PlayErrorSound()
                            Return False

                        End If
                    End If
                Else
                    ' A reply without an Errors table is success: the returned pallets replace the
                    ' grid and the total, and the pallet becomes the last pallet.
                    pvtePopulateGrid(dstEnvelope)

                    Me.LastPallet = PalletNumber
                    Me.txtPalletNumber.SelectAll()
                    Return True
                End If


            Loop

        Catch ex As Exception
            szErrorMessage = "pvteAddPalletToEnvelope:" & ex.Message
            ApplicationErrorHandler("MelnoTiaLoadouts", "pvteAddPalletToEnvelope", ex.Message, True)
            Return False

        Finally
            Cursor.Current = Cursors.Default
        End Try

    End Function

    ''' <summary>
    ''' Sends the pallet's room and row, with column and height blank. If the RF send fails, the
    ''' location is saved through gcnn and the page turns red; if the send succeeds, the page turns
    ''' green. Timer1 is started in every case, so Timer1_Tick restores white after its interval.
    ''' </summary>
    Private Sub SendLocation(ByVal szPalletNumber As String)

        Dim objLocation As cLocation

        Try

            objLocation = New cLocation
            objLocation.PalletNumber = szPalletNumber


            objLocation.LocationRoom = Me.txtRoom.Text
            objLocation.LocationRow = Me.txtRow.Text
            objLocation.LocationColumn = ""
            objLocation.LocationHeight = ""
            objLocation.UserName = gszUserName
            objLocation.Database = gszDatabaseConnection

            Dim szErrorMessage As String
            Dim bLivestock, bUseNumericKeyboard As Boolean
            bLivestock = True
            bUseNumericKeyboard = False

            If Not cRFSend.SendLocation(objLocation, szErrorMessage, bLivestock, bUseNumericKeyboard) Then

                If Not objLocation.SaveRecord(gcnn, szErrorMessage) Then

                    MsgBox("SendLocation:" & szErrorMessage)
                Else
                    Me.tpLoadouts.BackColor = Color.Red
                End If
            Else
                Me.tpLoadouts.BackColor = Color.Green
            End If


        Catch ex As Exception
            ApplicationErrorHandler("RFIDLocations", "pvteProcessScannerEntry", ex.Message, True)

        Finally
            Me.Timer1.Enabled = True
        End Try

    End Sub

    ''' <summary>
    ''' Cancels the close so the form is only hidden and kept for the next OpenForm.
    ''' </summary>
    Private Sub MelnoTiaLoadouts_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        e.Cancel = True
        closeForm()
    End Sub

    Private Sub MelnoTiaLoadouts_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown

        pvteKeyPreview(e.KeyCode)

    End Sub


    ''' <summary>
    ''' Escape closes the form. F1 toggles between the Envelope and Pallets tabs, and from any other
    ''' tab it returns to Envelope. The return value is never set.
    ''' </summary>
    Private Function pvteKeyPreview(ByVal KeyCode As System.Windows.Forms.Keys) As Integer

        Select Case KeyCode

            Case Keys.Escape
                closeForm()
            Case Keys.F1
                If tabLoadouts.SelectedIndex = euiTabs.EnvelopeTab Then
                    tabLoadouts.SelectedIndex = euiTabs.EnvelopePallets
                Else
                    tabLoadouts.SelectedIndex = euiTabs.EnvelopeTab
                End If

        End Select

    End Function

    ''' <summary>
    ''' Removes a pallet through the service and rebinds the grid from the reply. Failures and
    ''' exceptions are returned in szErrormessage rather than shown, so each caller decides whether
    ''' to report them.
    ''' </summary>
    Private Function pvteRemovePalletFromEnvelope(ByVal szPalletNumber As String, _
                                                    ByRef szErrormessage As String) As Boolean

        Dim dstEnvelope As DataSet

        Try
            Cursor.Current = Cursors.WaitCursor
            dstEnvelope = New DataSet

            If Not gwebKiwi.RemovePalletFromEnvelope(gszUserName, gszDatabaseConnection, Me.Envelope, DeliveryRequest, szPalletNumber, dstEnvelope, szErrormessage) Then
                pvteRemovePalletFromEnvelope = False
                Exit Function
            End If

            pvtePopulateGrid(dstEnvelope)
            Me.PalletTotal = mtblPallets.Rows.Count.ToString
            pvteRemovePalletFromEnvelope = True

        Catch ex As Exception
            szErrormessage = "pvteRemovePalletFromEnvelope:" & ex.Message
            pvteRemovePalletFromEnvelope = False
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Function

    ''' <summary>
    ''' Removes the pallet in the selected grid row, taking its number from column 0;
    ''' CurrentRowIndex is -1 when no row is selected.
    ''' </summary>
    Private Sub cmdRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRemove.Click
        Dim szErrorMessage As String
        If Me.grdPallets.CurrentRowIndex > -1 Then
            Dim szPalletNumber As String = CStr(Me.grdPallets.Item(Me.grdPallets.CurrentRowIndex, 0))
            If Not pvteRemovePalletFromEnvelope(szPalletNumber, szErrorMessage) Then
                ApplicationErrorHandler("Loadouts", "pvteRemovePalletFromEnvelope", szErrorMessage, True)
            End If

        End If
    End Sub
    ''' <summary>
    ''' Requires the RF link, then loads the summary for the delivery request. The envelope is
    ''' passed only in enhanced mode. Columns are reshaped per mode, and the result is bound to
    ''' grdOrderSummary. An exception leaves the default False, with the message in szErrorMessage.
    ''' </summary>
    Private Function pvtePopulateOrderSummary(ByRef szErrorMessage As String) As Boolean

        Dim dstOrderSummary As DataSet
        Dim drRow As DataRow

        Try
            Cursor.Current = Cursors.WaitCursor
            dstOrderSummary = New DataSet

            If Not gobjRFConnection.IsConnected Then
                szErrorMessage = "You need to be in Wifi range for this functionality to work."
                pvtePopulateOrderSummary = False
                Exit Function
            End If

            ' IIf evaluates both branches; the result is the envelope text in enhanced mode and an
            ' empty string otherwise.
            If Not gwebKiwi.GetOrderSummary(gszUserName, gszDatabaseConnection, DeliveryRequest, dstOrderSummary, IIf(gobjSetting.EnhancedLoadouts, Me.Envelope, ""), szErrorMessage) Then
                pvtePopulateOrderSummary = False
                Exit Function
            End If


            If dstOrderSummary.Tables.Count > 0 Then

                If gobjSetting.EnhancedLoadouts Then

                    'remove allo from table
                    dstOrderSummary.Tables(0).Columns.Remove("alloc")
                    'Add in remain column
                    dstOrderSummary.Tables(0).Columns.Add("remaining")


                    'loop through and set the remaining column
                    For Each drRow In dstOrderSummary.Tables(0).Rows
                        ' Remaining is required minus loaded, clamped at zero. For example, req 10
                        ' and loaded 12 gives -2, which is stored as 0; req 10 and loaded 4 gives
                        ' 6. The new column has no type, so the value is stored as text.
                        drRow("remaining") = CStr(CInt(drRow("req")) - CInt(drRow("loaded")))
                        'if -1 set to 0
                        If drRow("remaining") < 0 Then
                            drRow("remaining") = 0
                        End If

                    Next

                    'remove loaded
                    dstOrderSummary.Tables(0).Columns.Remove("loaded")
                    dstOrderSummary.Tables(0).AcceptChanges()

                Else
                    If dstOrderSummary.Tables(0).Columns.Contains("class") = True Then
                        dstOrderSummary.Tables(0).Columns.Remove("class")
                    End If
                    If dstOrderSummary.Tables(0).Columns.Contains("brand") = True Then
                        dstOrderSummary.Tables(0).Columns.Remove("brand")
                    End If
                    dstOrderSummary.Tables(0).AcceptChanges()
                End If

                ' The style is built only on the first load, so the columns of that first table
                ' fix the grid's column styles for later loads.
                If Me.grdOrderSummary.TableStyles.Count < 1 Then
                    pvteFormatOrderSummaryGrid(dstOrderSummary.Tables(0))
                End If

                Me.grdOrderSummary.DataSource = dstOrderSummary.Tables(0)
                Me.grdOrderSummary.Refresh()
            Else
                szErrorMessage = "pvtePopulateOrderSummary:No Order Summary Information returned"
                pvtePopulateOrderSummary = False
                Exit Function
            End If

            pvtePopulateOrderSummary = True

        Catch ex As Exception
            szErrorMessage = "pvtePopulateOrderSummary:" & ex.Message
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Function


    ''' <summary>
    ''' Builds one table style with a 30-pixel text column per data column, mapped by caption. The
    ''' style's MappingName is the table name, so the grid applies it only to a table of that name.
    ''' </summary>
    Private Sub pvteFormatOrderSummaryGrid(ByVal dt As DataTable)

        Dim grdStyleOrderSelect As New DataGridTableStyle()
        With grdStyleOrderSelect
            .MappingName = dt.TableName
        End With
        Dim col As DataColumn
        For Each col In dt.Columns
            Dim NewCol As New DataGridTextBoxColumn()
            With NewCol
                .MappingName = col.Caption
                .HeaderText = col.Caption
                .Width = 30
            End With
            grdStyleOrderSelect.GridColumnStyles.Add(NewCol)

        Next

        'set the style
        Me.grdOrderSummary.TableStyles.Add(grdStyleOrderSelect)

    End Sub

    ''' <summary>
    ''' In the IsCV30 layout, the shared pallet entry sits in front only on the Pallets tab. Opening
    ''' Order Summary without an envelope sends the user back to the Envelope tab; otherwise the
    ''' summary is reloaded.
    ''' </summary>
    Private Sub tabLoadouts_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tabLoadouts.SelectedIndexChanged
        Dim szErrorMessage As String

        If gobjSetting.IsCV30 Then
            Select Case tabLoadouts.SelectedIndex
                Case euiTabs.EnvelopeTab
                    txtPalletNumber.SendToBack()
                    lblPallet.SendToBack()

                Case euiTabs.EnvelopePallets
                    txtPalletNumber.BringToFront()
                    lblPallet.BringToFront()

                Case euiTabs.OrderSummaryTab
                    txtPalletNumber.SendToBack()
                    lblPallet.SendToBack()

            End Select

        End If

        If tabLoadouts.SelectedIndex = euiTabs.OrderSummaryTab Then
            If Me.Envelope.Length = 0 Then
                MsgBox("Please enter an Envelope before viewing the Summary data")
                ' Changing SelectedIndex raises this handler again; that pass sees the Envelope
                ' tab and loads nothing.
                Me.tabLoadouts.SelectedIndex = euiTabs.EnvelopeTab
                txtEnvelope.Focus()
                txtEnvelope.SelectAll()
            Else
                If Not pvtePopulateOrderSummary(szErrorMessage) Then
                    ApplicationErrorHandler("MelnoTiaLoadouts", "pvtePopulateOrderSummary", szErrorMessage, True)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Moves the pallets panel to the origin and parks the envelope panel off to the lower right at
    ''' (244, 236).
    ''' </summary>
    Private Sub btnLoadoutsFoward_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Me.pnlPallets.Location = New Point(4, 4)
        Me.pnlEnvelope.Location = New Point(244, 236)

    End Sub

    ''' <summary>
    ''' Brings the envelope panel back to the origin and parks the pallets panel at (492, 236).
    ''' </summary>
    Private Sub btnPalletsBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.pnlEnvelope.Location = New Point(4, 4)
        Me.pnlPallets.Location = New Point(492, 236)
    End Sub

    ''' <summary>
    ''' Brings the order panel to the origin and parks the pallets panel at (492, 236).
    ''' </summary>
    Private Sub btnPalletsFoward_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.pnlOrder.Location = New Point(4, 4)
        Me.pnlPallets.Location = New Point(492, 236)
    End Sub

    ''' <summary>
    ''' Reloads the order summary grid; failures are reported through ApplicationErrorHandler.
    ''' </summary>
    Private Sub btnOrdersBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOrdersBack.Click
        Dim szErrorMessage As String

        If Not pvtePopulateOrderSummary(szErrorMessage) Then
            ApplicationErrorHandler("MelnoTiaLoadouts", "pvtePopulateOrderSummary", szErrorMessage, True)
        End If


    End Sub

    Private Sub btnClose_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        closeForm()
    End Sub

    Private Sub txtEnvelope_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtEnvelope.TextChanged

        If (gobjSetting.IsCV30 And gobjSetting.IsRFID) Then
            ' On CV30 RFID readers a 13-character entry is looked up as an envelope at once,
            ' without Enter.
            If Me.txtEnvelope.Text.Length = 13 Then

                Dim szErrorMessage As String
                ' A failed lookup clears the box through pvtePopulateEnvelope, which raises this
                ' event again with an empty text, so no second lookup follows.
                If Not pvteGetEnvelopeDetails(Me.Envelope, szErrorMessage) Then
                    ApplicationErrorHandler("MelnoTiaLoadouts", "txtEnvelope_TextChanged", szErrorMessage, True)
                Else
                    txtPalletNumber.Focus()
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' In RFID mode on the IsCV30 layout, a 20-character pallet entry is processed at once, without
    ''' Enter, and then reselected for the next read.
    ''' </summary>
    Private Sub txtPalletNumber_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPalletNumber.TextChanged
        Dim szErrorMessage As String

        If (gobjSetting.IsCV30 And gobjSetting.IsRFID) Then
            If Me.txtPalletNumber.Text.Length = 20 Then
                pvteProcessPallet(Me.txtPalletNumber.Text, szErrorMessage)
                Me.txtPalletNumber.Focus()
                Me.txtPalletNumber.SelectAll()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Outlines, in light green, each order summary cell in the checked column whose value is "0".
    ''' That is column 6 in enhanced mode, where remaining is shown, and column 4 otherwise. The
    ''' outline is two rectangles, the second inset by one pixel.
    ''' </summary>
    Private Sub grdOrderSummary_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles grdOrderSummary.Paint

        Dim SolidBrush As System.Drawing.SolidBrush
        Dim blnFound As Boolean
        Dim i As Integer
        Dim nColToCheck As Integer
        Dim rCell As System.Drawing.Rectangle

        Dim szValue As String = ""

        If mbFormIsLoading Then Exit Sub
        SolidBrush = New System.Drawing.SolidBrush(System.Drawing.Color.LightYellow)

        nColToCheck = -1

        ' No bound table means there is nothing to mark yet.
        If CType(grdOrderSummary.DataSource, DataTable) Is Nothing = True Then
            SolidBrush.Dispose()
            Exit Sub
        End If
        If gobjSetting.EnhancedLoadouts Then
            nColToCheck = 6
        Else
            nColToCheck = 4
        End If
        For i = 0 To CType(grdOrderSummary.DataSource, DataTable).Rows.Count - 1

            blnFound = False
            szValue = CStr((grdOrderSummary(i, nColToCheck)))
            For Each Row As DataRow In CType(grdOrderSummary.DataSource, DataTable).Rows
                If szValue = "0" Then
                    blnFound = True
                    Exit For
                End If
            Next

            If blnFound = False Then
            Else
                rCell = grdOrderSummary.GetCellBounds(i, nColToCheck)
                ' GetCellBounds includes the grid line, so the outline is shrunk by one pixel to
                ' stay inside the cell.
                rCell.Height -= 1
                rCell.Width -= 1
                Dim penCell As New Pen(Color.LightGreen)
                e.Graphics.DrawRectangle(penCell, rCell)
                rCell.Height -= 2
                rCell.Width -= 2
                rCell.X += 1
                rCell.Y += 1
                e.Graphics.DrawRectangle(penCell, rCell)
                penCell.Dispose()
            End If
        Next
        SolidBrush.Dispose()
    End Sub

    ''' <summary>
    ''' Requires both room and row, then looks up their concatenation as the row key; room A and row
    ''' 12 are looked up as A12. Only a record with RowID above 0 counts as found.
    ''' </summary>
    Private Function ValidateLocation(ByRef szErrorMessage As String) As Boolean

        If Me.txtRoom.Text.Length = 0 Or Me.txtRow.Text.Length = 0 Then
            szErrorMessage = "Please enter a Room and/or Row."
            Return False
        End If

        Dim objRow As New Row
        If Not objRow.OpenRecord(gcnn, Me.txtRoom.Text & Me.txtRow.Text, szErrorMessage) Then
            ' Lookup failures return the message set by OpenRecord; a record with RowID 0 or less
            ' falls through to the Unable to find message.
            Return False
        Else
            If objRow.RowID > 0 Then
                Return True
            End If
        End If

        szErrorMessage = "Unable to find '" & Me.txtRoom.Text & Me.txtRow.Text & "'."
        Return False

    End Function


    ''' <summary>
    ''' Ends the red or green flash set by SendLocation and stops the timer until SendLocation
    ''' starts it again.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Me.tpLoadouts.BackColor = Color.White
        Me.Timer1.Enabled = False
    End Sub

    ''' <summary>
    ''' Enter moves the cursor from room to row; Keys.Enter and Keys.Return have the same value, so
    ''' one test would do.
    ''' </summary>
    Private Sub txtRoom_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtRoom.KeyDown
        If e.KeyValue = Keys.Enter Or e.KeyValue = Keys.Return Then

            Me.txtRow.Focus()
            Me.txtRow.SelectAll()


        End If
    End Sub

    ''' <summary>
    ''' Enter moves the cursor from row to the pallet box, completing the room, row, pallet entry
    ''' order used in enhanced mode.
    ''' </summary>
    Private Sub txtRow_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtRow.KeyDown
        If e.KeyValue = Keys.Enter Or e.KeyValue = Keys.Return Then

            Me.txtPalletNumber.Focus()
            Me.txtPalletNumber.SelectAll()

        End If
    End Sub
End Class

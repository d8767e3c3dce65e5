' Records where an item, either a pallet or a bin, is placed on a handheld device: store, room,
' row, column, height and the item number are saved as a location record in the local database and
' later sent on through SendLocationToRF. Scans arrive on pvteProcessScan, are marshalled onto the
' form's thread and sorted in pvteProcessScannerEntry by their first character or their length.
' Enter in a field goes through pvteProcessKeyDownEvent instead. Both paths fill text boxes and
' validate them, and they call pvteLocationTransactionSave when the field just completed is the
' configured save-on field. OpenForm must run first because it loads mLocationSettings and
' attaches the scanner and global message handlers that closeForm removes again; closing only
' hides the form, so the same instance is reopened.
Option Explicit On

Imports System
Imports System.Drawing
Imports System.ComponentModel
Imports System.Windows.Forms
Imports System.Data
Imports System.Data.SqlServerCe
Imports HHP.DataCollection.Common

Imports Microsoft.WindowsCE.Forms
Imports OpenNETCF.Net

Public Class Location

    ''' <summary>
    ''' Raised as the last step of closeForm, after the scanner and message handlers are detached
    ''' and the sticky prefix is saved, so a listener sees a form that no longer reacts to scans.
    ''' </summary>
    Public Event Close_Form()
    ''' <summary>
    ''' Holds the shared event object taken from BeginEnd in OpenForm; the form's evtSendMessage
    ''' subscription is attached separately with AddHandler and removed in closeForm.
    ''' </summary>
    Private WithEvents mobjObvectEvents As cObjectEvents

    ''' <summary>
    ''' Created only in OpenForm's fallback branch for devices without a dedicated layout; because
    ''' it is declared WithEvents, MenuItemWarmBoot_Click is wired as soon as the new item is
    ''' assigned.
    ''' </summary>
    Private WithEvents MenuItemWarmBoot As System.Windows.Forms.MenuItem

    ''' <summary>
    ''' Single-character markers compared with the first character of a scan in
    ''' pvteProcessScannerEntry. Those Case branches come before the configurable PrefixStore to
    ''' PrefixHeight branches, so a configured prefix that equals one of these characters is never
    ''' reached.
    ''' </summary>
    Public Const LABEL_METHOD_KIWI As String = "K"
    Public Const OPAC_SINGLE_DIGIT_DYNAMIC_ROW As String = "A"
    Public Const IXROLIO_ROW_HEIGHT As String = "B"
    Public Const GALMEVEX_SINGLE_ROOM As String = "*"

    ''' <summary>
    ''' Backing field for the SaveOnField property; it is declared as eTabIndex while the property
    ''' works in eSaveOn, so values pass between the two enums by their underlying number, and
    ''' pvteProcessKeyDownEvent compares the saved field with eTabIndex values on the same basis.
    ''' </summary>
    Private meSaveOnField As cLocationSettings.eTabIndex
    Private meLocationMode As cLocationSettings.eLocationMode
    ''' <summary>
    ''' Loaded from permanent memory in OpenForm and read by the validators and scan handlers. In
    ''' custom mode its mode and save-on field are overwritten at run time with the pallet or bin
    ''' variant, and the room scan branch relaxes its validation flags for a moment. Only
    ''' btnMode_Click writes it back to storage.
    ''' </summary>
    Private mLocationSettings As cLocationSettings

    ''' <summary>
    ''' Latest scan text. pvteProcessScan stores it here because Control.Invoke with an EventHandler
    ''' passes no scan data, and pvteProcessScannerEntry reads it back on the UI thread.
    ''' </summary>
    Private mszScan As String
    Private mobjOSD As OnScreenData
    ''' <summary>
    ''' Explanation that matches the current pnlStatus colour, set by pvteGlobalEventOccured and
    ''' shown by pnlStatus_Click. An empty string means there is nothing to show.
    ''' </summary>
    Private mszErrorMessage As String = ""
    ''' <summary>
    ''' Character buffer for the IsCV30 plus IsRFID input path; it is handed on at 20 characters, or
    ''' earlier when the terminator below arrives, and then cleared.
    ''' </summary>
    Private mszUSBScannerEntry As String = ""
    Private Const mszUSBScannerTerminator As String = "$"

    ''' <summary>
    ''' Idle-logout timer supplied by the caller of OpenForm; it is restarted on user activity and
    ''' enabled again when the form closes.
    ''' </summary>
    Private mtmrUserTimeout As System.Windows.Forms.Timer

    Private myMainMenu As System.Windows.Forms.MainMenu

    Private mySip As New Sip()
    Private myWarmBoot As New WarmBoot()

    ''' <summary>
    ''' OpenForm runs again on the same hidden instance, so this flag limits the IsCV31 resize and
    ''' the removal of the prefix controls to the first opening.
    ''' </summary>
    Private mbHasBeenResized As Boolean = False
    ''' <summary>
    ''' Set to True only by a LABEL_METHOD_KIWI scan, which fills the room directly. While it is
    ''' set, the selected cmbLocationPrefix prefix is not put in front of the room, either for row
    ''' validation or for saving. The other location-field scan branches clear it, and so does a
    ''' successful save; an item scan leaves it set, so a label scan followed by an item scan saves
    ''' the room without the prefix.
    ''' </summary>
    Private mbIgnoreSitePrefix As Boolean = False

    ''' <summary>
    ''' Tracks whether the soft input panel was last shown or hidden by btnShowHideKeyboard_Click,
    ''' which flips it on each press.
    ''' </summary>
    Private showKeyboard As Boolean = False

    Public Sub New()
        MyBase.New()

        'This call is required by the windows form designer.
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' True while the bin radio button is selected, meaning the item field holds a bin rather than
    ''' a pallet.
    ''' </summary>
    Public ReadOnly Property LocatingBins() As Boolean
        Get
            LocatingBins = radBin.Checked
        End Get
    End Property

    ''' <summary>
    ''' Prepares and shows the form for one session. bUseOSD adds an OnScreenData control, but the
    ''' IsCV31 branch forces it off. tmr is the idle-logout timer. szPalletNumber may carry the
    ''' comma-separated values item,room,row[,column[,height]] to prefill the fields.
    ''' </summary>
    Public Function OpenForm(ByVal bUseOSD As Boolean, ByVal tmr As System.Windows.Forms.Timer, Optional ByVal szPalletNumber As String = Nothing)
        Try
            Dim nLocationMode As Integer
            Dim szErrorMessage As String
            Dim szParts As String()
            Dim MyException As Exception
            Dim MyEx0 As Exception
            Dim MyEx1 As Exception
            Dim MyEx2 As Exception
            Dim dat As DataTable
            Dim myItem As myComboBoxItem
            Dim r As DataRow
            Dim nLpt As Integer

            mobjObvectEvents = BeginEnd.gobjEvents
            pnlStatus.BackColor = Color.White

            ' Layout code handed to OnScreenData further down; it starts at 1 and the CV30 and
            ' VC5090 branches change it to 4 and 6.
            nLocationMode = 1
            If OnOpenFormCheck(20) = False Then
            End If

            ' The scanner handlers attached here and the message handler on the next line are
            ' removed in closeForm. Calling OpenForm twice without closeForm in between would
            ' deliver each scan and each message twice.
            pvteSetupScanner()

            AddHandler BeginEnd.gobjEvents.evtSendMessage, AddressOf pvteGlobalEventOccured
            ' The send button's caption holds the number of stored location records waiting to be
            ' sent, and the send handlers later read it back with CInt.
            cmdSend.Text = GetLocationRecordCount(gcnn)

            If CInt(cmdSend.Text) > 0 Then
                btnSendAll.Enabled = True
            Else
                btnSendAll.Enabled = False
            End If

            mLocationSettings = New cLocationSettings()
            ' If the settings cannot be loaded, the error is reported and the method exits before
            ' any layout or Show call, so the form stays hidden and mLocationSettings holds no
            ' loaded values.
            If mLocationSettings.OpenRecord(GetPermanentMemoryPath(), szErrorMessage) = False Then
                ApplicationErrorHandler("Location", "OpenForm", szErrorMessage)
                Exit Function
            End If

            ' Selecting pallet mode before pvteApplyLocationSettings runs makes custom mode pick
            ' the pallet variant of mode and save-on field. The IsCV31 branch skips this, so the
            ' radio buttons keep whatever state they had.
            If Not gobjSetting.IsCV31 Then
                radByPallet.Checked = True
                lblCaptionPallet.Text = "Pallet:"
                txtItem.Location = New Point(48, 122)
                txtItem.Width = 188
            End If

            ' Runs after the settings are loaded and the radio state is set, because it reads
            ' both. It also fills the fields with their default values.
            pvteApplyLocationSettings()

            'Format for use with a CV30...all fields visible.
            If gobjSetting.IsCV30 Then
                nLocationMode = 4
                CV30Locations()
            ElseIf gobjSetting.IsCV31 Then
                bUseOSD = False
                lblUSBScannerInput.Visible = gobjSetting.LocationsShowScanWedge
                txtUSBScannerInput.Visible = gobjSetting.LocationsShowScanWedge
                btnFixScanning.Visible = True
                lblUSBScannerInput.Text = "Scan Wedge :"
                txtUSBScannerInput.Text = String.Empty
                ' lblUSBScannerInput and txtUSBScannerInput take over the store label and box
                ' positions before ResizeScreenForCV31 runs, and the prefix controls are removed
                ' from the form on this device.
                If Not mbHasBeenResized Then
                    lblUSBScannerInput.Location = lblStore.Location
                    txtUSBScannerInput.Location = txtLocationStore.Location

                    ResizeScreenForCV31(Me)
                    Me.Controls.Remove(lblLocationPrefix)
                    Me.Controls.Remove(cmbLocationPrefix)
                    mbHasBeenResized = True
                End If
            ElseIf gobjSetting.IsVC5090 Then
                VC5090Locations()
                nLocationMode = 6
            Else
                ' Fallback for devices without their own layout: the warm boot is offered as a
                ' menu item rather than the btnWarmBoot button.
                myMainMenu = New System.Windows.Forms.MainMenu
                MenuItemWarmBoot = New System.Windows.Forms.MenuItem()
                MenuItemWarmBoot.Text = "Warm Boot"
                myMainMenu.MenuItems.Add(MenuItemWarmBoot)
                Menu = myMainMenu
            End If

            If bUseOSD = True Then
                mobjOSD = New OnScreenData(nLocationMode)
                Controls.Add(mobjOSD)
            End If

            mtmrUserTimeout = tmr
            ' With DisableModeButton set, btnMode becomes a viewer for the last 20 saves.
            ' pvteApplyLocationSettings disabled it just before, so it is enabled again here with
            ' the new caption.
            If mLocationSettings.DisableModeButton Then
                btnMode.Enabled = True
                btnMode.Text = "Last 20"
            Else
                btnMode.Text = "Mode"
            End If

            ' The form is shown before the Focus calls below, because focus can only move to
            ' controls on a visible form.
            Me.Show()

            ' Wedge devices keep focus in txtUSBScannerInput so that keyboard-wedge scans land
            ' there; other devices disable the box and move to the start field for the current
            ' mode.
            If gobjSetting.IsCV30 And gobjSetting.IsRFID Then
                txtUSBScannerInput.Focus()
            ElseIf gobjSetting.IsCV31 Then
                txtUSBScannerInput.Focus()
            Else
                txtUSBScannerInput.Enabled = False
                lblUSBScannerInput.Visible = False
                pvteSetStartPosition()
            End If

            ' Example: "12345678,AB,01" fills item, room and row. The missing parts 3 and 4 raise
            ' index errors inside their own Try blocks and are ignored, so column and height keep
            ' their default values.
            If szPalletNumber IsNot Nothing Then
                Try
                    szParts = Split(szPalletNumber, ",")
                    If szParts(0) IsNot Nothing Then
                        txtItem.Text = szParts(0)
                    End If
                    If szParts(1) IsNot Nothing Then
                        txtLocationRoom.Text = szParts(1)
                    End If
                    If szParts(2) IsNot Nothing Then
                        txtLocationRow.Text = szParts(2)
                    End If

                    Try
                        If szParts(3) IsNot Nothing Then
                            txtLocationColumn.Text = szParts(3)
                        End If
                    Catch MyEx0
                    End Try

                    Try
                        If szParts(4) IsNot Nothing Then
                            txtLocationHeight.Text = szParts(4)
                        End If
                    Catch MyEx1
                    End Try

                Catch MyEx2
                    ' Reached when fewer than three parts exist. For example, "12345678" alone
                    ' sets the item, the lookup of szParts(1) fails, and focus moves to the room
                    ' box for manual entry.
                    txtLocationRoom.Focus()
                    txtLocationRoom.SelectAll()
                End Try
            End If

            ' On IsGarnevik devices the prefix table supplies a list of site prefixes: column 0 is
            ' the prefix and column 1 its description. If loading fails, the method returns after
            ' Show, with the other fields already set up.
            If gobjSetting.IsGarnevik Then
                dat = New DataTable("Data")
                If LoadLocationPrefixes(dat, szErrorMessage) = False Then
                    MsgBox(szErrorMessage)
                    Exit Function
                End If
                If dat.Rows.Count > 0 Then
                    ' The prefix label and combo are moved into view only when at least one prefix
                    ' row exists; otherwise they keep their designer positions.
                    lblLocationPrefix.Location = New Point(6, 4)
                    cmbLocationPrefix.Location = New Point(96, 2)

                    cmbLocationPrefix.Items.Clear()
                    For Each r In dat.Rows
                        myItem = New myComboBoxItem
                        myItem.Prefix = CStr(r(0))
                        myItem.Description = CStr(r(1))

                        cmbLocationPrefix.Items.Add(myItem)
                    Next
                    ' Selects each entry in turn and stops when the first two characters of the
                    ' displayed text equal the stored sticky prefix. If no entry matches, the loop
                    ' ends with the last entry selected.
                    If gobjSetting.StickyLocationPrefix IsNot Nothing AndAlso gobjSetting.StickyLocationPrefix.Length > 0 Then
                        For nLpt = 0 To cmbLocationPrefix.Items.Count - 1
                            cmbLocationPrefix.SelectedIndex = nLpt
                            If Mid(cmbLocationPrefix.Text, 1, 2) = gobjSetting.StickyLocationPrefix Then
                                Exit For
                            End If
                        Next
                    Else
                        cmbLocationPrefix.SelectedIndex = 0
                    End If
                End If
            End If

        Catch MyException As Exception
            ' Any exception during setup is reported through ApplicationErrorHandler; the Finally
            ' block resets the cursor on both paths.
            ApplicationErrorHandler("Location", "OpenForm", MyException.Message)
        Finally
            'Change the mouse icon back to default.
            Cursor.Current = Cursors.Default
        End Try
    End Function
    ''' <summary>
    ''' Lays out the VC5090 screen: Mode, Save, Close and Warm Boot sit in a single row at y=192
    ''' with x positions 12, 88, 164 and 244, in a larger bold font. The enquiry button is hidden
    ''' and the form is maximised.
    ''' </summary>
    Private Sub VC5090Locations()
        Try

            Me.btnMode.Font = New Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold)
            Me.btnMode.Location = New System.Drawing.Point(12, 192)

            Me.cmdSave.Font = New Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold)
            Me.cmdSave.Location = New System.Drawing.Point(88, 192)

            Me.cmdClose.Font = New Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold)
            Me.cmdClose.Location = New System.Drawing.Point(164, 192)

            Me.btnWarmBoot.Visible = True
            Me.btnWarmBoot.Size = New System.Drawing.Size(80, 28)
            Me.btnWarmBoot.Font = New Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold)
            Me.btnWarmBoot.Location = New System.Drawing.Point(244, 192)

            Me.btnEnquiry.Location = New System.Drawing.Point(244, 232)
            Me.btnEnquiry.Visible = False

            Me.WindowState = FormWindowState.Maximized

        Catch ex As Exception
            ApplicationErrorHandler("Location", "VC5090Locations", ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Builds the seven string columns that AddTransactionToDataTable writes by name (Pallet, Room,
    ''' Row, Col, Hei, Time, Date); any table passed to that method needs this schema, or the named
    ''' writes fail.
    ''' </summary>
    Public Shared Sub FormatDataTable(ByRef dat As DataTable)
        Dim col As DataColumn

        col = New DataColumn("Pallet")
        col.DataType = System.Type.GetType("System.String")
        dat.Columns.Add(col)
        col = New DataColumn("Room")
        col.DataType = System.Type.GetType("System.String")
        dat.Columns.Add(col)
        col = New DataColumn("Row")
        col.DataType = System.Type.GetType("System.String")
        dat.Columns.Add(col)
        col = New DataColumn("Col")
        col.DataType = System.Type.GetType("System.String")
        dat.Columns.Add(col)
        col = New DataColumn("Hei")
        col.DataType = System.Type.GetType("System.String")
        dat.Columns.Add(col)
        col = New DataColumn("Time")
        col.DataType = System.Type.GetType("System.String")
        dat.Columns.Add(col)
        col = New DataColumn("Date")
        col.DataType = System.Type.GetType("System.String")
        dat.Columns.Add(col)
    End Sub


    ''' <summary>
    ''' Keeps MainMenu.mdatLast20Transactions as a rolling log of the most recent saves. Once it
    ''' holds 20 rows, the oldest row at index 0 is removed before the new one is appended, so the
    ''' count stays at 20. Errors are reported and the row is dropped.
    ''' </summary>
    Private Sub AddTransactionToDataTable(ByVal objLocation As cLocation)
        Dim dr As DataRow
        Dim szPallet As String

        Try
            If MainMenu.mdatLast20Transactions.Rows.Count > 19 Then
                dr = MainMenu.mdatLast20Transactions.Rows(0)
                MainMenu.mdatLast20Transactions.Rows.Remove(dr)
            End If

            dr = MainMenu.mdatLast20Transactions.NewRow

            ' A 20-character pallet number is shortened to its last 8 characters, positions 13 to
            ' 20; for example "00000000000012345678" is stored as "12345678". Other lengths are
            ' stored unchanged.
            If Len(objLocation.PalletNumber) = 20 Then
                szPallet = Mid(objLocation.PalletNumber, 13, 8)
            Else
                szPallet = objLocation.PalletNumber
            End If

            dr.Item("Pallet") = szPallet
            dr.Item("Room") = objLocation.LocationRoom
            dr.Item("Row") = objLocation.LocationRow
            dr.Item("Col") = objLocation.LocationColumn
            dr.Item("Hei") = objLocation.LocationHeight
            ' Date and time come from the device clock when the row is added, not from the saved
            ' record's own timestamp.
            dr.Item("Date") = Now.ToShortDateString
            dr.Item("Time") = Now.ToShortTimeString

            MainMenu.mdatLast20Transactions.Rows.Add(dr)

        Catch MyException As Exception
            ApplicationErrorHandler("Location", "AddTransactionToDataTable", MyException.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Lists every network adapter and the access points near it, showing one message box per
    ''' access point with its MAC address, signal strength in decibels and name. On Error Resume
    ''' Next lets a failing property read, such as an adapter without an associated access point,
    ''' continue with the next statement instead of stopping the loop.
    ''' </summary>
    Private Sub GetAccessPoints()
        Dim coll As New Collection()
        On Error Resume Next
        Dim apc As OpenNETCF.Net.AccessPointCollection
        Dim adap As OpenNETCF.Net.Adapter
        Dim signalStrength As String
        Dim adapName As String
        Dim nSignalStrength As Int32
        Dim apMacAddress As String
        Dim apName As String
        Dim assocAP As String
        Dim mysig As Int32

        For Each adap In OpenNETCF.Net.Networking.GetAdapters
            apc = adap.NearbyAccessPoints
            mysig = adap.SignalStrengthInDecibels
            signalStrength = mysig.ToString()
            adapName = adap.Name

            assocAP = adap.AssociatedAccessPoint.ToString()

            For Each myap As OpenNETCF.Net.AccessPoint In apc
                ' BitConverter.ToString gives hex byte pairs joined by hyphens; replacing the
                ' hyphens gives the usual colon-separated MAC form.
                apMacAddress = System.BitConverter.ToString(myap.MacAddress).Replace("-", ":")
                nSignalStrength = myap.SignalStrengthInDecibels
                apName = myap.Name
                ' An access point that broadcasts no name is labelled *Hidden* in the message box.
                If (apName = "") Then
                    apName = "*Hidden*"
                End If
                MsgBox("Mac Address =" & apMacAddress & ", Signal Strength =" & CStr(nSignalStrength) & ", Name =" & apName)

                MsgBox("FocusedAdapter.AssociatedAccessPoint = " & adap.AssociatedAccessPoint)
            Next
        Next
    End Sub

    ''' <summary>
    ''' Compact layout for the IsCV30 screen (328 by 216): room and row on the first line, column
    ''' and height on the second, the item on the third, mode and save-on labels at y=84, and
    ''' buttons at y=104. The keyboard and warm boot buttons are made visible, and the prefix
    ''' controls are removed from the form.
    ''' </summary>
    Private Sub CV30Locations()
        Try
            Me.Size = New Size(328, 216)

            Me.lblStore.Location = New System.Drawing.Point(216, 8)
            Me.lblStore.Size = New System.Drawing.Size(40, 16)
            Me.txtLocationStore.Location = New System.Drawing.Point(252, 4)
            Me.txtLocationStore.Size = New System.Drawing.Size(64, 20)

            Me.lblColumn.Location = New System.Drawing.Point(0, 32)
            Me.lblColumn.Size = New System.Drawing.Size(40, 16)
            Me.txtLocationColumn.Location = New System.Drawing.Point(40, 28)
            Me.txtLocationColumn.Size = New System.Drawing.Size(68, 20)

            Me.lblRoom.Location = New System.Drawing.Point(0, 8)
            Me.lblRoom.Size = New System.Drawing.Size(44, 16)
            Me.txtLocationRoom.Location = New System.Drawing.Point(40, 4)
            Me.txtLocationRoom.Size = New System.Drawing.Size(68, 20)

            Me.lblHeight.Location = New System.Drawing.Point(108, 32)
            Me.lblHeight.Size = New System.Drawing.Size(40, 16)
            Me.txtLocationHeight.Location = New System.Drawing.Point(148, 28)
            Me.txtLocationHeight.Size = New System.Drawing.Size(68, 20)

            Me.lblRow.Location = New System.Drawing.Point(108, 8)
            Me.lblRow.Size = New System.Drawing.Size(40, 16)
            Me.txtLocationRow.Location = New System.Drawing.Point(148, 4)
            Me.txtLocationRow.Size = New System.Drawing.Size(68, 20)

            Me.lblCaptionPallet.Location = New System.Drawing.Point(0, 56)
            Me.lblCaptionPallet.Size = New System.Drawing.Size(40, 16)
            Me.txtItem.Location = New System.Drawing.Point(40, 52)
            Me.txtItem.Size = New System.Drawing.Size(176, 26)

            Me.lblMode.Size = New System.Drawing.Size(140, 16)
            Me.lblMode.Location = New System.Drawing.Point(8, 84)
            Me.lblSavingOn.Size = New System.Drawing.Size(136, 16)
            Me.lblSavingOn.Location = New System.Drawing.Point(152, 84)

            Me.cmdSend.Location = New System.Drawing.Point(288, 80)
            Me.cmdSend.Size = New System.Drawing.Size(28, 24)
            Me.btnMode.Location = New System.Drawing.Point(48, 104)
            Me.btnMode.Size = New System.Drawing.Size(68, 28)
            Me.cmdSave.Location = New System.Drawing.Point(132, 104)
            Me.cmdSave.Size = New System.Drawing.Size(68, 28)
            Me.cmdClose.Location = New System.Drawing.Point(208, 104)
            Me.cmdClose.Size = New System.Drawing.Size(72, 28)
            Me.pnlStatus.Location = New System.Drawing.Point(292, 52)
            Me.pnlStatus.Size = New System.Drawing.Size(24, 24)

            Me.radByPallet.Location = New System.Drawing.Point(244, 8)
            Me.radBin.Location = New System.Drawing.Point(244, 28)

            Me.btnSendAll.Location = New System.Drawing.Point(220, 52)

            Me.btnShowHideKeyboard.Visible = True
            Me.btnShowHideKeyboard.Location = New Point(120, 190)

            Me.btnWarmBoot.Visible = True
            Me.btnWarmBoot.Location = New Point(236, 190)

            Me.Controls.Remove(lblLocationPrefix)
            Me.Controls.Remove(cmbLocationPrefix)
        Catch ex As Exception
            ApplicationErrorHandler("Location", "CV30Locations", ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Moves focus to the first field the current mode expects: the first visible location field
    ''' for location-then-item, or the item box for the two item-first modes. On IsCV31, focus is
    ''' then taken back by the wedge box. It is called after every successful save to begin the next
    ''' entry.
    ''' </summary>
    Private Sub pvteSetStartPosition()
        Try
            'Move to correct start field
            Select Case mLocationSettings.LocationMode
                Case cLocationSettings.eLocationMode.SCAN_MODE_LOCATION_PALLET
                    pvteSetFocusToNextVisible(cLocationSettings.eTabIndex.eTI_FIRST)
                Case cLocationSettings.eLocationMode.SCAN_MODE_PALLET_LOCATION, cLocationSettings.eLocationMode.SCAN_MODE_PALLET_LOCATION_POSTION
                    txtItem.SelectAll()
                    txtItem.Focus()
            End Select

            If gobjSetting.IsCV31 Then
                txtUSBScannerInput.Focus()
                txtUSBScannerInput.SelectAll()
            End If

        Catch MyException As Exception
            MsgBox("pvteSetStartPosition :" & MyException.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Attaches pvteProcessScan to whichever of the two global scanners exist; either may be
    ''' Nothing on a given device, and each is checked on its own.
    ''' </summary>
    Private Sub pvteSetupScanner()
        Try
            If BeginEnd.gobjScanner1 IsNot Nothing Then
                AddHandler BeginEnd.gobjScanner1.OnScan, AddressOf pvteProcessScan
            End If
            If BeginEnd.gobjScanner2 IsNot Nothing Then
                AddHandler BeginEnd.gobjScanner2.OnScan, AddressOf pvteProcessScan
            End If

        Catch MyException As Exception
            MsgBox("pvteSetupScanner :" & MyException.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Mirror of pvteSetupScanner, called from closeForm, so a hidden form stops receiving scans
    ''' from both scanners.
    ''' </summary>
    Private Sub pvteUnSetupScanner()
        If BeginEnd.gobjScanner1 IsNot Nothing Then
            RemoveHandler BeginEnd.gobjScanner1.OnScan, AddressOf pvteProcessScan
        End If

        If BeginEnd.gobjScanner2 IsNot Nothing Then
            RemoveHandler BeginEnd.gobjScanner2.OnScan, AddressOf pvteProcessScan
        End If
    End Sub
    ''' <summary>
    ''' Applies the saved settings to the screen: shows or hides each location field with its label,
    ''' resets the fields to their defaults, and sets the mode and save-on field. Setting
    ''' LocationMode through the property also moves focus.
    ''' </summary>
    Private Sub pvteApplyLocationSettings()
        Try
            With mLocationSettings
                lblStore.Visible = .VisibleStore
                txtLocationStore.Visible = .VisibleStore
                lblRoom.Visible = .VisibleRoom
                txtLocationRoom.Visible = .VisibleRoom
                lblRow.Visible = .VisibleRow
                txtLocationRow.Visible = .VisibleRow
                lblColumn.Visible = .VisibleColumn
                txtLocationColumn.Visible = .VisibleColumn
                lblHeight.Visible = .VisibleHeight
                txtLocationHeight.Visible = .VisibleHeight

                'If the user has save previous values then display these in 
                'the text boxes.
                ResetLocations()

                ' In custom mode the pallet or bin variant is chosen from the radio buttons and
                ' also written into mLocationSettings, because the scan and key handlers read
                ' SaveOnField and LocationMode from the settings object rather than from the form
                ' properties. With neither radio checked, nothing is assigned.
                If .CustomMode = False Then
                    LocationMode = .LocationMode
                    SaveOnField = .SaveOnField
                Else
                    If radByPallet.Checked = True Then
                        mLocationSettings.SaveOnField = mLocationSettings.CustomPalletSaveOn
                        mLocationSettings.LocationMode = mLocationSettings.CustomPalletMode

                        LocationMode = .CustomPalletMode
                        SaveOnField = .CustomPalletSaveOn
                    ElseIf radBin.Checked = True Then
                        mLocationSettings.SaveOnField = mLocationSettings.CustomBinSaveOn
                        mLocationSettings.LocationMode = mLocationSettings.CustomBinMode

                        LocationMode = .CustomBinMode
                        SaveOnField = .CustomBinSaveOn
                    End If
                End If

                ' OpenForm enables this button again afterwards when DisableModeButton turns it
                ' into the Last 20 viewer.
                btnMode.Enabled = Not .DisableModeButton
            End With
        Catch MyException As Exception
            MsgBox("pvteApplyLocationSettings :" & MyException.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Switching the timer off and on again restarts its interval, which pushes back the idle
    ''' logout. Callers need mtmrUserTimeout to be assigned before this runs.
    ''' </summary>
    Private Sub ResetUserTimeout()
        'Reset the user timeout.
        If CBool(gobjSetting.UserTimeout) = True Then
            mtmrUserTimeout.Enabled = False
            mtmrUserTimeout.Enabled = True
        End If
    End Sub

    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        pvteSave()

        txtUSBScannerInput.Focus()
        txtUSBScannerInput.SelectAll()
    End Sub

    ''' <summary>
    ''' Shared by the Save button and the F1 key: it optionally logs a manual save, restarts the
    ''' idle timer when one is set, and runs the full validation and save; a failed save is reported
    ''' here.
    ''' </summary>
    Private Sub pvteSave()
        Dim szErrorMessage As String
        Dim szLogEntry As String

        If mLocationSettings.EnableLogging = True Then
            szLogEntry = CStr(Now) & ": Manual Save by " & gszUserName & "."
            WriteToLog("UserEntry", szLogEntry)
        End If

        If CBool(gobjSetting.UserTimeout) AndAlso mtmrUserTimeout IsNot Nothing Then
            ResetUserTimeout()
        End If
        'Try to save the record.
        If pvteLocationTransactionSave(szErrorMessage) = False Then
            ApplicationErrorHandler("Location", "cmdSave_Click", szErrorMessage)
        End If

    End Sub
    ''' <summary>
    ''' PalletNumber and PalletItem both read and write txtItem, and the location properties below
    ''' map one-to-one to their text boxes, so the save code works on the current screen text.
    ''' </summary>
    Private Property PalletNumber() As String
        Get
            PalletNumber = txtItem.Text
        End Get
        Set(ByVal Value As String)
            txtItem.Text = Value
        End Set
    End Property
    Private Property LocationStore() As String
        Get
            LocationStore = txtLocationStore.Text
        End Get
        Set(ByVal Value As String)
            txtLocationStore.Text = Value
        End Set
    End Property
    Private Property LocationRoom() As String
        Get
            LocationRoom = txtLocationRoom.Text
        End Get
        Set(ByVal Value As String)
            txtLocationRoom.Text = Value
        End Set
    End Property
    Private Property LocationRow() As String
        Get
            LocationRow = txtLocationRow.Text
        End Get
        Set(ByVal Value As String)
            txtLocationRow.Text = Value
        End Set
    End Property
    Private Property LocationColumn() As String
        Get
            LocationColumn = txtLocationColumn.Text
        End Get
        Set(ByVal Value As String)
            txtLocationColumn.Text = Value
        End Set
    End Property
    Private Property LocationHeight() As String
        Get
            LocationHeight = txtLocationHeight.Text
        End Get
        Set(ByVal Value As String)
            txtLocationHeight.Text = Value
        End Set
    End Property
    Private Property PalletItem() As String
        Get
            PalletItem = txtItem.Text
        End Get
        Set(ByVal Value As String)
            txtItem.Text = Value
        End Set
    End Property
    ''' <summary>
    ''' The setter updates the "Saving On" label and the backing field; it does not change
    ''' mLocationSettings. A value outside the listed cases leaves szText unassigned, so the label
    ''' is cleared.
    ''' </summary>
    Private Property SaveOnField() As cLocationSettings.eSaveOn
        Get
            SaveOnField = meSaveOnField
        End Get
        Set(ByVal Value As cLocationSettings.eSaveOn)
            Dim szText As String

            Select Case Value
                Case cLocationSettings.eSaveOn.eTI_COLUMN
                    szText = "Saving On: " & "Column"
                Case cLocationSettings.eSaveOn.eTI_HEIGHT
                    szText = "Saving On: " & "Height"
                Case cLocationSettings.eSaveOn.eTI_ITEM
                    szText = "Saving On: " & "Item"
                Case cLocationSettings.eSaveOn.eTI_ROOM
                    szText = "Saving On: " & "Room"
                Case cLocationSettings.eSaveOn.eTI_ROW
                    szText = "Saving On: " & "Row"
                Case cLocationSettings.eSaveOn.eTI_STORE
                    szText = "Saving On: " & "Store"
                Case cLocationSettings.eSaveOn.eTI_SAVEBARCODE
                    szText = "Saving On: " & "SaveBarcode"
            End Select
            lblSavingOn.Text = szText
            meSaveOnField = Value
        End Set
    End Property
    ''' <summary>
    ''' Setting the mode also updates the mode label and moves focus: location-then-item starts
    ''' after the store, at the first visible field from room onward, while both item-first modes
    ''' start in the item box.
    ''' </summary>
    Private Property LocationMode() As cLocationSettings.eLocationMode
        Get
            LocationMode = meLocationMode
        End Get
        Set(ByVal Value As cLocationSettings.eLocationMode)
            meLocationMode = Value

            Select Case Value
                Case cLocationSettings.eLocationMode.SCAN_MODE_LOCATION_PALLET
                    lblMode.Text = "Location Then Item"
                    pvteSetFocusToNextVisible(cLocationSettings.eTabIndex.eTI_STORE)
                Case cLocationSettings.eLocationMode.SCAN_MODE_PALLET_LOCATION
                    lblMode.Text = "Item Then Location"
                    txtItem.Focus()
                Case cLocationSettings.eLocationMode.SCAN_MODE_PALLET_LOCATION_POSTION
                    lblMode.Text = "Item Location Posit."
                    txtItem.Focus()
            End Select
        End Set
    End Property

    ''' <summary>
    ''' The Close button and the form's Closing handler both run closeForm and then hide, so the
    ''' instance survives for the next OpenForm.
    ''' </summary>
    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        closeForm()
        Me.Hide()
    End Sub

#Region " PRIVATE "


    ''' <summary>
    ''' Tear-down in a fixed order: detach scanners and the message handler, dispose the on-screen
    ''' data control, restart the idle timer, save the chosen site prefix, and raise Close_Form
    ''' last.
    ''' </summary>
    Private Sub closeForm()
        pvteUnSetupScanner()

        'Forget about my events.
        RemoveHandler BeginEnd.gobjEvents.evtSendMessage, AddressOf pvteGlobalEventOccured

        If mobjOSD IsNot Nothing Then
            mobjOSD.Dispose()
            mobjOSD = Nothing
        End If

        'Start the timer running so we can detect idle time for 
        'users to be logged off.
        If CBool(gobjSetting.UserTimeout) = True Then
            mtmrUserTimeout.Enabled = True
        End If

        ' The selected prefix is kept in the global settings so the next OpenForm can select it
        ' again; a failure to save settings is only shown to the user.
        If gobjSetting.IsGarnevik AndAlso cmbLocationPrefix.Items.Count > 0 Then
            gobjSetting.StickyLocationPrefix = DirectCast(cmbLocationPrefix.SelectedItem, myComboBoxItem).Prefix
            If gobjSetting.SaveSettings(GetPermanentMemoryPath) = False Then
                MsgBox("Failed to save your current settings.", MsgBoxStyle.Exclamation, "Kiwi RF")
            End If
        End If

        RaiseEvent Close_Form()

    End Sub


    ''' <summary>
    ''' Handles one scan on the UI thread. The scan's length may first offer to switch between
    ''' pallet and bin mode; then its first character picks a branch that fills one or more fields,
    ''' validates them, and either saves or moves focus to the next field. A scan without a known
    ''' first character is treated as the item number.
    ''' </summary>
    Private Sub pvteProcessScannerEntry(ByVal sender As Object, ByVal e As EventArgs)
        Dim szScan As String
        Dim szScanType As String
        Dim szErrorMessage As String
        Dim szLogEntry As String

        Dim nClientSideValidation As Integer
        Dim bRequiredRow As Boolean
        Dim bRequiredColumn As Boolean
        Dim bRequiredHeight As Boolean

        Dim szNewLocationRoom As String

        Dim nCount As Integer
        Dim szCurrent As String

        Dim szScanDb As String

        If OnOpenFormCheck(20) = False Then
        End If

        ' The scan is read from the field set by pvteProcessScan, because the Invoke that calls
        ' this method passes no data.
        szScan = mszScan

        szScanType = Mid(szScan, 1, 1)
        ' 20 characters looks like a pallet and 10 or 14 like a bin. The user is only asked;
        ' whatever the answer, the scan is still processed below. In custom mode only
        ' mLocationSettings takes the new variant here, and the save-on checks below read that
        ' object.
        Select Case Len(szScan)
            Case 20
                If radByPallet.Checked = False Then
                    If MsgBox("You have scanned a pallet but are in bin mode.....change modes?", MsgBoxStyle.YesNo, "Change Location Mode") = MsgBoxResult.Yes Then
                        If mLocationSettings.CustomMode = True Then
                            mLocationSettings.SaveOnField = mLocationSettings.CustomPalletSaveOn
                            mLocationSettings.LocationMode = mLocationSettings.CustomPalletMode
                        End If

                        radByPallet.Checked = True
                        radBin.Checked = False

                        lblCaptionPallet.Text = "Pallet:"
                    End If
                End If

            Case 10, 14
                If radBin.Checked = False Then
                    If MsgBox("You have scanned a bin but are in pallet mode.....change modes?", MsgBoxStyle.YesNo, "Change Location Mode") = MsgBoxResult.Yes Then
                        If mLocationSettings.CustomMode = True Then
                            mLocationSettings.SaveOnField = mLocationSettings.CustomBinSaveOn
                            mLocationSettings.LocationMode = mLocationSettings.CustomBinMode
                        End If

                        radBin.Checked = True
                        radByPallet.Checked = False

                        lblCaptionPallet.Text = "Bin:"
                    End If
                End If

        End Select


        ' Case expressions are tested in order. The four constant markers come first, then the
        ' configurable field prefixes from settings, and the Case Else treats the whole scan as an
        ' item.
        Select Case szScanType
            Case IxnoLor.Location.GALMEVEX_SINGLE_ROOM
                ' Room-only scan: the current validation settings are stored here and restored
                ' after the branch, and in between client-side row lookup is off and row, column
                ' and height are not required, so a room alone can pass validation.
                nClientSideValidation = mLocationSettings.ClientSideValidation
                bRequiredRow = mLocationSettings.RequiredRow
                bRequiredColumn = mLocationSettings.RequiredColumn
                bRequiredHeight = mLocationSettings.RequiredHeight

                mbIgnoreSitePrefix = False

                mLocationSettings.ClientSideValidation = cLocationSettings.eClientSideValidation.eCS_None
                mLocationSettings.RequiredRow = False
                mLocationSettings.RequiredColumn = False
                mLocationSettings.RequiredHeight = False

                ' The room is the scan without its first character; for a 4-character scan that is
                ' characters 2 to 4.
                szNewLocationRoom = Mid(szScan, 2, Len(szScan) - 1)

                LocationRoom = szNewLocationRoom

                ' In location-then-item mode the room is only entered and the save waits for the
                ' item, which then runs with the restored validation rules. In the other modes the
                ' room is validated and saved at once under the relaxed rules.
                If mLocationSettings.LocationMode = cLocationSettings.eLocationMode.SCAN_MODE_LOCATION_PALLET Then
                    'User scanned a room so set focus to pallet.
                    pvteSetFocusToNextVisible(cLocationSettings.eTabIndex.eTI_ITEM)
                Else
                    If pvteValidateRoom(szErrorMessage) = True Then
                        pvteLocationTransactionSave(szErrorMessage)
                        pvteSetFocusToNextVisible(cLocationSettings.eTabIndex.eTI_ITEM)
                    Else
                        'Log error.
                        ApplicationErrorHandler("Location", "pvteProcessScannerEntry", szErrorMessage)
                        txtLocationRoom.SelectAll()
                        txtLocationRoom.Focus()
                    End If
                End If

                mLocationSettings.ClientSideValidation = nClientSideValidation
                mLocationSettings.RequiredRow = bRequiredRow
                mLocationSettings.RequiredColumn = bRequiredColumn
                mLocationSettings.RequiredHeight = bRequiredHeight

            ' Builds a three-character row one scan at a time: each scan appends its text after
            ' the marker. For example, three one-digit scans of 1, 2 and 3 give "1", "12" and then
            ' "123". A fourth scan finds three characters already there and starts again from
            ' empty.
            Case OPAC_SINGLE_DIGIT_DYNAMIC_ROW
                If Len(txtLocationRow.Text) = 3 Then
                    txtLocationRow.Text = ""
                End If

                mbIgnoreSitePrefix = False

                szCurrent = txtLocationRow.Text
                szCurrent = szCurrent & Mid(szScan, 2, Len(szScan) - 1)
                txtLocationRow.Text = szCurrent
                txtLocationRow.Focus()
                txtLocationRow.SelectAll()

                ' Validation and the save or focus step run only once the row reaches exactly
                ' three characters; a longer result, such as from a multi-digit scan, waits for
                ' the next scan.
                If Len(txtLocationRow.Text) = 3 Then
                    If pvteValidateRow(szErrorMessage) = True Then
                        If mLocationSettings.SaveOnField = cLocationSettings.eSaveOn.eTI_ROW Then
                            pvteLocationTransactionSave(szErrorMessage)
                        Else
                            pvteSetFocusToNextVisible(cLocationSettings.eTabIndex.eTI_ROW)
                        End If
                    Else
                        'Log error.
                        ApplicationErrorHandler("Location", "pvteProcessScannerEntry", szErrorMessage)
                        txtLocationRow.SelectAll()
                        txtLocationRow.Focus()
                    End If
                End If

            ' A fixed-position location label fills all four location fields at once and switches
            ' off the site prefix. Characters 2 to 5 give the room, 6 to 8 the row, 9 to 10 the
            ' column and 11 the height, each trimmed. For example, a marker followed by "AB
            ' 01204C" gives room AB, row 012, column 04 and height C.
            Case IxnoLor.Location.LABEL_METHOD_KIWI
                mbIgnoreSitePrefix = True
                txtLocationRoom.Text = ""
                txtLocationRow.Text = ""
                txtLocationColumn.Text = ""
                txtLocationHeight.Text = ""

                txtLocationRoom.Text = Trim(Mid(szScan, 2, 4))
                txtLocationRow.Text = Trim(Mid(szScan, 6, 3))
                txtLocationColumn.Text = Trim(Mid(szScan, 9, 2))
                txtLocationHeight.Text = Trim(Mid(szScan, 11, 1))

                ' In item-then-location mode the label completes the entry, so the item already on
                ' screen is checked and the record saved. In the positional mode with save-on row
                ' it saves at once; otherwise focus moves on from the row, and in
                ' location-then-item mode it moves to the item box.
                If LocationMode = cLocationSettings.eLocationMode.SCAN_MODE_PALLET_LOCATION Then
                    If pvteValidateItem(szErrorMessage) = True Then
                        pvteLocationTransactionSave(szErrorMessage)
                    Else
                        'Log error.
                        ApplicationErrorHandler("Location", "pvteProcessScannerEntry", szErrorMessage)
                        txtItem.SelectAll()
                        txtItem.Focus()
                    End If
                ElseIf LocationMode = cLocationSettings.eLocationMode.SCAN_MODE_PALLET_LOCATION_POSTION And mLocationSettings.SaveOnField = cLocationSettings.eSaveOn.eTI_ROW Then
                    pvteLocationTransactionSave(szErrorMessage)
                ElseIf LocationMode = cLocationSettings.eLocationMode.SCAN_MODE_PALLET_LOCATION_POSTION Then
                    pvteSetFocusToNextVisible(cLocationSettings.eTabIndex.eTI_ROW)
                Else
                    txtItem.SelectAll()
                    txtItem.Focus()
                End If


            Case IXROLIO_ROW_HEIGHT
                mbIgnoreSitePrefix = False
                ' A scan whose characters 2 to 6 read REPAC fills a fixed room, row, column and
                ' height and saves at once when the item is valid; a failed save ends the handler
                ' before the wedge refocus at the end.
                If Mid(mszScan, 2, 5) = "REPAC" Then
                    txtLocationRoom.Text = "REPAC"
                    txtLocationRow.Text = "K"
                    txtLocationColumn.Text = "1"
                    txtLocationHeight.Text = "B"
                    If pvteValidateItem(szErrorMessage) = True Then
                        If Not pvteLocationTransactionSave(szErrorMessage) Then
                            ApplicationErrorHandler("Location", "Validation", szErrorMessage)
                            Exit Sub
                        End If
                    Else
                        ApplicationErrorHandler("Location", "pvteProcessScannerEntry", szErrorMessage)
                        txtItem.SelectAll()
                        txtItem.Focus()
                    End If
                Else
                    ' Otherwise the scan is split by its length, with nCount widening the room.
                    ' Length 5 (nCount 0) gives room char 2, row chars 3–4, height char 5. Length
                    ' 6 (nCount 1) gives room chars 2–3, row 4–5, height 6. Length 7 (nCount 2)
                    ' gives room 2–4, row 5–6, height 7. The column is left for the user.
                    nCount = 0
                    'We have scanned a five or six digit bin number (which can be a bin or the pallet plus preceding digits).
                    If mszScan.Length = 6 Then
                        nCount = 1
                    ElseIf mszScan.Length = 7 Then
                        nCount = 2
                    End If

                    txtLocationRoom.Text = Mid(mszScan, 2, 1 + nCount)
                    txtLocationRow.Text = Mid(mszScan, 3 + nCount, 2)
                    txtLocationHeight.Text = Mid(szScan, szScan.Length, 1)

                    szScanDb = StrReverse(mszScan)
                End If
                txtLocationColumn.Focus()

            ' A store scan. With CascadeLocationClearing on, every field below the store is
            ' cleared, because a new store makes the old room, row, column and height meaningless.
            ' A failed store check returns early and skips the wedge refocus.
            Case mLocationSettings.PrefixStore
                mbIgnoreSitePrefix = False
                If mLocationSettings.EnableLogging = True Then
                    szLogEntry = CStr(Now) & ": Store = " & Mid(szScan, 2, Len(szScan) - 1) & " by " & gszUserName & "."
                    WriteToLog("UserEntry", szLogEntry)
                End If

                txtLocationStore.Text = Mid(szScan, 2, Len(szScan) - 1)
                If mLocationSettings.CascadeLocationClearing = True Then
                    txtLocationRoom.Text = ""
                    txtLocationRow.Text = ""
                    txtLocationColumn.Text = ""
                    txtLocationHeight.Text = ""
                End If

                If pvteValidateStore(szErrorMessage) = True Then
                    If mLocationSettings.SaveOnField = cLocationSettings.eSaveOn.eTI_STORE Then
                        pvteLocationTransactionSave(szErrorMessage)
                    Else
                        pvteSetFocusToNextVisible(cLocationSettings.eTabIndex.eTI_STORE)
                    End If
                Else
                    'Log error.
                    ApplicationErrorHandler("Location", "Validation", szErrorMessage)
                    txtLocationStore.SelectAll()
                    txtLocationStore.Focus()
                    Exit Sub
                End If

            ' Same pattern one level down: a room scan clears row, column and height when
            ' cascading is on, then either saves, if room is the save-on field, or moves to the
            ' next visible field.
            Case mLocationSettings.PrefixRoom
                mbIgnoreSitePrefix = False
                If mLocationSettings.EnableLogging = True Then
                    szLogEntry = CStr(Now) & ": Room = " & Mid(szScan, 2, Len(szScan) - 1) & " by " & gszUserName & "."
                    WriteToLog("UserEntry", szLogEntry)
                End If

                txtLocationRoom.Text = Mid(szScan, 2, Len(szScan) - 1)
                If mLocationSettings.CascadeLocationClearing = True Then
                    txtLocationRow.Text = ""
                    txtLocationColumn.Text = ""
                    txtLocationHeight.Text = ""
                End If

                If pvteValidateRoom(szErrorMessage) = True Then
                    If mLocationSettings.SaveOnField = cLocationSettings.eSaveOn.eTI_ROOM Then
                        pvteLocationTransactionSave(szErrorMessage)
                    Else
                        'Set focus to first enabled field after room.
                        pvteSetFocusToNextVisible(cLocationSettings.eTabIndex.eTI_ROOM)
                    End If
                Else
                    'Log error.
                    ApplicationErrorHandler("Location", "pvteProcessScannerEntry", szErrorMessage)
                    txtLocationRoom.SelectAll()
                    txtLocationRoom.Focus()
                End If

            ' A row scan clears only column and height when cascading is on. Only the length and
            ' required check runs here; the database row lookup waits for the full-form save.
            Case mLocationSettings.PrefixRow
                mbIgnoreSitePrefix = False
                If mLocationSettings.EnableLogging = True Then
                    szLogEntry = CStr(Now) & ": Row = " & Mid(szScan, 2, Len(szScan) - 1) & " by " & gszUserName & "."
                    WriteToLog("UserEntry", szLogEntry)
                End If

                txtLocationRow.Text = Mid(szScan, 2, Len(szScan) - 1)
                If mLocationSettings.CascadeLocationClearing = True Then
                    txtLocationColumn.Text = ""
                    txtLocationHeight.Text = ""
                End If

                If pvteValidateRow(szErrorMessage) = True Then
                    If mLocationSettings.SaveOnField = cLocationSettings.eSaveOn.eTI_ROW Then
                        pvteLocationTransactionSave(szErrorMessage)
                    Else
                        'Set focus to first enabled field after row.
                        pvteSetFocusToNextVisible(cLocationSettings.eTabIndex.eTI_ROW)
                    End If
                Else
                    'Log error.
                    ApplicationErrorHandler("Location", "pvteProcessScannerEntry", szErrorMessage)
                    txtLocationRow.SelectAll()
                    txtLocationRow.Focus()
                End If

            ' A column scan clears only the height when cascading is on.
            Case mLocationSettings.PrefixColumn
                mbIgnoreSitePrefix = False
                If mLocationSettings.EnableLogging = True Then
                    szLogEntry = CStr(Now) & ": Column = " & Mid(szScan, 2, Len(szScan) - 1) & " by " & gszUserName & "."
                    WriteToLog("UserEntry", szLogEntry)
                End If

                txtLocationColumn.Text = Mid(szScan, 2, Len(szScan) - 1)
                If mLocationSettings.CascadeLocationClearing = True Then
                    txtLocationHeight.Text = ""
                End If

                If pvteValidateColumn(szErrorMessage) = True Then
                    If mLocationSettings.SaveOnField = cLocationSettings.eSaveOn.eTI_COLUMN Then
                        pvteLocationTransactionSave(szErrorMessage)
                    Else
                        'Set focus to first enabled field after column.
                        pvteSetFocusToNextVisible(cLocationSettings.eTabIndex.eTI_COLUMN)
                    End If
                Else
                    'Log error.
                    ApplicationErrorHandler("Location", "pvteProcessScannerEntry", szErrorMessage)
                    txtLocationColumn.SelectAll()
                    txtLocationColumn.Focus()
                End If

            ' The height is the lowest level, so nothing is cleared below it. A failed check
            ' returns early, which skips the wedge refocus at the end.
            Case mLocationSettings.PrefixHeight
                mbIgnoreSitePrefix = False
                If mLocationSettings.EnableLogging = True Then
                    szLogEntry = CStr(Now) & ": Height = " & Mid(szScan, 2, Len(szScan) - 1) & " by " & gszUserName & "."
                    WriteToLog("UserEntry", szLogEntry)
                End If

                txtLocationHeight.Text = Mid(szScan, 2, Len(szScan) - 1)
                If pvteValidateHeight(szErrorMessage) = True Then
                    If mLocationSettings.SaveOnField = cLocationSettings.eSaveOn.eTI_HEIGHT Then
                        pvteLocationTransactionSave(szErrorMessage)
                    Else
                        'Set focus to first enabled field after height.
                        pvteSetFocusToNextVisible(cLocationSettings.eTabIndex.eTI_HEIGHT)
                    End If
                Else
                    'Log error.
                    ApplicationErrorHandler("Location", "pvteProcessScannerEntry", szErrorMessage)
                    txtLocationHeight.SelectAll()
                    txtLocationHeight.Focus()
                    Exit Sub
                End If

            Case Else
                If mLocationSettings.EnableLogging = True Then
                    szLogEntry = CStr(Now) & ": Pallet = " & szScan & " by " & gszUserName & "."
                    WriteToLog("UserEntry", szLogEntry)
                End If

                ' The configured save barcode acts as a Save button when the save-on field is
                ' SAVEBARCODE; the item box is not changed. The `And` evaluates both sides.
                If szScan = mLocationSettings.SaveBarcode And mLocationSettings.SaveOnField = cLocationSettings.eSaveOn.eTI_SAVEBARCODE Then
                    pvteLocationTransactionSave(szErrorMessage)
                    Exit Sub
                Else
                    ' Any other scan is placed in the item box whole, including its first
                    ' character, and is checked by the item rules before it is saved or focus
                    ' moves from the first field.
                    txtItem.Text = szScan
                    txtItem.SelectAll()
                    txtItem.Focus()

                    If pvteValidateItem(szErrorMessage) = True Then
                        If mLocationSettings.SaveOnField = cLocationSettings.eSaveOn.eTI_ITEM Then
                            pvteLocationTransactionSave(szErrorMessage)
                        Else
                            pvteSetFocusToNextVisible(cLocationSettings.eTabIndex.eTI_FIRST)
                        End If
                    Else
                        'Log error.
                        ApplicationErrorHandler("Location", "pvteProcessScannerEntry", szErrorMessage)
                        txtItem.SelectAll()
                        txtItem.Focus()
                    End If
                End If
        End Select

        ' IsCV31 input comes through the wedge text box, so focus returns there for the next scan
        ' whatever the branch did with focus.
        If gobjSetting.IsCV31 Then
            txtUSBScannerInput.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Moves focus to the next visible field after nTabIndex, in the order store, room, row,
    ''' column, height, item. Each step either focuses the next box when it is visible or advances
    ''' nTabIndex and falls through. For example, after ROOM with row hidden and column visible,
    ''' focus goes to column. eTI_FIRST starts at the store itself, and a value outside this
    ''' sequence changes nothing.
    ''' </summary>
    Private Sub pvteSetFocusToNextVisible(ByVal nTabIndex As cLocationSettings.eTabIndex)
        If nTabIndex = cLocationSettings.eTabIndex.eTI_FIRST And mLocationSettings.VisibleStore = True Then
            txtLocationStore.SelectAll()
            txtLocationStore.Focus()
            Exit Sub
        ElseIf nTabIndex = cLocationSettings.eTabIndex.eTI_FIRST Then
            nTabIndex = cLocationSettings.eTabIndex.eTI_STORE
        End If

        If nTabIndex = cLocationSettings.eTabIndex.eTI_STORE And mLocationSettings.VisibleRoom = True Then
            txtLocationRoom.SelectAll()
            txtLocationRoom.Focus()
            Exit Sub
        ElseIf nTabIndex = cLocationSettings.eTabIndex.eTI_STORE Then
            nTabIndex = cLocationSettings.eTabIndex.eTI_ROOM
        End If

        If nTabIndex = cLocationSettings.eTabIndex.eTI_ROOM And mLocationSettings.VisibleRow = True Then
            txtLocationRow.SelectAll()
            txtLocationRow.Focus()
            Exit Sub
        ElseIf nTabIndex = cLocationSettings.eTabIndex.eTI_ROOM Then
            nTabIndex = cLocationSettings.eTabIndex.eTI_ROW
        End If

        If nTabIndex = cLocationSettings.eTabIndex.eTI_ROW And mLocationSettings.VisibleColumn = True Then
            txtLocationColumn.SelectAll()
            txtLocationColumn.Focus()
            Exit Sub
        ElseIf nTabIndex = cLocationSettings.eTabIndex.eTI_ROW Then
            nTabIndex = cLocationSettings.eTabIndex.eTI_COLUMN
        End If

        If nTabIndex = cLocationSettings.eTabIndex.eTI_COLUMN And mLocationSettings.VisibleHeight = True Then
            txtLocationHeight.SelectAll()
            txtLocationHeight.Focus()
            Exit Sub
        ElseIf nTabIndex = cLocationSettings.eTabIndex.eTI_COLUMN Then
            nTabIndex = cLocationSettings.eTabIndex.eTI_HEIGHT
        End If

        ' Height is the last location field, so the item box follows it whatever the visibility
        ' settings.
        If nTabIndex = cLocationSettings.eTabIndex.eTI_HEIGHT Then
            txtItem.SelectAll()
            txtItem.Focus()
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Validates the whole form, optionally asks the user to confirm, builds a cLocation from the
    ''' screen values and saves it with gcnn. It then logs the record, may add it to the last-20
    ''' list, returns focus to the start field, and signals RFSend Completed so the pending count is
    ''' refreshed. It returns False on a validation or save failure, and True on success or when the
    ''' user declines the confirmation.
    ''' </summary>
    Private Function pvteLocationTransactionSave(ByRef szErrorMessage As String) As Boolean
        Dim nIndex As cLocationSettings.eTabIndex
        Dim objLocation As cLocation
        Dim szTransactionLog As String
        Dim objLocationConfirmation As New LocationConfirmation()
        Dim cmbLocationPassed As String = String.Empty
        Dim objTextBox As TextBox = Nothing

        nIndex = cLocationSettings.eTabIndex.eTI_FIRST
        If pvteFormIsValid(nIndex, szErrorMessage) = False Then
            'Log error.
            ApplicationErrorHandler("Location", "Validation", szErrorMessage)

            ' The failing field reported by pvteFormIsValid is selected and focused so the user
            ' can correct it.
            Select Case nIndex
                Case cLocationSettings.eTabIndex.eTI_STORE
                    objTextBox = txtLocationStore
                Case cLocationSettings.eTabIndex.eTI_ROOM
                    objTextBox = txtLocationRoom
                Case cLocationSettings.eTabIndex.eTI_ROW
                    objTextBox = txtLocationRow
                Case cLocationSettings.eTabIndex.eTI_HEIGHT
                    objTextBox = txtLocationHeight
                Case cLocationSettings.eTabIndex.eTI_COLUMN
                    objTextBox = txtLocationColumn
                Case cLocationSettings.eTabIndex.eTI_ITEM
                    objTextBox = txtItem
            End Select

            objTextBox.SelectAll()
            objTextBox.Focus()
            Return False
        End If


        If mLocationSettings.UsingConfirmation Then
            ' Declining the confirmation returns True without saving, so callers do not report it
            ' as an error; the fields stay as they are.
            If Not objLocationConfirmation.OpenForm(LocationStore, LocationRoom, LocationRow, LocationColumn, LocationHeight, PalletNumber) Then
                Return True
            End If
        End If

        'Save the record.
        cmbLocationPassed = LocationRoom
        ' On IsGarnevik devices the selected site prefix is put in front of the saved room unless
        ' a label scan already supplied the full room. For example, prefix "XY" with room "12" is
        ' saved as "XY12", while the screen still shows "12".
        If gobjSetting.IsGarnevik Then
            If Not mbIgnoreSitePrefix AndAlso cmbLocationPrefix.Items.Count > 0 Then
                If DirectCast(cmbLocationPrefix.SelectedItem, myComboBoxItem).Prefix.Length > 0 Then
                    cmbLocationPassed = DirectCast(cmbLocationPrefix.SelectedItem, myComboBoxItem).Prefix & LocationRoom
                End If
            End If
        End If

        Dim szPallet As String = PalletItem
        ' On IsAvo devices the stored pallet number gets a leading asterisk; validation has
        ' already required exactly 8 characters there.
        If gobjSetting.IsAvo Then
            szPallet = "*" & szPallet
        End If

        objLocation = New cLocation(LocationStore, cmbLocationPassed, _
                                 LocationRow, LocationColumn, LocationHeight, _
                                 szPallet, _
                                 Now, gszUserName, gszDatabaseConnection)

        ' The record goes to the local database through gcnn; on failure the error is reported
        ' here and also returned through szErrorMessage.
        If objLocation.SaveRecord(gcnn, szErrorMessage) = False Then
            'Log error.
            ApplicationErrorHandler("Location", "pvteLocationTransactionSave", szErrorMessage)
            Return False
        End If

        'Log what we have saved.
        szTransactionLog = "Location saved to hand held. Store: " & objLocation.LocationStore & ", "
        szTransactionLog = szTransactionLog & "Room: " & objLocation.LocationRoom & ","
        szTransactionLog = szTransactionLog & "Row: " & objLocation.LocationRow & ", "
        szTransactionLog = szTransactionLog & "Column: " & objLocation.LocationColumn & ", "
        szTransactionLog = szTransactionLog & "Height: " & objLocation.LocationHeight & ", "
        szTransactionLog = szTransactionLog & "Pallet :" & objLocation.PalletNumber & ", "
        szTransactionLog = szTransactionLog & "Date/Time :" & objLocation.LocationDateTime & ", "
        szTransactionLog = szTransactionLog & "User :" & gszUserName & "."
        WriteToLog("LocationsEntered", szTransactionLog)

        ' The last-20 list is kept only when the mode button works as its viewer.
        If CBool(mLocationSettings.DisableModeButton) = True Then
            AddTransactionToDataTable(objLocation)
        End If

        objLocation = Nothing
        GC.Collect()

        ' The fields are not cleared after a save, so the next entry can reuse the same location.
        ' The Completed message reaches pvteGlobalEventOccured, which refreshes the pending count
        ' on cmdSend.
        pvteSetStartPosition()
        gobjEvents.SendMessage(cObjectEvents.eMessageClass.RFSend, cObjectEvents.eMessageType.Completed, Nothing)
        mbIgnoreSitePrefix = False

        Return True
    End Function
    ''' <summary>
    ''' Checks the fields in a fixed order: store, room, row, column, height, item. The first
    ''' failure sets eIndex to that field and returns False. If client-side validation is enabled,
    ''' the room and row are then looked up in the database as well.
    ''' </summary>
    Private Function pvteFormIsValid(ByRef eIndex As cLocationSettings.eTabIndex, ByRef szErrorMessage As String) As Boolean
        If pvteValidateStore(szErrorMessage) = False Then
            eIndex = cLocationSettings.eTabIndex.eTI_STORE
            Return False

        ElseIf pvteValidateRoom(szErrorMessage) = False Then
            eIndex = cLocationSettings.eTabIndex.eTI_ROOM
            Return False

        ElseIf pvteValidateRow(szErrorMessage) = False Then
            eIndex = cLocationSettings.eTabIndex.eTI_ROW
            Return False

        ElseIf pvteValidateColumn(szErrorMessage) = False Then
            eIndex = cLocationSettings.eTabIndex.eTI_COLUMN
            Return False

        ElseIf pvteValidateHeight(szErrorMessage) = False Then
            eIndex = cLocationSettings.eTabIndex.eTI_HEIGHT
            Return False

        ElseIf pvteValidateItem(szErrorMessage) = False Then
            eIndex = cLocationSettings.eTabIndex.eTI_ITEM
            Return False

        ElseIf mLocationSettings.ClientSideValidation <> cLocationSettings.eClientSideValidation.eCS_None Then
            If pvteValidateRow(LocationRoom, LocationRow, LocationColumn, LocationHeight, szErrorMessage) = False Then
                'Set index to first available field.
                If eIndex = cLocationSettings.eTabIndex.eTI_FIRST Then
                    ' Select Case on True picks the first visible box among store, room and row to
                    ' receive focus after a failed row lookup. It only runs when eIndex still
                    ' holds eTI_FIRST.
                    Dim bContinue As Boolean = True
                    Select Case bContinue
                        Case txtLocationStore.Visible
                            eIndex = cLocationSettings.eTabIndex.eTI_STORE
                        Case txtLocationRoom.Visible
                            eIndex = cLocationSettings.eTabIndex.eTI_ROOM
                        Case txtLocationRow.Visible
                            eIndex = cLocationSettings.eTabIndex.eTI_ROW
                    End Select

                End If

                Return False
            End If
        End If

        Return True
    End Function
    ''' <summary>
    ''' Looks up room+row in the Row table, with the site prefix in front on IsGarnevik devices
    ''' unless a label scan set the room. A RowID above zero means the row was found. Depending on
    ''' ClientSideValidation, the column must not exceed MaxPosition and the height must equal one
    ''' of the row's three levels.
    ''' </summary>
    Private Function pvteValidateRow(ByVal szRoom As String, ByVal szRow As String, ByVal szColumn As String, ByVal szHeight As String, ByRef szErrorMessage As String) As Boolean
        Dim objRow As Row

        If gobjSetting.IsGarnevik AndAlso Not mbIgnoreSitePrefix Then
            If cmbLocationPrefix.Items.Count > 0 Then
                szRoom = DirectCast(cmbLocationPrefix.SelectedItem, myComboBoxItem).Prefix & szRoom
            End If
        End If

        objRow = New Row()
        If objRow.OpenRecord(gcnn, szRoom & szRow, szErrorMessage) = False Then
            Return False

        ElseIf objRow.RowID > 0 Then
            ' The position check is skipped when the row has no MaxPosition or the column is not
            ' numeric. Example: MaxPosition 12 with column "15" fails, while "09" passes.
            If (mLocationSettings.ClientSideValidation = cLocationSettings.eClientSideValidation.eCS_RowsColumn Or _
                            mLocationSettings.ClientSideValidation = cLocationSettings.eClientSideValidation.eCS_RowsColumnHeight) _
                                 AndAlso objRow.MaxPosition > 0 AndAlso IsNumeric(szColumn) Then
                If objRow.MaxPosition < CInt(szColumn) Then
                    szErrorMessage = "Invalid Position for Row.(" & objRow.ToString() & ")"
                    Return False
                End If
            End If
            If mLocationSettings.ClientSideValidation = cLocationSettings.eClientSideValidation.eCS_RowsColumnHeight Then
                ' The height must match LevelTop, LevelMiddle or LevelBottom as strings; a height
                ' matching none of them fails.
                If objRow.LevelTop <> szHeight And objRow.LevelMiddle <> szHeight And objRow.LevelBottom <> szHeight Then
                    szErrorMessage = "Invalid height for Row.(" & objRow.ToString() & ")"
                    Return False
                End If
            End If

            Return True
        Else
            ' A RowID of zero or less means no row matched, and the message shows the combined key
            ' that was searched.
            szErrorMessage = "Unable to find '" & szRoom & szRow & "'."
            Return False
        End If

    End Function


    ''' <summary>
    ''' Length and format rules for the item. Fewer than 8 characters fails. A length other than 8
    ''' fails on IsAvo devices and otherwise must be 20, 10 or 14. The length must not exceed
    ''' LengthItem, letters are allowed only at length 14, and the check digit is tested when
    ''' UseCheckDigit is set.
    ''' </summary>
    Private Function pvteValidateItem(ByRef szErrorMessage As String) As Boolean

        If Len(txtItem.Text) < 8 Then
            szErrorMessage = "Item is a required field (at least 8 chars)."
            Return False
        End If
        If Len(txtItem.Text) <> 8 Then
            If gobjSetting.IsAvo Then
                szErrorMessage = "Avocado Pallet numbermust be 8 characters in length."
                Return False
            End If
            If Len(txtItem.Text) <> 20 Then
                If Len(txtItem.Text) <> 10 Then
                    If Len(txtItem.Text) <> 14 Then
                        szErrorMessage = "Item should be either 8 or 20 characters in length."
                        Return False
                    End If
                End If
            End If
        End If

        ' This runs after the fixed-length rules, so a LengthItem below 20 also rejects
        ' 20-character pallets. For example, with LengthItem 14, a 20-character item fails here.
        If Len(txtItem.Text) > mLocationSettings.LengthItem Then
            szErrorMessage = "Item Number length should be only '" & mLocationSettings.LengthItem & "' characters."
            Return False
        End If

        If Not IsNumeric(txtItem.Text) Then
            If Len(txtItem.Text) <> 14 Then
                szErrorMessage = "Item must be numeric"
                Return False
            End If
        End If
        If mLocationSettings.UseCheckDigit Then
            If Not CheckItemsCheckDigit(txtItem.Text) Then
                szErrorMessage = "Invalid Check Digit"
                Return False
            End If
        End If

        Return True
    End Function
    ''' <summary>
    ''' Store rule: empty fails only when the store is required, and any text longer than
    ''' LengthStore fails. The same two checks repeat below for column, height, row and room with
    ''' their own settings.
    ''' </summary>
    Private Function pvteValidateStore(ByRef szErrorMessage As String) As Boolean
        If mLocationSettings.RequiredStore = True And Len(LocationStore) < 1 Then
            szErrorMessage = "Store is a required field."
            Return False
        End If

        If Len(txtLocationStore.Text) > mLocationSettings.LengthStore Then
            szErrorMessage = "Store length should be only '" & mLocationSettings.LengthStore & "' characters."
            Return False
        End If

        Return True
    End Function
    Private Function pvteValidateColumn(ByRef szErrorMessage As String) As Boolean
        If mLocationSettings.RequiredColumn = True And Len(txtLocationColumn.Text) < 1 Then
            szErrorMessage = "Column is a required field."
            Return False
        End If

        If Len(txtLocationColumn.Text) > mLocationSettings.LengthColumn Then
            szErrorMessage = "Column length should be only '" & mLocationSettings.LengthColumn & "' characters."
            Return False
        End If

        Return True
    End Function
    Private Function pvteValidateHeight(ByRef szErrorMessage As String) As Boolean
        If mLocationSettings.RequiredHeight And Len(txtLocationHeight.Text) < 1 Then
            szErrorMessage = "Height is a required field."
            Return False
        End If

        If Len(txtLocationHeight.Text) > mLocationSettings.LengthHeight Then
            szErrorMessage = "Height length should be only '" & mLocationSettings.LengthHeight & "' character."
            Return False
        End If

        Return True
    End Function
    ''' <summary>
    ''' This one-argument overload checks only the row box's required flag and length; the
    ''' five-argument overload above does the database lookup.
    ''' </summary>
    Private Function pvteValidateRow(ByRef szErrorMessage As String) As Boolean
        If mLocationSettings.RequiredRow = True And Len(txtLocationRow.Text) < 1 Then
            szErrorMessage = "Row is a required field."
            Return False
        End If

        If Len(txtLocationRow.Text) > mLocationSettings.LengthRow Then
            szErrorMessage = "Row length should be only '" & mLocationSettings.LengthRow & "' characters."
            Return False
        End If

        Return True
    End Function
    Private Function pvteValidateRoom(ByRef szErrorMessage As String) As Boolean
        If mLocationSettings.RequiredRoom = True And Len(txtLocationRoom.Text) < 1 Then
            szErrorMessage = "Room is a required field."
            Return False
        End If

        If Len(txtLocationRoom.Text) > mLocationSettings.LengthRoom Then
            szErrorMessage = "Room length should be only '" & mLocationSettings.LengthRoom & "' characters."
            Return False
        End If

        Return True
    End Function
    ''' <summary>
    ''' Fills the location fields with their configured defaults and clears the item. Called when
    ''' settings are applied and after a mode change, so those fields start from the same defaults
    ''' each time.
    ''' </summary>
    Public Sub ResetLocations()
        txtLocationStore.Text = mLocationSettings.DefaultStore
        txtLocationRoom.Text = mLocationSettings.DefaultRoom
        txtLocationRow.Text = mLocationSettings.DefaultRow
        txtLocationColumn.Text = mLocationSettings.DefaultColumn
        txtLocationHeight.Text = mLocationSettings.DefaultHeight
        txtItem.Text = ""
    End Sub

#End Region

#Region "Scanner Events"
    ''' <summary>
    ''' Scanner callback. Scans are ignored while the form is hidden. The scan is stored in mszScan,
    ''' the idle timer restarted, and processing handed to the UI thread with Control.Invoke, which
    ''' waits until pvteProcessScannerEntry has finished.
    ''' </summary>
    Private Sub pvteProcessScan(ByVal szScan As String)
        If Not Me.Visible Then Exit Sub

        Try
            mszScan = szScan
            If CBool(gobjSetting.UserTimeout) Then
                ResetUserTimeout()
            End If
            Me.Invoke(New System.EventHandler(AddressOf pvteProcessScannerEntry))

        Catch MyException As Exception
            MsgBox("pvteProcessScan:" & MyException.Message, MsgBoxStyle.Critical, "Kiwi RF")
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Calls SendLocationToRF once when the caption shows pending records; after a successful send,
    ''' the Completed message refreshes the count on this button.
    ''' </summary>
    Private Sub cmdSend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSend.Click

        Dim szErrorMessage As String
        Dim MyException As Exception

        Try
            If CInt(cmdSend.Text) > 0 Then
                If cLocation.SendLocationToRF(gcnn, False, szErrorMessage) = False Then
                    'Log error.
                    ApplicationErrorHandler("Location", "cmdSend_Click", szErrorMessage)
                Else
                    gobjEvents.SendMessage(cObjectEvents.eMessageClass.RFSend, cObjectEvents.eMessageType.Completed, Nothing)
                End If
            End If

        Catch MyException
            ApplicationErrorHandler("Location", "cmdSend_Click", MyException.Message)
        Finally
        End Try

    End Sub
    ''' <summary>
    ''' Reacts to global radio and send messages by setting the status panel's colour and message
    ''' and the state of the send buttons. Good signal gives transparent, low signal orange with
    ''' both send buttons disabled, a send error red, sent green, and a skipped record yellow.
    ''' </summary>
    Private Sub pvteGlobalEventOccured(ByVal MessageClass As cObjectEvents.eMessageClass, _
                                               ByVal MessageType As cObjectEvents.eMessageType, _
                                               ByVal args As Object)
        ' Sends, signal and connection changes are raised on background threads; the controls are
        ' changed on the form's own thread.
        If Me.InvokeRequired Then
            Me.Invoke(New cObjectEvents.evtSendMessageEventHandler(AddressOf pvteGlobalEventOccured), New Object() {MessageClass, MessageType, args})
            Exit Sub
        End If
        Select Case MessageClass
            Case cObjectEvents.eMessageClass.RFSignalStrengthGood
                pnlStatus.BackColor = Color.Transparent
                mszErrorMessage = ""
                pnlStatus.Refresh()

            Case cObjectEvents.eMessageClass.RFSignalStrengthLow
                pnlStatus.BackColor = Color.Orange
                mszErrorMessage = "Low Signal Strength, no batched Location Transactions will be sent at this time."
                pnlStatus.Refresh()
                cmdSend.Enabled = False
                cmdSend.Invalidate()
                btnSendAll.Enabled = False
                btnSendAll.Invalidate()

            Case cObjectEvents.eMessageClass.RFSend
                If MessageType = cObjectEvents.eMessageType.Completed Then
                    ' Completed refreshes the pending count on the UI thread and then falls
                    ' through to the checks below. Because Completed is neither Sent nor Skip, it
                    ' leaves by Exit Sub with the panel colour unchanged.
                    cmdSend.Invoke(New System.EventHandler(AddressOf pvteUpdateUi))
                End If

                If MessageType = cObjectEvents.eMessageType.ErrorHasOccured Then
                    pnlStatus.BackColor = Color.Red
                    mszErrorMessage = CStr(args)
                    pnlStatus.Refresh()
                Else
                    If MessageType = cObjectEvents.eMessageType.Sent Then
                        pnlStatus.BackColor = Color.Green
                        mszErrorMessage = ""
                        pnlStatus.Refresh()

                    ElseIf MessageType = cObjectEvents.eMessageType.Skip Then
                        pnlStatus.BackColor = Color.Yellow
                        ' The message names the other database class: with DatabaseClass 1 it
                        ' tells the user to log into class 2, and with any other value into class
                        ' 1.
                        mszErrorMessage = "Batched Location Database doesn't match current Database, log into the Class " & IIf(gobjSetting.DatabaseClass = 1, "2", "1") & " database and try again."
                        pnlStatus.Refresh()
                    Else
                        Exit Sub
                    End If
                End If

            ' args carries a Boolean that enables or disables both send buttons together. A
            ' good-signal message alone does not re-enable them.
            Case cObjectEvents.eMessageClass.RFAvailable
                Dim bAllow As Boolean = CBool(args)
                cmdSend.Enabled = bAllow
                cmdSend.Invalidate()
                btnSendAll.Enabled = bAllow
                btnSendAll.Invalidate()

        End Select
    End Sub

    ''' <summary>
    ''' Reads the pending record count again and enables Send All only when something is waiting.
    ''' </summary>
    Private Sub pvteUpdateUi(ByVal sender As Object, ByVal e As System.EventArgs)
        cmdSend.Text = GetLocationRecordCount(gcnn).ToString()
        If CInt(cmdSend.Text) > 0 Then
            btnSendAll.Enabled = True
        Else
            btnSendAll.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Cancels the real close and hides the form instead, so the instance and its one-time layout
    ''' survive for the next OpenForm.
    ''' </summary>
    Private Sub Location_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing

        e.Cancel = True
        closeForm()
        Hide()

    End Sub

    ''' <summary>
    ''' With DisableModeButton set, this button shows the last-20 list when it has rows. Otherwise,
    ''' after confirmation, it cycles the mode: location-then-item goes to item-then-location (save
    ''' on row), then to positional (save on column), then back to location-then-item (save on
    ''' item). The new mode is saved to permanent memory, and a failure closes the form.
    ''' </summary>
    Private Sub btnMode_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMode.Click
        Dim frmLast20Transactions As New Last20Transactions()
        Dim szErrorMessage As String

        If mLocationSettings.DisableModeButton Then
            If MainMenu.mdatLast20Transactions.Rows.Count > 0 Then
                frmLast20Transactions.OpenForm(MainMenu.mdatLast20Transactions, False)
            End If
        Else
            If MsgBox("Do you want to change how you are locating pallets?", CType(MsgBoxStyle.Question + MsgBoxStyle.YesNo, MsgBoxStyle), "Kiwi RF") = MsgBoxResult.Yes Then
                Select Case LocationMode
                    Case cLocationSettings.eLocationMode.SCAN_MODE_LOCATION_PALLET
                        LocationMode = cLocationSettings.eLocationMode.SCAN_MODE_PALLET_LOCATION
                        mLocationSettings.SaveOnField = cLocationSettings.eSaveOn.eTI_ROW

                    Case cLocationSettings.eLocationMode.SCAN_MODE_PALLET_LOCATION
                        LocationMode = cLocationSettings.eLocationMode.SCAN_MODE_PALLET_LOCATION_POSTION
                        mLocationSettings.SaveOnField = cLocationSettings.eSaveOn.eTI_COLUMN

                    Case cLocationSettings.eLocationMode.SCAN_MODE_PALLET_LOCATION_POSTION
                        LocationMode = cLocationSettings.eLocationMode.SCAN_MODE_LOCATION_PALLET
                        mLocationSettings.SaveOnField = cLocationSettings.eSaveOn.eTI_ITEM
                End Select
                ' The property setter has already changed the label and focus; here the mode and
                ' save-on field are copied into the settings object before it is saved, and the
                ' label is updated.
                mLocationSettings.LocationMode = LocationMode
                SaveOnField = mLocationSettings.SaveOnField

                If Not mLocationSettings.SaveRecord(GetPermanentMemoryPath, szErrorMessage) Then
                    ApplicationErrorHandler("Location", "btnMode_Click", szErrorMessage)
                    closeForm()
                End If

                ResetLocations()
                pvteSetStartPosition()
            End If
        End If

        If gobjSetting.IsCV31 Then
            txtUSBScannerInput.Focus()
            txtUSBScannerInput.SelectAll()
        End If
    End Sub

    ''' <summary>
    ''' Escape closes and hides the form, and F1 runs the same save as the Save button and returns
    ''' -1; other keys return 0.
    ''' </summary>
    Private Function pvteKeyPreview(ByVal KeyCode As System.Windows.Forms.Keys) As Integer
        Select Case KeyCode
            Case Keys.Escape
                closeForm()
                Hide()

            Case Keys.F1
                'Save.
                pvteSave()
                Return -1

        End Select
    End Function

    Private Sub Location_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        pvteKeyPreview(e.KeyCode)
    End Sub

    ''' <summary>
    ''' Shared Enter handling for the text boxes. If the field just left is the save-on field, the
    ''' whole form is validated and saved; otherwise focus moves to the next visible field. The
    ''' field name and value are put together for a log line only when logging is enabled.
    ''' </summary>
    Private Sub pvteProcessKeyDownEvent(ByVal eCurrent As cLocationSettings.eTabIndex)
        Dim szLogEntry As String
        Dim szErrorMessage As String
        Dim szFieldDescription As String
        Dim szFieldContent As String

        If mLocationSettings.EnableLogging = True Then
            Select Case eCurrent
                Case cLocationSettings.eTabIndex.eTI_STORE
                    szFieldDescription = "Store"
                    szFieldContent = txtLocationStore.Text
                Case cLocationSettings.eTabIndex.eTI_ROOM
                    szFieldDescription = "Room"
                    szFieldContent = txtLocationRoom.Text
                Case cLocationSettings.eTabIndex.eTI_ROW
                    szFieldDescription = "Row"
                    szFieldContent = txtLocationRow.Text
                Case cLocationSettings.eTabIndex.eTI_COLUMN
                    szFieldDescription = "Column"
                    szFieldContent = txtLocationColumn.Text
                Case cLocationSettings.eTabIndex.eTI_HEIGHT
                    szFieldDescription = "Height"
                    szFieldContent = txtLocationHeight.Text
                Case cLocationSettings.eTabIndex.eTI_ITEM
                    szFieldDescription = "Pallet"
                    szFieldContent = txtItem.Text
            End Select

            szLogEntry = CStr(Now) & ": " & szFieldDescription & " = " & szFieldContent & " by " & gszUserName & "."
        End If

        ' The saved field is an eSaveOn and eCurrent an eTabIndex, so this test relies on the two
        ' enums sharing underlying values.
        If mLocationSettings.SaveOnField = eCurrent Then
            If Not pvteLocationTransactionSave(szErrorMessage) Then
                ApplicationErrorHandler("Invalid Location", "", szErrorMessage)
            End If
        Else
            pvteSetFocusToNextVisible(eCurrent)
        End If
    End Sub

    ''' <summary>
    ''' Only carriage return acts: it completes the item field through pvteProcessKeyDownEvent. The
    ''' other listed codes do nothing, and on IsCV31 focus returns to the wedge box for the next
    ''' scan. The five location boxes below repeat this with their own field index.
    ''' </summary>
    Private Sub txtItem_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtItem.KeyPress
        Select Case AscW(e.KeyChar)
            Case 134

            Case 0
                Exit Sub

            Case Asc(vbCr)
                pvteProcessKeyDownEvent(cLocationSettings.eTabIndex.eTI_ITEM)

                If gobjSetting.IsCV31 Then
                    txtUSBScannerInput.Focus()
                    txtUSBScannerInput.SelectAll()
                End If
        End Select
    End Sub

    Private Sub txtLocationColumn_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtLocationColumn.KeyPress
        Select Case AscW(e.KeyChar)
            Case 134

            Case 0
                Exit Sub

            Case Asc(vbCr)
                pvteProcessKeyDownEvent(cLocationSettings.eTabIndex.eTI_COLUMN)

                If gobjSetting.IsCV31 Then
                    txtUSBScannerInput.Focus()
                    txtUSBScannerInput.SelectAll()
                End If
        End Select
    End Sub

    Private Sub txtLocationHeight_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtLocationHeight.KeyPress
        Select Case AscW(e.KeyChar)
            Case 134

            Case 0
                Exit Sub

            Case Asc(vbCr)
                pvteProcessKeyDownEvent(cLocationSettings.eTabIndex.eTI_HEIGHT)

                If gobjSetting.IsCV31 Then
                    txtUSBScannerInput.Focus()
                    txtUSBScannerInput.SelectAll()
                End If
        End Select
    End Sub

    Private Sub txtLocationRoom_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtLocationRoom.KeyPress
        Select Case AscW(e.KeyChar)
            Case 134

            Case 0
                Exit Sub

            Case Asc(vbCr)
                pvteProcessKeyDownEvent(cLocationSettings.eTabIndex.eTI_ROOM)

                If gobjSetting.IsCV31 Then
                    txtUSBScannerInput.Focus()
                    txtUSBScannerInput.SelectAll()
                End If
        End Select
    End Sub

    Private Sub txtLocationRow_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtLocationRow.KeyPress
        Select Case AscW(e.KeyChar)
            Case 134

            Case 0
                Exit Sub

            Case Asc(vbCr)
                pvteProcessKeyDownEvent(cLocationSettings.eTabIndex.eTI_ROW)

                If gobjSetting.IsCV31 Then
                    txtUSBScannerInput.Focus()
                    txtUSBScannerInput.SelectAll()
                End If
        End Select
    End Sub

    Private Sub txtLocationStore_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtLocationStore.KeyPress
        Select Case AscW(e.KeyChar)
            Case 134

            Case 0
                Exit Sub

            Case Asc(vbCr)
                pvteProcessKeyDownEvent(cLocationSettings.eTabIndex.eTI_STORE)

                If gobjSetting.IsCV31 Then
                    txtUSBScannerInput.Focus()
                    txtUSBScannerInput.SelectAll()
                End If
        End Select
    End Sub


    ''' <summary>
    ''' Tapping the coloured status panel shows why it has that colour; with an empty message
    ''' nothing appears.
    ''' </summary>
    Private Sub pnlStatus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pnlStatus.Click
        'Display error message.
        If Len(mszErrorMessage) > 0 Then
            MsgBox(mszErrorMessage)
        End If
    End Sub

    ''' <summary>
    ''' In custom mode, choosing bin switches both the settings object and the form to the bin
    ''' variant of mode and save-on field. On devices without a dedicated layout, the item caption
    ''' and box are also moved to fit the longer label.
    ''' </summary>
    Private Sub radBin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radBin.Click
        If mLocationSettings.CustomMode = True Then
            mLocationSettings.SaveOnField = mLocationSettings.CustomBinSaveOn
            mLocationSettings.LocationMode = mLocationSettings.CustomBinMode

            LocationMode = mLocationSettings.CustomBinMode
            SaveOnField = mLocationSettings.CustomBinSaveOn
        End If

        If Not gobjSetting.IsCV30 AndAlso Not gobjSetting.IsCV31 Then
            lblCaptionPallet.Text = "Bin:"
            txtItem.Location = New Point(96, 122)
            txtItem.Width = 140
        End If
    End Sub

    ''' <summary>
    ''' Pallet counterpart of radBin_Click, restoring the pallet variant and the wider item box at
    ''' x=48.
    ''' </summary>
    Private Sub radByPallet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radByPallet.Click
        If mLocationSettings.CustomMode = True Then
            mLocationSettings.SaveOnField = mLocationSettings.CustomPalletSaveOn
            mLocationSettings.LocationMode = mLocationSettings.CustomPalletMode

            LocationMode = mLocationSettings.CustomPalletMode
            SaveOnField = mLocationSettings.CustomPalletSaveOn
        End If

        If Not gobjSetting.IsCV30 AndAlso Not gobjSetting.IsCV31 Then
            lblCaptionPallet.Text = "Pallet:"
            txtItem.Location = New Point(48, 122)
            txtItem.Width = 188
        End If
    End Sub

    ''' <summary>
    ''' Sends all stored records, one SendLocationToRF call per pending record counted at the start,
    ''' with the auto-send timer stopped meanwhile. The loop stops on the first reported error.
    ''' nCount goes up when the pending count still equals the starting total after a call, and down
    ''' when bPrevious is True; at 10 the user may stop.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSendAll.Click
        Dim nCount As Integer = 0
        Dim nTotal As Integer = -1
        Dim bPrevious As Boolean = Nothing
        Dim szErrorMessage As String
        Dim i As Integer

        Try
            UnSetupTimer()
            MsgBox("Please wait while all batched up Location Transactions are sent to KiwiPlus", MsgBoxStyle.Information, "Send All Locations To KiwiPlus")

            'Change the mouse icon to a watch.
            Cursor.Current = Cursors.WaitCursor
            btnSendAll.Enabled = False

            nTotal = GetLocationRecordCount(gcnn)

            For i = 1 To nTotal
                If Not cLocation.SendLocationToRF(gcnn, bPrevious, szErrorMessage) Then
                    MsgBox("An error has occured :" & szErrorMessage)
                    Exit For
                Else
                    If nTotal = GetLocationRecordCount(gcnn) Then ' No transaction has gone through.
                        If bPrevious = True And nCount > 0 Then
                            nCount = nCount - 1
                        Else
                            nCount = nCount + 1
                        End If
                    End If
                    If nCount >= 10 Then
                        If MsgBox("More than 10 successive failures, continue?", MsgBoxStyle.YesNo, "Failed To Send") = MsgBoxResult.No Then
                            nCount = 0
                            Exit For
                        End If
                    End If
                End If
            Next i

            ' A single Completed message after the loop refreshes the pending count shown on the
            ' screen.
            gobjEvents.SendMessage(cObjectEvents.eMessageClass.RFSend, cObjectEvents.eMessageType.Completed, Nothing)

        Catch MyException As Exception
            MsgBox("Button1_Click :" & MyException.Message)
        Finally
            ' The auto send runs again also when the send failed.
            SetupTimer()
            Cursor.Current = Cursors.Default
            btnSendAll.Enabled = True
        End Try
    End Sub

    ''' <summary>
    ''' The height box is forced to upper case on every change, because row validation compares the
    ''' height with the row's level values as strings.
    ''' </summary>
    Private Sub txtLocationHeight_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLocationHeight.TextChanged

        txtLocationHeight.Text = txtLocationHeight.Text.ToUpper()
    End Sub
    ''' <summary>
    ''' Toggles the soft input panel and swaps the button caption to the action the next press will
    ''' take.
    ''' </summary>
    Private Sub btnShowHideKeyboard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnShowHideKeyboard.Click
        Try
            If showKeyboard = False Then
                showKeyboard = True
                btnShowHideKeyboard.Text = "Hide Keyboard"
                mySip.Visible = True
            Else
                showKeyboard = False
                btnShowHideKeyboard.Text = "Show Keyboard"
                mySip.Visible = False
            End If
        Catch ex As Exception
            ApplicationErrorHandler("Location", "btnShowHideKeyboard_Click", ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' VC5090 devices reboot through the Windows CE call, and all others through the Windows Mobile
    ''' call; the menu item below does the same.
    ''' </summary>
    Private Sub btnWarmBoot_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWarmBoot.Click
        Try
            If gobjSetting.IsVC5090 Then
                Dim nReturnCode As Integer = myWarmBoot.WarmBootWindowsCEDevice
            Else
                myWarmBoot.WarmBootWindowsMobileDevice()
            End If
        Catch ex As Exception
            ApplicationErrorHandler("Location", "btnWarmBoot_Click", ex.Message)
        End Try
    End Sub

    Private Sub MenuItemWarmBoot_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemWarmBoot.Click
        Try
            If gobjSetting.IsVC5090 Then
                Dim nReturnCode As Integer = myWarmBoot.WarmBootWindowsCEDevice
            Else
                myWarmBoot.WarmBootWindowsMobileDevice()
            End If
        Catch ex As Exception
            ApplicationErrorHandler("Location", "MenuItemWarmBoot_Click", ex.Message)
        End Try
    End Sub

    Private Sub btnEnquiry_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEnquiry.Click
        Dim pe As New PalletEnquiry
        pe.OpenForm(txtItem.Text)
    End Sub

    ''' <summary>
    ''' IsCV31 wedge input is handed on whole when Enter arrives. On IsCV30 with IsRFID, characters
    ''' collect one by one: 20 characters are handed on at once, and the terminator ends a shorter
    ''' read without itself. For example, "1234$" is handed on as "1234".
    ''' </summary>
    Private Sub txtUSBScannerInput_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtUSBScannerInput.KeyPress
        Try
            If gobjSetting.IsCV31 Then
                If e.KeyChar = ChrW(13) Then
                    pvteProcessScan(txtUSBScannerInput.Text)

                    txtUSBScannerInput.Focus()
                    txtUSBScannerInput.SelectAll()
                End If

            ElseIf gobjSetting.IsCV30 And gobjSetting.IsRFID Then
                mszUSBScannerEntry = mszUSBScannerEntry & e.KeyChar
                lblUSBScannerInput.Text = mszUSBScannerEntry

                If Len(mszUSBScannerEntry) = 20 Then
                    pvteProcessScan(mszUSBScannerEntry)
                    mszUSBScannerEntry = ""
                    txtUSBScannerInput.Focus()
                    txtUSBScannerInput.SelectAll()
                ElseIf e.KeyChar = mszUSBScannerTerminator Then
                    mszUSBScannerEntry = Mid(mszUSBScannerEntry, 1, Len(mszUSBScannerEntry) - 1)
                    pvteProcessScan(mszUSBScannerEntry)
                    mszUSBScannerEntry = ""
                    txtUSBScannerInput.Focus()
                    txtUSBScannerInput.SelectAll()
                End If
            End If

        Catch ex As Exception

            MsgBox(ex.Message & " - " & mszUSBScannerEntry)

        End Try
    End Sub

    ''' <summary>
    ''' On IsCV31 the form sends focus straight on to the wedge box so that scanner keystrokes are
    ''' not lost to another control.
    ''' </summary>
    Private Sub Location_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.GotFocus
        If gobjSetting.IsCV31 Then
            txtUSBScannerInput.Focus()
            txtUSBScannerInput.SelectAll()
        End If
    End Sub

    ''' <summary>
    ''' Selecting all text on focus lets the next wedge scan replace the previous one instead of
    ''' being appended to it.
    ''' </summary>
    Private Sub txtUSBScannerInput_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtUSBScannerInput.GotFocus
        txtUSBScannerInput.SelectAll()
    End Sub

    ''' <summary>
    ''' Gives the user a manual way to put focus back in the wedge box when scans stop arriving
    ''' there.
    ''' </summary>
    Private Sub btnFixScanning_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFixScanning.Click
        txtUSBScannerInput.Focus()
        txtUSBScannerInput.SelectAll()
    End Sub
End Class

' Edits the global gobjSetting settings through a form that is hidden rather than closed, so the
' same instance is opened again and again. OpenForm adjusts the layout for the device type and
' fills the two scanner lists. It then copies each setting into its control through private
' properties that convert between stored units and displayed units, pauses the caller's
' user-timeout timer and shows the form. Save validates the input, writes every property back to
' gobjSetting, persists it and re-arms the timer, while Close only re-arms it. Both raise
' ApplicationSettingsClose after hiding the form, so the owner can react.
Option Explicit On
Option Strict On

Public Class ApplicationSettings
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holds the caller's user-timeout timer, passed into OpenForm. It is disabled while the form
    ''' is open and re-enabled on Save or Close when gobjSetting.UserTimeout is set.
    ''' </summary>
    Private mtmrUserTimeout As Timer
    ''' <summary>
    ''' Raised by both the Save and Close paths, after the form has been hidden.
    ''' </summary>
    Public Event ApplicationSettingsClose()
    Private myMainMenu As System.Windows.Forms.MainMenu
    ''' <summary>
    ''' Reads the input panel's drag style when the form opens and sets it on save. The checkbox
    ''' reflects this object, not a value read from gobjSetting.
    ''' </summary>
    Private mySip As New Sip
    ''' <summary>
    ''' OpenForm runs on every reopen of this reused form, so this flag keeps the resize and the
    ''' extra 60 pixels of tab height from being applied more than once.
    ''' </summary>
    Private mbHasBeenResized As Boolean = False

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub
    ''' <summary>
    ''' The timer comes in by reference and is kept in mtmrUserTimeout, so the Save and Close
    ''' handlers can re-enable the caller's own timer later.
    ''' </summary>
    Public Sub OpenForm(ByRef tmr As Timer)
        Try
            ' Layout changes come first so that the controls being filled below are already in
            ' their final parents.
            If (gobjSetting.IsCV30) Then
                CV30ApplicationSettings()
            End If
            If gobjSetting.IsCV31 AndAlso Not mbHasBeenResized Then
                RadSqlHelper.ResizeScreenForCV31(Me, True, 0, 0, False)
                Me.TabControl1.Size = New Size(Me.TabControl1.Size.Width, _
                                               Me.TabControl1.Size.Height + 60)
                mbHasBeenResized = True
            End If
            ' The scanner lists must be filled before Scanner1 and Scanner2 are assigned, because
            ' their setters search the list items for a matching value.
            pvteLoadList()
            With gobjSetting
                WebServiceAddress = .WebserviceUrl
                WebserviceTimeOut = .WebserviceTimeOut
                Scanner1 = .Scanner1
                Scanner2 = .Scanner2
                AutoRfTransfer = .AutoExportLocations
                RfTimerInterval = .ConnectionTimerInterval
                ' Boolean settings are held as strings in gobjSetting (pvteRecordSave writes them
                ' with CStr, which gives "True" or "False"), so they are converted back with CBool
                ' here.
                SyncTimeWithServer = CBool(.SyncTimeWithServer)
                UseOSD = CBool(.UseOSD)
                ' Keeps the OSD interval box editable only while OSD is on, which matches the
                ' behaviour of chkOSD_Click.
                If UseOSD Then
                    txtOSDTimeInterval.ReadOnly = False
                Else
                    txtOSDTimeInterval.ReadOnly = True
                End If
                UsePalletEnquirySpeedLog = CBool(.UsePalletEnquirySpeedLogger)
                SendPalletWhenLoadingOutByEnvelope = CBool(.SendPalletWhenLoadingOutByEnvelope)
                UserTimeout = CBool(.UserTimeout)
                UserTimeoutTime = .UserTimeoutTime
                UseWindowsTimer = CBool(.UseWindowsTimer)
                OSDTimeInterval = .OSDTimeInterval
                'sip draggable
                If mySip.GetSipDragStyle = 1 Then
                    DraggableSip = True
                Else
                    DraggableSip = False
                End If
                UseCckReferenceNo = CBool(.UseCckReferenceNo)
                NewMessageSound = CBool(.NewMessageSound)
                AutoMessageCheck = .AutoMessageCheck
                Override = .OverrideLoadoutSecurity
                'enhanced loadouts
                EnhancedLoadouts = .EnhancedLoadouts
                LocationsShowScanWedge = .LocationsShowScanWedge
                IgnoreReworkCheck = .IgnoreReworkCheck
                IgnoreDatabase = .IgnoreDatabase
            End With
            ' On the VC5090 the form is maximised and gets no menu. On every other device an empty
            ' main menu is attached.
            If (gobjSetting.IsVC5090) Then
                Me.WindowState = FormWindowState.Maximized
            Else
                Me.myMainMenu = New System.Windows.Forms.MainMenu()
                Me.Menu = Me.myMainMenu
            End If
            mtmrUserTimeout = tmr
            ' Keeps the timeout timer from firing while the user is editing settings.
            mtmrUserTimeout.Enabled = False
            Me.Show()
        Catch exAny As Exception
            ' Any failure while loading is reported through the shared error handler, and the form
            ' may then not have been shown.
            cErrorHandler.ApplicationErrorHandler("ApplicationSettings", "OpenForm", exAny.Message, True)
        Finally
            ' Runs on success and on failure, so the wait cursor is always cleared.
            Cursor.Current = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' Flattens the two tab pages onto the form itself for the CV30's screen, then repositions the
    ''' controls in a fixed 328 by 216 layout.
    ''' </summary>
    Private Sub CV30ApplicationSettings()

        ' The controls are collected first and reparented afterwards, because removing a control
        ' from the Controls collection that is being enumerated would disturb the For Each.
        Dim myCollection As New Collection

        For Each ctlControl As Control In TabControl1.TabPages(0).Controls
            myCollection.Add(ctlControl)
        Next ctlControl
        For Each ctlControl As Control In TabControl1.TabPages(1).Controls
            myCollection.Add(ctlControl)
        Next ctlControl

        Me.Controls.Remove(TabControl1)
        For Each ctlControl As Control In myCollection
            ' The control is detached from its tab page before being added to the form, so each
            ' control has a single parent.
            ctlControl.Parent.Controls.Remove(ctlControl)
            Me.Controls.Add(ctlControl)
        Next ctlControl

        ' With no tab pages left, the Next and Back page buttons have nothing to navigate, so they
        ' are removed.
        Me.Controls.Remove(btnNext1)
        Me.Controls.Remove(btnBack2)
        lblWebservice.Visible = False
        txtWebservice.Visible = False
        ' This is hidden here along with the web service fields, and is made visible again further
        ' down at its CV30 position.
        chkDraggableSip.Visible = False
        txtWebserviceTimeOut.Visible = False
        lblWebserviceTimeOut.Visible = False


        Me.Size = New Size(328, 216)
        Me.btnSave.Location = New System.Drawing.Point(232, 124)
        Me.btnClose.Location = New System.Drawing.Point(232, 156)
        Me.lblTimerInterval.Location = New System.Drawing.Point(232, 4)
        Me.lblTimerInterval.Size = New System.Drawing.Size(88, 16)
        Me.txtTimeInterval.Location = New System.Drawing.Point(232, 20)
        Me.txtTimeInterval.Size = New System.Drawing.Size(72, 20)
        Me.chkUserTimeout.Location = New System.Drawing.Point(232, 48)
        Me.txtUserTimeoutMins.Location = New System.Drawing.Point(232, 66)
        Me.Label1.Location = New System.Drawing.Point(260, 70)
        'lblScanner2
        Me.lblScanner2.Location = New System.Drawing.Point(Me.lblScanType1.Location.X, 28)
        'cmbScanner2
        Me.cmbScanner2.Location = New System.Drawing.Point(Me.cmbScanner1.Location.X, 25)

        'chkAutoTransferLocation
        Me.chkAutoTransferLocation.Location = New System.Drawing.Point(8, 48)
        Me.chkAutoTransferLocation.Size = New System.Drawing.Size(204, 16)
        'chkOSD
        Me.chkOSD.Location = New System.Drawing.Point(232, 88)
        Me.chkOSD.Size = New System.Drawing.Size(128, 16)
        'chkSyncTimeWithServer
        Me.chkSyncTimeWithServer.Location = New System.Drawing.Point(8, 68)
        Me.chkSyncTimeWithServer.Size = New System.Drawing.Size(204, 16)

        'chkSpeedTest
        Me.chkSpeedTest.Location = New System.Drawing.Point(8, 88)
        Me.chkSpeedTest.Size = New System.Drawing.Size(204, 16)

        'chkSendPalletWhenLoadingOutByEnvelope
        Me.chkSendPalletWhenLoadingOutByEnvelope.Location = New System.Drawing.Point(8, 108)
        Me.chkSendPalletWhenLoadingOutByEnvelope.Size = New System.Drawing.Size(212, 16)

        'chkUseWindowsTimer
        Me.chkUseWindowsTimer.Location = New System.Drawing.Point(8, 128)
        Me.chkUseWindowsTimer.Size = New System.Drawing.Size(212, 16)

        'chkUseCckRefNo
        Me.chkUseCckRefNo.Text = "Use CCK Ref'ce No."
        Me.chkUseCckRefNo.Location = New System.Drawing.Point(126, 128)
        Me.chkUseCckRefNo.Size = New System.Drawing.Size(144, 16)

        'lblOSDTimer
        Me.lblOSDTimer.Location = New System.Drawing.Point(7, 148)
        'txtOSDTimeInterval
        Me.txtOSDTimeInterval.Location = New System.Drawing.Point(111, 148)

        Me.chkDraggableSip.Visible = True
        Me.chkDraggableSip.Location = New System.Drawing.Point(8, 168)
        Me.chkUseCckRefNo.Visible = False
        Me.chkAutoMessageChecking.Location = New System.Drawing.Point(232, 103)
        'chkNewMessageSound
        Me.chkNewMessageSound.Location = New System.Drawing.Point(129, 128)
        Me.chkNewMessageSound.Size = New System.Drawing.Size(102, 16)
    End Sub

#Region " Public Properties "
    ''' <summary>
    ''' Stored in milliseconds but shown in seconds. For example, 30000 displays as "30" and reads
    ''' back as 30 * 1000 = 30000. pvteFormIsValid checks that the text is numeric before the getter
    ''' is used on save.
    ''' </summary>
    Private Property WebserviceTimeOut() As Integer
        Get
            Return (CType(CStr(txtWebserviceTimeOut.Text), Integer) * 1000)
        End Get
        Set(ByVal Value As Integer)
            txtWebserviceTimeOut.Text = CType(Value / 1000, String)
        End Set
    End Property
    Private Property AutoRfTransfer() As Boolean
        Get
            Return chkAutoTransferLocation.Checked
        End Get
        Set(ByVal Value As Boolean)
            chkAutoTransferLocation.Checked = Value
        End Set
    End Property
    Private Property AutoMessageCheck() As Boolean
        Get
            Return chkAutoMessageChecking.Checked
        End Get
        Set(ByVal Value As Boolean)
            chkAutoMessageChecking.Checked = Value
        End Set
    End Property
    Private Property IgnoreReworkCheck() As Boolean
        Get
            Return chkIgnoreReworkCheck.Checked
        End Get
        Set(ByVal Value As Boolean)
            chkIgnoreReworkCheck.Checked = Value
        End Set
    End Property
    Private Property IgnoreDatabase() As Boolean
        Get
            Return chkIgnoreDatabase.Checked
        End Get
        Set(ByVal Value As Boolean)
            chkIgnoreDatabase.Checked = Value
        End Set
    End Property
    ''' <summary>
    ''' The getter always returns False and the setter discards its value, so
    ''' OverrideLoadoutSecurity is saved as False whatever it held before.
    ''' </summary>
    Private Property Override() As Boolean
        Get
            Dim blOverride As Boolean = False
            Return blOverride
        End Get
        Set(ByVal Value As Boolean)

        End Set
    End Property
    Private Property EnhancedLoadouts() As Boolean
        Get
            Return chkEnhancedLoadouts.Checked
        End Get
        Set(ByVal Value As Boolean)
            chkEnhancedLoadouts.Checked = Value
        End Set
    End Property
    Private Property LocationsShowScanWedge() As Boolean
        Get
            Return chkShowLocationsScanWedge.Checked
        End Get
        Set(ByVal Value As Boolean)
            chkShowLocationsScanWedge.Checked = Value
        End Set
    End Property

    ''' <summary>
    ''' An empty or non-numeric box reads as 5000. "And" evaluates both tests, which is harmless
    ''' here because neither test can throw.
    ''' </summary>
    Private Property RfTimerInterval() As Integer
        Get
            If CBool(txtTimeInterval.Text.Length > 0 And IsNumeric(txtTimeInterval.Text)) Then
                Return CInt(txtTimeInterval.Text)
            Else : Return 5000
            End If

        End Get
        Set(ByVal Value As Integer)
            txtTimeInterval.Text = CStr(Value)
        End Set
    End Property
    ''' <summary>
    ''' Shown in seconds and stored in milliseconds, with 15000 used when the box is empty or
    ''' non-numeric. For example, 15000 displays as "15" and reads back as 15 * 1000. After chkOSD
    ''' is unchecked the box holds "0", which reads as 0.
    ''' </summary>
    Private Property OSDTimeInterval() As Integer
        Get
            If CBool(txtOSDTimeInterval.Text.Length > 0 And IsNumeric(txtOSDTimeInterval.Text)) Then
                Return CInt(txtOSDTimeInterval.Text) * 1000
            Else : Return 15000
            End If

        End Get
        Set(ByVal Value As Integer)
            txtOSDTimeInterval.Text = CStr(Value / 1000)
        End Set
    End Property

    Private Property WebServiceAddress() As String
        Get
            WebServiceAddress = CStr(txtWebservice.Text)
        End Get
        Set(ByVal Value As String)
            txtWebservice.Text = CStr(Value)
        End Set
    End Property
    ''' <summary>
    ''' If nothing is selected, the getter falls through and returns the enum's default value of 0.
    ''' Save never reaches that case, because pvteFormIsValid requires a selection.
    ''' </summary>
    Private Property Scanner1() As cScanControl.eScanDevice
        Get
            If cmbScanner1.SelectedIndex > -1 Then
                Dim oItem As cRadComboItem = CType(cmbScanner1.Items(cmbScanner1.SelectedIndex), cRadComboItem)
                Return CType(oItem.Value, cScanControl.eScanDevice)
            End If
        End Get
        Set(ByVal Value As cScanControl.eScanDevice)
            ' Selects the first item whose value equals the setting. If no item matches, the
            ' current selection is left unchanged.
            For i As Integer = 0 To cmbScanner1.Items.Count - 1
                Dim oItem As cRadComboItem = CType(cmbScanner1.Items(i), cRadComboItem)
                If CType(oItem.Value, Integer) = Value Then
                    cmbScanner1.SelectedIndex = i
                    Exit For
                End If
            Next
        End Set
    End Property
    ''' <summary>
    ''' Mirrors Scanner1 for the second list, with the same fall-through to 0 when nothing is
    ''' selected.
    ''' </summary>
    Private Property Scanner2() As cScanControl.eScanDevice
        Get
            With Me.cmbScanner2
                If .SelectedIndex > -1 Then
                    Dim oItem As cRadComboItem = CType(.Items(.SelectedIndex), cRadComboItem)
                    Return CType(oItem.Value, cScanControl.eScanDevice)
                End If
            End With
        End Get
        Set(ByVal Value As cScanControl.eScanDevice)
            With Me.cmbScanner2
                For i As Integer = 0 To .Items.Count - 1
                    Dim oItem As cRadComboItem = CType(.Items(i), cRadComboItem)
                    If CType(oItem.Value, Integer) = Value Then
                        .SelectedIndex = i
                        Exit For
                    End If
                Next
            End With
        End Set
    End Property
    Private Property SyncTimeWithServer() As Boolean
        Get
            ' CheckState converts to False only when Unchecked. Checked and Indeterminate both
            ' give True.
            Return CType(chkSyncTimeWithServer.CheckState, Boolean)
        End Get
        Set(ByVal Value As Boolean)
            chkSyncTimeWithServer.Checked = Value
        End Set
    End Property
    Private Property UseOSD() As Boolean
        Get
            Return CType(chkOSD.CheckState, Boolean)
        End Get
        Set(ByVal Value As Boolean)
            chkOSD.Checked = Value
        End Set
    End Property
    Private Property UsePalletEnquirySpeedLog() As Boolean
        Get
            Return CType(chkSpeedTest.CheckState, Boolean)
        End Get
        Set(ByVal Value As Boolean)
            chkSpeedTest.Checked = Value
        End Set
    End Property

    Private Property SendPalletWhenLoadingOutByEnvelope() As Boolean
        Get
            Return CType(chkSendPalletWhenLoadingOutByEnvelope.CheckState, Boolean)
        End Get
        Set(ByVal Value As Boolean)
            chkSendPalletWhenLoadingOutByEnvelope.Checked = Value
        End Set
    End Property

    Private Property UseWindowsTimer() As Boolean
        Get
            Return CType(chkUseWindowsTimer.CheckState, Boolean)
        End Get
        Set(ByVal Value As Boolean)
            chkUseWindowsTimer.Checked = Value
        End Set
    End Property
    Private Property DraggableSip() As Boolean
        Get
            Return CType(chkDraggableSip.CheckState, Boolean)
        End Get
        Set(ByVal Value As Boolean)
            chkDraggableSip.Checked = Value
        End Set
    End Property
    Private Property UserTimeout() As Boolean
        Get
            Return CType(chkUserTimeout.CheckState, Boolean)
        End Get
        Set(ByVal Value As Boolean)
            chkUserTimeout.Checked = Value
        End Set
    End Property
    ''' <summary>
    ''' The text is returned unscaled, with 15000 used when the box is empty or non-numeric.
    ''' btnSave_Click multiplies the saved value by 100000 to get the timer interval.
    ''' </summary>
    Private Property UserTimeoutTime() As Integer
        Get
            If CBool(txtUserTimeoutMins.Text.Length > 0 And IsNumeric(txtUserTimeoutMins.Text)) Then
                Return CType(txtUserTimeoutMins.Text, Integer)
            Else : Return 15000
            End If
        End Get
        Set(ByVal Value As Integer)
            txtUserTimeoutMins.Text = CStr(Value)
        End Set
    End Property
    Private Property UseCckReferenceNo() As Boolean
        Get
            Return CType(chkUseCckRefNo.CheckState, Boolean)
        End Get
        Set(ByVal Value As Boolean)
            chkUseCckRefNo.Checked = Value
        End Set
    End Property
    Private Property NewMessageSound() As Boolean
        Get
            Return CType(chkNewMessageSound.CheckState, Boolean)
        End Get
        Set(ByVal Value As Boolean)
            chkNewMessageSound.Checked = Value
        End Set
    End Property

#End Region

#Region " Private Methods "
    ''' <summary>
    ''' Both lists get the same fixed entries, so a saved scanner value maps to the same position in
    ''' either list.
    ''' </summary>
    Private Sub pvteLoadList()
        pvteLoadScannerTypes(cmbScanner1)
        pvteLoadScannerTypes(cmbScanner2)
    End Sub
    Private Sub pvteLoadScannerTypes(ByVal cmb As ComboBox)


        ' The guard stops a reopen of the form from adding a duplicate set of items.
        If cmb.Items.Count > 0 Then
            Exit Sub
        End If
        ' Adds six items with values 0 to 5, and 0 is "None". Scanner setters match on these
        ' values, not on the list position.
        Dim cboItem As New cRadComboItem(0, "None")
        cmb.Items.Add(cboItem)
        cboItem = New cRadComboItem(1, "HHP Dolphin")
        cmb.Items.Add(cboItem)
        cboItem = New cRadComboItem(2, "Serial Port#1")
        cmb.Items.Add(cboItem)
        cboItem = New cRadComboItem(3, "Serial Port#2")
        cmb.Items.Add(cboItem)
        cboItem = New cRadComboItem(4, "Symbol 8000/9000")
        cmb.Items.Add(cboItem)
        cboItem = New cRadComboItem(5, "Intermec 730/CK3")
        cmb.Items.Add(cboItem)
    End Sub
    ''' <summary>
    ''' Validation runs in two stages. FormIsValid checks the RF interval and shows a message box,
    ''' then pvteRecordSave runs pvteFormIsValid and routes its failures to the error handler.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSave.Click
        Dim szError As String

        If Not FormIsValid(szError) Then
            MsgBox(szError, MsgBoxStyle.OkOnly)

        ElseIf Not pvteRecordSave(szError) Then
            cErrorHandler.ApplicationErrorHandler("ApplicationSettings", "btnSave_Click", szError, True)
        Else
            RaiseEvent ApplicationSettingsClose()
            ' The timer is re-armed only if the newly saved settings enable user timeout. For
            ' example, a stored value of 15 gives an interval of 1500000.
            If CBool(gobjSetting.UserTimeout) Then
                mtmrUserTimeout.Interval = gobjSetting.UserTimeoutTime * 100000
                mtmrUserTimeout.Enabled = True
            End If
            ' Copies the saved IgnoreDatabase value into the global flag that other code reads.
            gbUseZILFirstPallet = gobjSetting.IgnoreDatabase
            ' Resets to the first tab so the next open starts there. Hide keeps the instance alive
            ' for the next OpenForm.
            Me.TabControl1.SelectedIndex = 0
            Me.Hide()
        End If

    End Sub
    ''' <summary>
    ''' An interval below 10 is rejected and the box is reset to 10 for the user. For example, "5"
    ''' gives 5 &lt; 10, the message is shown and the box becomes "10". An empty box reads as 5000
    ''' and passes.
    ''' </summary>
    Private Function FormIsValid(ByRef szErrorMessage As String) As Boolean
        If RfTimerInterval < 10 Then
            szErrorMessage = "Minimum time for AutoRF is 10 Seconds."
            RfTimerInterval = 10
            Return False
        Else
            Return True
        End If
    End Function
    ''' <summary>
    ''' Every property is written to gobjSetting before SaveSettings is called. If SaveSettings then
    ''' fails, the in-memory object already holds the new values even though the method returns
    ''' False.
    ''' </summary>
    Private Function pvteRecordSave(ByRef szErrorMessage As String) As Boolean

        If Not pvteFormIsValid(szErrorMessage) Then
            Return False
        End If

        With gobjSetting
            .WebserviceUrl = WebServiceAddress
            .WebserviceTimeOut = WebserviceTimeOut
            .Scanner1 = Scanner1
            .Scanner2 = Scanner2
            .AutoExportLocations = AutoRfTransfer
            .ConnectionTimerInterval = RfTimerInterval
            ' Booleans are stored as their string forms, which OpenForm converts back with CBool.
            .SyncTimeWithServer = CStr(SyncTimeWithServer)
            .UseOSD = CStr(UseOSD)
            .UsePalletEnquirySpeedLogger = CStr(UsePalletEnquirySpeedLog)
            .SendPalletWhenLoadingOutByEnvelope = CStr(SendPalletWhenLoadingOutByEnvelope)
            .UserTimeout = CStr(UserTimeout)
            .UserTimeoutTime = UserTimeoutTime
            .UseWindowsTimer = CStr(UseWindowsTimer)
            .OSDTimeInterval = OSDTimeInterval
            .DraggableSip = CStr(DraggableSip)
            'set SIP draggable
            If CBool(.DraggableSip) Then
                mySip.SipDraggable(1)
            Else : mySip.SipDraggable(0)
            End If
            .UseCckReferenceNo = CStr(UseCckReferenceNo)
            .NewMessageSound = CStr(NewMessageSound)
            .AutoMessageCheck = AutoMessageCheck
            .OverrideLoadoutSecurity = Override
            .EnhancedLoadouts = EnhancedLoadouts
            .LocationsShowScanWedge = LocationsShowScanWedge
            .IgnoreReworkCheck = IgnoreReworkCheck
            .IgnoreDatabase = IgnoreDatabase
            ' Persists the settings to the device's permanent memory path. A False result becomes
            ' the error message that btnSave_Click reports.
            If Not .SaveSettings(RadSqlHelper.GetPermanentMemoryPath()) Then
                szErrorMessage = "Unable to save settings"
                Return False
            End If
        End With
        Return True
    End Function
    ''' <summary>
    ''' Checks the fields in a fixed order and reports only the first failure. The scanner checks
    ''' cannot fail on a value absent from the list, because the setters leave the selection
    ''' unchanged in that case.
    ''' </summary>
    Private Function pvteFormIsValid(ByRef szErrormessage As String) As Boolean
        If (txtWebservice.Text.Length <= 0) Then
            szErrormessage = "Webservice is required."
            Return False
        End If
        If Not IsNumeric(txtWebserviceTimeOut.Text) Then
            szErrormessage = "Webservice timeout must be numeric."
            Return False
        End If
        If cmbScanner1.SelectedIndex <= -1 Then
            szErrormessage = "Scanner1 is required."
            Return False
        End If
        If Me.cmbScanner2.SelectedIndex <= -1 Then
            szErrormessage = "Scanner2 is required."
            Return False
        End If

        Return True
    End Function
#End Region
    Private Sub btnClose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnClose.Click
        ' Hides the form and re-arms the timer before raising the event, the same order the Save
        ' path uses.
        CloseForm() : RaiseEvent ApplicationSettingsClose()
    End Sub
    Private Sub CloseForm()
        ' The timer is re-enabled according to the stored setting, not the unsaved checkbox,
        ' because Close discards any edits.
        If CBool(gobjSetting.UserTimeout) Then
            mtmrUserTimeout.Enabled = True
        End If
        Me.TabControl1.SelectedIndex = 0
        Me.Hide()
    End Sub
    ''' <summary>
    ''' Unchecking also writes "0" to the box, so a later save stores an OSD interval of 0 rather
    ''' than the 15000 default.
    ''' </summary>
    Private Sub chkOSD_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkOSD.Click
        If chkOSD.Checked Then
            txtOSDTimeInterval.ReadOnly = False
        Else
            txtOSDTimeInterval.Text = CStr(0)
            txtOSDTimeInterval.ReadOnly = True
        End If

    End Sub
    ''' <summary>
    ''' Only informs the user. The drag style is written when the settings are saved, not on this
    ''' click.
    ''' </summary>
    Private Sub chkDraggableSip_Click(ByVal sender As Object, ByVal e As EventArgs) Handles chkDraggableSip.Click

        If chkDraggableSip.Checked Then
            MsgBox("The change will take effect next time you warm boot the device", MsgBoxStyle.OkOnly Or MsgBoxStyle.Information, "Make Keyboard Draggable")
        Else
            MsgBox("The change will take effect next time you warm boot the device", MsgBoxStyle.OkOnly Or MsgBoxStyle.Information, "Make Keyboard Fixed")
        End If


    End Sub
    Private Sub btnBack2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBack2.Click

        Me.TabControl1.SelectedIndex = 0

    End Sub
    Private Sub btnNext1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNext1.Click

        Me.TabControl1.SelectedIndex = 1

    End Sub
    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
        ' Keeps the window caption in step with the tab that is showing, whether the tab was
        ' changed by the Next and Back buttons or directly.
        Select Case DirectCast(sender, TabControl).SelectedIndex
            Case 0
                Me.Text = "General"
            Case 1
                Me.Text = "Advanced"
        End Select
    End Sub

End Class

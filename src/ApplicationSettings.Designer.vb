Partial Class ApplicationSettings
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents InputPanel1 As Microsoft.WindowsCE.Forms.InputPanel
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtUserTimeoutMins As System.Windows.Forms.TextBox
    Friend WithEvents chkUserTimeout As System.Windows.Forms.CheckBox
    Friend WithEvents chkOSD As System.Windows.Forms.CheckBox
    Friend WithEvents chkSyncTimeWithServer As System.Windows.Forms.CheckBox
    Friend WithEvents lblWebserviceTimeOut As System.Windows.Forms.Label
    Friend WithEvents txtWebserviceTimeOut As System.Windows.Forms.TextBox
    Friend WithEvents lblTimerInterval As System.Windows.Forms.Label
    Friend WithEvents txtTimeInterval As System.Windows.Forms.TextBox
    Friend WithEvents chkAutoTransferLocation As System.Windows.Forms.CheckBox
    Friend WithEvents cmbScanner2 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbScanner1 As System.Windows.Forms.ComboBox
    Friend WithEvents lblScanner2 As System.Windows.Forms.Label
    Friend WithEvents lblScanType1 As System.Windows.Forms.Label
    Friend WithEvents txtWebservice As System.Windows.Forms.TextBox
    Friend WithEvents lblWebservice As System.Windows.Forms.Label
    Friend WithEvents chkEnhancedLoadouts As System.Windows.Forms.CheckBox
    Friend WithEvents chkAutoMessageChecking As System.Windows.Forms.CheckBox
    Friend WithEvents chkUseCckRefNo As System.Windows.Forms.CheckBox
    Friend WithEvents chkDraggableSip As System.Windows.Forms.CheckBox
    Friend WithEvents chkSendPalletWhenLoadingOutByEnvelope As System.Windows.Forms.CheckBox
    Friend WithEvents chkSpeedTest As System.Windows.Forms.CheckBox
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents chkUseWindowsTimer As System.Windows.Forms.CheckBox
    Friend WithEvents btnNext1 As System.Windows.Forms.Button
    Friend WithEvents btnBack2 As System.Windows.Forms.Button
    Friend WithEvents lblOSDTimer As System.Windows.Forms.Label
    Friend WithEvents txtOSDTimeInterval As System.Windows.Forms.TextBox
    Friend WithEvents chkNewMessageSound As System.Windows.Forms.CheckBox
    Friend WithEvents chkShowLocationsScanWedge As System.Windows.Forms.CheckBox
    Friend WithEvents chkIgnoreReworkCheck As System.Windows.Forms.CheckBox
    Friend WithEvents chkIgnoreDatabase As System.Windows.Forms.CheckBox

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(ApplicationSettings))
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.lblOSDTimer = New System.Windows.Forms.Label
        Me.txtOSDTimeInterval = New System.Windows.Forms.TextBox
        Me.btnNext1 = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtUserTimeoutMins = New System.Windows.Forms.TextBox
        Me.chkUserTimeout = New System.Windows.Forms.CheckBox
        Me.chkOSD = New System.Windows.Forms.CheckBox
        Me.chkSyncTimeWithServer = New System.Windows.Forms.CheckBox
        Me.lblWebserviceTimeOut = New System.Windows.Forms.Label
        Me.txtWebserviceTimeOut = New System.Windows.Forms.TextBox
        Me.lblTimerInterval = New System.Windows.Forms.Label
        Me.txtTimeInterval = New System.Windows.Forms.TextBox
        Me.chkAutoTransferLocation = New System.Windows.Forms.CheckBox
        Me.cmbScanner2 = New System.Windows.Forms.ComboBox
        Me.cmbScanner1 = New System.Windows.Forms.ComboBox
        Me.lblScanner2 = New System.Windows.Forms.Label
        Me.lblScanType1 = New System.Windows.Forms.Label
        Me.txtWebservice = New System.Windows.Forms.TextBox
        Me.lblWebservice = New System.Windows.Forms.Label
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.chkIgnoreReworkCheck = New System.Windows.Forms.CheckBox
        Me.chkShowLocationsScanWedge = New System.Windows.Forms.CheckBox
        Me.chkNewMessageSound = New System.Windows.Forms.CheckBox
        Me.btnBack2 = New System.Windows.Forms.Button
        Me.chkEnhancedLoadouts = New System.Windows.Forms.CheckBox
        Me.chkAutoMessageChecking = New System.Windows.Forms.CheckBox
        Me.chkUseCckRefNo = New System.Windows.Forms.CheckBox
        Me.chkDraggableSip = New System.Windows.Forms.CheckBox
        Me.chkSendPalletWhenLoadingOutByEnvelope = New System.Windows.Forms.CheckBox
        Me.chkSpeedTest = New System.Windows.Forms.CheckBox
        Me.btnClose = New System.Windows.Forms.Button
        Me.btnSave = New System.Windows.Forms.Button
        Me.chkUseWindowsTimer = New System.Windows.Forms.CheckBox
        Me.chkIgnoreDatabase = New System.Windows.Forms.CheckBox
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(240, 296)
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.lblOSDTimer)
        Me.TabPage1.Controls.Add(Me.txtOSDTimeInterval)
        Me.TabPage1.Controls.Add(Me.btnNext1)
        Me.TabPage1.Controls.Add(Me.Label1)
        Me.TabPage1.Controls.Add(Me.txtUserTimeoutMins)
        Me.TabPage1.Controls.Add(Me.chkUserTimeout)
        Me.TabPage1.Controls.Add(Me.chkOSD)
        Me.TabPage1.Controls.Add(Me.chkSyncTimeWithServer)
        Me.TabPage1.Controls.Add(Me.lblWebserviceTimeOut)
        Me.TabPage1.Controls.Add(Me.txtWebserviceTimeOut)
        Me.TabPage1.Controls.Add(Me.lblTimerInterval)
        Me.TabPage1.Controls.Add(Me.txtTimeInterval)
        Me.TabPage1.Controls.Add(Me.chkAutoTransferLocation)
        Me.TabPage1.Controls.Add(Me.cmbScanner2)
        Me.TabPage1.Controls.Add(Me.cmbScanner1)
        Me.TabPage1.Controls.Add(Me.lblScanner2)
        Me.TabPage1.Controls.Add(Me.lblScanType1)
        Me.TabPage1.Controls.Add(Me.txtWebservice)
        Me.TabPage1.Controls.Add(Me.lblWebservice)
        Me.TabPage1.Location = New System.Drawing.Point(4, 4)
        Me.TabPage1.Size = New System.Drawing.Size(232, 270)
        Me.TabPage1.Text = "TabPage1"
        '
        'lblOSDTimer
        '
        Me.lblOSDTimer.Location = New System.Drawing.Point(80, 120)
        Me.lblOSDTimer.Size = New System.Drawing.Size(100, 16)
        Me.lblOSDTimer.Text = "OSD Timer (secs)"
        '
        'txtOSDTimeInterval
        '
        Me.txtOSDTimeInterval.Location = New System.Drawing.Point(184, 118)
        Me.txtOSDTimeInterval.Size = New System.Drawing.Size(46, 20)
        Me.txtOSDTimeInterval.Text = ""
        '
        'btnNext1
        '
        Me.btnNext1.Location = New System.Drawing.Point(166, 236)
        Me.btnNext1.Size = New System.Drawing.Size(72, 28)
        Me.btnNext1.Text = "Next"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(140, 140)
        Me.Label1.Size = New System.Drawing.Size(24, 16)
        Me.Label1.Text = "min"
        '
        'txtUserTimeoutMins
        '
        Me.txtUserTimeoutMins.Location = New System.Drawing.Point(104, 138)
        Me.txtUserTimeoutMins.Size = New System.Drawing.Size(32, 20)
        Me.txtUserTimeoutMins.Text = ""
        '
        'chkUserTimeout
        '
        Me.chkUserTimeout.Location = New System.Drawing.Point(4, 140)
        Me.chkUserTimeout.Size = New System.Drawing.Size(92, 16)
        Me.chkUserTimeout.Text = "User Timeout"
        '
        'chkOSD
        '
        Me.chkOSD.Location = New System.Drawing.Point(4, 120)
        Me.chkOSD.Size = New System.Drawing.Size(68, 16)
        Me.chkOSD.Text = "Use OSD"
        '
        'chkSyncTimeWithServer
        '
        Me.chkSyncTimeWithServer.Location = New System.Drawing.Point(4, 100)
        Me.chkSyncTimeWithServer.Size = New System.Drawing.Size(222, 16)
        Me.chkSyncTimeWithServer.Text = "Synchronize device time with server"
        '
        'lblWebserviceTimeOut
        '
        Me.lblWebserviceTimeOut.Location = New System.Drawing.Point(4, 208)
        Me.lblWebserviceTimeOut.Size = New System.Drawing.Size(148, 16)
        Me.lblWebserviceTimeOut.Text = "Webservice Timeout(secs):"
        '
        'txtWebserviceTimeOut
        '
        Me.txtWebserviceTimeOut.Location = New System.Drawing.Point(160, 204)
        Me.txtWebserviceTimeOut.Size = New System.Drawing.Size(72, 20)
        Me.txtWebserviceTimeOut.Text = ""
        '
        'lblTimerInterval
        '
        Me.lblTimerInterval.Location = New System.Drawing.Point(4, 80)
        Me.lblTimerInterval.Size = New System.Drawing.Size(88, 16)
        Me.lblTimerInterval.Text = "RF Timer (secs)"
        '
        'txtTimeInterval
        '
        Me.txtTimeInterval.Location = New System.Drawing.Point(92, 78)
        Me.txtTimeInterval.Size = New System.Drawing.Size(27, 20)
        Me.txtTimeInterval.Text = ""
        '
        'chkAutoTransferLocation
        '
        Me.chkAutoTransferLocation.Location = New System.Drawing.Point(4, 56)
        Me.chkAutoTransferLocation.Size = New System.Drawing.Size(204, 16)
        Me.chkAutoTransferLocation.Text = "Send Location When RF Available"
        '
        'cmbScanner2
        '
        Me.cmbScanner2.Location = New System.Drawing.Point(76, 32)
        Me.cmbScanner2.Size = New System.Drawing.Size(152, 21)
        '
        'cmbScanner1
        '
        Me.cmbScanner1.Location = New System.Drawing.Point(76, 8)
        Me.cmbScanner1.Size = New System.Drawing.Size(152, 21)
        '
        'lblScanner2
        '
        Me.lblScanner2.Location = New System.Drawing.Point(4, 36)
        Me.lblScanner2.Size = New System.Drawing.Size(64, 16)
        Me.lblScanner2.Text = "Scanner 2:"
        '
        'lblScanType1
        '
        Me.lblScanType1.Location = New System.Drawing.Point(4, 12)
        Me.lblScanType1.Size = New System.Drawing.Size(64, 16)
        Me.lblScanType1.Text = "Scanner 1:"
        '
        'txtWebservice
        '
        Me.txtWebservice.Location = New System.Drawing.Point(4, 180)
        Me.txtWebservice.Size = New System.Drawing.Size(228, 20)
        Me.txtWebservice.Text = ""
        '
        'lblWebservice
        '
        Me.lblWebservice.Location = New System.Drawing.Point(8, 164)
        Me.lblWebservice.Size = New System.Drawing.Size(76, 16)
        Me.lblWebservice.Text = "Webservice "
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.chkIgnoreDatabase)
        Me.TabPage2.Controls.Add(Me.chkIgnoreReworkCheck)
        Me.TabPage2.Controls.Add(Me.chkShowLocationsScanWedge)
        Me.TabPage2.Controls.Add(Me.chkNewMessageSound)
        Me.TabPage2.Controls.Add(Me.btnBack2)
        Me.TabPage2.Controls.Add(Me.chkEnhancedLoadouts)
        Me.TabPage2.Controls.Add(Me.chkAutoMessageChecking)
        Me.TabPage2.Controls.Add(Me.chkUseCckRefNo)
        Me.TabPage2.Controls.Add(Me.chkDraggableSip)
        Me.TabPage2.Controls.Add(Me.chkSendPalletWhenLoadingOutByEnvelope)
        Me.TabPage2.Controls.Add(Me.chkSpeedTest)
        Me.TabPage2.Controls.Add(Me.btnClose)
        Me.TabPage2.Controls.Add(Me.btnSave)
        Me.TabPage2.Controls.Add(Me.chkUseWindowsTimer)
        Me.TabPage2.Location = New System.Drawing.Point(4, 4)
        Me.TabPage2.Size = New System.Drawing.Size(232, 270)
        Me.TabPage2.Text = "TabPage2"
        '
        'chkIgnoreReworkCheck
        '
        Me.chkIgnoreReworkCheck.Location = New System.Drawing.Point(4, 196)
        Me.chkIgnoreReworkCheck.Size = New System.Drawing.Size(196, 20)
        Me.chkIgnoreReworkCheck.Text = "Ignore Non C1 Rework Check"
        '
        'chkShowLocationsScanWedge
        '
        Me.chkShowLocationsScanWedge.Location = New System.Drawing.Point(4, 172)
        Me.chkShowLocationsScanWedge.Size = New System.Drawing.Size(192, 20)
        Me.chkShowLocationsScanWedge.Text = "Locations : Show Scan Wedge"
        '
        'chkNewMessageSound
        '
        Me.chkNewMessageSound.Location = New System.Drawing.Point(4, 128)
        Me.chkNewMessageSound.Size = New System.Drawing.Size(116, 16)
        Me.chkNewMessageSound.Text = "New Msg Sound"
        '
        'btnBack2
        '
        Me.btnBack2.Location = New System.Drawing.Point(4, 236)
        Me.btnBack2.Size = New System.Drawing.Size(72, 28)
        Me.btnBack2.Text = "Back"
        '
        'chkEnhancedLoadouts
        '
        Me.chkEnhancedLoadouts.Location = New System.Drawing.Point(4, 88)
        Me.chkEnhancedLoadouts.Size = New System.Drawing.Size(204, 16)
        Me.chkEnhancedLoadouts.Text = "Enhanced Loadouts"
        '
        'chkAutoMessageChecking
        '
        Me.chkAutoMessageChecking.Location = New System.Drawing.Point(4, 148)
        Me.chkAutoMessageChecking.Size = New System.Drawing.Size(76, 20)
        Me.chkAutoMessageChecking.Text = "Auto Msg"
        '
        'chkUseCckRefNo
        '
        Me.chkUseCckRefNo.Location = New System.Drawing.Point(4, 68)
        Me.chkUseCckRefNo.Size = New System.Drawing.Size(144, 16)
        Me.chkUseCckRefNo.Text = "Use CCK Reference No."
        '
        'chkDraggableSip
        '
        Me.chkDraggableSip.Location = New System.Drawing.Point(4, 108)
        Me.chkDraggableSip.Size = New System.Drawing.Size(204, 16)
        Me.chkDraggableSip.Text = "Draggable Onscreen Keyboard"
        '
        'chkSendPalletWhenLoadingOutByEnvelope
        '
        Me.chkSendPalletWhenLoadingOutByEnvelope.Location = New System.Drawing.Point(4, 28)
        Me.chkSendPalletWhenLoadingOutByEnvelope.Size = New System.Drawing.Size(232, 16)
        Me.chkSendPalletWhenLoadingOutByEnvelope.Text = "Send Pallet: Loading Out By Envelope"
        '
        'chkSpeedTest
        '
        Me.chkSpeedTest.Location = New System.Drawing.Point(4, 8)
        Me.chkSpeedTest.Size = New System.Drawing.Size(232, 16)
        Me.chkSpeedTest.Text = "Use Pallet Enquiry Speed Log"
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(166, 236)
        Me.btnClose.Size = New System.Drawing.Size(72, 28)
        Me.btnClose.Text = "Close"
        '
        'btnSave
        '
        Me.btnSave.Location = New System.Drawing.Point(85, 236)
        Me.btnSave.Size = New System.Drawing.Size(72, 28)
        Me.btnSave.Text = "Save"
        '
        'chkUseWindowsTimer
        '
        Me.chkUseWindowsTimer.Location = New System.Drawing.Point(4, 48)
        Me.chkUseWindowsTimer.Size = New System.Drawing.Size(144, 16)
        Me.chkUseWindowsTimer.Text = "Use Windows Timer"
        '
        'chkIgnoreDatabase
        '
        Me.chkIgnoreDatabase.Location = New System.Drawing.Point(4, 220)
        Me.chkIgnoreDatabase.Size = New System.Drawing.Size(224, 16)
        Me.chkIgnoreDatabase.Text = "Ignore Database for Batched Locations"
        '
        'ApplicationSettings
        '
        Me.ClientSize = New System.Drawing.Size(240, 303)
        Me.ControlBox = False
        Me.Controls.Add(Me.TabControl1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Text = "General"

    End Sub

End Class

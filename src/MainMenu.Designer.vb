Partial Class MainMenu
    Inherits System.Windows.Forms.Form

    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents mnuMenu As System.Windows.Forms.MainMenu
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuUtiltiesViewStatus As System.Windows.Forms.MenuItem
    Friend WithEvents mnuUtilitiesPurgeLocations As System.Windows.Forms.MenuItem
    Friend WithEvents mnuUtilitiesExportLocationsToFile As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem5 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem6 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem7 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem9 As System.Windows.Forms.MenuItem
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents cmdLocations As System.Windows.Forms.Button
    Friend WithEvents cmdRepackOff As System.Windows.Forms.Button
    Friend WithEvents cmdRepackOn As System.Windows.Forms.Button
    Friend WithEvents cmdPalletEnquiry As System.Windows.Forms.Button
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents cmdLoadoutsValidation As System.Windows.Forms.Button
    Friend WithEvents cmdLoadouts As System.Windows.Forms.Button
    Friend WithEvents MenuItem10 As System.Windows.Forms.MenuItem
    Friend WithEvents btnOrder As System.Windows.Forms.Button
    Friend WithEvents MenuItem11 As System.Windows.Forms.MenuItem
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents cmdCoolstoreTransfer As System.Windows.Forms.Button
    Friend WithEvents tabRF As System.Windows.Forms.TabControl
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents btnRFIDLocations As System.Windows.Forms.Button
    Friend WithEvents cmdBinTransfer As System.Windows.Forms.Button
    Friend WithEvents tmrUserTimeOut As System.Windows.Forms.Timer
    Friend WithEvents btnRFIDMarshalling As System.Windows.Forms.Button
    Friend WithEvents MenuItem12 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem13 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem14 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem15 As System.Windows.Forms.MenuItem
    Friend WithEvents btnRoomQuery As System.Windows.Forms.Button
    Friend WithEvents mnuScanDemo As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem16 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem17 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem18 As System.Windows.Forms.MenuItem
    Friend WithEvents btnConditionChecking As System.Windows.Forms.Button

    Friend WithEvents btnBinReciepts As System.Windows.Forms.Button
    Friend WithEvents MenuItem8 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem19 As System.Windows.Forms.MenuItem

    Friend WithEvents MenuItem20 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem21 As System.Windows.Forms.MenuItem
    Friend WithEvents cmdNssBinTransfer As System.Windows.Forms.Button
    Friend WithEvents btnNssBinReceipts As System.Windows.Forms.Button
    Friend WithEvents btnCSLoadMap As System.Windows.Forms.Button
    Friend WithEvents TabPage5 As System.Windows.Forms.TabPage
    Friend WithEvents btnEnquiryLite As System.Windows.Forms.Button
    Friend WithEvents btnTempRecord As System.Windows.Forms.Button
    Friend WithEvents MenuItem22 As System.Windows.Forms.MenuItem

    Friend WithEvents btnContainer As System.Windows.Forms.Button
    Friend WithEvents cmdChangePalletPackType As System.Windows.Forms.Button
    Friend WithEvents btnMessages As System.Windows.Forms.Button
    Friend WithEvents btnTemperature As System.Windows.Forms.Button
    Friend WithEvents btnPreCool As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents btnApplyHJHold As System.Windows.Forms.Button

	'Form overrides dispose to clean up the component list.
	Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
		MyBase.Dispose(disposing)
	End Sub

	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
    Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(MainMenu))
    Me.PictureBox1 = New System.Windows.Forms.PictureBox
    Me.mnuMenu = New System.Windows.Forms.MainMenu
    Me.MenuItem10 = New System.Windows.Forms.MenuItem
    Me.MenuItem1 = New System.Windows.Forms.MenuItem
    Me.MenuItem2 = New System.Windows.Forms.MenuItem
    Me.MenuItem3 = New System.Windows.Forms.MenuItem
    Me.MenuItem11 = New System.Windows.Forms.MenuItem
    Me.MenuItem20 = New System.Windows.Forms.MenuItem
    Me.MenuItem21 = New System.Windows.Forms.MenuItem
    Me.MenuItem4 = New System.Windows.Forms.MenuItem
    Me.mnuUtiltiesViewStatus = New System.Windows.Forms.MenuItem
    Me.mnuUtilitiesPurgeLocations = New System.Windows.Forms.MenuItem
    Me.mnuUtilitiesExportLocationsToFile = New System.Windows.Forms.MenuItem
    Me.MenuItem7 = New System.Windows.Forms.MenuItem
    Me.MenuItem5 = New System.Windows.Forms.MenuItem
    Me.MenuItem6 = New System.Windows.Forms.MenuItem
    Me.MenuItem19 = New System.Windows.Forms.MenuItem
    Me.MenuItem8 = New System.Windows.Forms.MenuItem
    Me.MenuItem12 = New System.Windows.Forms.MenuItem
    Me.MenuItem13 = New System.Windows.Forms.MenuItem
    Me.MenuItem14 = New System.Windows.Forms.MenuItem
    Me.MenuItem15 = New System.Windows.Forms.MenuItem
    Me.mnuScanDemo = New System.Windows.Forms.MenuItem
    Me.MenuItem16 = New System.Windows.Forms.MenuItem
    Me.MenuItem17 = New System.Windows.Forms.MenuItem
    Me.MenuItem18 = New System.Windows.Forms.MenuItem
    Me.MenuItem9 = New System.Windows.Forms.MenuItem
    Me.tabRF = New System.Windows.Forms.TabControl
    Me.TabPage1 = New System.Windows.Forms.TabPage
    Me.cmdChangePalletPackType = New System.Windows.Forms.Button
    Me.btnCSLoadMap = New System.Windows.Forms.Button
    Me.btnConditionChecking = New System.Windows.Forms.Button
    Me.cmdLocations = New System.Windows.Forms.Button
    Me.cmdRepackOff = New System.Windows.Forms.Button
    Me.cmdRepackOn = New System.Windows.Forms.Button
    Me.cmdPalletEnquiry = New System.Windows.Forms.Button
    Me.TabPage5 = New System.Windows.Forms.TabPage
    Me.Button1 = New System.Windows.Forms.Button
    Me.btnTemperature = New System.Windows.Forms.Button
    Me.btnMessages = New System.Windows.Forms.Button
    Me.btnEnquiryLite = New System.Windows.Forms.Button
    Me.TabPage4 = New System.Windows.Forms.TabPage
    Me.btnApplyHJHold = New System.Windows.Forms.Button
    Me.btnPreCool = New System.Windows.Forms.Button
    Me.btnTempRecord = New System.Windows.Forms.Button
    Me.btnRoomQuery = New System.Windows.Forms.Button
    Me.btnRFIDMarshalling = New System.Windows.Forms.Button
    Me.btnRFIDLocations = New System.Windows.Forms.Button
    Me.TabPage3 = New System.Windows.Forms.TabPage
    Me.cmdNssBinTransfer = New System.Windows.Forms.Button
    Me.btnBinReciepts = New System.Windows.Forms.Button
    Me.btnNssBinReceipts = New System.Windows.Forms.Button
    Me.cmdBinTransfer = New System.Windows.Forms.Button
    Me.cmdCoolstoreTransfer = New System.Windows.Forms.Button
    Me.TabPage2 = New System.Windows.Forms.TabPage
    Me.btnContainer = New System.Windows.Forms.Button
    Me.btnOrder = New System.Windows.Forms.Button
    Me.cmdLoadoutsValidation = New System.Windows.Forms.Button
    Me.cmdLoadouts = New System.Windows.Forms.Button
    Me.tmrUserTimeOut = New System.Windows.Forms.Timer
    Me.MenuItem22 = New System.Windows.Forms.MenuItem
    '
    'PictureBox1
    '
    Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
    Me.PictureBox1.Location = New System.Drawing.Point(0, 232)
    Me.PictureBox1.Size = New System.Drawing.Size(240, 40)
    '
    'mnuMenu
    '
    Me.mnuMenu.MenuItems.Add(Me.MenuItem10)
    Me.mnuMenu.MenuItems.Add(Me.MenuItem1)
    Me.mnuMenu.MenuItems.Add(Me.MenuItem4)
    Me.mnuMenu.MenuItems.Add(Me.MenuItem9)
    '
    'MenuItem10
    '
    Me.MenuItem10.Text = "Log Off"
    '
    'MenuItem1
    '
    Me.MenuItem1.MenuItems.Add(Me.MenuItem2)
    Me.MenuItem1.MenuItems.Add(Me.MenuItem3)
    Me.MenuItem1.MenuItems.Add(Me.MenuItem11)
    Me.MenuItem1.Text = "Settings"
    '
    'MenuItem2
    '
    Me.MenuItem2.Text = "Location Settings"
    '
    'MenuItem3
    '
    Me.MenuItem3.Text = "Application Settings"
    '
    'MenuItem11
    '
    Me.MenuItem11.MenuItems.Add(Me.MenuItem20)
    Me.MenuItem11.MenuItems.Add(Me.MenuItem21)
    Me.MenuItem11.Text = "Bin Receipt Settings"
    '
    'MenuItem20
    '
    Me.MenuItem20.Text = "Yard"
    '
    'MenuItem21
    '
    Me.MenuItem21.Text = "NSS"
    '
    'MenuItem4
    '
    Me.MenuItem4.MenuItems.Add(Me.mnuUtiltiesViewStatus)
    Me.MenuItem4.MenuItems.Add(Me.mnuUtilitiesPurgeLocations)
    Me.MenuItem4.MenuItems.Add(Me.mnuUtilitiesExportLocationsToFile)
    Me.MenuItem4.MenuItems.Add(Me.MenuItem7)
    Me.MenuItem4.MenuItems.Add(Me.MenuItem5)
    Me.MenuItem4.MenuItems.Add(Me.MenuItem8)
    Me.MenuItem4.MenuItems.Add(Me.MenuItem12)
    Me.MenuItem4.MenuItems.Add(Me.MenuItem13)
    Me.MenuItem4.MenuItems.Add(Me.MenuItem15)
    Me.MenuItem4.MenuItems.Add(Me.mnuScanDemo)
    Me.MenuItem4.MenuItems.Add(Me.MenuItem16)
    Me.MenuItem4.Text = "Utilities"
    '
    'mnuUtiltiesViewStatus
    '
    Me.mnuUtiltiesViewStatus.Text = "Purge Top Location"
    '
    'mnuUtilitiesPurgeLocations
    '
    Me.mnuUtilitiesPurgeLocations.Text = "Purge Locations"
    '
    'mnuUtilitiesExportLocationsToFile
    '
    Me.mnuUtilitiesExportLocationsToFile.Text = "Export Locations to File"
    '
    'MenuItem7
    '
    Me.MenuItem7.Text = "-"
    '
    'MenuItem5
    '
    Me.MenuItem5.MenuItems.Add(Me.MenuItem6)
    Me.MenuItem5.MenuItems.Add(Me.MenuItem19)
    Me.MenuItem5.Text = "Admin"
    '
    'MenuItem6
    '
    Me.MenuItem6.Text = "Compact Database"
    '
    'MenuItem19
    '
    Me.MenuItem19.Text = "Play Sound"
    '
    'MenuItem8
    '
    Me.MenuItem8.Enabled = False
    Me.MenuItem8.Text = "Check For Updates"
    '
    'MenuItem12
    '
    Me.MenuItem12.Text = "-"
    '
    'MenuItem13
    '
    Me.MenuItem13.MenuItems.Add(Me.MenuItem14)
    Me.MenuItem13.MenuItems.Add(Me.MenuItem22)
    Me.MenuItem13.Text = "Recreate Table"
    '
    'MenuItem14
    '
    Me.MenuItem14.Text = "Garnevik Bin Receipt Bins"
    '
    'MenuItem15
    '
    Me.MenuItem15.Text = "Test Email"
    '
    'mnuScanDemo
    '
    Me.mnuScanDemo.Enabled = False
    Me.mnuScanDemo.Text = "Scan Demo"
    '
    'MenuItem16
    '
    Me.MenuItem16.MenuItems.Add(Me.MenuItem17)
    Me.MenuItem16.MenuItems.Add(Me.MenuItem18)
    Me.MenuItem16.Text = "Copy Database To..."
    '
    'MenuItem17
    '
    Me.MenuItem17.Text = "Persistent Storage"
    '
    'MenuItem18
    '
    Me.MenuItem18.Text = "Memory (Normal)"
    '
    'MenuItem9
    '
    Me.MenuItem9.Text = "About"
    '
    'tabRF
    '
    Me.tabRF.Controls.Add(Me.TabPage1)
    Me.tabRF.Controls.Add(Me.TabPage5)
    Me.tabRF.Controls.Add(Me.TabPage4)
    Me.tabRF.Controls.Add(Me.TabPage3)
    Me.tabRF.Controls.Add(Me.TabPage2)
    Me.tabRF.SelectedIndex = 0
    Me.tabRF.Size = New System.Drawing.Size(240, 232)
    '
    'TabPage1
    '
    Me.TabPage1.Controls.Add(Me.cmdChangePalletPackType)
    Me.TabPage1.Controls.Add(Me.btnCSLoadMap)
    Me.TabPage1.Controls.Add(Me.btnConditionChecking)
    Me.TabPage1.Controls.Add(Me.cmdLocations)
    Me.TabPage1.Controls.Add(Me.cmdRepackOff)
    Me.TabPage1.Controls.Add(Me.cmdRepackOn)
    Me.TabPage1.Controls.Add(Me.cmdPalletEnquiry)
    Me.TabPage1.Location = New System.Drawing.Point(4, 4)
    Me.TabPage1.Size = New System.Drawing.Size(232, 206)
    Me.TabPage1.Text = "General"
    '
    'cmdChangePalletPackType
    '
    Me.cmdChangePalletPackType.Location = New System.Drawing.Point(8, 106)
    Me.cmdChangePalletPackType.Size = New System.Drawing.Size(108, 44)
    Me.cmdChangePalletPackType.Text = "Chge Pack Type"
    '
    'btnCSLoadMap
    '
    Me.btnCSLoadMap.Location = New System.Drawing.Point(8, 156)
    Me.btnCSLoadMap.Size = New System.Drawing.Size(108, 44)
    Me.btnCSLoadMap.Text = "CS Load Map"
    '
    'btnConditionChecking
    '
    Me.btnConditionChecking.Location = New System.Drawing.Point(124, 106)
    Me.btnConditionChecking.Size = New System.Drawing.Size(108, 44)
    Me.btnConditionChecking.Text = "Condition Check"
    '
    'cmdLocations
    '
    Me.cmdLocations.Location = New System.Drawing.Point(124, 6)
    Me.cmdLocations.Size = New System.Drawing.Size(108, 44)
    Me.cmdLocations.Text = "Locations"
    '
    'cmdRepackOff
    '
    Me.cmdRepackOff.Location = New System.Drawing.Point(124, 56)
    Me.cmdRepackOff.Size = New System.Drawing.Size(108, 44)
    Me.cmdRepackOff.Text = "Repack Off"
    '
    'cmdRepackOn
    '
    Me.cmdRepackOn.Location = New System.Drawing.Point(8, 56)
    Me.cmdRepackOn.Size = New System.Drawing.Size(108, 44)
    Me.cmdRepackOn.Text = "Repack On"
    '
    'cmdPalletEnquiry
    '
    Me.cmdPalletEnquiry.Location = New System.Drawing.Point(8, 6)
    Me.cmdPalletEnquiry.Size = New System.Drawing.Size(108, 44)
    Me.cmdPalletEnquiry.Text = "Enquiry"
    '
    'TabPage5
    '
    Me.TabPage5.Controls.Add(Me.Button1)
    Me.TabPage5.Controls.Add(Me.btnTemperature)
    Me.TabPage5.Controls.Add(Me.btnMessages)
    Me.TabPage5.Controls.Add(Me.btnEnquiryLite)
    Me.TabPage5.Location = New System.Drawing.Point(4, 4)
    Me.TabPage5.Size = New System.Drawing.Size(232, 206)
    Me.TabPage5.Text = "Other"
    '
    'Button1
    '
    Me.Button1.Location = New System.Drawing.Point(128, 56)
    Me.Button1.Size = New System.Drawing.Size(108, 44)
    Me.Button1.Text = "XSense RFID"
    '
    'btnTemperature
    '
    Me.btnTemperature.Location = New System.Drawing.Point(8, 56)
    Me.btnTemperature.Size = New System.Drawing.Size(108, 44)
    Me.btnTemperature.Text = "Temp Record"
    '
    'btnMessages
    '
    Me.btnMessages.Location = New System.Drawing.Point(128, 6)
    Me.btnMessages.Size = New System.Drawing.Size(108, 44)
    Me.btnMessages.Text = "Messages"
    '
    'btnEnquiryLite
    '
    Me.btnEnquiryLite.Location = New System.Drawing.Point(8, 6)
    Me.btnEnquiryLite.Size = New System.Drawing.Size(108, 44)
    Me.btnEnquiryLite.Text = "Enquiry Lite"
    '
    'TabPage4
    '
    Me.TabPage4.Controls.Add(Me.btnApplyHJHold)
    Me.TabPage4.Controls.Add(Me.btnPreCool)
    Me.TabPage4.Controls.Add(Me.btnTempRecord)
    Me.TabPage4.Controls.Add(Me.btnRoomQuery)
    Me.TabPage4.Controls.Add(Me.btnRFIDMarshalling)
    Me.TabPage4.Controls.Add(Me.btnRFIDLocations)
    Me.TabPage4.Location = New System.Drawing.Point(4, 4)
    Me.TabPage4.Size = New System.Drawing.Size(232, 206)
    Me.TabPage4.Text = "RFID"
    '
    'btnApplyHJHold
    '
    Me.btnApplyHJHold.Location = New System.Drawing.Point(8, 120)
    Me.btnApplyHJHold.Size = New System.Drawing.Size(108, 48)
    Me.btnApplyHJHold.Text = "Apply HJ Hold"
    '
    'btnPreCool
    '
    Me.btnPreCool.Location = New System.Drawing.Point(124, 64)
    Me.btnPreCool.Size = New System.Drawing.Size(108, 48)
    Me.btnPreCool.Text = "Precool Temp"
    '
    'btnTempRecord
    '
    Me.btnTempRecord.Location = New System.Drawing.Point(8, 64)
    Me.btnTempRecord.Size = New System.Drawing.Size(108, 48)
    Me.btnTempRecord.Text = "Temp. Recording"
    '
    'btnRoomQuery
    '
    Me.btnRoomQuery.Location = New System.Drawing.Point(124, 120)
    Me.btnRoomQuery.Size = New System.Drawing.Size(108, 48)
    Me.btnRoomQuery.Text = "Room Query"
    Me.btnRoomQuery.Visible = False
    '
    'btnRFIDMarshalling
    '
    Me.btnRFIDMarshalling.Location = New System.Drawing.Point(124, 8)
    Me.btnRFIDMarshalling.Size = New System.Drawing.Size(108, 48)
    Me.btnRFIDMarshalling.Text = "Marshalling"
    '
    'btnRFIDLocations
    '
    Me.btnRFIDLocations.Location = New System.Drawing.Point(8, 8)
    Me.btnRFIDLocations.Size = New System.Drawing.Size(108, 48)
    Me.btnRFIDLocations.Text = "Locations "
    '
    'TabPage3
    '
    Me.TabPage3.Controls.Add(Me.cmdNssBinTransfer)
    Me.TabPage3.Controls.Add(Me.btnBinReciepts)
    Me.TabPage3.Controls.Add(Me.btnNssBinReceipts)
    Me.TabPage3.Controls.Add(Me.cmdBinTransfer)
    Me.TabPage3.Controls.Add(Me.cmdCoolstoreTransfer)
    Me.TabPage3.Location = New System.Drawing.Point(4, 4)
    Me.TabPage3.Size = New System.Drawing.Size(232, 206)
    Me.TabPage3.Text = "Transfers"
    '
    'cmdNssBinTransfer
    '
    Me.cmdNssBinTransfer.Location = New System.Drawing.Point(124, 64)
    Me.cmdNssBinTransfer.Size = New System.Drawing.Size(108, 48)
    Me.cmdNssBinTransfer.Text = "NSS Bin Transfer"
    '
    'btnBinReciepts
    '
    Me.btnBinReciepts.Location = New System.Drawing.Point(8, 8)
    Me.btnBinReciepts.Size = New System.Drawing.Size(108, 48)
    Me.btnBinReciepts.Text = "Yard Bin Receipts"
    '
    'btnNssBinReceipts
    '
    Me.btnNssBinReceipts.Location = New System.Drawing.Point(8, 64)
    Me.btnNssBinReceipts.Size = New System.Drawing.Size(108, 48)
    Me.btnNssBinReceipts.Text = "NSS Bin Receipts"
    '
    'cmdBinTransfer
    '
    Me.cmdBinTransfer.Location = New System.Drawing.Point(124, 8)
    Me.cmdBinTransfer.Size = New System.Drawing.Size(108, 48)
    Me.cmdBinTransfer.Text = "Yard Bin Transfer"
    '
    'cmdCoolstoreTransfer
    '
    Me.cmdCoolstoreTransfer.Location = New System.Drawing.Point(8, 120)
    Me.cmdCoolstoreTransfer.Size = New System.Drawing.Size(108, 48)
    Me.cmdCoolstoreTransfer.Text = "Pallet Transfer"
    '
    'TabPage2
    '
    Me.TabPage2.Controls.Add(Me.btnContainer)
    Me.TabPage2.Controls.Add(Me.btnOrder)
    Me.TabPage2.Controls.Add(Me.cmdLoadoutsValidation)
    Me.TabPage2.Controls.Add(Me.cmdLoadouts)
    Me.TabPage2.Location = New System.Drawing.Point(4, 4)
    Me.TabPage2.Size = New System.Drawing.Size(232, 206)
    Me.TabPage2.Text = "Loadouts"
    '
    'btnContainer
    '
    Me.btnContainer.Location = New System.Drawing.Point(124, 60)
    Me.btnContainer.Size = New System.Drawing.Size(108, 48)
    Me.btnContainer.Text = "Loadout Note"
    '
    'btnOrder
    '
    Me.btnOrder.Location = New System.Drawing.Point(8, 60)
    Me.btnOrder.Size = New System.Drawing.Size(108, 48)
    Me.btnOrder.Text = "By Order"
    '
    'cmdLoadoutsValidation
    '
    Me.cmdLoadoutsValidation.Location = New System.Drawing.Point(124, 8)
    Me.cmdLoadoutsValidation.Size = New System.Drawing.Size(108, 48)
    Me.cmdLoadoutsValidation.Text = "Envelope"
    '
    'cmdLoadouts
    '
    Me.cmdLoadouts.Location = New System.Drawing.Point(8, 8)
    Me.cmdLoadouts.Size = New System.Drawing.Size(108, 48)
    Me.cmdLoadouts.Text = "Loadouts"
    '
    'MenuItem22
    '
    Me.MenuItem22.Text = "Temperature Recording Tables"
    '
    'MainMenu
    '
    Me.ControlBox = False
    Me.Controls.Add(Me.tabRF)
    Me.Controls.Add(Me.PictureBox1)
    Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
    Me.Menu = Me.mnuMenu
    Me.Text = "Kiwi Plus RF"
    Me.WindowState = System.Windows.Forms.FormWindowState.Maximized

  End Sub

End Class

Partial Public Class GarnevikBinReceipts
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.tabGarnevikBins = New System.Windows.Forms.TabControl
        Me.tabNewTruck = New System.Windows.Forms.TabPage
        Me.txtBinPickedDateYear = New System.Windows.Forms.TextBox
        Me.txtBinPickedDateMonth = New System.Windows.Forms.TextBox
        Me.Label36 = New System.Windows.Forms.Label
        Me.txtBinPickedDateDay = New System.Windows.Forms.TextBox
        Me.txtBinType = New System.Windows.Forms.TextBox
        Me.btnNewTruck = New System.Windows.Forms.Button
        Me.txtScannedExpectedQuantity = New System.Windows.Forms.TextBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.txtBinsScanned = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.txtScanBin = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.tabTruckDockets = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.txtTruckNo = New System.Windows.Forms.TextBox
        Me.lblTruckNo = New System.Windows.Forms.Label
        Me.txtBinLocation = New System.Windows.Forms.TextBox
        Me.txtPickCo = New System.Windows.Forms.TextBox
        Me.txtTruckCo = New System.Windows.Forms.TextBox
        Me.txtDatePickedYear = New System.Windows.Forms.TextBox
        Me.txtDatePickedMonth = New System.Windows.Forms.TextBox
        Me.chkEndTruck = New System.Windows.Forms.CheckBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.txtDatePickedDay = New System.Windows.Forms.TextBox
        Me.txtDateRecieved = New System.Windows.Forms.TextBox
        Me.txtExpectedQuantity = New System.Windows.Forms.TextBox
        Me.txtDocketNumber = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.txtTab2BinLocation = New System.Windows.Forms.TextBox
        Me.txtTab2PickCo = New System.Windows.Forms.TextBox
        Me.txtTab2TruckCo = New System.Windows.Forms.TextBox
        Me.txtTab2DatePickedYear = New System.Windows.Forms.TextBox
        Me.txtTab2DatePickedMonth = New System.Windows.Forms.TextBox
        Me.txtTab2DatePickedDay = New System.Windows.Forms.TextBox
        Me.chkTab2EndTruck = New System.Windows.Forms.CheckBox
        Me.Label15 = New System.Windows.Forms.Label
        Me.txtTab2DateRecieved = New System.Windows.Forms.TextBox
        Me.txtTab2ExpectedQuantity = New System.Windows.Forms.TextBox
        Me.txtTab2DocketNumber = New System.Windows.Forms.TextBox
        Me.Label16 = New System.Windows.Forms.Label
        Me.Label17 = New System.Windows.Forms.Label
        Me.Label18 = New System.Windows.Forms.Label
        Me.Label19 = New System.Windows.Forms.Label
        Me.Label20 = New System.Windows.Forms.Label
        Me.Label21 = New System.Windows.Forms.Label
        Me.TabPage3 = New System.Windows.Forms.TabPage
        Me.txtTab3BinLocation = New System.Windows.Forms.TextBox
        Me.txtTab3PickCo = New System.Windows.Forms.TextBox
        Me.txtTab3TruckCo = New System.Windows.Forms.TextBox
        Me.txtTab3DatePickedYear = New System.Windows.Forms.TextBox
        Me.txtTab3DatePickedMonth = New System.Windows.Forms.TextBox
        Me.txtTab3DatePickedDay = New System.Windows.Forms.TextBox
        Me.chkTab3EndTruck = New System.Windows.Forms.CheckBox
        Me.Label22 = New System.Windows.Forms.Label
        Me.txtTab3DateRecieved = New System.Windows.Forms.TextBox
        Me.txtTab3ExpectedQuantity = New System.Windows.Forms.TextBox
        Me.txtTab3DocketNumber = New System.Windows.Forms.TextBox
        Me.Label23 = New System.Windows.Forms.Label
        Me.Label24 = New System.Windows.Forms.Label
        Me.Label25 = New System.Windows.Forms.Label
        Me.Label26 = New System.Windows.Forms.Label
        Me.Label27 = New System.Windows.Forms.Label
        Me.Label28 = New System.Windows.Forms.Label
        Me.TabPage4 = New System.Windows.Forms.TabPage
        Me.txtTab4BinLocation = New System.Windows.Forms.TextBox
        Me.txtTab4PickCo = New System.Windows.Forms.TextBox
        Me.txtTab4TruckCo = New System.Windows.Forms.TextBox
        Me.txtTab4DatePickedYear = New System.Windows.Forms.TextBox
        Me.txtTab4DatePickedMonth = New System.Windows.Forms.TextBox
        Me.txtTab4DatePickedDay = New System.Windows.Forms.TextBox
        Me.chkTab4EndTruck = New System.Windows.Forms.CheckBox
        Me.Label29 = New System.Windows.Forms.Label
        Me.txtTab4DateRecieved = New System.Windows.Forms.TextBox
        Me.txtTab4ExpectedQuantity = New System.Windows.Forms.TextBox
        Me.txtTab4DocketNumber = New System.Windows.Forms.TextBox
        Me.Label30 = New System.Windows.Forms.Label
        Me.Label31 = New System.Windows.Forms.Label
        Me.Label32 = New System.Windows.Forms.Label
        Me.Label33 = New System.Windows.Forms.Label
        Me.Label34 = New System.Windows.Forms.Label
        Me.Label35 = New System.Windows.Forms.Label
        Me.btnBinList = New System.Windows.Forms.Button
        Me.btnScreen1Close = New System.Windows.Forms.Button
        Me.proLoading = New System.Windows.Forms.ProgressBar
        Me.tabViewDockets = New System.Windows.Forms.TabPage
        Me.btnBinListProcessDockets = New System.Windows.Forms.Button
        Me.btnBinListDeleteDocket = New System.Windows.Forms.Button
        Me.cmbBinListDockets = New System.Windows.Forms.ComboBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.txtBinListBinCount = New System.Windows.Forms.TextBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.btnBinListDelete = New System.Windows.Forms.Button
        Me.btnBinListBack = New System.Windows.Forms.Button
        Me.grdBinList = New System.Windows.Forms.DataGrid
        Me.tabProcessDockets = New System.Windows.Forms.TabPage
        Me.lblProcessDockets = New System.Windows.Forms.Label
        Me.btnConvertToFile = New System.Windows.Forms.Button
        Me.txtBatchedDockets = New System.Windows.Forms.TextBox
        Me.Label14 = New System.Windows.Forms.Label
        Me.grdBatchedDockets = New System.Windows.Forms.DataGrid
        Me.btnNew = New System.Windows.Forms.Button
        Me.Button1 = New System.Windows.Forms.Button
        Me.tabMasterDataSelect = New System.Windows.Forms.TabPage
        Me.btnSelect = New System.Windows.Forms.Button
        Me.lblMasterdataSelection = New System.Windows.Forms.Label
        Me.lstMasterdata = New System.Windows.Forms.ListBox
        '
        'tabGarnevikBins
        '
        Me.tabGarnevikBins.Controls.Add(Me.tabNewTruck)
        Me.tabGarnevikBins.Controls.Add(Me.tabViewDockets)
        Me.tabGarnevikBins.Controls.Add(Me.tabProcessDockets)
        Me.tabGarnevikBins.Controls.Add(Me.tabMasterDataSelect)
        Me.tabGarnevikBins.SelectedIndex = 0
        Me.tabGarnevikBins.Size = New System.Drawing.Size(878, 324)
        '
        'tabNewTruck
        '
        Me.tabNewTruck.Controls.Add(Me.txtBinPickedDateYear)
        Me.tabNewTruck.Controls.Add(Me.txtBinPickedDateMonth)
        Me.tabNewTruck.Controls.Add(Me.Label36)
        Me.tabNewTruck.Controls.Add(Me.txtBinPickedDateDay)
        Me.tabNewTruck.Controls.Add(Me.txtBinType)
        Me.tabNewTruck.Controls.Add(Me.btnNewTruck)
        Me.tabNewTruck.Controls.Add(Me.txtScannedExpectedQuantity)
        Me.tabNewTruck.Controls.Add(Me.Label11)
        Me.tabNewTruck.Controls.Add(Me.txtBinsScanned)
        Me.tabNewTruck.Controls.Add(Me.Label10)
        Me.tabNewTruck.Controls.Add(Me.Label7)
        Me.tabNewTruck.Controls.Add(Me.txtScanBin)
        Me.tabNewTruck.Controls.Add(Me.Label8)
        Me.tabNewTruck.Controls.Add(Me.tabTruckDockets)
        Me.tabNewTruck.Controls.Add(Me.btnBinList)
        Me.tabNewTruck.Controls.Add(Me.btnScreen1Close)
        Me.tabNewTruck.Controls.Add(Me.proLoading)
        Me.tabNewTruck.Location = New System.Drawing.Point(4, 4)
        Me.tabNewTruck.Size = New System.Drawing.Size(870, 298)
        Me.tabNewTruck.Text = "New"
        '
        'txtBinPickedDateYear
        '
        Me.txtBinPickedDateYear.Location = New System.Drawing.Point(818, 268)
        Me.txtBinPickedDateYear.ReadOnly = True
        Me.txtBinPickedDateYear.Size = New System.Drawing.Size(48, 20)
        Me.txtBinPickedDateYear.Text = ""
        Me.txtBinPickedDateYear.Visible = False
        '
        'txtBinPickedDateMonth
        '
        Me.txtBinPickedDateMonth.Location = New System.Drawing.Point(780, 268)
        Me.txtBinPickedDateMonth.Size = New System.Drawing.Size(32, 20)
        Me.txtBinPickedDateMonth.Text = ""
        Me.txtBinPickedDateMonth.Visible = False
        '
        'Label36
        '
        Me.Label36.Location = New System.Drawing.Point(636, 268)
        Me.Label36.Size = New System.Drawing.Size(95, 16)
        Me.Label36.Text = "Bin Picked Date:"
        Me.Label36.Visible = False
        '
        'txtBinPickedDateDay
        '
        Me.txtBinPickedDateDay.Location = New System.Drawing.Point(740, 268)
        Me.txtBinPickedDateDay.Size = New System.Drawing.Size(32, 20)
        Me.txtBinPickedDateDay.Text = ""
        Me.txtBinPickedDateDay.Visible = False
        '
        'txtBinType
        '
        Me.txtBinType.Location = New System.Drawing.Point(95, 207)
        Me.txtBinType.Size = New System.Drawing.Size(142, 20)
        Me.txtBinType.Text = ""
        '
        'btnNewTruck
        '
        Me.btnNewTruck.Location = New System.Drawing.Point(169, 264)
        Me.btnNewTruck.Size = New System.Drawing.Size(68, 24)
        Me.btnNewTruck.Text = "New"
        '
        'txtScannedExpectedQuantity
        '
        Me.txtScannedExpectedQuantity.Location = New System.Drawing.Point(213, 184)
        Me.txtScannedExpectedQuantity.ReadOnly = True
        Me.txtScannedExpectedQuantity.Size = New System.Drawing.Size(24, 20)
        Me.txtScannedExpectedQuantity.Text = "0"
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(196, 188)
        Me.Label11.Size = New System.Drawing.Size(19, 12)
        Me.Label11.Text = "Of"
        '
        'txtBinsScanned
        '
        Me.txtBinsScanned.Location = New System.Drawing.Point(169, 184)
        Me.txtBinsScanned.ReadOnly = True
        Me.txtBinsScanned.Size = New System.Drawing.Size(24, 20)
        Me.txtBinsScanned.Text = "0"
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(5, 188)
        Me.Label10.Size = New System.Drawing.Size(140, 12)
        Me.Label10.Text = "No. Of Bins Scanned:"
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(5, 210)
        Me.Label7.Size = New System.Drawing.Size(59, 16)
        Me.Label7.Text = "Bin Type:"
        '
        'txtScanBin
        '
        Me.txtScanBin.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold)
        Me.txtScanBin.Location = New System.Drawing.Point(55, 230)
        Me.txtScanBin.Size = New System.Drawing.Size(182, 29)
        Me.txtScanBin.Text = ""
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(6, 231)
        Me.Label8.Size = New System.Drawing.Size(50, 32)
        Me.Label8.Text = "Bin Number:"
        '
        'tabTruckDockets
        '
        Me.tabTruckDockets.Controls.Add(Me.TabPage1)
        Me.tabTruckDockets.Controls.Add(Me.TabPage2)
        Me.tabTruckDockets.Controls.Add(Me.TabPage3)
        Me.tabTruckDockets.Controls.Add(Me.TabPage4)
        Me.tabTruckDockets.SelectedIndex = 0
        Me.tabTruckDockets.Size = New System.Drawing.Size(878, 180)
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.txtTruckNo)
        Me.TabPage1.Controls.Add(Me.lblTruckNo)
        Me.TabPage1.Controls.Add(Me.txtBinLocation)
        Me.TabPage1.Controls.Add(Me.txtPickCo)
        Me.TabPage1.Controls.Add(Me.txtTruckCo)
        Me.TabPage1.Controls.Add(Me.txtDatePickedYear)
        Me.TabPage1.Controls.Add(Me.txtDatePickedMonth)
        Me.TabPage1.Controls.Add(Me.chkEndTruck)
        Me.TabPage1.Controls.Add(Me.Label9)
        Me.TabPage1.Controls.Add(Me.txtDatePickedDay)
        Me.TabPage1.Controls.Add(Me.txtDateRecieved)
        Me.TabPage1.Controls.Add(Me.txtExpectedQuantity)
        Me.TabPage1.Controls.Add(Me.txtDocketNumber)
        Me.TabPage1.Controls.Add(Me.Label6)
        Me.TabPage1.Controls.Add(Me.Label5)
        Me.TabPage1.Controls.Add(Me.Label4)
        Me.TabPage1.Controls.Add(Me.Label3)
        Me.TabPage1.Controls.Add(Me.Label2)
        Me.TabPage1.Controls.Add(Me.Label1)
        Me.TabPage1.Location = New System.Drawing.Point(4, 4)
        Me.TabPage1.Size = New System.Drawing.Size(870, 154)
        '
        'txtTruckNo
        '
        Me.txtTruckNo.Location = New System.Drawing.Point(192, 24)
        Me.txtTruckNo.Size = New System.Drawing.Size(40, 20)
        Me.txtTruckNo.Text = ""
        Me.txtTruckNo.Visible = False
        '
        'lblTruckNo
        '
        Me.lblTruckNo.Location = New System.Drawing.Point(140, 26)
        Me.lblTruckNo.Size = New System.Drawing.Size(52, 16)
        Me.lblTruckNo.Text = "Truck No"
        Me.lblTruckNo.Visible = False
        '
        'txtBinLocation
        '
        Me.txtBinLocation.Location = New System.Drawing.Point(96, 68)
        Me.txtBinLocation.Size = New System.Drawing.Size(136, 20)
        Me.txtBinLocation.Text = ""
        '
        'txtPickCo
        '
        Me.txtPickCo.Location = New System.Drawing.Point(96, 46)
        Me.txtPickCo.Size = New System.Drawing.Size(136, 20)
        Me.txtPickCo.Text = ""
        '
        'txtTruckCo
        '
        Me.txtTruckCo.Location = New System.Drawing.Point(96, 24)
        Me.txtTruckCo.Size = New System.Drawing.Size(136, 20)
        Me.txtTruckCo.Text = ""
        '
        'txtDatePickedYear
        '
        Me.txtDatePickedYear.Location = New System.Drawing.Point(184, 90)
        Me.txtDatePickedYear.ReadOnly = True
        Me.txtDatePickedYear.Size = New System.Drawing.Size(48, 20)
        Me.txtDatePickedYear.Text = ""
        '
        'txtDatePickedMonth
        '
        Me.txtDatePickedMonth.Location = New System.Drawing.Point(140, 90)
        Me.txtDatePickedMonth.Size = New System.Drawing.Size(32, 20)
        Me.txtDatePickedMonth.Text = ""
        '
        'chkEndTruck
        '
        Me.chkEndTruck.Location = New System.Drawing.Point(144, 134)
        Me.chkEndTruck.Size = New System.Drawing.Size(84, 16)
        Me.chkEndTruck.Text = "Last Load"
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(4, 92)
        Me.Label9.Size = New System.Drawing.Size(88, 16)
        Me.Label9.Text = "Picked Date:"
        '
        'txtDatePickedDay
        '
        Me.txtDatePickedDay.Location = New System.Drawing.Point(96, 90)
        Me.txtDatePickedDay.Size = New System.Drawing.Size(32, 20)
        Me.txtDatePickedDay.Text = ""
        '
        'txtDateRecieved
        '
        Me.txtDateRecieved.Location = New System.Drawing.Point(96, 111)
        Me.txtDateRecieved.ReadOnly = True
        Me.txtDateRecieved.Size = New System.Drawing.Size(136, 20)
        Me.txtDateRecieved.Text = ""
        '
        'txtExpectedQuantity
        '
        Me.txtExpectedQuantity.Location = New System.Drawing.Point(96, 132)
        Me.txtExpectedQuantity.Size = New System.Drawing.Size(32, 20)
        Me.txtExpectedQuantity.Text = ""
        '
        'txtDocketNumber
        '
        Me.txtDocketNumber.Location = New System.Drawing.Point(96, 2)
        Me.txtDocketNumber.MaxLength = 8
        Me.txtDocketNumber.Size = New System.Drawing.Size(136, 20)
        Me.txtDocketNumber.Text = ""
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(4, 114)
        Me.Label6.Size = New System.Drawing.Size(88, 16)
        Me.Label6.Text = "Received Date:"
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(3, 70)
        Me.Label5.Size = New System.Drawing.Size(93, 16)
        Me.Label5.Text = "Target Location:"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(4, 135)
        Me.Label4.Size = New System.Drawing.Size(88, 16)
        Me.Label4.Text = "Expected Qty:"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(4, 48)
        Me.Label3.Size = New System.Drawing.Size(88, 16)
        Me.Label3.Text = "Pick Gang:"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(4, 26)
        Me.Label2.Size = New System.Drawing.Size(92, 16)
        Me.Label2.Text = "Truck Company:"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(4, 5)
        Me.Label1.Size = New System.Drawing.Size(92, 16)
        Me.Label1.Text = "Docket Number:"
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.txtTab2BinLocation)
        Me.TabPage2.Controls.Add(Me.txtTab2PickCo)
        Me.TabPage2.Controls.Add(Me.txtTab2TruckCo)
        Me.TabPage2.Controls.Add(Me.txtTab2DatePickedYear)
        Me.TabPage2.Controls.Add(Me.txtTab2DatePickedMonth)
        Me.TabPage2.Controls.Add(Me.txtTab2DatePickedDay)
        Me.TabPage2.Controls.Add(Me.chkTab2EndTruck)
        Me.TabPage2.Controls.Add(Me.Label15)
        Me.TabPage2.Controls.Add(Me.txtTab2DateRecieved)
        Me.TabPage2.Controls.Add(Me.txtTab2ExpectedQuantity)
        Me.TabPage2.Controls.Add(Me.txtTab2DocketNumber)
        Me.TabPage2.Controls.Add(Me.Label16)
        Me.TabPage2.Controls.Add(Me.Label17)
        Me.TabPage2.Controls.Add(Me.Label18)
        Me.TabPage2.Controls.Add(Me.Label19)
        Me.TabPage2.Controls.Add(Me.Label20)
        Me.TabPage2.Controls.Add(Me.Label21)
        Me.TabPage2.Location = New System.Drawing.Point(4, 4)
        Me.TabPage2.Size = New System.Drawing.Size(870, 154)
        '
        'txtTab2BinLocation
        '
        Me.txtTab2BinLocation.Location = New System.Drawing.Point(96, 68)
        Me.txtTab2BinLocation.Size = New System.Drawing.Size(136, 20)
        Me.txtTab2BinLocation.Text = ""
        '
        'txtTab2PickCo
        '
        Me.txtTab2PickCo.Location = New System.Drawing.Point(96, 46)
        Me.txtTab2PickCo.Size = New System.Drawing.Size(136, 20)
        Me.txtTab2PickCo.Text = ""
        '
        'txtTab2TruckCo
        '
        Me.txtTab2TruckCo.Location = New System.Drawing.Point(96, 24)
        Me.txtTab2TruckCo.Size = New System.Drawing.Size(136, 20)
        Me.txtTab2TruckCo.Text = ""
        '
        'txtTab2DatePickedYear
        '
        Me.txtTab2DatePickedYear.Location = New System.Drawing.Point(184, 90)
        Me.txtTab2DatePickedYear.ReadOnly = True
        Me.txtTab2DatePickedYear.Size = New System.Drawing.Size(48, 20)
        Me.txtTab2DatePickedYear.Text = ""
        '
        'txtTab2DatePickedMonth
        '
        Me.txtTab2DatePickedMonth.Location = New System.Drawing.Point(140, 90)
        Me.txtTab2DatePickedMonth.Size = New System.Drawing.Size(32, 20)
        Me.txtTab2DatePickedMonth.Text = ""
        '
        'txtTab2DatePickedDay
        '
        Me.txtTab2DatePickedDay.Location = New System.Drawing.Point(96, 90)
        Me.txtTab2DatePickedDay.Size = New System.Drawing.Size(32, 20)
        Me.txtTab2DatePickedDay.Text = ""
        '
        'chkTab2EndTruck
        '
        Me.chkTab2EndTruck.Location = New System.Drawing.Point(144, 134)
        Me.chkTab2EndTruck.Size = New System.Drawing.Size(80, 16)
        Me.chkTab2EndTruck.Text = "Last Load"
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(4, 92)
        Me.Label15.Size = New System.Drawing.Size(92, 16)
        Me.Label15.Text = "Picked Date:"
        '
        'txtTab2DateRecieved
        '
        Me.txtTab2DateRecieved.Location = New System.Drawing.Point(96, 111)
        Me.txtTab2DateRecieved.ReadOnly = True
        Me.txtTab2DateRecieved.Size = New System.Drawing.Size(136, 20)
        Me.txtTab2DateRecieved.Text = ""
        '
        'txtTab2ExpectedQuantity
        '
        Me.txtTab2ExpectedQuantity.Location = New System.Drawing.Point(96, 132)
        Me.txtTab2ExpectedQuantity.Size = New System.Drawing.Size(32, 20)
        Me.txtTab2ExpectedQuantity.Text = ""
        '
        'txtTab2DocketNumber
        '
        Me.txtTab2DocketNumber.Location = New System.Drawing.Point(96, 2)
        Me.txtTab2DocketNumber.Size = New System.Drawing.Size(136, 20)
        Me.txtTab2DocketNumber.Text = ""
        '
        'Label16
        '
        Me.Label16.Location = New System.Drawing.Point(4, 116)
        Me.Label16.Size = New System.Drawing.Size(100, 16)
        Me.Label16.Text = "Recieved Date:"
        '
        'Label17
        '
        Me.Label17.Location = New System.Drawing.Point(4, 72)
        Me.Label17.Size = New System.Drawing.Size(100, 16)
        Me.Label17.Text = "Target Location:"
        '
        'Label18
        '
        Me.Label18.Location = New System.Drawing.Point(4, 136)
        Me.Label18.Size = New System.Drawing.Size(100, 16)
        Me.Label18.Text = "Expected Quantity:"
        '
        'Label19
        '
        Me.Label19.Location = New System.Drawing.Point(4, 48)
        Me.Label19.Size = New System.Drawing.Size(100, 16)
        Me.Label19.Text = "Pick Gang:"
        '
        'Label20
        '
        Me.Label20.Location = New System.Drawing.Point(4, 25)
        Me.Label20.Size = New System.Drawing.Size(100, 16)
        Me.Label20.Text = "Truck Company:"
        '
        'Label21
        '
        Me.Label21.Location = New System.Drawing.Point(4, 5)
        Me.Label21.Size = New System.Drawing.Size(100, 16)
        Me.Label21.Text = "Docket Number:"
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.txtTab3BinLocation)
        Me.TabPage3.Controls.Add(Me.txtTab3PickCo)
        Me.TabPage3.Controls.Add(Me.txtTab3TruckCo)
        Me.TabPage3.Controls.Add(Me.txtTab3DatePickedYear)
        Me.TabPage3.Controls.Add(Me.txtTab3DatePickedMonth)
        Me.TabPage3.Controls.Add(Me.txtTab3DatePickedDay)
        Me.TabPage3.Controls.Add(Me.chkTab3EndTruck)
        Me.TabPage3.Controls.Add(Me.Label22)
        Me.TabPage3.Controls.Add(Me.txtTab3DateRecieved)
        Me.TabPage3.Controls.Add(Me.txtTab3ExpectedQuantity)
        Me.TabPage3.Controls.Add(Me.txtTab3DocketNumber)
        Me.TabPage3.Controls.Add(Me.Label23)
        Me.TabPage3.Controls.Add(Me.Label24)
        Me.TabPage3.Controls.Add(Me.Label25)
        Me.TabPage3.Controls.Add(Me.Label26)
        Me.TabPage3.Controls.Add(Me.Label27)
        Me.TabPage3.Controls.Add(Me.Label28)
        Me.TabPage3.Location = New System.Drawing.Point(4, 4)
        Me.TabPage3.Size = New System.Drawing.Size(870, 154)
        '
        'txtTab3BinLocation
        '
        Me.txtTab3BinLocation.Location = New System.Drawing.Point(96, 68)
        Me.txtTab3BinLocation.Size = New System.Drawing.Size(136, 20)
        Me.txtTab3BinLocation.Text = ""
        '
        'txtTab3PickCo
        '
        Me.txtTab3PickCo.Location = New System.Drawing.Point(96, 46)
        Me.txtTab3PickCo.Size = New System.Drawing.Size(136, 20)
        Me.txtTab3PickCo.Text = ""
        '
        'txtTab3TruckCo
        '
        Me.txtTab3TruckCo.Location = New System.Drawing.Point(96, 24)
        Me.txtTab3TruckCo.Size = New System.Drawing.Size(136, 20)
        Me.txtTab3TruckCo.Text = ""
        '
        'txtTab3DatePickedYear
        '
        Me.txtTab3DatePickedYear.Location = New System.Drawing.Point(184, 90)
        Me.txtTab3DatePickedYear.ReadOnly = True
        Me.txtTab3DatePickedYear.Size = New System.Drawing.Size(48, 20)
        Me.txtTab3DatePickedYear.Text = ""
        '
        'txtTab3DatePickedMonth
        '
        Me.txtTab3DatePickedMonth.Location = New System.Drawing.Point(140, 90)
        Me.txtTab3DatePickedMonth.Size = New System.Drawing.Size(32, 20)
        Me.txtTab3DatePickedMonth.Text = ""
        '
        'txtTab3DatePickedDay
        '
        Me.txtTab3DatePickedDay.Location = New System.Drawing.Point(96, 90)
        Me.txtTab3DatePickedDay.Size = New System.Drawing.Size(32, 20)
        Me.txtTab3DatePickedDay.Text = ""
        '
        'chkTab3EndTruck
        '
        Me.chkTab3EndTruck.Location = New System.Drawing.Point(144, 134)
        Me.chkTab3EndTruck.Size = New System.Drawing.Size(80, 16)
        Me.chkTab3EndTruck.Text = "Last Load"
        '
        'Label22
        '
        Me.Label22.Location = New System.Drawing.Point(4, 92)
        Me.Label22.Size = New System.Drawing.Size(92, 16)
        Me.Label22.Text = "Picked Date:"
        '
        'txtTab3DateRecieved
        '
        Me.txtTab3DateRecieved.Location = New System.Drawing.Point(96, 111)
        Me.txtTab3DateRecieved.ReadOnly = True
        Me.txtTab3DateRecieved.Size = New System.Drawing.Size(136, 20)
        Me.txtTab3DateRecieved.Text = ""
        '
        'txtTab3ExpectedQuantity
        '
        Me.txtTab3ExpectedQuantity.Location = New System.Drawing.Point(96, 132)
        Me.txtTab3ExpectedQuantity.Size = New System.Drawing.Size(32, 20)
        Me.txtTab3ExpectedQuantity.Text = ""
        '
        'txtTab3DocketNumber
        '
        Me.txtTab3DocketNumber.Location = New System.Drawing.Point(96, 2)
        Me.txtTab3DocketNumber.Size = New System.Drawing.Size(136, 20)
        Me.txtTab3DocketNumber.Text = ""
        '
        'Label23
        '
        Me.Label23.Location = New System.Drawing.Point(4, 116)
        Me.Label23.Size = New System.Drawing.Size(100, 16)
        Me.Label23.Text = "Recieved Date:"
        '
        'Label24
        '
        Me.Label24.Location = New System.Drawing.Point(4, 72)
        Me.Label24.Size = New System.Drawing.Size(100, 16)
        Me.Label24.Text = "Target Location:"
        '
        'Label25
        '
        Me.Label25.Location = New System.Drawing.Point(4, 136)
        Me.Label25.Size = New System.Drawing.Size(100, 16)
        Me.Label25.Text = "Expected Quantity:"
        '
        'Label26
        '
        Me.Label26.Location = New System.Drawing.Point(4, 48)
        Me.Label26.Size = New System.Drawing.Size(100, 16)
        Me.Label26.Text = "Pick Gang:"
        '
        'Label27
        '
        Me.Label27.Location = New System.Drawing.Point(4, 25)
        Me.Label27.Size = New System.Drawing.Size(100, 16)
        Me.Label27.Text = "Truck Company:"
        '
        'Label28
        '
        Me.Label28.Location = New System.Drawing.Point(4, 5)
        Me.Label28.Size = New System.Drawing.Size(100, 16)
        Me.Label28.Text = "Docket Number:"
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.txtTab4BinLocation)
        Me.TabPage4.Controls.Add(Me.txtTab4PickCo)
        Me.TabPage4.Controls.Add(Me.txtTab4TruckCo)
        Me.TabPage4.Controls.Add(Me.txtTab4DatePickedYear)
        Me.TabPage4.Controls.Add(Me.txtTab4DatePickedMonth)
        Me.TabPage4.Controls.Add(Me.txtTab4DatePickedDay)
        Me.TabPage4.Controls.Add(Me.chkTab4EndTruck)
        Me.TabPage4.Controls.Add(Me.Label29)
        Me.TabPage4.Controls.Add(Me.txtTab4DateRecieved)
        Me.TabPage4.Controls.Add(Me.txtTab4ExpectedQuantity)
        Me.TabPage4.Controls.Add(Me.txtTab4DocketNumber)
        Me.TabPage4.Controls.Add(Me.Label30)
        Me.TabPage4.Controls.Add(Me.Label31)
        Me.TabPage4.Controls.Add(Me.Label32)
        Me.TabPage4.Controls.Add(Me.Label33)
        Me.TabPage4.Controls.Add(Me.Label34)
        Me.TabPage4.Controls.Add(Me.Label35)
        Me.TabPage4.Location = New System.Drawing.Point(4, 4)
        Me.TabPage4.Size = New System.Drawing.Size(870, 154)
        '
        'txtTab4BinLocation
        '
        Me.txtTab4BinLocation.Location = New System.Drawing.Point(96, 68)
        Me.txtTab4BinLocation.Size = New System.Drawing.Size(136, 20)
        Me.txtTab4BinLocation.Text = ""
        '
        'txtTab4PickCo
        '
        Me.txtTab4PickCo.Location = New System.Drawing.Point(96, 46)
        Me.txtTab4PickCo.Size = New System.Drawing.Size(136, 20)
        Me.txtTab4PickCo.Text = ""
        '
        'txtTab4TruckCo
        '
        Me.txtTab4TruckCo.Location = New System.Drawing.Point(96, 24)
        Me.txtTab4TruckCo.Size = New System.Drawing.Size(136, 20)
        Me.txtTab4TruckCo.Text = ""
        '
        'txtTab4DatePickedYear
        '
        Me.txtTab4DatePickedYear.Location = New System.Drawing.Point(184, 90)
        Me.txtTab4DatePickedYear.ReadOnly = True
        Me.txtTab4DatePickedYear.Size = New System.Drawing.Size(48, 20)
        Me.txtTab4DatePickedYear.Text = ""
        '
        'txtTab4DatePickedMonth
        '
        Me.txtTab4DatePickedMonth.Location = New System.Drawing.Point(140, 90)
        Me.txtTab4DatePickedMonth.Size = New System.Drawing.Size(32, 20)
        Me.txtTab4DatePickedMonth.Text = ""
        '
        'txtTab4DatePickedDay
        '
        Me.txtTab4DatePickedDay.Location = New System.Drawing.Point(96, 90)
        Me.txtTab4DatePickedDay.Size = New System.Drawing.Size(32, 20)
        Me.txtTab4DatePickedDay.Text = ""
        '
        'chkTab4EndTruck
        '
        Me.chkTab4EndTruck.Location = New System.Drawing.Point(144, 134)
        Me.chkTab4EndTruck.Size = New System.Drawing.Size(80, 16)
        Me.chkTab4EndTruck.Text = "Last Load"
        '
        'Label29
        '
        Me.Label29.Location = New System.Drawing.Point(4, 92)
        Me.Label29.Size = New System.Drawing.Size(92, 16)
        Me.Label29.Text = "Picked Date:"
        '
        'txtTab4DateRecieved
        '
        Me.txtTab4DateRecieved.Location = New System.Drawing.Point(96, 111)
        Me.txtTab4DateRecieved.ReadOnly = True
        Me.txtTab4DateRecieved.Size = New System.Drawing.Size(136, 20)
        Me.txtTab4DateRecieved.Text = ""
        '
        'txtTab4ExpectedQuantity
        '
        Me.txtTab4ExpectedQuantity.Location = New System.Drawing.Point(96, 132)
        Me.txtTab4ExpectedQuantity.Size = New System.Drawing.Size(32, 20)
        Me.txtTab4ExpectedQuantity.Text = ""
        '
        'txtTab4DocketNumber
        '
        Me.txtTab4DocketNumber.Location = New System.Drawing.Point(96, 2)
        Me.txtTab4DocketNumber.Size = New System.Drawing.Size(136, 20)
        Me.txtTab4DocketNumber.Text = ""
        '
        'Label30
        '
        Me.Label30.Location = New System.Drawing.Point(4, 116)
        Me.Label30.Size = New System.Drawing.Size(100, 16)
        Me.Label30.Text = "Recieved Date:"
        '
        'Label31
        '
        Me.Label31.Location = New System.Drawing.Point(4, 72)
        Me.Label31.Size = New System.Drawing.Size(100, 16)
        Me.Label31.Text = "Target Location:"
        '
        'Label32
        '
        Me.Label32.Location = New System.Drawing.Point(4, 136)
        Me.Label32.Size = New System.Drawing.Size(100, 16)
        Me.Label32.Text = "Expected Quantity:"
        '
        'Label33
        '
        Me.Label33.Location = New System.Drawing.Point(4, 48)
        Me.Label33.Size = New System.Drawing.Size(100, 16)
        Me.Label33.Text = "Pick Gang:"
        '
        'Label34
        '
        Me.Label34.Location = New System.Drawing.Point(4, 25)
        Me.Label34.Size = New System.Drawing.Size(100, 16)
        Me.Label34.Text = "Truck Company:"
        '
        'Label35
        '
        Me.Label35.Location = New System.Drawing.Point(4, 5)
        Me.Label35.Size = New System.Drawing.Size(100, 16)
        Me.Label35.Text = "Docket Number:"
        '
        'btnBinList
        '
        Me.btnBinList.Location = New System.Drawing.Point(88, 264)
        Me.btnBinList.Size = New System.Drawing.Size(68, 24)
        Me.btnBinList.Text = "Bin List"
        '
        'btnScreen1Close
        '
        Me.btnScreen1Close.Location = New System.Drawing.Point(8, 264)
        Me.btnScreen1Close.Size = New System.Drawing.Size(68, 24)
        Me.btnScreen1Close.Text = "Close"
        '
        'proLoading
        '
        Me.proLoading.Location = New System.Drawing.Point(20, 184)
        Me.proLoading.Size = New System.Drawing.Size(196, 12)
        '
        'tabViewDockets
        '
        Me.tabViewDockets.Controls.Add(Me.btnBinListProcessDockets)
        Me.tabViewDockets.Controls.Add(Me.btnBinListDeleteDocket)
        Me.tabViewDockets.Controls.Add(Me.cmbBinListDockets)
        Me.tabViewDockets.Controls.Add(Me.Label13)
        Me.tabViewDockets.Controls.Add(Me.txtBinListBinCount)
        Me.tabViewDockets.Controls.Add(Me.Label12)
        Me.tabViewDockets.Controls.Add(Me.btnBinListDelete)
        Me.tabViewDockets.Controls.Add(Me.btnBinListBack)
        Me.tabViewDockets.Controls.Add(Me.grdBinList)
        Me.tabViewDockets.Location = New System.Drawing.Point(4, 4)
        Me.tabViewDockets.Size = New System.Drawing.Size(870, 298)
        Me.tabViewDockets.Text = "View"
        '
        'btnBinListProcessDockets
        '
        Me.btnBinListProcessDockets.Location = New System.Drawing.Point(124, 264)
        Me.btnBinListProcessDockets.Size = New System.Drawing.Size(108, 24)
        Me.btnBinListProcessDockets.Text = "Process Dockets"
        '
        'btnBinListDeleteDocket
        '
        Me.btnBinListDeleteDocket.Location = New System.Drawing.Point(124, 232)
        Me.btnBinListDeleteDocket.Size = New System.Drawing.Size(108, 24)
        Me.btnBinListDeleteDocket.Text = "Delete Docket"
        '
        'cmbBinListDockets
        '
        Me.cmbBinListDockets.Location = New System.Drawing.Point(104, 4)
        Me.cmbBinListDockets.Size = New System.Drawing.Size(128, 21)
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(8, 8)
        Me.Label13.Size = New System.Drawing.Size(100, 16)
        Me.Label13.Text = "Docket Number:"
        '
        'txtBinListBinCount
        '
        Me.txtBinListBinCount.Location = New System.Drawing.Point(192, 208)
        Me.txtBinListBinCount.ReadOnly = True
        Me.txtBinListBinCount.Size = New System.Drawing.Size(40, 20)
        Me.txtBinListBinCount.Text = ""
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(8, 212)
        Me.Label12.Size = New System.Drawing.Size(180, 12)
        Me.Label12.Text = "Number Of Bins On This Docket:"
        '
        'btnBinListDelete
        '
        Me.btnBinListDelete.Location = New System.Drawing.Point(8, 232)
        Me.btnBinListDelete.Size = New System.Drawing.Size(108, 24)
        Me.btnBinListDelete.Text = "Delete Bin"
        '
        'btnBinListBack
        '
        Me.btnBinListBack.Location = New System.Drawing.Point(8, 264)
        Me.btnBinListBack.Size = New System.Drawing.Size(108, 24)
        Me.btnBinListBack.Text = "Back"
        '
        'grdBinList
        '
        Me.grdBinList.Location = New System.Drawing.Point(8, 30)
        Me.grdBinList.Size = New System.Drawing.Size(224, 174)
        Me.grdBinList.Text = "DataGrid1"
        '
        'tabProcessDockets
        '
        Me.tabProcessDockets.Controls.Add(Me.lblProcessDockets)
        Me.tabProcessDockets.Controls.Add(Me.btnConvertToFile)
        Me.tabProcessDockets.Controls.Add(Me.txtBatchedDockets)
        Me.tabProcessDockets.Controls.Add(Me.Label14)
        Me.tabProcessDockets.Controls.Add(Me.grdBatchedDockets)
        Me.tabProcessDockets.Controls.Add(Me.btnNew)
        Me.tabProcessDockets.Controls.Add(Me.Button1)
        Me.tabProcessDockets.Location = New System.Drawing.Point(4, 4)
        Me.tabProcessDockets.Size = New System.Drawing.Size(870, 298)
        Me.tabProcessDockets.Text = "Process"
        '
        'lblProcessDockets
        '
        Me.lblProcessDockets.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular)
        Me.lblProcessDockets.Location = New System.Drawing.Point(12, 200)
        Me.lblProcessDockets.Size = New System.Drawing.Size(220, 28)
        Me.lblProcessDockets.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'btnConvertToFile
        '
        Me.btnConvertToFile.Location = New System.Drawing.Point(8, 232)
        Me.btnConvertToFile.Size = New System.Drawing.Size(224, 24)
        Me.btnConvertToFile.Text = "Convert to File(s) and Send"
        '
        'txtBatchedDockets
        '
        Me.txtBatchedDockets.Location = New System.Drawing.Point(128, 4)
        Me.txtBatchedDockets.ReadOnly = True
        Me.txtBatchedDockets.Size = New System.Drawing.Size(104, 20)
        Me.txtBatchedDockets.Text = ""
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(8, 8)
        Me.Label14.Size = New System.Drawing.Size(120, 16)
        Me.Label14.Text = "Batched Dockets:"
        '
        'grdBatchedDockets
        '
        Me.grdBatchedDockets.Location = New System.Drawing.Point(8, 30)
        Me.grdBatchedDockets.Size = New System.Drawing.Size(224, 164)
        Me.grdBatchedDockets.Text = "DataGrid1"
        '
        'btnNew
        '
        Me.btnNew.Location = New System.Drawing.Point(124, 264)
        Me.btnNew.Size = New System.Drawing.Size(108, 24)
        Me.btnNew.Text = "New"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(8, 264)
        Me.Button1.Size = New System.Drawing.Size(108, 24)
        Me.Button1.Text = "Close"
        '
        'tabMasterDataSelect
        '
        Me.tabMasterDataSelect.Controls.Add(Me.btnSelect)
        Me.tabMasterDataSelect.Controls.Add(Me.lblMasterdataSelection)
        Me.tabMasterDataSelect.Controls.Add(Me.lstMasterdata)
        Me.tabMasterDataSelect.Location = New System.Drawing.Point(4, 4)
        Me.tabMasterDataSelect.Size = New System.Drawing.Size(870, 298)
        Me.tabMasterDataSelect.Text = "Select"
        '
        'btnSelect
        '
        Me.btnSelect.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular)
        Me.btnSelect.Location = New System.Drawing.Point(8, 228)
        Me.btnSelect.Size = New System.Drawing.Size(224, 60)
        Me.btnSelect.Text = "Select"
        '
        'lblMasterdataSelection
        '
        Me.lblMasterdataSelection.Location = New System.Drawing.Point(12, 8)
        Me.lblMasterdataSelection.Size = New System.Drawing.Size(220, 20)
        Me.lblMasterdataSelection.Text = "Please make your selection:"
        '
        'lstMasterdata
        '
        Me.lstMasterdata.Location = New System.Drawing.Point(8, 32)
        Me.lstMasterdata.Size = New System.Drawing.Size(224, 197)
        '
        'GarnevikBinReceipts
        '
        Me.ClientSize = New System.Drawing.Size(878, 327)
        Me.Controls.Add(Me.tabGarnevikBins)
        Me.Text = "Bin Receipts"

    End Sub

#End Region

End Class

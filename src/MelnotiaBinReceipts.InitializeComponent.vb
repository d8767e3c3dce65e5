Imports System.Data.SqlServerCe
Imports KiwiDataAccess

Partial Public Class MelnotiaBinReceipts
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(MelnotiaBinReceipts))
        Me.tabBinReciepts = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.btnReceiptOut = New System.Windows.Forms.Button
        Me.btnScreen1Next = New System.Windows.Forms.Button
        Me.btnScreen1Close = New System.Windows.Forms.Button
        Me.txtNote = New System.Windows.Forms.TextBox
        Me.cmbTruckCo = New System.Windows.Forms.ComboBox
        Me.cmbPickCo = New System.Windows.Forms.ComboBox
        Me.txtNoOfBins = New System.Windows.Forms.TextBox
        Me.btnDateFoward = New System.Windows.Forms.Button
        Me.btnDateBack = New System.Windows.Forms.Button
        Me.txtDateRecieved = New System.Windows.Forms.TextBox
        Me.txtReceiptNo = New System.Windows.Forms.TextBox
        Me.proLoading = New System.Windows.Forms.ProgressBar
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.cmbBinType = New System.Windows.Forms.ComboBox
        Me.btnScreen2DateFoward = New System.Windows.Forms.Button
        Me.btnScreen2DateBack = New System.Windows.Forms.Button
        Me.txtDatePicked = New System.Windows.Forms.TextBox
        Me.btnScreen2New = New System.Windows.Forms.Button
        Me.txtScreen2MaturityArea = New System.Windows.Forms.TextBox
        Me.txtScreen2NoOfBins = New System.Windows.Forms.TextBox
        Me.txtScreen2BinsScanned = New System.Windows.Forms.TextBox
        Me.txtScreen2TruckCo = New System.Windows.Forms.TextBox
        Me.txtScreen2PickCo = New System.Windows.Forms.TextBox
        Me.txtScreen2DateRecieved = New System.Windows.Forms.TextBox
        Me.txtScreen2ReceiptNo = New System.Windows.Forms.TextBox
        Me.btnScreen3Scan = New System.Windows.Forms.Button
        Me.btnScreen2Back = New System.Windows.Forms.Button
        Me.btnScreen2Close = New System.Windows.Forms.Button
        Me.TabPage3 = New System.Windows.Forms.TabPage
        Me.txtBinNumber = New System.Windows.Forms.TextBox
        Me.txtVariety = New System.Windows.Forms.TextBox
        Me.txtGrowMethod = New System.Windows.Forms.TextBox
        Me.txtGrower = New System.Windows.Forms.TextBox
        Me.txtScanBin = New System.Windows.Forms.TextBox
        Me.btnChangeMtyArea = New System.Windows.Forms.Button
        Me.txtCurrentMaturityAreaCount = New System.Windows.Forms.TextBox
        Me.txtScreen3BinType = New System.Windows.Forms.TextBox
        Me.txtScreen3DatePicked = New System.Windows.Forms.TextBox
        Me.txtScreen3MaturityArea = New System.Windows.Forms.TextBox
        Me.txtScreen3NoOfBins = New System.Windows.Forms.TextBox
        Me.txtScreen3BinsScanned = New System.Windows.Forms.TextBox
        Me.btnScreen3Manual = New System.Windows.Forms.Button
        Me.btnScreen3List = New System.Windows.Forms.Button
        Me.btnScreen3Summary = New System.Windows.Forms.Button
        Me.btnScreen3New = New System.Windows.Forms.Button
        Me.TabPage4 = New System.Windows.Forms.TabPage
        Me.btnScreen4DateFoward = New System.Windows.Forms.Button
        Me.btnScreen4DateBack = New System.Windows.Forms.Button
        Me.cmbScreen4BinType = New System.Windows.Forms.ComboBox
        Me.txtScreen4DatePicked = New System.Windows.Forms.TextBox
        Me.txtScreen4BinNo = New System.Windows.Forms.TextBox
        Me.cmbScreen4GrowMethod = New System.Windows.Forms.ComboBox
        Me.cmbScreen4Variety = New System.Windows.Forms.ComboBox
        Me.txtScreen4MaurityArea = New System.Windows.Forms.TextBox
        Me.txtScreen4Grower = New System.Windows.Forms.TextBox
        Me.txtScreen4NoOfBins = New System.Windows.Forms.TextBox
        Me.txtScreen4BinsScanned = New System.Windows.Forms.TextBox
        Me.txtScreen4TruckCo = New System.Windows.Forms.TextBox
        Me.txtScreen4PickCo = New System.Windows.Forms.TextBox
        Me.txtScreen4DateRecieved = New System.Windows.Forms.TextBox
        Me.txtScreen4ReceiptNo = New System.Windows.Forms.TextBox
        Me.btnManualBinSave = New System.Windows.Forms.Button
        Me.btnScreen4Close = New System.Windows.Forms.Button
        Me.TabPage5 = New System.Windows.Forms.TabPage
        Me.btnScreen5ScanBins = New System.Windows.Forms.Button
        Me.btnScreen5Manual = New System.Windows.Forms.Button
        Me.btnScreen5List = New System.Windows.Forms.Button
        Me.btnScreen5Print = New System.Windows.Forms.Button
        Me.btnScreen5NewReceipt = New System.Windows.Forms.Button
        Me.grdSummary = New System.Windows.Forms.DataGrid
        Me.DataGridTableStyle1 = New System.Windows.Forms.DataGridTableStyle
        Me.txtScreen5NoOfBins = New System.Windows.Forms.TextBox
        Me.txtScreen5BinsScanned = New System.Windows.Forms.TextBox
        Me.Label37 = New System.Windows.Forms.Label
        Me.Label38 = New System.Windows.Forms.Label
        Me.Label39 = New System.Windows.Forms.Label
        Me.txtScreen5TruckCo = New System.Windows.Forms.TextBox
        Me.Label40 = New System.Windows.Forms.Label
        Me.TxtScreen5PickCo = New System.Windows.Forms.TextBox
        Me.Label41 = New System.Windows.Forms.Label
        Me.txtScreen5DateRecieved = New System.Windows.Forms.TextBox
        Me.Label42 = New System.Windows.Forms.Label
        Me.txtScreen5ReceiptNo = New System.Windows.Forms.TextBox
        Me.btnScreen5Close = New System.Windows.Forms.Button
        Me.TabPage6 = New System.Windows.Forms.TabPage
        Me.grdBinList = New System.Windows.Forms.DataGrid
        Me.btnScreen6ScanBins = New System.Windows.Forms.Button
        Me.btnScreen6Delete = New System.Windows.Forms.Button
        Me.btnScreen6Print = New System.Windows.Forms.Button
        Me.btnScreen6Manual = New System.Windows.Forms.Button
        Me.btnScreen6NewReceipt = New System.Windows.Forms.Button
        Me.btnScreen6Summary = New System.Windows.Forms.Button
        Me.txtScreen6NoOfBins = New System.Windows.Forms.TextBox
        Me.txtScreen6BinsScanned = New System.Windows.Forms.TextBox
        Me.Label43 = New System.Windows.Forms.Label
        Me.Label44 = New System.Windows.Forms.Label
        Me.Label45 = New System.Windows.Forms.Label
        Me.txtScreen6TruckCo = New System.Windows.Forms.TextBox
        Me.Label46 = New System.Windows.Forms.Label
        Me.txtScreen6PickCo = New System.Windows.Forms.TextBox
        Me.Label47 = New System.Windows.Forms.Label
        Me.txtScreen6DateRecieved = New System.Windows.Forms.TextBox
        Me.Label48 = New System.Windows.Forms.Label
        Me.txtScreen6ReceiptNo = New System.Windows.Forms.TextBox
        Me.btnScreen6Close = New System.Windows.Forms.Button
        Me.TabPage7 = New System.Windows.Forms.TabPage
        Me.btnScreen7Scan = New System.Windows.Forms.Button
        Me.btnScreen7Close = New System.Windows.Forms.Button
        Me.txtScreen7NoOfBins = New System.Windows.Forms.TextBox
        Me.Label54 = New System.Windows.Forms.Label
        Me.txtScreen7NoOfBinsToScan = New System.Windows.Forms.TextBox
        Me.txtScreen7BinsScanned = New System.Windows.Forms.TextBox
        Me.Label52 = New System.Windows.Forms.Label
        Me.Label53 = New System.Windows.Forms.Label
        Me.txtScreen7BinNumber = New System.Windows.Forms.TextBox
        Me.txtScreen7Variety = New System.Windows.Forms.TextBox
        Me.txtScreen7GrowMethod = New System.Windows.Forms.TextBox
        Me.txtScreen7Grower = New System.Windows.Forms.TextBox
        Me.Label50 = New System.Windows.Forms.Label
        Me.txtScreen7ScanBin = New System.Windows.Forms.TextBox
        Me.Label51 = New System.Windows.Forms.Label
        Me.txtScreen7ReceivingSite = New System.Windows.Forms.TextBox
        Me.Label49 = New System.Windows.Forms.Label
        Me.MainMenu1 = New System.Windows.Forms.MainMenu
        Me.tabBinReciepts.Controls.Add(Me.TabPage1)
        Me.tabBinReciepts.Controls.Add(Me.TabPage2)
        Me.tabBinReciepts.Controls.Add(Me.TabPage3)
        Me.tabBinReciepts.Controls.Add(Me.TabPage4)
        Me.tabBinReciepts.Controls.Add(Me.TabPage5)
        Me.tabBinReciepts.Controls.Add(Me.TabPage6)
        Me.tabBinReciepts.Controls.Add(Me.TabPage7)
        Me.tabBinReciepts.SelectedIndex = 0
        Me.tabBinReciepts.Size = New System.Drawing.Size(240, 292)
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.btnReceiptOut)
        Me.TabPage1.Controls.Add(Me.btnScreen1Next)
        Me.TabPage1.Controls.Add(Me.btnScreen1Close)
        Me.TabPage1.Controls.Add(Me.txtNote)
        Me.TabPage1.Controls.Add(Me.cmbTruckCo)
        Me.TabPage1.Controls.Add(Me.cmbPickCo)
        Me.TabPage1.Controls.Add(Me.txtNoOfBins)
        Me.TabPage1.Controls.Add(Me.btnDateFoward)
        Me.TabPage1.Controls.Add(Me.btnDateBack)
        Me.TabPage1.Controls.Add(Me.txtDateRecieved)
        Me.TabPage1.Controls.Add(Me.txtReceiptNo)
        Me.TabPage1.Controls.Add(Me.proLoading)
        Me.TabPage1.Location = New System.Drawing.Point(4, 4)
        Me.TabPage1.Size = New System.Drawing.Size(232, 266)
        Me.TabPage1.Text = "New Receipt"
        '
        'btnReceiptOut
        '
        Me.btnReceiptOut.Location = New System.Drawing.Point(64, 236)
        Me.btnReceiptOut.Size = New System.Drawing.Size(112, 24)
        Me.btnReceiptOut.Text = "Receipt Out"
        '
        'btnScreen1Next
        '
        Me.btnScreen1Next.Location = New System.Drawing.Point(184, 236)
        Me.btnScreen1Next.Size = New System.Drawing.Size(52, 24)
        Me.btnScreen1Next.Text = "Next"
        '
        'btnScreen1Close
        '
        Me.btnScreen1Close.Location = New System.Drawing.Point(4, 236)
        Me.btnScreen1Close.Size = New System.Drawing.Size(52, 24)
        Me.btnScreen1Close.Text = "Close"
        '
        'txtNote
        '
        Me.txtNote.Location = New System.Drawing.Point(68, 151)
        Me.txtNote.MaxLength = 6
        Me.txtNote.Size = New System.Drawing.Size(112, 20)
        Me.txtNote.Text = ""
        '
        'cmbTruckCo
        '
        Me.cmbTruckCo.Location = New System.Drawing.Point(68, 123)
        Me.cmbTruckCo.Size = New System.Drawing.Size(112, 21)
        '
        'cmbPickCo
        '
        Me.cmbPickCo.Location = New System.Drawing.Point(68, 95)
        Me.cmbPickCo.Size = New System.Drawing.Size(112, 21)
        '
        'txtNoOfBins
        '
        Me.txtNoOfBins.Location = New System.Drawing.Point(68, 67)
        Me.txtNoOfBins.Size = New System.Drawing.Size(112, 20)
        Me.txtNoOfBins.Text = ""
        '
        'btnDateFoward
        '
        Me.btnDateFoward.Location = New System.Drawing.Point(216, 34)
        Me.btnDateFoward.Size = New System.Drawing.Size(20, 20)
        Me.btnDateFoward.Text = ">"
        '
        'btnDateBack
        '
        Me.btnDateBack.Location = New System.Drawing.Point(191, 34)
        Me.btnDateBack.Size = New System.Drawing.Size(20, 20)
        Me.btnDateBack.Text = "<"
        '
        'txtDateRecieved
        '
        Me.txtDateRecieved.Location = New System.Drawing.Point(68, 36)
        Me.txtDateRecieved.ReadOnly = True
        Me.txtDateRecieved.Size = New System.Drawing.Size(112, 20)
        Me.txtDateRecieved.Text = ""
        '
        'txtReceiptNo
        '
        Me.txtReceiptNo.Location = New System.Drawing.Point(68, 8)
        Me.txtReceiptNo.Size = New System.Drawing.Size(112, 20)
        Me.txtReceiptNo.Text = ""
        '
        'proLoading
        '
        Me.proLoading.Location = New System.Drawing.Point(20, 184)
        Me.proLoading.Size = New System.Drawing.Size(196, 12)
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.cmbBinType)
        Me.TabPage2.Controls.Add(Me.btnScreen2DateFoward)
        Me.TabPage2.Controls.Add(Me.btnScreen2DateBack)
        Me.TabPage2.Controls.Add(Me.txtDatePicked)
        Me.TabPage2.Controls.Add(Me.btnScreen2New)
        Me.TabPage2.Controls.Add(Me.txtScreen2MaturityArea)
        Me.TabPage2.Controls.Add(Me.txtScreen2NoOfBins)
        Me.TabPage2.Controls.Add(Me.txtScreen2BinsScanned)
        Me.TabPage2.Controls.Add(Me.txtScreen2TruckCo)
        Me.TabPage2.Controls.Add(Me.txtScreen2PickCo)
        Me.TabPage2.Controls.Add(Me.txtScreen2DateRecieved)
        Me.TabPage2.Controls.Add(Me.txtScreen2ReceiptNo)
        Me.TabPage2.Controls.Add(Me.btnScreen3Scan)
        Me.TabPage2.Controls.Add(Me.btnScreen2Back)
        Me.TabPage2.Controls.Add(Me.btnScreen2Close)
        Me.TabPage2.Location = New System.Drawing.Point(4, 4)
        Me.TabPage2.Size = New System.Drawing.Size(232, 266)
        Me.TabPage2.Text = "Maturity Area"
        '
        'cmbBinType
        '
        Me.cmbBinType.Location = New System.Drawing.Point(92, 156)
        Me.cmbBinType.Size = New System.Drawing.Size(92, 21)
        '
        'btnScreen2DateFoward
        '
        Me.btnScreen2DateFoward.Location = New System.Drawing.Point(216, 130)
        Me.btnScreen2DateFoward.Size = New System.Drawing.Size(20, 20)
        Me.btnScreen2DateFoward.Text = ">"
        '
        'btnScreen2DateBack
        '
        Me.btnScreen2DateBack.Location = New System.Drawing.Point(192, 130)
        Me.btnScreen2DateBack.Size = New System.Drawing.Size(20, 20)
        Me.btnScreen2DateBack.Text = "<"
        '
        'txtDatePicked
        '
        Me.txtDatePicked.Location = New System.Drawing.Point(92, 130)
        Me.txtDatePicked.ReadOnly = True
        Me.txtDatePicked.Size = New System.Drawing.Size(92, 20)
        Me.txtDatePicked.Text = ""
        '
        'btnScreen2New
        '
        Me.btnScreen2New.Location = New System.Drawing.Point(64, 236)
        Me.btnScreen2New.Size = New System.Drawing.Size(52, 24)
        Me.btnScreen2New.Text = "New"
        '
        'txtScreen2MaturityArea
        '
        Me.txtScreen2MaturityArea.Location = New System.Drawing.Point(92, 103)
        Me.txtScreen2MaturityArea.Size = New System.Drawing.Size(92, 20)
        Me.txtScreen2MaturityArea.Text = ""
        '
        'txtScreen2NoOfBins
        '
        Me.txtScreen2NoOfBins.Location = New System.Drawing.Point(212, 36)
        Me.txtScreen2NoOfBins.Size = New System.Drawing.Size(24, 20)
        Me.txtScreen2NoOfBins.Text = "0"
        '
        'txtScreen2BinsScanned
        '
        Me.txtScreen2BinsScanned.Location = New System.Drawing.Point(212, 8)
        Me.txtScreen2BinsScanned.Size = New System.Drawing.Size(24, 20)
        Me.txtScreen2BinsScanned.Text = "0"
        '
        'txtScreen2TruckCo
        '
        Me.txtScreen2TruckCo.Location = New System.Drawing.Point(164, 72)
        Me.txtScreen2TruckCo.ReadOnly = True
        Me.txtScreen2TruckCo.Size = New System.Drawing.Size(72, 20)
        Me.txtScreen2TruckCo.Text = ""
        '
        'txtScreen2PickCo
        '
        Me.txtScreen2PickCo.Location = New System.Drawing.Point(44, 72)
        Me.txtScreen2PickCo.ReadOnly = True
        Me.txtScreen2PickCo.Size = New System.Drawing.Size(72, 20)
        Me.txtScreen2PickCo.Text = ""
        '
        'txtScreen2DateRecieved
        '
        Me.txtScreen2DateRecieved.Location = New System.Drawing.Point(68, 36)
        Me.txtScreen2DateRecieved.ReadOnly = True
        Me.txtScreen2DateRecieved.Size = New System.Drawing.Size(80, 20)
        Me.txtScreen2DateRecieved.Text = ""
        '
        'txtScreen2ReceiptNo
        '
        Me.txtScreen2ReceiptNo.Location = New System.Drawing.Point(68, 8)
        Me.txtScreen2ReceiptNo.ReadOnly = True
        Me.txtScreen2ReceiptNo.Size = New System.Drawing.Size(80, 20)
        Me.txtScreen2ReceiptNo.Text = ""
        '
        'btnScreen3Scan
        '
        Me.btnScreen3Scan.Location = New System.Drawing.Point(184, 236)
        Me.btnScreen3Scan.Size = New System.Drawing.Size(52, 24)
        Me.btnScreen3Scan.Text = "Scan"
        '
        'btnScreen2Back
        '
        Me.btnScreen2Back.Location = New System.Drawing.Point(124, 236)
        Me.btnScreen2Back.Size = New System.Drawing.Size(52, 24)
        Me.btnScreen2Back.Text = "Back"
        '
        'btnScreen2Close
        '
        Me.btnScreen2Close.Location = New System.Drawing.Point(4, 236)
        Me.btnScreen2Close.Size = New System.Drawing.Size(52, 24)
        Me.btnScreen2Close.Text = "Close"
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.txtBinNumber)
        Me.TabPage3.Controls.Add(Me.txtVariety)
        Me.TabPage3.Controls.Add(Me.txtGrowMethod)
        Me.TabPage3.Controls.Add(Me.txtGrower)
        Me.TabPage3.Controls.Add(Me.txtScanBin)
        Me.TabPage3.Controls.Add(Me.btnChangeMtyArea)
        Me.TabPage3.Controls.Add(Me.txtCurrentMaturityAreaCount)
        Me.TabPage3.Controls.Add(Me.txtScreen3BinType)
        Me.TabPage3.Controls.Add(Me.txtScreen3DatePicked)
        Me.TabPage3.Controls.Add(Me.txtScreen3MaturityArea)
        Me.TabPage3.Controls.Add(Me.txtScreen3NoOfBins)
        Me.TabPage3.Controls.Add(Me.txtScreen3BinsScanned)
        Me.TabPage3.Controls.Add(Me.btnScreen3Manual)
        Me.TabPage3.Controls.Add(Me.btnScreen3List)
        Me.TabPage3.Controls.Add(Me.btnScreen3Summary)
        Me.TabPage3.Controls.Add(Me.btnScreen3New)
        Me.TabPage3.Location = New System.Drawing.Point(4, 4)
        Me.TabPage3.Size = New System.Drawing.Size(232, 266)
        Me.TabPage3.Text = "Scan Bin"
        '
        'txtBinNumber
        '
        Me.txtBinNumber.Font = New System.Drawing.Font("Microsoft Sans Serif", 21.75!, System.Drawing.FontStyle.Bold)
        Me.txtBinNumber.Location = New System.Drawing.Point(128, 176)
        Me.txtBinNumber.Multiline = True
        Me.txtBinNumber.ReadOnly = True
        Me.txtBinNumber.Size = New System.Drawing.Size(108, 44)
        Me.txtBinNumber.Text = ""
        Me.txtBinNumber.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtVariety
        '
        Me.txtVariety.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.txtVariety.Location = New System.Drawing.Point(84, 201)
        Me.txtVariety.ReadOnly = True
        Me.txtVariety.Size = New System.Drawing.Size(36, 20)
        Me.txtVariety.Text = ""
        Me.txtVariety.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtGrowMethod
        '
        Me.txtGrowMethod.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.txtGrowMethod.Location = New System.Drawing.Point(44, 201)
        Me.txtGrowMethod.ReadOnly = True
        Me.txtGrowMethod.Size = New System.Drawing.Size(36, 20)
        Me.txtGrowMethod.Text = ""
        Me.txtGrowMethod.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtGrower
        '
        Me.txtGrower.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold)
        Me.txtGrower.Location = New System.Drawing.Point(44, 177)
        Me.txtGrower.Multiline = True
        Me.txtGrower.ReadOnly = True
        Me.txtGrower.Size = New System.Drawing.Size(76, 20)
        Me.txtGrower.Text = ""
        Me.txtGrower.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtScanBin
        '
        Me.txtScanBin.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold)
        Me.txtScanBin.Location = New System.Drawing.Point(8, 143)
        Me.txtScanBin.Size = New System.Drawing.Size(228, 26)
        Me.txtScanBin.Text = ""
        '
        'btnChangeMtyArea
        '
        Me.btnChangeMtyArea.Location = New System.Drawing.Point(164, 66)
        Me.btnChangeMtyArea.Size = New System.Drawing.Size(72, 46)
        Me.btnChangeMtyArea.Text = "Ch M Area"
        '
        'txtCurrentMaturityAreaCount
        '
        Me.txtCurrentMaturityAreaCount.Enabled = False
        Me.txtCurrentMaturityAreaCount.Location = New System.Drawing.Point(208, 39)
        Me.txtCurrentMaturityAreaCount.Size = New System.Drawing.Size(28, 20)
        Me.txtCurrentMaturityAreaCount.Text = "0"
        '
        'txtScreen3BinType
        '
        Me.txtScreen3BinType.Location = New System.Drawing.Point(90, 92)
        Me.txtScreen3BinType.ReadOnly = True
        Me.txtScreen3BinType.Size = New System.Drawing.Size(68, 20)
        Me.txtScreen3BinType.Text = ""
        '
        'txtScreen3DatePicked
        '
        Me.txtScreen3DatePicked.Location = New System.Drawing.Point(90, 66)
        Me.txtScreen3DatePicked.ReadOnly = True
        Me.txtScreen3DatePicked.Size = New System.Drawing.Size(68, 20)
        Me.txtScreen3DatePicked.Text = ""
        '
        'txtScreen3MaturityArea
        '
        Me.txtScreen3MaturityArea.Location = New System.Drawing.Point(90, 40)
        Me.txtScreen3MaturityArea.ReadOnly = True
        Me.txtScreen3MaturityArea.Size = New System.Drawing.Size(68, 20)
        Me.txtScreen3MaturityArea.Text = ""
        '
        'txtScreen3NoOfBins
        '
        Me.txtScreen3NoOfBins.Enabled = False
        Me.txtScreen3NoOfBins.Location = New System.Drawing.Point(208, 8)
        Me.txtScreen3NoOfBins.Size = New System.Drawing.Size(28, 20)
        Me.txtScreen3NoOfBins.Text = "0"
        '
        'txtScreen3BinsScanned
        '
        Me.txtScreen3BinsScanned.Enabled = False
        Me.txtScreen3BinsScanned.Location = New System.Drawing.Point(90, 8)
        Me.txtScreen3BinsScanned.Size = New System.Drawing.Size(68, 20)
        Me.txtScreen3BinsScanned.Text = "0"
        '
        'btnScreen3Manual
        '
        Me.btnScreen3Manual.Location = New System.Drawing.Point(64, 236)
        Me.btnScreen3Manual.Size = New System.Drawing.Size(52, 24)
        Me.btnScreen3Manual.Text = "Manual"
        '
        'btnScreen3List
        '
        Me.btnScreen3List.Location = New System.Drawing.Point(184, 236)
        Me.btnScreen3List.Size = New System.Drawing.Size(52, 24)
        Me.btnScreen3List.Text = "List"
        '
        'btnScreen3Summary
        '
        Me.btnScreen3Summary.Location = New System.Drawing.Point(124, 236)
        Me.btnScreen3Summary.Size = New System.Drawing.Size(52, 24)
        Me.btnScreen3Summary.Text = "Sumry"
        '
        'btnScreen3New
        '
        Me.btnScreen3New.Location = New System.Drawing.Point(4, 236)
        Me.btnScreen3New.Size = New System.Drawing.Size(52, 24)
        Me.btnScreen3New.Text = "New"
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.btnScreen4DateFoward)
        Me.TabPage4.Controls.Add(Me.btnScreen4DateBack)
        Me.TabPage4.Controls.Add(Me.cmbScreen4BinType)
        Me.TabPage4.Controls.Add(Me.txtScreen4DatePicked)
        Me.TabPage4.Controls.Add(Me.txtScreen4BinNo)
        Me.TabPage4.Controls.Add(Me.cmbScreen4GrowMethod)
        Me.TabPage4.Controls.Add(Me.cmbScreen4Variety)
        Me.TabPage4.Controls.Add(Me.txtScreen4MaurityArea)
        Me.TabPage4.Controls.Add(Me.txtScreen4Grower)
        Me.TabPage4.Controls.Add(Me.txtScreen4NoOfBins)
        Me.TabPage4.Controls.Add(Me.txtScreen4BinsScanned)
        Me.TabPage4.Controls.Add(Me.txtScreen4TruckCo)
        Me.TabPage4.Controls.Add(Me.txtScreen4PickCo)
        Me.TabPage4.Controls.Add(Me.txtScreen4DateRecieved)
        Me.TabPage4.Controls.Add(Me.txtScreen4ReceiptNo)
        Me.TabPage4.Controls.Add(Me.btnManualBinSave)
        Me.TabPage4.Controls.Add(Me.btnScreen4Close)
        Me.TabPage4.Location = New System.Drawing.Point(4, 4)
        Me.TabPage4.Size = New System.Drawing.Size(232, 266)
        Me.TabPage4.Text = "Manual Bin"
        '
        'btnScreen4DateFoward
        '
        Me.btnScreen4DateFoward.Location = New System.Drawing.Point(204, 194)
        Me.btnScreen4DateFoward.Size = New System.Drawing.Size(20, 20)
        Me.btnScreen4DateFoward.Text = ">"
        '
        'btnScreen4DateBack
        '
        Me.btnScreen4DateBack.Location = New System.Drawing.Point(180, 194)
        Me.btnScreen4DateBack.Size = New System.Drawing.Size(20, 20)
        Me.btnScreen4DateBack.Text = "<"
        '
        'cmbScreen4BinType
        '
        Me.cmbScreen4BinType.Location = New System.Drawing.Point(96, 216)
        Me.cmbScreen4BinType.Size = New System.Drawing.Size(76, 21)
        '
        'txtScreen4DatePicked
        '
        Me.txtScreen4DatePicked.Location = New System.Drawing.Point(96, 194)
        Me.txtScreen4DatePicked.ReadOnly = True
        Me.txtScreen4DatePicked.Size = New System.Drawing.Size(76, 20)
        Me.txtScreen4DatePicked.Text = ""
        '
        'txtScreen4BinNo
        '
        Me.txtScreen4BinNo.Location = New System.Drawing.Point(96, 172)
        Me.txtScreen4BinNo.MaxLength = 5
        Me.txtScreen4BinNo.Size = New System.Drawing.Size(76, 20)
        Me.txtScreen4BinNo.Text = ""
        '
        'cmbScreen4GrowMethod
        '
        Me.cmbScreen4GrowMethod.Location = New System.Drawing.Point(96, 148)
        Me.cmbScreen4GrowMethod.Size = New System.Drawing.Size(76, 21)
        '
        'cmbScreen4Variety
        '
        Me.cmbScreen4Variety.Location = New System.Drawing.Point(96, 125)
        Me.cmbScreen4Variety.Size = New System.Drawing.Size(76, 21)
        '
        'txtScreen4MaurityArea
        '
        Me.txtScreen4MaurityArea.Location = New System.Drawing.Point(96, 103)
        Me.txtScreen4MaurityArea.Size = New System.Drawing.Size(76, 20)
        Me.txtScreen4MaurityArea.Text = ""
        '
        'txtScreen4Grower
        '
        Me.txtScreen4Grower.Location = New System.Drawing.Point(96, 81)
        Me.txtScreen4Grower.MaxLength = 5
        Me.txtScreen4Grower.Size = New System.Drawing.Size(76, 20)
        Me.txtScreen4Grower.Text = ""
        '
        'txtScreen4NoOfBins
        '
        Me.txtScreen4NoOfBins.Location = New System.Drawing.Point(212, 32)
        Me.txtScreen4NoOfBins.Size = New System.Drawing.Size(24, 20)
        Me.txtScreen4NoOfBins.Text = "0"
        '
        'txtScreen4BinsScanned
        '
        Me.txtScreen4BinsScanned.Location = New System.Drawing.Point(212, 6)
        Me.txtScreen4BinsScanned.Size = New System.Drawing.Size(24, 20)
        Me.txtScreen4BinsScanned.Text = "0"
        '
        'txtScreen4TruckCo
        '
        Me.txtScreen4TruckCo.Location = New System.Drawing.Point(164, 56)
        Me.txtScreen4TruckCo.ReadOnly = True
        Me.txtScreen4TruckCo.Size = New System.Drawing.Size(72, 20)
        Me.txtScreen4TruckCo.Text = ""
        '
        'txtScreen4PickCo
        '
        Me.txtScreen4PickCo.Location = New System.Drawing.Point(44, 56)
        Me.txtScreen4PickCo.ReadOnly = True
        Me.txtScreen4PickCo.Size = New System.Drawing.Size(72, 20)
        Me.txtScreen4PickCo.Text = ""
        '
        'txtScreen4DateRecieved
        '
        Me.txtScreen4DateRecieved.Location = New System.Drawing.Point(68, 30)
        Me.txtScreen4DateRecieved.ReadOnly = True
        Me.txtScreen4DateRecieved.Size = New System.Drawing.Size(80, 20)
        Me.txtScreen4DateRecieved.Text = ""
        '
        'txtScreen4ReceiptNo
        '
        Me.txtScreen4ReceiptNo.Location = New System.Drawing.Point(68, 6)
        Me.txtScreen4ReceiptNo.ReadOnly = True
        Me.txtScreen4ReceiptNo.Size = New System.Drawing.Size(80, 20)
        Me.txtScreen4ReceiptNo.Text = ""
        '
        'btnManualBinSave
        '
        Me.btnManualBinSave.Location = New System.Drawing.Point(184, 236)
        Me.btnManualBinSave.Size = New System.Drawing.Size(52, 24)
        Me.btnManualBinSave.Text = "Save"
        '
        'btnScreen4Close
        '
        Me.btnScreen4Close.Location = New System.Drawing.Point(4, 236)
        Me.btnScreen4Close.Size = New System.Drawing.Size(52, 24)
        Me.btnScreen4Close.Text = "Close"
        '
        'TabPage5
        '
        Me.TabPage5.Controls.Add(Me.btnScreen5ScanBins)
        Me.TabPage5.Controls.Add(Me.btnScreen5Manual)
        Me.TabPage5.Controls.Add(Me.btnScreen5List)
        Me.TabPage5.Controls.Add(Me.btnScreen5Print)
        Me.TabPage5.Controls.Add(Me.btnScreen5NewReceipt)
        Me.TabPage5.Controls.Add(Me.grdSummary)
        Me.TabPage5.Controls.Add(Me.txtScreen5NoOfBins)
        Me.TabPage5.Controls.Add(Me.txtScreen5BinsScanned)
        Me.TabPage5.Controls.Add(Me.Label37)
        Me.TabPage5.Controls.Add(Me.Label38)
        Me.TabPage5.Controls.Add(Me.Label39)
        Me.TabPage5.Controls.Add(Me.txtScreen5TruckCo)
        Me.TabPage5.Controls.Add(Me.Label40)
        Me.TabPage5.Controls.Add(Me.TxtScreen5PickCo)
        Me.TabPage5.Controls.Add(Me.Label41)
        Me.TabPage5.Controls.Add(Me.txtScreen5DateRecieved)
        Me.TabPage5.Controls.Add(Me.Label42)
        Me.TabPage5.Controls.Add(Me.txtScreen5ReceiptNo)
        Me.TabPage5.Controls.Add(Me.btnScreen5Close)
        Me.TabPage5.Location = New System.Drawing.Point(4, 4)
        Me.TabPage5.Size = New System.Drawing.Size(232, 266)
        Me.TabPage5.Text = "Summary"
        '
        'btnScreen5ScanBins
        '
        Me.btnScreen5ScanBins.Location = New System.Drawing.Point(64, 204)
        Me.btnScreen5ScanBins.Size = New System.Drawing.Size(172, 24)
        Me.btnScreen5ScanBins.Text = "Back To Scan Bins"
        '
        'btnScreen5Manual
        '
        Me.btnScreen5Manual.Location = New System.Drawing.Point(4, 204)
        Me.btnScreen5Manual.Size = New System.Drawing.Size(52, 24)
        Me.btnScreen5Manual.Text = "Manual"
        '
        'btnScreen5List
        '
        Me.btnScreen5List.Location = New System.Drawing.Point(184, 236)
        Me.btnScreen5List.Size = New System.Drawing.Size(52, 24)
        Me.btnScreen5List.Text = "List"
        '
        'btnScreen5Print
        '
        Me.btnScreen5Print.Location = New System.Drawing.Point(124, 236)
        Me.btnScreen5Print.Size = New System.Drawing.Size(52, 24)
        Me.btnScreen5Print.Text = "Print"
        '
        'btnScreen5NewReceipt
        '
        Me.btnScreen5NewReceipt.Location = New System.Drawing.Point(64, 236)
        Me.btnScreen5NewReceipt.Size = New System.Drawing.Size(52, 24)
        Me.btnScreen5NewReceipt.Text = "New"
        '
        'grdSummary
        '
        Me.grdSummary.Location = New System.Drawing.Point(4, 80)
        Me.grdSummary.Size = New System.Drawing.Size(232, 120)
        Me.grdSummary.TableStyles.Add(Me.DataGridTableStyle1)
        Me.grdSummary.Text = "DataGrid1"
        '
        'txtScreen5NoOfBins
        '
        Me.txtScreen5NoOfBins.Location = New System.Drawing.Point(212, 32)
        Me.txtScreen5NoOfBins.Size = New System.Drawing.Size(24, 20)
        Me.txtScreen5NoOfBins.Text = "0"
        '
        'txtScreen5BinsScanned
        '
        Me.txtScreen5BinsScanned.Location = New System.Drawing.Point(212, 6)
        Me.txtScreen5BinsScanned.Size = New System.Drawing.Size(24, 20)
        Me.txtScreen5BinsScanned.Text = "0"
        '
        'Label37
        '
        Me.Label37.Location = New System.Drawing.Point(176, 34)
        Me.Label37.Size = New System.Drawing.Size(36, 16)
        Me.Label37.Text = "Of:"
        '
        'Label38
        '
        Me.Label38.Location = New System.Drawing.Point(176, 8)
        Me.Label38.Size = New System.Drawing.Size(36, 16)
        Me.Label38.Text = "Scan:"
        '
        'Label39
        '
        Me.Label39.Location = New System.Drawing.Point(124, 60)
        Me.Label39.Size = New System.Drawing.Size(36, 16)
        Me.Label39.Text = "Truck:"
        '
        'txtScreen5TruckCo
        '
        Me.txtScreen5TruckCo.Location = New System.Drawing.Point(164, 56)
        Me.txtScreen5TruckCo.ReadOnly = True
        Me.txtScreen5TruckCo.Size = New System.Drawing.Size(72, 20)
        Me.txtScreen5TruckCo.Text = ""
        '
        'Label40
        '
        Me.Label40.Location = New System.Drawing.Point(8, 60)
        Me.Label40.Size = New System.Drawing.Size(32, 16)
        Me.Label40.Text = "Pick:"
        '
        'TxtScreen5PickCo
        '
        Me.TxtScreen5PickCo.Location = New System.Drawing.Point(44, 56)
        Me.TxtScreen5PickCo.ReadOnly = True
        Me.TxtScreen5PickCo.Size = New System.Drawing.Size(72, 20)
        Me.TxtScreen5PickCo.Text = ""
        '
        'Label41
        '
        Me.Label41.Location = New System.Drawing.Point(8, 34)
        Me.Label41.Size = New System.Drawing.Size(56, 16)
        Me.Label41.Text = "Received:"
        '
        'txtScreen5DateRecieved
        '
        Me.txtScreen5DateRecieved.Location = New System.Drawing.Point(68, 30)
        Me.txtScreen5DateRecieved.ReadOnly = True
        Me.txtScreen5DateRecieved.Size = New System.Drawing.Size(80, 20)
        Me.txtScreen5DateRecieved.Text = ""
        '
        'Label42
        '
        Me.Label42.Location = New System.Drawing.Point(8, 10)
        Me.Label42.Size = New System.Drawing.Size(56, 16)
        Me.Label42.Text = "Receipt #:"
        '
        'txtScreen5ReceiptNo
        '
        Me.txtScreen5ReceiptNo.Location = New System.Drawing.Point(68, 6)
        Me.txtScreen5ReceiptNo.ReadOnly = True
        Me.txtScreen5ReceiptNo.Size = New System.Drawing.Size(80, 20)
        Me.txtScreen5ReceiptNo.Text = ""
        '
        'btnScreen5Close
        '
        Me.btnScreen5Close.Location = New System.Drawing.Point(4, 236)
        Me.btnScreen5Close.Size = New System.Drawing.Size(52, 24)
        Me.btnScreen5Close.Text = "Close"
        '
        'TabPage6
        '
        Me.TabPage6.Controls.Add(Me.grdBinList)
        Me.TabPage6.Controls.Add(Me.btnScreen6ScanBins)
        Me.TabPage6.Controls.Add(Me.btnScreen6Delete)
        Me.TabPage6.Controls.Add(Me.btnScreen6Print)
        Me.TabPage6.Controls.Add(Me.btnScreen6Manual)
        Me.TabPage6.Controls.Add(Me.btnScreen6NewReceipt)
        Me.TabPage6.Controls.Add(Me.btnScreen6Summary)
        Me.TabPage6.Controls.Add(Me.txtScreen6NoOfBins)
        Me.TabPage6.Controls.Add(Me.txtScreen6BinsScanned)
        Me.TabPage6.Controls.Add(Me.Label43)
        Me.TabPage6.Controls.Add(Me.Label44)
        Me.TabPage6.Controls.Add(Me.Label45)
        Me.TabPage6.Controls.Add(Me.txtScreen6TruckCo)
        Me.TabPage6.Controls.Add(Me.Label46)
        Me.TabPage6.Controls.Add(Me.txtScreen6PickCo)
        Me.TabPage6.Controls.Add(Me.Label47)
        Me.TabPage6.Controls.Add(Me.txtScreen6DateRecieved)
        Me.TabPage6.Controls.Add(Me.Label48)
        Me.TabPage6.Controls.Add(Me.txtScreen6ReceiptNo)
        Me.TabPage6.Controls.Add(Me.btnScreen6Close)
        Me.TabPage6.Location = New System.Drawing.Point(4, 4)
        Me.TabPage6.Size = New System.Drawing.Size(232, 266)
        Me.TabPage6.Text = "List"
        '
        'grdBinList
        '
        Me.grdBinList.Location = New System.Drawing.Point(4, 80)
        Me.grdBinList.Size = New System.Drawing.Size(232, 120)
        Me.grdBinList.TableStyles.Add(New System.Windows.Forms.DataGridTableStyle)
        Me.grdBinList.Text = "DataGrid1"
        '
        'btnScreen6ScanBins
        '
        Me.btnScreen6ScanBins.Location = New System.Drawing.Point(64, 204)
        Me.btnScreen6ScanBins.Size = New System.Drawing.Size(112, 24)
        Me.btnScreen6ScanBins.Text = "Back To Scan Bins"
        '
        'btnScreen6Delete
        '
        Me.btnScreen6Delete.Location = New System.Drawing.Point(184, 204)
        Me.btnScreen6Delete.Size = New System.Drawing.Size(52, 24)
        Me.btnScreen6Delete.Text = "Delete"
        '
        'btnScreen6Print
        '
        Me.btnScreen6Print.Location = New System.Drawing.Point(124, 236)
        Me.btnScreen6Print.Size = New System.Drawing.Size(52, 24)
        Me.btnScreen6Print.Text = "Print"
        '
        'btnScreen6Manual
        '
        Me.btnScreen6Manual.Location = New System.Drawing.Point(4, 204)
        Me.btnScreen6Manual.Size = New System.Drawing.Size(52, 24)
        Me.btnScreen6Manual.Text = "Manual"
        '
        'btnScreen6NewReceipt
        '
        Me.btnScreen6NewReceipt.Location = New System.Drawing.Point(64, 236)
        Me.btnScreen6NewReceipt.Size = New System.Drawing.Size(52, 24)
        Me.btnScreen6NewReceipt.Text = "New"
        '
        'btnScreen6Summary
        '
        Me.btnScreen6Summary.Location = New System.Drawing.Point(184, 236)
        Me.btnScreen6Summary.Size = New System.Drawing.Size(52, 24)
        Me.btnScreen6Summary.Text = "Sumry"
        '
        'txtScreen6NoOfBins
        '
        Me.txtScreen6NoOfBins.Location = New System.Drawing.Point(212, 32)
        Me.txtScreen6NoOfBins.Size = New System.Drawing.Size(24, 20)
        Me.txtScreen6NoOfBins.Text = "0"
        '
        'txtScreen6BinsScanned
        '
        Me.txtScreen6BinsScanned.Location = New System.Drawing.Point(212, 6)
        Me.txtScreen6BinsScanned.Size = New System.Drawing.Size(24, 20)
        Me.txtScreen6BinsScanned.Text = "0"
        '
        'Label43
        '
        Me.Label43.Location = New System.Drawing.Point(176, 34)
        Me.Label43.Size = New System.Drawing.Size(36, 16)
        Me.Label43.Text = "Of:"
        '
        'Label44
        '
        Me.Label44.Location = New System.Drawing.Point(176, 8)
        Me.Label44.Size = New System.Drawing.Size(36, 16)
        Me.Label44.Text = "Scan:"
        '
        'Label45
        '
        Me.Label45.Location = New System.Drawing.Point(124, 60)
        Me.Label45.Size = New System.Drawing.Size(36, 16)
        Me.Label45.Text = "Truck:"
        '
        'txtScreen6TruckCo
        '
        Me.txtScreen6TruckCo.Location = New System.Drawing.Point(164, 56)
        Me.txtScreen6TruckCo.ReadOnly = True
        Me.txtScreen6TruckCo.Size = New System.Drawing.Size(72, 20)
        Me.txtScreen6TruckCo.Text = ""
        '
        'Label46
        '
        Me.Label46.Location = New System.Drawing.Point(8, 60)
        Me.Label46.Size = New System.Drawing.Size(32, 16)
        Me.Label46.Text = "Pick:"
        '
        'txtScreen6PickCo
        '
        Me.txtScreen6PickCo.Location = New System.Drawing.Point(44, 56)
        Me.txtScreen6PickCo.ReadOnly = True
        Me.txtScreen6PickCo.Size = New System.Drawing.Size(72, 20)
        Me.txtScreen6PickCo.Text = ""
        '
        'Label47
        '
        Me.Label47.Location = New System.Drawing.Point(8, 34)
        Me.Label47.Size = New System.Drawing.Size(56, 16)
        Me.Label47.Text = "Received:"
        '
        'txtScreen6DateRecieved
        '
        Me.txtScreen6DateRecieved.Location = New System.Drawing.Point(68, 30)
        Me.txtScreen6DateRecieved.ReadOnly = True
        Me.txtScreen6DateRecieved.Size = New System.Drawing.Size(80, 20)
        Me.txtScreen6DateRecieved.Text = ""
        '
        'Label48
        '
        Me.Label48.Location = New System.Drawing.Point(8, 10)
        Me.Label48.Size = New System.Drawing.Size(56, 16)
        Me.Label48.Text = "Receipt #:"
        '
        'txtScreen6ReceiptNo
        '
        Me.txtScreen6ReceiptNo.Location = New System.Drawing.Point(68, 6)
        Me.txtScreen6ReceiptNo.ReadOnly = True
        Me.txtScreen6ReceiptNo.Size = New System.Drawing.Size(80, 20)
        Me.txtScreen6ReceiptNo.Text = ""
        '
        'btnScreen6Close
        '
        Me.btnScreen6Close.Location = New System.Drawing.Point(4, 236)
        Me.btnScreen6Close.Size = New System.Drawing.Size(52, 24)
        Me.btnScreen6Close.Text = "Close"
        '
        'TabPage7
        '
        Me.TabPage7.Controls.Add(Me.btnScreen7Scan)
        Me.TabPage7.Controls.Add(Me.btnScreen7Close)
        Me.TabPage7.Controls.Add(Me.txtScreen7NoOfBins)
        Me.TabPage7.Controls.Add(Me.Label54)
        Me.TabPage7.Controls.Add(Me.txtScreen7NoOfBinsToScan)
        Me.TabPage7.Controls.Add(Me.txtScreen7BinsScanned)
        Me.TabPage7.Controls.Add(Me.Label52)
        Me.TabPage7.Controls.Add(Me.Label53)
        Me.TabPage7.Controls.Add(Me.txtScreen7BinNumber)
        Me.TabPage7.Controls.Add(Me.txtScreen7Variety)
        Me.TabPage7.Controls.Add(Me.txtScreen7GrowMethod)
        Me.TabPage7.Controls.Add(Me.txtScreen7Grower)
        Me.TabPage7.Controls.Add(Me.Label50)
        Me.TabPage7.Controls.Add(Me.txtScreen7ScanBin)
        Me.TabPage7.Controls.Add(Me.Label51)
        Me.TabPage7.Controls.Add(Me.txtScreen7ReceivingSite)
        Me.TabPage7.Controls.Add(Me.Label49)
        Me.TabPage7.Location = New System.Drawing.Point(4, 4)
        Me.TabPage7.Size = New System.Drawing.Size(232, 266)
        Me.TabPage7.Text = "Receipt Out"
        '
        'btnScreen7Scan
        '
        Me.btnScreen7Scan.Location = New System.Drawing.Point(136, 92)
        Me.btnScreen7Scan.Size = New System.Drawing.Size(52, 24)
        Me.btnScreen7Scan.Text = "Scan"
        '
        'btnScreen7Close
        '
        Me.btnScreen7Close.Location = New System.Drawing.Point(4, 236)
        Me.btnScreen7Close.Size = New System.Drawing.Size(52, 24)
        Me.btnScreen7Close.Text = "Close"
        '
        'txtScreen7NoOfBins
        '
        Me.txtScreen7NoOfBins.Location = New System.Drawing.Point(96, 36)
        Me.txtScreen7NoOfBins.MaxLength = 4
        Me.txtScreen7NoOfBins.Size = New System.Drawing.Size(92, 20)
        Me.txtScreen7NoOfBins.Text = ""
        '
        'Label54
        '
        Me.Label54.Location = New System.Drawing.Point(8, 40)
        Me.Label54.Size = New System.Drawing.Size(84, 16)
        Me.Label54.Text = "No. Of Bins:"
        '
        'txtScreen7NoOfBinsToScan
        '
        Me.txtScreen7NoOfBinsToScan.Enabled = False
        Me.txtScreen7NoOfBinsToScan.Location = New System.Drawing.Point(160, 64)
        Me.txtScreen7NoOfBinsToScan.Size = New System.Drawing.Size(28, 20)
        Me.txtScreen7NoOfBinsToScan.Text = "0"
        '
        'txtScreen7BinsScanned
        '
        Me.txtScreen7BinsScanned.Enabled = False
        Me.txtScreen7BinsScanned.Location = New System.Drawing.Point(96, 64)
        Me.txtScreen7BinsScanned.Size = New System.Drawing.Size(28, 20)
        Me.txtScreen7BinsScanned.Text = "0"
        '
        'Label52
        '
        Me.Label52.Location = New System.Drawing.Point(136, 68)
        Me.Label52.Size = New System.Drawing.Size(20, 16)
        Me.Label52.Text = "Of:"
        '
        'Label53
        '
        Me.Label53.Location = New System.Drawing.Point(7, 68)
        Me.Label53.Size = New System.Drawing.Size(80, 16)
        Me.Label53.Text = "Scanned:"
        '
        'txtScreen7BinNumber
        '
        Me.txtScreen7BinNumber.Font = New System.Drawing.Font("Microsoft Sans Serif", 21.75!, System.Drawing.FontStyle.Bold)
        Me.txtScreen7BinNumber.Location = New System.Drawing.Point(127, 176)
        Me.txtScreen7BinNumber.Multiline = True
        Me.txtScreen7BinNumber.ReadOnly = True
        Me.txtScreen7BinNumber.Size = New System.Drawing.Size(108, 44)
        Me.txtScreen7BinNumber.Text = ""
        Me.txtScreen7BinNumber.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtScreen7Variety
        '
        Me.txtScreen7Variety.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.txtScreen7Variety.Location = New System.Drawing.Point(83, 201)
        Me.txtScreen7Variety.ReadOnly = True
        Me.txtScreen7Variety.Size = New System.Drawing.Size(36, 20)
        Me.txtScreen7Variety.Text = ""
        Me.txtScreen7Variety.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtScreen7GrowMethod
        '
        Me.txtScreen7GrowMethod.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.txtScreen7GrowMethod.Location = New System.Drawing.Point(43, 201)
        Me.txtScreen7GrowMethod.ReadOnly = True
        Me.txtScreen7GrowMethod.Size = New System.Drawing.Size(36, 20)
        Me.txtScreen7GrowMethod.Text = ""
        Me.txtScreen7GrowMethod.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtScreen7Grower
        '
        Me.txtScreen7Grower.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold)
        Me.txtScreen7Grower.Location = New System.Drawing.Point(43, 177)
        Me.txtScreen7Grower.Multiline = True
        Me.txtScreen7Grower.ReadOnly = True
        Me.txtScreen7Grower.Size = New System.Drawing.Size(76, 20)
        Me.txtScreen7Grower.Text = ""
        Me.txtScreen7Grower.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label50
        '
        Me.Label50.Location = New System.Drawing.Point(7, 177)
        Me.Label50.Size = New System.Drawing.Size(36, 28)
        Me.Label50.Text = "Last Bin:"
        '
        'txtScreen7ScanBin
        '
        Me.txtScreen7ScanBin.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold)
        Me.txtScreen7ScanBin.Location = New System.Drawing.Point(7, 143)
        Me.txtScreen7ScanBin.Size = New System.Drawing.Size(228, 26)
        Me.txtScreen7ScanBin.Text = ""
        '
        'Label51
        '
        Me.Label51.Location = New System.Drawing.Point(7, 127)
        Me.Label51.Size = New System.Drawing.Size(76, 16)
        Me.Label51.Text = "This Bin:"
        '
        'txtScreen7ReceivingSite
        '
        Me.txtScreen7ReceivingSite.Location = New System.Drawing.Point(96, 8)
        Me.txtScreen7ReceivingSite.MaxLength = 4
        Me.txtScreen7ReceivingSite.Size = New System.Drawing.Size(92, 20)
        Me.txtScreen7ReceivingSite.Text = ""
        '
        'Label49
        '
        Me.Label49.Location = New System.Drawing.Point(8, 10)
        Me.Label49.Size = New System.Drawing.Size(84, 16)
        Me.Label49.Text = "Receiving Site:"
        '
        'MelnotiaBinReceipts
        '
        Me.ClientSize = New System.Drawing.Size(240, 319)
        Me.Controls.Add(Me.tabBinReciepts)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Menu = Me.MainMenu1
        Me.Text = "Bin Receipts"

    End Sub

#End Region

End Class

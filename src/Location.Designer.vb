Partial Class Location
    Inherits System.Windows.Forms.Form

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents lblCaptionPallet As System.Windows.Forms.Label
    Friend WithEvents cmdSave As System.Windows.Forms.Button
    Friend WithEvents cmdClose As System.Windows.Forms.Button
    Friend WithEvents txtLocationRow As System.Windows.Forms.TextBox
    Friend WithEvents lblColumn As System.Windows.Forms.Label
    Friend WithEvents txtLocationColumn As System.Windows.Forms.TextBox
    Friend WithEvents lblHeight As System.Windows.Forms.Label
    Friend WithEvents txtLocationHeight As System.Windows.Forms.TextBox
    Friend WithEvents lblStore As System.Windows.Forms.Label
    Friend WithEvents lblRoom As System.Windows.Forms.Label
    Friend WithEvents txtLocationStore As System.Windows.Forms.TextBox
    Friend WithEvents txtLocationRoom As System.Windows.Forms.TextBox
    Friend WithEvents lblMode As System.Windows.Forms.Label
    Friend WithEvents txtItem As System.Windows.Forms.TextBox
    Friend WithEvents cmdSend As System.Windows.Forms.Button
    Friend WithEvents InputPanel1 As Microsoft.WindowsCE.Forms.InputPanel
    Friend WithEvents btnMode As System.Windows.Forms.Button
    Friend WithEvents lblRow As System.Windows.Forms.Label
    Friend WithEvents lblSavingOn As System.Windows.Forms.Label
    Friend WithEvents pnlStatus As System.Windows.Forms.Panel
    Friend WithEvents radByPallet As System.Windows.Forms.RadioButton
    Friend WithEvents radBin As System.Windows.Forms.RadioButton
    Friend WithEvents txtUSBScannerInput As System.Windows.Forms.TextBox
    Friend WithEvents btnSendAll As System.Windows.Forms.Button
    Friend WithEvents btnShowHideKeyboard As System.Windows.Forms.Button
    Friend WithEvents btnWarmBoot As System.Windows.Forms.Button
    Friend WithEvents btnEnquiry As System.Windows.Forms.Button
    Friend WithEvents lblLocationPrefix As System.Windows.Forms.Label
    Friend WithEvents cmbLocationPrefix As System.Windows.Forms.ComboBox
    Friend WithEvents lblUSBScannerInput As System.Windows.Forms.Label
    Friend WithEvents btnFixScanning As System.Windows.Forms.Button

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(Location))
        Me.txtItem = New System.Windows.Forms.TextBox
        Me.lblCaptionPallet = New System.Windows.Forms.Label
        Me.cmdSave = New System.Windows.Forms.Button
        Me.cmdClose = New System.Windows.Forms.Button
        Me.lblRow = New System.Windows.Forms.Label
        Me.txtLocationRow = New System.Windows.Forms.TextBox
        Me.lblColumn = New System.Windows.Forms.Label
        Me.txtLocationColumn = New System.Windows.Forms.TextBox
        Me.lblHeight = New System.Windows.Forms.Label
        Me.txtLocationHeight = New System.Windows.Forms.TextBox
        Me.lblStore = New System.Windows.Forms.Label
        Me.lblRoom = New System.Windows.Forms.Label
        Me.txtLocationStore = New System.Windows.Forms.TextBox
        Me.txtLocationRoom = New System.Windows.Forms.TextBox
        Me.lblMode = New System.Windows.Forms.Label
        Me.cmdSend = New System.Windows.Forms.Button
        Me.btnMode = New System.Windows.Forms.Button
        Me.lblSavingOn = New System.Windows.Forms.Label
        Me.pnlStatus = New System.Windows.Forms.Panel
        Me.radByPallet = New System.Windows.Forms.RadioButton
        Me.radBin = New System.Windows.Forms.RadioButton
        Me.txtUSBScannerInput = New System.Windows.Forms.TextBox
        Me.lblUSBScannerInput = New System.Windows.Forms.Label
        Me.btnSendAll = New System.Windows.Forms.Button
        Me.btnShowHideKeyboard = New System.Windows.Forms.Button
        Me.btnWarmBoot = New System.Windows.Forms.Button
        Me.btnEnquiry = New System.Windows.Forms.Button
        Me.lblLocationPrefix = New System.Windows.Forms.Label
        Me.cmbLocationPrefix = New System.Windows.Forms.ComboBox
        Me.btnFixScanning = New System.Windows.Forms.Button
        '
        'txtItem
        '
        Me.txtItem.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular)
        Me.txtItem.Location = New System.Drawing.Point(48, 122)
        Me.txtItem.Size = New System.Drawing.Size(188, 26)
        Me.txtItem.Text = ""
        '
        'lblCaptionPallet
        '
        Me.lblCaptionPallet.Location = New System.Drawing.Point(6, 125)
        Me.lblCaptionPallet.Size = New System.Drawing.Size(36, 16)
        Me.lblCaptionPallet.Text = "Pallet:"
        '
        'cmdSave
        '
        Me.cmdSave.Location = New System.Drawing.Point(84, 238)
        Me.cmdSave.Size = New System.Drawing.Size(68, 28)
        Me.cmdSave.Text = "Save"
        '
        'cmdClose
        '
        Me.cmdClose.Location = New System.Drawing.Point(160, 238)
        Me.cmdClose.Size = New System.Drawing.Size(72, 28)
        Me.cmdClose.Text = "Close"
        '
        'lblRow
        '
        Me.lblRow.Location = New System.Drawing.Point(6, 52)
        Me.lblRow.Size = New System.Drawing.Size(84, 16)
        Me.lblRow.Text = "Row:"
        '
        'txtLocationRow
        '
        Me.txtLocationRow.Location = New System.Drawing.Point(96, 50)
        Me.txtLocationRow.Size = New System.Drawing.Size(140, 20)
        Me.txtLocationRow.Text = ""
        '
        'lblColumn
        '
        Me.lblColumn.Location = New System.Drawing.Point(6, 76)
        Me.lblColumn.Size = New System.Drawing.Size(84, 16)
        Me.lblColumn.Text = "Column:"
        '
        'txtLocationColumn
        '
        Me.txtLocationColumn.Location = New System.Drawing.Point(96, 74)
        Me.txtLocationColumn.Size = New System.Drawing.Size(140, 20)
        Me.txtLocationColumn.Text = ""
        '
        'lblHeight
        '
        Me.lblHeight.Location = New System.Drawing.Point(6, 100)
        Me.lblHeight.Size = New System.Drawing.Size(84, 16)
        Me.lblHeight.Text = "Height:"
        '
        'txtLocationHeight
        '
        Me.txtLocationHeight.Location = New System.Drawing.Point(96, 98)
        Me.txtLocationHeight.Size = New System.Drawing.Size(140, 20)
        Me.txtLocationHeight.Text = ""
        '
        'lblStore
        '
        Me.lblStore.Location = New System.Drawing.Point(6, 4)
        Me.lblStore.Size = New System.Drawing.Size(84, 16)
        Me.lblStore.Text = "Store:"
        '
        'lblRoom
        '
        Me.lblRoom.Location = New System.Drawing.Point(6, 28)
        Me.lblRoom.Size = New System.Drawing.Size(84, 16)
        Me.lblRoom.Text = "Room:"
        '
        'txtLocationStore
        '
        Me.txtLocationStore.Location = New System.Drawing.Point(96, 2)
        Me.txtLocationStore.Size = New System.Drawing.Size(140, 20)
        Me.txtLocationStore.Text = ""
        '
        'txtLocationRoom
        '
        Me.txtLocationRoom.Location = New System.Drawing.Point(96, 26)
        Me.txtLocationRoom.Size = New System.Drawing.Size(140, 20)
        Me.txtLocationRoom.Text = ""
        '
        'lblMode
        '
        Me.lblMode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblMode.Location = New System.Drawing.Point(4, 149)
        Me.lblMode.Size = New System.Drawing.Size(128, 16)
        Me.lblMode.Text = "lblMode"
        '
        'cmdSend
        '
        Me.cmdSend.Location = New System.Drawing.Point(208, 165)
        Me.cmdSend.Size = New System.Drawing.Size(28, 24)
        Me.cmdSend.Text = "@"
        '
        'btnMode
        '
        Me.btnMode.Location = New System.Drawing.Point(8, 238)
        Me.btnMode.Size = New System.Drawing.Size(68, 28)
        Me.btnMode.Text = "Mode"
        '
        'lblSavingOn
        '
        Me.lblSavingOn.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblSavingOn.Location = New System.Drawing.Point(133, 149)
        Me.lblSavingOn.Size = New System.Drawing.Size(103, 16)
        Me.lblSavingOn.Text = "Saving On:"
        '
        'pnlStatus
        '
        Me.pnlStatus.BackColor = System.Drawing.Color.White
        Me.pnlStatus.Location = New System.Drawing.Point(182, 165)
        Me.pnlStatus.Size = New System.Drawing.Size(24, 24)
        '
        'radByPallet
        '
        Me.radByPallet.Location = New System.Drawing.Point(4, 172)
        Me.radByPallet.Size = New System.Drawing.Size(56, 16)
        Me.radByPallet.Text = "Pallet"
        '
        'radBin
        '
        Me.radBin.Location = New System.Drawing.Point(58, 172)
        Me.radBin.Size = New System.Drawing.Size(52, 16)
        Me.radBin.Text = "Bin"
        '
        'txtUSBScannerInput
        '
        Me.txtUSBScannerInput.Location = New System.Drawing.Point(556, 28)
        Me.txtUSBScannerInput.Size = New System.Drawing.Size(88, 20)
        Me.txtUSBScannerInput.Text = "USBScanner2"
        Me.txtUSBScannerInput.Visible = False
        '
        'lblUSBScannerInput
        '
        Me.lblUSBScannerInput.Location = New System.Drawing.Point(556, 8)
        Me.lblUSBScannerInput.Size = New System.Drawing.Size(84, 16)
        Me.lblUSBScannerInput.Text = "USBScanner1"
        Me.lblUSBScannerInput.Visible = False
        '
        'btnSendAll
        '
        Me.btnSendAll.Location = New System.Drawing.Point(116, 165)
        Me.btnSendAll.Size = New System.Drawing.Size(64, 24)
        Me.btnSendAll.Text = "Send All"
        '
        'btnShowHideKeyboard
        '
        Me.btnShowHideKeyboard.Location = New System.Drawing.Point(12, 193)
        Me.btnShowHideKeyboard.Size = New System.Drawing.Size(104, 20)
        Me.btnShowHideKeyboard.Text = "Show Keyboard"
        Me.btnShowHideKeyboard.Visible = False
        '
        'btnWarmBoot
        '
        Me.btnWarmBoot.Location = New System.Drawing.Point(12, 216)
        Me.btnWarmBoot.Size = New System.Drawing.Size(80, 20)
        Me.btnWarmBoot.Text = "Warm Boot"
        Me.btnWarmBoot.Visible = False
        '
        'btnEnquiry
        '
        Me.btnEnquiry.Location = New System.Drawing.Point(620, 204)
        Me.btnEnquiry.Size = New System.Drawing.Size(68, 28)
        Me.btnEnquiry.Text = "Enquiry"
        Me.btnEnquiry.Visible = False
        '
        'lblLocationPrefix
        '
        Me.lblLocationPrefix.Location = New System.Drawing.Point(312, 56)
        Me.lblLocationPrefix.Size = New System.Drawing.Size(80, 20)
        Me.lblLocationPrefix.Text = "Site :"
        '
        'cmbLocationPrefix
        '
        Me.cmbLocationPrefix.Location = New System.Drawing.Point(312, 80)
        Me.cmbLocationPrefix.Size = New System.Drawing.Size(140, 21)
        '
        'btnFixScanning
        '
        Me.btnFixScanning.Location = New System.Drawing.Point(176, 2)
        Me.btnFixScanning.Size = New System.Drawing.Size(60, 20)
        Me.btnFixScanning.Text = "Fix Scanning"
        Me.btnFixScanning.Visible = False
        '
        'Location
        '
        Me.ClientSize = New System.Drawing.Size(794, 269)
        Me.ControlBox = False
        Me.Controls.Add(Me.btnFixScanning)
        Me.Controls.Add(Me.cmbLocationPrefix)
        Me.Controls.Add(Me.lblLocationPrefix)
        Me.Controls.Add(Me.btnEnquiry)
        Me.Controls.Add(Me.btnWarmBoot)
        Me.Controls.Add(Me.btnShowHideKeyboard)
        Me.Controls.Add(Me.btnSendAll)
        Me.Controls.Add(Me.lblUSBScannerInput)
        Me.Controls.Add(Me.txtUSBScannerInput)
        Me.Controls.Add(Me.radBin)
        Me.Controls.Add(Me.radByPallet)
        Me.Controls.Add(Me.pnlStatus)
        Me.Controls.Add(Me.lblSavingOn)
        Me.Controls.Add(Me.btnMode)
        Me.Controls.Add(Me.cmdSend)
        Me.Controls.Add(Me.lblMode)
        Me.Controls.Add(Me.txtLocationRoom)
        Me.Controls.Add(Me.txtLocationStore)
        Me.Controls.Add(Me.lblRoom)
        Me.Controls.Add(Me.lblStore)
        Me.Controls.Add(Me.lblHeight)
        Me.Controls.Add(Me.txtLocationHeight)
        Me.Controls.Add(Me.lblColumn)
        Me.Controls.Add(Me.txtLocationColumn)
        Me.Controls.Add(Me.lblRow)
        Me.Controls.Add(Me.txtLocationRow)
        Me.Controls.Add(Me.cmdClose)
        Me.Controls.Add(Me.cmdSave)
        Me.Controls.Add(Me.lblCaptionPallet)
        Me.Controls.Add(Me.txtItem)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimizeBox = False
        Me.Text = "Location"

    End Sub

End Class

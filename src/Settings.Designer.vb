<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Settings
    Inherits System.Windows.Forms.Form

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents txtLengthColumn As System.Windows.Forms.TextBox
    Friend WithEvents txtLengthItem As System.Windows.Forms.TextBox
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents txtDefaultStore As System.Windows.Forms.TextBox
    Friend WithEvents txtDefaultRoom As System.Windows.Forms.TextBox
    Friend WithEvents txtDefaultRow As System.Windows.Forms.TextBox
    Friend WithEvents txtDefaultColumn As System.Windows.Forms.TextBox
    Friend WithEvents lblDefault As System.Windows.Forms.Label
    Friend WithEvents txtLengthRoom As System.Windows.Forms.TextBox
    Friend WithEvents chkVisibleStore As System.Windows.Forms.CheckBox
    Friend WithEvents txtLengthStore As System.Windows.Forms.TextBox
    Friend WithEvents txtPrefixColumn As System.Windows.Forms.TextBox
    Friend WithEvents txtPrefixRow As System.Windows.Forms.TextBox
    Friend WithEvents txtPrefixRoom As System.Windows.Forms.TextBox
    Friend WithEvents txtPrefixStore As System.Windows.Forms.TextBox
    Friend WithEvents chkVisibleRoom As System.Windows.Forms.CheckBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents lblStore As System.Windows.Forms.Label
    Friend WithEvents chkCustomMode As System.Windows.Forms.CheckBox
    Friend WithEvents cmbMode As System.Windows.Forms.ComboBox
    Friend WithEvents lblMode As System.Windows.Forms.Label
    Friend WithEvents chkVisibleRow As System.Windows.Forms.CheckBox
    Friend WithEvents chkUsingCheckDigit As System.Windows.Forms.CheckBox
    Friend WithEvents chkUsingConfirmation As System.Windows.Forms.CheckBox
    Friend WithEvents cmbSaveOn As System.Windows.Forms.ComboBox
    Friend WithEvents chkCasadingLocationClearing As System.Windows.Forms.CheckBox
    Friend WithEvents txtSaveBarcode As System.Windows.Forms.TextBox
    Friend WithEvents lblSave As System.Windows.Forms.Label
    Friend WithEvents cmbClientValidation As System.Windows.Forms.ComboBox
    Friend WithEvents chkVisibleColumn As System.Windows.Forms.CheckBox
    Friend WithEvents chkRequiredStore As System.Windows.Forms.CheckBox
    Friend WithEvents chkRequiredRoom As System.Windows.Forms.CheckBox
    Friend WithEvents chkRequiredRow As System.Windows.Forms.CheckBox
    Friend WithEvents chkRequiredColumn As System.Windows.Forms.CheckBox
    Friend WithEvents txtPrefixHeight As System.Windows.Forms.TextBox
    Friend WithEvents txtLengthHeight As System.Windows.Forms.TextBox
    Friend WithEvents txtDefaultHeight As System.Windows.Forms.TextBox
    Friend WithEvents chkVisibleHeight As System.Windows.Forms.CheckBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents chkRequiredHeight As System.Windows.Forms.CheckBox
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents btnGetLocations As System.Windows.Forms.Button
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents prgImportProgress As System.Windows.Forms.ProgressBar
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents grdRows As System.Windows.Forms.DataGrid
    Friend WithEvents chkDisableModeButton As System.Windows.Forms.CheckBox
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox2 As OpenNETCF.Windows.Forms.GroupBox
    Friend WithEvents cmbCustomBinSaveOn As System.Windows.Forms.ComboBox
    Friend WithEvents cmbCustomBinMode As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox1 As OpenNETCF.Windows.Forms.GroupBox
    Friend WithEvents cmbCustomPalletSaveOn As System.Windows.Forms.ComboBox
    Friend WithEvents cmbCustomPalletMode As System.Windows.Forms.ComboBox
    Friend WithEvents txtLengthRow As System.Windows.Forms.TextBox
    Friend WithEvents InputPanel1 As Microsoft.WindowsCE.Forms.InputPanel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents pnlGeneral As System.Windows.Forms.Panel
    Friend WithEvents pnlLocation As System.Windows.Forms.Panel
    Friend WithEvents pnlRows As System.Windows.Forms.Panel
    Friend WithEvents DataGridTableStyle1 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents pnlCustomSettings As System.Windows.Forms.Panel
    Friend WithEvents DataGridTextBoxColumn1 As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents tabBatchedLocations As System.Windows.Forms.TabPage
    Friend WithEvents DataGridTextBoxColumn2 As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents datBatchedTransactions As System.Windows.Forms.DataGrid
    Friend WithEvents chkEnableLogging As System.Windows.Forms.CheckBox
    Friend WithEvents btnBatched As System.Windows.Forms.Button
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents btnCustom As System.Windows.Forms.Button
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents tabLocationPrefix As System.Windows.Forms.TabPage
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents btnLocationPrefixRemove As System.Windows.Forms.Button
    Friend WithEvents btnLocationPrefixAdd As System.Windows.Forms.Button
    Friend WithEvents txtLocationPrefixCode As System.Windows.Forms.TextBox
    Friend WithEvents grdLocationPrefixes As System.Windows.Forms.DataGrid
    Friend WithEvents txtLocationPrefixDescription As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.btnSave = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.chkDisableModeButton = New System.Windows.Forms.CheckBox
        Me.prgImportProgress = New System.Windows.Forms.ProgressBar
        Me.btnGetLocations = New System.Windows.Forms.Button
        Me.Label11 = New System.Windows.Forms.Label
        Me.cmbClientValidation = New System.Windows.Forms.ComboBox
        Me.chkCasadingLocationClearing = New System.Windows.Forms.CheckBox
        Me.cmbSaveOn = New System.Windows.Forms.ComboBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.chkCustomMode = New System.Windows.Forms.CheckBox
        Me.cmbMode = New System.Windows.Forms.ComboBox
        Me.lblMode = New System.Windows.Forms.Label
        Me.chkUsingCheckDigit = New System.Windows.Forms.CheckBox
        Me.chkUsingConfirmation = New System.Windows.Forms.CheckBox
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.chkEnableLogging = New System.Windows.Forms.CheckBox
        Me.txtSaveBarcode = New System.Windows.Forms.TextBox
        Me.lblSave = New System.Windows.Forms.Label
        Me.chkRequiredHeight = New System.Windows.Forms.CheckBox
        Me.chkVisibleHeight = New System.Windows.Forms.CheckBox
        Me.txtDefaultHeight = New System.Windows.Forms.TextBox
        Me.txtLengthHeight = New System.Windows.Forms.TextBox
        Me.txtPrefixHeight = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.chkRequiredColumn = New System.Windows.Forms.CheckBox
        Me.chkRequiredRow = New System.Windows.Forms.CheckBox
        Me.chkRequiredRoom = New System.Windows.Forms.CheckBox
        Me.chkRequiredStore = New System.Windows.Forms.CheckBox
        Me.chkVisibleColumn = New System.Windows.Forms.CheckBox
        Me.chkVisibleRow = New System.Windows.Forms.CheckBox
        Me.chkVisibleRoom = New System.Windows.Forms.CheckBox
        Me.chkVisibleStore = New System.Windows.Forms.CheckBox
        Me.lblDefault = New System.Windows.Forms.Label
        Me.txtDefaultColumn = New System.Windows.Forms.TextBox
        Me.txtDefaultRow = New System.Windows.Forms.TextBox
        Me.txtDefaultRoom = New System.Windows.Forms.TextBox
        Me.txtDefaultStore = New System.Windows.Forms.TextBox
        Me.txtLengthItem = New System.Windows.Forms.TextBox
        Me.txtLengthColumn = New System.Windows.Forms.TextBox
        Me.txtLengthRow = New System.Windows.Forms.TextBox
        Me.txtLengthRoom = New System.Windows.Forms.TextBox
        Me.txtLengthStore = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.txtPrefixColumn = New System.Windows.Forms.TextBox
        Me.txtPrefixRow = New System.Windows.Forms.TextBox
        Me.txtPrefixRoom = New System.Windows.Forms.TextBox
        Me.txtPrefixStore = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblStore = New System.Windows.Forms.Label
        Me.TabPage3 = New System.Windows.Forms.TabPage
        Me.grdRows = New System.Windows.Forms.DataGrid
        Me.TabPage4 = New System.Windows.Forms.TabPage
        Me.btnCustom = New System.Windows.Forms.Button
        Me.Label17 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.GroupBox2 = New OpenNETCF.Windows.Forms.GroupBox
        Me.Label15 = New System.Windows.Forms.Label
        Me.cmbCustomBinSaveOn = New System.Windows.Forms.ComboBox
        Me.Label16 = New System.Windows.Forms.Label
        Me.cmbCustomBinMode = New System.Windows.Forms.ComboBox
        Me.GroupBox1 = New OpenNETCF.Windows.Forms.GroupBox
        Me.Label14 = New System.Windows.Forms.Label
        Me.cmbCustomPalletSaveOn = New System.Windows.Forms.ComboBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.cmbCustomPalletMode = New System.Windows.Forms.ComboBox
        Me.tabBatchedLocations = New System.Windows.Forms.TabPage
        Me.Button1 = New System.Windows.Forms.Button
        Me.btnBatched = New System.Windows.Forms.Button
        Me.datBatchedTransactions = New System.Windows.Forms.DataGrid
        Me.tabLocationPrefix = New System.Windows.Forms.TabPage
        Me.txtLocationPrefixDescription = New System.Windows.Forms.TextBox
        Me.Label19 = New System.Windows.Forms.Label
        Me.txtLocationPrefixCode = New System.Windows.Forms.TextBox
        Me.Label18 = New System.Windows.Forms.Label
        Me.btnLocationPrefixAdd = New System.Windows.Forms.Button
        Me.grdLocationPrefixes = New System.Windows.Forms.DataGrid
        Me.DataGridTableStyle1 = New System.Windows.Forms.DataGridTableStyle
        Me.DataGridTextBoxColumn1 = New System.Windows.Forms.DataGridTextBoxColumn
        Me.DataGridTextBoxColumn2 = New System.Windows.Forms.DataGridTextBoxColumn
        Me.btnLocationPrefixRemove = New System.Windows.Forms.Button
        Me.pnlGeneral = New System.Windows.Forms.Panel
        Me.pnlLocation = New System.Windows.Forms.Panel
        Me.pnlRows = New System.Windows.Forms.Panel
        Me.pnlCustomSettings = New System.Windows.Forms.Panel
        '
        'btnSave
        '
        Me.btnSave.Location = New System.Drawing.Point(56, 240)
        Me.btnSave.Size = New System.Drawing.Size(84, 24)
        Me.btnSave.Text = "Save (F1)"
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(148, 240)
        Me.btnCancel.Size = New System.Drawing.Size(84, 24)
        Me.btnCancel.Text = "Cancel (Esc)"
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Controls.Add(Me.TabPage4)
        Me.TabControl1.Controls.Add(Me.tabBatchedLocations)
        Me.TabControl1.Controls.Add(Me.tabLocationPrefix)
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(970, 236)
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.chkDisableModeButton)
        Me.TabPage1.Controls.Add(Me.prgImportProgress)
        Me.TabPage1.Controls.Add(Me.btnGetLocations)
        Me.TabPage1.Controls.Add(Me.Label11)
        Me.TabPage1.Controls.Add(Me.cmbClientValidation)
        Me.TabPage1.Controls.Add(Me.chkCasadingLocationClearing)
        Me.TabPage1.Controls.Add(Me.cmbSaveOn)
        Me.TabPage1.Controls.Add(Me.Label10)
        Me.TabPage1.Controls.Add(Me.chkCustomMode)
        Me.TabPage1.Controls.Add(Me.cmbMode)
        Me.TabPage1.Controls.Add(Me.lblMode)
        Me.TabPage1.Controls.Add(Me.chkUsingCheckDigit)
        Me.TabPage1.Controls.Add(Me.chkUsingConfirmation)
        Me.TabPage1.Location = New System.Drawing.Point(4, 4)
        Me.TabPage1.Size = New System.Drawing.Size(962, 210)
        Me.TabPage1.Text = "General"
        '
        'chkDisableModeButton
        '
        Me.chkDisableModeButton.Location = New System.Drawing.Point(8, 122)
        Me.chkDisableModeButton.Size = New System.Drawing.Size(204, 20)
        Me.chkDisableModeButton.Text = "Disable Mode Button"
        '
        'prgImportProgress
        '
        Me.prgImportProgress.Location = New System.Drawing.Point(12, 196)
        Me.prgImportProgress.Size = New System.Drawing.Size(212, 8)
        '
        'btnGetLocations
        '
        Me.btnGetLocations.Location = New System.Drawing.Point(76, 168)
        Me.btnGetLocations.Size = New System.Drawing.Size(144, 24)
        Me.btnGetLocations.Text = "Get Locations"
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(8, 148)
        Me.Label11.Size = New System.Drawing.Size(60, 16)
        Me.Label11.Text = "Validation:"
        '
        'cmbClientValidation
        '
        Me.cmbClientValidation.Location = New System.Drawing.Point(76, 144)
        Me.cmbClientValidation.Size = New System.Drawing.Size(148, 21)
        '
        'chkCasadingLocationClearing
        '
        Me.chkCasadingLocationClearing.Location = New System.Drawing.Point(8, 100)
        Me.chkCasadingLocationClearing.Size = New System.Drawing.Size(204, 20)
        Me.chkCasadingLocationClearing.Text = "Clear Lower Location Levels"
        '
        'cmbSaveOn
        '
        Me.cmbSaveOn.Location = New System.Drawing.Point(60, 28)
        Me.cmbSaveOn.Size = New System.Drawing.Size(168, 21)
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(4, 32)
        Me.Label10.Size = New System.Drawing.Size(52, 16)
        Me.Label10.Text = "Save On:"
        '
        'chkCustomMode
        '
        Me.chkCustomMode.Location = New System.Drawing.Point(8, 76)
        Me.chkCustomMode.Text = "Custom Mode"
        '
        'cmbMode
        '
        Me.cmbMode.Location = New System.Drawing.Point(60, 4)
        Me.cmbMode.Size = New System.Drawing.Size(168, 21)
        '
        'lblMode
        '
        Me.lblMode.Location = New System.Drawing.Point(4, 8)
        Me.lblMode.Size = New System.Drawing.Size(44, 16)
        Me.lblMode.Text = "Mode:"
        '
        'chkUsingCheckDigit
        '
        Me.chkUsingCheckDigit.Location = New System.Drawing.Point(8, 52)
        Me.chkUsingCheckDigit.Size = New System.Drawing.Size(192, 20)
        Me.chkUsingCheckDigit.Text = "Using Pallet Number Check Digit"
        '
        'chkUsingConfirmation
        '
        Me.chkUsingConfirmation.Location = New System.Drawing.Point(108, 76)
        Me.chkUsingConfirmation.Size = New System.Drawing.Size(124, 20)
        Me.chkUsingConfirmation.Text = "Using Confirmation"
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.chkEnableLogging)
        Me.TabPage2.Controls.Add(Me.txtSaveBarcode)
        Me.TabPage2.Controls.Add(Me.lblSave)
        Me.TabPage2.Controls.Add(Me.chkRequiredHeight)
        Me.TabPage2.Controls.Add(Me.chkVisibleHeight)
        Me.TabPage2.Controls.Add(Me.txtDefaultHeight)
        Me.TabPage2.Controls.Add(Me.txtLengthHeight)
        Me.TabPage2.Controls.Add(Me.txtPrefixHeight)
        Me.TabPage2.Controls.Add(Me.Label9)
        Me.TabPage2.Controls.Add(Me.Label8)
        Me.TabPage2.Controls.Add(Me.Label7)
        Me.TabPage2.Controls.Add(Me.chkRequiredColumn)
        Me.TabPage2.Controls.Add(Me.chkRequiredRow)
        Me.TabPage2.Controls.Add(Me.chkRequiredRoom)
        Me.TabPage2.Controls.Add(Me.chkRequiredStore)
        Me.TabPage2.Controls.Add(Me.chkVisibleColumn)
        Me.TabPage2.Controls.Add(Me.chkVisibleRow)
        Me.TabPage2.Controls.Add(Me.chkVisibleRoom)
        Me.TabPage2.Controls.Add(Me.chkVisibleStore)
        Me.TabPage2.Controls.Add(Me.lblDefault)
        Me.TabPage2.Controls.Add(Me.txtDefaultColumn)
        Me.TabPage2.Controls.Add(Me.txtDefaultRow)
        Me.TabPage2.Controls.Add(Me.txtDefaultRoom)
        Me.TabPage2.Controls.Add(Me.txtDefaultStore)
        Me.TabPage2.Controls.Add(Me.txtLengthItem)
        Me.TabPage2.Controls.Add(Me.txtLengthColumn)
        Me.TabPage2.Controls.Add(Me.txtLengthRow)
        Me.TabPage2.Controls.Add(Me.txtLengthRoom)
        Me.TabPage2.Controls.Add(Me.txtLengthStore)
        Me.TabPage2.Controls.Add(Me.Label6)
        Me.TabPage2.Controls.Add(Me.Label5)
        Me.TabPage2.Controls.Add(Me.txtPrefixColumn)
        Me.TabPage2.Controls.Add(Me.txtPrefixRow)
        Me.TabPage2.Controls.Add(Me.txtPrefixRoom)
        Me.TabPage2.Controls.Add(Me.txtPrefixStore)
        Me.TabPage2.Controls.Add(Me.Label4)
        Me.TabPage2.Controls.Add(Me.Label3)
        Me.TabPage2.Controls.Add(Me.Label2)
        Me.TabPage2.Controls.Add(Me.Label1)
        Me.TabPage2.Controls.Add(Me.lblStore)
        Me.TabPage2.Location = New System.Drawing.Point(4, 4)
        Me.TabPage2.Size = New System.Drawing.Size(962, 210)
        Me.TabPage2.Text = "Location"
        '
        'chkEnableLogging
        '
        Me.chkEnableLogging.Location = New System.Drawing.Point(124, 180)
        Me.chkEnableLogging.Size = New System.Drawing.Size(104, 16)
        Me.chkEnableLogging.Text = "Enable Logging"
        '
        'txtSaveBarcode
        '
        Me.txtSaveBarcode.Location = New System.Drawing.Point(52, 176)
        Me.txtSaveBarcode.Size = New System.Drawing.Size(60, 20)
        Me.txtSaveBarcode.Text = ""
        '
        'lblSave
        '
        Me.lblSave.Location = New System.Drawing.Point(8, 176)
        Me.lblSave.Size = New System.Drawing.Size(52, 16)
        Me.lblSave.Text = "Save"
        '
        'chkRequiredHeight
        '
        Me.chkRequiredHeight.Location = New System.Drawing.Point(196, 124)
        Me.chkRequiredHeight.Size = New System.Drawing.Size(16, 16)
        '
        'chkVisibleHeight
        '
        Me.chkVisibleHeight.Location = New System.Drawing.Point(164, 124)
        Me.chkVisibleHeight.Size = New System.Drawing.Size(16, 16)
        '
        'txtDefaultHeight
        '
        Me.txtDefaultHeight.Location = New System.Drawing.Point(120, 120)
        Me.txtDefaultHeight.Size = New System.Drawing.Size(28, 20)
        Me.txtDefaultHeight.Text = ""
        '
        'txtLengthHeight
        '
        Me.txtLengthHeight.Location = New System.Drawing.Point(84, 120)
        Me.txtLengthHeight.Size = New System.Drawing.Size(28, 20)
        Me.txtLengthHeight.Text = ""
        '
        'txtPrefixHeight
        '
        Me.txtPrefixHeight.Location = New System.Drawing.Point(48, 120)
        Me.txtPrefixHeight.Size = New System.Drawing.Size(28, 20)
        Me.txtPrefixHeight.Text = ""
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(4, 120)
        Me.Label9.Size = New System.Drawing.Size(52, 16)
        Me.Label9.Text = "Height"
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(188, 8)
        Me.Label8.Size = New System.Drawing.Size(40, 16)
        Me.Label8.Text = "Req'ed"
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(159, 8)
        Me.Label7.Size = New System.Drawing.Size(24, 16)
        Me.Label7.Text = "Vis"
        '
        'chkRequiredColumn
        '
        Me.chkRequiredColumn.Location = New System.Drawing.Point(196, 100)
        Me.chkRequiredColumn.Size = New System.Drawing.Size(16, 16)
        '
        'chkRequiredRow
        '
        Me.chkRequiredRow.Location = New System.Drawing.Point(196, 76)
        Me.chkRequiredRow.Size = New System.Drawing.Size(16, 16)
        '
        'chkRequiredRoom
        '
        Me.chkRequiredRoom.Location = New System.Drawing.Point(196, 52)
        Me.chkRequiredRoom.Size = New System.Drawing.Size(16, 16)
        '
        'chkRequiredStore
        '
        Me.chkRequiredStore.Location = New System.Drawing.Point(196, 28)
        Me.chkRequiredStore.Size = New System.Drawing.Size(16, 16)
        '
        'chkVisibleColumn
        '
        Me.chkVisibleColumn.Location = New System.Drawing.Point(164, 100)
        Me.chkVisibleColumn.Size = New System.Drawing.Size(16, 16)
        '
        'chkVisibleRow
        '
        Me.chkVisibleRow.Location = New System.Drawing.Point(164, 76)
        Me.chkVisibleRow.Size = New System.Drawing.Size(16, 16)
        '
        'chkVisibleRoom
        '
        Me.chkVisibleRoom.Location = New System.Drawing.Point(164, 52)
        Me.chkVisibleRoom.Size = New System.Drawing.Size(16, 16)
        '
        'chkVisibleStore
        '
        Me.chkVisibleStore.Location = New System.Drawing.Point(164, 28)
        Me.chkVisibleStore.Size = New System.Drawing.Size(16, 16)
        '
        'lblDefault
        '
        Me.lblDefault.Location = New System.Drawing.Point(116, 8)
        Me.lblDefault.Size = New System.Drawing.Size(44, 16)
        Me.lblDefault.Text = "Default"
        '
        'txtDefaultColumn
        '
        Me.txtDefaultColumn.Location = New System.Drawing.Point(120, 96)
        Me.txtDefaultColumn.Size = New System.Drawing.Size(28, 20)
        Me.txtDefaultColumn.Text = ""
        '
        'txtDefaultRow
        '
        Me.txtDefaultRow.Location = New System.Drawing.Point(120, 72)
        Me.txtDefaultRow.Size = New System.Drawing.Size(28, 20)
        Me.txtDefaultRow.Text = ""
        '
        'txtDefaultRoom
        '
        Me.txtDefaultRoom.Location = New System.Drawing.Point(120, 48)
        Me.txtDefaultRoom.Size = New System.Drawing.Size(28, 20)
        Me.txtDefaultRoom.Text = ""
        '
        'txtDefaultStore
        '
        Me.txtDefaultStore.Location = New System.Drawing.Point(120, 24)
        Me.txtDefaultStore.Size = New System.Drawing.Size(28, 20)
        Me.txtDefaultStore.Text = ""
        '
        'txtLengthItem
        '
        Me.txtLengthItem.Location = New System.Drawing.Point(84, 148)
        Me.txtLengthItem.Size = New System.Drawing.Size(28, 20)
        Me.txtLengthItem.Text = ""
        '
        'txtLengthColumn
        '
        Me.txtLengthColumn.Location = New System.Drawing.Point(84, 96)
        Me.txtLengthColumn.Size = New System.Drawing.Size(28, 20)
        Me.txtLengthColumn.Text = ""
        '
        'txtLengthRow
        '
        Me.txtLengthRow.Location = New System.Drawing.Point(84, 72)
        Me.txtLengthRow.Size = New System.Drawing.Size(28, 20)
        Me.txtLengthRow.Text = ""
        '
        'txtLengthRoom
        '
        Me.txtLengthRoom.Location = New System.Drawing.Point(84, 48)
        Me.txtLengthRoom.Size = New System.Drawing.Size(28, 20)
        Me.txtLengthRoom.Text = ""
        '
        'txtLengthStore
        '
        Me.txtLengthStore.Location = New System.Drawing.Point(84, 24)
        Me.txtLengthStore.Size = New System.Drawing.Size(28, 20)
        Me.txtLengthStore.Text = ""
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(84, 8)
        Me.Label6.Size = New System.Drawing.Size(36, 16)
        Me.Label6.Text = "Len"
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(44, 8)
        Me.Label5.Size = New System.Drawing.Size(36, 16)
        Me.Label5.Text = "Prefix"
        '
        'txtPrefixColumn
        '
        Me.txtPrefixColumn.Location = New System.Drawing.Point(48, 96)
        Me.txtPrefixColumn.Size = New System.Drawing.Size(28, 20)
        Me.txtPrefixColumn.Text = ""
        '
        'txtPrefixRow
        '
        Me.txtPrefixRow.Location = New System.Drawing.Point(48, 72)
        Me.txtPrefixRow.Size = New System.Drawing.Size(28, 20)
        Me.txtPrefixRow.Text = ""
        '
        'txtPrefixRoom
        '
        Me.txtPrefixRoom.Location = New System.Drawing.Point(48, 48)
        Me.txtPrefixRoom.Size = New System.Drawing.Size(28, 20)
        Me.txtPrefixRoom.Text = ""
        '
        'txtPrefixStore
        '
        Me.txtPrefixStore.Location = New System.Drawing.Point(48, 24)
        Me.txtPrefixStore.Size = New System.Drawing.Size(28, 20)
        Me.txtPrefixStore.Text = ""
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(4, 148)
        Me.Label4.Size = New System.Drawing.Size(52, 16)
        Me.Label4.Text = "Item:"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(4, 97)
        Me.Label3.Size = New System.Drawing.Size(52, 16)
        Me.Label3.Text = "Column:"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(4, 74)
        Me.Label2.Size = New System.Drawing.Size(52, 16)
        Me.Label2.Text = "Row:"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(4, 49)
        Me.Label1.Size = New System.Drawing.Size(52, 16)
        Me.Label1.Text = "Room:"
        '
        'lblStore
        '
        Me.lblStore.Location = New System.Drawing.Point(4, 24)
        Me.lblStore.Size = New System.Drawing.Size(52, 16)
        Me.lblStore.Text = "Store:"
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.grdRows)
        Me.TabPage3.Location = New System.Drawing.Point(4, 4)
        Me.TabPage3.Size = New System.Drawing.Size(962, 210)
        Me.TabPage3.Text = "Rows"
        '
        'grdRows
        '
        Me.grdRows.Location = New System.Drawing.Point(4, 4)
        Me.grdRows.Size = New System.Drawing.Size(224, 204)
        Me.grdRows.Text = "DataGrid1"
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.btnCustom)
        Me.TabPage4.Controls.Add(Me.Label17)
        Me.TabPage4.Controls.Add(Me.Label12)
        Me.TabPage4.Controls.Add(Me.GroupBox2)
        Me.TabPage4.Controls.Add(Me.GroupBox1)
        Me.TabPage4.Location = New System.Drawing.Point(4, 4)
        Me.TabPage4.Size = New System.Drawing.Size(962, 210)
        Me.TabPage4.Text = "Custom Settings"
        '
        'btnCustom
        '
        Me.btnCustom.Location = New System.Drawing.Point(146, 180)
        Me.btnCustom.Size = New System.Drawing.Size(88, 24)
        Me.btnCustom.Text = "Ok"
        '
        'Label17
        '
        Me.Label17.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label17.Location = New System.Drawing.Point(7, 88)
        Me.Label17.Size = New System.Drawing.Size(136, 16)
        Me.Label17.Text = "Custom Bin Settings"
        '
        'Label12
        '
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label12.Location = New System.Drawing.Point(7, 0)
        Me.Label12.Size = New System.Drawing.Size(136, 16)
        Me.Label12.Text = "Custom Pallet Settings"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label15)
        Me.GroupBox2.Controls.Add(Me.cmbCustomBinSaveOn)
        Me.GroupBox2.Controls.Add(Me.Label16)
        Me.GroupBox2.Controls.Add(Me.cmbCustomBinMode)
        Me.GroupBox2.Location = New System.Drawing.Point(4, 104)
        Me.GroupBox2.Size = New System.Drawing.Size(232, 70)
        Me.GroupBox2.Text = "Bin"
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(5, 17)
        Me.Label15.Size = New System.Drawing.Size(44, 16)
        Me.Label15.Text = "Mode:"
        '
        'cmbCustomBinSaveOn
        '
        Me.cmbCustomBinSaveOn.Location = New System.Drawing.Point(61, 38)
        Me.cmbCustomBinSaveOn.Size = New System.Drawing.Size(168, 21)
        '
        'Label16
        '
        Me.Label16.Location = New System.Drawing.Point(5, 41)
        Me.Label16.Size = New System.Drawing.Size(52, 16)
        Me.Label16.Text = "Save On:"
        '
        'cmbCustomBinMode
        '
        Me.cmbCustomBinMode.Location = New System.Drawing.Point(61, 14)
        Me.cmbCustomBinMode.Size = New System.Drawing.Size(168, 21)
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label14)
        Me.GroupBox1.Controls.Add(Me.cmbCustomPalletSaveOn)
        Me.GroupBox1.Controls.Add(Me.Label13)
        Me.GroupBox1.Controls.Add(Me.cmbCustomPalletMode)
        Me.GroupBox1.Location = New System.Drawing.Point(4, 16)
        Me.GroupBox1.Size = New System.Drawing.Size(232, 70)
        Me.GroupBox1.Text = "Pallet"
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(7, 16)
        Me.Label14.Size = New System.Drawing.Size(44, 16)
        Me.Label14.Text = "Mode:"
        '
        'cmbCustomPalletSaveOn
        '
        Me.cmbCustomPalletSaveOn.Location = New System.Drawing.Point(61, 38)
        Me.cmbCustomPalletSaveOn.Size = New System.Drawing.Size(168, 21)
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(7, 40)
        Me.Label13.Size = New System.Drawing.Size(52, 16)
        Me.Label13.Text = "Save On:"
        '
        'cmbCustomPalletMode
        '
        Me.cmbCustomPalletMode.Location = New System.Drawing.Point(61, 14)
        Me.cmbCustomPalletMode.Size = New System.Drawing.Size(168, 21)
        '
        'tabBatchedLocations
        '
        Me.tabBatchedLocations.Controls.Add(Me.Button1)
        Me.tabBatchedLocations.Controls.Add(Me.btnBatched)
        Me.tabBatchedLocations.Controls.Add(Me.datBatchedTransactions)
        Me.tabBatchedLocations.Location = New System.Drawing.Point(4, 4)
        Me.tabBatchedLocations.Size = New System.Drawing.Size(962, 210)
        Me.tabBatchedLocations.Text = "Batched Locations"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(144, 8)
        Me.Button1.Size = New System.Drawing.Size(84, 24)
        Me.Button1.Text = "Ixrolio Fix"
        '
        'btnBatched
        '
        Me.btnBatched.Location = New System.Drawing.Point(12, 8)
        Me.btnBatched.Size = New System.Drawing.Size(128, 24)
        Me.btnBatched.Text = "Get All Batched"
        '
        'datBatchedTransactions
        '
        Me.datBatchedTransactions.Location = New System.Drawing.Point(12, 36)
        Me.datBatchedTransactions.Size = New System.Drawing.Size(216, 164)
        Me.datBatchedTransactions.Text = "DataGrid1"
        '
        'tabLocationPrefix
        '
        Me.tabLocationPrefix.Controls.Add(Me.txtLocationPrefixDescription)
        Me.tabLocationPrefix.Controls.Add(Me.Label19)
        Me.tabLocationPrefix.Controls.Add(Me.txtLocationPrefixCode)
        Me.tabLocationPrefix.Controls.Add(Me.Label18)
        Me.tabLocationPrefix.Controls.Add(Me.btnLocationPrefixAdd)
        Me.tabLocationPrefix.Controls.Add(Me.grdLocationPrefixes)
        Me.tabLocationPrefix.Controls.Add(Me.btnLocationPrefixRemove)
        Me.tabLocationPrefix.Location = New System.Drawing.Point(4, 4)
        Me.tabLocationPrefix.Size = New System.Drawing.Size(962, 210)
        Me.tabLocationPrefix.Text = "Location Prefix"
        '
        'txtLocationPrefixDescription
        '
        Me.txtLocationPrefixDescription.Location = New System.Drawing.Point(156, 152)
        Me.txtLocationPrefixDescription.Size = New System.Drawing.Size(76, 20)
        Me.txtLocationPrefixDescription.Text = ""
        '
        'Label19
        '
        Me.Label19.Location = New System.Drawing.Point(92, 156)
        Me.Label19.Size = New System.Drawing.Size(68, 16)
        Me.Label19.Text = "Description :"
        '
        'txtLocationPrefixCode
        '
        Me.txtLocationPrefixCode.Location = New System.Drawing.Point(60, 152)
        Me.txtLocationPrefixCode.Size = New System.Drawing.Size(24, 20)
        Me.txtLocationPrefixCode.Text = ""
        '
        'Label18
        '
        Me.Label18.Location = New System.Drawing.Point(8, 156)
        Me.Label18.Size = New System.Drawing.Size(48, 16)
        Me.Label18.Text = "Code :"
        '
        'btnLocationPrefixAdd
        '
        Me.btnLocationPrefixAdd.Location = New System.Drawing.Point(88, 180)
        Me.btnLocationPrefixAdd.Size = New System.Drawing.Size(68, 24)
        Me.btnLocationPrefixAdd.Text = "Add"
        '
        'grdLocationPrefixes
        '
        Me.grdLocationPrefixes.Location = New System.Drawing.Point(4, 3)
        Me.grdLocationPrefixes.Size = New System.Drawing.Size(228, 145)
        Me.grdLocationPrefixes.TableStyles.Add(Me.DataGridTableStyle1)
        Me.grdLocationPrefixes.Text = "DataGrid1"
        '
        'DataGridTableStyle1
        '
        Me.DataGridTableStyle1.GridColumnStyles.Add(Me.DataGridTextBoxColumn1)
        Me.DataGridTableStyle1.GridColumnStyles.Add(Me.DataGridTextBoxColumn2)
        Me.DataGridTableStyle1.MappingName = "Data"
        '
        'DataGridTextBoxColumn1
        '
        Me.DataGridTextBoxColumn1.HeaderText = "Prefix"
        Me.DataGridTextBoxColumn1.MappingName = "Prefix"
        Me.DataGridTextBoxColumn1.NullText = "(null)"
        Me.DataGridTextBoxColumn1.Width = 40
        '
        'DataGridTextBoxColumn2
        '
        Me.DataGridTextBoxColumn2.HeaderText = "Description"
        Me.DataGridTextBoxColumn2.MappingName = "Description"
        Me.DataGridTextBoxColumn2.NullText = "(null)"
        Me.DataGridTextBoxColumn2.Width = 70
        '
        'btnLocationPrefixRemove
        '
        Me.btnLocationPrefixRemove.Location = New System.Drawing.Point(164, 180)
        Me.btnLocationPrefixRemove.Size = New System.Drawing.Size(68, 24)
        Me.btnLocationPrefixRemove.Text = "Remove"
        '
        'pnlGeneral
        '
        Me.pnlGeneral.BackColor = System.Drawing.Color.Silver
        Me.pnlGeneral.Location = New System.Drawing.Point(4, 316)
        Me.pnlGeneral.Size = New System.Drawing.Size(238, 228)
        '
        'pnlLocation
        '
        Me.pnlLocation.BackColor = System.Drawing.Color.Silver
        Me.pnlLocation.Location = New System.Drawing.Point(244, 316)
        Me.pnlLocation.Size = New System.Drawing.Size(238, 228)
        '
        'pnlRows
        '
        Me.pnlRows.BackColor = System.Drawing.Color.Silver
        Me.pnlRows.Location = New System.Drawing.Point(484, 316)
        Me.pnlRows.Size = New System.Drawing.Size(238, 228)
        '
        'pnlCustomSettings
        '
        Me.pnlCustomSettings.BackColor = System.Drawing.Color.Silver
        Me.pnlCustomSettings.Location = New System.Drawing.Point(724, 316)
        Me.pnlCustomSettings.Size = New System.Drawing.Size(238, 228)
        '
        'Settings
        '
        Me.ClientSize = New System.Drawing.Size(970, 547)
        Me.ControlBox = False
        Me.Controls.Add(Me.pnlCustomSettings)
        Me.Controls.Add(Me.pnlRows)
        Me.Controls.Add(Me.pnlLocation)
        Me.Controls.Add(Me.pnlGeneral)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnSave)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Text = "Location Settings"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized

    End Sub

End Class

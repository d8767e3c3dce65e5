Partial Class ConditionChecking
	Inherits System.Windows.Forms.Form

	'Form overrides dispose to clean up the component list.
	Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
		MyBase.Dispose(disposing)
	End Sub

	Friend WithEvents tabSource As System.Windows.Forms.TabPage
	Friend WithEvents tabDefects As System.Windows.Forms.TabPage
	Friend WithEvents tabConfirm As System.Windows.Forms.TabPage
	Friend WithEvents tabDonor As System.Windows.Forms.TabPage
	Friend WithEvents Label1 As System.Windows.Forms.Label
	Friend WithEvents txtSourcePallet As System.Windows.Forms.TextBox
	Friend WithEvents lblSourcePalletInfo As System.Windows.Forms.Label
	Friend WithEvents Label2 As System.Windows.Forms.Label
	Friend WithEvents Label4 As System.Windows.Forms.Label
	Friend WithEvents Label5 As System.Windows.Forms.Label
	Friend WithEvents lblPackRun As System.Windows.Forms.Label
	Friend WithEvents Label6 As System.Windows.Forms.Label
	Friend WithEvents Label8 As System.Windows.Forms.Label
	Friend WithEvents Label9 As System.Windows.Forms.Label
	Friend WithEvents txtDefectQuantity As System.Windows.Forms.TextBox
	Friend WithEvents btnAddDefect As System.Windows.Forms.Button
	Friend WithEvents btnSourceNew As System.Windows.Forms.Button
	Friend WithEvents btnSourceNext As System.Windows.Forms.Button
	Friend WithEvents btnDefectPrevious As System.Windows.Forms.Button
	Friend WithEvents btnDefectNext As System.Windows.Forms.Button
	Friend WithEvents btnDefectRemove As System.Windows.Forms.Button
	Friend WithEvents btnConfirmPrevious As System.Windows.Forms.Button
	Friend WithEvents btnPass As System.Windows.Forms.Button
	Friend WithEvents btnFail As System.Windows.Forms.Button
	Friend WithEvents Label10 As System.Windows.Forms.Label
	Friend WithEvents Label12 As System.Windows.Forms.Label
	Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
	Friend WithEvents DataGridTableStyle1 As System.Windows.Forms.DataGridTableStyle
	Friend WithEvents DataGridTextBoxColumn1 As System.Windows.Forms.DataGridTextBoxColumn
	Friend WithEvents DataGridTextBoxColumn2 As System.Windows.Forms.DataGridTextBoxColumn
	Friend WithEvents DataGridTextBoxColumn3 As System.Windows.Forms.DataGridTextBoxColumn
	Friend WithEvents lblDefectsSourcePallet As System.Windows.Forms.Label
	Friend WithEvents lblConfirmSourcePallet As System.Windows.Forms.Label
	Friend WithEvents DataGridTableStyle2 As System.Windows.Forms.DataGridTableStyle
	Friend WithEvents DataGridTextBoxColumn5 As System.Windows.Forms.DataGridTextBoxColumn
	Friend WithEvents txtDonorPallet As System.Windows.Forms.TextBox
	Friend WithEvents datDefects As System.Windows.Forms.DataGrid
	Friend WithEvents cmbDefects As System.Windows.Forms.ComboBox
	Friend WithEvents DataGridTableStyle3 As System.Windows.Forms.DataGridTableStyle
	Friend WithEvents DataGridTextBoxColumn6 As System.Windows.Forms.DataGridTextBoxColumn
	Friend WithEvents DataGridTextBoxColumn7 As System.Windows.Forms.DataGridTextBoxColumn
	Friend WithEvents DataGridTextBoxColumn8 As System.Windows.Forms.DataGridTextBoxColumn
	Friend WithEvents btnConfirm As System.Windows.Forms.Button
	Friend WithEvents datSourceGrowerLine As System.Windows.Forms.DataGrid
	Friend WithEvents lst As OpenNETCF.Windows.Forms.ListBoxEx
	Friend WithEvents datDonorGrowerLine As System.Windows.Forms.DataGrid
	Friend WithEvents lblDefectPalletInfo As System.Windows.Forms.Label
	Friend WithEvents lblConfirmPalletInfo As System.Windows.Forms.Label
	Friend WithEvents lblDonorPalletInfo As System.Windows.Forms.Label
	Friend WithEvents grpDefects As OpenNETCF.Windows.Forms.GroupBox
	Friend WithEvents DataGridTextBoxColumn9 As System.Windows.Forms.DataGridTextBoxColumn
	Friend WithEvents lblRefNo01 As System.Windows.Forms.Label
	Friend WithEvents lblRefNo03 As System.Windows.Forms.Label
	Friend WithEvents lblRefNo04 As System.Windows.Forms.Label
	Friend WithEvents lblRefNo02 As System.Windows.Forms.Label
	Friend WithEvents lblRefNo01Caption As System.Windows.Forms.Label
	Friend WithEvents lblRefNo02Caption As System.Windows.Forms.Label
	Friend WithEvents lblRefNo03Caption As System.Windows.Forms.Label
	Friend WithEvents lblRefNo04Caption As System.Windows.Forms.Label
	Friend WithEvents cmbPackRunQty As System.Windows.Forms.ComboBox
	Friend WithEvents Label3 As System.Windows.Forms.Label
	Friend WithEvents cmbMarket As System.Windows.Forms.ComboBox
	Friend WithEvents chkAutoExtend As System.Windows.Forms.CheckBox
	Friend WithEvents TabControl1 As System.Windows.Forms.TabControl

	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(ConditionChecking))
		Me.TabControl1 = New System.Windows.Forms.TabControl()
		Me.tabSource = New System.Windows.Forms.TabPage()
		Me.cmbMarket = New System.Windows.Forms.ComboBox()
		Me.Label3 = New System.Windows.Forms.Label()
		Me.lblRefNo01 = New System.Windows.Forms.Label()
		Me.lblRefNo01Caption = New System.Windows.Forms.Label()
		Me.Label2 = New System.Windows.Forms.Label()
		Me.btnSourceNew = New System.Windows.Forms.Button()
		Me.btnSourceNext = New System.Windows.Forms.Button()
		Me.datSourceGrowerLine = New System.Windows.Forms.DataGrid()
		Me.DataGridTableStyle3 = New System.Windows.Forms.DataGridTableStyle()
		Me.DataGridTextBoxColumn7 = New System.Windows.Forms.DataGridTextBoxColumn()
		Me.DataGridTextBoxColumn6 = New System.Windows.Forms.DataGridTextBoxColumn()
		Me.DataGridTextBoxColumn8 = New System.Windows.Forms.DataGridTextBoxColumn()
		Me.lblSourcePalletInfo = New System.Windows.Forms.Label()
		Me.txtSourcePallet = New System.Windows.Forms.TextBox()
		Me.Label1 = New System.Windows.Forms.Label()
		Me.tabConfirm = New System.Windows.Forms.TabPage()
		Me.chkAutoExtend = New System.Windows.Forms.CheckBox()
		Me.lblRefNo03 = New System.Windows.Forms.Label()
		Me.lblRefNo03Caption = New System.Windows.Forms.Label()
		Me.lst = New OpenNETCF.Windows.Forms.ListBoxEx()
		Me.lblConfirmSourcePallet = New System.Windows.Forms.Label()
		Me.btnFail = New System.Windows.Forms.Button()
		Me.btnConfirmPrevious = New System.Windows.Forms.Button()
		Me.btnPass = New System.Windows.Forms.Button()
		Me.lblConfirmPalletInfo = New System.Windows.Forms.Label()
		Me.Label9 = New System.Windows.Forms.Label()
		Me.tabDonor = New System.Windows.Forms.TabPage()
		Me.lblRefNo04 = New System.Windows.Forms.Label()
		Me.lblRefNo04Caption = New System.Windows.Forms.Label()
		Me.btnConfirm = New System.Windows.Forms.Button()
		Me.Label10 = New System.Windows.Forms.Label()
		Me.datDonorGrowerLine = New System.Windows.Forms.DataGrid()
		Me.DataGridTableStyle1 = New System.Windows.Forms.DataGridTableStyle()
		Me.DataGridTextBoxColumn1 = New System.Windows.Forms.DataGridTextBoxColumn()
		Me.DataGridTextBoxColumn2 = New System.Windows.Forms.DataGridTextBoxColumn()
		Me.DataGridTextBoxColumn3 = New System.Windows.Forms.DataGridTextBoxColumn()
		Me.lblDonorPalletInfo = New System.Windows.Forms.Label()
		Me.txtDonorPallet = New System.Windows.Forms.TextBox()
		Me.Label12 = New System.Windows.Forms.Label()
		Me.tabDefects = New System.Windows.Forms.TabPage()
		Me.cmbPackRunQty = New System.Windows.Forms.ComboBox()
		Me.lblRefNo02 = New System.Windows.Forms.Label()
		Me.lblRefNo02Caption = New System.Windows.Forms.Label()
		Me.lblDefectsSourcePallet = New System.Windows.Forms.Label()
		Me.btnDefectPrevious = New System.Windows.Forms.Button()
		Me.btnDefectNext = New System.Windows.Forms.Button()
		Me.grpDefects = New OpenNETCF.Windows.Forms.GroupBox()
		Me.btnDefectRemove = New System.Windows.Forms.Button()
		Me.btnAddDefect = New System.Windows.Forms.Button()
		Me.datDefects = New System.Windows.Forms.DataGrid()
		Me.DataGridTableStyle2 = New System.Windows.Forms.DataGridTableStyle()
		Me.DataGridTextBoxColumn9 = New System.Windows.Forms.DataGridTextBoxColumn()
		Me.DataGridTextBoxColumn5 = New System.Windows.Forms.DataGridTextBoxColumn()
		Me.txtDefectQuantity = New System.Windows.Forms.TextBox()
		Me.Label8 = New System.Windows.Forms.Label()
		Me.cmbDefects = New System.Windows.Forms.ComboBox()
		Me.Label6 = New System.Windows.Forms.Label()
		Me.lblPackRun = New System.Windows.Forms.Label()
		Me.Label5 = New System.Windows.Forms.Label()
		Me.lblDefectPalletInfo = New System.Windows.Forms.Label()
		Me.Label4 = New System.Windows.Forms.Label()
		Me.MainMenu1 = New System.Windows.Forms.MainMenu()
		'
		'TabControl1
		'
		Me.TabControl1.Controls.Add(Me.tabSource)
		Me.TabControl1.Controls.Add(Me.tabDefects)
		Me.TabControl1.Controls.Add(Me.tabConfirm)
		Me.TabControl1.Controls.Add(Me.tabDonor)
		Me.TabControl1.SelectedIndex = 0
		Me.TabControl1.Size = New System.Drawing.Size(242, 296)
		'
		'tabSource
		'
		Me.tabSource.Controls.Add(Me.cmbMarket)
		Me.tabSource.Controls.Add(Me.Label3)
		Me.tabSource.Controls.Add(Me.lblRefNo01)
		Me.tabSource.Controls.Add(Me.lblRefNo01Caption)
		Me.tabSource.Controls.Add(Me.Label2)
		Me.tabSource.Controls.Add(Me.btnSourceNew)
		Me.tabSource.Controls.Add(Me.btnSourceNext)
		Me.tabSource.Controls.Add(Me.datSourceGrowerLine)
		Me.tabSource.Controls.Add(Me.lblSourcePalletInfo)
		Me.tabSource.Controls.Add(Me.txtSourcePallet)
		Me.tabSource.Controls.Add(Me.Label1)
		Me.tabSource.Location = New System.Drawing.Point(4, 4)
		Me.tabSource.Size = New System.Drawing.Size(234, 270)
		Me.tabSource.Text = "Source"
		'
		'cmbMarket
		'
		Me.cmbMarket.Location = New System.Drawing.Point(94, 24)
		Me.cmbMarket.Size = New System.Drawing.Size(132, 21)
		'
		'Label3
		'
		Me.Label3.Location = New System.Drawing.Point(8, 32)
		Me.Label3.Size = New System.Drawing.Size(80, 16)
		Me.Label3.Text = "Market:"
		'
		'lblRefNo01
		'
		Me.lblRefNo01.Location = New System.Drawing.Point(94, 8)
		Me.lblRefNo01.Size = New System.Drawing.Size(122, 16)
		'
		'lblRefNo01Caption
		'
		Me.lblRefNo01Caption.Location = New System.Drawing.Point(6, 8)
		Me.lblRefNo01Caption.Size = New System.Drawing.Size(82, 16)
		Me.lblRefNo01Caption.Text = "Reference No:"
		Me.lblRefNo01Caption.Visible = False
		'
		'Label2
		'
		Me.Label2.Location = New System.Drawing.Point(8, 88)
		Me.Label2.Size = New System.Drawing.Size(96, 16)
		Me.Label2.Text = "Grower Line(s):"
		'
		'btnSourceNew
		'
		Me.btnSourceNew.Location = New System.Drawing.Point(96, 240)
		Me.btnSourceNew.Size = New System.Drawing.Size(64, 24)
		Me.btnSourceNew.Text = "New"
		'
		'btnSourceNext
		'
		Me.btnSourceNext.Enabled = False
		Me.btnSourceNext.Location = New System.Drawing.Point(168, 240)
		Me.btnSourceNext.Size = New System.Drawing.Size(64, 24)
		Me.btnSourceNext.Text = "Next"
		'
		'datSourceGrowerLine
		'
		Me.datSourceGrowerLine.Location = New System.Drawing.Point(7, 104)
		Me.datSourceGrowerLine.Size = New System.Drawing.Size(225, 128)
		Me.datSourceGrowerLine.TableStyles.Add(Me.DataGridTableStyle3)
		Me.datSourceGrowerLine.Text = "datSourceGrowerLine"
		'
		'DataGridTableStyle3
		'
		Me.DataGridTableStyle3.GridColumnStyles.Add(Me.DataGridTextBoxColumn7)
		Me.DataGridTableStyle3.GridColumnStyles.Add(Me.DataGridTextBoxColumn6)
		Me.DataGridTableStyle3.GridColumnStyles.Add(Me.DataGridTextBoxColumn8)
		Me.DataGridTableStyle3.MappingName = "Grower"
		'
		'DataGridTextBoxColumn7
		'
		Me.DataGridTextBoxColumn7.HeaderText = "Grower"
		Me.DataGridTextBoxColumn7.MappingName = "grower"
		Me.DataGridTextBoxColumn7.NullText = "(null)"
		Me.DataGridTextBoxColumn7.Width = 80
		'
		'DataGridTextBoxColumn6
		'
		Me.DataGridTextBoxColumn6.HeaderText = "Packrun"
		Me.DataGridTextBoxColumn6.MappingName = "packrun"
		Me.DataGridTextBoxColumn6.NullText = "(null)"
		Me.DataGridTextBoxColumn6.Width = 40
		'
		'DataGridTextBoxColumn8
		'
		Me.DataGridTextBoxColumn8.HeaderText = "MatArea"
		Me.DataGridTextBoxColumn8.MappingName = "matarea"
		Me.DataGridTextBoxColumn8.NullText = "(null)"
		Me.DataGridTextBoxColumn8.Width = 40
		'
		'lblSourcePalletInfo
		'
		Me.lblSourcePalletInfo.Location = New System.Drawing.Point(96, 72)
		Me.lblSourcePalletInfo.Size = New System.Drawing.Size(128, 16)
		'
		'txtSourcePallet
		'
		Me.txtSourcePallet.Location = New System.Drawing.Point(94, 48)
		Me.txtSourcePallet.Size = New System.Drawing.Size(130, 20)
		Me.txtSourcePallet.Text = ""
		'
		'Label1
		'
		Me.Label1.Location = New System.Drawing.Point(5, 56)
		Me.Label1.Size = New System.Drawing.Size(80, 16)
		Me.Label1.Text = "Source Pallet:"
		'
		'tabConfirm
		'
		Me.tabConfirm.Controls.Add(Me.chkAutoExtend)
		Me.tabConfirm.Controls.Add(Me.lblRefNo03)
		Me.tabConfirm.Controls.Add(Me.lblRefNo03Caption)
		Me.tabConfirm.Controls.Add(Me.lst)
		Me.tabConfirm.Controls.Add(Me.lblConfirmSourcePallet)
		Me.tabConfirm.Controls.Add(Me.btnFail)
		Me.tabConfirm.Controls.Add(Me.btnConfirmPrevious)
		Me.tabConfirm.Controls.Add(Me.btnPass)
		Me.tabConfirm.Controls.Add(Me.lblConfirmPalletInfo)
		Me.tabConfirm.Controls.Add(Me.Label9)
		Me.tabConfirm.Location = New System.Drawing.Point(4, 4)
		Me.tabConfirm.Size = New System.Drawing.Size(234, 270)
		Me.tabConfirm.Text = "Confirm"
		'
		'chkAutoExtend
		'
		Me.chkAutoExtend.Location = New System.Drawing.Point(8, 64)
		Me.chkAutoExtend.Size = New System.Drawing.Size(216, 16)
		Me.chkAutoExtend.Text = "Auto Extend Expiry Date"
		Me.chkAutoExtend.Visible = False
		'
		'lblRefNo03
		'
		Me.lblRefNo03.Location = New System.Drawing.Point(95, 8)
		Me.lblRefNo03.Size = New System.Drawing.Size(120, 16)
		'
		'lblRefNo03Caption
		'
		Me.lblRefNo03Caption.Location = New System.Drawing.Point(6, 8)
		Me.lblRefNo03Caption.Size = New System.Drawing.Size(82, 16)
		Me.lblRefNo03Caption.Text = "Reference No:"
		Me.lblRefNo03Caption.Visible = False
		'
		'lst
		'
		Me.lst.BackColor = System.Drawing.SystemColors.Window
		Me.lst.DataSource = Nothing
		Me.lst.DisplayMember = Nothing
		Me.lst.EvenItemColor = System.Drawing.SystemColors.ActiveCaptionText
		Me.lst.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lst.ImageList = Nothing
		Me.lst.ItemHeight = 13
		Me.lst.LineColor = System.Drawing.SystemColors.ControlText
		Me.lst.Location = New System.Drawing.Point(5, 88)
		Me.lst.SelectedIndex = -1
		Me.lst.ShowLines = False
		Me.lst.ShowScrollbar = True
		Me.lst.Size = New System.Drawing.Size(224, 144)
		Me.lst.Text = "lst"
		Me.lst.TopIndex = 0
		Me.lst.WrapText = True
		'
		'lblConfirmSourcePallet
		'
		Me.lblConfirmSourcePallet.Location = New System.Drawing.Point(95, 30)
		Me.lblConfirmSourcePallet.Size = New System.Drawing.Size(120, 16)
		'
		'btnFail
		'
		Me.btnFail.Location = New System.Drawing.Point(96, 240)
		Me.btnFail.Size = New System.Drawing.Size(64, 24)
		Me.btnFail.Text = "Fail"
		'
		'btnConfirmPrevious
		'
		Me.btnConfirmPrevious.Location = New System.Drawing.Point(24, 240)
		Me.btnConfirmPrevious.Size = New System.Drawing.Size(64, 24)
		Me.btnConfirmPrevious.Text = "Previous"
		'
		'btnPass
		'
		Me.btnPass.Location = New System.Drawing.Point(168, 240)
		Me.btnPass.Size = New System.Drawing.Size(64, 24)
		Me.btnPass.Text = "Pass"
		'
		'lblConfirmPalletInfo
		'
		Me.lblConfirmPalletInfo.Location = New System.Drawing.Point(95, 46)
		Me.lblConfirmPalletInfo.Size = New System.Drawing.Size(128, 16)
		'
		'Label9
		'
		Me.Label9.Location = New System.Drawing.Point(6, 30)
		Me.Label9.Size = New System.Drawing.Size(80, 16)
		Me.Label9.Text = "Source Pallet:"
		'
		'tabDonor
		'
		Me.tabDonor.Controls.Add(Me.lblRefNo04)
		Me.tabDonor.Controls.Add(Me.lblRefNo04Caption)
		Me.tabDonor.Controls.Add(Me.btnConfirm)
		Me.tabDonor.Controls.Add(Me.Label10)
		Me.tabDonor.Controls.Add(Me.datDonorGrowerLine)
		Me.tabDonor.Controls.Add(Me.lblDonorPalletInfo)
		Me.tabDonor.Controls.Add(Me.txtDonorPallet)
		Me.tabDonor.Controls.Add(Me.Label12)
		Me.tabDonor.Location = New System.Drawing.Point(4, 4)
		Me.tabDonor.Size = New System.Drawing.Size(234, 270)
		Me.tabDonor.Text = "Donor"
		'
		'lblRefNo04
		'
		Me.lblRefNo04.Location = New System.Drawing.Point(96, 4)
		Me.lblRefNo04.Size = New System.Drawing.Size(122, 16)
		'
		'lblRefNo04Caption
		'
		Me.lblRefNo04Caption.Location = New System.Drawing.Point(6, 4)
		Me.lblRefNo04Caption.Size = New System.Drawing.Size(82, 16)
		Me.lblRefNo04Caption.Text = "Reference No:"
		Me.lblRefNo04Caption.Visible = False
		'
		'btnConfirm
		'
		Me.btnConfirm.Location = New System.Drawing.Point(168, 240)
		Me.btnConfirm.Size = New System.Drawing.Size(64, 24)
		Me.btnConfirm.Text = "Confirm"
		'
		'Label10
		'
		Me.Label10.Location = New System.Drawing.Point(6, 74)
		Me.Label10.Size = New System.Drawing.Size(96, 16)
		Me.Label10.Text = "Grower Line(s):"
		'
		'datDonorGrowerLine
		'
		Me.datDonorGrowerLine.Location = New System.Drawing.Point(7, 96)
		Me.datDonorGrowerLine.Size = New System.Drawing.Size(225, 136)
		Me.datDonorGrowerLine.TableStyles.Add(Me.DataGridTableStyle1)
		Me.datDonorGrowerLine.Text = "datDonorGrowerLine"
		'
		'DataGridTableStyle1
		'
		Me.DataGridTableStyle1.GridColumnStyles.Add(Me.DataGridTextBoxColumn1)
		Me.DataGridTableStyle1.GridColumnStyles.Add(Me.DataGridTextBoxColumn2)
		Me.DataGridTableStyle1.GridColumnStyles.Add(Me.DataGridTextBoxColumn3)
		'
		'DataGridTextBoxColumn1
		'
		Me.DataGridTextBoxColumn1.HeaderText = "Packrun"
		Me.DataGridTextBoxColumn1.MappingName = "Packrun"
		Me.DataGridTextBoxColumn1.NullText = "(null)"
		Me.DataGridTextBoxColumn1.Width = 80
		'
		'DataGridTextBoxColumn2
		'
		Me.DataGridTextBoxColumn2.HeaderText = "Status"
		Me.DataGridTextBoxColumn2.MappingName = "Status"
		Me.DataGridTextBoxColumn2.NullText = "(null)"
		Me.DataGridTextBoxColumn2.Width = 80
		'
		'DataGridTextBoxColumn3
		'
		Me.DataGridTextBoxColumn3.HeaderText = "Quantity"
		Me.DataGridTextBoxColumn3.MappingName = "Quantity"
		Me.DataGridTextBoxColumn3.NullText = "(null)"
		Me.DataGridTextBoxColumn3.Width = 25
		'
		'lblDonorPalletInfo
		'
		Me.lblDonorPalletInfo.Location = New System.Drawing.Point(96, 48)
		Me.lblDonorPalletInfo.Size = New System.Drawing.Size(128, 16)
		'
		'txtDonorPallet
		'
		Me.txtDonorPallet.Location = New System.Drawing.Point(96, 28)
		Me.txtDonorPallet.Size = New System.Drawing.Size(122, 20)
		Me.txtDonorPallet.Text = ""
		'
		'Label12
		'
		Me.Label12.Location = New System.Drawing.Point(6, 32)
		Me.Label12.Size = New System.Drawing.Size(80, 16)
		Me.Label12.Text = "Donor Pallet:"
		'
		'tabDefects
		'
		Me.tabDefects.Controls.Add(Me.cmbPackRunQty)
		Me.tabDefects.Controls.Add(Me.lblRefNo02)
		Me.tabDefects.Controls.Add(Me.lblRefNo02Caption)
		Me.tabDefects.Controls.Add(Me.lblDefectsSourcePallet)
		Me.tabDefects.Controls.Add(Me.btnDefectPrevious)
		Me.tabDefects.Controls.Add(Me.btnDefectNext)
		Me.tabDefects.Controls.Add(Me.grpDefects)
		Me.tabDefects.Controls.Add(Me.Label6)
		Me.tabDefects.Controls.Add(Me.lblPackRun)
		Me.tabDefects.Controls.Add(Me.Label5)
		Me.tabDefects.Controls.Add(Me.lblDefectPalletInfo)
		Me.tabDefects.Controls.Add(Me.Label4)
		Me.tabDefects.Location = New System.Drawing.Point(4, 4)
		Me.tabDefects.Size = New System.Drawing.Size(234, 270)
		Me.tabDefects.Text = "Defects"
		'
		'cmbPackRunQty
		'
		Me.cmbPackRunQty.Location = New System.Drawing.Point(182, 54)
		Me.cmbPackRunQty.Size = New System.Drawing.Size(50, 21)
		'
		'lblRefNo02
		'
		Me.lblRefNo02.Location = New System.Drawing.Point(94, 0)
		Me.lblRefNo02.Size = New System.Drawing.Size(122, 16)
		'
		'lblRefNo02Caption
		'
		Me.lblRefNo02Caption.Location = New System.Drawing.Point(7, 0)
		Me.lblRefNo02Caption.Size = New System.Drawing.Size(82, 16)
		Me.lblRefNo02Caption.Text = "Reference No:"
		Me.lblRefNo02Caption.Visible = False
		'
		'lblDefectsSourcePallet
		'
		Me.lblDefectsSourcePallet.Location = New System.Drawing.Point(94, 18)
		Me.lblDefectsSourcePallet.Size = New System.Drawing.Size(120, 16)
		'
		'btnDefectPrevious
		'
		Me.btnDefectPrevious.Location = New System.Drawing.Point(96, 240)
		Me.btnDefectPrevious.Size = New System.Drawing.Size(64, 24)
		Me.btnDefectPrevious.Text = "Previous"
		'
		'btnDefectNext
		'
		Me.btnDefectNext.Location = New System.Drawing.Point(168, 240)
		Me.btnDefectNext.Size = New System.Drawing.Size(64, 24)
		Me.btnDefectNext.Text = "Next"
		'
		'grpDefects
		'
		Me.grpDefects.Controls.Add(Me.btnDefectRemove)
		Me.grpDefects.Controls.Add(Me.btnAddDefect)
		Me.grpDefects.Controls.Add(Me.datDefects)
		Me.grpDefects.Controls.Add(Me.txtDefectQuantity)
		Me.grpDefects.Controls.Add(Me.Label8)
		Me.grpDefects.Controls.Add(Me.cmbDefects)
		Me.grpDefects.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular)
		Me.grpDefects.Location = New System.Drawing.Point(8, 72)
		Me.grpDefects.Size = New System.Drawing.Size(224, 160)
		Me.grpDefects.Text = "Defects"
		'
		'btnDefectRemove
		'
		Me.btnDefectRemove.Enabled = False
		Me.btnDefectRemove.Location = New System.Drawing.Point(96, 51)
		Me.btnDefectRemove.Size = New System.Drawing.Size(56, 24)
		Me.btnDefectRemove.Text = "Remove"
		'
		'btnAddDefect
		'
		Me.btnAddDefect.Enabled = False
		Me.btnAddDefect.Location = New System.Drawing.Point(160, 51)
		Me.btnAddDefect.Size = New System.Drawing.Size(56, 24)
		Me.btnAddDefect.Text = "Add"
		'
		'datDefects
		'
		Me.datDefects.Location = New System.Drawing.Point(8, 80)
		Me.datDefects.Size = New System.Drawing.Size(208, 72)
		Me.datDefects.TableStyles.Add(Me.DataGridTableStyle2)
		'
		'DataGridTableStyle2
		'
		Me.DataGridTableStyle2.GridColumnStyles.Add(Me.DataGridTextBoxColumn9)
		Me.DataGridTableStyle2.GridColumnStyles.Add(Me.DataGridTextBoxColumn5)
		'
		'DataGridTextBoxColumn9
		'
		Me.DataGridTextBoxColumn9.HeaderText = "Description"
		Me.DataGridTextBoxColumn9.MappingName = "DefectDescription"
		Me.DataGridTextBoxColumn9.NullText = "(null)"
		Me.DataGridTextBoxColumn9.Width = 150
		'
		'DataGridTextBoxColumn5
		'
		Me.DataGridTextBoxColumn5.HeaderText = "Qty"
		Me.DataGridTextBoxColumn5.MappingName = "Qty"
		Me.DataGridTextBoxColumn5.NullText = "(null)"
		Me.DataGridTextBoxColumn5.Width = 25
		'
		'txtDefectQuantity
		'
		Me.txtDefectQuantity.Location = New System.Drawing.Point(184, 25)
		Me.txtDefectQuantity.Size = New System.Drawing.Size(32, 21)
		Me.txtDefectQuantity.Text = ""
		'
		'Label8
		'
		Me.Label8.Location = New System.Drawing.Point(160, 28)
		Me.Label8.Size = New System.Drawing.Size(32, 16)
		Me.Label8.Text = "Qty:"
		'
		'cmbDefects
		'
		Me.cmbDefects.Enabled = False
		Me.cmbDefects.Location = New System.Drawing.Point(8, 26)
		Me.cmbDefects.Size = New System.Drawing.Size(152, 21)
		'
		'Label6
		'
		Me.Label6.Location = New System.Drawing.Point(160, 56)
		Me.Label6.Size = New System.Drawing.Size(24, 16)
		Me.Label6.Text = "Qty:"
		'
		'lblPackRun
		'
		Me.lblPackRun.Location = New System.Drawing.Point(62, 56)
		Me.lblPackRun.Size = New System.Drawing.Size(98, 16)
		'
		'Label5
		'
		Me.Label5.Location = New System.Drawing.Point(6, 56)
		Me.Label5.Size = New System.Drawing.Size(56, 16)
		Me.Label5.Text = "Pack Run:"
		'
		'lblDefectPalletInfo
		'
		Me.lblDefectPalletInfo.Location = New System.Drawing.Point(94, 34)
		Me.lblDefectPalletInfo.Size = New System.Drawing.Size(128, 16)
		'
		'Label4
		'
		Me.Label4.Location = New System.Drawing.Point(8, 18)
		Me.Label4.Size = New System.Drawing.Size(80, 16)
		Me.Label4.Text = "Source Pallet:"
		'
		'ConditionChecking
		'
		Me.ClientSize = New System.Drawing.Size(242, 327)
		Me.Controls.Add(Me.TabControl1)
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.MaximizeBox = False
		Me.Menu = Me.MainMenu1
		Me.MinimizeBox = False
		Me.Text = "ConditionChecking"

	End Sub

End Class

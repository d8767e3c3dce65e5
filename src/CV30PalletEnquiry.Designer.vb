Partial Class CV30PalletEnquiry
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)

    End Sub

    Friend WithEvents tabPallet As System.Windows.Forms.TabControl
    Friend WithEvents pgPallet As System.Windows.Forms.TabPage
    Friend WithEvents txtPallet As System.Windows.Forms.TextBox
    Friend WithEvents lblCaptionPallet As System.Windows.Forms.Label
    Friend WithEvents grdGrowerLines As System.Windows.Forms.DataGrid
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblPackType As System.Windows.Forms.Label
    Friend WithEvents lblMaterial As System.Windows.Forms.Label
    Friend WithEvents lblClass As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents lblSize As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents lblVariety As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblGrowingMethod As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lblBlockHolds As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents lblBrand As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents lblPackISO As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents lblRow As System.Windows.Forms.Label
    Friend WithEvents lblLevel As System.Windows.Forms.Label
    Friend WithEvents lblPosition As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents lblPackedPacks As System.Windows.Forms.Label
    Friend WithEvents lblCooledPacks As System.Windows.Forms.Label
    Friend WithEvents lblInstorePacks As System.Windows.Forms.Label
    Friend WithEvents lblEanPacks As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents lblTempPC As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents lblDryMatter As System.Windows.Forms.Label
    Friend WithEvents InputPanel1 As Microsoft.WindowsCE.Forms.InputPanel
    Friend WithEvents lblCCCaption As System.Windows.Forms.Label
    Friend WithEvents lblCC As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents lblRPK As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents lblOKUntil As System.Windows.Forms.Label
    Friend WithEvents lblCondIndr As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents lblStoreChar As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents lblOrder As System.Windows.Forms.Label
    Friend WithEvents pgGrower As System.Windows.Forms.TabPage
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents lblPreLoad As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents txtMarketHolds As System.Windows.Forms.Label
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents lblmatInd As System.Windows.Forms.Label
    Friend WithEvents tabLastTen As System.Windows.Forms.TabPage
    Friend WithEvents datLastTransactions As System.Windows.Forms.DataGrid

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.tabPallet = New System.Windows.Forms.TabControl()
        Me.pgPallet = New System.Windows.Forms.TabPage()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.lblmatInd = New System.Windows.Forms.Label()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.txtMarketHolds = New System.Windows.Forms.Label()
        Me.lblPreLoad = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.lblOrder = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.lblStoreChar = New System.Windows.Forms.Label()
        Me.lblCondIndr = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.lblOKUntil = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.lblRPK = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.lblCC = New System.Windows.Forms.Label()
        Me.lblCCCaption = New System.Windows.Forms.Label()
        Me.lblDryMatter = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.lblTempPC = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.lblEanPacks = New System.Windows.Forms.Label()
        Me.lblInstorePacks = New System.Windows.Forms.Label()
        Me.lblCooledPacks = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.lblPosition = New System.Windows.Forms.Label()
        Me.lblLevel = New System.Windows.Forms.Label()
        Me.lblRow = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.lblPackedPacks = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.lblPackISO = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.lblBrand = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.lblBlockHolds = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblGrowingMethod = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblVariety = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.lblSize = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lblClass = New System.Windows.Forms.Label()
        Me.lblMaterial = New System.Windows.Forms.Label()
        Me.lblPackType = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblCaptionPallet = New System.Windows.Forms.Label()
        Me.txtPallet = New System.Windows.Forms.TextBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.pgGrower = New System.Windows.Forms.TabPage()
        Me.grdGrowerLines = New System.Windows.Forms.DataGrid()
        Me.tabLastTen = New System.Windows.Forms.TabPage()
        Me.datLastTransactions = New System.Windows.Forms.DataGrid()
        'tabPallet
        Me.tabPallet.Controls.Add(Me.pgPallet)
        Me.tabPallet.Controls.Add(Me.pgGrower)
        Me.tabPallet.Controls.Add(Me.tabLastTen)
        Me.tabPallet.SelectedIndex = 0
        Me.tabPallet.Size = New System.Drawing.Size(322, 192)
        'pgPallet
        Me.pgPallet.Controls.Add(Me.Label24)
        Me.pgPallet.Controls.Add(Me.lblmatInd)
        Me.pgPallet.Controls.Add(Me.btnClose)
        Me.pgPallet.Controls.Add(Me.txtMarketHolds)
        Me.pgPallet.Controls.Add(Me.lblPreLoad)
        Me.pgPallet.Controls.Add(Me.Label25)
        Me.pgPallet.Controls.Add(Me.lblOrder)
        Me.pgPallet.Controls.Add(Me.Label22)
        Me.pgPallet.Controls.Add(Me.lblStoreChar)
        Me.pgPallet.Controls.Add(Me.lblCondIndr)
        Me.pgPallet.Controls.Add(Me.Label23)
        Me.pgPallet.Controls.Add(Me.lblOKUntil)
        Me.pgPallet.Controls.Add(Me.Label20)
        Me.pgPallet.Controls.Add(Me.lblRPK)
        Me.pgPallet.Controls.Add(Me.Label21)
        Me.pgPallet.Controls.Add(Me.lblCC)
        Me.pgPallet.Controls.Add(Me.lblCCCaption)
        Me.pgPallet.Controls.Add(Me.lblDryMatter)
        Me.pgPallet.Controls.Add(Me.Label19)
        Me.pgPallet.Controls.Add(Me.lblTempPC)
        Me.pgPallet.Controls.Add(Me.Label18)
        Me.pgPallet.Controls.Add(Me.lblEanPacks)
        Me.pgPallet.Controls.Add(Me.lblInstorePacks)
        Me.pgPallet.Controls.Add(Me.lblCooledPacks)
        Me.pgPallet.Controls.Add(Me.Label17)
        Me.pgPallet.Controls.Add(Me.Label16)
        Me.pgPallet.Controls.Add(Me.Label15)
        Me.pgPallet.Controls.Add(Me.lblPosition)
        Me.pgPallet.Controls.Add(Me.lblLevel)
        Me.pgPallet.Controls.Add(Me.lblRow)
        Me.pgPallet.Controls.Add(Me.Label14)
        Me.pgPallet.Controls.Add(Me.Label13)
        Me.pgPallet.Controls.Add(Me.Label12)
        Me.pgPallet.Controls.Add(Me.lblPackedPacks)
        Me.pgPallet.Controls.Add(Me.Label11)
        Me.pgPallet.Controls.Add(Me.lblPackISO)
        Me.pgPallet.Controls.Add(Me.Label10)
        Me.pgPallet.Controls.Add(Me.lblBrand)
        Me.pgPallet.Controls.Add(Me.Label8)
        Me.pgPallet.Controls.Add(Me.lblBlockHolds)
        Me.pgPallet.Controls.Add(Me.Label4)
        Me.pgPallet.Controls.Add(Me.Label3)
        Me.pgPallet.Controls.Add(Me.lblGrowingMethod)
        Me.pgPallet.Controls.Add(Me.Label2)
        Me.pgPallet.Controls.Add(Me.lblVariety)
        Me.pgPallet.Controls.Add(Me.Label9)
        Me.pgPallet.Controls.Add(Me.lblSize)
        Me.pgPallet.Controls.Add(Me.Label7)
        Me.pgPallet.Controls.Add(Me.Label6)
        Me.pgPallet.Controls.Add(Me.Label5)
        Me.pgPallet.Controls.Add(Me.lblClass)
        Me.pgPallet.Controls.Add(Me.lblMaterial)
        Me.pgPallet.Controls.Add(Me.lblPackType)
        Me.pgPallet.Controls.Add(Me.Label1)
        Me.pgPallet.Controls.Add(Me.lblCaptionPallet)
        Me.pgPallet.Controls.Add(Me.txtPallet)
        Me.pgPallet.Controls.Add(Me.Label27)
        Me.pgPallet.Controls.Add(Me.Label28)
        Me.pgPallet.Controls.Add(Me.Label31)
        Me.pgPallet.Location = New System.Drawing.Point(4, 4)
        Me.pgPallet.Size = New System.Drawing.Size(314, 158)
        Me.pgPallet.Text = "Pallet"
        'Label24
        Me.Label24.Location = New System.Drawing.Point(220, 88)
        Me.Label24.Size = New System.Drawing.Size(48, 16)
        Me.Label24.Text = "Mat Ind:"
        Me.Label24.Visible = False
        'lblmatInd
        Me.lblmatInd.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblmatInd.Location = New System.Drawing.Point(284, 88)
        Me.lblmatInd.Size = New System.Drawing.Size(16, 16)
        Me.lblmatInd.Visible = False
        'btnClose
        Me.btnClose.Location = New System.Drawing.Point(216, 136)
        Me.btnClose.Size = New System.Drawing.Size(88, 24)
        Me.btnClose.Text = "Close"
        'txtMarketHolds
        Me.txtMarketHolds.Location = New System.Drawing.Point(58, 72)
        Me.txtMarketHolds.Size = New System.Drawing.Size(248, 16)
        Me.txtMarketHolds.Text = "Label24"
        'lblPreLoad
        Me.lblPreLoad.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblPreLoad.Location = New System.Drawing.Point(188, 154)
        Me.lblPreLoad.Size = New System.Drawing.Size(24, 16)
        Me.lblPreLoad.Text = "lblLoaded"
        'Label25
        Me.Label25.Location = New System.Drawing.Point(116, 154)
        Me.Label25.Size = New System.Drawing.Size(48, 16)
        Me.Label25.Text = "Loaded:"
        'lblOrder
        Me.lblOrder.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblOrder.Location = New System.Drawing.Point(60, 154)
        Me.lblOrder.Size = New System.Drawing.Size(56, 16)
        Me.lblOrder.Text = "lblOrder"
        'Label22
        Me.Label22.Location = New System.Drawing.Point(4, 154)
        Me.Label22.Size = New System.Drawing.Size(48, 16)
        Me.Label22.Text = "Order:"
        'lblStoreChar
        Me.lblStoreChar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblStoreChar.Location = New System.Drawing.Point(284, 120)
        Me.lblStoreChar.Size = New System.Drawing.Size(24, 16)
        Me.lblStoreChar.Text = "lblStoreChar"
        'lblCondIndr
        Me.lblCondIndr.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblCondIndr.Location = New System.Drawing.Point(284, 104)
        Me.lblCondIndr.Size = New System.Drawing.Size(24, 16)
        Me.lblCondIndr.Text = "lblCondIndr"
        'Label23
        Me.Label23.Location = New System.Drawing.Point(220, 104)
        Me.Label23.Size = New System.Drawing.Size(56, 16)
        Me.Label23.Text = "Cond Indr"
        'lblOKUntil
        Me.lblOKUntil.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblOKUntil.Location = New System.Drawing.Point(258, 56)
        Me.lblOKUntil.Size = New System.Drawing.Size(52, 16)
        Me.lblOKUntil.Text = "lblOKUntil"
        'Label20
        Me.Label20.Location = New System.Drawing.Point(210, 56)
        Me.Label20.Size = New System.Drawing.Size(56, 16)
        Me.Label20.Text = "UntilISO:"
        'lblRPK
        Me.lblRPK.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblRPK.Location = New System.Drawing.Point(188, 122)
        Me.lblRPK.Size = New System.Drawing.Size(24, 16)
        Me.lblRPK.Text = "lblRPK"
        'Label21
        Me.Label21.Location = New System.Drawing.Point(164, 122)
        Me.Label21.Size = New System.Drawing.Size(24, 16)
        Me.Label21.Text = "RP:"
        'lblCC
        Me.lblCC.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblCC.Location = New System.Drawing.Point(140, 122)
        Me.lblCC.Size = New System.Drawing.Size(24, 16)
        Me.lblCC.Text = "lblCC"
        'lblCCCaption
        Me.lblCCCaption.Location = New System.Drawing.Point(116, 122)
        Me.lblCCCaption.Size = New System.Drawing.Size(24, 16)
        Me.lblCCCaption.Text = "CC:"
        'lblDryMatter
        Me.lblDryMatter.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblDryMatter.Location = New System.Drawing.Point(186, 24)
        Me.lblDryMatter.Size = New System.Drawing.Size(24, 16)
        Me.lblDryMatter.Text = "lblDryMatter"
        'Label19
        Me.Label19.Location = New System.Drawing.Point(122, 24)
        Me.Label19.Size = New System.Drawing.Size(60, 16)
        Me.Label19.Text = "DryMatter:"
        'lblTempPC
        Me.lblTempPC.Location = New System.Drawing.Point(122, 0)
        Me.lblTempPC.Size = New System.Drawing.Size(88, 16)
        Me.lblTempPC.Text = "lblTempPC"
        'Label18
        Me.Label18.Location = New System.Drawing.Point(188, 90)
        Me.Label18.Size = New System.Drawing.Size(32, 16)
        Me.Label18.Text = "EAN"
        'lblEanPacks
        Me.lblEanPacks.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblEanPacks.Location = New System.Drawing.Point(180, 106)
        Me.lblEanPacks.Size = New System.Drawing.Size(40, 16)
        Me.lblEanPacks.Text = "lblEanPacks"
        Me.lblEanPacks.TextAlign = System.Drawing.ContentAlignment.TopCenter
        'lblInstorePacks
        Me.lblInstorePacks.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblInstorePacks.Location = New System.Drawing.Point(140, 106)
        Me.lblInstorePacks.Size = New System.Drawing.Size(40, 16)
        Me.lblInstorePacks.Text = "lblInstorePacks"
        'lblCooledPacks
        Me.lblCooledPacks.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblCooledPacks.Location = New System.Drawing.Point(92, 106)
        Me.lblCooledPacks.Size = New System.Drawing.Size(40, 16)
        Me.lblCooledPacks.Text = "lblCooledPacks"
        'Label17
        Me.Label17.Location = New System.Drawing.Point(140, 90)
        Me.Label17.Size = New System.Drawing.Size(40, 16)
        Me.Label17.Text = "Instore"
        'Label16
        Me.Label16.Location = New System.Drawing.Point(92, 90)
        Me.Label16.Size = New System.Drawing.Size(40, 16)
        Me.Label16.Text = "Cooled"
        'Label15
        Me.Label15.Location = New System.Drawing.Point(44, 90)
        Me.Label15.Size = New System.Drawing.Size(48, 16)
        Me.Label15.Text = "Packed"
        'lblPosition
        Me.lblPosition.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblPosition.Location = New System.Drawing.Point(156, 138)
        Me.lblPosition.Size = New System.Drawing.Size(48, 16)
        Me.lblPosition.Text = "lblPosition"
        'lblLevel
        Me.lblLevel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblLevel.Location = New System.Drawing.Point(60, 138)
        Me.lblLevel.Size = New System.Drawing.Size(48, 16)
        Me.lblLevel.Text = "lblLevel"
        'lblRow
        Me.lblRow.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblRow.Location = New System.Drawing.Point(60, 122)
        Me.lblRow.Size = New System.Drawing.Size(48, 16)
        Me.lblRow.Text = "lblRow"
        'Label14
        Me.Label14.Location = New System.Drawing.Point(116, 138)
        Me.Label14.Size = New System.Drawing.Size(40, 16)
        Me.Label14.Text = "Pos:"
        'Label13
        Me.Label13.Location = New System.Drawing.Point(4, 138)
        Me.Label13.Size = New System.Drawing.Size(64, 16)
        Me.Label13.Text = "Level:"
        'Label12
        Me.Label12.Location = New System.Drawing.Point(4, 122)
        Me.Label12.Size = New System.Drawing.Size(64, 16)
        Me.Label12.Text = "Row:"
        'lblPackedPacks
        Me.lblPackedPacks.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblPackedPacks.Location = New System.Drawing.Point(44, 106)
        Me.lblPackedPacks.Size = New System.Drawing.Size(40, 16)
        Me.lblPackedPacks.Text = "lblPackedPacks"
        'Label11
        Me.Label11.Location = New System.Drawing.Point(4, 106)
        Me.Label11.Size = New System.Drawing.Size(40, 16)
        Me.Label11.Text = "Packs:"
        'lblPackISO
        Me.lblPackISO.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblPackISO.Location = New System.Drawing.Point(266, 40)
        Me.lblPackISO.Size = New System.Drawing.Size(56, 16)
        Me.lblPackISO.Text = "lblPackISO"
        'Label10
        Me.Label10.Location = New System.Drawing.Point(210, 40)
        Me.Label10.Size = New System.Drawing.Size(56, 16)
        Me.Label10.Text = "PackISO:"
        'lblBrand
        Me.lblBrand.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblBrand.Location = New System.Drawing.Point(178, 56)
        Me.lblBrand.Size = New System.Drawing.Size(40, 16)
        Me.lblBrand.Text = "lblBrand"
        'Label8
        Me.Label8.Location = New System.Drawing.Point(178, 40)
        Me.Label8.Size = New System.Drawing.Size(40, 16)
        Me.Label8.Text = "Brand"
        'lblBlockHolds
        Me.lblBlockHolds.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblBlockHolds.Location = New System.Drawing.Point(266, 24)
        Me.lblBlockHolds.Size = New System.Drawing.Size(62, 16)
        Me.lblBlockHolds.Text = "lblBlockHolds"
        'Label4
        Me.Label4.Location = New System.Drawing.Point(210, 24)
        Me.Label4.Size = New System.Drawing.Size(56, 16)
        Me.Label4.Text = "BlkHolds:"
        'Label3
        Me.Label3.Location = New System.Drawing.Point(2, 72)
        Me.Label3.Size = New System.Drawing.Size(56, 16)
        Me.Label3.Text = "MrkHolds:"
        'lblGrowingMethod
        Me.lblGrowingMethod.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblGrowingMethod.Location = New System.Drawing.Point(138, 56)
        Me.lblGrowingMethod.Size = New System.Drawing.Size(40, 16)
        Me.lblGrowingMethod.Text = "lblGrowingMethod"
        'Label2
        Me.Label2.Location = New System.Drawing.Point(138, 40)
        Me.Label2.Size = New System.Drawing.Size(32, 16)
        Me.Label2.Text = "GM"
        'lblVariety
        Me.lblVariety.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblVariety.Location = New System.Drawing.Point(42, 56)
        Me.lblVariety.Size = New System.Drawing.Size(40, 20)
        Me.lblVariety.Text = "lblVariety"
        'Label9
        Me.Label9.Location = New System.Drawing.Point(2, 40)
        Me.Label9.Size = New System.Drawing.Size(32, 16)
        Me.Label9.Text = "Size"
        'lblSize
        Me.lblSize.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblSize.Location = New System.Drawing.Point(2, 56)
        Me.lblSize.Size = New System.Drawing.Size(40, 20)
        Me.lblSize.Text = "lblSize"
        'Label7
        Me.Label7.Location = New System.Drawing.Point(42, 40)
        Me.Label7.Size = New System.Drawing.Size(40, 16)
        Me.Label7.Text = "Variety"
        'Label6
        Me.Label6.Location = New System.Drawing.Point(90, 40)
        Me.Label6.Size = New System.Drawing.Size(40, 16)
        Me.Label6.Text = "Class"
        'Label5
        Me.Label5.Location = New System.Drawing.Point(2, 24)
        Me.Label5.Size = New System.Drawing.Size(48, 16)
        Me.Label5.Text = "Material"
        'lblClass
        Me.lblClass.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblClass.Location = New System.Drawing.Point(90, 56)
        Me.lblClass.Size = New System.Drawing.Size(32, 16)
        Me.lblClass.Text = "lblClass"
        'lblMaterial
        Me.lblMaterial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblMaterial.Location = New System.Drawing.Point(50, 24)
        Me.lblMaterial.Size = New System.Drawing.Size(64, 20)
        Me.lblMaterial.Text = "lblMaterial"
        'lblPackType
        Me.lblPackType.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblPackType.Location = New System.Drawing.Point(266, 0)
        Me.lblPackType.Size = New System.Drawing.Size(56, 20)
        Me.lblPackType.Text = "lblPackType"
        'Label1
        Me.Label1.Location = New System.Drawing.Point(210, 0)
        Me.Label1.Size = New System.Drawing.Size(56, 16)
        Me.Label1.Text = "PackType"
        'lblCaptionPallet
        Me.lblCaptionPallet.Location = New System.Drawing.Point(2, 0)
        Me.lblCaptionPallet.Size = New System.Drawing.Size(40, 16)
        Me.lblCaptionPallet.Text = "Pallet:"
        'txtPallet
        Me.txtPallet.Location = New System.Drawing.Point(46, 0)
        Me.txtPallet.Size = New System.Drawing.Size(72, 20)
        Me.txtPallet.Text = ""
        'Label27
        Me.Label27.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label27.Location = New System.Drawing.Point(60, 154)
        Me.Label27.Size = New System.Drawing.Size(24, 16)
        Me.Label27.Text = "lblCondIndr"
        'Label28
        Me.Label28.Location = New System.Drawing.Point(220, 120)
        Me.Label28.Size = New System.Drawing.Size(64, 16)
        Me.Label28.Text = "Store Char"
        'Label31
        Me.Label31.Location = New System.Drawing.Point(120, 192)
        Me.Label31.Size = New System.Drawing.Size(72, 16)
        Me.Label31.Text = "Store Char"
        'pgGrower
        Me.pgGrower.Controls.Add(Me.grdGrowerLines)
        Me.pgGrower.Location = New System.Drawing.Point(4, 4)
        Me.pgGrower.Size = New System.Drawing.Size(314, 158)
        Me.pgGrower.Text = "Grower Lines"
        'grdGrowerLines
        Me.grdGrowerLines.Size = New System.Drawing.Size(312, 168)
        Me.grdGrowerLines.Text = "GrowerLines"
        'tabLastTen
        Me.tabLastTen.Controls.Add(Me.datLastTransactions)
        Me.tabLastTen.Location = New System.Drawing.Point(4, 4)
        Me.tabLastTen.Size = New System.Drawing.Size(314, 166)
        Me.tabLastTen.Text = "Last 10 Transactions"
        'datLastTransactions
        Me.datLastTransactions.Location = New System.Drawing.Point(5, -5)
        Me.datLastTransactions.Size = New System.Drawing.Size(304, 165)
        'CV30PalletEnquiry
        Me.ClientSize = New System.Drawing.Size(322, 191)
        Me.ControlBox = False
        Me.Controls.Add(Me.tabPallet)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Text = "PalletEnquiry"

    End Sub

End Class

Partial Class WinCEPalletEnquiry
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Friend WithEvents tabPallet As System.Windows.Forms.TabControl
    Friend WithEvents pgPallet As System.Windows.Forms.TabPage
    Friend WithEvents pgGrower As System.Windows.Forms.TabPage
    Friend WithEvents txtPallet As System.Windows.Forms.TextBox
    Friend WithEvents lblCaptionPallet As System.Windows.Forms.Label
    Friend WithEvents grdGrowerLines As System.Windows.Forms.DataGrid

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.tabPallet = New System.Windows.Forms.TabControl()
        Me.pgPallet = New System.Windows.Forms.TabPage()
        Me.lblPreAllocated = New System.Windows.Forms.Label()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.lblEnvelope = New System.Windows.Forms.Label()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.lblmatInd = New System.Windows.Forms.Label()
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
        Me.lblGLProtocol = New System.Windows.Forms.Label()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.lblGLMatArea = New System.Windows.Forms.Label()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.lblGLPackISO = New System.Windows.Forms.Label()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.lblGLOKUntilISO = New System.Windows.Forms.Label()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.lblGLMaturity = New System.Windows.Forms.Label()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.lblGLStoreChar = New System.Windows.Forms.Label()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.lblGLDryMatter = New System.Windows.Forms.Label()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.lblGLLOPriority = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.grdGrowerLines = New System.Windows.Forms.DataGrid()
        Me.pgHolds = New System.Windows.Forms.TabPage()
        Me.txtInternalHolds = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtBlockedHolds = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtMarketHolds = New System.Windows.Forms.TextBox()
        Me.lbl = New System.Windows.Forms.Label()
        Me.pgTemps = New System.Windows.Forms.TabPage()
        Me.grdTemps = New System.Windows.Forms.DataGrid()
        Me.InputPanel2 = New Microsoft.WindowsCE.Forms.InputPanel()
        '
        'tabPallet
        '
        Me.tabPallet.Controls.Add(Me.pgPallet)
        Me.tabPallet.Controls.Add(Me.pgGrower)
        Me.tabPallet.Controls.Add(Me.pgHolds)
        Me.tabPallet.Controls.Add(Me.pgTemps)
        Me.tabPallet.SelectedIndex = 0
        Me.tabPallet.Size = New System.Drawing.Size(234, 280)
        '
        'pgPallet
        '
        Me.pgPallet.Controls.Add(Me.lblPreAllocated)
        Me.pgPallet.Controls.Add(Me.Label39)
        Me.pgPallet.Controls.Add(Me.lblEnvelope)
        Me.pgPallet.Controls.Add(Me.Label29)
        Me.pgPallet.Controls.Add(Me.Label24)
        Me.pgPallet.Controls.Add(Me.lblmatInd)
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
        Me.pgPallet.Size = New System.Drawing.Size(226, 254)
        Me.pgPallet.Text = "Pallet"
        '
        'lblPreAllocated
        '
        Me.lblPreAllocated.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblPreAllocated.Location = New System.Drawing.Point(56, 225)
        Me.lblPreAllocated.Size = New System.Drawing.Size(56, 16)
        Me.lblPreAllocated.Text = "lblLoaded"
        '
        'Label39
        '
        Me.Label39.Location = New System.Drawing.Point(8, 224)
        Me.Label39.Size = New System.Drawing.Size(56, 16)
        Me.Label39.Text = "PreAlloc:"
        '
        'lblEnvelope
        '
        Me.lblEnvelope.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblEnvelope.Location = New System.Drawing.Point(64, 208)
        Me.lblEnvelope.Size = New System.Drawing.Size(56, 16)
        '
        'Label29
        '
        Me.Label29.Location = New System.Drawing.Point(8, 208)
        Me.Label29.Size = New System.Drawing.Size(56, 16)
        Me.Label29.Text = "Envelope"
        '
        'Label24
        '
        Me.Label24.Location = New System.Drawing.Point(104, 32)
        Me.Label24.Size = New System.Drawing.Size(48, 16)
        Me.Label24.Text = "Mat Ind:"
        Me.Label24.Visible = False
        '
        'lblmatInd
        '
        Me.lblmatInd.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblmatInd.Location = New System.Drawing.Point(160, 32)
        Me.lblmatInd.Size = New System.Drawing.Size(56, 20)
        Me.lblmatInd.Visible = False
        '
        'lblPreLoad
        '
        Me.lblPreLoad.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblPreLoad.Location = New System.Drawing.Point(192, 192)
        Me.lblPreLoad.Size = New System.Drawing.Size(24, 16)
        Me.lblPreLoad.Text = "lblLoaded"
        '
        'Label25
        '
        Me.Label25.Location = New System.Drawing.Point(120, 192)
        Me.Label25.Size = New System.Drawing.Size(48, 16)
        Me.Label25.Text = "Loaded:"
        '
        'lblOrder
        '
        Me.lblOrder.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblOrder.Location = New System.Drawing.Point(64, 192)
        Me.lblOrder.Size = New System.Drawing.Size(56, 16)
        Me.lblOrder.Text = "lblOrder"
        '
        'Label22
        '
        Me.Label22.Location = New System.Drawing.Point(8, 192)
        Me.Label22.Size = New System.Drawing.Size(48, 16)
        Me.Label22.Text = "Order:"
        '
        'lblStoreChar
        '
        Me.lblStoreChar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblStoreChar.Location = New System.Drawing.Point(192, 208)
        Me.lblStoreChar.Size = New System.Drawing.Size(24, 16)
        Me.lblStoreChar.Text = "lblStoreChar"
        '
        'lblCondIndr
        '
        Me.lblCondIndr.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblCondIndr.Location = New System.Drawing.Point(192, 224)
        Me.lblCondIndr.Size = New System.Drawing.Size(24, 16)
        Me.lblCondIndr.Text = "lblCondIndr"
        '
        'Label23
        '
        Me.Label23.Location = New System.Drawing.Point(120, 224)
        Me.Label23.Size = New System.Drawing.Size(56, 16)
        Me.Label23.Text = "Cond Indr"
        '
        'lblOKUntil
        '
        Me.lblOKUntil.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblOKUntil.Location = New System.Drawing.Point(168, 104)
        Me.lblOKUntil.Size = New System.Drawing.Size(52, 16)
        Me.lblOKUntil.Text = "lblOKUntil"
        '
        'Label20
        '
        Me.Label20.Location = New System.Drawing.Point(120, 104)
        Me.Label20.Size = New System.Drawing.Size(56, 16)
        Me.Label20.Text = "UntilISO:"
        '
        'lblRPK
        '
        Me.lblRPK.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblRPK.Location = New System.Drawing.Point(192, 160)
        Me.lblRPK.Size = New System.Drawing.Size(24, 16)
        Me.lblRPK.Text = "lblRPK"
        '
        'Label21
        '
        Me.Label21.Location = New System.Drawing.Point(168, 160)
        Me.Label21.Size = New System.Drawing.Size(24, 16)
        Me.Label21.Text = "RP:"
        '
        'lblCC
        '
        Me.lblCC.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblCC.Location = New System.Drawing.Point(144, 160)
        Me.lblCC.Size = New System.Drawing.Size(24, 16)
        Me.lblCC.Text = "lblCC"
        '
        'lblCCCaption
        '
        Me.lblCCCaption.Location = New System.Drawing.Point(120, 160)
        Me.lblCCCaption.Size = New System.Drawing.Size(24, 16)
        Me.lblCCCaption.Text = "CC:"
        '
        'lblDryMatter
        '
        Me.lblDryMatter.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblDryMatter.Location = New System.Drawing.Point(200, 48)
        Me.lblDryMatter.Size = New System.Drawing.Size(24, 16)
        Me.lblDryMatter.Text = "lblDryMatter"
        '
        'Label19
        '
        Me.Label19.Location = New System.Drawing.Point(136, 48)
        Me.Label19.Size = New System.Drawing.Size(56, 16)
        Me.Label19.Text = "DryMatter:"
        '
        'lblTempPC
        '
        Me.lblTempPC.Location = New System.Drawing.Point(136, 8)
        Me.lblTempPC.Size = New System.Drawing.Size(88, 16)
        Me.lblTempPC.Text = "lblTempPC"
        '
        'Label18
        '
        Me.Label18.Location = New System.Drawing.Point(192, 120)
        Me.Label18.Size = New System.Drawing.Size(32, 16)
        Me.Label18.Text = "EAN"
        '
        'lblEanPacks
        '
        Me.lblEanPacks.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblEanPacks.Location = New System.Drawing.Point(184, 136)
        Me.lblEanPacks.Size = New System.Drawing.Size(40, 16)
        Me.lblEanPacks.Text = "lblEanPacks"
        Me.lblEanPacks.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblInstorePacks
        '
        Me.lblInstorePacks.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblInstorePacks.Location = New System.Drawing.Point(144, 136)
        Me.lblInstorePacks.Size = New System.Drawing.Size(40, 16)
        Me.lblInstorePacks.Text = "lblInstorePacks"
        '
        'lblCooledPacks
        '
        Me.lblCooledPacks.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblCooledPacks.Location = New System.Drawing.Point(96, 136)
        Me.lblCooledPacks.Size = New System.Drawing.Size(40, 16)
        Me.lblCooledPacks.Text = "lblCooledPacks"
        '
        'Label17
        '
        Me.Label17.Location = New System.Drawing.Point(144, 120)
        Me.Label17.Size = New System.Drawing.Size(40, 16)
        Me.Label17.Text = "Instore"
        '
        'Label16
        '
        Me.Label16.Location = New System.Drawing.Point(96, 120)
        Me.Label16.Size = New System.Drawing.Size(40, 16)
        Me.Label16.Text = "Cooled"
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(48, 120)
        Me.Label15.Size = New System.Drawing.Size(48, 16)
        Me.Label15.Text = "Packed"
        '
        'lblPosition
        '
        Me.lblPosition.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblPosition.Location = New System.Drawing.Point(160, 176)
        Me.lblPosition.Size = New System.Drawing.Size(48, 16)
        Me.lblPosition.Text = "lblPosition"
        '
        'lblLevel
        '
        Me.lblLevel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblLevel.Location = New System.Drawing.Point(64, 176)
        Me.lblLevel.Size = New System.Drawing.Size(48, 16)
        Me.lblLevel.Text = "lblLevel"
        '
        'lblRow
        '
        Me.lblRow.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblRow.Location = New System.Drawing.Point(64, 160)
        Me.lblRow.Size = New System.Drawing.Size(48, 16)
        Me.lblRow.Text = "lblRow"
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(120, 176)
        Me.Label14.Size = New System.Drawing.Size(40, 16)
        Me.Label14.Text = "Pos:"
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(8, 176)
        Me.Label13.Size = New System.Drawing.Size(64, 16)
        Me.Label13.Text = "Level:"
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(8, 160)
        Me.Label12.Size = New System.Drawing.Size(64, 16)
        Me.Label12.Text = "Row:"
        '
        'lblPackedPacks
        '
        Me.lblPackedPacks.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblPackedPacks.Location = New System.Drawing.Point(48, 136)
        Me.lblPackedPacks.Size = New System.Drawing.Size(40, 16)
        Me.lblPackedPacks.Text = "lblPackedPacks"
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(8, 136)
        Me.Label11.Size = New System.Drawing.Size(40, 16)
        Me.Label11.Text = "Packs:"
        '
        'lblPackISO
        '
        Me.lblPackISO.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblPackISO.Location = New System.Drawing.Point(64, 104)
        Me.lblPackISO.Size = New System.Drawing.Size(56, 16)
        Me.lblPackISO.Text = "lblPackISO"
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(8, 104)
        Me.Label10.Size = New System.Drawing.Size(56, 16)
        Me.Label10.Text = "PackISO:"
        '
        'lblBrand
        '
        Me.lblBrand.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblBrand.Location = New System.Drawing.Point(184, 80)
        Me.lblBrand.Size = New System.Drawing.Size(40, 16)
        Me.lblBrand.Text = "lblBrand"
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(184, 64)
        Me.Label8.Size = New System.Drawing.Size(40, 16)
        Me.Label8.Text = "Brand"
        '
        'lblGrowingMethod
        '
        Me.lblGrowingMethod.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblGrowingMethod.Location = New System.Drawing.Point(144, 80)
        Me.lblGrowingMethod.Size = New System.Drawing.Size(40, 16)
        Me.lblGrowingMethod.Text = "lblGrowingMethod"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(144, 64)
        Me.Label2.Size = New System.Drawing.Size(32, 16)
        Me.Label2.Text = "GM"
        '
        'lblVariety
        '
        Me.lblVariety.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblVariety.Location = New System.Drawing.Point(48, 80)
        Me.lblVariety.Size = New System.Drawing.Size(40, 20)
        Me.lblVariety.Text = "lblVariety"
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(8, 64)
        Me.Label9.Size = New System.Drawing.Size(32, 16)
        Me.Label9.Text = "Size"
        '
        'lblSize
        '
        Me.lblSize.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblSize.Location = New System.Drawing.Point(8, 80)
        Me.lblSize.Size = New System.Drawing.Size(40, 20)
        Me.lblSize.Text = "lblSize"
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(48, 64)
        Me.Label7.Size = New System.Drawing.Size(40, 16)
        Me.Label7.Text = "Variety"
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(96, 64)
        Me.Label6.Size = New System.Drawing.Size(40, 16)
        Me.Label6.Text = "Class"
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(8, 32)
        Me.Label5.Size = New System.Drawing.Size(48, 16)
        Me.Label5.Text = "Material"
        '
        'lblClass
        '
        Me.lblClass.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblClass.Location = New System.Drawing.Point(96, 80)
        Me.lblClass.Size = New System.Drawing.Size(32, 16)
        Me.lblClass.Text = "lblClass"
        '
        'lblMaterial
        '
        Me.lblMaterial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblMaterial.Location = New System.Drawing.Point(56, 32)
        Me.lblMaterial.Size = New System.Drawing.Size(56, 16)
        Me.lblMaterial.Text = "lblMaterial"
        '
        'lblPackType
        '
        Me.lblPackType.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblPackType.Location = New System.Drawing.Point(72, 48)
        Me.lblPackType.Size = New System.Drawing.Size(56, 20)
        Me.lblPackType.Text = "lblPackType"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 48)
        Me.Label1.Size = New System.Drawing.Size(56, 16)
        Me.Label1.Text = "PackType"
        '
        'lblCaptionPallet
        '
        Me.lblCaptionPallet.Location = New System.Drawing.Point(8, 8)
        Me.lblCaptionPallet.Size = New System.Drawing.Size(48, 16)
        Me.lblCaptionPallet.Text = "Pallet:"
        '
        'txtPallet
        '
        Me.txtPallet.Location = New System.Drawing.Point(56, 8)
        Me.txtPallet.Size = New System.Drawing.Size(72, 20)
        Me.txtPallet.Text = ""
        '
        'Label27
        '
        Me.Label27.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label27.Location = New System.Drawing.Point(64, 192)
        Me.Label27.Size = New System.Drawing.Size(24, 16)
        Me.Label27.Text = "lblCondIndr"
        '
        'Label28
        '
        Me.Label28.Location = New System.Drawing.Point(120, 208)
        Me.Label28.Size = New System.Drawing.Size(64, 24)
        Me.Label28.Text = "Store Char"
        '
        'Label31
        '
        Me.Label31.Location = New System.Drawing.Point(120, 216)
        Me.Label31.Size = New System.Drawing.Size(72, 16)
        Me.Label31.Text = "Store Char"
        '
        'pgGrower
        '
        Me.pgGrower.Controls.Add(Me.lblGLProtocol)
        Me.pgGrower.Controls.Add(Me.Label38)
        Me.pgGrower.Controls.Add(Me.lblGLMatArea)
        Me.pgGrower.Controls.Add(Me.Label36)
        Me.pgGrower.Controls.Add(Me.lblGLPackISO)
        Me.pgGrower.Controls.Add(Me.Label35)
        Me.pgGrower.Controls.Add(Me.lblGLOKUntilISO)
        Me.pgGrower.Controls.Add(Me.Label37)
        Me.pgGrower.Controls.Add(Me.lblGLMaturity)
        Me.pgGrower.Controls.Add(Me.Label34)
        Me.pgGrower.Controls.Add(Me.lblGLStoreChar)
        Me.pgGrower.Controls.Add(Me.Label33)
        Me.pgGrower.Controls.Add(Me.lblGLDryMatter)
        Me.pgGrower.Controls.Add(Me.Label32)
        Me.pgGrower.Controls.Add(Me.lblGLLOPriority)
        Me.pgGrower.Controls.Add(Me.Label26)
        Me.pgGrower.Controls.Add(Me.grdGrowerLines)
        Me.pgGrower.Location = New System.Drawing.Point(4, 4)
        Me.pgGrower.Size = New System.Drawing.Size(226, 254)
        Me.pgGrower.Text = "Grower Lines"
        '
        'lblGLProtocol
        '
        Me.lblGLProtocol.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblGLProtocol.Location = New System.Drawing.Point(184, 184)
        Me.lblGLProtocol.Size = New System.Drawing.Size(40, 16)
        '
        'Label38
        '
        Me.Label38.Location = New System.Drawing.Point(120, 184)
        Me.Label38.Size = New System.Drawing.Size(64, 16)
        Me.Label38.Text = "Protocol"
        '
        'lblGLMatArea
        '
        Me.lblGLMatArea.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblGLMatArea.Location = New System.Drawing.Point(64, 184)
        Me.lblGLMatArea.Size = New System.Drawing.Size(56, 16)
        '
        'Label36
        '
        Me.Label36.Location = New System.Drawing.Point(4, 184)
        Me.Label36.Size = New System.Drawing.Size(64, 16)
        Me.Label36.Text = "Mat Area"
        '
        'lblGLPackISO
        '
        Me.lblGLPackISO.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblGLPackISO.Location = New System.Drawing.Point(64, 216)
        Me.lblGLPackISO.Size = New System.Drawing.Size(60, 16)
        '
        'Label35
        '
        Me.Label35.Location = New System.Drawing.Point(4, 216)
        Me.Label35.Size = New System.Drawing.Size(64, 16)
        Me.Label35.Text = "Pack ISO"
        '
        'lblGLOKUntilISO
        '
        Me.lblGLOKUntilISO.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblGLOKUntilISO.Location = New System.Drawing.Point(64, 200)
        Me.lblGLOKUntilISO.Size = New System.Drawing.Size(60, 16)
        '
        'Label37
        '
        Me.Label37.Location = New System.Drawing.Point(4, 200)
        Me.Label37.Size = New System.Drawing.Size(61, 16)
        Me.Label37.Text = "OkUntil"
        '
        'lblGLMaturity
        '
        Me.lblGLMaturity.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblGLMaturity.Location = New System.Drawing.Point(184, 168)
        Me.lblGLMaturity.Size = New System.Drawing.Size(40, 16)
        '
        'Label34
        '
        Me.Label34.Location = New System.Drawing.Point(120, 168)
        Me.Label34.Size = New System.Drawing.Size(64, 16)
        Me.Label34.Text = "Maturity"
        '
        'lblGLStoreChar
        '
        Me.lblGLStoreChar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblGLStoreChar.Location = New System.Drawing.Point(64, 168)
        Me.lblGLStoreChar.Size = New System.Drawing.Size(56, 16)
        '
        'Label33
        '
        Me.Label33.Location = New System.Drawing.Point(4, 168)
        Me.Label33.Size = New System.Drawing.Size(64, 16)
        Me.Label33.Text = "Store Char"
        '
        'lblGLDryMatter
        '
        Me.lblGLDryMatter.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblGLDryMatter.Location = New System.Drawing.Point(184, 152)
        Me.lblGLDryMatter.Size = New System.Drawing.Size(40, 16)
        '
        'Label32
        '
        Me.Label32.Location = New System.Drawing.Point(120, 152)
        Me.Label32.Size = New System.Drawing.Size(64, 16)
        Me.Label32.Text = "Dry Matter"
        '
        'lblGLLOPriority
        '
        Me.lblGLLOPriority.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblGLLOPriority.Location = New System.Drawing.Point(64, 152)
        Me.lblGLLOPriority.Size = New System.Drawing.Size(56, 16)
        '
        'Label26
        '
        Me.Label26.Location = New System.Drawing.Point(4, 152)
        Me.Label26.Size = New System.Drawing.Size(64, 16)
        Me.Label26.Text = "LO Priority"
        '
        'grdGrowerLines
        '
        Me.grdGrowerLines.Size = New System.Drawing.Size(232, 144)
        Me.grdGrowerLines.Text = "GrowerLines"
        '
        'pgHolds
        '
        Me.pgHolds.Controls.Add(Me.txtInternalHolds)
        Me.pgHolds.Controls.Add(Me.Label4)
        Me.pgHolds.Controls.Add(Me.txtBlockedHolds)
        Me.pgHolds.Controls.Add(Me.Label3)
        Me.pgHolds.Controls.Add(Me.txtMarketHolds)
        Me.pgHolds.Controls.Add(Me.lbl)
        Me.pgHolds.Location = New System.Drawing.Point(4, 4)
        Me.pgHolds.Size = New System.Drawing.Size(226, 254)
        Me.pgHolds.Text = "Hold(s)"
        '
        'txtInternalHolds
        '
        Me.txtInternalHolds.Location = New System.Drawing.Point(8, 176)
        Me.txtInternalHolds.Multiline = True
        Me.txtInternalHolds.Size = New System.Drawing.Size(208, 56)
        Me.txtInternalHolds.Text = ""
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(8, 160)
        Me.Label4.Size = New System.Drawing.Size(200, 16)
        Me.Label4.Text = "Internal Hold(s) :"
        '
        'txtBlockedHolds
        '
        Me.txtBlockedHolds.Location = New System.Drawing.Point(8, 102)
        Me.txtBlockedHolds.Multiline = True
        Me.txtBlockedHolds.Size = New System.Drawing.Size(208, 56)
        Me.txtBlockedHolds.Text = ""
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(8, 86)
        Me.Label3.Size = New System.Drawing.Size(200, 16)
        Me.Label3.Text = "Blocked Hold(s) :"
        '
        'txtMarketHolds
        '
        Me.txtMarketHolds.Location = New System.Drawing.Point(8, 24)
        Me.txtMarketHolds.Multiline = True
        Me.txtMarketHolds.Size = New System.Drawing.Size(208, 56)
        Me.txtMarketHolds.Text = ""
        '
        'lbl
        '
        Me.lbl.Location = New System.Drawing.Point(8, 8)
        Me.lbl.Size = New System.Drawing.Size(200, 16)
        Me.lbl.Text = "Market Hold(s) :"
        '
        'pgTemps
        '
        Me.pgTemps.Controls.Add(Me.grdTemps)
        Me.pgTemps.Location = New System.Drawing.Point(4, 4)
        Me.pgTemps.Size = New System.Drawing.Size(226, 254)
        Me.pgTemps.Text = "Temps"
        '
        'grdTemps
        '
        Me.grdTemps.Location = New System.Drawing.Point(8, 8)
        Me.grdTemps.Size = New System.Drawing.Size(216, 224)
        Me.grdTemps.Text = "GrowerLines"
        '
        'WinCEPalletEnquiry
        '
        Me.ClientSize = New System.Drawing.Size(234, 295)
        Me.Controls.Add(Me.tabPallet)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Text = "PalletEnquiry"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized

    End Sub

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
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents lblPreLoad As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents lblmatInd As System.Windows.Forms.Label
    Friend WithEvents InputPanel2 As Microsoft.WindowsCE.Forms.InputPanel
    Friend WithEvents pgHolds As System.Windows.Forms.TabPage
    Friend WithEvents lbl As System.Windows.Forms.Label
    Friend WithEvents txtMarketHolds As System.Windows.Forms.TextBox
    Friend WithEvents txtBlockedHolds As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtInternalHolds As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lblEnvelope As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents lblGLLOPriority As System.Windows.Forms.Label
    Friend WithEvents lblGLDryMatter As System.Windows.Forms.Label
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents lblGLStoreChar As System.Windows.Forms.Label
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents lblGLMaturity As System.Windows.Forms.Label
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents lblGLPackISO As System.Windows.Forms.Label
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents lblGLOKUntilISO As System.Windows.Forms.Label
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents lblGLMatArea As System.Windows.Forms.Label
    Friend WithEvents lblGLProtocol As System.Windows.Forms.Label
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents pgTemps As System.Windows.Forms.TabPage
    Friend WithEvents grdTemps As System.Windows.Forms.DataGrid
    Friend WithEvents lblPreAllocated As System.Windows.Forms.Label
    Friend WithEvents Label39 As System.Windows.Forms.Label
End Class

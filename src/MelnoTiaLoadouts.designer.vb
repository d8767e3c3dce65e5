Partial Class MelnoTiaLoadouts
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents txtPalletNumber As System.Windows.Forms.TextBox
    Friend WithEvents tabLoadouts As System.Windows.Forms.TabControl
    Friend WithEvents tpEnvelope As System.Windows.Forms.TabPage
    Friend WithEvents tpPallets As System.Windows.Forms.TabPage
    Friend WithEvents cmdRemove As System.Windows.Forms.Button
    Friend WithEvents lblTruckCaption As System.Windows.Forms.Label
    Friend WithEvents lblTruck As System.Windows.Forms.Label
    Friend WithEvents lblPallet As System.Windows.Forms.Label
    Friend WithEvents lblEnvelopes As System.Windows.Forms.Label
    Friend WithEvents txtEnvelope As System.Windows.Forms.TextBox
    Friend WithEvents lblDispatchIsoDateCaption As System.Windows.Forms.Label
    Friend WithEvents lblLastPalletCaption As System.Windows.Forms.Label
    Friend WithEvents lblLastPallet As System.Windows.Forms.Label
    Friend WithEvents lblPalletTotalCaption As System.Windows.Forms.Label
    Friend WithEvents lblPalletTotal As System.Windows.Forms.Label
    Friend WithEvents lblRemovePalletTotal As System.Windows.Forms.Label
    Friend WithEvents lblShipmentCaption As System.Windows.Forms.Label
    Friend WithEvents grdPallets As System.Windows.Forms.DataGrid
    Friend WithEvents lblOrderNumber As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents grdOrderSummary As System.Windows.Forms.DataGrid
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents tpLoadouts As System.Windows.Forms.TabPage
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents pnlEnvelope As System.Windows.Forms.Panel
    Friend WithEvents pnlPallets As System.Windows.Forms.Panel
    Friend WithEvents pnlOrder As System.Windows.Forms.Panel
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents btnOrdersBack As System.Windows.Forms.Button
    Friend WithEvents lblDespatchIsoDate As System.Windows.Forms.Label
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents lblPalletsTotal As System.Windows.Forms.Label
    Friend WithEvents txtRoom As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtRow As System.Windows.Forms.TextBox
    Friend WithEvents lblDeliveryRequest As System.Windows.Forms.Label
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents lblDestinationPort As System.Windows.Forms.Label
    Friend WithEvents lblDispatchPortCaption As System.Windows.Forms.Label
    Friend WithEvents lblShipmentName As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents lblShipment As System.Windows.Forms.Label

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(MelnoTiaLoadouts))
        Me.tabLoadouts = New System.Windows.Forms.TabControl
        Me.tpEnvelope = New System.Windows.Forms.TabPage
        Me.Label2 = New System.Windows.Forms.Label
        Me.lblDeliveryRequest = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblLastPallet = New System.Windows.Forms.Label
        Me.lblLastPalletCaption = New System.Windows.Forms.Label
        Me.lblPalletTotal = New System.Windows.Forms.Label
        Me.lblPalletTotalCaption = New System.Windows.Forms.Label
        Me.lblDestinationPort = New System.Windows.Forms.Label
        Me.lblTruck = New System.Windows.Forms.Label
        Me.lblTruckCaption = New System.Windows.Forms.Label
        Me.lblDispatchPortCaption = New System.Windows.Forms.Label
        Me.lblShipmentName = New System.Windows.Forms.Label
        Me.lblShipment = New System.Windows.Forms.Label
        Me.lblDespatchIsoDate = New System.Windows.Forms.Label
        Me.lblShipmentCaption = New System.Windows.Forms.Label
        Me.lblDispatchIsoDateCaption = New System.Windows.Forms.Label
        Me.txtEnvelope = New System.Windows.Forms.TextBox
        Me.lblEnvelopes = New System.Windows.Forms.Label
        Me.tpPallets = New System.Windows.Forms.TabPage
        Me.grdPallets = New System.Windows.Forms.DataGrid
        Me.lblRemovePalletTotal = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.cmdRemove = New System.Windows.Forms.Button
        Me.tpLoadouts = New System.Windows.Forms.TabPage
        Me.txtRow = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.txtRoom = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.lblPalletsTotal = New System.Windows.Forms.Label
        Me.lblOrderNumber = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.grdOrderSummary = New System.Windows.Forms.DataGrid
        Me.lblPallet = New System.Windows.Forms.Label
        Me.txtPalletNumber = New System.Windows.Forms.TextBox
        Me.pnlEnvelope = New System.Windows.Forms.Panel
        Me.pnlPallets = New System.Windows.Forms.Panel
        Me.pnlOrder = New System.Windows.Forms.Panel
        Me.btnOrdersBack = New System.Windows.Forms.Button
        Me.btnClose = New System.Windows.Forms.Button
        Me.Timer1 = New System.Windows.Forms.Timer
        '
        'tabLoadouts
        '
        Me.tabLoadouts.Controls.Add(Me.tpEnvelope)
        Me.tabLoadouts.Controls.Add(Me.tpPallets)
        Me.tabLoadouts.Controls.Add(Me.tpLoadouts)
        Me.tabLoadouts.SelectedIndex = 0
        Me.tabLoadouts.Size = New System.Drawing.Size(986, 228)
        '
        'tpEnvelope
        '
        Me.tpEnvelope.Controls.Add(Me.Label2)
        Me.tpEnvelope.Controls.Add(Me.lblDeliveryRequest)
        Me.tpEnvelope.Controls.Add(Me.Label1)
        Me.tpEnvelope.Controls.Add(Me.lblLastPallet)
        Me.tpEnvelope.Controls.Add(Me.lblLastPalletCaption)
        Me.tpEnvelope.Controls.Add(Me.lblPalletTotal)
        Me.tpEnvelope.Controls.Add(Me.lblPalletTotalCaption)
        Me.tpEnvelope.Controls.Add(Me.lblDestinationPort)
        Me.tpEnvelope.Controls.Add(Me.lblTruck)
        Me.tpEnvelope.Controls.Add(Me.lblTruckCaption)
        Me.tpEnvelope.Controls.Add(Me.lblDispatchPortCaption)
        Me.tpEnvelope.Controls.Add(Me.lblShipmentName)
        Me.tpEnvelope.Controls.Add(Me.lblShipment)
        Me.tpEnvelope.Controls.Add(Me.lblDespatchIsoDate)
        Me.tpEnvelope.Controls.Add(Me.lblShipmentCaption)
        Me.tpEnvelope.Controls.Add(Me.lblDispatchIsoDateCaption)
        Me.tpEnvelope.Controls.Add(Me.txtEnvelope)
        Me.tpEnvelope.Controls.Add(Me.lblEnvelopes)
        Me.tpEnvelope.Location = New System.Drawing.Point(4, 4)
        Me.tpEnvelope.Size = New System.Drawing.Size(978, 202)
        Me.tpEnvelope.Text = "Envelope"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(8, 86)
        Me.Label2.Size = New System.Drawing.Size(56, 16)
        Me.Label2.Text = "Ship:"
        '
        'lblDeliveryRequest
        '
        Me.lblDeliveryRequest.Location = New System.Drawing.Point(100, 32)
        Me.lblDeliveryRequest.Size = New System.Drawing.Size(124, 16)
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 32)
        Me.Label1.Size = New System.Drawing.Size(80, 16)
        Me.Label1.Text = "Delivery Req.:"
        '
        'lblLastPallet
        '
        Me.lblLastPallet.Location = New System.Drawing.Point(100, 156)
        Me.lblLastPallet.Size = New System.Drawing.Size(124, 16)
        '
        'lblLastPalletCaption
        '
        Me.lblLastPalletCaption.Location = New System.Drawing.Point(8, 156)
        Me.lblLastPalletCaption.Size = New System.Drawing.Size(72, 16)
        Me.lblLastPalletCaption.Text = "Last Pallet:"
        '
        'lblPalletTotal
        '
        Me.lblPalletTotal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblPalletTotal.Location = New System.Drawing.Point(100, 179)
        Me.lblPalletTotal.Size = New System.Drawing.Size(124, 16)
        '
        'lblPalletTotalCaption
        '
        Me.lblPalletTotalCaption.Location = New System.Drawing.Point(8, 179)
        Me.lblPalletTotalCaption.Size = New System.Drawing.Size(72, 16)
        Me.lblPalletTotalCaption.Text = "Pallet Total:"
        '
        'lblDestinationPort
        '
        Me.lblDestinationPort.Location = New System.Drawing.Point(100, 107)
        Me.lblDestinationPort.Size = New System.Drawing.Size(124, 16)
        '
        'lblTruck
        '
        Me.lblTruck.Location = New System.Drawing.Point(100, 127)
        Me.lblTruck.Size = New System.Drawing.Size(124, 16)
        '
        'lblTruckCaption
        '
        Me.lblTruckCaption.Location = New System.Drawing.Point(8, 127)
        Me.lblTruckCaption.Size = New System.Drawing.Size(88, 16)
        Me.lblTruckCaption.Text = "Truck:"
        '
        'lblDispatchPortCaption
        '
        Me.lblDispatchPortCaption.Location = New System.Drawing.Point(8, 107)
        Me.lblDispatchPortCaption.Size = New System.Drawing.Size(88, 16)
        Me.lblDispatchPortCaption.Text = "Destination Port:"
        '
        'lblShipmentName
        '
        Me.lblShipmentName.Location = New System.Drawing.Point(100, 86)
        Me.lblShipmentName.Size = New System.Drawing.Size(124, 16)
        '
        'lblShipment
        '
        Me.lblShipment.Location = New System.Drawing.Point(100, 68)
        Me.lblShipment.Size = New System.Drawing.Size(56, 16)
        '
        'lblDespatchIsoDate
        '
        Me.lblDespatchIsoDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblDespatchIsoDate.Location = New System.Drawing.Point(100, 50)
        Me.lblDespatchIsoDate.Size = New System.Drawing.Size(68, 16)
        '
        'lblShipmentCaption
        '
        Me.lblShipmentCaption.Location = New System.Drawing.Point(8, 69)
        Me.lblShipmentCaption.Size = New System.Drawing.Size(56, 16)
        Me.lblShipmentCaption.Text = "Ship No:"
        '
        'lblDispatchIsoDateCaption
        '
        Me.lblDispatchIsoDateCaption.Location = New System.Drawing.Point(8, 51)
        Me.lblDispatchIsoDateCaption.Size = New System.Drawing.Size(88, 16)
        Me.lblDispatchIsoDateCaption.Text = "Despatch ISO:"
        '
        'txtEnvelope
        '
        Me.txtEnvelope.Location = New System.Drawing.Point(92, 6)
        Me.txtEnvelope.Size = New System.Drawing.Size(132, 20)
        Me.txtEnvelope.Text = ""
        '
        'lblEnvelopes
        '
        Me.lblEnvelopes.Location = New System.Drawing.Point(8, 10)
        Me.lblEnvelopes.Size = New System.Drawing.Size(80, 16)
        Me.lblEnvelopes.Text = "Envelope:"
        '
        'tpPallets
        '
        Me.tpPallets.Controls.Add(Me.grdPallets)
        Me.tpPallets.Controls.Add(Me.lblRemovePalletTotal)
        Me.tpPallets.Controls.Add(Me.Label3)
        Me.tpPallets.Controls.Add(Me.cmdRemove)
        Me.tpPallets.Location = New System.Drawing.Point(4, 4)
        Me.tpPallets.Size = New System.Drawing.Size(978, 202)
        Me.tpPallets.Text = "Pallets"
        '
        'grdPallets
        '
        Me.grdPallets.Location = New System.Drawing.Point(8, 8)
        Me.grdPallets.Size = New System.Drawing.Size(148, 164)
        Me.grdPallets.Text = "DataGrid1"
        '
        'lblRemovePalletTotal
        '
        Me.lblRemovePalletTotal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblRemovePalletTotal.Location = New System.Drawing.Point(164, 124)
        Me.lblRemovePalletTotal.Size = New System.Drawing.Size(60, 16)
        Me.lblRemovePalletTotal.Text = "0"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(160, 76)
        Me.Label3.Size = New System.Drawing.Size(68, 40)
        Me.Label3.Text = "Pallet Total:"
        '
        'cmdRemove
        '
        Me.cmdRemove.Location = New System.Drawing.Point(164, 8)
        Me.cmdRemove.Size = New System.Drawing.Size(64, 32)
        Me.cmdRemove.Text = "Remove"
        '
        'tpLoadouts
        '
        Me.tpLoadouts.Controls.Add(Me.txtRow)
        Me.tpLoadouts.Controls.Add(Me.Label6)
        Me.tpLoadouts.Controls.Add(Me.txtRoom)
        Me.tpLoadouts.Controls.Add(Me.Label5)
        Me.tpLoadouts.Controls.Add(Me.lblPalletsTotal)
        Me.tpLoadouts.Controls.Add(Me.lblOrderNumber)
        Me.tpLoadouts.Controls.Add(Me.Label4)
        Me.tpLoadouts.Controls.Add(Me.grdOrderSummary)
        Me.tpLoadouts.Location = New System.Drawing.Point(4, 4)
        Me.tpLoadouts.Size = New System.Drawing.Size(978, 202)
        Me.tpLoadouts.Text = "Order Summary"
        '
        'txtRow
        '
        Me.txtRow.Location = New System.Drawing.Point(464, 20)
        Me.txtRow.Size = New System.Drawing.Size(33, 20)
        Me.txtRow.Text = ""
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(424, 20)
        Me.Label6.Size = New System.Drawing.Size(41, 20)
        Me.Label6.Text = "Row :"
        '
        'txtRoom
        '
        Me.txtRoom.Location = New System.Drawing.Point(384, 20)
        Me.txtRoom.Size = New System.Drawing.Size(33, 20)
        Me.txtRoom.Text = ""
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(348, 20)
        Me.Label5.Size = New System.Drawing.Size(41, 20)
        Me.Label5.Text = "Room :"
        '
        'lblPalletsTotal
        '
        Me.lblPalletsTotal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblPalletsTotal.Location = New System.Drawing.Point(208, 4)
        Me.lblPalletsTotal.Size = New System.Drawing.Size(20, 20)
        Me.lblPalletsTotal.Text = "0"
        Me.lblPalletsTotal.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblOrderNumber
        '
        Me.lblOrderNumber.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblOrderNumber.Location = New System.Drawing.Point(84, 4)
        Me.lblOrderNumber.Size = New System.Drawing.Size(120, 20)
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(4, 4)
        Me.Label4.Size = New System.Drawing.Size(72, 20)
        Me.Label4.Text = "Order:"
        '
        'grdOrderSummary
        '
        Me.grdOrderSummary.Location = New System.Drawing.Point(0, 28)
        Me.grdOrderSummary.Size = New System.Drawing.Size(240, 168)
        Me.grdOrderSummary.Text = "grdOrderSummary"
        '
        'lblPallet
        '
        Me.lblPallet.Location = New System.Drawing.Point(8, 232)
        Me.lblPallet.Size = New System.Drawing.Size(40, 20)
        Me.lblPallet.Text = "Pallet:"
        '
        'txtPalletNumber
        '
        Me.txtPalletNumber.Location = New System.Drawing.Point(48, 232)
        Me.txtPalletNumber.Size = New System.Drawing.Size(176, 20)
        Me.txtPalletNumber.Text = ""
        '
        'pnlEnvelope
        '
        Me.pnlEnvelope.BackColor = System.Drawing.Color.Silver
        Me.pnlEnvelope.Location = New System.Drawing.Point(244, 236)
        Me.pnlEnvelope.Size = New System.Drawing.Size(238, 228)
        '
        'pnlPallets
        '
        Me.pnlPallets.BackColor = System.Drawing.Color.Silver
        Me.pnlPallets.Location = New System.Drawing.Point(488, 236)
        Me.pnlPallets.Size = New System.Drawing.Size(238, 228)
        '
        'pnlOrder
        '
        Me.pnlOrder.BackColor = System.Drawing.Color.Silver
        Me.pnlOrder.Controls.Add(Me.btnOrdersBack)
        Me.pnlOrder.Location = New System.Drawing.Point(732, 236)
        Me.pnlOrder.Size = New System.Drawing.Size(238, 228)
        '
        'btnOrdersBack
        '
        Me.btnOrdersBack.Location = New System.Drawing.Point(8, 200)
        Me.btnOrdersBack.Size = New System.Drawing.Size(80, 24)
        Me.btnOrdersBack.Text = "Populate"
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(650, 235)
        Me.btnClose.Size = New System.Drawing.Size(80, 24)
        Me.btnClose.Text = "Close"
        '
        'MelnoTiaLoadouts
        '
        Me.ClientSize = New System.Drawing.Size(986, 471)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.pnlOrder)
        Me.Controls.Add(Me.pnlPallets)
        Me.Controls.Add(Me.pnlEnvelope)
        Me.Controls.Add(Me.tabLoadouts)
        Me.Controls.Add(Me.lblPallet)
        Me.Controls.Add(Me.txtPalletNumber)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Text = "Loadouts"

    End Sub

End Class

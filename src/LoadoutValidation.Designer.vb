<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LoadoutValidation
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents tpEnvelope As System.Windows.Forms.TabPage
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblDeliveryRequest As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblLastPallet As System.Windows.Forms.Label
    Friend WithEvents lblLastPalletCaption As System.Windows.Forms.Label
    Friend WithEvents lblPalletTotal As System.Windows.Forms.Label
    Friend WithEvents lblPalletTotalCaption As System.Windows.Forms.Label
    Friend WithEvents lblDestinationPort As System.Windows.Forms.Label
    Friend WithEvents lblTruck As System.Windows.Forms.Label
    Friend WithEvents lblTruckCaption As System.Windows.Forms.Label
    Friend WithEvents lblDispatchPortCaption As System.Windows.Forms.Label
    Friend WithEvents lblShipmentName As System.Windows.Forms.Label
    Friend WithEvents lblShipment As System.Windows.Forms.Label
    Friend WithEvents lblDespatchIsoDate As System.Windows.Forms.Label
    Friend WithEvents lblShipmentCaption As System.Windows.Forms.Label
    Friend WithEvents lblDispatchIsoDateCaption As System.Windows.Forms.Label
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents txtEnvelope As System.Windows.Forms.TextBox
    Friend WithEvents lblEnvelopes As System.Windows.Forms.Label
    Friend WithEvents grdPallets As System.Windows.Forms.DataGrid
    Friend WithEvents txtPalletNumber As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents tpValidation As System.Windows.Forms.TabPage
    Friend WithEvents picResult As System.Windows.Forms.PictureBox
    Friend WithEvents lblPreloaded As System.Windows.Forms.Label
    Friend WithEvents lblLoadedQty As System.Windows.Forms.Label
    Friend WithEvents lblCheckedQty As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lblDifferenceQty As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents pnlEnvelope As System.Windows.Forms.Panel
    Friend WithEvents pnlValidation As System.Windows.Forms.Panel

    ' NOTE: The following procedure is required by the Windows Form Designer
    ' It can be modified using the Windows Form Designer.  
    ' Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(LoadoutValidation))
        Me.TabControl1 = New System.Windows.Forms.TabControl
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
        Me.tpValidation = New System.Windows.Forms.TabPage
        Me.lblDifferenceQty = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.lblCheckedQty = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.lblLoadedQty = New System.Windows.Forms.Label
        Me.lblPreloaded = New System.Windows.Forms.Label
        Me.picResult = New System.Windows.Forms.PictureBox
        Me.grdPallets = New System.Windows.Forms.DataGrid
        Me.txtPalletNumber = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.pnlEnvelope = New System.Windows.Forms.Panel
        Me.pnlValidation = New System.Windows.Forms.Panel
        Me.Timer1 = New System.Windows.Forms.Timer
        Me.TabControl1.Controls.Add(Me.tpEnvelope)
        Me.TabControl1.Controls.Add(Me.tpValidation)
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(814, 236)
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
        Me.tpEnvelope.Size = New System.Drawing.Size(806, 210)
        Me.tpEnvelope.Text = "Envelope"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(8, 91)
        Me.Label2.Size = New System.Drawing.Size(56, 16)
        Me.Label2.Text = "Ship:"
        '
        'lblDeliveryRequest
        '
        Me.lblDeliveryRequest.Location = New System.Drawing.Point(100, 37)
        Me.lblDeliveryRequest.Size = New System.Drawing.Size(124, 16)
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 37)
        Me.Label1.Size = New System.Drawing.Size(80, 16)
        Me.Label1.Text = "Delivery Req.:"
        '
        'lblLastPallet
        '
        Me.lblLastPallet.Location = New System.Drawing.Point(100, 161)
        Me.lblLastPallet.Size = New System.Drawing.Size(124, 16)
        '
        'lblLastPalletCaption
        '
        Me.lblLastPalletCaption.Location = New System.Drawing.Point(8, 161)
        Me.lblLastPalletCaption.Size = New System.Drawing.Size(72, 16)
        Me.lblLastPalletCaption.Text = "Last Pallet:"
        '
        'lblPalletTotal
        '
        Me.lblPalletTotal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblPalletTotal.Location = New System.Drawing.Point(100, 184)
        Me.lblPalletTotal.Size = New System.Drawing.Size(124, 16)
        '
        'lblPalletTotalCaption
        '
        Me.lblPalletTotalCaption.Location = New System.Drawing.Point(8, 184)
        Me.lblPalletTotalCaption.Size = New System.Drawing.Size(72, 16)
        Me.lblPalletTotalCaption.Text = "Pallet Total:"
        '
        'lblDestinationPort
        '
        Me.lblDestinationPort.Location = New System.Drawing.Point(100, 112)
        Me.lblDestinationPort.Size = New System.Drawing.Size(124, 16)
        '
        'lblTruck
        '
        Me.lblTruck.Location = New System.Drawing.Point(100, 132)
        Me.lblTruck.Size = New System.Drawing.Size(124, 16)
        '
        'lblTruckCaption
        '
        Me.lblTruckCaption.Location = New System.Drawing.Point(8, 132)
        Me.lblTruckCaption.Size = New System.Drawing.Size(88, 16)
        Me.lblTruckCaption.Text = "Truck:"
        '
        'lblDispatchPortCaption
        '
        Me.lblDispatchPortCaption.Location = New System.Drawing.Point(8, 112)
        Me.lblDispatchPortCaption.Size = New System.Drawing.Size(88, 16)
        Me.lblDispatchPortCaption.Text = "Destination Port:"
        '
        'lblShipmentName
        '
        Me.lblShipmentName.Location = New System.Drawing.Point(100, 91)
        Me.lblShipmentName.Size = New System.Drawing.Size(124, 16)
        '
        'lblShipment
        '
        Me.lblShipment.Location = New System.Drawing.Point(100, 73)
        Me.lblShipment.Size = New System.Drawing.Size(56, 16)
        '
        'lblDespatchIsoDate
        '
        Me.lblDespatchIsoDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblDespatchIsoDate.Location = New System.Drawing.Point(100, 55)
        Me.lblDespatchIsoDate.Size = New System.Drawing.Size(68, 16)
        '
        'lblShipmentCaption
        '
        Me.lblShipmentCaption.Location = New System.Drawing.Point(8, 74)
        Me.lblShipmentCaption.Size = New System.Drawing.Size(56, 16)
        Me.lblShipmentCaption.Text = "Ship No:"
        '
        'lblDispatchIsoDateCaption
        '
        Me.lblDispatchIsoDateCaption.Location = New System.Drawing.Point(8, 56)
        Me.lblDispatchIsoDateCaption.Size = New System.Drawing.Size(88, 16)
        Me.lblDispatchIsoDateCaption.Text = "Despatch ISO:"
        '
        'txtEnvelope
        '
        Me.txtEnvelope.Location = New System.Drawing.Point(92, 11)
        Me.txtEnvelope.Size = New System.Drawing.Size(132, 20)
        Me.txtEnvelope.Text = ""
        '
        'lblEnvelopes
        '
        Me.lblEnvelopes.Location = New System.Drawing.Point(8, 15)
        Me.lblEnvelopes.Size = New System.Drawing.Size(80, 16)
        Me.lblEnvelopes.Text = "Envelope:"
        '
        'tpValidation
        '
        Me.tpValidation.Controls.Add(Me.lblDifferenceQty)
        Me.tpValidation.Controls.Add(Me.Label7)
        Me.tpValidation.Controls.Add(Me.lblCheckedQty)
        Me.tpValidation.Controls.Add(Me.Label5)
        Me.tpValidation.Controls.Add(Me.lblLoadedQty)
        Me.tpValidation.Controls.Add(Me.lblPreloaded)
        Me.tpValidation.Controls.Add(Me.picResult)
        Me.tpValidation.Controls.Add(Me.grdPallets)
        Me.tpValidation.Location = New System.Drawing.Point(4, 4)
        Me.tpValidation.Size = New System.Drawing.Size(806, 210)
        Me.tpValidation.Text = "Validation"
        '
        'lblDifferenceQty
        '
        Me.lblDifferenceQty.Location = New System.Drawing.Point(172, 184)
        Me.lblDifferenceQty.Size = New System.Drawing.Size(40, 20)
        Me.lblDifferenceQty.Text = "0"
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(160, 168)
        Me.Label7.Size = New System.Drawing.Size(48, 16)
        Me.Label7.Text = "Diff"
        '
        'lblCheckedQty
        '
        Me.lblCheckedQty.Location = New System.Drawing.Point(172, 140)
        Me.lblCheckedQty.Size = New System.Drawing.Size(40, 20)
        Me.lblCheckedQty.Text = "0"
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(160, 124)
        Me.Label5.Size = New System.Drawing.Size(56, 16)
        Me.Label5.Text = "Checked"
        '
        'lblLoadedQty
        '
        Me.lblLoadedQty.Location = New System.Drawing.Point(172, 104)
        Me.lblLoadedQty.Size = New System.Drawing.Size(40, 24)
        Me.lblLoadedQty.Text = "0"
        '
        'lblPreloaded
        '
        Me.lblPreloaded.Location = New System.Drawing.Point(160, 88)
        Me.lblPreloaded.Size = New System.Drawing.Size(48, 20)
        Me.lblPreloaded.Text = "Loaded"
        '
        'picResult
        '
        Me.picResult.Location = New System.Drawing.Point(152, 4)
        Me.picResult.Size = New System.Drawing.Size(76, 80)
        '
        'grdPallets
        '
        Me.grdPallets.Location = New System.Drawing.Point(4, 4)
        Me.grdPallets.Size = New System.Drawing.Size(144, 200)
        Me.grdPallets.Text = "DataGrid1"
        '
        'txtPalletNumber
        '
        Me.txtPalletNumber.Location = New System.Drawing.Point(68, 244)
        Me.txtPalletNumber.Size = New System.Drawing.Size(168, 20)
        Me.txtPalletNumber.Text = ""
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(8, 248)
        Me.Label3.Size = New System.Drawing.Size(48, 16)
        Me.Label3.Text = "Pallet:"
        '
        'pnlEnvelope
        '
        Me.pnlEnvelope.BackColor = System.Drawing.Color.LightGray
        Me.pnlEnvelope.Location = New System.Drawing.Point(244, 264)
        Me.pnlEnvelope.Size = New System.Drawing.Size(238, 228)
        '
        'pnlValidation
        '
        Me.pnlValidation.BackColor = System.Drawing.Color.LightGray
        Me.pnlValidation.Location = New System.Drawing.Point(492, 264)
        Me.pnlValidation.Size = New System.Drawing.Size(238, 228)
        '
        'Timer1
        '
        Me.Timer1.Interval = 3000
        '
        'LoadoutValidation
        '
        Me.ClientSize = New System.Drawing.Size(814, 499)
        Me.Controls.Add(Me.pnlValidation)
        Me.Controls.Add(Me.pnlEnvelope)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtPalletNumber)
        Me.Controls.Add(Me.TabControl1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Text = "LoadoutValidation"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized

    End Sub

End Class

Partial Class Container
    Inherits System.Windows.Forms.Form

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents tabSignature As System.Windows.Forms.TabPage
    Private WithEvents _signature As SignatureControl
    Friend WithEvents btnSend As System.Windows.Forms.Button
    Friend WithEvents tabLoadout As System.Windows.Forms.TabPage
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents btn As System.Windows.Forms.Button
    Friend WithEvents btnNext1 As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblDeliveryRequest As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblDestinationPort As System.Windows.Forms.Label
    Friend WithEvents lblDispatchPortCaption As System.Windows.Forms.Label
    Friend WithEvents lblShipmentName As System.Windows.Forms.Label
    Friend WithEvents lblShipment As System.Windows.Forms.Label
    Friend WithEvents lblDespatchIsoDate As System.Windows.Forms.Label
    Friend WithEvents lblShipmentCaption As System.Windows.Forms.Label
    Friend WithEvents lblDispatchIsoDateCaption As System.Windows.Forms.Label
    Friend WithEvents txtEnvelope As System.Windows.Forms.TextBox
    Friend WithEvents lblEnvelopes As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents areaSignature As System.Windows.Forms.Panel
    Friend WithEvents btnBack2 As System.Windows.Forms.Button
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents lblDate As System.Windows.Forms.Label
    Friend WithEvents lblTime As System.Windows.Forms.Label
    Friend WithEvents lblPalletCount As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txtLoadoutTemp As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents btnClear As System.Windows.Forms.Button
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents radContainer As System.Windows.Forms.RadioButton
    Friend WithEvents radCharter As System.Windows.Forms.RadioButton
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lblContainerID As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents radDriver As System.Windows.Forms.RadioButton
    Friend WithEvents tabTruck As System.Windows.Forms.TabPage
    Friend WithEvents cmbTruckCo As System.Windows.Forms.ComboBox
    Friend WithEvents txtTruckNo As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents radPreparedBy As System.Windows.Forms.RadioButton
    Friend WithEvents radPIPSVerified As System.Windows.Forms.RadioButton
    Friend WithEvents txtSealNo As System.Windows.Forms.TextBox
    Friend WithEvents lblSealDesc As System.Windows.Forms.Label
    Friend WithEvents txtContainerNo As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnNext As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents txtTempRecorder As System.Windows.Forms.TextBox

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.tabLoadout = New System.Windows.Forms.TabPage()
        Me.lblContainerID = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.radCharter = New System.Windows.Forms.RadioButton()
        Me.radContainer = New System.Windows.Forms.RadioButton()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtLoadoutTemp = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.lblPalletCount = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.lblTime = New System.Windows.Forms.Label()
        Me.lblDate = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblDeliveryRequest = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblDestinationPort = New System.Windows.Forms.Label()
        Me.lblDispatchPortCaption = New System.Windows.Forms.Label()
        Me.lblShipmentName = New System.Windows.Forms.Label()
        Me.lblShipment = New System.Windows.Forms.Label()
        Me.lblDespatchIsoDate = New System.Windows.Forms.Label()
        Me.lblShipmentCaption = New System.Windows.Forms.Label()
        Me.lblDispatchIsoDateCaption = New System.Windows.Forms.Label()
        Me.txtEnvelope = New System.Windows.Forms.TextBox()
        Me.lblEnvelopes = New System.Windows.Forms.Label()
        Me.btnNext1 = New System.Windows.Forms.Button()
        Me.btn = New System.Windows.Forms.Button()
        Me.tabTruck = New System.Windows.Forms.TabPage()
        Me.txtTempRecorder = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cmbTruckCo = New System.Windows.Forms.ComboBox()
        Me.txtTruckNo = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtSealNo = New System.Windows.Forms.TextBox()
        Me.lblSealDesc = New System.Windows.Forms.Label()
        Me.txtContainerNo = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.btnNext = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.tabSignature = New System.Windows.Forms.TabPage()
        Me.radPIPSVerified = New System.Windows.Forms.RadioButton()
        Me.radPreparedBy = New System.Windows.Forms.RadioButton()
        Me.radDriver = New System.Windows.Forms.RadioButton()
        Me.btnClear = New System.Windows.Forms.Button()
        Me.areaSignature = New System.Windows.Forms.Panel()
        Me.btnSend = New System.Windows.Forms.Button()
        Me.btnBack2 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.MainMenu1 = New System.Windows.Forms.MainMenu()
        Me.TabControl1.Controls.Add(Me.tabLoadout)
        Me.TabControl1.Controls.Add(Me.tabTruck)
        Me.TabControl1.Controls.Add(Me.tabSignature)
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(240, 296)
        '
        'tabLoadout
        '
        Me.tabLoadout.Controls.Add(Me.lblContainerID)
        Me.tabLoadout.Controls.Add(Me.Label9)
        Me.tabLoadout.Controls.Add(Me.radCharter)
        Me.tabLoadout.Controls.Add(Me.radContainer)
        Me.tabLoadout.Controls.Add(Me.Label10)
        Me.tabLoadout.Controls.Add(Me.txtLoadoutTemp)
        Me.tabLoadout.Controls.Add(Me.Label7)
        Me.tabLoadout.Controls.Add(Me.lblPalletCount)
        Me.tabLoadout.Controls.Add(Me.Label11)
        Me.tabLoadout.Controls.Add(Me.lblTime)
        Me.tabLoadout.Controls.Add(Me.lblDate)
        Me.tabLoadout.Controls.Add(Me.Label8)
        Me.tabLoadout.Controls.Add(Me.Label2)
        Me.tabLoadout.Controls.Add(Me.lblDeliveryRequest)
        Me.tabLoadout.Controls.Add(Me.Label1)
        Me.tabLoadout.Controls.Add(Me.lblDestinationPort)
        Me.tabLoadout.Controls.Add(Me.lblDispatchPortCaption)
        Me.tabLoadout.Controls.Add(Me.lblShipmentName)
        Me.tabLoadout.Controls.Add(Me.lblShipment)
        Me.tabLoadout.Controls.Add(Me.lblDespatchIsoDate)
        Me.tabLoadout.Controls.Add(Me.lblShipmentCaption)
        Me.tabLoadout.Controls.Add(Me.lblDispatchIsoDateCaption)
        Me.tabLoadout.Controls.Add(Me.txtEnvelope)
        Me.tabLoadout.Controls.Add(Me.lblEnvelopes)
        Me.tabLoadout.Controls.Add(Me.btnNext1)
        Me.tabLoadout.Controls.Add(Me.btn)
        Me.tabLoadout.Location = New System.Drawing.Point(4, 4)
        Me.tabLoadout.Size = New System.Drawing.Size(232, 270)
        Me.tabLoadout.Text = "Loadout Data"
        '
        'lblContainerID
        '
        Me.lblContainerID.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblContainerID.Location = New System.Drawing.Point(104, 176)
        Me.lblContainerID.Size = New System.Drawing.Size(120, 16)
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(8, 176)
        Me.Label9.Size = New System.Drawing.Size(96, 16)
        Me.Label9.Text = "Container ID:"
        '
        'radCharter
        '
        Me.radCharter.Location = New System.Drawing.Point(152, 220)
        Me.radCharter.Size = New System.Drawing.Size(72, 16)
        Me.radCharter.Text = "Charter"
        '
        'radContainer
        '
        Me.radContainer.Checked = True
        Me.radContainer.Location = New System.Drawing.Point(152, 200)
        Me.radContainer.Size = New System.Drawing.Size(72, 16)
        Me.radContainer.Text = "Container"
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(128, 218)
        Me.Label10.Size = New System.Drawing.Size(24, 16)
        Me.Label10.Text = "°C"
        '
        'txtLoadoutTemp
        '
        Me.txtLoadoutTemp.Location = New System.Drawing.Point(104, 216)
        Me.txtLoadoutTemp.Size = New System.Drawing.Size(24, 20)
        Me.txtLoadoutTemp.Text = ""
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(8, 218)
        Me.Label7.Size = New System.Drawing.Size(88, 16)
        Me.Label7.Text = "Loadout Temp. "
        '
        'lblPalletCount
        '
        Me.lblPalletCount.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblPalletCount.Location = New System.Drawing.Point(104, 195)
        Me.lblPalletCount.Size = New System.Drawing.Size(40, 16)
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(8, 196)
        Me.Label11.Size = New System.Drawing.Size(88, 16)
        Me.Label11.Text = "Pallet Count :"
        '
        'lblTime
        '
        Me.lblTime.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblTime.Location = New System.Drawing.Point(168, 152)
        Me.lblTime.Size = New System.Drawing.Size(56, 16)
        '
        'lblDate
        '
        Me.lblDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblDate.Location = New System.Drawing.Point(104, 152)
        Me.lblDate.Size = New System.Drawing.Size(56, 16)
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(8, 152)
        Me.Label8.Size = New System.Drawing.Size(88, 16)
        Me.Label8.Text = "Loadout Date :"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(8, 104)
        Me.Label2.Size = New System.Drawing.Size(56, 16)
        Me.Label2.Text = "Ship:"
        '
        'lblDeliveryRequest
        '
        Me.lblDeliveryRequest.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblDeliveryRequest.Location = New System.Drawing.Point(104, 32)
        Me.lblDeliveryRequest.Size = New System.Drawing.Size(120, 16)
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 32)
        Me.Label1.Size = New System.Drawing.Size(80, 16)
        Me.Label1.Text = "Delivery Req.:"
        '
        'lblDestinationPort
        '
        Me.lblDestinationPort.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblDestinationPort.Location = New System.Drawing.Point(104, 128)
        Me.lblDestinationPort.Size = New System.Drawing.Size(120, 16)
        '
        'lblDispatchPortCaption
        '
        Me.lblDispatchPortCaption.Location = New System.Drawing.Point(8, 128)
        Me.lblDispatchPortCaption.Size = New System.Drawing.Size(96, 16)
        Me.lblDispatchPortCaption.Text = "Destination Port:"
        '
        'lblShipmentName
        '
        Me.lblShipmentName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblShipmentName.Location = New System.Drawing.Point(104, 104)
        Me.lblShipmentName.Size = New System.Drawing.Size(120, 16)
        '
        'lblShipment
        '
        Me.lblShipment.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblShipment.Location = New System.Drawing.Point(104, 80)
        Me.lblShipment.Size = New System.Drawing.Size(40, 16)
        '
        'lblDespatchIsoDate
        '
        Me.lblDespatchIsoDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblDespatchIsoDate.Location = New System.Drawing.Point(104, 56)
        Me.lblDespatchIsoDate.Size = New System.Drawing.Size(120, 16)
        '
        'lblShipmentCaption
        '
        Me.lblShipmentCaption.Location = New System.Drawing.Point(8, 80)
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
        Me.txtEnvelope.Location = New System.Drawing.Point(104, 4)
        Me.txtEnvelope.Size = New System.Drawing.Size(120, 20)
        Me.txtEnvelope.Text = ""
        '
        'lblEnvelopes
        '
        Me.lblEnvelopes.Location = New System.Drawing.Point(8, 8)
        Me.lblEnvelopes.Size = New System.Drawing.Size(80, 16)
        Me.lblEnvelopes.Text = "Envelope:"
        '
        'btnNext1
        '
        Me.btnNext1.Enabled = False
        Me.btnNext1.Location = New System.Drawing.Point(125, 240)
        Me.btnNext1.Size = New System.Drawing.Size(107, 24)
        Me.btnNext1.Text = "Next"
        '
        'btn
        '
        Me.btn.Location = New System.Drawing.Point(8, 240)
        Me.btn.Size = New System.Drawing.Size(107, 24)
        Me.btn.Text = "Close"
        '
        'tabTruck
        '
        Me.tabTruck.Controls.Add(Me.txtTempRecorder)
        Me.tabTruck.Controls.Add(Me.Label4)
        Me.tabTruck.Controls.Add(Me.cmbTruckCo)
        Me.tabTruck.Controls.Add(Me.txtTruckNo)
        Me.tabTruck.Controls.Add(Me.Label6)
        Me.tabTruck.Controls.Add(Me.Label5)
        Me.tabTruck.Controls.Add(Me.txtSealNo)
        Me.tabTruck.Controls.Add(Me.lblSealDesc)
        Me.tabTruck.Controls.Add(Me.txtContainerNo)
        Me.tabTruck.Controls.Add(Me.Label3)
        Me.tabTruck.Controls.Add(Me.btnNext)
        Me.tabTruck.Controls.Add(Me.Button4)
        Me.tabTruck.Location = New System.Drawing.Point(4, 4)
        Me.tabTruck.Size = New System.Drawing.Size(232, 270)
        Me.tabTruck.Text = "Truck"
        '
        'txtTempRecorder
        '
        Me.txtTempRecorder.Location = New System.Drawing.Point(104, 104)
        Me.txtTempRecorder.Size = New System.Drawing.Size(128, 20)
        Me.txtTempRecorder.Text = ""
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(8, 104)
        Me.Label4.Size = New System.Drawing.Size(96, 16)
        Me.Label4.Text = "Temp. Record."
        '
        'cmbTruckCo
        '
        Me.cmbTruckCo.Location = New System.Drawing.Point(104, 8)
        Me.cmbTruckCo.Size = New System.Drawing.Size(128, 21)
        '
        'txtTruckNo
        '
        Me.txtTruckNo.Location = New System.Drawing.Point(104, 32)
        Me.txtTruckNo.Size = New System.Drawing.Size(128, 20)
        Me.txtTruckNo.Text = ""
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(8, 32)
        Me.Label6.Size = New System.Drawing.Size(88, 16)
        Me.Label6.Text = "Truck No."
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(8, 8)
        Me.Label5.Size = New System.Drawing.Size(88, 16)
        Me.Label5.Text = "Truck Company"
        '
        'txtSealNo
        '
        Me.txtSealNo.Location = New System.Drawing.Point(104, 80)
        Me.txtSealNo.Size = New System.Drawing.Size(128, 20)
        Me.txtSealNo.Text = ""
        '
        'lblSealDesc
        '
        Me.lblSealDesc.Location = New System.Drawing.Point(8, 80)
        Me.lblSealDesc.Size = New System.Drawing.Size(88, 16)
        Me.lblSealDesc.Text = "Temp Seal No."
        '
        'txtContainerNo
        '
        Me.txtContainerNo.Location = New System.Drawing.Point(104, 56)
        Me.txtContainerNo.Size = New System.Drawing.Size(128, 20)
        Me.txtContainerNo.Text = ""
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(8, 56)
        Me.Label3.Size = New System.Drawing.Size(88, 16)
        Me.Label3.Text = "Container No."
        '
        'btnNext
        '
        Me.btnNext.Location = New System.Drawing.Point(160, 240)
        Me.btnNext.Size = New System.Drawing.Size(72, 24)
        Me.btnNext.Text = "Next"
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(8, 240)
        Me.Button4.Size = New System.Drawing.Size(72, 24)
        Me.Button4.Text = "Back"
        '
        'tabSignature
        '
        Me.tabSignature.Controls.Add(Me.radPIPSVerified)
        Me.tabSignature.Controls.Add(Me.radPreparedBy)
        Me.tabSignature.Controls.Add(Me.radDriver)
        Me.tabSignature.Controls.Add(Me.btnClear)
        Me.tabSignature.Controls.Add(Me.areaSignature)
        Me.tabSignature.Controls.Add(Me.btnSend)
        Me.tabSignature.Controls.Add(Me.btnBack2)
        Me.tabSignature.Location = New System.Drawing.Point(4, 4)
        Me.tabSignature.Size = New System.Drawing.Size(232, 270)
        Me.tabSignature.Text = "Signature"
        '
        'radPIPSVerified
        '
        Me.radPIPSVerified.Location = New System.Drawing.Point(160, 8)
        Me.radPIPSVerified.Size = New System.Drawing.Size(80, 16)
        Me.radPIPSVerified.Text = "PIPS Ver."
        '
        'radPreparedBy
        '
        Me.radPreparedBy.Location = New System.Drawing.Point(72, 8)
        Me.radPreparedBy.Size = New System.Drawing.Size(88, 16)
        Me.radPreparedBy.Text = "Prepared By"
        '
        'radDriver
        '
        Me.radDriver.Location = New System.Drawing.Point(8, 8)
        Me.radDriver.Size = New System.Drawing.Size(56, 16)
        Me.radDriver.Text = "Driver"
        '
        'btnClear
        '
        Me.btnClear.Location = New System.Drawing.Point(84, 240)
        Me.btnClear.Size = New System.Drawing.Size(72, 24)
        Me.btnClear.Text = "Clear Sig."
        '
        'areaSignature
        '
        Me.areaSignature.BackColor = System.Drawing.Color.Gainsboro
        Me.areaSignature.Location = New System.Drawing.Point(8, 24)
        Me.areaSignature.Size = New System.Drawing.Size(224, 120)
        '
        'btnSend
        '
        Me.btnSend.Location = New System.Drawing.Point(160, 240)
        Me.btnSend.Size = New System.Drawing.Size(72, 24)
        Me.btnSend.Text = "Send"
        '
        'btnBack2
        '
        Me.btnBack2.Location = New System.Drawing.Point(8, 240)
        Me.btnBack2.Size = New System.Drawing.Size(72, 24)
        Me.btnBack2.Text = "Back"
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(120, 304)
        Me.Button2.Size = New System.Drawing.Size(104, 24)
        Me.Button2.Text = "Load Signature"
        Me.Button2.Visible = False
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(8, 304)
        Me.Button1.Size = New System.Drawing.Size(104, 24)
        Me.Button1.Text = "Save Signature"
        Me.Button1.Visible = False
        '
        'Container
        '
        Me.ClientSize = New System.Drawing.Size(240, 335)
        Me.ControlBox = False
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.MaximizeBox = False
        Me.Menu = Me.MainMenu1
        Me.MinimizeBox = False
        Me.Text = "Container"

    End Sub

End Class

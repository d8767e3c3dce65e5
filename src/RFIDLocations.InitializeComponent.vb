Partial Public Class RFIDLocations
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(RFIDLocations))
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.tabLocations = New System.Windows.Forms.TabPage
        Me.lblLastQuality = New System.Windows.Forms.Label
        Me.Label25 = New System.Windows.Forms.Label
        Me.lblLastAllocated = New System.Windows.Forms.Label
        Me.Label28 = New System.Windows.Forms.Label
        Me.lblQuality = New System.Windows.Forms.Label
        Me.Label26 = New System.Windows.Forms.Label
        Me.lblAllocated = New System.Windows.Forms.Label
        Me.Label24 = New System.Windows.Forms.Label
        Me.Label21 = New System.Windows.Forms.Label
        Me.lblLastLOPriority = New System.Windows.Forms.Label
        Me.Label23 = New System.Windows.Forms.Label
        Me.lblLastAttributes = New System.Windows.Forms.Label
        Me.txtLastEventType = New System.Windows.Forms.Label
        Me.txtLastHeight = New System.Windows.Forms.Label
        Me.txtLastColumn = New System.Windows.Forms.Label
        Me.txtLastRow = New System.Windows.Forms.Label
        Me.txtlastRoom = New System.Windows.Forms.Label
        Me.lblLastPallet = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label17 = New System.Windows.Forms.Label
        Me.Label18 = New System.Windows.Forms.Label
        Me.Label19 = New System.Windows.Forms.Label
        Me.Label20 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.lblLOPriority = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.btnLocations = New System.Windows.Forms.Button
        Me.lblPalletInfoL = New System.Windows.Forms.Label
        Me.PictureBox4 = New System.Windows.Forms.PictureBox
        Me.PictureBox3 = New System.Windows.Forms.PictureBox
        Me.PictureBox2 = New System.Windows.Forms.PictureBox
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.pnlRecievedL = New System.Windows.Forms.Panel
        Me.lblPalletNumber = New System.Windows.Forms.Label
        Me.txtPalletNumberL = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtEventType = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtHeight = New System.Windows.Forms.TextBox
        Me.txtColumn = New System.Windows.Forms.TextBox
        Me.txtRow = New System.Windows.Forms.TextBox
        Me.txtRoom = New System.Windows.Forms.TextBox
        Me.btnPalletEnquiryL = New System.Windows.Forms.Button
        Me.txtErrorMessage = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.tabMarshalling = New System.Windows.Forms.TabPage
        Me.btnPalletEnquiryM = New System.Windows.Forms.Button
        Me.lblPalletInfoM = New System.Windows.Forms.Label
        Me.chkAutomaticPopulatingRooms = New System.Windows.Forms.CheckBox
        Me.Label16 = New System.Windows.Forms.Label
        Me.btnQueryRefresh = New System.Windows.Forms.Button
        Me.grdRoomQuery = New System.Windows.Forms.DataGrid
        Me.cmbMarshalLocationType = New System.Windows.Forms.ComboBox
        Me.PictureBox6 = New System.Windows.Forms.PictureBox
        Me.PictureBox7 = New System.Windows.Forms.PictureBox
        Me.PictureBox8 = New System.Windows.Forms.PictureBox
        Me.PictureBox9 = New System.Windows.Forms.PictureBox
        Me.pnlRecievedM = New System.Windows.Forms.Panel
        Me.Label15 = New System.Windows.Forms.Label
        Me.txtPalletNumberM = New System.Windows.Forms.TextBox
        Me.tabMessages = New System.Windows.Forms.TabPage
        Me.btnRefreshMessages = New System.Windows.Forms.Button
        Me.lblLastMessagePullTime = New System.Windows.Forms.Label
        Me.lblLastMessageRequestTime = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.lvwMessages = New System.Windows.Forms.ListView
        Me.btnMessageComplete = New System.Windows.Forms.Button
        Me.tabLast10Transactions = New System.Windows.Forms.TabPage
        Me.datLastTransactions = New System.Windows.Forms.DataGrid
        Me.tabRowQuery = New System.Windows.Forms.TabPage
        Me.Label6 = New System.Windows.Forms.Label
        Me.btnRowQryRefresh = New System.Windows.Forms.Button
        Me.lblRowQryRow = New System.Windows.Forms.Label
        Me.lblPalletInfoRQ = New System.Windows.Forms.Label
        Me.PictureBox10 = New System.Windows.Forms.PictureBox
        Me.PictureBox11 = New System.Windows.Forms.PictureBox
        Me.PictureBox12 = New System.Windows.Forms.PictureBox
        Me.PictureBox13 = New System.Windows.Forms.PictureBox
        Me.pnlRecievedRQ = New System.Windows.Forms.Panel
        Me.Label9 = New System.Windows.Forms.Label
        Me.txtPalletNumberRQ = New System.Windows.Forms.TextBox
        Me.btnPalletEnquiryRQ = New System.Windows.Forms.Button
        Me.btnRowQueryClose = New System.Windows.Forms.Button
        Me.grdRowQuery = New System.Windows.Forms.DataGrid
        Me.ImageList1 = New System.Windows.Forms.ImageList
        Me.DataGridTextBoxColumn1 = New System.Windows.Forms.DataGridTextBoxColumn
        Me.DataGridTextBoxColumn2 = New System.Windows.Forms.DataGridTextBoxColumn
        Me.DataGridTextBoxColumn3 = New System.Windows.Forms.DataGridTextBoxColumn
        Me.DataGridTextBoxColumn4 = New System.Windows.Forms.DataGridTextBoxColumn
        Me.Timer1 = New System.Windows.Forms.Timer
        Me.TabControl1.Controls.Add(Me.tabLocations)
        Me.TabControl1.Controls.Add(Me.tabMarshalling)
        Me.TabControl1.Controls.Add(Me.tabMessages)
        Me.TabControl1.Controls.Add(Me.tabLast10Transactions)
        Me.TabControl1.Controls.Add(Me.tabRowQuery)
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(402, 212)
        '
        'tabLocations
        '
        Me.tabLocations.Controls.Add(Me.lblLastQuality)
        Me.tabLocations.Controls.Add(Me.Label25)
        Me.tabLocations.Controls.Add(Me.lblLastAllocated)
        Me.tabLocations.Controls.Add(Me.Label28)
        Me.tabLocations.Controls.Add(Me.lblQuality)
        Me.tabLocations.Controls.Add(Me.Label26)
        Me.tabLocations.Controls.Add(Me.lblAllocated)
        Me.tabLocations.Controls.Add(Me.Label24)
        Me.tabLocations.Controls.Add(Me.Label21)
        Me.tabLocations.Controls.Add(Me.lblLastLOPriority)
        Me.tabLocations.Controls.Add(Me.Label23)
        Me.tabLocations.Controls.Add(Me.lblLastAttributes)
        Me.tabLocations.Controls.Add(Me.txtLastEventType)
        Me.tabLocations.Controls.Add(Me.txtLastHeight)
        Me.tabLocations.Controls.Add(Me.txtLastColumn)
        Me.tabLocations.Controls.Add(Me.txtLastRow)
        Me.tabLocations.Controls.Add(Me.txtlastRoom)
        Me.tabLocations.Controls.Add(Me.lblLastPallet)
        Me.tabLocations.Controls.Add(Me.Label14)
        Me.tabLocations.Controls.Add(Me.Label17)
        Me.tabLocations.Controls.Add(Me.Label18)
        Me.tabLocations.Controls.Add(Me.Label19)
        Me.tabLocations.Controls.Add(Me.Label20)
        Me.tabLocations.Controls.Add(Me.Label13)
        Me.tabLocations.Controls.Add(Me.Label10)
        Me.tabLocations.Controls.Add(Me.lblLOPriority)
        Me.tabLocations.Controls.Add(Me.Label8)
        Me.tabLocations.Controls.Add(Me.btnLocations)
        Me.tabLocations.Controls.Add(Me.lblPalletInfoL)
        Me.tabLocations.Controls.Add(Me.PictureBox4)
        Me.tabLocations.Controls.Add(Me.PictureBox3)
        Me.tabLocations.Controls.Add(Me.PictureBox2)
        Me.tabLocations.Controls.Add(Me.PictureBox1)
        Me.tabLocations.Controls.Add(Me.pnlRecievedL)
        Me.tabLocations.Controls.Add(Me.lblPalletNumber)
        Me.tabLocations.Controls.Add(Me.txtPalletNumberL)
        Me.tabLocations.Controls.Add(Me.Label1)
        Me.tabLocations.Controls.Add(Me.txtEventType)
        Me.tabLocations.Controls.Add(Me.Label5)
        Me.tabLocations.Controls.Add(Me.Label4)
        Me.tabLocations.Controls.Add(Me.Label3)
        Me.tabLocations.Controls.Add(Me.Label2)
        Me.tabLocations.Controls.Add(Me.txtHeight)
        Me.tabLocations.Controls.Add(Me.txtColumn)
        Me.tabLocations.Controls.Add(Me.txtRow)
        Me.tabLocations.Controls.Add(Me.txtRoom)
        Me.tabLocations.Controls.Add(Me.btnPalletEnquiryL)
        Me.tabLocations.Controls.Add(Me.txtErrorMessage)
        Me.tabLocations.Controls.Add(Me.Label7)
        Me.tabLocations.Location = New System.Drawing.Point(4, 4)
        Me.tabLocations.Size = New System.Drawing.Size(394, 186)
        Me.tabLocations.Text = "Locations"
        '
        'lblLastQuality
        '
        Me.lblLastQuality.Location = New System.Drawing.Point(280, 168)
        Me.lblLastQuality.Size = New System.Drawing.Size(24, 16)
        '
        'Label25
        '
        Me.Label25.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label25.Location = New System.Drawing.Point(232, 168)
        Me.Label25.Size = New System.Drawing.Size(48, 16)
        Me.Label25.Text = "Quality :"
        Me.Label25.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblLastAllocated
        '
        Me.lblLastAllocated.Location = New System.Drawing.Point(208, 168)
        Me.lblLastAllocated.Size = New System.Drawing.Size(16, 16)
        '
        'Label28
        '
        Me.Label28.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label28.Location = New System.Drawing.Point(90, 168)
        Me.Label28.Size = New System.Drawing.Size(110, 16)
        Me.Label28.Text = "Allocated Status :"
        Me.Label28.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblQuality
        '
        Me.lblQuality.Location = New System.Drawing.Point(288, 40)
        Me.lblQuality.Size = New System.Drawing.Size(24, 16)
        '
        'Label26
        '
        Me.Label26.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label26.Location = New System.Drawing.Point(232, 40)
        Me.Label26.Size = New System.Drawing.Size(48, 16)
        Me.Label26.Text = "Quality :"
        Me.Label26.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblAllocated
        '
        Me.lblAllocated.Location = New System.Drawing.Point(208, 40)
        Me.lblAllocated.Size = New System.Drawing.Size(16, 16)
        '
        'Label24
        '
        Me.Label24.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label24.Location = New System.Drawing.Point(90, 40)
        Me.Label24.Size = New System.Drawing.Size(110, 16)
        Me.Label24.Text = "Allocated Status :"
        Me.Label24.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label21
        '
        Me.Label21.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label21.Location = New System.Drawing.Point(4, 152)
        Me.Label21.Size = New System.Drawing.Size(66, 16)
        Me.Label21.Text = "Attributes :"
        '
        'lblLastLOPriority
        '
        Me.lblLastLOPriority.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblLastLOPriority.Location = New System.Drawing.Point(72, 168)
        Me.lblLastLOPriority.Size = New System.Drawing.Size(16, 16)
        '
        'Label23
        '
        Me.Label23.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label23.Location = New System.Drawing.Point(4, 168)
        Me.Label23.Size = New System.Drawing.Size(66, 16)
        Me.Label23.Text = "LO Priority: "
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblLastAttributes
        '
        Me.lblLastAttributes.Location = New System.Drawing.Point(80, 152)
        Me.lblLastAttributes.Size = New System.Drawing.Size(232, 16)
        '
        'txtLastEventType
        '
        Me.txtLastEventType.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.txtLastEventType.Location = New System.Drawing.Point(232, 136)
        Me.txtLastEventType.Size = New System.Drawing.Size(80, 16)
        '
        'txtLastHeight
        '
        Me.txtLastHeight.Location = New System.Drawing.Point(168, 136)
        Me.txtLastHeight.Size = New System.Drawing.Size(48, 16)
        '
        'txtLastColumn
        '
        Me.txtLastColumn.Location = New System.Drawing.Point(112, 136)
        Me.txtLastColumn.Size = New System.Drawing.Size(48, 16)
        '
        'txtLastRow
        '
        Me.txtLastRow.Location = New System.Drawing.Point(64, 136)
        Me.txtLastRow.Size = New System.Drawing.Size(48, 16)
        '
        'txtlastRoom
        '
        Me.txtlastRoom.Location = New System.Drawing.Point(8, 136)
        Me.txtlastRoom.Size = New System.Drawing.Size(48, 16)
        '
        'lblLastPallet
        '
        Me.lblLastPallet.Location = New System.Drawing.Point(104, 104)
        Me.lblLastPallet.Size = New System.Drawing.Size(96, 16)
        '
        'Label14
        '
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label14.Location = New System.Drawing.Point(232, 120)
        Me.Label14.Size = New System.Drawing.Size(80, 16)
        Me.Label14.Text = "Event Type:"
        '
        'Label17
        '
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label17.Location = New System.Drawing.Point(168, 120)
        Me.Label17.Size = New System.Drawing.Size(47, 16)
        Me.Label17.Text = "Height:"
        '
        'Label18
        '
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label18.Location = New System.Drawing.Point(112, 120)
        Me.Label18.Size = New System.Drawing.Size(47, 16)
        Me.Label18.Text = "Column:"
        '
        'Label19
        '
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label19.Location = New System.Drawing.Point(64, 120)
        Me.Label19.Size = New System.Drawing.Size(47, 16)
        Me.Label19.Text = "Row:"
        '
        'Label20
        '
        Me.Label20.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label20.Location = New System.Drawing.Point(8, 120)
        Me.Label20.Size = New System.Drawing.Size(55, 16)
        Me.Label20.Text = "Room:"
        '
        'Label13
        '
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label13.Location = New System.Drawing.Point(8, 104)
        Me.Label13.Size = New System.Drawing.Size(96, 16)
        Me.Label13.Text = "Last Transaction:"
        '
        'Label10
        '
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label10.Location = New System.Drawing.Point(4, 24)
        Me.Label10.Size = New System.Drawing.Size(66, 16)
        Me.Label10.Text = "Attributes :"
        '
        'lblLOPriority
        '
        Me.lblLOPriority.Location = New System.Drawing.Point(72, 40)
        Me.lblLOPriority.Size = New System.Drawing.Size(16, 16)
        '
        'Label8
        '
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label8.Location = New System.Drawing.Point(4, 40)
        Me.Label8.Size = New System.Drawing.Size(66, 16)
        Me.Label8.Text = "LO Priority: "
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'btnLocations
        '
        Me.btnLocations.Enabled = False
        Me.btnLocations.Location = New System.Drawing.Point(192, 2)
        Me.btnLocations.Size = New System.Drawing.Size(42, 20)
        Me.btnLocations.Text = "Loc"
        '
        'lblPalletInfoL
        '
        Me.lblPalletInfoL.Location = New System.Drawing.Point(80, 22)
        Me.lblPalletInfoL.Size = New System.Drawing.Size(232, 16)
        '
        'PictureBox4
        '
        Me.PictureBox4.Image = CType(resources.GetObject("PictureBox4.Image"), System.Drawing.Image)
        Me.PictureBox4.Location = New System.Drawing.Point(292, 2)
        Me.PictureBox4.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox4.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'PictureBox3
        '
        Me.PictureBox3.Image = CType(resources.GetObject("PictureBox3.Image"), System.Drawing.Image)
        Me.PictureBox3.Location = New System.Drawing.Point(276, 2)
        Me.PictureBox3.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(260, 2)
        Me.PictureBox2.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(244, 2)
        Me.PictureBox1.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'pnlRecievedL
        '
        Me.pnlRecievedL.Location = New System.Drawing.Point(117, 2)
        Me.pnlRecievedL.Size = New System.Drawing.Size(23, 20)
        '
        'lblPalletNumber
        '
        Me.lblPalletNumber.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblPalletNumber.Location = New System.Drawing.Point(7, 4)
        Me.lblPalletNumber.Size = New System.Drawing.Size(40, 16)
        Me.lblPalletNumber.Text = "Pallet:"
        '
        'txtPalletNumberL
        '
        Me.txtPalletNumberL.Location = New System.Drawing.Point(47, 2)
        Me.txtPalletNumberL.Size = New System.Drawing.Size(66, 20)
        Me.txtPalletNumberL.Text = ""
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label1.Location = New System.Drawing.Point(232, 56)
        Me.Label1.Size = New System.Drawing.Size(80, 16)
        Me.Label1.Text = "Event Type:"
        '
        'txtEventType
        '
        Me.txtEventType.Location = New System.Drawing.Point(232, 74)
        Me.txtEventType.Size = New System.Drawing.Size(80, 20)
        Me.txtEventType.Text = ""
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label5.Location = New System.Drawing.Point(176, 56)
        Me.Label5.Size = New System.Drawing.Size(47, 16)
        Me.Label5.Text = "Height:"
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label4.Location = New System.Drawing.Point(120, 56)
        Me.Label4.Size = New System.Drawing.Size(47, 16)
        Me.Label4.Text = "Column:"
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label3.Location = New System.Drawing.Point(64, 56)
        Me.Label3.Size = New System.Drawing.Size(47, 16)
        Me.Label3.Text = "Row:"
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label2.Location = New System.Drawing.Point(8, 56)
        Me.Label2.Size = New System.Drawing.Size(55, 16)
        Me.Label2.Text = "Room:"
        '
        'txtHeight
        '
        Me.txtHeight.Location = New System.Drawing.Point(176, 74)
        Me.txtHeight.Size = New System.Drawing.Size(48, 20)
        Me.txtHeight.Text = ""
        '
        'txtColumn
        '
        Me.txtColumn.Location = New System.Drawing.Point(120, 74)
        Me.txtColumn.Size = New System.Drawing.Size(48, 20)
        Me.txtColumn.Text = ""
        '
        'txtRow
        '
        Me.txtRow.Location = New System.Drawing.Point(64, 74)
        Me.txtRow.Size = New System.Drawing.Size(48, 20)
        Me.txtRow.Text = ""
        '
        'txtRoom
        '
        Me.txtRoom.Location = New System.Drawing.Point(8, 74)
        Me.txtRoom.Size = New System.Drawing.Size(48, 20)
        Me.txtRoom.Text = ""
        '
        'btnPalletEnquiryL
        '
        Me.btnPalletEnquiryL.Location = New System.Drawing.Point(144, 2)
        Me.btnPalletEnquiryL.Size = New System.Drawing.Size(42, 20)
        Me.btnPalletEnquiryL.Text = "Enq"
        '
        'txtErrorMessage
        '
        Me.txtErrorMessage.Location = New System.Drawing.Point(320, 144)
        Me.txtErrorMessage.Size = New System.Drawing.Size(16, 20)
        Me.txtErrorMessage.Text = ""
        Me.txtErrorMessage.Visible = False
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(312, 168)
        Me.Label7.Size = New System.Drawing.Size(40, 16)
        Me.Label7.Text = "Result:"
        Me.Label7.Visible = False
        '
        'tabMarshalling
        '
        Me.tabMarshalling.Controls.Add(Me.btnPalletEnquiryM)
        Me.tabMarshalling.Controls.Add(Me.lblPalletInfoM)
        Me.tabMarshalling.Controls.Add(Me.chkAutomaticPopulatingRooms)
        Me.tabMarshalling.Controls.Add(Me.Label16)
        Me.tabMarshalling.Controls.Add(Me.btnQueryRefresh)
        Me.tabMarshalling.Controls.Add(Me.grdRoomQuery)
        Me.tabMarshalling.Controls.Add(Me.cmbMarshalLocationType)
        Me.tabMarshalling.Controls.Add(Me.PictureBox6)
        Me.tabMarshalling.Controls.Add(Me.PictureBox7)
        Me.tabMarshalling.Controls.Add(Me.PictureBox8)
        Me.tabMarshalling.Controls.Add(Me.PictureBox9)
        Me.tabMarshalling.Controls.Add(Me.pnlRecievedM)
        Me.tabMarshalling.Controls.Add(Me.Label15)
        Me.tabMarshalling.Controls.Add(Me.txtPalletNumberM)
        Me.tabMarshalling.Location = New System.Drawing.Point(4, 4)
        Me.tabMarshalling.Size = New System.Drawing.Size(394, 186)
        Me.tabMarshalling.Text = "Marshalling"
        '
        'btnPalletEnquiryM
        '
        Me.btnPalletEnquiryM.Location = New System.Drawing.Point(142, 2)
        Me.btnPalletEnquiryM.Text = "Pal Enq"
        '
        'lblPalletInfoM
        '
        Me.lblPalletInfoM.Location = New System.Drawing.Point(8, 22)
        Me.lblPalletInfoM.Size = New System.Drawing.Size(304, 16)
        '
        'chkAutomaticPopulatingRooms
        '
        Me.chkAutomaticPopulatingRooms.Location = New System.Drawing.Point(184, 42)
        Me.chkAutomaticPopulatingRooms.Size = New System.Drawing.Size(52, 16)
        Me.chkAutomaticPopulatingRooms.Text = "Auto"
        '
        'Label16
        '
        Me.Label16.Location = New System.Drawing.Point(8, 42)
        Me.Label16.Size = New System.Drawing.Size(40, 16)
        Me.Label16.Text = "Room:"
        '
        'btnQueryRefresh
        '
        Me.btnQueryRefresh.Location = New System.Drawing.Point(240, 39)
        Me.btnQueryRefresh.Size = New System.Drawing.Size(72, 24)
        Me.btnQueryRefresh.Text = "Refresh"
        '
        'grdRoomQuery
        '
        Me.grdRoomQuery.Location = New System.Drawing.Point(8, 64)
        Me.grdRoomQuery.Size = New System.Drawing.Size(304, 120)
        Me.grdRoomQuery.Text = "DataGrid1"
        '
        'cmbMarshalLocationType
        '
        Me.cmbMarshalLocationType.Location = New System.Drawing.Point(48, 40)
        Me.cmbMarshalLocationType.Size = New System.Drawing.Size(128, 21)
        '
        'PictureBox6
        '
        Me.PictureBox6.Image = CType(resources.GetObject("PictureBox6.Image"), System.Drawing.Image)
        Me.PictureBox6.Location = New System.Drawing.Point(292, 2)
        Me.PictureBox6.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox6.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'PictureBox7
        '
        Me.PictureBox7.Image = CType(resources.GetObject("PictureBox7.Image"), System.Drawing.Image)
        Me.PictureBox7.Location = New System.Drawing.Point(276, 2)
        Me.PictureBox7.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox7.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'PictureBox8
        '
        Me.PictureBox8.Image = CType(resources.GetObject("PictureBox8.Image"), System.Drawing.Image)
        Me.PictureBox8.Location = New System.Drawing.Point(260, 2)
        Me.PictureBox8.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox8.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'PictureBox9
        '
        Me.PictureBox9.Image = CType(resources.GetObject("PictureBox9.Image"), System.Drawing.Image)
        Me.PictureBox9.Location = New System.Drawing.Point(244, 2)
        Me.PictureBox9.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox9.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'pnlRecievedM
        '
        Me.pnlRecievedM.Location = New System.Drawing.Point(115, 2)
        Me.pnlRecievedM.Size = New System.Drawing.Size(23, 20)
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(7, 3)
        Me.Label15.Size = New System.Drawing.Size(41, 16)
        Me.Label15.Text = "Pallet:"
        '
        'txtPalletNumberM
        '
        Me.txtPalletNumberM.Location = New System.Drawing.Point(48, 2)
        Me.txtPalletNumberM.Size = New System.Drawing.Size(64, 20)
        Me.txtPalletNumberM.Text = ""
        '
        'tabMessages
        '
        Me.tabMessages.Controls.Add(Me.btnRefreshMessages)
        Me.tabMessages.Controls.Add(Me.lblLastMessagePullTime)
        Me.tabMessages.Controls.Add(Me.lblLastMessageRequestTime)
        Me.tabMessages.Controls.Add(Me.Label12)
        Me.tabMessages.Controls.Add(Me.Label11)
        Me.tabMessages.Controls.Add(Me.lvwMessages)
        Me.tabMessages.Controls.Add(Me.btnMessageComplete)
        Me.tabMessages.Location = New System.Drawing.Point(4, 4)
        Me.tabMessages.Size = New System.Drawing.Size(394, 186)
        Me.tabMessages.Text = "Messages"
        '
        'btnRefreshMessages
        '
        Me.btnRefreshMessages.Location = New System.Drawing.Point(196, 160)
        Me.btnRefreshMessages.Size = New System.Drawing.Size(56, 24)
        Me.btnRefreshMessages.Text = "Refresh"
        '
        'lblLastMessagePullTime
        '
        Me.lblLastMessagePullTime.Location = New System.Drawing.Point(82, 173)
        Me.lblLastMessagePullTime.Size = New System.Drawing.Size(112, 16)
        '
        'lblLastMessageRequestTime
        '
        Me.lblLastMessageRequestTime.Location = New System.Drawing.Point(82, 155)
        Me.lblLastMessageRequestTime.Size = New System.Drawing.Size(112, 16)
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(6, 173)
        Me.Label12.Size = New System.Drawing.Size(80, 16)
        Me.Label12.Text = "Last Pull:"
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(6, 154)
        Me.Label11.Size = New System.Drawing.Size(80, 16)
        Me.Label11.Text = "Last Request:"
        '
        'lvwMessages
        '
        Me.lvwMessages.Location = New System.Drawing.Point(8, 8)
        Me.lvwMessages.Size = New System.Drawing.Size(304, 144)
        '
        'btnMessageComplete
        '
        Me.btnMessageComplete.Location = New System.Drawing.Point(256, 160)
        Me.btnMessageComplete.Size = New System.Drawing.Size(56, 24)
        Me.btnMessageComplete.Text = "Ack"
        '
        'tabLast10Transactions
        '
        Me.tabLast10Transactions.Controls.Add(Me.datLastTransactions)
        Me.tabLast10Transactions.Location = New System.Drawing.Point(4, 4)
        Me.tabLast10Transactions.Size = New System.Drawing.Size(394, 186)
        Me.tabLast10Transactions.Text = "Last Ten Transactions"
        '
        'datLastTransactions
        '
        Me.datLastTransactions.Location = New System.Drawing.Point(5, 8)
        Me.datLastTransactions.Size = New System.Drawing.Size(304, 176)
        '
        'tabRowQuery
        '
        Me.tabRowQuery.Controls.Add(Me.Label6)
        Me.tabRowQuery.Controls.Add(Me.btnRowQryRefresh)
        Me.tabRowQuery.Controls.Add(Me.lblRowQryRow)
        Me.tabRowQuery.Controls.Add(Me.lblPalletInfoRQ)
        Me.tabRowQuery.Controls.Add(Me.PictureBox10)
        Me.tabRowQuery.Controls.Add(Me.PictureBox11)
        Me.tabRowQuery.Controls.Add(Me.PictureBox12)
        Me.tabRowQuery.Controls.Add(Me.PictureBox13)
        Me.tabRowQuery.Controls.Add(Me.pnlRecievedRQ)
        Me.tabRowQuery.Controls.Add(Me.Label9)
        Me.tabRowQuery.Controls.Add(Me.txtPalletNumberRQ)
        Me.tabRowQuery.Controls.Add(Me.btnPalletEnquiryRQ)
        Me.tabRowQuery.Controls.Add(Me.btnRowQueryClose)
        Me.tabRowQuery.Controls.Add(Me.grdRowQuery)
        Me.tabRowQuery.Location = New System.Drawing.Point(4, 4)
        Me.tabRowQuery.Size = New System.Drawing.Size(394, 186)
        Me.tabRowQuery.Text = "Row Query"
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Label6.Location = New System.Drawing.Point(8, 162)
        Me.Label6.Size = New System.Drawing.Size(47, 16)
        Me.Label6.Text = "Row:"
        '
        'btnRowQryRefresh
        '
        Me.btnRowQryRefresh.Location = New System.Drawing.Point(144, 160)
        Me.btnRowQryRefresh.Size = New System.Drawing.Size(80, 24)
        Me.btnRowQryRefresh.Text = "Refresh"
        '
        'lblRowQryRow
        '
        Me.lblRowQryRow.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold)
        Me.lblRowQryRow.Location = New System.Drawing.Point(56, 162)
        Me.lblRowQryRow.Size = New System.Drawing.Size(80, 16)
        Me.lblRowQryRow.Text = "Row"
        '
        'lblPalletInfoRQ
        '
        Me.lblPalletInfoRQ.Location = New System.Drawing.Point(8, 22)
        Me.lblPalletInfoRQ.Size = New System.Drawing.Size(304, 16)
        '
        'PictureBox10
        '
        Me.PictureBox10.Image = CType(resources.GetObject("PictureBox10.Image"), System.Drawing.Image)
        Me.PictureBox10.Location = New System.Drawing.Point(292, 2)
        Me.PictureBox10.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox10.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'PictureBox11
        '
        Me.PictureBox11.Image = CType(resources.GetObject("PictureBox11.Image"), System.Drawing.Image)
        Me.PictureBox11.Location = New System.Drawing.Point(276, 2)
        Me.PictureBox11.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox11.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'PictureBox12
        '
        Me.PictureBox12.Image = CType(resources.GetObject("PictureBox12.Image"), System.Drawing.Image)
        Me.PictureBox12.Location = New System.Drawing.Point(260, 2)
        Me.PictureBox12.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox12.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'PictureBox13
        '
        Me.PictureBox13.Image = CType(resources.GetObject("PictureBox13.Image"), System.Drawing.Image)
        Me.PictureBox13.Location = New System.Drawing.Point(244, 2)
        Me.PictureBox13.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox13.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'pnlRecievedRQ
        '
        Me.pnlRecievedRQ.Location = New System.Drawing.Point(115, 2)
        Me.pnlRecievedRQ.Size = New System.Drawing.Size(23, 20)
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(7, 3)
        Me.Label9.Size = New System.Drawing.Size(40, 16)
        Me.Label9.Text = "Pallet:"
        '
        'txtPalletNumberRQ
        '
        Me.txtPalletNumberRQ.Location = New System.Drawing.Point(48, 2)
        Me.txtPalletNumberRQ.Size = New System.Drawing.Size(64, 20)
        Me.txtPalletNumberRQ.Text = ""
        '
        'btnPalletEnquiryRQ
        '
        Me.btnPalletEnquiryRQ.Location = New System.Drawing.Point(142, 2)
        Me.btnPalletEnquiryRQ.Text = "Pal Enq"
        '
        'btnRowQueryClose
        '
        Me.btnRowQueryClose.Location = New System.Drawing.Point(232, 160)
        Me.btnRowQueryClose.Size = New System.Drawing.Size(80, 24)
        Me.btnRowQueryClose.Text = "Close"
        '
        'grdRowQuery
        '
        Me.grdRowQuery.Location = New System.Drawing.Point(8, 40)
        Me.grdRowQuery.Size = New System.Drawing.Size(304, 112)
        '
        'ImageList1
        '
        Me.ImageList1.Images.Add(CType(resources.GetObject("resource"), System.Drawing.Image))
        Me.ImageList1.Images.Add(CType(resources.GetObject("resource1"), System.Drawing.Image))
        Me.ImageList1.Images.Add(CType(resources.GetObject("resource2"), System.Drawing.Image))
        Me.ImageList1.Images.Add(CType(resources.GetObject("resource3"), System.Drawing.Image))
        Me.ImageList1.Images.Add(CType(resources.GetObject("resource4"), System.Drawing.Image))
        Me.ImageList1.Images.Add(CType(resources.GetObject("resource5"), System.Drawing.Image))
        Me.ImageList1.Images.Add(CType(resources.GetObject("resource6"), System.Drawing.Image))
        Me.ImageList1.Images.Add(CType(resources.GetObject("resource7"), System.Drawing.Image))
        Me.ImageList1.Images.Add(CType(resources.GetObject("resource8"), System.Drawing.Image))
        Me.ImageList1.Images.Add(CType(resources.GetObject("resource9"), System.Drawing.Image))
        Me.ImageList1.Images.Add(CType(resources.GetObject("resource10"), System.Drawing.Image))
        Me.ImageList1.ImageSize = New System.Drawing.Size(16, 16)
        '
        'DataGridTextBoxColumn1
        '
        Me.DataGridTextBoxColumn1.HeaderText = "Row"
        Me.DataGridTextBoxColumn1.MappingName = "row"
        Me.DataGridTextBoxColumn1.NullText = "(null)"
        Me.DataGridTextBoxColumn1.Width = 30
        '
        'DataGridTextBoxColumn2
        '
        Me.DataGridTextBoxColumn2.HeaderText = "Order"
        Me.DataGridTextBoxColumn2.MappingName = "order"
        Me.DataGridTextBoxColumn2.NullText = "(null)"
        Me.DataGridTextBoxColumn2.Width = 40
        '
        'DataGridTextBoxColumn3
        '
        Me.DataGridTextBoxColumn3.HeaderText = "Vessel"
        Me.DataGridTextBoxColumn3.MappingName = "vessel"
        Me.DataGridTextBoxColumn3.NullText = "(null)"
        Me.DataGridTextBoxColumn3.Width = 100
        '
        'DataGridTextBoxColumn4
        '
        Me.DataGridTextBoxColumn4.HeaderText = "Qty"
        Me.DataGridTextBoxColumn4.MappingName = "qty"
        Me.DataGridTextBoxColumn4.NullText = "(null)"
        Me.DataGridTextBoxColumn4.Width = 20
        '
        'Timer1
        '
        Me.Timer1.Interval = 10000
        '
        'RFIDLocations
        '
        Me.ClientSize = New System.Drawing.Size(402, 215)
        Me.Controls.Add(Me.TabControl1)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Text = "RFID Locations"

    End Sub

#End Region

End Class

Partial Class TemperatureRecording
    Inherits System.Windows.Forms.Form

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents btnBack As System.Windows.Forms.Button
    Friend WithEvents lblISODay As System.Windows.Forms.Label
    Friend WithEvents lblISOWeek As System.Windows.Forms.Label
    Friend WithEvents lblBatchedByRoom As System.Windows.Forms.Label
    Friend WithEvents txtExternal As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents DataGridTextBoxColumn2 As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents lblPalletCount As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txtInternal As System.Windows.Forms.TextBox
    Friend WithEvents btnNext As System.Windows.Forms.Button
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents DataGridTextBoxColumn1 As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents pnl As OpenNETCF.Windows.Forms.GroupBox
    Friend WithEvents mnuMenu As System.Windows.Forms.MainMenu
    Friend WithEvents Panel3 As OpenNETCF.Windows.Forms.GroupBox
    Friend WithEvents btnRemoveAir As System.Windows.Forms.Button
    Friend WithEvents btnSend As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents grdAirTemp As System.Windows.Forms.DataGrid
    Friend WithEvents txtRow As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents btnAddAirTemp As System.Windows.Forms.Button
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents grdPallets As System.Windows.Forms.DataGrid
    Friend WithEvents cmbRoom As System.Windows.Forms.ComboBox
    Friend WithEvents txtHeight As System.Windows.Forms.TextBox
    Friend WithEvents txtColumn As System.Windows.Forms.TextBox
    Friend WithEvents txtComment As System.Windows.Forms.TextBox
    Friend WithEvents txtAirTemp As System.Windows.Forms.TextBox
    Friend WithEvents tabPallets As System.Windows.Forms.TabPage
    Friend WithEvents txtPalletNumber As System.Windows.Forms.TextBox
    Friend WithEvents tabRoom As System.Windows.Forms.TabPage
    Friend WithEvents tab As System.Windows.Forms.TabControl

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.tab = New System.Windows.Forms.TabControl
        Me.tabRoom = New System.Windows.Forms.TabPage
        Me.lblBatchedByRoom = New System.Windows.Forms.Label
        Me.lblISODay = New System.Windows.Forms.Label
        Me.lblISOWeek = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.txtComment = New System.Windows.Forms.TextBox
        Me.btnRemoveAir = New System.Windows.Forms.Button
        Me.Label12 = New System.Windows.Forms.Label
        Me.grdAirTemp = New System.Windows.Forms.DataGrid
        Me.btnAddAirTemp = New System.Windows.Forms.Button
        Me.txtAirTemp = New System.Windows.Forms.TextBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.cmbRoom = New System.Windows.Forms.ComboBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.btnClose = New System.Windows.Forms.Button
        Me.btnNext = New System.Windows.Forms.Button
        Me.tabPallets = New System.Windows.Forms.TabPage
        Me.lblPalletCount = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.Button1 = New System.Windows.Forms.Button
        Me.pnl = New OpenNETCF.Windows.Forms.GroupBox
        Me.txtInternal = New System.Windows.Forms.TextBox
        Me.txtExternal = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.Panel3 = New OpenNETCF.Windows.Forms.GroupBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtHeight = New System.Windows.Forms.TextBox
        Me.txtColumn = New System.Windows.Forms.TextBox
        Me.txtRow = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.grdPallets = New System.Windows.Forms.DataGrid
        Me.Label7 = New System.Windows.Forms.Label
        Me.btnSend = New System.Windows.Forms.Button
        Me.btnBack = New System.Windows.Forms.Button
        Me.txtPalletNumber = New System.Windows.Forms.TextBox
        Me.DataGridTextBoxColumn1 = New System.Windows.Forms.DataGridTextBoxColumn
        Me.DataGridTextBoxColumn2 = New System.Windows.Forms.DataGridTextBoxColumn
        Me.mnuMenu = New System.Windows.Forms.MainMenu
        '
        'tab
        '
        Me.tab.Controls.Add(Me.tabRoom)
        Me.tab.Controls.Add(Me.tabPallets)
        Me.tab.SelectedIndex = 0
        Me.tab.Size = New System.Drawing.Size(240, 296)
        '
        'tabRoom
        '
        Me.tabRoom.Controls.Add(Me.lblBatchedByRoom)
        Me.tabRoom.Controls.Add(Me.lblISODay)
        Me.tabRoom.Controls.Add(Me.lblISOWeek)
        Me.tabRoom.Controls.Add(Me.Label8)
        Me.tabRoom.Controls.Add(Me.Label3)
        Me.tabRoom.Controls.Add(Me.Label9)
        Me.tabRoom.Controls.Add(Me.txtComment)
        Me.tabRoom.Controls.Add(Me.btnRemoveAir)
        Me.tabRoom.Controls.Add(Me.Label12)
        Me.tabRoom.Controls.Add(Me.grdAirTemp)
        Me.tabRoom.Controls.Add(Me.btnAddAirTemp)
        Me.tabRoom.Controls.Add(Me.txtAirTemp)
        Me.tabRoom.Controls.Add(Me.Label11)
        Me.tabRoom.Controls.Add(Me.cmbRoom)
        Me.tabRoom.Controls.Add(Me.Label10)
        Me.tabRoom.Controls.Add(Me.btnClose)
        Me.tabRoom.Controls.Add(Me.btnNext)
        Me.tabRoom.Location = New System.Drawing.Point(4, 4)
        Me.tabRoom.Size = New System.Drawing.Size(232, 270)
        Me.tabRoom.Text = "Room"
        '
        'lblBatchedByRoom
        '
        Me.lblBatchedByRoom.Location = New System.Drawing.Point(208, 8)
        Me.lblBatchedByRoom.Size = New System.Drawing.Size(16, 16)
        '
        'lblISODay
        '
        Me.lblISODay.Location = New System.Drawing.Point(112, 48)
        Me.lblISODay.Size = New System.Drawing.Size(88, 16)
        '
        'lblISOWeek
        '
        Me.lblISOWeek.Location = New System.Drawing.Point(112, 32)
        Me.lblISOWeek.Size = New System.Drawing.Size(88, 16)
        '
        'Label8
        '
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label8.Location = New System.Drawing.Point(8, 48)
        Me.Label8.Size = New System.Drawing.Size(64, 16)
        Me.Label8.Text = "ISO Day :"
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label3.Location = New System.Drawing.Point(8, 32)
        Me.Label3.Size = New System.Drawing.Size(64, 16)
        Me.Label3.Text = "ISO Week :"
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(8, 184)
        Me.Label9.Size = New System.Drawing.Size(88, 16)
        Me.Label9.Text = "Comment :"
        '
        'txtComment
        '
        Me.txtComment.Location = New System.Drawing.Point(8, 200)
        Me.txtComment.Multiline = True
        Me.txtComment.Size = New System.Drawing.Size(224, 32)
        Me.txtComment.Text = ""
        '
        'btnRemoveAir
        '
        Me.btnRemoveAir.Location = New System.Drawing.Point(160, 168)
        Me.btnRemoveAir.Size = New System.Drawing.Size(72, 24)
        Me.btnRemoveAir.Text = "Remove"
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(134, 64)
        Me.Label12.Size = New System.Drawing.Size(24, 16)
        Me.Label12.Text = "°C"
        '
        'grdAirTemp
        '
        Me.grdAirTemp.Location = New System.Drawing.Point(8, 90)
        Me.grdAirTemp.Size = New System.Drawing.Size(224, 70)
        '
        'btnAddAirTemp
        '
        Me.btnAddAirTemp.Location = New System.Drawing.Point(160, 64)
        Me.btnAddAirTemp.Size = New System.Drawing.Size(72, 24)
        Me.btnAddAirTemp.Text = "Add"
        '
        'txtAirTemp
        '
        Me.txtAirTemp.Location = New System.Drawing.Point(108, 64)
        Me.txtAirTemp.Size = New System.Drawing.Size(24, 20)
        Me.txtAirTemp.Text = ""
        '
        'Label11
        '
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label11.Location = New System.Drawing.Point(8, 64)
        Me.Label11.Size = New System.Drawing.Size(104, 16)
        Me.Label11.Text = "Air Temperature"
        '
        'cmbRoom
        '
        Me.cmbRoom.Location = New System.Drawing.Point(56, 4)
        Me.cmbRoom.Size = New System.Drawing.Size(144, 21)
        '
        'Label10
        '
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label10.Location = New System.Drawing.Point(8, 8)
        Me.Label10.Size = New System.Drawing.Size(48, 16)
        Me.Label10.Text = "Room :"
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(8, 240)
        Me.btnClose.Size = New System.Drawing.Size(104, 24)
        Me.btnClose.Text = "Close"
        '
        'btnNext
        '
        Me.btnNext.Location = New System.Drawing.Point(128, 240)
        Me.btnNext.Size = New System.Drawing.Size(104, 24)
        Me.btnNext.Text = "Next"
        '
        'tabPallets
        '
        Me.tabPallets.Controls.Add(Me.lblPalletCount)
        Me.tabPallets.Controls.Add(Me.Label15)
        Me.tabPallets.Controls.Add(Me.Button1)
        Me.tabPallets.Controls.Add(Me.pnl)
        Me.tabPallets.Controls.Add(Me.Panel3)
        Me.tabPallets.Controls.Add(Me.grdPallets)
        Me.tabPallets.Controls.Add(Me.Label7)
        Me.tabPallets.Controls.Add(Me.btnSend)
        Me.tabPallets.Controls.Add(Me.btnBack)
        Me.tabPallets.Controls.Add(Me.txtPalletNumber)
        Me.tabPallets.Location = New System.Drawing.Point(4, 4)
        Me.tabPallets.Size = New System.Drawing.Size(232, 270)
        Me.tabPallets.Text = "Pallets"
        '
        'lblPalletCount
        '
        Me.lblPalletCount.Location = New System.Drawing.Point(88, 208)
        Me.lblPalletCount.Size = New System.Drawing.Size(40, 16)
        '
        'Label15
        '
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label15.Location = New System.Drawing.Point(8, 208)
        Me.Label15.Size = New System.Drawing.Size(80, 16)
        Me.Label15.Text = "Pallet Count :"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(152, 206)
        Me.Button1.Size = New System.Drawing.Size(80, 24)
        Me.Button1.Text = "Remove"
        '
        'pnl
        '
        Me.pnl.Controls.Add(Me.txtInternal)
        Me.pnl.Controls.Add(Me.txtExternal)
        Me.pnl.Controls.Add(Me.Label4)
        Me.pnl.Controls.Add(Me.Label1)
        Me.pnl.Controls.Add(Me.Label14)
        Me.pnl.Controls.Add(Me.Label13)
        Me.pnl.Location = New System.Drawing.Point(8, 52)
        Me.pnl.Size = New System.Drawing.Size(224, 44)
        Me.pnl.Text = "Temperatures"
        '
        'txtInternal
        '
        Me.txtInternal.Location = New System.Drawing.Point(64, 16)
        Me.txtInternal.Size = New System.Drawing.Size(28, 21)
        Me.txtInternal.Text = ""
        '
        'txtExternal
        '
        Me.txtExternal.Location = New System.Drawing.Point(176, 16)
        Me.txtExternal.Size = New System.Drawing.Size(28, 21)
        Me.txtExternal.Text = ""
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label4.Location = New System.Drawing.Point(8, 16)
        Me.Label4.Size = New System.Drawing.Size(64, 16)
        Me.Label4.Text = "Internal :"
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label1.Location = New System.Drawing.Point(120, 16)
        Me.Label1.Size = New System.Drawing.Size(64, 16)
        Me.Label1.Text = "External :"
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(204, 16)
        Me.Label14.Size = New System.Drawing.Size(18, 16)
        Me.Label14.Text = "°C"
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(92, 16)
        Me.Label13.Size = New System.Drawing.Size(18, 16)
        Me.Label13.Text = "°C"
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.Label2)
        Me.Panel3.Controls.Add(Me.txtHeight)
        Me.Panel3.Controls.Add(Me.txtColumn)
        Me.Panel3.Controls.Add(Me.txtRow)
        Me.Panel3.Controls.Add(Me.Label6)
        Me.Panel3.Controls.Add(Me.Label5)
        Me.Panel3.Location = New System.Drawing.Point(8, 2)
        Me.Panel3.Size = New System.Drawing.Size(224, 46)
        Me.Panel3.Text = "Locations"
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label2.Location = New System.Drawing.Point(8, 16)
        Me.Label2.Size = New System.Drawing.Size(40, 20)
        Me.Label2.Text = "Row :"
        '
        'txtHeight
        '
        Me.txtHeight.Location = New System.Drawing.Point(200, 16)
        Me.txtHeight.Size = New System.Drawing.Size(16, 21)
        Me.txtHeight.Text = ""
        '
        'txtColumn
        '
        Me.txtColumn.Location = New System.Drawing.Point(128, 16)
        Me.txtColumn.Size = New System.Drawing.Size(32, 21)
        Me.txtColumn.Text = ""
        '
        'txtRow
        '
        Me.txtRow.Location = New System.Drawing.Point(48, 16)
        Me.txtRow.Size = New System.Drawing.Size(40, 21)
        Me.txtRow.Text = ""
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label6.Location = New System.Drawing.Point(168, 16)
        Me.Label6.Size = New System.Drawing.Size(32, 20)
        Me.Label6.Text = "Hei :"
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label5.Location = New System.Drawing.Point(96, 16)
        Me.Label5.Size = New System.Drawing.Size(32, 20)
        Me.Label5.Text = "Col:"
        '
        'grdPallets
        '
        Me.grdPallets.Location = New System.Drawing.Point(8, 128)
        Me.grdPallets.Size = New System.Drawing.Size(224, 72)
        Me.grdPallets.Text = "DataGrid1"
        '
        'Label7
        '
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label7.Location = New System.Drawing.Point(8, 104)
        Me.Label7.Size = New System.Drawing.Size(48, 16)
        Me.Label7.Text = "Pallet :"
        '
        'btnSend
        '
        Me.btnSend.Location = New System.Drawing.Point(128, 240)
        Me.btnSend.Size = New System.Drawing.Size(104, 24)
        Me.btnSend.Text = "Send All"
        '
        'btnBack
        '
        Me.btnBack.Location = New System.Drawing.Point(8, 240)
        Me.btnBack.Size = New System.Drawing.Size(104, 24)
        Me.btnBack.Text = "Back"
        '
        'txtPalletNumber
        '
        Me.txtPalletNumber.Location = New System.Drawing.Point(56, 102)
        Me.txtPalletNumber.Size = New System.Drawing.Size(176, 20)
        Me.txtPalletNumber.Text = ""
        '
        'DataGridTextBoxColumn1
        '
        Me.DataGridTextBoxColumn1.HeaderText = "Sample #"
        Me.DataGridTextBoxColumn1.NullText = "(null)"
        '
        'DataGridTextBoxColumn2
        '
        Me.DataGridTextBoxColumn2.HeaderText = "Temperature"
        Me.DataGridTextBoxColumn2.NullText = "(null)"
        '
        'TemperatureRecording
        '
        Me.ClientSize = New System.Drawing.Size(240, 351)
        Me.ControlBox = False
        Me.Controls.Add(Me.tab)
        Me.MaximizeBox = False
        Me.Menu = Me.mnuMenu
        Me.MinimizeBox = False
        Me.Text = "Temperature Recording"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized

    End Sub

End Class

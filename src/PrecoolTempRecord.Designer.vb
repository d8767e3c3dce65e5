<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class PrecoolTempRecord
    Inherits System.Windows.Forms.Form

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents DataGridTextBoxColumn7 As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents DataGridTextBoxColumn8 As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents cmbRoom As System.Windows.Forms.ComboBox
    Friend WithEvents btnClose2 As System.Windows.Forms.Button
    Friend WithEvents btnSendStartRecords As System.Windows.Forms.Button
    Friend WithEvents tabPreCoolSelect As System.Windows.Forms.TabPage
    Friend WithEvents txtComment As System.Windows.Forms.TextBox
    Friend WithEvents DataGridTextBoxColumn6 As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents tabFinish As System.Windows.Forms.TabPage
    Friend WithEvents lblIsoDate As System.Windows.Forms.Label
    Friend WithEvents lblPackType1 As System.Windows.Forms.Label
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents btnStartAdd As System.Windows.Forms.Button
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents txtStartPallet As System.Windows.Forms.TextBox
    Friend WithEvents prgStart As OpenNETCF.Windows.Forms.ProgressBarEx
    Friend WithEvents txtStartTemp As System.Windows.Forms.TextBox
    Friend WithEvents grdStart As System.Windows.Forms.DataGrid
    Friend WithEvents txtExpectedQuantity As System.Windows.Forms.TextBox
    Friend WithEvents btnClose3 As System.Windows.Forms.Button
    Friend WithEvents btnSend3 As System.Windows.Forms.Button
    Friend WithEvents grdFinish As System.Windows.Forms.DataGrid
    Friend WithEvents DataGridTextBoxColumn4 As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents txtFinishPallet As System.Windows.Forms.TextBox
    Friend WithEvents prgFinish As OpenNETCF.Windows.Forms.ProgressBarEx
    Friend WithEvents btnAddFinishSample As System.Windows.Forms.Button
    Friend WithEvents radFront As System.Windows.Forms.RadioButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents radMiddle As System.Windows.Forms.RadioButton
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents radBack As System.Windows.Forms.RadioButton
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents radNone As System.Windows.Forms.RadioButton
    Friend WithEvents txtFinishTempOuter As System.Windows.Forms.TextBox
    Friend WithEvents DataGridTextBoxColumn5 As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents lblPackType As System.Windows.Forms.Label
    Friend WithEvents DataGridTableStyle2 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents txtFinishTempInner As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents btnResetRoom As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents txtPressureReading As System.Windows.Forms.TextBox
    Friend WithEvents lblSize As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents lblMaturity As System.Windows.Forms.Label
    Friend WithEvents lblVariety As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents btnNext1 As System.Windows.Forms.Button
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents tabStart As System.Windows.Forms.TabPage
    Friend WithEvents DataGridTableStyle1 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTextBoxColumn1 As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents DataGridTextBoxColumn2 As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents DataGridTextBoxColumn3 As System.Windows.Forms.DataGridTextBoxColumn
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.tabPreCoolSelect = New System.Windows.Forms.TabPage
        Me.Label13 = New System.Windows.Forms.Label
        Me.btnResetRoom = New System.Windows.Forms.Button
        Me.txtPressureReading = New System.Windows.Forms.TextBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtComment = New System.Windows.Forms.TextBox
        Me.txtExpectedQuantity = New System.Windows.Forms.TextBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.cmbRoom = New System.Windows.Forms.ComboBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.btnClose = New System.Windows.Forms.Button
        Me.btnNext1 = New System.Windows.Forms.Button
        Me.tabStart = New System.Windows.Forms.TabPage
        Me.radNone = New System.Windows.Forms.RadioButton
        Me.radBack = New System.Windows.Forms.RadioButton
        Me.radMiddle = New System.Windows.Forms.RadioButton
        Me.radFront = New System.Windows.Forms.RadioButton
        Me.txtStartTemp = New System.Windows.Forms.TextBox
        Me.btnStartAdd = New System.Windows.Forms.Button
        Me.Label8 = New System.Windows.Forms.Label
        Me.lblVariety = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.lblSize = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.lblPackType = New System.Windows.Forms.Label
        Me.lblPackType1 = New System.Windows.Forms.Label
        Me.lblIsoDate = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.prgStart = New OpenNETCF.Windows.Forms.ProgressBarEx
        Me.btnSendStartRecords = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtStartPallet = New System.Windows.Forms.TextBox
        Me.grdStart = New System.Windows.Forms.DataGrid
        Me.DataGridTableStyle1 = New System.Windows.Forms.DataGridTableStyle
        Me.DataGridTextBoxColumn1 = New System.Windows.Forms.DataGridTextBoxColumn
        Me.DataGridTextBoxColumn2 = New System.Windows.Forms.DataGridTextBoxColumn
        Me.DataGridTextBoxColumn6 = New System.Windows.Forms.DataGridTextBoxColumn
        Me.btnClose2 = New System.Windows.Forms.Button
        Me.tabFinish = New System.Windows.Forms.TabPage
        Me.Label6 = New System.Windows.Forms.Label
        Me.txtFinishTempInner = New System.Windows.Forms.TextBox
        Me.btnAddFinishSample = New System.Windows.Forms.Button
        Me.prgFinish = New OpenNETCF.Windows.Forms.ProgressBarEx
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.txtFinishTempOuter = New System.Windows.Forms.TextBox
        Me.txtFinishPallet = New System.Windows.Forms.TextBox
        Me.grdFinish = New System.Windows.Forms.DataGrid
        Me.DataGridTableStyle2 = New System.Windows.Forms.DataGridTableStyle
        Me.DataGridTextBoxColumn3 = New System.Windows.Forms.DataGridTextBoxColumn
        Me.DataGridTextBoxColumn4 = New System.Windows.Forms.DataGridTextBoxColumn
        Me.DataGridTextBoxColumn5 = New System.Windows.Forms.DataGridTextBoxColumn
        Me.DataGridTextBoxColumn7 = New System.Windows.Forms.DataGridTextBoxColumn
        Me.DataGridTextBoxColumn8 = New System.Windows.Forms.DataGridTextBoxColumn
        Me.btnClose3 = New System.Windows.Forms.Button
        Me.btnSend3 = New System.Windows.Forms.Button
        Me.MainMenu1 = New System.Windows.Forms.MainMenu
        Me.lblMaturity = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.tabPreCoolSelect)
        Me.TabControl1.Controls.Add(Me.tabStart)
        Me.TabControl1.Controls.Add(Me.tabFinish)
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(240, 344)
        '
        'tabPreCoolSelect
        '
        Me.tabPreCoolSelect.Controls.Add(Me.Label13)
        Me.tabPreCoolSelect.Controls.Add(Me.btnResetRoom)
        Me.tabPreCoolSelect.Controls.Add(Me.txtPressureReading)
        Me.tabPreCoolSelect.Controls.Add(Me.Label12)
        Me.tabPreCoolSelect.Controls.Add(Me.Label3)
        Me.tabPreCoolSelect.Controls.Add(Me.txtComment)
        Me.tabPreCoolSelect.Controls.Add(Me.txtExpectedQuantity)
        Me.tabPreCoolSelect.Controls.Add(Me.Label11)
        Me.tabPreCoolSelect.Controls.Add(Me.cmbRoom)
        Me.tabPreCoolSelect.Controls.Add(Me.Label10)
        Me.tabPreCoolSelect.Controls.Add(Me.btnClose)
        Me.tabPreCoolSelect.Controls.Add(Me.btnNext1)
        Me.tabPreCoolSelect.Location = New System.Drawing.Point(4, 4)
        Me.tabPreCoolSelect.Size = New System.Drawing.Size(232, 318)
        Me.tabPreCoolSelect.Text = "PreCool"
        '
        'Label13
        '
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label13.Location = New System.Drawing.Point(184, 83)
        Me.Label13.Size = New System.Drawing.Size(30, 16)
        Me.Label13.Text = "Pa"
        '
        'btnResetRoom
        '
        Me.btnResetRoom.Location = New System.Drawing.Point(144, 21)
        Me.btnResetRoom.Size = New System.Drawing.Size(88, 24)
        Me.btnResetRoom.Text = "Reset Room"
        '
        'txtPressureReading
        '
        Me.txtPressureReading.Location = New System.Drawing.Point(144, 80)
        Me.txtPressureReading.Size = New System.Drawing.Size(36, 20)
        Me.txtPressureReading.Text = ""
        '
        'Label12
        '
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label12.Location = New System.Drawing.Point(8, 82)
        Me.Label12.Size = New System.Drawing.Size(132, 16)
        Me.Label12.Text = "Pressure Reading :"
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label3.Location = New System.Drawing.Point(8, 112)
        Me.Label3.Size = New System.Drawing.Size(184, 16)
        Me.Label3.Text = "Pre Cooler Sample Information :"
        '
        'txtComment
        '
        Me.txtComment.Location = New System.Drawing.Point(8, 128)
        Me.txtComment.Multiline = True
        Me.txtComment.Size = New System.Drawing.Size(224, 96)
        Me.txtComment.Text = ""
        '
        'txtExpectedQuantity
        '
        Me.txtExpectedQuantity.Location = New System.Drawing.Point(144, 52)
        Me.txtExpectedQuantity.Size = New System.Drawing.Size(36, 20)
        Me.txtExpectedQuantity.Text = ""
        '
        'Label11
        '
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label11.Location = New System.Drawing.Point(8, 56)
        Me.Label11.Size = New System.Drawing.Size(132, 16)
        Me.Label11.Text = "Expected Quantity :"
        '
        'cmbRoom
        '
        Me.cmbRoom.Location = New System.Drawing.Point(8, 24)
        Me.cmbRoom.Size = New System.Drawing.Size(128, 21)
        '
        'Label10
        '
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label10.Location = New System.Drawing.Point(8, 8)
        Me.Label10.Size = New System.Drawing.Size(96, 16)
        Me.Label10.Text = "Pre Cooler :"
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(8, 232)
        Me.btnClose.Size = New System.Drawing.Size(104, 24)
        Me.btnClose.Text = "Close"
        '
        'btnNext1
        '
        Me.btnNext1.Location = New System.Drawing.Point(128, 232)
        Me.btnNext1.Size = New System.Drawing.Size(104, 24)
        Me.btnNext1.Text = "Next"
        '
        'tabStart
        '
        Me.tabStart.Controls.Add(Me.lblMaturity)
        Me.tabStart.Controls.Add(Me.Label15)
        Me.tabStart.Controls.Add(Me.radNone)
        Me.tabStart.Controls.Add(Me.radBack)
        Me.tabStart.Controls.Add(Me.radMiddle)
        Me.tabStart.Controls.Add(Me.radFront)
        Me.tabStart.Controls.Add(Me.txtStartTemp)
        Me.tabStart.Controls.Add(Me.btnStartAdd)
        Me.tabStart.Controls.Add(Me.Label8)
        Me.tabStart.Controls.Add(Me.lblVariety)
        Me.tabStart.Controls.Add(Me.Label7)
        Me.tabStart.Controls.Add(Me.lblSize)
        Me.tabStart.Controls.Add(Me.Label9)
        Me.tabStart.Controls.Add(Me.lblPackType)
        Me.tabStart.Controls.Add(Me.lblPackType1)
        Me.tabStart.Controls.Add(Me.lblIsoDate)
        Me.tabStart.Controls.Add(Me.Label2)
        Me.tabStart.Controls.Add(Me.prgStart)
        Me.tabStart.Controls.Add(Me.btnSendStartRecords)
        Me.tabStart.Controls.Add(Me.Label1)
        Me.tabStart.Controls.Add(Me.txtStartPallet)
        Me.tabStart.Controls.Add(Me.grdStart)
        Me.tabStart.Controls.Add(Me.btnClose2)
        Me.tabStart.Location = New System.Drawing.Point(4, 4)
        Me.tabStart.Size = New System.Drawing.Size(232, 318)
        Me.tabStart.Text = "Start"
        '
        'radNone
        '
        Me.radNone.Location = New System.Drawing.Point(176, 27)
        Me.radNone.Size = New System.Drawing.Size(48, 16)
        Me.radNone.Text = "None"
        '
        'radBack
        '
        Me.radBack.Location = New System.Drawing.Point(176, 75)
        Me.radBack.Size = New System.Drawing.Size(48, 16)
        Me.radBack.Text = "Back"
        '
        'radMiddle
        '
        Me.radMiddle.Location = New System.Drawing.Point(176, 59)
        Me.radMiddle.Size = New System.Drawing.Size(56, 16)
        Me.radMiddle.Text = "Middle"
        '
        'radFront
        '
        Me.radFront.Location = New System.Drawing.Point(176, 43)
        Me.radFront.Size = New System.Drawing.Size(48, 16)
        Me.radFront.Text = "Front"
        '
        'txtStartTemp
        '
        Me.txtStartTemp.Location = New System.Drawing.Point(88, 113)
        Me.txtStartTemp.Size = New System.Drawing.Size(32, 20)
        Me.txtStartTemp.Text = ""
        '
        'btnStartAdd
        '
        Me.btnStartAdd.Location = New System.Drawing.Point(144, 109)
        Me.btnStartAdd.Size = New System.Drawing.Size(88, 24)
        Me.btnStartAdd.Text = "Add Sample"
        '
        'Label8
        '
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label8.ForeColor = System.Drawing.Color.Black
        Me.Label8.Location = New System.Drawing.Point(8, 114)
        Me.Label8.Size = New System.Drawing.Size(80, 16)
        Me.Label8.Text = "Start Temp"
        '
        'lblVariety
        '
        Me.lblVariety.Location = New System.Drawing.Point(96, 80)
        Me.lblVariety.Size = New System.Drawing.Size(24, 16)
        '
        'Label7
        '
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label7.ForeColor = System.Drawing.Color.Black
        Me.Label7.Location = New System.Drawing.Point(8, 80)
        Me.Label7.Size = New System.Drawing.Size(48, 16)
        Me.Label7.Text = "Variety"
        '
        'lblSize
        '
        Me.lblSize.Location = New System.Drawing.Point(96, 64)
        Me.lblSize.Size = New System.Drawing.Size(24, 16)
        '
        'Label9
        '
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label9.ForeColor = System.Drawing.Color.Black
        Me.Label9.Location = New System.Drawing.Point(8, 64)
        Me.Label9.Size = New System.Drawing.Size(80, 16)
        Me.Label9.Text = "Size"
        '
        'lblPackType
        '
        Me.lblPackType.Location = New System.Drawing.Point(96, 48)
        Me.lblPackType.Size = New System.Drawing.Size(72, 16)
        '
        'lblPackType1
        '
        Me.lblPackType1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblPackType1.ForeColor = System.Drawing.Color.Black
        Me.lblPackType1.Location = New System.Drawing.Point(8, 48)
        Me.lblPackType1.Size = New System.Drawing.Size(80, 16)
        Me.lblPackType1.Text = "Pack Type"
        '
        'lblIsoDate
        '
        Me.lblIsoDate.Location = New System.Drawing.Point(96, 32)
        Me.lblIsoDate.Size = New System.Drawing.Size(72, 16)
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(8, 32)
        Me.Label2.Size = New System.Drawing.Size(80, 16)
        Me.Label2.Text = "ISO Date"
        '
        'prgStart
        '
        Me.prgStart.BackColor = System.Drawing.SystemColors.Control
        Me.prgStart.BarColor = System.Drawing.SystemColors.Highlight
        Me.prgStart.BarGradientColor = System.Drawing.Color.White
        Me.prgStart.BorderColor = System.Drawing.Color.Black
        Me.prgStart.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.prgStart.ForeColor = System.Drawing.SystemColors.ControlText
        Me.prgStart.GradiantDrawmode = OpenNETCF.Windows.Forms.GradiantDrawMode.None
        Me.prgStart.Location = New System.Drawing.Point(8, 220)
        Me.prgStart.Maximum = 10
        Me.prgStart.Minimum = 0
        Me.prgStart.ProgressBarExStyle = OpenNETCF.Windows.Forms.ProgressBarExStyle.Bar
        Me.prgStart.ShowPercentValueText = True
        Me.prgStart.ShowValueText = False
        Me.prgStart.Size = New System.Drawing.Size(224, 16)
        Me.prgStart.Step = 0
        Me.prgStart.Text = "0%"
        Me.prgStart.Value = 0
        '
        'btnSendStartRecords
        '
        Me.btnSendStartRecords.Enabled = False
        Me.btnSendStartRecords.Location = New System.Drawing.Point(128, 240)
        Me.btnSendStartRecords.Size = New System.Drawing.Size(104, 24)
        Me.btnSendStartRecords.Text = "Send"
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(8, 8)
        Me.Label1.Size = New System.Drawing.Size(80, 16)
        Me.Label1.Text = "Pallet:"
        '
        'txtStartPallet
        '
        Me.txtStartPallet.Location = New System.Drawing.Point(88, 4)
        Me.txtStartPallet.Size = New System.Drawing.Size(144, 20)
        Me.txtStartPallet.Text = ""
        '
        'grdStart
        '
        Me.grdStart.Location = New System.Drawing.Point(8, 136)
        Me.grdStart.Size = New System.Drawing.Size(224, 80)
        Me.grdStart.TableStyles.Add(Me.DataGridTableStyle1)
        Me.grdStart.Text = "grdStart"
        '
        'DataGridTableStyle1
        '
        Me.DataGridTableStyle1.GridColumnStyles.Add(Me.DataGridTextBoxColumn1)
        Me.DataGridTableStyle1.GridColumnStyles.Add(Me.DataGridTextBoxColumn2)
        Me.DataGridTableStyle1.GridColumnStyles.Add(Me.DataGridTextBoxColumn6)
        Me.DataGridTableStyle1.MappingName = "StartPallets"
        '
        'DataGridTextBoxColumn1
        '
        Me.DataGridTextBoxColumn1.HeaderText = "Pallet"
        Me.DataGridTextBoxColumn1.MappingName = "Pallet"
        Me.DataGridTextBoxColumn1.NullText = "(null)"
        Me.DataGridTextBoxColumn1.Width = 80
        '
        'DataGridTextBoxColumn2
        '
        Me.DataGridTextBoxColumn2.HeaderText = "Temp"
        Me.DataGridTextBoxColumn2.MappingName = "StartTemperature"
        Me.DataGridTextBoxColumn2.NullText = "(null)"
        Me.DataGridTextBoxColumn2.Width = 80
        '
        'DataGridTextBoxColumn6
        '
        Me.DataGridTextBoxColumn6.HeaderText = "Pos"
        Me.DataGridTextBoxColumn6.MappingName = "Position"
        Me.DataGridTextBoxColumn6.NullText = "(null)"
        Me.DataGridTextBoxColumn6.Width = 30
        '
        'btnClose2
        '
        Me.btnClose2.Location = New System.Drawing.Point(8, 240)
        Me.btnClose2.Size = New System.Drawing.Size(104, 24)
        Me.btnClose2.Text = "Hide"
        '
        'tabFinish
        '
        Me.tabFinish.Controls.Add(Me.Label6)
        Me.tabFinish.Controls.Add(Me.txtFinishTempInner)
        Me.tabFinish.Controls.Add(Me.btnAddFinishSample)
        Me.tabFinish.Controls.Add(Me.prgFinish)
        Me.tabFinish.Controls.Add(Me.Label4)
        Me.tabFinish.Controls.Add(Me.Label5)
        Me.tabFinish.Controls.Add(Me.txtFinishTempOuter)
        Me.tabFinish.Controls.Add(Me.txtFinishPallet)
        Me.tabFinish.Controls.Add(Me.grdFinish)
        Me.tabFinish.Controls.Add(Me.btnClose3)
        Me.tabFinish.Controls.Add(Me.btnSend3)
        Me.tabFinish.Location = New System.Drawing.Point(4, 4)
        Me.tabFinish.Size = New System.Drawing.Size(232, 318)
        Me.tabFinish.Text = "Finish"
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label6.ForeColor = System.Drawing.Color.Black
        Me.Label6.Location = New System.Drawing.Point(8, 58)
        Me.Label6.Size = New System.Drawing.Size(80, 16)
        Me.Label6.Text = "Inner Temp :"
        '
        'txtFinishTempInner
        '
        Me.txtFinishTempInner.Location = New System.Drawing.Point(96, 56)
        Me.txtFinishTempInner.Size = New System.Drawing.Size(32, 20)
        Me.txtFinishTempInner.Text = ""
        '
        'btnAddFinishSample
        '
        Me.btnAddFinishSample.Location = New System.Drawing.Point(144, 56)
        Me.btnAddFinishSample.Size = New System.Drawing.Size(88, 24)
        Me.btnAddFinishSample.Text = "Add Sample"
        '
        'prgFinish
        '
        Me.prgFinish.BackColor = System.Drawing.SystemColors.Control
        Me.prgFinish.BarColor = System.Drawing.SystemColors.Highlight
        Me.prgFinish.BarGradientColor = System.Drawing.Color.White
        Me.prgFinish.BorderColor = System.Drawing.Color.Black
        Me.prgFinish.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.prgFinish.ForeColor = System.Drawing.SystemColors.ControlText
        Me.prgFinish.GradiantDrawmode = OpenNETCF.Windows.Forms.GradiantDrawMode.None
        Me.prgFinish.Location = New System.Drawing.Point(8, 220)
        Me.prgFinish.Maximum = 10
        Me.prgFinish.Minimum = 0
        Me.prgFinish.ProgressBarExStyle = OpenNETCF.Windows.Forms.ProgressBarExStyle.Bar
        Me.prgFinish.ShowPercentValueText = True
        Me.prgFinish.ShowValueText = False
        Me.prgFinish.Size = New System.Drawing.Size(224, 16)
        Me.prgFinish.Step = 0
        Me.prgFinish.Text = "0%"
        Me.prgFinish.Value = 0
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(8, 33)
        Me.Label4.Size = New System.Drawing.Size(80, 16)
        Me.Label4.Text = "Outer Temp :"
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(8, 8)
        Me.Label5.Size = New System.Drawing.Size(80, 16)
        Me.Label5.Text = "Pallet:"
        '
        'txtFinishTempOuter
        '
        Me.txtFinishTempOuter.Location = New System.Drawing.Point(96, 32)
        Me.txtFinishTempOuter.Size = New System.Drawing.Size(32, 20)
        Me.txtFinishTempOuter.Text = ""
        '
        'txtFinishPallet
        '
        Me.txtFinishPallet.Location = New System.Drawing.Point(96, 4)
        Me.txtFinishPallet.Size = New System.Drawing.Size(136, 20)
        Me.txtFinishPallet.Text = ""
        '
        'grdFinish
        '
        Me.grdFinish.Location = New System.Drawing.Point(8, 88)
        Me.grdFinish.Size = New System.Drawing.Size(224, 128)
        Me.grdFinish.TableStyles.Add(Me.DataGridTableStyle2)
        Me.grdFinish.Text = "grdStart"
        '
        'DataGridTableStyle2
        '
        Me.DataGridTableStyle2.GridColumnStyles.Add(Me.DataGridTextBoxColumn3)
        Me.DataGridTableStyle2.GridColumnStyles.Add(Me.DataGridTextBoxColumn4)
        Me.DataGridTableStyle2.GridColumnStyles.Add(Me.DataGridTextBoxColumn5)
        Me.DataGridTableStyle2.GridColumnStyles.Add(Me.DataGridTextBoxColumn7)
        Me.DataGridTableStyle2.GridColumnStyles.Add(Me.DataGridTextBoxColumn8)
        Me.DataGridTableStyle2.MappingName = "FinishPallets"
        '
        'DataGridTextBoxColumn3
        '
        Me.DataGridTextBoxColumn3.HeaderText = "Pallet"
        Me.DataGridTextBoxColumn3.MappingName = "Pallet"
        Me.DataGridTextBoxColumn3.NullText = "(null)"
        Me.DataGridTextBoxColumn3.Width = 55
        '
        'DataGridTextBoxColumn4
        '
        Me.DataGridTextBoxColumn4.HeaderText = "Start Temp"
        Me.DataGridTextBoxColumn4.MappingName = "StartTemperature"
        Me.DataGridTextBoxColumn4.NullText = "(null)"
        Me.DataGridTextBoxColumn4.Width = 40
        '
        'DataGridTextBoxColumn5
        '
        Me.DataGridTextBoxColumn5.HeaderText = "Outer Temp"
        Me.DataGridTextBoxColumn5.MappingName = "FinishTemperatureOuter"
        Me.DataGridTextBoxColumn5.NullText = "(null)"
        Me.DataGridTextBoxColumn5.Width = 40
        '
        'DataGridTextBoxColumn7
        '
        Me.DataGridTextBoxColumn7.HeaderText = "Inner Temp"
        Me.DataGridTextBoxColumn7.MappingName = "FinishTemperatureInner"
        Me.DataGridTextBoxColumn7.NullText = "(null)"
        Me.DataGridTextBoxColumn7.Width = 40
        '
        'DataGridTextBoxColumn8
        '
        Me.DataGridTextBoxColumn8.HeaderText = "Pos"
        Me.DataGridTextBoxColumn8.MappingName = "Position"
        Me.DataGridTextBoxColumn8.NullText = "(null)"
        Me.DataGridTextBoxColumn8.Width = 30
        '
        'btnClose3
        '
        Me.btnClose3.Location = New System.Drawing.Point(8, 240)
        Me.btnClose3.Size = New System.Drawing.Size(104, 24)
        Me.btnClose3.Text = "Hide"
        '
        'btnSend3
        '
        Me.btnSend3.Location = New System.Drawing.Point(128, 240)
        Me.btnSend3.Size = New System.Drawing.Size(104, 24)
        Me.btnSend3.Text = "Send"
        '
        'lblMaturity
        '
        Me.lblMaturity.Location = New System.Drawing.Point(96, 96)
        Me.lblMaturity.Size = New System.Drawing.Size(24, 16)
        '
        'Label15
        '
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label15.ForeColor = System.Drawing.Color.Black
        Me.Label15.Location = New System.Drawing.Point(8, 96)
        Me.Label15.Size = New System.Drawing.Size(72, 16)
        Me.Label15.Text = "Maturity Ind."
        '
        'PrecoolTempRecord
        '
        Me.ClientSize = New System.Drawing.Size(240, 343)
        Me.ControlBox = False
        Me.Controls.Add(Me.TabControl1)
        Me.Menu = Me.MainMenu1
        Me.Text = "Select Precooler"

    End Sub

End Class

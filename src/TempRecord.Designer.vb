Partial Class TempRecord
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents btnSend As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtTemp As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtRow As System.Windows.Forms.TextBox
    Friend WithEvents txtColumn As System.Windows.Forms.TextBox
    Friend WithEvents txtHeight As System.Windows.Forms.TextBox
    Friend WithEvents txtPalletNumber As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents lblIsoDate As System.Windows.Forms.Label
    Friend WithEvents lblPackType As System.Windows.Forms.Label
    Friend WithEvents lblSize As System.Windows.Forms.Label
    Friend WithEvents lblVariety As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents lblCoolAreaMinutes As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents lblHolds As System.Windows.Forms.TextBox
    Friend WithEvents radBatchMode As System.Windows.Forms.RadioButton
    Friend WithEvents radLive As System.Windows.Forms.RadioButton
    Friend WithEvents grd As System.Windows.Forms.DataGrid
    Friend WithEvents btnAdd As System.Windows.Forms.Button
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents DataGridTableStyle1 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTextBoxColumn1 As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents DataGridTextBoxColumn2 As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents lblMaturityInd As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents DataGridTextBoxColumn3 As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents DataGridTextBoxColumn4 As System.Windows.Forms.DataGridTextBoxColumn
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        MyClass.btnClose = New System.Windows.Forms.Button()
        MyClass.btnSend = New System.Windows.Forms.Button()
        MyClass.Label1 = New System.Windows.Forms.Label()
        MyClass.txtTemp = New System.Windows.Forms.TextBox()
        MyClass.Label4 = New System.Windows.Forms.Label()
        MyClass.Label5 = New System.Windows.Forms.Label()
        MyClass.Label6 = New System.Windows.Forms.Label()
        MyClass.txtRow = New System.Windows.Forms.TextBox()
        MyClass.txtColumn = New System.Windows.Forms.TextBox()
        MyClass.txtHeight = New System.Windows.Forms.TextBox()
        MyClass.txtPalletNumber = New System.Windows.Forms.TextBox()
        MyClass.Label2 = New System.Windows.Forms.Label()
        MyClass.MainMenu1 = New System.Windows.Forms.MainMenu()
        MyClass.Label3 = New System.Windows.Forms.Label()
        MyClass.Label7 = New System.Windows.Forms.Label()
        MyClass.Label8 = New System.Windows.Forms.Label()
        MyClass.Label9 = New System.Windows.Forms.Label()
        MyClass.lblIsoDate = New System.Windows.Forms.Label()
        MyClass.lblPackType = New System.Windows.Forms.Label()
        MyClass.lblSize = New System.Windows.Forms.Label()
        MyClass.lblVariety = New System.Windows.Forms.Label()
        MyClass.Label10 = New System.Windows.Forms.Label()
        MyClass.lblCoolAreaMinutes = New System.Windows.Forms.Label()
        MyClass.Label11 = New System.Windows.Forms.Label()
        MyClass.lblHolds = New System.Windows.Forms.TextBox()
        MyClass.radBatchMode = New System.Windows.Forms.RadioButton()
        MyClass.radLive = New System.Windows.Forms.RadioButton()
        MyClass.grd = New System.Windows.Forms.DataGrid()
        Me.DataGridTableStyle1 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTextBoxColumn4 = New System.Windows.Forms.DataGridTextBoxColumn()
        Me.DataGridTextBoxColumn1 = New System.Windows.Forms.DataGridTextBoxColumn()
        Me.DataGridTextBoxColumn2 = New System.Windows.Forms.DataGridTextBoxColumn()
        Me.DataGridTextBoxColumn3 = New System.Windows.Forms.DataGridTextBoxColumn()
        MyClass.btnAdd = New System.Windows.Forms.Button()
        MyClass.btnDelete = New System.Windows.Forms.Button()
        MyClass.Label12 = New System.Windows.Forms.Label()
        MyClass.lblMaturityInd = New System.Windows.Forms.Label()
        MyClass.Label14 = New System.Windows.Forms.Label()
        '
        'btnClose
        '
        MyClass.btnClose.Location = New System.Drawing.Point(160, 232)
        MyClass.btnClose.Size = New System.Drawing.Size(72, 28)
        MyClass.btnClose.Text = "Close"
        '
        'btnSend
        '
        MyClass.btnSend.Location = New System.Drawing.Point(72, 232)
        MyClass.btnSend.Size = New System.Drawing.Size(72, 28)
        MyClass.btnSend.Text = "Send"
        '
        'Label1
        '
        MyClass.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        MyClass.Label1.Location = New System.Drawing.Point(4, 80)
        MyClass.Label1.Size = New System.Drawing.Size(48, 16)
        MyClass.Label1.Text = "Temp :"
        '
        'txtTemp
        '
        MyClass.txtTemp.Location = New System.Drawing.Point(48, 80)
        MyClass.txtTemp.Size = New System.Drawing.Size(32, 20)
        MyClass.txtTemp.Text = ""
        '
        'Label4
        '
        MyClass.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        MyClass.Label4.Location = New System.Drawing.Point(8, 48)
        MyClass.Label4.Size = New System.Drawing.Size(40, 20)
        MyClass.Label4.Text = "Row :"
        '
        'Label5
        '
        MyClass.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        MyClass.Label5.Location = New System.Drawing.Point(104, 48)
        MyClass.Label5.Size = New System.Drawing.Size(32, 20)
        MyClass.Label5.Text = "Col:"
        '
        'Label6
        '
        MyClass.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        MyClass.Label6.Location = New System.Drawing.Point(176, 48)
        MyClass.Label6.Size = New System.Drawing.Size(32, 20)
        MyClass.Label6.Text = "Hei :"
        '
        'txtRow
        '
        MyClass.txtRow.Location = New System.Drawing.Point(48, 48)
        MyClass.txtRow.Size = New System.Drawing.Size(48, 20)
        MyClass.txtRow.Text = ""
        '
        'txtColumn
        '
        MyClass.txtColumn.Location = New System.Drawing.Point(136, 48)
        MyClass.txtColumn.Size = New System.Drawing.Size(24, 20)
        MyClass.txtColumn.Text = ""
        '
        'txtHeight
        '
        MyClass.txtHeight.Location = New System.Drawing.Point(208, 48)
        MyClass.txtHeight.MaxLength = 1
        MyClass.txtHeight.Size = New System.Drawing.Size(24, 20)
        MyClass.txtHeight.Text = ""
        '
        'txtPalletNumber
        '
        MyClass.txtPalletNumber.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular)
        MyClass.txtPalletNumber.Location = New System.Drawing.Point(104, 18)
        MyClass.txtPalletNumber.Size = New System.Drawing.Size(128, 26)
        MyClass.txtPalletNumber.Text = ""
        '
        'Label2
        '
        MyClass.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        MyClass.Label2.Location = New System.Drawing.Point(8, 24)
        MyClass.Label2.Size = New System.Drawing.Size(96, 16)
        MyClass.Label2.Text = "Pallet Number"
        '
        'Label3
        '
        MyClass.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        MyClass.Label3.Location = New System.Drawing.Point(8, 104)
        MyClass.Label3.Size = New System.Drawing.Size(72, 16)
        MyClass.Label3.Text = "ISO Date :"
        '
        'Label7
        '
        MyClass.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        MyClass.Label7.Location = New System.Drawing.Point(8, 128)
        MyClass.Label7.Size = New System.Drawing.Size(72, 16)
        MyClass.Label7.Text = "Pack Type :"
        '
        'Label8
        '
        MyClass.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        MyClass.Label8.Location = New System.Drawing.Point(160, 104)
        MyClass.Label8.Size = New System.Drawing.Size(48, 16)
        MyClass.Label8.Text = "Size :"
        '
        'Label9
        '
        MyClass.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        MyClass.Label9.Location = New System.Drawing.Point(160, 128)
        MyClass.Label9.Size = New System.Drawing.Size(48, 16)
        MyClass.Label9.Text = "Variety :"
        '
        'lblIsoDate
        '
        MyClass.lblIsoDate.Location = New System.Drawing.Point(80, 104)
        MyClass.lblIsoDate.Size = New System.Drawing.Size(72, 16)
        '
        'lblPackType
        '
        MyClass.lblPackType.Location = New System.Drawing.Point(80, 128)
        MyClass.lblPackType.Size = New System.Drawing.Size(72, 16)
        '
        'lblSize
        '
        MyClass.lblSize.Location = New System.Drawing.Point(208, 104)
        MyClass.lblSize.Size = New System.Drawing.Size(24, 16)
        '
        'lblVariety
        '
        MyClass.lblVariety.Location = New System.Drawing.Point(208, 128)
        MyClass.lblVariety.Size = New System.Drawing.Size(24, 16)
        '
        'Label10
        '
        MyClass.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        MyClass.Label10.Location = New System.Drawing.Point(8, 176)
        MyClass.Label10.Size = New System.Drawing.Size(40, 16)
        MyClass.Label10.Text = "Holds :"
        '
        'lblCoolAreaMinutes
        '
        MyClass.lblCoolAreaMinutes.Location = New System.Drawing.Point(72, 152)
        MyClass.lblCoolAreaMinutes.Size = New System.Drawing.Size(56, 16)
        '
        'Label11
        '
        MyClass.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        MyClass.Label11.Location = New System.Drawing.Point(8, 152)
        MyClass.Label11.Size = New System.Drawing.Size(64, 16)
        MyClass.Label11.Text = "Cool Mins :"
        '
        'lblHolds
        '
        MyClass.lblHolds.Location = New System.Drawing.Point(72, 176)
        MyClass.lblHolds.Multiline = True
        MyClass.lblHolds.Size = New System.Drawing.Size(160, 48)
        MyClass.lblHolds.Text = ""
        '
        'radBatchMode
        '
        MyClass.radBatchMode.Location = New System.Drawing.Point(8, 1)
        MyClass.radBatchMode.Size = New System.Drawing.Size(88, 16)
        MyClass.radBatchMode.Text = "Batch Mode"
        '
        'radLive
        '
        MyClass.radLive.Location = New System.Drawing.Point(104, 1)
        MyClass.radLive.Size = New System.Drawing.Size(88, 16)
        MyClass.radLive.Text = "Live Mode"
        '
        'grd
        '
        MyClass.grd.Location = New System.Drawing.Point(8, 104)
        MyClass.grd.Size = New System.Drawing.Size(224, 120)
        MyClass.grd.TableStyles.Add(Me.DataGridTableStyle1)
        MyClass.grd.Text = "DataGrid1"
        '
        'DataGridTableStyle1
        '
        Me.DataGridTableStyle1.GridColumnStyles.Add(Me.DataGridTextBoxColumn4)
        Me.DataGridTableStyle1.GridColumnStyles.Add(Me.DataGridTextBoxColumn1)
        Me.DataGridTableStyle1.GridColumnStyles.Add(Me.DataGridTextBoxColumn2)
        Me.DataGridTableStyle1.GridColumnStyles.Add(Me.DataGridTextBoxColumn3)
        Me.DataGridTableStyle1.MappingName = "Data"
        '
        'DataGridTextBoxColumn4
        '
        Me.DataGridTextBoxColumn4.HeaderText = "TemperatureID"
        Me.DataGridTextBoxColumn4.MappingName = "TemperatureID"
        Me.DataGridTextBoxColumn4.NullText = "(null)"
        Me.DataGridTextBoxColumn4.Width = 0
        '
        'DataGridTextBoxColumn1
        '
        Me.DataGridTextBoxColumn1.HeaderText = "Pallet"
        Me.DataGridTextBoxColumn1.MappingName = "Pallet"
        Me.DataGridTextBoxColumn1.NullText = "(null)"
        Me.DataGridTextBoxColumn1.Width = 60
        '
        'DataGridTextBoxColumn2
        '
        Me.DataGridTextBoxColumn2.HeaderText = "Temp"
        Me.DataGridTextBoxColumn2.MappingName = "Temp"
        Me.DataGridTextBoxColumn2.NullText = "(null)"
        Me.DataGridTextBoxColumn2.Width = 48
        '
        'DataGridTextBoxColumn3
        '
        Me.DataGridTextBoxColumn3.HeaderText = "Location"
        Me.DataGridTextBoxColumn3.MappingName = "Location"
        Me.DataGridTextBoxColumn3.NullText = "(null)"
        Me.DataGridTextBoxColumn3.Width = 100
        '
        'btnAdd
        '
        MyClass.btnAdd.Location = New System.Drawing.Point(112, 76)
        MyClass.btnAdd.Size = New System.Drawing.Size(56, 24)
        MyClass.btnAdd.Text = "Add"
        '
        'btnDelete
        '
        MyClass.btnDelete.Location = New System.Drawing.Point(176, 76)
        MyClass.btnDelete.Size = New System.Drawing.Size(56, 24)
        MyClass.btnDelete.Text = "Delete"
        '
        'Label12
        '
        MyClass.Label12.Location = New System.Drawing.Point(88, 80)
        MyClass.Label12.Size = New System.Drawing.Size(24, 16)
        MyClass.Label12.Text = "°C"
        '
        'lblMaturityInd
        '
        MyClass.lblMaturityInd.Location = New System.Drawing.Point(210, 152)
        MyClass.lblMaturityInd.Size = New System.Drawing.Size(16, 16)
        '
        'Label14
        '
        MyClass.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        MyClass.Label14.Location = New System.Drawing.Point(160, 152)
        MyClass.Label14.Size = New System.Drawing.Size(50, 16)
        MyClass.Label14.Text = "Maturity"
        '
        'TempRecord
        '
        Me.ControlBox = False
        Me.Controls.Add(MyClass.Label12)
        Me.Controls.Add(MyClass.btnDelete)
        Me.Controls.Add(MyClass.btnAdd)
        Me.Controls.Add(MyClass.grd)
        Me.Controls.Add(MyClass.radLive)
        Me.Controls.Add(MyClass.radBatchMode)
        Me.Controls.Add(MyClass.lblHolds)
        Me.Controls.Add(MyClass.Label11)
        Me.Controls.Add(MyClass.lblCoolAreaMinutes)
        Me.Controls.Add(MyClass.Label10)
        Me.Controls.Add(MyClass.lblVariety)
        Me.Controls.Add(MyClass.lblSize)
        Me.Controls.Add(MyClass.lblPackType)
        Me.Controls.Add(MyClass.lblIsoDate)
        Me.Controls.Add(MyClass.Label9)
        Me.Controls.Add(MyClass.Label8)
        Me.Controls.Add(MyClass.Label7)
        Me.Controls.Add(MyClass.Label3)
        Me.Controls.Add(MyClass.Label2)
        Me.Controls.Add(MyClass.txtPalletNumber)
        Me.Controls.Add(MyClass.txtHeight)
        Me.Controls.Add(MyClass.txtColumn)
        Me.Controls.Add(MyClass.txtRow)
        Me.Controls.Add(MyClass.Label6)
        Me.Controls.Add(MyClass.Label5)
        Me.Controls.Add(MyClass.Label4)
        Me.Controls.Add(MyClass.txtTemp)
        Me.Controls.Add(MyClass.Label1)
        Me.Controls.Add(MyClass.btnSend)
        Me.Controls.Add(MyClass.btnClose)
        Me.Controls.Add(MyClass.lblMaturityInd)
        Me.Controls.Add(MyClass.Label14)
        Me.MaximizeBox = False
        Me.Menu = MyClass.MainMenu1
        Me.MinimizeBox = False
        Me.Text = "Temp Record"

    End Sub

#End Region

End Class

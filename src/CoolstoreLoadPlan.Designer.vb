Partial Public Class CoolstoreLoadPlan
    Inherits System.Windows.Forms.Form

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents txtPalletScan As System.Windows.Forms.TextBox
    Friend WithEvents chkVariety As System.Windows.Forms.CheckBox
    Friend WithEvents chkSize As System.Windows.Forms.CheckBox
    Friend WithEvents chkPackType As System.Windows.Forms.CheckBox
    Friend WithEvents chkPalletBase As System.Windows.Forms.CheckBox
    Friend WithEvents chkGrowMethod As System.Windows.Forms.CheckBox
    Friend WithEvents chkDryMatter As System.Windows.Forms.CheckBox
    Friend WithEvents grd As System.Windows.Forms.DataGrid
    Friend WithEvents btnLocate As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtPreferred As System.Windows.Forms.TextBox
    Friend WithEvents txtOpen As System.Windows.Forms.TextBox
    Friend WithEvents txtLocked As System.Windows.Forms.TextBox
    Friend WithEvents cmdSend As System.Windows.Forms.Button
    Friend WithEvents pnlStatus As System.Windows.Forms.Panel
    Friend WithEvents btnLast20 As System.Windows.Forms.Button
    Friend WithEvents btnSendAll As System.Windows.Forms.Button
    Friend WithEvents btnEnquiry As System.Windows.Forms.Button

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.btnClose = New System.Windows.Forms.Button
        Me.MainMenu1 = New System.Windows.Forms.MainMenu
        Me.txtPalletScan = New System.Windows.Forms.TextBox
        Me.chkVariety = New System.Windows.Forms.CheckBox
        Me.chkSize = New System.Windows.Forms.CheckBox
        Me.chkPackType = New System.Windows.Forms.CheckBox
        Me.chkPalletBase = New System.Windows.Forms.CheckBox
        Me.chkGrowMethod = New System.Windows.Forms.CheckBox
        Me.chkDryMatter = New System.Windows.Forms.CheckBox
        Me.grd = New System.Windows.Forms.DataGrid
        Me.btnLocate = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtPreferred = New System.Windows.Forms.TextBox
        Me.txtOpen = New System.Windows.Forms.TextBox
        Me.txtLocked = New System.Windows.Forms.TextBox
        Me.cmdSend = New System.Windows.Forms.Button
        Me.pnlStatus = New System.Windows.Forms.Panel
        Me.btnLast20 = New System.Windows.Forms.Button
        Me.btnSendAll = New System.Windows.Forms.Button
        Me.btnEnquiry = New System.Windows.Forms.Button
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(176, 240)
        Me.btnClose.Size = New System.Drawing.Size(56, 24)
        Me.btnClose.Text = "Close"
        '
        'txtPalletScan
        '
        Me.txtPalletScan.Location = New System.Drawing.Point(8, 240)
        Me.txtPalletScan.Size = New System.Drawing.Size(104, 20)
        Me.txtPalletScan.Text = ""
        '
        'chkVariety
        '
        Me.chkVariety.Checked = True
        Me.chkVariety.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkVariety.Location = New System.Drawing.Point(320, 8)
        Me.chkVariety.Size = New System.Drawing.Size(80, 16)
        Me.chkVariety.Text = "Variety"
        '
        'chkSize
        '
        Me.chkSize.Checked = True
        Me.chkSize.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkSize.Location = New System.Drawing.Point(320, 24)
        Me.chkSize.Size = New System.Drawing.Size(80, 16)
        Me.chkSize.Text = "Size"
        '
        'chkPackType
        '
        Me.chkPackType.Checked = True
        Me.chkPackType.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkPackType.Location = New System.Drawing.Point(320, 40)
        Me.chkPackType.Size = New System.Drawing.Size(80, 16)
        Me.chkPackType.Text = "Pack Type"
        '
        'chkPalletBase
        '
        Me.chkPalletBase.Checked = True
        Me.chkPalletBase.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkPalletBase.Location = New System.Drawing.Point(408, 40)
        Me.chkPalletBase.Size = New System.Drawing.Size(90, 16)
        Me.chkPalletBase.Text = "Pallet Base"
        '
        'chkGrowMethod
        '
        Me.chkGrowMethod.Checked = True
        Me.chkGrowMethod.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkGrowMethod.Location = New System.Drawing.Point(408, 24)
        Me.chkGrowMethod.Size = New System.Drawing.Size(98, 16)
        Me.chkGrowMethod.Text = "Grow Method"
        '
        'chkDryMatter
        '
        Me.chkDryMatter.Checked = True
        Me.chkDryMatter.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkDryMatter.Location = New System.Drawing.Point(408, 8)
        Me.chkDryMatter.Size = New System.Drawing.Size(90, 16)
        Me.chkDryMatter.Text = "Dry Matter"
        '
        'grd
        '
        Me.grd.Location = New System.Drawing.Point(8, 32)
        Me.grd.Size = New System.Drawing.Size(224, 176)
        '
        'btnLocate
        '
        Me.btnLocate.Location = New System.Drawing.Point(114, 240)
        Me.btnLocate.Size = New System.Drawing.Size(56, 24)
        Me.btnLocate.Text = "Locate"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(32, 8)
        Me.Label1.Size = New System.Drawing.Size(64, 16)
        Me.Label1.Text = "Preferred"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(120, 8)
        Me.Label2.Size = New System.Drawing.Size(34, 16)
        Me.Label2.Text = "Open"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(192, 8)
        Me.Label3.Size = New System.Drawing.Size(48, 16)
        Me.Label3.Text = "Closed"
        '
        'txtPreferred
        '
        Me.txtPreferred.BackColor = System.Drawing.Color.Orange
        Me.txtPreferred.Enabled = False
        Me.txtPreferred.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.txtPreferred.ForeColor = System.Drawing.Color.White
        Me.txtPreferred.Location = New System.Drawing.Point(8, 4)
        Me.txtPreferred.Size = New System.Drawing.Size(24, 20)
        Me.txtPreferred.Text = "0"
        '
        'txtOpen
        '
        Me.txtOpen.BackColor = System.Drawing.Color.Green
        Me.txtOpen.Enabled = False
        Me.txtOpen.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.txtOpen.ForeColor = System.Drawing.Color.White
        Me.txtOpen.Location = New System.Drawing.Point(96, 4)
        Me.txtOpen.Size = New System.Drawing.Size(24, 20)
        Me.txtOpen.Text = "0"
        '
        'txtLocked
        '
        Me.txtLocked.BackColor = System.Drawing.Color.Red
        Me.txtLocked.Enabled = False
        Me.txtLocked.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.txtLocked.ForeColor = System.Drawing.Color.White
        Me.txtLocked.Location = New System.Drawing.Point(168, 4)
        Me.txtLocked.Size = New System.Drawing.Size(24, 20)
        Me.txtLocked.Text = "0"
        '
        'cmdSend
        '
        Me.cmdSend.Location = New System.Drawing.Point(203, 212)
        Me.cmdSend.Size = New System.Drawing.Size(28, 24)
        Me.cmdSend.Text = "@"
        '
        'pnlStatus
        '
        Me.pnlStatus.BackColor = System.Drawing.Color.White
        Me.pnlStatus.Location = New System.Drawing.Point(176, 212)
        Me.pnlStatus.Size = New System.Drawing.Size(24, 24)
        '
        'btnLast20
        '
        Me.btnLast20.Location = New System.Drawing.Point(8, 212)
        Me.btnLast20.Size = New System.Drawing.Size(64, 24)
        Me.btnLast20.Text = "New Loc"
        '
        'btnSendAll
        '
        Me.btnSendAll.Location = New System.Drawing.Point(114, 212)
        Me.btnSendAll.Size = New System.Drawing.Size(56, 24)
        Me.btnSendAll.Text = "Last 20"
        '
        'btnEnquiry
        '
        Me.btnEnquiry.Location = New System.Drawing.Point(75, 212)
        Me.btnEnquiry.Size = New System.Drawing.Size(37, 24)
        Me.btnEnquiry.Text = "Enq"
        '
        'CoolstoreLoadPlan
        '
        Me.ControlBox = False
        Me.Controls.Add(Me.btnEnquiry)
        Me.Controls.Add(Me.btnSendAll)
        Me.Controls.Add(Me.btnLast20)
        Me.Controls.Add(Me.pnlStatus)
        Me.Controls.Add(Me.cmdSend)
        Me.Controls.Add(Me.txtLocked)
        Me.Controls.Add(Me.txtOpen)
        Me.Controls.Add(Me.txtPreferred)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnLocate)
        Me.Controls.Add(Me.grd)
        Me.Controls.Add(Me.chkPalletBase)
        Me.Controls.Add(Me.chkGrowMethod)
        Me.Controls.Add(Me.chkDryMatter)
        Me.Controls.Add(Me.chkPackType)
        Me.Controls.Add(Me.chkSize)
        Me.Controls.Add(Me.chkVariety)
        Me.Controls.Add(Me.txtPalletScan)
        Me.Controls.Add(Me.btnClose)
        Me.MaximizeBox = False
        Me.Menu = Me.MainMenu1
        Me.MinimizeBox = False
        Me.Text = "CS Load Map"

    End Sub
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GarnevikPalletEnquiry
#Region " Windows Form Designer generated code "

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)

    End Sub

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.txtPalletScan = New System.Windows.Forms.TextBox
        Me.btnClose = New System.Windows.Forms.Button
        Me.btnLocation = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.lblLOPriority = New System.Windows.Forms.Label
        Me.lblVariety = New System.Windows.Forms.Label
        Me.lblMaturityIndicator = New System.Windows.Forms.Label
        Me.MainMenu1 = New System.Windows.Forms.MainMenu
        '
        'txtPalletScan
        '
        Me.txtPalletScan.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular)
        Me.txtPalletScan.Location = New System.Drawing.Point(8, 152)
        Me.txtPalletScan.Size = New System.Drawing.Size(224, 26)
        Me.txtPalletScan.Text = ""
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(128, 232)
        Me.btnClose.Size = New System.Drawing.Size(104, 32)
        Me.btnClose.Text = "Close"
        '
        'btnLocation
        '
        Me.btnLocation.Location = New System.Drawing.Point(8, 232)
        Me.btnLocation.Size = New System.Drawing.Size(104, 32)
        Me.btnLocation.Text = "Location"
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular)
        Me.Label1.Location = New System.Drawing.Point(16, 16)
        Me.Label1.Size = New System.Drawing.Size(96, 24)
        Me.Label1.Text = "LO Priority :"
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular)
        Me.Label2.Location = New System.Drawing.Point(16, 56)
        Me.Label2.Size = New System.Drawing.Size(96, 24)
        Me.Label2.Text = "Variety :"
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular)
        Me.Label3.Location = New System.Drawing.Point(16, 96)
        Me.Label3.Size = New System.Drawing.Size(144, 24)
        Me.Label3.Text = "Maturity Indicator :"
        '
        'lblLOPriority
        '
        Me.lblLOPriority.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold)
        Me.lblLOPriority.Location = New System.Drawing.Point(168, 16)
        Me.lblLOPriority.Size = New System.Drawing.Size(64, 24)
        '
        'lblVariety
        '
        Me.lblVariety.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold)
        Me.lblVariety.Location = New System.Drawing.Point(168, 56)
        Me.lblVariety.Size = New System.Drawing.Size(64, 24)
        '
        'lblMaturityIndicator
        '
        Me.lblMaturityIndicator.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold)
        Me.lblMaturityIndicator.Location = New System.Drawing.Point(168, 96)
        Me.lblMaturityIndicator.Size = New System.Drawing.Size(64, 24)
        '
        'GarnevikPalletEnquiry
        '
        Me.ClientSize = New System.Drawing.Size(240, 287)
        Me.Controls.Add(Me.lblMaturityIndicator)
        Me.Controls.Add(Me.lblVariety)
        Me.Controls.Add(Me.lblLOPriority)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnLocation)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.txtPalletScan)
        Me.Menu = Me.MainMenu1
        Me.Text = "GarnevikPalletEnquiry"

    End Sub

#End Region

    Friend WithEvents txtPalletScan As System.Windows.Forms.TextBox
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents btnLocation As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblLOPriority As System.Windows.Forms.Label
    Friend WithEvents lblVariety As System.Windows.Forms.Label
    Friend WithEvents lblMaturityIndicator As System.Windows.Forms.Label
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
End Class

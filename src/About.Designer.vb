Option Strict On
Option Explicit On 

Partial Public Class About
    Inherits System.Windows.Forms.Form

    Friend WithEvents lblRFVersion As System.Windows.Forms.Label
    Friend WithEvents lblKiwiDllVersion As System.Windows.Forms.Label
    Friend WithEvents lblWebServerVersion As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents lblApplicationName As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lblBatteryStatus As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents lblRfSend As System.Windows.Forms.Label
    Friend WithEvents btnReleaseNotes As System.Windows.Forms.Button
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents lblSystemID As System.Windows.Forms.Label
    Friend WithEvents lblLocationVersion As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents lblWSTimeout As System.Windows.Forms.Label
    Friend WithEvents txtWebService As System.Windows.Forms.TextBox
    Friend WithEvents lblAvailableMemory As System.Windows.Forms.Label
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(About))
        Me.lblRFVersion = New System.Windows.Forms.Label()
        Me.lblKiwiDllVersion = New System.Windows.Forms.Label()
        Me.lblWebServerVersion = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.lblApplicationName = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lblBatteryStatus = New System.Windows.Forms.Label()
        Me.lblRfSend = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.btnReleaseNotes = New System.Windows.Forms.Button()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.lblSystemID = New System.Windows.Forms.Label()
        Me.lblLocationVersion = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.lblWSTimeout = New System.Windows.Forms.Label()
        Me.txtWebService = New System.Windows.Forms.TextBox()
        Me.lblAvailableMemory = New System.Windows.Forms.Label()
        '
        'lblRFVersion
        '
        Me.lblRFVersion.Location = New System.Drawing.Point(111, 35)
        Me.lblRFVersion.Size = New System.Drawing.Size(120, 16)
        Me.lblRFVersion.Text = "lblRFVersion"
        '
        'lblKiwiDllVersion
        '
        Me.lblKiwiDllVersion.Location = New System.Drawing.Point(60, 55)
        Me.lblKiwiDllVersion.Size = New System.Drawing.Size(170, 28)
        Me.lblKiwiDllVersion.Text = "Querying Server"
        '
        'lblWebServerVersion
        '
        Me.lblWebServerVersion.Location = New System.Drawing.Point(116, 149)
        Me.lblWebServerVersion.Size = New System.Drawing.Size(100, 16)
        Me.lblWebServerVersion.Text = "Querying Server"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(7, 35)
        Me.Label1.Size = New System.Drawing.Size(93, 16)
        Me.Label1.Text = "Kiwi RF Version:"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(7, 55)
        Me.Label2.Size = New System.Drawing.Size(49, 16)
        Me.Label2.Text = "Kiwi DLL"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(8, 149)
        Me.Label3.Size = New System.Drawing.Size(76, 16)
        Me.Label3.Text = "WS Version:"
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(16, 1)
        Me.PictureBox1.Size = New System.Drawing.Size(36, 32)
        '
        'lblApplicationName
        '
        Me.lblApplicationName.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.0!, System.Drawing.FontStyle.Bold)
        Me.lblApplicationName.Location = New System.Drawing.Point(72, -2)
        Me.lblApplicationName.Size = New System.Drawing.Size(108, 30)
        Me.lblApplicationName.Text = "Kiwi RF"
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Regular)
        Me.Label4.Location = New System.Drawing.Point(8, 245)
        Me.Label4.Size = New System.Drawing.Size(228, 16)
        Me.Label4.Text = "http://www.vendor.example"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(152, 260)
        Me.btnClose.Size = New System.Drawing.Size(80, 28)
        Me.btnClose.Text = "Close (Esc)"
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(8, 169)
        Me.Label5.Size = New System.Drawing.Size(64, 16)
        Me.Label5.Text = "Battery %:"
        '
        'lblBatteryStatus
        '
        Me.lblBatteryStatus.Location = New System.Drawing.Point(116, 169)
        Me.lblBatteryStatus.Size = New System.Drawing.Size(100, 16)
        Me.lblBatteryStatus.Text = "lblBatteryStatus"
        '
        'lblRfSend
        '
        Me.lblRfSend.Location = New System.Drawing.Point(116, 188)
        Me.lblRfSend.Size = New System.Drawing.Size(100, 16)
        Me.lblRfSend.Text = "lblRfSend"
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(8, 188)
        Me.Label7.Size = New System.Drawing.Size(68, 16)
        Me.Label7.Text = "Rf Send:"
        '
        'btnReleaseNotes
        '
        Me.btnReleaseNotes.Location = New System.Drawing.Point(8, 260)
        Me.btnReleaseNotes.Size = New System.Drawing.Size(136, 28)
        Me.btnReleaseNotes.Text = "Release Notes"
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(8, 224)
        Me.Label6.Size = New System.Drawing.Size(106, 16)
        Me.Label6.Text = "Locations Version:"
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(8, 205)
        Me.Label8.Size = New System.Drawing.Size(68, 16)
        Me.Label8.Text = "System ID:"
        '
        'lblSystemID
        '
        Me.lblSystemID.Location = New System.Drawing.Point(116, 205)
        Me.lblSystemID.Size = New System.Drawing.Size(100, 16)
        Me.lblSystemID.Text = "lblSystemID"
        '
        'lblLocationVersion
        '
        Me.lblLocationVersion.Location = New System.Drawing.Point(116, 224)
        Me.lblLocationVersion.Size = New System.Drawing.Size(100, 16)
        Me.lblLocationVersion.Text = "lblLocationVersion"
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(7, 89)
        Me.Label9.Size = New System.Drawing.Size(68, 16)
        Me.Label9.Text = "Webservice:"
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(8, 130)
        Me.Label10.Size = New System.Drawing.Size(160, 16)
        Me.Label10.Text = "Webservice Timeout (secs):"
        '
        'lblWSTimeout
        '
        Me.lblWSTimeout.Location = New System.Drawing.Point(172, 130)
        Me.lblWSTimeout.Size = New System.Drawing.Size(37, 16)
        '
        'txtWebService
        '
        Me.txtWebService.Enabled = False
        Me.txtWebService.Location = New System.Drawing.Point(75, 88)
        Me.txtWebService.Multiline = True
        Me.txtWebService.Size = New System.Drawing.Size(160, 40)
        Me.txtWebService.Text = ""
        '
        'lblAvailableMemory
        '
        Me.lblAvailableMemory.Location = New System.Drawing.Point(184, 4)
        Me.lblAvailableMemory.Size = New System.Drawing.Size(48, 12)
        '
        'About
        '
        Me.ClientSize = New System.Drawing.Size(240, 288)
        Me.Controls.Add(Me.lblAvailableMemory)
        Me.Controls.Add(Me.txtWebService)
        Me.Controls.Add(Me.lblWSTimeout)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.lblLocationVersion)
        Me.Controls.Add(Me.lblSystemID)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.btnReleaseNotes)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.lblRfSend)
        Me.Controls.Add(Me.lblKiwiDllVersion)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.lblBatteryStatus)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.lblApplicationName)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lblWebServerVersion)
        Me.Controls.Add(Me.lblRFVersion)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimizeBox = False
        Me.Text = "About"

    End Sub

End Class

Partial Public Class SplashScreen
    Inherits System.Windows.Forms.Form

    Friend WithEvents lblApplicationName As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents lblVersionCaption As System.Windows.Forms.Label
    Friend WithEvents lblVersion As System.Windows.Forms.Label
    Friend WithEvents lblStatus As System.Windows.Forms.Label
    Friend WithEvents tmrLoading As System.Windows.Forms.Timer
    Friend WithEvents lblCompactFrameworkVersion As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblOsVersion As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(SplashScreen))
        Me.lblApplicationName = New System.Windows.Forms.Label
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
        Me.lblVersionCaption = New System.Windows.Forms.Label
        Me.lblVersion = New System.Windows.Forms.Label
        Me.lblStatus = New System.Windows.Forms.Label
        Me.tmrLoading = New System.Windows.Forms.Timer
        Me.lblCompactFrameworkVersion = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.lblOsVersion = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        '
        'lblApplicationName
        '
        Me.lblApplicationName.Font = New System.Drawing.Font("Microsoft Sans Serif", 20, System.Drawing.FontStyle.Bold)
        Me.lblApplicationName.Location = New System.Drawing.Point(72, 28)
        Me.lblApplicationName.Size = New System.Drawing.Size(156, 36)
        Me.lblApplicationName.Text = "Kiwi RF"
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(16, 28)
        Me.PictureBox1.Size = New System.Drawing.Size(36, 32)
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(24, 224)
        Me.ProgressBar1.Size = New System.Drawing.Size(196, 12)
        '
        'lblVersionCaption
        '
        Me.lblVersionCaption.Location = New System.Drawing.Point(24, 76)
        Me.lblVersionCaption.Size = New System.Drawing.Size(72, 16)
        Me.lblVersionCaption.Text = "App Version:"
        '
        'lblVersion
        '
        Me.lblVersion.Location = New System.Drawing.Point(96, 76)
        Me.lblVersion.Size = New System.Drawing.Size(132, 20)
        Me.lblVersion.Text = "lblVersion"
        '
        'lblStatus
        '
        Me.lblStatus.Location = New System.Drawing.Point(24, 200)
        Me.lblStatus.Size = New System.Drawing.Size(196, 16)
        Me.lblStatus.Text = "Loading...."
        Me.lblStatus.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblCompactFrameworkVersion
        '
        Me.lblCompactFrameworkVersion.Location = New System.Drawing.Point(96, 112)
        Me.lblCompactFrameworkVersion.Size = New System.Drawing.Size(132, 20)
        Me.lblCompactFrameworkVersion.Text = "lblCompactFrameworkVersion"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(24, 112)
        Me.Label2.Size = New System.Drawing.Size(72, 16)
        Me.Label2.Text = "CF Version:"
        '
        'lblOsVersion
        '
        Me.lblOsVersion.Location = New System.Drawing.Point(96, 144)
        Me.lblOsVersion.Size = New System.Drawing.Size(132, 48)
        Me.lblOsVersion.Text = "lblOsVersion"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(24, 144)
        Me.Label3.Size = New System.Drawing.Size(72, 16)
        Me.Label3.Text = "OS Version:"
        '
        'SplashScreen
        '
        Me.BackColor = System.Drawing.Color.Gold
        Me.Controls.Add(Me.lblOsVersion)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.lblCompactFrameworkVersion)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.lblStatus)
        Me.Controls.Add(Me.lblVersion)
        Me.Controls.Add(Me.lblVersionCaption)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.lblApplicationName)
        Me.MaximizeBox = False
        Me.Text = "Kiwi RF"

    End Sub

End Class

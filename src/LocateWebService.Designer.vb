Partial Class LocateWebService
    Inherits System.Windows.Forms.Form

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cmdSave As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents InputPanel1 As Microsoft.WindowsCE.Forms.InputPanel
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents txtWebserviceUrl1 As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtWebserviceUrl2 As System.Windows.Forms.TextBox
    Friend WithEvents txtWebserviceUrl3 As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(LocateWebService))
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtWebserviceUrl1 = New System.Windows.Forms.TextBox
        Me.cmdSave = New System.Windows.Forms.Button
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.Label3 = New System.Windows.Forms.Label
        Me.MainMenu1 = New System.Windows.Forms.MainMenu
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.txtWebserviceUrl2 = New System.Windows.Forms.TextBox
        Me.txtWebserviceUrl3 = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 8)
        Me.Label1.Size = New System.Drawing.Size(224, 40)
        Me.Label1.Text = "The webservice to connect to has not been setup or is incorrectly configured:"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(8, 64)
        Me.Label2.Size = New System.Drawing.Size(72, 24)
        Me.Label2.Text = "Webservice:"
        '
        'txtWebserviceUrl1
        '
        Me.txtWebserviceUrl1.Location = New System.Drawing.Point(49, 87)
        Me.txtWebserviceUrl1.Size = New System.Drawing.Size(166, 20)
        Me.txtWebserviceUrl1.Text = ""
        '
        'cmdSave
        '
        Me.cmdSave.Location = New System.Drawing.Point(8, 230)
        Me.cmdSave.Size = New System.Drawing.Size(72, 24)
        Me.cmdSave.Text = "Connect"
        '
        'cmdCancel
        '
        Me.cmdCancel.Location = New System.Drawing.Point(88, 230)
        Me.cmdCancel.Size = New System.Drawing.Size(144, 24)
        Me.cmdCancel.Text = "Work Disconnected"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(8, 182)
        Me.Label3.Size = New System.Drawing.Size(224, 32)
        Me.Label3.Text = "If you are currently outside of RF range, please move back into a coverage area."
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(9, 90)
        Me.Label4.Size = New System.Drawing.Size(40, 20)
        Me.Label4.Text = "http://"
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(216, 90)
        Me.Label5.Size = New System.Drawing.Size(10, 20)
        Me.Label5.Text = "/"
        '
        'txtWebserviceUrl2
        '
        Me.txtWebserviceUrl2.Location = New System.Drawing.Point(49, 115)
        Me.txtWebserviceUrl2.Size = New System.Drawing.Size(166, 20)
        Me.txtWebserviceUrl2.Text = ""
        '
        'txtWebserviceUrl3
        '
        Me.txtWebserviceUrl3.Location = New System.Drawing.Point(49, 144)
        Me.txtWebserviceUrl3.Size = New System.Drawing.Size(166, 20)
        Me.txtWebserviceUrl3.Text = ""
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(216, 117)
        Me.Label6.Size = New System.Drawing.Size(10, 20)
        Me.Label6.Text = "/"
        '
        'LocateWebService
        '
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.txtWebserviceUrl3)
        Me.Controls.Add(Me.txtWebserviceUrl2)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdSave)
        Me.Controls.Add(Me.txtWebserviceUrl1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Menu = Me.MainMenu1
        Me.MinimizeBox = False
        Me.Text = "Locate WebService"
    End Sub

End Class

Partial Public Class Logon
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cmdExit As System.Windows.Forms.Button
    Friend WithEvents cmdLogon As System.Windows.Forms.Button
    Friend WithEvents txtLogon As System.Windows.Forms.TextBox
    Friend WithEvents txtPassword As System.Windows.Forms.TextBox
    Friend WithEvents lstConnections As System.Windows.Forms.ListBox
    Friend WithEvents lblDatabaseConnection As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents prgLocations As System.Windows.Forms.ProgressBar
    Friend WithEvents lst As OpenNETCF.Windows.Forms.ListBoxEx

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(Logon))
        Me.txtLogon = New System.Windows.Forms.TextBox
        Me.txtPassword = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.cmdExit = New System.Windows.Forms.Button
        Me.cmdLogon = New System.Windows.Forms.Button
        Me.lblDatabaseConnection = New System.Windows.Forms.Label
        Me.lstConnections = New System.Windows.Forms.ListBox
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.prgLocations = New System.Windows.Forms.ProgressBar
        Me.lst = New OpenNETCF.Windows.Forms.ListBoxEx
        '
        'txtLogon
        '
        Me.txtLogon.Location = New System.Drawing.Point(80, 8)
        Me.txtLogon.Size = New System.Drawing.Size(152, 20)
        Me.txtLogon.Text = ""
        '
        'txtPassword
        '
        Me.txtPassword.Location = New System.Drawing.Point(80, 40)
        Me.txtPassword.PasswordChar = Microsoft.VisualBasic.ChrW(42)
        Me.txtPassword.Size = New System.Drawing.Size(152, 20)
        Me.txtPassword.Text = ""
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 8)
        Me.Label1.Size = New System.Drawing.Size(64, 16)
        Me.Label1.Text = "Login:"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(8, 40)
        Me.Label2.Size = New System.Drawing.Size(64, 16)
        Me.Label2.Text = "Password:"
        '
        'cmdExit
        '
        Me.cmdExit.Location = New System.Drawing.Point(152, 200)
        Me.cmdExit.Size = New System.Drawing.Size(80, 24)
        Me.cmdExit.Text = "Exit"
        '
        'cmdLogon
        '
        Me.cmdLogon.Location = New System.Drawing.Point(64, 200)
        Me.cmdLogon.Size = New System.Drawing.Size(80, 24)
        Me.cmdLogon.Text = "Login"
        '
        'lblDatabaseConnection
        '
        Me.lblDatabaseConnection.Location = New System.Drawing.Point(8, 72)
        Me.lblDatabaseConnection.Size = New System.Drawing.Size(224, 16)
        Me.lblDatabaseConnection.Text = "Select Database to login to:"
        '
        'lstConnections
        '
        Me.lstConnections.Location = New System.Drawing.Point(8, 88)
        Me.lstConnections.Size = New System.Drawing.Size(224, 93)
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(0, 230)
        Me.PictureBox1.Size = New System.Drawing.Size(240, 40)
        '
        'prgLocations
        '
        Me.prgLocations.Location = New System.Drawing.Point(8, 191)
        Me.prgLocations.Size = New System.Drawing.Size(224, 8)
        Me.prgLocations.Visible = False
        '
        'lst
        '
        Me.lst.BackColor = System.Drawing.SystemColors.Window
        Me.lst.DataSource = Nothing
        Me.lst.DisplayMember = Nothing
        Me.lst.EvenItemColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.lst.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lst.ImageList = Nothing
        Me.lst.ItemHeight = 13
        Me.lst.LineColor = System.Drawing.SystemColors.ControlText
        Me.lst.Location = New System.Drawing.Point(496, 16)
        Me.lst.SelectedIndex = -1
        Me.lst.ShowLines = False
        Me.lst.ShowScrollbar = True
        Me.lst.Size = New System.Drawing.Size(224, 88)
        Me.lst.Text = "ListBoxEx1"
        Me.lst.TopIndex = 0
        Me.lst.Visible = False
        Me.lst.WrapText = True
        '
        'Logon
        '
        Me.ClientSize = New System.Drawing.Size(730, 270)
        Me.ControlBox = False
        Me.Controls.Add(Me.lst)
        Me.Controls.Add(Me.prgLocations)
        Me.Controls.Add(Me.lstConnections)
        Me.Controls.Add(Me.lblDatabaseConnection)
        Me.Controls.Add(Me.cmdExit)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtPassword)
        Me.Controls.Add(Me.txtLogon)
        Me.Controls.Add(Me.cmdLogon)
        Me.Controls.Add(Me.PictureBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Text = "Kiwi Plus RF"

    End Sub

End Class

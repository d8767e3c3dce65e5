Partial Class XSenseRFID
    Inherits System.Windows.Forms.Form

    Friend WithEvents btnSend As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtPalletNumber As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtXSenseTag As System.Windows.Forms.TextBox

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.btnSend = New System.Windows.Forms.Button
        Me.btnClose = New System.Windows.Forms.Button
        Me.MainMenu1 = New System.Windows.Forms.MainMenu
        Me.txtXSenseTag = New System.Windows.Forms.TextBox
        Me.txtPalletNumber = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        '
        'btnSend
        '
        Me.btnSend.Enabled = False
        Me.btnSend.Location = New System.Drawing.Point(80, 216)
        Me.btnSend.Size = New System.Drawing.Size(72, 28)
        Me.btnSend.Text = "Send"
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(160, 216)
        Me.btnClose.Size = New System.Drawing.Size(72, 28)
        Me.btnClose.Text = "Close"
        '
        'txtXSenseTag
        '
        Me.txtXSenseTag.Location = New System.Drawing.Point(8, 80)
        Me.txtXSenseTag.Size = New System.Drawing.Size(224, 20)
        Me.txtXSenseTag.Text = ""
        '
        'txtPalletNumber
        '
        Me.txtPalletNumber.Location = New System.Drawing.Point(8, 136)
        Me.txtPalletNumber.Size = New System.Drawing.Size(224, 20)
        Me.txtPalletNumber.Text = ""
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 64)
        Me.Label1.Size = New System.Drawing.Size(208, 16)
        Me.Label1.Text = "XSense Tag :"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(8, 120)
        Me.Label2.Size = New System.Drawing.Size(208, 16)
        Me.Label2.Text = "Pallet :"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(8, 8)
        Me.Label3.Size = New System.Drawing.Size(224, 40)
        Me.Label3.Text = "Please scan the XSense Tag and Pallet to attach it to :"
        '
        'XSenseRFID
        '
        Me.ControlBox = False
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtPalletNumber)
        Me.Controls.Add(Me.txtXSenseTag)
        Me.Controls.Add(Me.btnSend)
        Me.Controls.Add(Me.btnClose)
        Me.MaximizeBox = False
        Me.Menu = Me.MainMenu1
        Me.MinimizeBox = False
        Me.Text = "XSenseRFID"

    End Sub

End Class

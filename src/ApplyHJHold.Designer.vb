Partial Class ApplyHJHold
    Inherits System.Windows.Forms.Form

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents txtPalletNumber As System.Windows.Forms.TextBox
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lst As System.Windows.Forms.ListBox
    Friend WithEvents btnClear As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblCurrentPalletCount As System.Windows.Forms.Label

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.txtPalletNumber = New System.Windows.Forms.TextBox
        Me.btnClose = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.lst = New System.Windows.Forms.ListBox
        Me.btnClear = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
        Me.lblCurrentPalletCount = New System.Windows.Forms.Label
        Me.MainMenu1 = New System.Windows.Forms.MainMenu
        '
        'txtPalletNumber
        '
        Me.txtPalletNumber.Location = New System.Drawing.Point(96, 160)
        Me.txtPalletNumber.Size = New System.Drawing.Size(136, 20)
        Me.txtPalletNumber.Text = ""
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(152, 232)
        Me.btnClose.Size = New System.Drawing.Size(80, 24)
        Me.btnClose.Text = "Close"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 160)
        Me.Label1.Size = New System.Drawing.Size(88, 16)
        Me.Label1.Text = "Pallet Number"
        '
        'lst
        '
        Me.lst.Location = New System.Drawing.Point(8, 24)
        Me.lst.Size = New System.Drawing.Size(224, 132)
        '
        'btnClear
        '
        Me.btnClear.Location = New System.Drawing.Point(8, 232)
        Me.btnClear.Size = New System.Drawing.Size(80, 24)
        Me.btnClear.Text = "Clear"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(8, 4)
        Me.Label2.Size = New System.Drawing.Size(116, 16)
        Me.Label2.Text = "Current Pallet Count :"
        '
        'lblCurrentPalletCount
        '
        Me.lblCurrentPalletCount.Location = New System.Drawing.Point(126, 4)
        Me.lblCurrentPalletCount.Size = New System.Drawing.Size(40, 16)
        '
        'ApplyHJHold
        '
        Me.ControlBox = False
        Me.Controls.Add(Me.lblCurrentPalletCount)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.btnClear)
        Me.Controls.Add(Me.lst)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.txtPalletNumber)
        Me.Menu = Me.MainMenu1
        Me.Text = "ApplyHJHold"

    End Sub


End Class

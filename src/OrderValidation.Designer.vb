Partial Class OrderValidation
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents txtOrder As System.Windows.Forms.TextBox
    Friend WithEvents lblOrder As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtPalletNumber As System.Windows.Forms.TextBox
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents picStatus As System.Windows.Forms.PictureBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblNumberOfPallets As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(OrderValidation))
        Me.txtOrder = New System.Windows.Forms.TextBox
        Me.lblOrder = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.txtPalletNumber = New System.Windows.Forms.TextBox
        Me.btnClose = New System.Windows.Forms.Button
        Me.picStatus = New System.Windows.Forms.PictureBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblNumberOfPallets = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Timer1 = New System.Windows.Forms.Timer
        '
        'txtOrder
        '
        Me.txtOrder.Location = New System.Drawing.Point(88, 8)
        Me.txtOrder.Size = New System.Drawing.Size(132, 20)
        Me.txtOrder.Text = ""
        '
        'lblOrder
        '
        Me.lblOrder.Location = New System.Drawing.Point(8, 8)
        Me.lblOrder.Size = New System.Drawing.Size(76, 16)
        Me.lblOrder.Text = "Delivery Req:"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(8, 56)
        Me.Label4.Size = New System.Drawing.Size(60, 20)
        Me.Label4.Text = "Pallet:"
        '
        'txtPalletNumber
        '
        Me.txtPalletNumber.Location = New System.Drawing.Point(88, 56)
        Me.txtPalletNumber.Size = New System.Drawing.Size(132, 20)
        Me.txtPalletNumber.Text = ""
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(136, 236)
        Me.btnClose.Size = New System.Drawing.Size(80, 28)
        Me.btnClose.Text = "Close (Esc)"
        '
        'picStatus
        '
        Me.picStatus.Location = New System.Drawing.Point(56, 88)
        Me.picStatus.Size = New System.Drawing.Size(136, 100)
        Me.picStatus.Visible = False
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 32)
        Me.Label1.Size = New System.Drawing.Size(92, 16)
        Me.Label1.Text = "# of Pallets:"
        '
        'lblNumberOfPallets
        '
        Me.lblNumberOfPallets.Location = New System.Drawing.Point(92, 32)
        Me.lblNumberOfPallets.Size = New System.Drawing.Size(76, 16)
        Me.lblNumberOfPallets.Text = "0"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(16, 192)
        Me.Label2.Size = New System.Drawing.Size(212, 40)
        Me.Label2.Text = "Order Validation, checks for pallets that have been allocated in kiwi plus to an " & _
            "order.  "
        '
        'Timer1
        '
        Me.Timer1.Interval = 3000
        '
        'OrderValidation
        '
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.lblNumberOfPallets)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.picStatus)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.txtPalletNumber)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.lblOrder)
        Me.Controls.Add(Me.txtOrder)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimizeBox = False
        Me.Text = "Order Validation"

    End Sub

End Class

Partial Class Transfers
Inherits System.Windows.Forms.Form

    Friend WithEvents radExternal As System.Windows.Forms.RadioButton
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TabCoolstore As System.Windows.Forms.TabPage
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtPalletNumber As System.Windows.Forms.TextBox
    Friend WithEvents txtSource As System.Windows.Forms.TextBox
    Friend WithEvents txtIsoDate As System.Windows.Forms.TextBox
    Friend WithEvents txtDestination As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents radInternal As System.Windows.Forms.RadioButton
    Friend WithEvents btnRemove As System.Windows.Forms.Button
    Friend WithEvents grdPallets As System.Windows.Forms.DataGrid
    Friend WithEvents lblTotalPalletCount As System.Windows.Forms.Label
    Friend WithEvents tabTransfers As System.Windows.Forms.TabControl
    Friend WithEvents txtTransferRef As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer. 
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.tabTransfers = New System.Windows.Forms.TabControl
        Me.TabCoolstore = New System.Windows.Forms.TabPage
        Me.lblTotalPalletCount = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.grdPallets = New System.Windows.Forms.DataGrid
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.txtIsoDate = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.txtDestination = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.txtSource = New System.Windows.Forms.TextBox
        Me.radExternal = New System.Windows.Forms.RadioButton
        Me.radInternal = New System.Windows.Forms.RadioButton
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtPalletNumber = New System.Windows.Forms.TextBox
        Me.btnRemove = New System.Windows.Forms.Button
        Me.txtTransferRef = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.tabTransfers.Controls.Add(Me.TabCoolstore)
        Me.tabTransfers.SelectedIndex = 0
        Me.tabTransfers.Size = New System.Drawing.Size(322, 320)
        Me.TabCoolstore.Controls.Add(Me.lblTotalPalletCount)
        Me.TabCoolstore.Controls.Add(Me.Label9)
        Me.TabCoolstore.Controls.Add(Me.grdPallets)
        Me.TabCoolstore.Controls.Add(Me.Label7)
        Me.TabCoolstore.Controls.Add(Me.Label6)
        Me.TabCoolstore.Controls.Add(Me.txtIsoDate)
        Me.TabCoolstore.Controls.Add(Me.Label5)
        Me.TabCoolstore.Controls.Add(Me.txtDestination)
        Me.TabCoolstore.Controls.Add(Me.Label4)
        Me.TabCoolstore.Controls.Add(Me.txtSource)
        Me.TabCoolstore.Controls.Add(Me.radExternal)
        Me.TabCoolstore.Controls.Add(Me.radInternal)
        Me.TabCoolstore.Controls.Add(Me.Label3)
        Me.TabCoolstore.Controls.Add(Me.txtPalletNumber)
        Me.TabCoolstore.Controls.Add(Me.btnRemove)
        Me.TabCoolstore.Controls.Add(Me.txtTransferRef)
        Me.TabCoolstore.Controls.Add(Me.Label1)
        Me.TabCoolstore.Location = New System.Drawing.Point(4, 4)
        Me.TabCoolstore.Size = New System.Drawing.Size(314, 294)
        Me.TabCoolstore.Text = "Transfer Details"
        Me.lblTotalPalletCount.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblTotalPalletCount.Location = New System.Drawing.Point(168, 144)
        Me.lblTotalPalletCount.Size = New System.Drawing.Size(60, 16)
        Me.lblTotalPalletCount.Text = "0"
        Me.Label9.Location = New System.Drawing.Point(160, 124)
        Me.Label9.Size = New System.Drawing.Size(68, 16)
        Me.Label9.Text = "Pallet Total:"
        Me.grdPallets.Location = New System.Drawing.Point(8, 124)
        Me.grdPallets.Size = New System.Drawing.Size(148, 108)
        Me.grdPallets.Text = "DataGrid1"
        Me.Label7.Location = New System.Drawing.Point(10, 4)
        Me.Label7.Size = New System.Drawing.Size(78, 16)
        Me.Label7.Text = "Transfer Type:"
        Me.Label6.Location = New System.Drawing.Point(10, 100)
        Me.Label6.Size = New System.Drawing.Size(60, 16)
        Me.Label6.Text = "ISO Date:"
        Me.txtIsoDate.Location = New System.Drawing.Point(80, 98)
        Me.txtIsoDate.ReadOnly = True
        Me.txtIsoDate.Size = New System.Drawing.Size(76, 20)
        Me.txtIsoDate.Text = ""
        Me.Label5.Location = New System.Drawing.Point(12, 76)
        Me.Label5.Size = New System.Drawing.Size(64, 16)
        Me.Label5.Text = "Destination:"
        Me.txtDestination.Location = New System.Drawing.Point(80, 72)
        Me.txtDestination.ReadOnly = True
        Me.txtDestination.Size = New System.Drawing.Size(76, 20)
        Me.txtDestination.Text = ""
        Me.Label4.Location = New System.Drawing.Point(10, 52)
        Me.Label4.Size = New System.Drawing.Size(48, 16)
        Me.Label4.Text = "Source:"
        Me.txtSource.Location = New System.Drawing.Point(80, 48)
        Me.txtSource.ReadOnly = True
        Me.txtSource.Size = New System.Drawing.Size(76, 20)
        Me.txtSource.Text = ""
        Me.radExternal.Location = New System.Drawing.Point(164, 4)
        Me.radExternal.Size = New System.Drawing.Size(72, 16)
        Me.radExternal.Text = "External"
        Me.radInternal.Location = New System.Drawing.Point(96, 4)
        Me.radInternal.Size = New System.Drawing.Size(64, 16)
        Me.radInternal.Text = "Internal"
        Me.Label3.Location = New System.Drawing.Point(4, 236)
        Me.Label3.Size = New System.Drawing.Size(40, 16)
        Me.Label3.Text = "Pallet:"
        Me.txtPalletNumber.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold)
        Me.txtPalletNumber.Location = New System.Drawing.Point(44, 236)
        Me.txtPalletNumber.Size = New System.Drawing.Size(188, 26)
        Me.txtPalletNumber.Text = ""
        Me.btnRemove.Location = New System.Drawing.Point(160, 208)
        Me.btnRemove.Size = New System.Drawing.Size(72, 24)
        Me.btnRemove.Text = "Remove"
        Me.txtTransferRef.Location = New System.Drawing.Point(80, 24)
        Me.txtTransferRef.Size = New System.Drawing.Size(76, 20)
        Me.txtTransferRef.Text = ""
        Me.Label1.Location = New System.Drawing.Point(10, 28)
        Me.Label1.Size = New System.Drawing.Size(72, 16)
        Me.Label1.Text = "Transfer Ref:"
        Me.ClientSize = New System.Drawing.Size(322, 403)
        Me.Controls.Add(Me.tabTransfers)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Text = "Transfers"

    End Sub

End Class

Partial Public Class PalletList
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents txtMessage As System.Windows.Forms.TextBox
    Friend WithEvents grd As System.Windows.Forms.DataGrid
    Friend WithEvents btn As System.Windows.Forms.Button
    Friend WithEvents btnAck As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cmbFilter As System.Windows.Forms.ComboBox

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.grd = New System.Windows.Forms.DataGrid()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.txtMessage = New System.Windows.Forms.TextBox()
        Me.btn = New System.Windows.Forms.Button()
        Me.btnAck = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cmbFilter = New System.Windows.Forms.ComboBox()
        '
        'grd
        '
        Me.grd.Location = New System.Drawing.Point(8, 29)
        Me.grd.Size = New System.Drawing.Size(224, 120)
        Me.grd.Text = "DataGrid1"
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(176, 200)
        Me.btnClose.Size = New System.Drawing.Size(56, 24)
        Me.btnClose.Text = "Close"
        '
        'txtMessage
        '
        Me.txtMessage.Location = New System.Drawing.Point(8, 154)
        Me.txtMessage.Multiline = True
        Me.txtMessage.ScrollBars = System.Windows.Forms.ScrollBars.Horizontal
        Me.txtMessage.Size = New System.Drawing.Size(224, 40)
        Me.txtMessage.Text = ""
        '
        'btn
        '
        Me.btn.Location = New System.Drawing.Point(8, 200)
        Me.btn.Size = New System.Drawing.Size(96, 24)
        '
        'btnAck
        '
        Me.btnAck.Location = New System.Drawing.Point(112, 200)
        Me.btnAck.Size = New System.Drawing.Size(56, 24)
        Me.btnAck.Text = "Ack"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(8, 8)
        Me.Label2.Size = New System.Drawing.Size(40, 16)
        Me.Label2.Text = "Filter :"
        '
        'cmbFilter
        '
        Me.cmbFilter.Location = New System.Drawing.Point(48, 4)
        Me.cmbFilter.Size = New System.Drawing.Size(184, 21)
        '
        'PalletList
        '
        Me.ControlBox = False
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.cmbFilter)
        Me.Controls.Add(Me.btnAck)
        Me.Controls.Add(Me.btn)
        Me.Controls.Add(Me.txtMessage)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.grd)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Text = "PalletList"

    End Sub

End Class

Partial Class UserMessages
#Region " Windows Form Designer generated code "

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.btnRefreshMessages = New System.Windows.Forms.Button
        Me.grd = New System.Windows.Forms.DataGrid
        Me.btnClose = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblLastUpdate = New System.Windows.Forms.Label
        Me.cmbFilter = New System.Windows.Forms.ComboBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.btnCSLoadMap = New System.Windows.Forms.Button
        '
        'btnRefreshMessages
        '
        Me.btnRefreshMessages.Location = New System.Drawing.Point(112, 184)
        Me.btnRefreshMessages.Size = New System.Drawing.Size(56, 24)
        Me.btnRefreshMessages.Text = "Refresh"
        '
        'grd
        '
        Me.grd.Location = New System.Drawing.Point(8, 24)
        Me.grd.Size = New System.Drawing.Size(224, 136)
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(176, 184)
        Me.btnClose.Size = New System.Drawing.Size(56, 24)
        Me.btnClose.Text = "Close"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 165)
        Me.Label1.Size = New System.Drawing.Size(72, 16)
        Me.Label1.Text = "Last Update :"
        '
        'lblLastUpdate
        '
        Me.lblLastUpdate.Location = New System.Drawing.Point(80, 165)
        Me.lblLastUpdate.Size = New System.Drawing.Size(152, 16)
        '
        'cmbFilter
        '
        Me.cmbFilter.Location = New System.Drawing.Point(48, 1)
        Me.cmbFilter.Size = New System.Drawing.Size(184, 21)
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(8, 4)
        Me.Label2.Size = New System.Drawing.Size(40, 16)
        Me.Label2.Text = "Filter :"
        '
        'btnCSLoadMap
        '
        Me.btnCSLoadMap.Location = New System.Drawing.Point(8, 184)
        Me.btnCSLoadMap.Size = New System.Drawing.Size(96, 24)
        Me.btnCSLoadMap.Text = "CS Load Map"
        '
        'UserMessages
        '
        Me.ControlBox = False
        Me.Controls.Add(Me.btnCSLoadMap)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.cmbFilter)
        Me.Controls.Add(Me.lblLastUpdate)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnRefreshMessages)
        Me.Controls.Add(Me.grd)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Text = "UserMessages"

    End Sub
#End Region
    Friend WithEvents btnRefreshMessages As System.Windows.Forms.Button
    Friend WithEvents grd As System.Windows.Forms.DataGrid
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblLastUpdate As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cmbFilter As System.Windows.Forms.ComboBox
    Friend WithEvents btnCSLoadMap As System.Windows.Forms.Button
End Class

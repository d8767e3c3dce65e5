Partial Class RoomEnquiry
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Friend WithEvents btnRefresh As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cmbRooms As System.Windows.Forms.ComboBox
    Friend WithEvents datRoomData As System.Windows.Forms.DataGrid
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.btnRefresh = New System.Windows.Forms.Button()
        Me.cmbRooms = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.datRoomData = New System.Windows.Forms.DataGrid()
        '
        'btnRefresh
        '
        Me.btnRefresh.Location = New System.Drawing.Point(172, 2)
        Me.btnRefresh.Size = New System.Drawing.Size(64, 24)
        Me.btnRefresh.Text = "Refresh"
        '
        'cmbRooms
        '
        Me.cmbRooms.Location = New System.Drawing.Point(52, 3)
        Me.cmbRooms.Size = New System.Drawing.Size(112, 21)
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(4, 7)
        Me.Label2.Size = New System.Drawing.Size(40, 16)
        Me.Label2.Text = "Room:"
        '
        'datRoomData
        '
        Me.datRoomData.Location = New System.Drawing.Point(8, 32)
        Me.datRoomData.Size = New System.Drawing.Size(224, 192)
        Me.datRoomData.Text = "DataGrid1"
        '
        'RoomEnquiry
        '
        Me.Controls.Add(Me.datRoomData)
        Me.Controls.Add(Me.btnRefresh)
        Me.Controls.Add(Me.cmbRooms)
        Me.Controls.Add(Me.Label2)
        Me.Text = "RoomQuery"

    End Sub

#End Region

End Class

Partial Class RowEnquiry
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Friend WithEvents lstRows As System.Windows.Forms.ListBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnRefresh As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label
        Me.btnRefresh = New System.Windows.Forms.Button
        Me.lstRows = New System.Windows.Forms.ListBox
        Me.btnClose = New System.Windows.Forms.Button
        Me.ComboBox2 = New System.Windows.Forms.ComboBox
        Me.Label2 = New System.Windows.Forms.Label
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 8)
        Me.Label1.Size = New System.Drawing.Size(40, 16)
        Me.Label1.Text = "Row:"
        '
        'btnRefresh
        '
        Me.btnRefresh.Location = New System.Drawing.Point(176, 2)
        Me.btnRefresh.Size = New System.Drawing.Size(64, 24)
        Me.btnRefresh.Text = "Refresh"
        '
        'lstRows
        '
        Me.lstRows.Location = New System.Drawing.Point(8, 32)
        Me.lstRows.Size = New System.Drawing.Size(232, 197)
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(160, 240)
        Me.btnClose.Size = New System.Drawing.Size(80, 24)
        Me.btnClose.Text = "Close"
        '
        'ComboBox2
        '
        Me.ComboBox2.Location = New System.Drawing.Point(56, 3)
        Me.ComboBox2.Size = New System.Drawing.Size(112, 21)
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(8, 8)
        Me.Label2.Size = New System.Drawing.Size(40, 16)
        Me.Label2.Text = "Room:"
        '
        'RowEnquiry
        '
        Me.ClientSize = New System.Drawing.Size(242, 270)
        Me.ControlBox = False
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.lstRows)
        Me.Controls.Add(Me.btnRefresh)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.ComboBox2)
        Me.Controls.Add(Me.Label2)
        Me.Text = "RowQuery"

    End Sub

#End Region

End Class

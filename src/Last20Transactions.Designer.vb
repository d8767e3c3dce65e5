Partial Class Last20Transactions
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents DataGrid1 As System.Windows.Forms.DataGrid
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.DataGrid1 = New System.Windows.Forms.DataGrid
        Me.btnClose = New System.Windows.Forms.Button
        '
        'DataGrid1
        '
        Me.DataGrid1.Location = New System.Drawing.Point(8, 8)
        Me.DataGrid1.Size = New System.Drawing.Size(224, 224)
        Me.DataGrid1.Text = "DataGrid1"
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(160, 240)
        Me.btnClose.Size = New System.Drawing.Size(72, 24)
        Me.btnClose.Text = "Close"
        '
        'Last20Transactions
        '
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.DataGrid1)
        Me.Text = "Last20Transactions"

    End Sub

End Class

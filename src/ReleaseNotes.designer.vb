Partial Class ReleaseNotes
    Inherits System.Windows.Forms.Form

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents lst As OpenNETCF.Windows.Forms.ListBoxEx

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lst = New OpenNETCF.Windows.Forms.ListBoxEx
        Me.btnClose = New System.Windows.Forms.Button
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
        Me.lst.Location = New System.Drawing.Point(8, 8)
        Me.lst.SelectedIndex = -1
        Me.lst.ShowLines = False
        Me.lst.ShowScrollbar = True
        Me.lst.Size = New System.Drawing.Size(224, 240)
        Me.lst.Text = "ListBoxEx1"
        Me.lst.TopIndex = 0
        Me.lst.WrapText = True
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(152, 256)
        Me.btnClose.Size = New System.Drawing.Size(80, 28)
        Me.btnClose.Text = "Close (Esc)"
        '
        'ReleaseNotes
        '
        Me.ClientSize = New System.Drawing.Size(240, 295)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.lst)
        Me.Text = "ReleaseNotes"

    End Sub
    Friend WithEvents btnClose As System.Windows.Forms.Button
End Class

Partial Class MessageDisplay
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblMessageSent As System.Windows.Forms.Label
    Friend WithEvents btnAck As System.Windows.Forms.Button
    Friend WithEvents txtDisplay As System.Windows.Forms.TextBox
    Friend WithEvents Button1 As System.Windows.Forms.Button

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.Button1 = New System.Windows.Forms.Button
        Me.txtDisplay = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblMessageSent = New System.Windows.Forms.Label
        Me.btnAck = New System.Windows.Forms.Button

        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(160, 168)
        Me.Button1.Size = New System.Drawing.Size(72, 24)
        Me.Button1.Text = "Close"
        '
        'txtDisplay
        '
        Me.txtDisplay.Location = New System.Drawing.Point(8, 24)
        Me.txtDisplay.Multiline = True
        Me.txtDisplay.Size = New System.Drawing.Size(224, 136)
        Me.txtDisplay.Text = "TextBox1"

        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 8)
        Me.Label1.Size = New System.Drawing.Size(88, 16)
        Me.Label1.Text = "Message Sent :"
        '
        'lblMessageSent
        '
        Me.lblMessageSent.Location = New System.Drawing.Point(96, 8)
        Me.lblMessageSent.Size = New System.Drawing.Size(136, 16)
        '
        'btnAck
        '
        Me.btnAck.Location = New System.Drawing.Point(80, 168)
        Me.btnAck.Size = New System.Drawing.Size(72, 24)
        Me.btnAck.Text = "Ack"
        '
        'MessageDisplay
        '
        Me.ControlBox = False
        Me.Controls.Add(Me.btnAck)
        Me.Controls.Add(Me.lblMessageSent)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtDisplay)
        Me.Controls.Add(Me.Button1)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Text = "MessageDisplay"

    End Sub

#End Region

End Class

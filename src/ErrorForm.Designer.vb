Partial Class ErrorForm
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblCodeModule As System.Windows.Forms.Label
    Friend WithEvents lblCodeProcedure As System.Windows.Forms.Label
    Friend WithEvents txtErrorMessage As System.Windows.Forms.TextBox
    Friend WithEvents btnOk As System.Windows.Forms.Button

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.lblCodeModule = New System.Windows.Forms.Label
        Me.lblCodeProcedure = New System.Windows.Forms.Label
        Me.txtErrorMessage = New System.Windows.Forms.TextBox
        Me.btnOk = New System.Windows.Forms.Button
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 8)
        Me.Label1.Size = New System.Drawing.Size(72, 16)
        Me.Label1.Text = "Module :"
        '
        'lblCodeModule
        '
        Me.lblCodeModule.Location = New System.Drawing.Point(80, 8)
        Me.lblCodeModule.Size = New System.Drawing.Size(152, 16)
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(8, 28)
        Me.Label2.Size = New System.Drawing.Size(72, 16)
        Me.Label2.Text = "Procedure :"
        '
        'lblCodeProcedure
        '
        Me.lblCodeProcedure.Location = New System.Drawing.Point(80, 28)
        Me.lblCodeProcedure.Size = New System.Drawing.Size(152, 16)
        '
        'txtErrorMessage
        '
        Me.txtErrorMessage.Location = New System.Drawing.Point(8, 48)
        Me.txtErrorMessage.Multiline = True
        Me.txtErrorMessage.ReadOnly = True
        Me.txtErrorMessage.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtErrorMessage.Size = New System.Drawing.Size(224, 176)
        '
        'btnOk
        '
        Me.btnOk.Location = New System.Drawing.Point(160, 232)
        Me.btnOk.Size = New System.Drawing.Size(72, 24)
        Me.btnOk.Text = "OK"
        '
        'ErrorForm
        '
        Me.AcceptButton = Me.btnOk
        Me.ClientSize = New System.Drawing.Size(240, 264)
        Me.ControlBox = False
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.txtErrorMessage)
        Me.Controls.Add(Me.lblCodeProcedure)
        Me.Controls.Add(Me.lblCodeModule)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Text = "Error"

    End Sub

#End Region

End Class

Partial Class ChangePalletPackType
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents txtPallet As System.Windows.Forms.TextBox
    Friend WithEvents btnSavePallet As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblResult As System.Windows.Forms.Label
    Friend WithEvents lblCurrentPackType As System.Windows.Forms.Label
    Friend WithEvents lblCurrentPackCount As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lst As System.Windows.Forms.ListBox
    Friend WithEvents lblResultPacks As System.Windows.Forms.Label

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.txtPallet = New System.Windows.Forms.TextBox
        Me.btnSavePallet = New System.Windows.Forms.Button
        Me.btnClose = New System.Windows.Forms.Button
        Me.MainMenu1 = New System.Windows.Forms.MainMenu
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblCurrentPackType = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.lblResult = New System.Windows.Forms.Label
        Me.lblCurrentPackCount = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.lst = New System.Windows.Forms.ListBox
        Me.lblResultPacks = New System.Windows.Forms.Label
        '
        'txtPallet
        '
        Me.txtPallet.Location = New System.Drawing.Point(8, 4)
        Me.txtPallet.Size = New System.Drawing.Size(224, 20)
        Me.txtPallet.Text = ""
        '
        'btnSavePallet
        '
        Me.btnSavePallet.Enabled = False
        Me.btnSavePallet.Location = New System.Drawing.Point(8, 208)
        Me.btnSavePallet.Size = New System.Drawing.Size(104, 32)
        Me.btnSavePallet.Text = "Save Pallet"
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(128, 208)
        Me.btnClose.Size = New System.Drawing.Size(104, 32)
        Me.btnClose.Text = "Close"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 32)
        Me.Label1.Size = New System.Drawing.Size(112, 16)
        Me.Label1.Text = "Current Pack Type :"
        '
        'lblCurrentPackType
        '
        Me.lblCurrentPackType.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblCurrentPackType.Location = New System.Drawing.Point(136, 32)
        Me.lblCurrentPackType.Size = New System.Drawing.Size(96, 16)
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(8, 74)
        Me.Label2.Size = New System.Drawing.Size(224, 16)
        Me.Label2.Text = "Allowed PackType(s) :"
        '
        'lblResult
        '
        Me.lblResult.Location = New System.Drawing.Point(8, 168)
        Me.lblResult.Size = New System.Drawing.Size(224, 16)
        '
        'lblCurrentPackCount
        '
        Me.lblCurrentPackCount.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblCurrentPackCount.Location = New System.Drawing.Point(136, 54)
        Me.lblCurrentPackCount.Size = New System.Drawing.Size(96, 16)
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(8, 54)
        Me.Label4.Size = New System.Drawing.Size(128, 16)
        Me.Label4.Text = "Current Pack Count :"
        '
        'lst
        '
        Me.lst.Location = New System.Drawing.Point(8, 92)
        Me.lst.Size = New System.Drawing.Size(224, 67)
        '
        'lblResultPacks
        '
        Me.lblResultPacks.Location = New System.Drawing.Point(8, 185)
        Me.lblResultPacks.Size = New System.Drawing.Size(224, 16)
        '
        'ChangePalletPackType
        '
        Me.ControlBox = False
        Me.Controls.Add(Me.lblResultPacks)
        Me.Controls.Add(Me.lst)
        Me.Controls.Add(Me.lblCurrentPackCount)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.lblResult)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.lblCurrentPackType)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnSavePallet)
        Me.Controls.Add(Me.txtPallet)
        Me.Menu = Me.MainMenu1
        Me.Text = "Change Pack Type"

    End Sub

End Class

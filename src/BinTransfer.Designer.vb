Partial Class BinTransfer
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents btnSend As System.Windows.Forms.Button
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lblBinCount As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents btnNew As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnRemove As System.Windows.Forms.Button
    Friend WithEvents lstBinList As System.Windows.Forms.ListBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtBinNumber As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtDocketNumber As System.Windows.Forms.TextBox
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents cmbTo As System.Windows.Forms.ComboBox
    Friend WithEvents cmbFrom As System.Windows.Forms.ComboBox
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.btnSend = New System.Windows.Forms.Button
        Me.cmbTo = New System.Windows.Forms.ComboBox
        Me.cmbFrom = New System.Windows.Forms.ComboBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.lblBinCount = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.btnNew = New System.Windows.Forms.Button
        Me.Label3 = New System.Windows.Forms.Label
        Me.btnRemove = New System.Windows.Forms.Button
        Me.lstBinList = New System.Windows.Forms.ListBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtBinNumber = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtDocketNumber = New System.Windows.Forms.TextBox
        Me.btnClose = New System.Windows.Forms.Button
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.MainMenu1 = New System.Windows.Forms.MainMenu
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.btnSend)
        Me.TabPage1.Controls.Add(Me.cmbTo)
        Me.TabPage1.Controls.Add(Me.cmbFrom)
        Me.TabPage1.Controls.Add(Me.Label6)
        Me.TabPage1.Controls.Add(Me.Label5)
        Me.TabPage1.Controls.Add(Me.lblBinCount)
        Me.TabPage1.Controls.Add(Me.Label4)
        Me.TabPage1.Controls.Add(Me.btnNew)
        Me.TabPage1.Controls.Add(Me.Label3)
        Me.TabPage1.Controls.Add(Me.btnRemove)
        Me.TabPage1.Controls.Add(Me.lstBinList)
        Me.TabPage1.Controls.Add(Me.Label2)
        Me.TabPage1.Controls.Add(Me.txtBinNumber)
        Me.TabPage1.Controls.Add(Me.Label1)
        Me.TabPage1.Controls.Add(Me.txtDocketNumber)
        Me.TabPage1.Controls.Add(Me.btnClose)
        Me.TabPage1.Location = New System.Drawing.Point(4, 4)
        Me.TabPage1.Size = New System.Drawing.Size(234, 302)
        Me.TabPage1.Text = "TabPage1"
        '
        'btnSend
        '
        Me.btnSend.Location = New System.Drawing.Point(120, 242)
        Me.btnSend.Size = New System.Drawing.Size(50, 24)
        Me.btnSend.Text = "Send"
        '
        'cmbTo
        '
        Me.cmbTo.Location = New System.Drawing.Point(71, 47)
        Me.cmbTo.Size = New System.Drawing.Size(158, 21)
        '
        'cmbFrom
        '
        Me.cmbFrom.Location = New System.Drawing.Point(71, 24)
        Me.cmbFrom.Size = New System.Drawing.Size(158, 21)
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(4, 51)
        Me.Label6.Size = New System.Drawing.Size(60, 16)
        Me.Label6.Text = "To:"
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(4, 28)
        Me.Label5.Size = New System.Drawing.Size(60, 16)
        Me.Label5.Text = "From:"
        '
        'lblBinCount
        '
        Me.lblBinCount.Location = New System.Drawing.Point(209, 91)
        Me.lblBinCount.Size = New System.Drawing.Size(25, 26)
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(143, 92)
        Me.Label4.Size = New System.Drawing.Size(60, 26)
        Me.Label4.Text = "Total Bins:"
        '
        'btnNew
        '
        Me.btnNew.Location = New System.Drawing.Point(2, 242)
        Me.btnNew.Size = New System.Drawing.Size(56, 24)
        Me.btnNew.Text = "New"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(4, 78)
        Me.Label3.Size = New System.Drawing.Size(48, 16)
        Me.Label3.Text = "Bin List"
        '
        'btnRemove
        '
        Me.btnRemove.Location = New System.Drawing.Point(144, 157)
        Me.btnRemove.Size = New System.Drawing.Size(72, 24)
        Me.btnRemove.Text = "Delete Bin"
        '
        'lstBinList
        '
        Me.lstBinList.Location = New System.Drawing.Point(2, 95)
        Me.lstBinList.Size = New System.Drawing.Size(140, 93)
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(4, 193)
        Me.Label2.Size = New System.Drawing.Size(56, 16)
        Me.Label2.Text = "Bin No."
        '
        'txtBinNumber
        '
        Me.txtBinNumber.Location = New System.Drawing.Point(2, 209)
        Me.txtBinNumber.MaxLength = 10
        Me.txtBinNumber.Size = New System.Drawing.Size(89, 20)
        Me.txtBinNumber.Text = ""
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(4, 3)
        Me.Label1.Size = New System.Drawing.Size(62, 16)
        Me.Label1.Text = "Docket No."
        '
        'txtDocketNumber
        '
        Me.txtDocketNumber.Location = New System.Drawing.Point(71, 1)
        Me.txtDocketNumber.MaxLength = 8
        Me.txtDocketNumber.Size = New System.Drawing.Size(88, 20)
        Me.txtDocketNumber.Text = ""
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(173, 242)
        Me.btnClose.Size = New System.Drawing.Size(56, 24)
        Me.btnClose.Text = "Close"
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(242, 328)
        '
        'BinTransfer
        '
        Me.ClientSize = New System.Drawing.Size(242, 304)
        Me.Controls.Add(Me.TabControl1)
        Me.Menu = Me.MainMenu1

    End Sub

#End Region
End Class

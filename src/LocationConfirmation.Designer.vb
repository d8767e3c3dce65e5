<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LocationConfirmation
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(LocationConfirmation))
        Me.cmdYes = New System.Windows.Forms.Button()
        Me.cmdNo = New System.Windows.Forms.Button()
        Me.lblStoreCaption = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblPalletNumber = New System.Windows.Forms.Label()
        Me.lblLocationHeight = New System.Windows.Forms.Label()
        Me.lblLocationColumn = New System.Windows.Forms.Label()
        Me.lblLocationRow = New System.Windows.Forms.Label()
        Me.lblLocationRoom = New System.Windows.Forms.Label()
        Me.lblLocationStore = New System.Windows.Forms.Label()
        Me.lblConfirmation = New System.Windows.Forms.Label()
        '
        'cmdYes
        '
        Me.cmdYes.Location = New System.Drawing.Point(52, 220)
        Me.cmdYes.Size = New System.Drawing.Size(68, 32)
        Me.cmdYes.Text = "Yes (F1)"
        '
        'cmdNo
        '
        Me.cmdNo.Location = New System.Drawing.Point(128, 220)
        Me.cmdNo.Size = New System.Drawing.Size(68, 32)
        Me.cmdNo.Text = "No (Esc)"
        '
        'lblStoreCaption
        '
        Me.lblStoreCaption.Location = New System.Drawing.Point(8, 8)
        Me.lblStoreCaption.Size = New System.Drawing.Size(80, 24)
        Me.lblStoreCaption.Text = "Store:"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(8, 36)
        Me.Label2.Size = New System.Drawing.Size(80, 24)
        Me.Label2.Text = "Room:"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(8, 68)
        Me.Label3.Size = New System.Drawing.Size(80, 24)
        Me.Label3.Text = "Row:"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(8, 100)
        Me.Label4.Size = New System.Drawing.Size(80, 24)
        Me.Label4.Text = "Column:"
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(8, 132)
        Me.Label5.Size = New System.Drawing.Size(80, 24)
        Me.Label5.Text = "Height:"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 162)
        Me.Label1.Size = New System.Drawing.Size(80, 24)
        Me.Label1.Text = "Pallet:"
        '
        'lblPalletNumber
        '
        Me.lblPalletNumber.Location = New System.Drawing.Point(96, 162)
        Me.lblPalletNumber.Size = New System.Drawing.Size(136, 24)
        '
        'lblLocationHeight
        '
        Me.lblLocationHeight.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold)
        Me.lblLocationHeight.Location = New System.Drawing.Point(96, 132)
        Me.lblLocationHeight.Size = New System.Drawing.Size(136, 24)
        '
        'lblLocationColumn
        '
        Me.lblLocationColumn.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold)
        Me.lblLocationColumn.Location = New System.Drawing.Point(96, 100)
        Me.lblLocationColumn.Size = New System.Drawing.Size(136, 24)
        '
        'lblLocationRow
        '
        Me.lblLocationRow.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold)
        Me.lblLocationRow.Location = New System.Drawing.Point(96, 68)
        Me.lblLocationRow.Size = New System.Drawing.Size(136, 24)
        '
        'lblLocationRoom
        '
        Me.lblLocationRoom.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold)
        Me.lblLocationRoom.Location = New System.Drawing.Point(96, 36)
        Me.lblLocationRoom.Size = New System.Drawing.Size(136, 24)
        '
        'lblLocationStore
        '
        Me.lblLocationStore.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold)
        Me.lblLocationStore.Location = New System.Drawing.Point(96, 8)
        Me.lblLocationStore.Size = New System.Drawing.Size(136, 24)
        '
        'lblConfirmation
        '
        Me.lblConfirmation.Location = New System.Drawing.Point(64, 196)
        Me.lblConfirmation.Size = New System.Drawing.Size(124, 20)
        Me.lblConfirmation.Text = "Details are correct?"
        '
        'LocationConfirmation
        '
        Me.Controls.Add(Me.lblConfirmation)
        Me.Controls.Add(Me.lblPalletNumber)
        Me.Controls.Add(Me.lblLocationHeight)
        Me.Controls.Add(Me.lblLocationColumn)
        Me.Controls.Add(Me.lblLocationRow)
        Me.Controls.Add(Me.lblLocationRoom)
        Me.Controls.Add(Me.lblLocationStore)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.lblStoreCaption)
        Me.Controls.Add(Me.cmdNo)
        Me.Controls.Add(Me.cmdYes)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimizeBox = False
        Me.Text = "Confirmation"

    End Sub
    Friend WithEvents cmdYes As System.Windows.Forms.Button
    Friend WithEvents cmdNo As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lblStoreCaption As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblPalletNumber As System.Windows.Forms.Label
    Friend WithEvents lblLocationHeight As System.Windows.Forms.Label
    Friend WithEvents lblLocationColumn As System.Windows.Forms.Label
    Friend WithEvents lblLocationRow As System.Windows.Forms.Label
    Friend WithEvents lblLocationRoom As System.Windows.Forms.Label
    Friend WithEvents lblLocationStore As System.Windows.Forms.Label
    Friend WithEvents lblConfirmation As System.Windows.Forms.Label
End Class

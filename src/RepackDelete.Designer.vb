Partial Class RepackDelete
    Inherits System.Windows.Forms.Form

   'Form overrides dispose to clean up the component list.
   Protected Overrides Sub Dispose(ByVal disposing As Boolean)
      MyBase.Dispose(disposing)
   End Sub
   Friend WithEvents Label1 As System.Windows.Forms.Label
   Friend WithEvents txtPalletNumber As System.Windows.Forms.TextBox
   Friend WithEvents lblCaptionTempPC As System.Windows.Forms.Label
   Friend WithEvents lblPackType As System.Windows.Forms.Label
   Friend WithEvents lblTempPc As System.Windows.Forms.Label
   Friend WithEvents lblSize As System.Windows.Forms.Label
   Friend WithEvents lblPackCode As System.Windows.Forms.Label
   Friend WithEvents Label2 As System.Windows.Forms.Label
   Friend WithEvents Label3 As System.Windows.Forms.Label
   Friend WithEvents Label4 As System.Windows.Forms.Label
   Friend WithEvents txtPackID As System.Windows.Forms.TextBox
   Friend WithEvents lblPack As System.Windows.Forms.Label
   Friend WithEvents cmdClose As System.Windows.Forms.Button
   Friend WithEvents cmdNextPallet As System.Windows.Forms.Button
   Friend WithEvents Label5 As System.Windows.Forms.Label
   Friend WithEvents lblLastRemoved As System.Windows.Forms.Label
   Friend WithEvents lblRemovedCount As System.Windows.Forms.Label
   Friend WithEvents lblCaptionRemovedCount As System.Windows.Forms.Label
   Friend WithEvents Label6 As System.Windows.Forms.Label
   Friend WithEvents lblSequence As System.Windows.Forms.Label
   Friend WithEvents InputPanel1 As Microsoft.WindowsCE.Forms.InputPanel
   Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
   Friend WithEvents btnPalletEnquiry As System.Windows.Forms.Button
   Friend WithEvents lblMarketer As System.Windows.Forms.Label

   'NOTE: The following procedure is required by the Windows Form Designer
   'It can be modified using the Windows Form Designer.  
   'Do not modify it using the code editor.
   <System.Diagnostics.DebuggerStepThrough()> _
   Private Sub InitializeComponent()
      Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(RepackDelete))
      Me.Label1 = New System.Windows.Forms.Label
      Me.txtPalletNumber = New System.Windows.Forms.TextBox
      Me.lblCaptionTempPC = New System.Windows.Forms.Label
      Me.lblPackType = New System.Windows.Forms.Label
      Me.lblTempPc = New System.Windows.Forms.Label
      Me.lblSize = New System.Windows.Forms.Label
      Me.lblPackCode = New System.Windows.Forms.Label
      Me.Label2 = New System.Windows.Forms.Label
      Me.Label3 = New System.Windows.Forms.Label
      Me.Label4 = New System.Windows.Forms.Label
      Me.txtPackID = New System.Windows.Forms.TextBox
      Me.lblPack = New System.Windows.Forms.Label
      Me.cmdClose = New System.Windows.Forms.Button
      Me.cmdNextPallet = New System.Windows.Forms.Button
      Me.Label5 = New System.Windows.Forms.Label
      Me.lblLastRemoved = New System.Windows.Forms.Label
      Me.lblRemovedCount = New System.Windows.Forms.Label
      Me.lblCaptionRemovedCount = New System.Windows.Forms.Label
      Me.Label6 = New System.Windows.Forms.Label
      Me.lblSequence = New System.Windows.Forms.Label
      Me.MainMenu1 = New System.Windows.Forms.MainMenu
      Me.btnPalletEnquiry = New System.Windows.Forms.Button
      Me.lblMarketer = New System.Windows.Forms.Label
      '
      'Label1
      '
      Me.Label1.Location = New System.Drawing.Point(8, 8)
      Me.Label1.Size = New System.Drawing.Size(72, 16)
      Me.Label1.Text = "Off Plt:"
      '
      'txtPalletNumber
      '
      Me.txtPalletNumber.Location = New System.Drawing.Point(80, 4)
      Me.txtPalletNumber.MaxLength = 0
      Me.txtPalletNumber.Size = New System.Drawing.Size(152, 20)
      Me.txtPalletNumber.Text = ""
      '
      'lblCaptionTempPC
      '
      Me.lblCaptionTempPC.Location = New System.Drawing.Point(8, 28)
      Me.lblCaptionTempPC.Size = New System.Drawing.Size(56, 16)
      Me.lblCaptionTempPC.Text = "Temp PC:"
      '
      'lblPackType
      '
      Me.lblPackType.Location = New System.Drawing.Point(80, 46)
      Me.lblPackType.Size = New System.Drawing.Size(144, 20)
      Me.lblPackType.Text = "PackType"
      '
      'lblTempPc
      '
      Me.lblTempPc.Location = New System.Drawing.Point(80, 28)
      Me.lblTempPc.Size = New System.Drawing.Size(144, 16)
      Me.lblTempPc.Text = "TempPc"
      '
      'lblSize
      '
      Me.lblSize.Location = New System.Drawing.Point(80, 70)
      Me.lblSize.Size = New System.Drawing.Size(144, 20)
      Me.lblSize.Text = "Size"
      '
      'lblPackCode
      '
      Me.lblPackCode.Location = New System.Drawing.Point(80, 94)
      Me.lblPackCode.Size = New System.Drawing.Size(56, 20)
      Me.lblPackCode.Text = "PackCode"
      '
      'Label2
      '
      Me.Label2.Location = New System.Drawing.Point(8, 94)
      Me.Label2.Size = New System.Drawing.Size(64, 20)
      Me.Label2.Text = "PackCode:"
      '
      'Label3
      '
      Me.Label3.Location = New System.Drawing.Point(8, 70)
      Me.Label3.Size = New System.Drawing.Size(42, 20)
      Me.Label3.Text = "Size:"
      '
      'Label4
      '
      Me.Label4.Location = New System.Drawing.Point(8, 46)
      Me.Label4.Size = New System.Drawing.Size(64, 20)
      Me.Label4.Text = "Pack Type:"
      '
      'txtPackID
      '
      Me.txtPackID.Location = New System.Drawing.Point(80, 118)
      Me.txtPackID.MaxLength = 32
      Me.txtPackID.Size = New System.Drawing.Size(152, 20)
      Me.txtPackID.Text = ""
      '
      'lblPack
      '
      Me.lblPack.Location = New System.Drawing.Point(8, 118)
      Me.lblPack.Size = New System.Drawing.Size(56, 16)
      Me.lblPack.Text = "Pack ID:"
      '
      'cmdClose
      '
      Me.cmdClose.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular)
      Me.cmdClose.Location = New System.Drawing.Point(168, 240)
      Me.cmdClose.Size = New System.Drawing.Size(64, 24)
      Me.cmdClose.Text = "Close"
      '
      'cmdNextPallet
      '
      Me.cmdNextPallet.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular)
      Me.cmdNextPallet.Location = New System.Drawing.Point(8, 240)
      Me.cmdNextPallet.Size = New System.Drawing.Size(72, 24)
      Me.cmdNextPallet.Text = "Next Pallet"
      '
      'Label5
      '
      Me.Label5.Location = New System.Drawing.Point(8, 142)
      Me.Label5.Size = New System.Drawing.Size(80, 16)
      Me.Label5.Text = "Last Removed:"
      '
      'lblLastRemoved
      '
      Me.lblLastRemoved.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
      Me.lblLastRemoved.Location = New System.Drawing.Point(88, 142)
      Me.lblLastRemoved.Size = New System.Drawing.Size(152, 16)
      Me.lblLastRemoved.Text = "LastRemoved"
      '
      'lblRemovedCount
      '
      Me.lblRemovedCount.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
      Me.lblRemovedCount.Location = New System.Drawing.Point(88, 174)
      Me.lblRemovedCount.Size = New System.Drawing.Size(144, 16)
      Me.lblRemovedCount.Text = "0"
      '
      'lblCaptionRemovedCount
      '
      Me.lblCaptionRemovedCount.Location = New System.Drawing.Point(8, 174)
      Me.lblCaptionRemovedCount.Size = New System.Drawing.Size(80, 16)
      Me.lblCaptionRemovedCount.Text = "Current Packs:"
      '
      'Label6
      '
      Me.Label6.Location = New System.Drawing.Point(8, 158)
      Me.Label6.Size = New System.Drawing.Size(80, 16)
      Me.Label6.Text = "Sequence:"
      '
      'lblSequence
      '
      Me.lblSequence.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
      Me.lblSequence.Location = New System.Drawing.Point(88, 158)
      Me.lblSequence.Size = New System.Drawing.Size(144, 16)
      Me.lblSequence.Text = "lblSequence"
      '
      'btnPalletEnquiry
      '
      Me.btnPalletEnquiry.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular)
      Me.btnPalletEnquiry.Location = New System.Drawing.Point(88, 240)
      Me.btnPalletEnquiry.Size = New System.Drawing.Size(72, 24)
      Me.btnPalletEnquiry.Text = "Pallet Enq"
      '
      'lblMarketer
      '
      Me.lblMarketer.Location = New System.Drawing.Point(176, 96)
      Me.lblMarketer.Size = New System.Drawing.Size(56, 20)
      Me.lblMarketer.Text = "Marketer"
      '
      'RepackDelete
      '
      Me.Controls.Add(Me.lblMarketer)
      Me.Controls.Add(Me.btnPalletEnquiry)
      Me.Controls.Add(Me.lblSequence)
      Me.Controls.Add(Me.Label6)
      Me.Controls.Add(Me.lblCaptionRemovedCount)
      Me.Controls.Add(Me.lblRemovedCount)
      Me.Controls.Add(Me.lblLastRemoved)
      Me.Controls.Add(Me.Label5)
      Me.Controls.Add(Me.cmdNextPallet)
      Me.Controls.Add(Me.cmdClose)
      Me.Controls.Add(Me.lblPack)
      Me.Controls.Add(Me.txtPackID)
      Me.Controls.Add(Me.Label4)
      Me.Controls.Add(Me.Label3)
      Me.Controls.Add(Me.Label2)
      Me.Controls.Add(Me.lblPackCode)
      Me.Controls.Add(Me.lblSize)
      Me.Controls.Add(Me.lblTempPc)
      Me.Controls.Add(Me.lblPackType)
      Me.Controls.Add(Me.lblCaptionTempPC)
      Me.Controls.Add(Me.txtPalletNumber)
      Me.Controls.Add(Me.Label1)
      Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
      Me.Menu = Me.MainMenu1
      Me.MinimizeBox = False
      Me.Text = "Repack Off"
   End Sub

End Class

Partial Class BinReceiptSettings
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents lblYardTruckCo As System.Windows.Forms.Label
    Friend WithEvents txtYardTruckCo As System.Windows.Forms.TextBox
    Friend WithEvents lblYardPickCo As System.Windows.Forms.Label
    Friend WithEvents txtYardPickCo As System.Windows.Forms.TextBox
    Friend WithEvents lblYardBinType As System.Windows.Forms.Label
    Friend WithEvents txtYardBinType As System.Windows.Forms.TextBox
    Friend WithEvents lblYardTargetLocation As System.Windows.Forms.Label
    Friend WithEvents txtYardTargetLocation As System.Windows.Forms.TextBox
    Friend WithEvents chkYardEnableLogging As System.Windows.Forms.CheckBox
    Friend WithEvents chkYardUseAimer As System.Windows.Forms.CheckBox
    Friend WithEvents lblYardAimTime As System.Windows.Forms.Label
    Friend WithEvents txtYardAimTime As System.Windows.Forms.TextBox
    Friend WithEvents lblYardDocketNoPrefix As System.Windows.Forms.Label
    Friend WithEvents txtYardDocketNoPrefix As System.Windows.Forms.TextBox
    Friend WithEvents lblYardTruckCoPrefix As System.Windows.Forms.Label
    Friend WithEvents txtYardTruckCoPrefix As System.Windows.Forms.TextBox
    Friend WithEvents lblYardPickGangPrefix As System.Windows.Forms.Label
    Friend WithEvents txtYardPickGangPrefix As System.Windows.Forms.TextBox
    Friend WithEvents lblYardBinLocationPrefix As System.Windows.Forms.Label
    Friend WithEvents txtYardBinLocationPrefix As System.Windows.Forms.TextBox
    Friend WithEvents lblYardBinNoPrefix As System.Windows.Forms.Label
    Friend WithEvents txtYardBinNoPrefix As System.Windows.Forms.TextBox
    Friend WithEvents chkYardUseInBatchMode As System.Windows.Forms.CheckBox
    Friend WithEvents chkYardUseTruckNo As System.Windows.Forms.CheckBox
    Friend WithEvents chkYardUseFruitTemp As System.Windows.Forms.CheckBox
    Friend WithEvents chkYardUseBinPickDate As System.Windows.Forms.CheckBox
    Friend WithEvents lblNSSTruckCo As System.Windows.Forms.Label
    Friend WithEvents txtNSSTruckCo As System.Windows.Forms.TextBox
    Friend WithEvents lblNSSBinType As System.Windows.Forms.Label
    Friend WithEvents txtNSSBinType As System.Windows.Forms.TextBox
    Friend WithEvents lblNSSTargetLocation As System.Windows.Forms.Label
    Friend WithEvents txtNSSTargetLocation As System.Windows.Forms.TextBox
    Friend WithEvents lblNSSNSSType As System.Windows.Forms.Label
    Friend WithEvents txtNSSNSSType As System.Windows.Forms.TextBox
    Friend WithEvents lblNSSTruckCoPrefix As System.Windows.Forms.Label
    Friend WithEvents txtNSSTruckCoPrefix As System.Windows.Forms.TextBox
    Friend WithEvents lblNSSNSSTypePrefix As System.Windows.Forms.Label
    Friend WithEvents txtNSSNSSTypePrefix As System.Windows.Forms.TextBox
    Friend WithEvents lblNSSBinLocationPrefix As System.Windows.Forms.Label
    Friend WithEvents txtNSSBinLocationPrefix As System.Windows.Forms.TextBox
    Friend WithEvents chkNSSUseInBatchMode As System.Windows.Forms.CheckBox
    Friend WithEvents pnlYard As System.Windows.Forms.Panel
    Friend WithEvents pnlNSS As System.Windows.Forms.Panel
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.lblYardTruckCo = New System.Windows.Forms.Label
        Me.txtYardTruckCo = New System.Windows.Forms.TextBox
        Me.lblYardPickCo = New System.Windows.Forms.Label
        Me.txtYardPickCo = New System.Windows.Forms.TextBox
        Me.lblYardBinType = New System.Windows.Forms.Label
        Me.txtYardBinType = New System.Windows.Forms.TextBox
        Me.lblYardTargetLocation = New System.Windows.Forms.Label
        Me.txtYardTargetLocation = New System.Windows.Forms.TextBox
        Me.chkYardEnableLogging = New System.Windows.Forms.CheckBox
        Me.chkYardUseAimer = New System.Windows.Forms.CheckBox
        Me.lblYardAimTime = New System.Windows.Forms.Label
        Me.txtYardAimTime = New System.Windows.Forms.TextBox
        Me.lblYardDocketNoPrefix = New System.Windows.Forms.Label
        Me.txtYardDocketNoPrefix = New System.Windows.Forms.TextBox
        Me.lblYardTruckCoPrefix = New System.Windows.Forms.Label
        Me.txtYardTruckCoPrefix = New System.Windows.Forms.TextBox
        Me.lblYardPickGangPrefix = New System.Windows.Forms.Label
        Me.txtYardPickGangPrefix = New System.Windows.Forms.TextBox
        Me.lblYardBinLocationPrefix = New System.Windows.Forms.Label
        Me.txtYardBinLocationPrefix = New System.Windows.Forms.TextBox
        Me.lblYardBinNoPrefix = New System.Windows.Forms.Label
        Me.txtYardBinNoPrefix = New System.Windows.Forms.TextBox
        Me.chkYardUseInBatchMode = New System.Windows.Forms.CheckBox
        Me.chkYardUseTruckNo = New System.Windows.Forms.CheckBox
        Me.chkYardUseFruitTemp = New System.Windows.Forms.CheckBox
        Me.chkYardUseBinPickDate = New System.Windows.Forms.CheckBox
        Me.lblNSSTruckCo = New System.Windows.Forms.Label
        Me.txtNSSTruckCo = New System.Windows.Forms.TextBox
        Me.lblNSSBinType = New System.Windows.Forms.Label
        Me.txtNSSBinType = New System.Windows.Forms.TextBox
        Me.lblNSSTargetLocation = New System.Windows.Forms.Label
        Me.txtNSSTargetLocation = New System.Windows.Forms.TextBox
        Me.lblNSSNSSType = New System.Windows.Forms.Label
        Me.txtNSSNSSType = New System.Windows.Forms.TextBox
        Me.lblNSSTruckCoPrefix = New System.Windows.Forms.Label
        Me.txtNSSTruckCoPrefix = New System.Windows.Forms.TextBox
        Me.lblNSSNSSTypePrefix = New System.Windows.Forms.Label
        Me.txtNSSNSSTypePrefix = New System.Windows.Forms.TextBox
        Me.lblNSSBinLocationPrefix = New System.Windows.Forms.Label
        Me.txtNSSBinLocationPrefix = New System.Windows.Forms.TextBox
        Me.chkNSSUseInBatchMode = New System.Windows.Forms.CheckBox
        Me.pnlYard = New System.Windows.Forms.Panel
        Me.pnlNSS = New System.Windows.Forms.Panel
        Me.btnSave = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        '
        'lblYardTruckCo
        '
        Me.lblYardTruckCo.Location = New System.Drawing.Point(4, 6)
        Me.lblYardTruckCo.Size = New System.Drawing.Size(100, 16)
        Me.lblYardTruckCo.Text = "TruckCo"
        '
        'txtYardTruckCo
        '
        Me.txtYardTruckCo.Location = New System.Drawing.Point(108, 4)
        Me.txtYardTruckCo.Size = New System.Drawing.Size(108, 21)
        '
        'lblYardPickCo
        '
        Me.lblYardPickCo.Location = New System.Drawing.Point(4, 30)
        Me.lblYardPickCo.Size = New System.Drawing.Size(100, 16)
        Me.lblYardPickCo.Text = "PickCo"
        '
        'txtYardPickCo
        '
        Me.txtYardPickCo.Location = New System.Drawing.Point(108, 28)
        Me.txtYardPickCo.Size = New System.Drawing.Size(108, 21)
        '
        'lblYardBinType
        '
        Me.lblYardBinType.Location = New System.Drawing.Point(4, 54)
        Me.lblYardBinType.Size = New System.Drawing.Size(100, 16)
        Me.lblYardBinType.Text = "BinType"
        '
        'txtYardBinType
        '
        Me.txtYardBinType.Location = New System.Drawing.Point(108, 52)
        Me.txtYardBinType.Size = New System.Drawing.Size(108, 21)
        '
        'lblYardTargetLocation
        '
        Me.lblYardTargetLocation.Location = New System.Drawing.Point(4, 78)
        Me.lblYardTargetLocation.Size = New System.Drawing.Size(100, 16)
        Me.lblYardTargetLocation.Text = "TargetLocation"
        '
        'txtYardTargetLocation
        '
        Me.txtYardTargetLocation.Location = New System.Drawing.Point(108, 76)
        Me.txtYardTargetLocation.Size = New System.Drawing.Size(108, 21)
        '
        'chkYardEnableLogging
        '
        Me.chkYardEnableLogging.Location = New System.Drawing.Point(4, 100)
        Me.chkYardEnableLogging.Size = New System.Drawing.Size(200, 20)
        Me.chkYardEnableLogging.Text = "EnableLogging"
        '
        'chkYardUseAimer
        '
        Me.chkYardUseAimer.Location = New System.Drawing.Point(4, 124)
        Me.chkYardUseAimer.Size = New System.Drawing.Size(200, 20)
        Me.chkYardUseAimer.Text = "UseAimer"
        '
        'lblYardAimTime
        '
        Me.lblYardAimTime.Location = New System.Drawing.Point(4, 150)
        Me.lblYardAimTime.Size = New System.Drawing.Size(100, 16)
        Me.lblYardAimTime.Text = "AimTime"
        '
        'txtYardAimTime
        '
        Me.txtYardAimTime.Location = New System.Drawing.Point(108, 148)
        Me.txtYardAimTime.Size = New System.Drawing.Size(108, 21)
        '
        'lblYardDocketNoPrefix
        '
        Me.lblYardDocketNoPrefix.Location = New System.Drawing.Point(4, 174)
        Me.lblYardDocketNoPrefix.Size = New System.Drawing.Size(100, 16)
        Me.lblYardDocketNoPrefix.Text = "DocketNoPrefix"
        '
        'txtYardDocketNoPrefix
        '
        Me.txtYardDocketNoPrefix.Location = New System.Drawing.Point(108, 172)
        Me.txtYardDocketNoPrefix.Size = New System.Drawing.Size(108, 21)
        '
        'lblYardTruckCoPrefix
        '
        Me.lblYardTruckCoPrefix.Location = New System.Drawing.Point(4, 198)
        Me.lblYardTruckCoPrefix.Size = New System.Drawing.Size(100, 16)
        Me.lblYardTruckCoPrefix.Text = "TruckCoPrefix"
        '
        'txtYardTruckCoPrefix
        '
        Me.txtYardTruckCoPrefix.Location = New System.Drawing.Point(108, 196)
        Me.txtYardTruckCoPrefix.Size = New System.Drawing.Size(108, 21)
        '
        'lblYardPickGangPrefix
        '
        Me.lblYardPickGangPrefix.Location = New System.Drawing.Point(4, 222)
        Me.lblYardPickGangPrefix.Size = New System.Drawing.Size(100, 16)
        Me.lblYardPickGangPrefix.Text = "PickGangPrefix"
        '
        'txtYardPickGangPrefix
        '
        Me.txtYardPickGangPrefix.Location = New System.Drawing.Point(108, 220)
        Me.txtYardPickGangPrefix.Size = New System.Drawing.Size(108, 21)
        '
        'lblYardBinLocationPrefix
        '
        Me.lblYardBinLocationPrefix.Location = New System.Drawing.Point(4, 246)
        Me.lblYardBinLocationPrefix.Size = New System.Drawing.Size(100, 16)
        Me.lblYardBinLocationPrefix.Text = "BinLocationPrefix"
        '
        'txtYardBinLocationPrefix
        '
        Me.txtYardBinLocationPrefix.Location = New System.Drawing.Point(108, 244)
        Me.txtYardBinLocationPrefix.Size = New System.Drawing.Size(108, 21)
        '
        'lblYardBinNoPrefix
        '
        Me.lblYardBinNoPrefix.Location = New System.Drawing.Point(4, 270)
        Me.lblYardBinNoPrefix.Size = New System.Drawing.Size(100, 16)
        Me.lblYardBinNoPrefix.Text = "BinNoPrefix"
        '
        'txtYardBinNoPrefix
        '
        Me.txtYardBinNoPrefix.Location = New System.Drawing.Point(108, 268)
        Me.txtYardBinNoPrefix.Size = New System.Drawing.Size(108, 21)
        '
        'chkYardUseInBatchMode
        '
        Me.chkYardUseInBatchMode.Location = New System.Drawing.Point(4, 292)
        Me.chkYardUseInBatchMode.Size = New System.Drawing.Size(200, 20)
        Me.chkYardUseInBatchMode.Text = "UseInBatchMode"
        '
        'chkYardUseTruckNo
        '
        Me.chkYardUseTruckNo.Location = New System.Drawing.Point(4, 316)
        Me.chkYardUseTruckNo.Size = New System.Drawing.Size(200, 20)
        Me.chkYardUseTruckNo.Text = "UseTruckNo"
        '
        'chkYardUseFruitTemp
        '
        Me.chkYardUseFruitTemp.Location = New System.Drawing.Point(4, 340)
        Me.chkYardUseFruitTemp.Size = New System.Drawing.Size(200, 20)
        Me.chkYardUseFruitTemp.Text = "UseFruitTemp"
        '
        'chkYardUseBinPickDate
        '
        Me.chkYardUseBinPickDate.Location = New System.Drawing.Point(4, 364)
        Me.chkYardUseBinPickDate.Size = New System.Drawing.Size(200, 20)
        Me.chkYardUseBinPickDate.Text = "UseBinPickDate"
        '
        'lblNSSTruckCo
        '
        Me.lblNSSTruckCo.Location = New System.Drawing.Point(4, 6)
        Me.lblNSSTruckCo.Size = New System.Drawing.Size(100, 16)
        Me.lblNSSTruckCo.Text = "TruckCo"
        '
        'txtNSSTruckCo
        '
        Me.txtNSSTruckCo.Location = New System.Drawing.Point(108, 4)
        Me.txtNSSTruckCo.Size = New System.Drawing.Size(108, 21)
        '
        'lblNSSBinType
        '
        Me.lblNSSBinType.Location = New System.Drawing.Point(4, 30)
        Me.lblNSSBinType.Size = New System.Drawing.Size(100, 16)
        Me.lblNSSBinType.Text = "BinType"
        '
        'txtNSSBinType
        '
        Me.txtNSSBinType.Location = New System.Drawing.Point(108, 28)
        Me.txtNSSBinType.Size = New System.Drawing.Size(108, 21)
        '
        'lblNSSTargetLocation
        '
        Me.lblNSSTargetLocation.Location = New System.Drawing.Point(4, 54)
        Me.lblNSSTargetLocation.Size = New System.Drawing.Size(100, 16)
        Me.lblNSSTargetLocation.Text = "TargetLocation"
        '
        'txtNSSTargetLocation
        '
        Me.txtNSSTargetLocation.Location = New System.Drawing.Point(108, 52)
        Me.txtNSSTargetLocation.Size = New System.Drawing.Size(108, 21)
        '
        'lblNSSNSSType
        '
        Me.lblNSSNSSType.Location = New System.Drawing.Point(4, 78)
        Me.lblNSSNSSType.Size = New System.Drawing.Size(100, 16)
        Me.lblNSSNSSType.Text = "NSSType"
        '
        'txtNSSNSSType
        '
        Me.txtNSSNSSType.Location = New System.Drawing.Point(108, 76)
        Me.txtNSSNSSType.Size = New System.Drawing.Size(108, 21)
        '
        'lblNSSTruckCoPrefix
        '
        Me.lblNSSTruckCoPrefix.Location = New System.Drawing.Point(4, 102)
        Me.lblNSSTruckCoPrefix.Size = New System.Drawing.Size(100, 16)
        Me.lblNSSTruckCoPrefix.Text = "TruckCoPrefix"
        '
        'txtNSSTruckCoPrefix
        '
        Me.txtNSSTruckCoPrefix.Location = New System.Drawing.Point(108, 100)
        Me.txtNSSTruckCoPrefix.Size = New System.Drawing.Size(108, 21)
        '
        'lblNSSNSSTypePrefix
        '
        Me.lblNSSNSSTypePrefix.Location = New System.Drawing.Point(4, 126)
        Me.lblNSSNSSTypePrefix.Size = New System.Drawing.Size(100, 16)
        Me.lblNSSNSSTypePrefix.Text = "NSSTypePrefix"
        '
        'txtNSSNSSTypePrefix
        '
        Me.txtNSSNSSTypePrefix.Location = New System.Drawing.Point(108, 124)
        Me.txtNSSNSSTypePrefix.Size = New System.Drawing.Size(108, 21)
        '
        'lblNSSBinLocationPrefix
        '
        Me.lblNSSBinLocationPrefix.Location = New System.Drawing.Point(4, 150)
        Me.lblNSSBinLocationPrefix.Size = New System.Drawing.Size(100, 16)
        Me.lblNSSBinLocationPrefix.Text = "BinLocationPrefix"
        '
        'txtNSSBinLocationPrefix
        '
        Me.txtNSSBinLocationPrefix.Location = New System.Drawing.Point(108, 148)
        Me.txtNSSBinLocationPrefix.Size = New System.Drawing.Size(108, 21)
        '
        'chkNSSUseInBatchMode
        '
        Me.chkNSSUseInBatchMode.Location = New System.Drawing.Point(4, 172)
        Me.chkNSSUseInBatchMode.Size = New System.Drawing.Size(200, 20)
        Me.chkNSSUseInBatchMode.Text = "UseInBatchMode"
        '
        'pnlYard
        '
        Me.pnlYard.AutoScroll = True
        Me.pnlYard.Location = New System.Drawing.Point(0, 0)
        Me.pnlYard.Size = New System.Drawing.Size(240, 236)
        Me.pnlYard.Controls.Add(Me.lblYardTruckCo)
        Me.pnlYard.Controls.Add(Me.txtYardTruckCo)
        Me.pnlYard.Controls.Add(Me.lblYardPickCo)
        Me.pnlYard.Controls.Add(Me.txtYardPickCo)
        Me.pnlYard.Controls.Add(Me.lblYardBinType)
        Me.pnlYard.Controls.Add(Me.txtYardBinType)
        Me.pnlYard.Controls.Add(Me.lblYardTargetLocation)
        Me.pnlYard.Controls.Add(Me.txtYardTargetLocation)
        Me.pnlYard.Controls.Add(Me.chkYardEnableLogging)
        Me.pnlYard.Controls.Add(Me.chkYardUseAimer)
        Me.pnlYard.Controls.Add(Me.lblYardAimTime)
        Me.pnlYard.Controls.Add(Me.txtYardAimTime)
        Me.pnlYard.Controls.Add(Me.lblYardDocketNoPrefix)
        Me.pnlYard.Controls.Add(Me.txtYardDocketNoPrefix)
        Me.pnlYard.Controls.Add(Me.lblYardTruckCoPrefix)
        Me.pnlYard.Controls.Add(Me.txtYardTruckCoPrefix)
        Me.pnlYard.Controls.Add(Me.lblYardPickGangPrefix)
        Me.pnlYard.Controls.Add(Me.txtYardPickGangPrefix)
        Me.pnlYard.Controls.Add(Me.lblYardBinLocationPrefix)
        Me.pnlYard.Controls.Add(Me.txtYardBinLocationPrefix)
        Me.pnlYard.Controls.Add(Me.lblYardBinNoPrefix)
        Me.pnlYard.Controls.Add(Me.txtYardBinNoPrefix)
        Me.pnlYard.Controls.Add(Me.chkYardUseInBatchMode)
        Me.pnlYard.Controls.Add(Me.chkYardUseTruckNo)
        Me.pnlYard.Controls.Add(Me.chkYardUseFruitTemp)
        Me.pnlYard.Controls.Add(Me.chkYardUseBinPickDate)
        '
        'pnlNSS
        '
        Me.pnlNSS.AutoScroll = True
        Me.pnlNSS.Location = New System.Drawing.Point(0, 0)
        Me.pnlNSS.Size = New System.Drawing.Size(240, 236)
        Me.pnlNSS.Controls.Add(Me.lblNSSTruckCo)
        Me.pnlNSS.Controls.Add(Me.txtNSSTruckCo)
        Me.pnlNSS.Controls.Add(Me.lblNSSBinType)
        Me.pnlNSS.Controls.Add(Me.txtNSSBinType)
        Me.pnlNSS.Controls.Add(Me.lblNSSTargetLocation)
        Me.pnlNSS.Controls.Add(Me.txtNSSTargetLocation)
        Me.pnlNSS.Controls.Add(Me.lblNSSNSSType)
        Me.pnlNSS.Controls.Add(Me.txtNSSNSSType)
        Me.pnlNSS.Controls.Add(Me.lblNSSTruckCoPrefix)
        Me.pnlNSS.Controls.Add(Me.txtNSSTruckCoPrefix)
        Me.pnlNSS.Controls.Add(Me.lblNSSNSSTypePrefix)
        Me.pnlNSS.Controls.Add(Me.txtNSSNSSTypePrefix)
        Me.pnlNSS.Controls.Add(Me.lblNSSBinLocationPrefix)
        Me.pnlNSS.Controls.Add(Me.txtNSSBinLocationPrefix)
        Me.pnlNSS.Controls.Add(Me.chkNSSUseInBatchMode)
        '
        'btnSave
        '
        Me.btnSave.Location = New System.Drawing.Point(88, 240)
        Me.btnSave.Size = New System.Drawing.Size(72, 24)
        Me.btnSave.Text = "Save"
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(164, 240)
        Me.btnCancel.Size = New System.Drawing.Size(72, 24)
        Me.btnCancel.Text = "Cancel"
        '
        'BinReceiptSettings
        '
        Me.ClientSize = New System.Drawing.Size(240, 268)
        Me.ControlBox = False
        Me.Controls.Add(Me.pnlYard)
        Me.Controls.Add(Me.pnlNSS)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnCancel)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Text = "Bin Receipt Settings"

    End Sub

#End Region

End Class

''' <summary>
''' Edits the bin receipt settings: Yard (cGarnevikBinReceiptSettings, BinReceiptSettings.config)
''' or NSS (NSSBinReceiptSettings, NSSBinReceiptSettings.config), as MainMenu's mode says. The
''' settings are read and written in the permanent-memory folder through their own OpenRecord and
''' SaveRecord.
''' </summary>
Partial Public Class BinReceiptSettings

    ''' <summary>
    ''' Any mode other than 0 is treated as NSS, so both the panel choice and the settings object
    ''' depend only on whether mnMode equals this value.
    ''' </summary>
    Private Const MODE_YARD As Integer = 0

    ''' <summary>
    ''' Set by OpenForm and read again by btnSave_Click, which fills and saves the settings object
    ''' for this same mode.
    ''' </summary>
    Private mnMode As Integer
    ''' <summary>
    ''' The caller's timer is kept here so that it can be disabled while the form is open and
    ''' re-enabled in pvteCloseForm.
    ''' </summary>
    Private mtmrUserTimeout As System.Windows.Forms.Timer
    ''' <summary>
    ''' Only the object for the current mode is created in OpenForm, so btnSave_Click can rely only
    ''' on the one that matches mnMode.
    ''' </summary>
    Private mobjYardSettings As cGarnevikBinReceiptSettings
    Private mobjNSSSettings As NSSBinReceiptSettings

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' OpenForm must run before Save can be clicked, because it creates the settings object that
    ''' btnSave_Click writes into. If OpenRecord fails, the error is reported and the method exits
    ''' before the timer is disabled and before the form is shown.
    ''' </summary>
    Public Sub OpenForm(ByVal nMode As Integer, ByRef tmr As System.Windows.Forms.Timer)
        Dim szErrorMessage As String = ""
        Try
            mnMode = nMode
            mtmrUserTimeout = tmr
            Me.Text = RadSqlHelper.GetFormText()
            ' Exactly one panel is visible, because the two conditions are opposites.
            pnlYard.Visible = (mnMode = MODE_YARD)
            pnlNSS.Visible = (mnMode <> MODE_YARD)

            If mnMode = MODE_YARD Then
                ' A new object is created on every open, so edits that were cancelled earlier are
                ' dropped and the values are read again from the file.
                mobjYardSettings = New cGarnevikBinReceiptSettings
                If Not mobjYardSettings.OpenRecord(GetPermanentMemoryPath(), szErrorMessage) Then
                    ApplicationErrorHandler("BinReceiptSettings", "OpenForm", szErrorMessage, True)
                    Exit Sub
                End If
                txtYardTruckCo.Text = mobjYardSettings.TruckCo
                txtYardPickCo.Text = mobjYardSettings.PickCo
                txtYardBinType.Text = mobjYardSettings.BinType
                txtYardTargetLocation.Text = mobjYardSettings.TargetLocation
                chkYardEnableLogging.Checked = mobjYardSettings.EnableLogging
                chkYardUseAimer.Checked = mobjYardSettings.UseAimer
                ' AimTime is an integer that is edited as text. On save it goes back through CInt.
                txtYardAimTime.Text = mobjYardSettings.AimTime.ToString
                txtYardDocketNoPrefix.Text = mobjYardSettings.DocketNoPrefix
                txtYardTruckCoPrefix.Text = mobjYardSettings.TruckCoPrefix
                txtYardPickGangPrefix.Text = mobjYardSettings.PickGangPrefix
                txtYardBinLocationPrefix.Text = mobjYardSettings.BinLocationPrefix
                txtYardBinNoPrefix.Text = mobjYardSettings.BinNoPrefix
                chkYardUseInBatchMode.Checked = mobjYardSettings.UseInBatchMode
                chkYardUseTruckNo.Checked = mobjYardSettings.UseTruckNo
                chkYardUseFruitTemp.Checked = mobjYardSettings.UseFruitTemp
                chkYardUseBinPickDate.Checked = mobjYardSettings.UseBinPickDate
            Else
                mobjNSSSettings = New NSSBinReceiptSettings
                If Not mobjNSSSettings.OpenRecord(GetPermanentMemoryPath(), szErrorMessage) Then
                    ApplicationErrorHandler("BinReceiptSettings", "OpenForm", szErrorMessage, True)
                    Exit Sub
                End If
                txtNSSTruckCo.Text = mobjNSSSettings.TruckCo
                txtNSSBinType.Text = mobjNSSSettings.BinType
                txtNSSTargetLocation.Text = mobjNSSSettings.TargetLocation
                txtNSSNSSType.Text = mobjNSSSettings.NSSType
                txtNSSTruckCoPrefix.Text = mobjNSSSettings.TruckCoPrefix
                txtNSSNSSTypePrefix.Text = mobjNSSSettings.NSSTypePrefix
                txtNSSBinLocationPrefix.Text = mobjNSSSettings.BinLocationPrefix
                chkNSSUseInBatchMode.Checked = mobjNSSSettings.UseInBatchMode
            End If

            ' Reached only after a successful load, so a failed open leaves the timeout timer
            ' running.
            mtmrUserTimeout.Enabled = False
            Me.Show()
        Catch ex As Exception
            ApplicationErrorHandler("BinReceiptSettings", "OpenForm", ex.Message, True)
        Finally
            ' Finally also runs after Exit Sub, so the cursor is reset on every path.
            Cursor.Current = System.Windows.Forms.Cursors.Default
        End Try
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Dim szErrorMessage As String = ""
        Dim bSaved As Boolean
        Try
            If mnMode = MODE_YARD Then
                mobjYardSettings.TruckCo = txtYardTruckCo.Text
                mobjYardSettings.PickCo = txtYardPickCo.Text
                mobjYardSettings.BinType = txtYardBinType.Text
                mobjYardSettings.TargetLocation = txtYardTargetLocation.Text
                mobjYardSettings.EnableLogging = chkYardEnableLogging.Checked
                mobjYardSettings.UseAimer = chkYardUseAimer.Checked
                ' CInt throws on empty or non-numeric text. The Catch below reports it, and
                ' SaveRecord is never reached, although the fields above have already been copied
                ' into the object. Fractions are rounded to even, so "2.5" becomes 2.
                mobjYardSettings.AimTime = CInt(txtYardAimTime.Text)
                mobjYardSettings.DocketNoPrefix = txtYardDocketNoPrefix.Text
                mobjYardSettings.TruckCoPrefix = txtYardTruckCoPrefix.Text
                mobjYardSettings.PickGangPrefix = txtYardPickGangPrefix.Text
                mobjYardSettings.BinLocationPrefix = txtYardBinLocationPrefix.Text
                mobjYardSettings.BinNoPrefix = txtYardBinNoPrefix.Text
                mobjYardSettings.UseInBatchMode = chkYardUseInBatchMode.Checked
                mobjYardSettings.UseTruckNo = chkYardUseTruckNo.Checked
                mobjYardSettings.UseFruitTemp = chkYardUseFruitTemp.Checked
                mobjYardSettings.UseBinPickDate = chkYardUseBinPickDate.Checked
                ' The result and szErrorMessage from SaveRecord decide below whether the form
                ' closes or reports the error.
                bSaved = mobjYardSettings.SaveRecord(GetPermanentMemoryPath(), szErrorMessage)
            Else
                mobjNSSSettings.TruckCo = txtNSSTruckCo.Text
                mobjNSSSettings.BinType = txtNSSBinType.Text
                mobjNSSSettings.TargetLocation = txtNSSTargetLocation.Text
                mobjNSSSettings.NSSType = txtNSSNSSType.Text
                mobjNSSSettings.TruckCoPrefix = txtNSSTruckCoPrefix.Text
                mobjNSSSettings.NSSTypePrefix = txtNSSNSSTypePrefix.Text
                mobjNSSSettings.BinLocationPrefix = txtNSSBinLocationPrefix.Text
                mobjNSSSettings.UseInBatchMode = chkNSSUseInBatchMode.Checked
                bSaved = mobjNSSSettings.SaveRecord(GetPermanentMemoryPath(), szErrorMessage)
            End If

            If bSaved Then
                pvteCloseForm()
            Else
                ApplicationErrorHandler("BinReceiptSettings", "btnSave_Click", szErrorMessage, True)
            End If
        Catch ex As Exception
            ApplicationErrorHandler("BinReceiptSettings", "btnSave_Click", ex.Message, True)
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Nothing is written. The unsaved control values are replaced on the next OpenForm.
        pvteCloseForm()
    End Sub

    ''' <summary>
    ''' MainMenu keeps this form for the next open, so it is hidden, not closed. MainMenu stopped
    ''' the automatic send before opening it; it starts again here, as after Location Settings.
    ''' </summary>
    Private Sub pvteCloseForm()
        If gobjSetting.AutoExportLocations Then SetupAutoRf()
        ' The timeout restarts only when the setting asks for it. Otherwise the timer stays
        ' disabled, as OpenForm left it.
        If gobjSetting.UserTimeout Then
            mtmrUserTimeout.Enabled = True
        End If
        Me.Hide()
    End Sub

End Class

' Looks up a pallet by a scanned or typed code and shows three values returned by a web service
' call. OpenForm takes the shared timeout timer, hooks both scanners to ProcessScan, lays out
' controls for the device type and loads location settings before showing the form. Scans are
' stored in mszScan and marshalled through Invoke to UpdateUi, and pressing Enter in the text box
' takes the same path directly. While the location form is open, the scanner handlers are removed,
' and they are re-added when it raises Close_Form.
Imports System.Web.Services
Imports HHP.DataCollection.Common
Imports System.Drawing 'For VC5090 screen changes
Imports OpenNETCF.drawing
Partial Public Class GarnevikPalletEnquiry
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    'class level variables
    Private mtmrUserTimeout As Timer
    ''' <summary>
    ''' WithEvents lets Close_Form from the location form re-attach this form's scanner handlers.
    ''' </summary>
    Private WithEvents mfrmLocation As Location
    ''' <summary>
    ''' Code handed from ProcessScan or the text box to UpdateUi, which may cut it to 8 characters.
    ''' </summary>
    Private mszScan As String
    Private mobjOSD As OnScreenData
    Private mLocationSettings As cLocationSettings

#Region "Screen and Form handling"
    Public Sub OpenForm(ByVal bUseOSD As Boolean, ByVal tmr As Timer)
        Dim szErrorMessage As String
        ' Kept only to pass on to the location form.
        mtmrUserTimeout = tmr
        SetupScanner()
        'Check for Vc5090 to reposition controls
        If gobjSetting.IsVC5090 Then
            VC5090ScreenChange()
        ElseIf gobjSetting.IsCV30 Then
            CV30ScreenResize()
        Else
            ' The on-screen data control is added only on devices that are neither VC5090 nor
            ' CV30.
            If bUseOSD Then
                mobjOSD = New OnScreenData(OnScreenData.eFORM.eENQUIRYLITE)
                Me.Controls.Add(mobjOSD)
            End If
        End If
        mLocationSettings = New cLocationSettings
        ' The form is shown only when the settings record opens, otherwise the message goes to the
        ' error handler.
        If mLocationSettings.OpenRecord(RadSqlHelper.GetPermanentMemoryPath, szErrorMessage) = False Then
            cErrorHandler.ApplicationErrorHandler("GarnevikPalletEnquiry", "OpenForm", szErrorMessage, True)
        Else
            Me.Show()
        End If
    End Sub
    Private Sub CV30ScreenResize()
        Label1.Location = New Point(16, 0)
        Label2.Location = New Point(16, 24)
        Label3.Location = New Point(16, 48)
        lblLOPriority.Location = New Point(168, 0)
        lblVariety.Location = New Point(168, 24)
        lblMaturityIndicator.Location = New Point(168, 48)
        txtPalletScan.Location = New Point(8, 104)
        btnLocation.Location = New Point(8, 136)
        btnClose.Location = New Point(128, 136)
        Me.WindowState = FormWindowState.Maximized
    End Sub
    ''' <summary>
    ''' Same layout as CV30ScreenResize except the labels sit 32 pixels lower.
    ''' </summary>
    Private Sub VC5090ScreenChange()
        'Move controls into VERY top left.
        Label1.Location = New Point(16, 32)
        Label2.Location = New Point(16, 56)
        Label3.Location = New Point(16, 80)
        lblLOPriority.Location = New Point(168, 32)
        lblVariety.Location = New Point(168, 56)
        lblMaturityIndicator.Location = New Point(168, 80)
        txtPalletScan.Location = New Point(8, 104)
        btnLocation.Location = New Point(8, 136)
        btnClose.Location = New Point(128, 136)
        Me.WindowState = FormWindowState.Maximized
    End Sub
    ''' <summary>
    ''' Scanners are detached before closing so the closed form gets no more scans.
    ''' </summary>
    Private Sub CloseForm()
        mLocationSettings = Nothing
        UnSetupScanner()
        Me.Close()
    End Sub
    ''' <summary>
    ''' Each call adds another handler, so calls must stay paired with UnSetupScanner; an absent
    ''' scanner is skipped.
    ''' </summary>
    Private Sub SetupScanner()
        If Not gobjScanner1 Is Nothing Then
            AddHandler gobjScanner1.OnScan, AddressOf ProcessScan
        End If
        If Not gobjScanner2 Is Nothing Then
            AddHandler gobjScanner2.OnScan, AddressOf ProcessScan
        End If
    End Sub
    Private Sub UnSetupScanner()
        If Not gobjScanner1 Is Nothing Then
            RemoveHandler gobjScanner1.OnScan, AddressOf ProcessScan
        End If
        If Not gobjScanner2 Is Nothing Then
            RemoveHandler gobjScanner2.OnScan, AddressOf ProcessScan
        End If
    End Sub
    ''' <summary>
    ''' Invoke runs UpdateUi on the form's UI thread, where controls may be changed.
    ''' </summary>
    Private Sub ProcessScan(ByVal szScan As String)
        mszScan = szScan.ToString
        Me.Invoke(New EventHandler(AddressOf UpdateUi))
    End Sub
    Private Sub UpdateUi(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim dDateTime As DateTime = Now
        Dim tsDuration As TimeSpan
        Dim szErrorMessage As String
        Dim szReturn As String
        Dim aryReturn() As String
        Try
            ' On this early exit the Finally block still resets the cursor and refocuses the text
            ' box.
            If gobjRFConnection.IsConnected = False Then
                MsgBox("Please move into an RF coverage area and try again.")
                Exit Sub
            End If
            Cursor.Current = Cursors.WaitCursor
            ' A 20-character scan keeps characters 13 to 20, so "ABCDEFGHIJKL12345678" becomes
            ' "12345678", while other lengths pass through unchanged.
            If mszScan.Length = 20 Then
                mszScan = Mid(mszScan, 13, 8)
            End If
            txtPalletScan.Text = mszScan
            ' The same variable carries the pallet code in and is read back as the pipe-delimited
            ' reply.
            szReturn = mszScan
            If gwebKiwi.GetGarnevikPalletEnquiryData(gszUserName, gszDatabaseConnection, szReturn, szErrorMessage) = False Then
                MsgBox(szErrorMessage)
                Exit Sub
            Else
                ' The fourth field holds three comma-separated values, so "a|b|c|1,V,M" shows 1, V
                ' and M; a shorter reply throws and is reported by the Catch.
                aryReturn = Split(szReturn, "|")
                tsDuration = Now.Subtract(dDateTime)
                lblLOPriority.Text = Split(aryReturn(3), ",")(0)
                lblVariety.Text = Split(aryReturn(3), ",")(1)
                lblMaturityIndicator.Text = Split(aryReturn(3), ",")(2)
            End If
        Catch ex As Exception
            MsgBox("UpdateUI :" & ex.Message)
        Finally
            ' Runs on every exit, and selecting the text lets the next code overwrite it.
            Cursor.Current = Cursors.Default
            txtPalletScan.Focus()
            txtPalletScan.SelectAll()
        End Try

    End Sub
#End Region
#Region "Controls"
    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        CloseForm()
    End Sub

    Private Sub btnLocation_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLocation.Click
        mfrmLocation = New Location
        ' The pallet code is passed on only in the two pallet-location modes.
        If mLocationSettings.LocationMode = cLocationSettings.eLocationMode.SCAN_MODE_PALLET_LOCATION Or mLocationSettings.LocationMode = cLocationSettings.eLocationMode.SCAN_MODE_PALLET_LOCATION_POSTION Then
            mfrmLocation.OpenForm(True, mtmrUserTimeout, txtPalletScan.Text)
        Else
            mfrmLocation.OpenForm(True, mtmrUserTimeout, Nothing)
        End If
        ' This form stops handling scans until the location form raises Close_Form.
        UnSetupScanner()

    End Sub

    Private Sub txtPalletScan_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtPalletScan.KeyDown
        ' Manual entry runs UpdateUi directly, already on the UI thread.
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Return Then
            mszScan = txtPalletScan.Text
            UpdateUi(Nothing, Nothing)
        End If
    End Sub

    Private Sub mfrmLocation_Close_Form() Handles mfrmLocation.Close_Form
        ' Restores the scanner hooks removed in btnLocation_Click.
        SetupScanner()
        txtPalletScan.Focus()
        txtPalletScan.SelectAll()
    End Sub

#End Region


End Class

Imports System.Data.SqlClient
Imports IxnoLor.RadSqlHelper

Partial Public Class RepackReplace

    ''' <summary>
    ''' Builds the designer controls and, when the shared settings report a WinCE device, resizes
    ''' the layout with ResizeScreenForWinCE.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

        If BeginEnd.gobjSetting.IsWinCE Then
            ResizeScreenForWinCE(Me, True)
        End If

    End Sub

#Region " Public Properites "

#Region " Long "
    ''' <summary>
    ''' The sequence is stored only as label text. Any non-numeric text, including an empty label,
    ''' reads back as 0, so callers always get a number. It is sent with each pack in
    ''' ProcessRepackReplace.
    ''' </summary>
    Public Property Sequence() As Long
        Get
            If IsNumeric(lblSequence.Text) Then
                Return CLng(lblSequence.Text)
            Else
                Return 0
            End If
        End Get
        Set(ByVal Value As Long)
            lblSequence.Text = Value.ToString
        End Set
    End Property
#End Region

#Region " Text "
    ''' <summary>
    ''' Pallet number and pack ID wrap the editable text boxes, while the other text properties wrap
    ''' display labels filled by the pallet lookup. Reading one returns whatever its control
    ''' currently shows.
    ''' </summary>
    Public Property PalletNumber() As String
        Get
            Return txtPalletNumber.Text
        End Get
        Set(ByVal Value As String)
            txtPalletNumber.Text = Value
        End Set
    End Property
    Public Property TempPC() As String
        Get
            Return lblTempPc.Text
        End Get
        Set(ByVal Value As String)
            lblTempPc.Text = Value
        End Set
    End Property
    Public Property PackType() As String
        Get
            Return lblPackType.Text
        End Get
        Set(ByVal Value As String)
            lblPackType.Text = Value
        End Set
    End Property
    Public Property PackCode() As String
        Get
            Return lblPackCode.Text
        End Get
        Set(ByVal Value As String)
            lblPackCode.Text = Value
        End Set
    End Property
    Public Property Marketer() As String
        Get
            Return lblMarketer.Text
        End Get
        Set(ByVal Value As String)
            lblMarketer.Text = Value
        End Set
    End Property
    ''' <summary>
    ''' Unlike its neighbours, this flag is backed by a field rather than a control. A reset sets it
    ''' to True and the pallet lookup overwrites it from the returned row.
    ''' </summary>
    Public Property IsZIL() As Boolean
        Get
            Return mbIsZIL
        End Get
        Set(ByVal Value As Boolean)
            mbIsZIL = Value
        End Set
    End Property

    Public Property PackSize() As String
        Get
            Return lblSize.Text
        End Get
        Set(ByVal Value As String)
            lblSize.Text = Value
        End Set
    End Property

    Public Property PackID() As String
        Get
            Return txtPackID.Text
        End Get
        Set(ByVal Value As String)
            txtPackID.Text = Value
        End Set
    End Property


#End Region

#Region " Int "
    ''' <summary>
    ''' The getter writes "0" back into a non-numeric label before converting, so reading it can
    ''' change the display. For example, a blank label becomes "0" and 0 is returned.
    ''' </summary>
    Public Property PackRemoveCount() As Long
        Get
            If Not IsNumeric(lblRemovedCount.Text) Then
                lblRemovedCount.Text = "0"
            End If
            Return CLng(lblRemovedCount.Text)
        End Get
        Set(ByVal Value As Long)
            lblRemovedCount.Text = CStr(Value)
        End Set
    End Property
#End Region

#End Region

    ''' <summary>
    ''' Raised at the end of CloseForm, after the scanner handlers are removed and the timer is
    ''' restored.
    ''' </summary>
    Public Event Close_Form()

#Region " Private Variables "
    ''' <summary>
    ''' Pack ID of the last pack the server accepted. A reset sets it back to empty.
    ''' </summary>
    Private mszLastRemovedPackID As String
    Private bClosing As Boolean

    ''' <summary>
    ''' Carries the scan text from the scanner event to the UI-thread handler. It is set just before
    ''' each Invoke.
    ''' </summary>
    Private mszScan As String
    Private mobjOSD As OnScreenData

    ''' <summary>
    ''' Timeout timer owned by the caller. It is disabled while this form is open and re-enabled on
    ''' close when user timeout is on.
    ''' </summary>
    Private mtmrUserTimeout As System.Windows.Forms.Timer
    Private mbIsZIL As Boolean
#End Region

    ''' <summary>
    ''' The form is hidden rather than disposed, so the same instance can be reopened with OpenForm.
    ''' </summary>
    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        CloseForm()
        Me.Hide()
    End Sub

#Region " Form Level Methods "
    Public Sub OpenForm(ByVal bUseOSD As Boolean, ByVal tmr As System.Windows.Forms.Timer)
        If Not OnOpenFormCheck(20) Then
        End If

        ' The form is cleared and the scan handlers attached before it is shown. The caller's
        ' timer is stopped so it cannot fire while the user works here.
        pvteResetForm()
        pvteSetupScanner()
        If bUseOSD Then
            mobjOSD = New OnScreenData(OnScreenData.eFORM.eREPACKOFF)
            Me.Controls.Add(mobjOSD)
        End If
        mtmrUserTimeout = tmr
        mtmrUserTimeout.Enabled = False
        Me.Show()

    End Sub

    ''' <summary>
    ''' Reverses OpenForm. Scan handlers are detached first so no scan arrives after closing. Then
    ''' the on-screen control is released, the timer restarted if user timeout is enabled, and
    ''' listeners notified.
    ''' </summary>
    Public Sub CloseForm()
        pvteUnSetupScanner()
        If gobjSetting.UseOSD Then
            mobjOSD.Dispose()
            mobjOSD = Nothing
        End If
        If gobjSetting.UserTimeout Then mtmrUserTimeout.Enabled = True

        RaiseEvent Close_Form()
    End Sub

    Public Function FormIsValid(ByVal szErrorMessage As String) As Boolean

    End Function
#End Region

#Region " Private Scanner Methods "
    ''' <summary>
    ''' The same handler is attached to each scanner that exists, so a scan from either one reaches
    ''' pvteProcessScan. pvteUnSetupScanner mirrors this, because adding a handler twice would make
    ''' each scan run twice.
    ''' </summary>
    Private Sub pvteSetupScanner()
        If gobjScanner1 IsNot Nothing Then
            AddHandler gobjScanner1.OnScan, AddressOf pvteProcessScan
        End If
        If gobjScanner2 IsNot Nothing Then
            AddHandler gobjScanner2.OnScan, AddressOf pvteProcessScan
        End If
    End Sub
    Private Sub pvteUnSetupScanner()
        If gobjScanner1 IsNot Nothing Then
            RemoveHandler gobjScanner1.OnScan, AddressOf pvteProcessScan
        End If
        If gobjScanner2 IsNot Nothing Then
            RemoveHandler gobjScanner2.OnScan, AddressOf pvteProcessScan
        End If
    End Sub


    ''' <summary>
    ''' Scanner events may arrive off the UI thread, so the scan is stored in a field and the UI
    ''' work runs through Invoke. If the form is hidden, the handlers are detached instead and any
    ''' error while doing so is ignored.
    ''' </summary>
    Private Sub pvteProcessScan(ByVal szScan As String)
        If Me.Visible Then
            mszScan = szScan
            Me.Invoke(New EventHandler(AddressOf pvteUpdateProcessScanUI))
        Else
            Try
                pvteUnSetupScanner()
            Catch ex As Exception
            End Try
        End If
    End Sub
    Private Sub pvteUpdateProcessScanUI(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Length alone decides where a scan goes: exactly 20 characters is a pallet number, and
        ' any other length is a pack ID. For example, a 31-character scan is processed as a pack.
        If mszScan.ToString.Length = 20 Then
            PalletNumber = mszScan.ToString
            pvteProcessPalletNumber()
        Else
            PackID = mszScan.ToString
            pvteProcessPack()
        End If

        If Not OnOpenFormCheck(20) Then
        End If

    End Sub

#End Region

#Region " Generic Methods "
    ''' <summary>
    ''' Clears all pallet and pack details and puts focus back in the pallet box, so the next entry
    ''' starts a new pallet.
    ''' </summary>
    Private Sub pvteResetForm()
        PackRemoveCount = 0
        mszLastRemovedPackID = ""
        PalletNumber = ""
        TempPC = ""
        PackType = ""
        PackSize = ""
        PackCode = ""
        Marketer = ""
        IsZIL = True
        PackID = ""
        Sequence = 0
        PackLastScanned = mszLastRemovedPackID
        txtPalletNumber.Focus()

    End Sub
#End Region

    ''' <summary>
    ''' Shows at most the last 14 characters. For example, a 31-character pack ID shows only its
    ''' final 14 characters, and shorter values show in full.
    ''' </summary>
    Public WriteOnly Property PackLastScanned() As String
        Set(ByVal Value As String)
            If Value.Length > 14 Then
                lblLastRemoved.Text = Value.Substring(Value.Length - 14)
            Else
                lblLastRemoved.Text = Value
            End If
        End Set
    End Property
    ''' <summary>
    ''' Looks up the entered pallet on the server and fills the display from the first row of the
    ''' RepackPallet table. It returns True only on success. A short number, a failed call or an
    ''' exception reports the error and returns the default False.
    ''' </summary>
    Private Function pvteValidatePalletNumber() As Boolean
        Dim szErrorMessage As String
        Dim dsRepackPallet As DataSet

        Try

            Cursor.Current = Cursors.WaitCursor

            ' Numbers of 7 characters or fewer are rejected here without calling the server.
            If PalletNumber.Length <= 7 Then
                ApplicationErrorHandler("Please enter a valid pallet number.", True)
                Exit Function
            End If
            ' The service signals failure through its return value and fills the dataset and error
            ' message through its arguments.
            If Not gwebKiwi.GetRepackPallet(gszUserName, gszDatabaseConnection, PalletNumber, dsRepackPallet, szErrorMessage) Then
                ApplicationErrorHandler(szErrorMessage, True)
                Return False
            End If

            With dsRepackPallet.Tables("RepackPallet")
                ' The server's pallet value replaces the entered text, so the text box can change
                ' after a lookup.
                PalletNumber = CStr(.Rows.Item(0)("KiwiPallet"))
                TempPC = CStr(.Rows.Item(0)("TempPallet"))
                PackType = CStr(.Rows.Item(0)("PackType"))
                PackSize = CStr(.Rows.Item(0)("PackSize"))
                PackCode = CStr(.Rows.Item(0)("PackCode"))
                Marketer = CStr(.Rows.Item(0)("Marketer"))
                PackRemoveCount = CLng(.Rows.Item(0)("PackCount"))
                IsZIL = CBool(.Rows.Item(0)("IsZIL"))
            End With

            Return True

        Catch ex As Exception
            ApplicationErrorHandler("RepackReplace", "pvteValidatePalletNumber", ex.Message, True)
        Finally

            ' Runs on every exit path, including Exit Function, so the wait cursor is always
            ' cleared.
            Cursor.Current = Cursors.Default

        End Try

    End Function
    ''' <summary>
    ''' Sends one pack against the current pallet, together with the temp pallet, removed count and
    ''' sequence shown on screen. A pallet of 7 or fewer characters, or a pack ID of 17 or fewer, is
    ''' reported and returns False without a server call.
    ''' </summary>
    Private Function pvteValidatePackID() As Boolean
        Dim szErrorMessage As String

        Try

            Cursor.Current = Cursors.WaitCursor

            If PalletNumber.Length <= 7 Then
                ApplicationErrorHandler("Please enter the Pallet you wish to add packs to.", True)
                Exit Function
            End If

            If PackID.Length <= 17 Then
                ApplicationErrorHandler("Invalid PackID, should be 31 characters long.", True)
                Exit Function
            End If

            If Not gwebKiwi.ProcessRepackReplace(gszUserName, gszDatabaseConnection, PackID, PalletNumber, TempPC, PackRemoveCount, Sequence, szErrorMessage) Then
                ApplicationErrorHandler(szErrorMessage, True)
                Return False
            End If

            Return True

        Catch ex As Exception
            ApplicationErrorHandler("RepackReplace", "pvteValidatePackID", ex.Message, True)
        Finally

            Cursor.Current = Cursors.Default

        End Try

    End Function

    Private Sub cmdNextPallet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNextPallet.Click
        pvteResetForm()
    End Sub

    ''' <summary>
    ''' The pack box is cleared and refocused whether or not the pack was accepted, ready for the
    ''' next scan. Only accepted packs update the last-removed display.
    ''' </summary>
    Private Sub pvteProcessPack()
        If pvteValidatePackID() Then
            mszLastRemovedPackID = PackID
            PackLastScanned = PackID
        End If
        PackID = ""
        txtPackID.Focus()
    End Sub
    ''' <summary>
    ''' On failure the pallet text is selected, so the next entry replaces it.
    ''' </summary>
    Private Sub pvteProcessPalletNumber()
        If pvteValidatePalletNumber() Then
            txtPackID.Focus()
        Else
            txtPalletNumber.SelectAll()
            txtPalletNumber.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Only Enter (13) or Tab (9) submits the pack. Codes 134 and 0 match their cases but do
    ''' nothing.
    ''' </summary>
    Private Sub txtPackID_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPackID.KeyPress
        Select Case AscW(e.KeyChar)
            Case 134        'Pocket PC
            Case 0          'Intermec
            Case 13, 9      'RF Base
                pvteProcessPack()
        End Select
    End Sub

    Private Sub txtPalletNumber_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPalletNumber.KeyPress
        Select Case AscW(e.KeyChar)
            Case 134        'Pocket PC
            Case 0          'Intermec
            Case 13, 9      'RF Base
                pvteProcessPalletNumber()
        End Select
    End Sub

    ''' <summary>
    ''' Cancelling the close keeps the instance alive. It is then released and hidden the same way
    ''' as with the Close button.
    ''' </summary>
    Private Sub RepackReplace_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        e.Cancel = True
        CloseForm()
        Me.Hide()
    End Sub

    ''' <summary>
    ''' Escape closes and hides the form, and F1 starts a new pallet and returns -1. Other keys
    ''' return the default 0, and the KeyDown handler ignores the result.
    ''' </summary>
    Private Function pvteKeyPreview(ByVal KeyCode As Keys) As Integer
        'This will act as the KeyPreview event
        Select Case KeyCode
            Case Keys.Escape
                CloseForm()
                Me.Hide()
            Case Keys.F1
                pvteResetForm()
                Return -1
        End Select
    End Function
    Private Sub RepackReplace_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        pvteKeyPreview(e.KeyCode)
    End Sub

    Private Sub btnPalletEnquiry_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPalletEnquiry.Click
        Me.Hide()
        pvteOpenPalletEnquiry()
    End Sub

    ''' <summary>
    ''' Scanners are detached first so scans go to the enquiry form. Each enquiry form type is
    ''' created once, chosen by device type, and opened with the current pallet text.
    ''' </summary>
    Private Sub pvteOpenPalletEnquiry()
        pvteUnSetupScanner()

        If gobjSetting.IsWinCE Then
            If mfrmWinCEPalletEnquiry Is Nothing Then
                mfrmWinCEPalletEnquiry = New WinCEPalletEnquiry
            End If
            mfrmWinCEPalletEnquiry.OpenForm(txtPalletNumber.Text)
        Else
            If mfrmPalletEnquiry Is Nothing Then
                mfrmPalletEnquiry = New PalletEnquiry
            End If
            mfrmPalletEnquiry.OpenForm(txtPalletNumber.Text)
        End If
    End Sub

#Region " Pallet Enquiry Properties "
    Private WithEvents mfrmPalletEnquiry As PalletEnquiry
    Private WithEvents mfrmWinCEPalletEnquiry As WinCEPalletEnquiry
#End Region

    ''' <summary>
    ''' One handler serves both enquiry forms: it reattaches the scanners and shows this form again.
    ''' Only mfrmPalletEnquiry is cleared, so the next non-WinCE enquiry creates a new form.
    ''' </summary>
    Private Sub mfrmPalletEnquiry_Close_Form() Handles mfrmPalletEnquiry.Close_Form, mfrmWinCEPalletEnquiry.Close_Form
        mfrmPalletEnquiry = Nothing
        pvteSetupScanner()
        Me.Show()
    End Sub

End Class

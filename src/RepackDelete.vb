' Handles removing packs from a repack pallet: the operator enters or scans a pallet number, which
' is looked up through gwebKiwi.GetRepackPallet to fill the pallet labels, and then each pack ID
' entered or scanned is sent with those pallet details to gwebKiwi.ProcessRepackDelete. Scanner
' input arrives through OnScan handlers that OpenForm attaches and that CloseForm, a hidden-form
' scan or the pallet enquiry detaches, with each scan passed to the UI thread through Invoke.
' Closing is turned into hiding, so the same instance is opened again through OpenForm, which must
' run first because it stores the timer that CloseForm re-enables.
Option Strict On
Option Explicit On

Partial Public Class RepackDelete
   Inherits System.Windows.Forms.Form

   ''' <summary>
   ''' Declared WithEvents so that the Close_Form event of either enquiry form reaches
   ''' mfrmPalletEnquiry_Close_Form and returns control here.
   ''' </summary>
   Private WithEvents mfrmPalletEnquiry As PalletEnquiry
   Private WithEvents mfrmWinCEPalletEnquiry As WinCEPalletEnquiry

#Region " Windows Form Designer generated code "

   Public Sub New()
      MyBase.New()

      'This call is required by the Windows Form Designer.
      InitializeComponent()

      'Add any initialization after the InitializeComponent() call
      If gobjSetting.IsWinCE Then
         ' Runs after InitializeComponent because it acts on controls that only exist once the
         ' designer code has built them.
         ResizeScreenForWinCE(Me, True)
      End If

   End Sub

#End Region

   ''' <summary>
   ''' Uses the same CloseForm-then-Hide sequence as Escape and the Closing handler, so the instance
   ''' survives for the next OpenForm.
   ''' </summary>
   Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
      Me.CloseForm()
      Me.Hide()
   End Sub

#Region " Form Level Fields "
   Public Event Close_Form()
   ''' <summary>
   ''' Carries a scan from the scanner callback to pvteUpdateProcessScanUI, which runs later on the
   ''' UI thread.
   ''' </summary>
   Private mszScan As String
   Private mszLastRemovedPackID As String
   Private bClosing As Boolean
   Private mobjOSD As OnScreenData
   ''' <summary>
   ''' Belongs to the caller; it stays disabled while this form is open and is re-enabled in
   ''' CloseForm only when the UserTimeout setting is on.
   ''' </summary>
   Private mtmrUserTimeout As Timer
#End Region

#Region " Form Level Methods "
   ''' <summary>
   ''' Clears the fields and attaches the scanner handlers before showing the form, and optionally
   ''' adds the on-screen data control; tmr is a Timer object, so storing it keeps the caller's own
   ''' timer.
   ''' </summary>
   Public Sub OpenForm(ByVal bUseOSD As Boolean, ByRef tmr As Timer)
      If (Not OnOpenFormCheck(20)) Then
      End If
      pvteResetForm()
      pvteSetupScanner()
      If (bUseOSD) Then
         mobjOSD = New OnScreenData(OnScreenData.eFORM.eREPACKOFF)
         Me.Controls.Add(mobjOSD)
      End If
      mtmrUserTimeout = tmr
      mtmrUserTimeout.Enabled = False
      Me.Show()
   End Sub

   ''' <summary>
   ''' Each call adds one more subscription, so it must be paired with pvteUnSetupScanner, or one
   ''' scan would be processed twice.
   ''' </summary>
   Private Sub pvteSetupScanner()
      If (Not (gobjScanner1 Is Nothing)) Then
         AddHandler gobjScanner1.OnScan, AddressOf pvteProcessScan
      End If

      If (Not (gobjScanner2 Is Nothing)) Then
         AddHandler gobjScanner2.OnScan, AddressOf pvteProcessScan
      End If

   End Sub

   Private Sub pvteUnSetupScanner()
      If (Not (gobjScanner1 Is Nothing)) Then
         RemoveHandler gobjScanner1.OnScan, AddressOf pvteProcessScan
      End If

      If (Not (gobjScanner2 Is Nothing)) Then
         RemoveHandler gobjScanner2.OnScan, AddressOf pvteProcessScan
      End If

   End Sub

   ''' <summary>
   ''' May be raised off the UI thread, so the scan is stored and handled through a synchronous
   ''' Invoke; a scan arriving while the form is hidden detaches the handlers instead, and any
   ''' failure doing so is ignored.
   ''' </summary>
   Private Sub pvteProcessScan(ByVal szScan As String)

      If Me.Visible Then
         Me.mszScan = szScan
         Me.Invoke(New EventHandler(AddressOf pvteUpdateProcessScanUI))
      Else
         Try
            pvteUnSetupScanner()
         Catch ex As Exception

         End Try
      End If

   End Sub

   Private Sub pvteUpdateProcessScanUI(ByVal sender As Object, ByVal e As EventArgs)

      ' Length alone chooses the path: a 20-character scan is taken as a pallet lookup, and any
      ' other length, for example 31 characters, is taken as a pack to delete.
      If mszScan.ToString.Length = 20 Then
         PalletNumber = mszScan.ToString
         pvteProcessPalletNumber()
      Else
         PackID = mszScan.ToString
         pvteProcessPack()
      End If

      If (Not OnOpenFormCheck(20)) Then
      End If

   End Sub

   ''' <summary>
   ''' Detaches the scanners, removes the on-screen data control when the setting is on, restores
   ''' the user timeout and then tells the owner through Close_Form.
   ''' </summary>
   Public Sub CloseForm()
      pvteUnSetupScanner()
      If (CBool(gobjSetting.UseOSD)) Then
         mobjOSD.Dispose()
         mobjOSD = Nothing
      End If
      If (CBool(gobjSetting.UserTimeout)) Then
         mtmrUserTimeout.Enabled = True
      End If
      RaiseEvent Close_Form()
   End Sub

   Public Function FormIsValid(ByVal szErrorMessage As String) As Boolean

   End Function

#End Region

#Region " Form property models"

   Public Property Sequence() As Long
      Get
         ' A blank or non-numeric label reads as 0.
         If (IsNumeric(lblSequence.Text)) Then
            Return CLng(lblSequence.Text)
         End If
         Return 0
      End Get
      Set(ByVal Value As Long)
         lblSequence.Text = Value.ToString
      End Set
   End Property

   Public Property Marketer() As String
      Get
         Return (lblMarketer.Text)
      End Get
      Set(ByVal Value As String)
         lblMarketer.Text = Value
      End Set
   End Property

   Public Property PalletNumber() As String
      Get
         Return (txtPalletNumber.Text)
      End Get
      Set(ByVal Value As String)
         txtPalletNumber.Text = Value
      End Set
   End Property

   Private mbIsZIL As Boolean
   Public Property IsZIL() As Boolean
      Get
         Return mbIsZIL
      End Get
      Set(ByVal Value As Boolean)
         mbIsZIL = Value
      End Set
   End Property

   Public Property TempPC() As String
      Get
         Return (lblTempPc.Text)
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
         Return (txtPackID.Text)
      End Get
      Set(ByVal Value As String)
         txtPackID.Text = Value
      End Set
   End Property

   Public Property PackCount() As Long
      Get
         ' Reading has a side effect: a non-numeric label is rewritten to "0" before it is
         ' converted.
         If (Not (IsNumeric(lblRemovedCount.Text))) Then
            lblRemovedCount.Text = "0"
         End If
         Return CLng(lblRemovedCount.Text)
      End Get
      Set(ByVal Value As Long)
         lblRemovedCount.Text = CStr(Value)
      End Set
   End Property

   Public WriteOnly Property PackLastScanned() As String
      Set(ByVal Value As String)
         ' Keeps only the last 14 characters; a 31-character pack ID shows characters 18 to 31.
         If Value.Length > 14 Then
            lblLastRemoved.Text = Value.Substring(Value.Length - 14)
         Else
            lblLastRemoved.Text = Value
         End If
      End Set
   End Property

#End Region

#Region " Private Methods"
   ''' <summary>
   ''' PackCount is not cleared here, so the removed-count label keeps its last value until the next
   ''' pallet lookup replaces it.
   ''' </summary>
   Private Sub pvteResetForm()
      mszLastRemovedPackID = ""
      PalletNumber = ""
      TempPC = ""
      PackType = ""
      PackSize = ""
      PackCode = ""
      Marketer = ""
      PackID = ""
      Sequence = 0
      IsZIL = True
      PackLastScanned = mszLastRemovedPackID
      txtPalletNumber.Focus()
   End Sub

   ''' <summary>
   ''' Needs more than 7 characters, then copies the first row of the RepackPallet table into the
   ''' form, so the typed pallet number is replaced by the returned KiwiPallet value. After an
   ''' exception the function ends without a Return and so yields False.
   ''' </summary>
   Private Function pvteValidatePalletNumber() As Boolean
      Dim szErrMessage As String
      Dim objDs As DataSet

      Try
         Cursor.Current = Cursors.WaitCursor
         If PalletNumber.Length <= 7 Then
            cErrorHandler.ApplicationErrorHandler("Please enter a valid pallet number.", True)
            Return False
         End If

         If (gwebKiwi.GetRepackPallet(gszUserName, gszDatabaseConnection, PalletNumber, objDs, szErrMessage) = False) Then
            cErrorHandler.ApplicationErrorHandler(szErrMessage, True)
            Return False
         End If

         With objDs.Tables("RepackPallet")
            PalletNumber = CStr(.Rows(0).Item("KiwiPallet"))
            TempPC = CStr(.Rows(0).Item("TempPallet"))
            PackType = CStr(.Rows(0).Item("PackType"))
            PackSize = CStr(.Rows(0).Item("PackSize"))
            PackCode = CStr(.Rows(0).Item("PackCode"))
            Marketer = CStr(.Rows(0).Item("Marketer"))

            PackCount = CLng(.Rows(0).Item("PackCount"))
            IsZIL = CBool(.Rows(0).Item("IsZIL"))

         End With

         Return True

      Catch ex As Exception
         cErrorHandler.ApplicationErrorHandler("RepackDelete", "pvteValidatePalletNumber", ex.Message, True)
      Finally
         Cursor.Current = Cursors.Default
      End Try
   End Function

   ''' <summary>
   ''' Needs more than 17 characters in the pack ID and a pallet number of more than 7 characters;
   ''' the delete is sent with the pallet, temp pallet, count and sequence now on the form.
   ''' </summary>
   Private Function pvteValidatePackID() As Boolean
      Dim szErrMessage As String

      Try
         Cursor.Current = Cursors.WaitCursor
         If PackID.Length <= 17 Then
            cErrorHandler.ApplicationErrorHandler("Invalid PackID, should be 31 characters long.", True)
            Return False
         End If

         If PalletNumber.Length <= 7 Then
            cErrorHandler.ApplicationErrorHandler("Please enter the Pallet you want fruit deleted from.", True)
            Return False
         End If

         If (gwebKiwi.ProcessRepackDelete(gszUserName, gszDatabaseConnection, PackID, PalletNumber, TempPC, PackCount, Sequence, szErrMessage) = False) Then
            cErrorHandler.ApplicationErrorHandler(szErrMessage, True)
            Return False
         End If

         Return True

      Catch ex As Exception
         cErrorHandler.ApplicationErrorHandler("RepackDelete", "pvteValidatePackID", ex.Message, True)
      Finally
         Cursor.Current = Cursors.Default
      End Try
   End Function

   Private Sub cmdNextPallet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNextPallet.Click
      pvteResetForm()
   End Sub

   Private Sub pvteProcessPack()
      ' Only a successful delete updates the last-removed display; the box is cleared either way,
      ' so a rejected pack must be entered again.
      If (pvteValidatePackID() = True) Then
         mszLastRemovedPackID = PackID
         PackLastScanned = PackID
      End If

      PackID = ""
      txtPackID.Focus()
   End Sub

   Private Sub txtPackID_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPackID.KeyPress
      ' Enter or Tab submits the pack, while character 134 and character 0 are ignored.
      Select Case e.KeyChar
         Case ChrW(134) ' Disregard Scan key.
         Case ChrW(0)
         Case Chr(13), Chr(9)
            pvteProcessPack()
      End Select
   End Sub
   Private Sub txtPalletNumber_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPalletNumber.KeyPress
      Select Case e.KeyChar
         Case ChrW(134) ' Disregard Scan key.
         Case ChrW(0)
         Case Chr(13), Chr(9)
            pvteProcessPalletNumber()
      End Select
   End Sub

   ''' <summary>
   ''' A failed lookup selects the pallet text so the next scan or typing replaces it.
   ''' </summary>
   Private Sub pvteProcessPalletNumber()
      If (pvteValidatePalletNumber()) Then
         txtPackID.Focus()
      Else
         txtPalletNumber.SelectAll()
         txtPalletNumber.Focus()
      End If

   End Sub

#End Region

   Private Sub RepackDelete_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
      ' Cancelling turns a close into a hide, keeping the instance and its enquiry forms for
      ' reuse.
      e.Cancel = True
      Me.CloseForm()
      Me.Hide()
   End Sub

#Region " Key Preview Function"
   Private Function pvteKeyPreview(ByVal KeyCode As Keys) As Integer

      ' Escape closes and F1 starts a new pallet; the returned value is not used by the KeyDown
      ' handler.
      Select Case KeyCode
         Case Keys.Escape
            Me.CloseForm()
            Me.Hide()
            Return 0
         Case Keys.F1
            pvteResetForm()
            Return -1
      End Select

      Return 0
   End Function

   Private Sub RepackDelete_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
      pvteKeyPreview(e.KeyCode)
   End Sub
#End Region

   Private Sub btnPalletEnquiry_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPalletEnquiry.Click
      Me.Hide()
      pvteOpenPalletEnquiry()
   End Sub

   Private Sub pvteOpenPalletEnquiry()
      ' Detaches this form's scanner handlers so scans no longer reach it while the enquiry is
      ' shown. One enquiry form of the platform's kind is created and reused, and it opens on the
      ' current pallet number.
      pvteUnSetupScanner()

      If gobjSetting.IsWinCE Then
         If (mfrmWinCEPalletEnquiry Is Nothing) Then
            mfrmWinCEPalletEnquiry = New IxnoLor.WinCEPalletEnquiry
         End If
         Call mfrmWinCEPalletEnquiry.OpenForm(Me.txtPalletNumber.Text)
      Else
         If (mfrmPalletEnquiry Is Nothing) Then
            mfrmPalletEnquiry = New IxnoLor.PalletEnquiry
         End If
         Call mfrmPalletEnquiry.OpenForm(Me.txtPalletNumber.Text)
      End If

   End Sub

   ''' <summary>
   ''' Both enquiry forms end here; the scanner is attached again, matching the detach in
   ''' pvteOpenPalletEnquiry, and this form is shown once more. Only the desktop reference is
   ''' cleared, so the WinCE enquiry instance is reused.
   ''' </summary>
   Private Sub mfrmPalletEnquiry_Close_Form() Handles mfrmPalletEnquiry.Close_Form, mfrmWinCEPalletEnquiry.Close_Form
      mfrmPalletEnquiry = Nothing
      pvteSetupScanner()
      Me.Show()
   End Sub
End Class

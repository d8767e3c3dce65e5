' Runs a four-tab condition check on a handheld form: tab 0 is Source, 1 is Defects, 2 is Confirm
' and 3 is Donor. A scanned or typed pallet number is checked by PalletNumber and looked up on the
' server by GetConditionCheckPallet, and its grower lines fill the source or donor grid depending
' on which tab is selected. The user picks a grower line and sample size, records defect
' quantities, then passes or fails the sample after a QC PIN check, and BuildCCKDetailsString
' sends one comma-separated record to the server. OpenForm must run first, because it builds the
' tables, hooks the scanners and loads the defect, PIN, sample size and market lists. Scans go
' from ProcessScan to UpdateUi through mszScan, and CloseForm unhooks the scanners.
Option Explicit On 

Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Drawing

Imports HHP.DataCollection.Common
Imports OpenNETCF.Windows.Forms


Public Class ConditionChecking

	''' <summary>
	''' Holds the last raw scan or typed pallet text. ProcessScan and the Enter-key handlers write
	''' it, and UpdateUi reads it on the UI thread.
	''' </summary>
	Private mszScan As String

	''' <summary>
	''' Defects added for the current sample, with columns DefectCode, DefectDescription and Qty.
	''' BuildCCKDetailsString and DoesThisSampleNeedADonor serialise rows from it by column position
	''' (0 and 2).
	''' </summary>
	Private mdatDefects As DataTable
	''' <summary>
	''' Grower lines of the source pallet. GetConditionCheckPallet replaces this with the server's
	''' "Growers" table, so the columns built in CreateSourceGrowerLineTable only apply until the
	''' first successful lookup.
	''' </summary>
	Private mdatSourceGrowerLines As DataTable
	Private mdatDonorGrowerLines As DataTable

	''' <summary>
	''' Pallet info strings returned by the server. SourcePalletSize and DonorPalletSize parse the
	''' first space-separated token, and ValidateSourceAndDonorPallets compares fixed character
	''' slices of them.
	''' </summary>
	Private mszSourcePalletInfo As String
	Private mszDonorPalletInfo As String
	''' <summary>
	''' ByRef target of the server pallet lookup, copied into the source or donor field afterwards.
	''' </summary>
	Private mszPalletinfo As String
	Private mszSourcePackRun As String

	Private mszQCPin As String
	''' <summary>
	''' Valid QC PINs loaded once per OpenForm by GetQCPinsList. ValidateQCPins accepts only an
	''' exact, case-sensitive match against one of these.
	''' </summary>
	Private mszQCPins As String()
    ''' <summary>
    ''' "P" or "F", set by the Pass and Fail buttons and sent as the pass/fail field of the detail
    ''' record.
    ''' </summary>
    Private mszPassFail As String
	Private mszReferenceNo As String = ""
	''' <summary>
	''' Guid.Empty text between checks. A fresh PocketGuid value is written just before each send
	''' and is carried in the header data of that record.
	''' </summary>
	Private mszGUID As String = ""

	''' <summary>
	''' Outcome of one PIN prompt. ValidateQCPins reports it as the enum name text, and btn_Click
	''' compares the text with ToString of these members.
	''' </summary>
	Private Enum PinEntryResult
		Passed
		Failed
		Cancelled
	End Enum

	''' <summary>
	''' First market entry added by PopulateMarketCombo. Market treats it as "no market" and sends
	''' an empty string instead.
	''' </summary>
	Private Const NoMarket As String = "NONE"

	Private mbFormIsLoading As Boolean = False

	Dim mcolDefectGroup As New Collection

	Public Sub New()
		MyBase.New()

		'This call is required by the Windows Form Designer.
		InitializeComponent()

	End Sub

	Public Event Close_Form()

	''' <summary>
	''' Gives the market filter for the pallet lookup: empty when "NONE" is selected or when the
	''' Donor tab (3) is active, so donor lookups are never filtered by market.
	''' </summary>
	Private ReadOnly Property Market() As String
		Get
			' Read from cmbMarket
			If (cmbMarket.Text = NoMarket) Or (TabControl1.SelectedIndex = 3) Then
				Return ""
			Else
				Return cmbMarket.Text
			End If
		End Get
	End Property

	''' <summary>
	''' Get reads the source or donor text box for the current tab and returns Nothing on the
	''' Defects and Confirm tabs. Set validates a scan, writes it to the tab's text box and mirrors
	''' source pallets into the labels on the other tabs.
	''' </summary>
	Public Property PalletNumber() As String
		Get
			' must read the appropriate field based on tab index
			Select Case TabControl1.SelectedIndex
				Case 0 ' Source
					Return txtSourcePallet.Text
				Case 3 ' Donor
					Return txtDonorPallet.Text
			End Select
		End Get
		Set(ByVal Value As String)
			' will be set by the scanning code, not manually

			Dim szPalletNumber As String
			Dim objText As TextBox

			' write chars 13-20 of the scan field into the PalletNumber field
			Select Case Value.Length
				Case 20
					' A 20-character scan carries the pallet number in characters 13 to 20, so for
					' example positions 13 to 20 of a 20-digit code become the 8-digit pallet. An
					' 8-character value is taken as it is.
					szPalletNumber = Mid(Value, 13, 8)
				Case 8
					szPalletNumber = Value
				Case Else
					MsgBox("Pallet Number must be either 20 or 8 characters in length.")
					szPalletNumber = ""
			End Select

			' The numeric test runs on the whole incoming value, so a 20-character scan must be
			' entirely numeric even though only 8 characters are kept.
			If Not IsNumeric(Value) And szPalletNumber.Length > 0 Then
				MsgBox("Pallet Number must be numeric.")
				szPalletNumber = ""
			End If

			' On the Donor tab the donor pallet may not equal the source pallet already loaded.
			' The donor box is cleared and nothing further is written.
			If (TabControl1.SelectedIndex = 3) And (szPalletNumber.Length > 0) Then
				If txtSourcePallet.Text = szPalletNumber Then
					MsgBox("Donor Pallet cannot be the same as the Source Pallet.")
					txtDonorPallet.Text = ""
					Exit Property
				End If
			End If

			' must write the appropriate field based on tab index
			Select Case TabControl1.SelectedIndex
				Case 0 ' Source
					objText = txtSourcePallet
					lblDefectsSourcePallet.Text = szPalletNumber
					lblConfirmSourcePallet.Text = szPalletNumber
					' Clearing the pallet also clears the stored info string, so size parsing
					' falls back to 0 until a new lookup succeeds.
					If szPalletNumber = "" Then
						mszSourcePalletInfo = ""
					End If
				Case 3 ' Donor
					objText = txtDonorPallet
					If szPalletNumber = "" Then
						mszDonorPalletInfo = ""
					End If
			End Select

			' objText is assigned only on tabs 0 and 3. On any other tab the value is not written.
			If objText Is Nothing Then Exit Property
			' Focus and select-all leave the box ready for the next scan or for typing over.
			objText.Text = szPalletNumber
			objText.Focus()
			objText.SelectAll()
		End Set
	End Property

	''' <summary>
	''' Reads column 0 of the grid's current row from whatever table is bound to the source grid.
	''' Any failure, such as no bound table or no rows, yields "Unknown".
	''' </summary>
	Private ReadOnly Property SourceGrowerLine() As String
		Get
			Dim dt As DataTable
			Dim szGrowerLine As String

			Try
				dt = New DataTable

				dt = datSourceGrowerLine.DataSource

				szGrowerLine = dt.Rows(datSourceGrowerLine.CurrentRowIndex)(0)

			Catch exc As Exception
				szGrowerLine = "Unknown"
			End Try

			Return szGrowerLine
		End Get
	End Property
    ''' <summary>
    ''' Reads LastCCKDate of the selected source grower line. On failure it falls back to 1 January
    ''' 2000, which is always older than three days, so CheckForCCInLastThreeDays then continues
    ''' without asking.
    ''' </summary>
    Private ReadOnly Property SourceGrowerLineLastCCKDate() As Date
        Get
            Dim dt As DataTable
            Dim dtLastCheck As Date

            Try
                dt = New DataTable

                dt = datSourceGrowerLine.DataSource

                dtLastCheck = dt.Rows(datSourceGrowerLine.CurrentRowIndex).Item("LastCCKDate")

            Catch exc As Exception
                dtLastCheck = New Date(2000, 1, 1)
            End Try

            Return dtLastCheck
        End Get
    End Property

    ''' <summary>
    ''' Sample size selected in cmbPackRunQty, converted implicitly from its text. Empty or
    ''' non-numeric text gives 0, which disables the defect controls in ValidateTab.
    ''' </summary>
    Private ReadOnly Property PackRunQty() As Integer
        Get
            Dim iQty As Integer

            Try
                iQty = cmbPackRunQty.Text

            Catch exc As Exception
                iQty = 0
            End Try

            Return iQty

        End Get
    End Property

    ''' <summary>
    ''' Pack run of the grid's current source row. There is no Try here, so an empty table raises an
    ''' error to the caller.
    ''' </summary>
    Private ReadOnly Property PackRun() As String
        Get
            ' Read from mdatSourceGrowerLines
            Dim szPackRun As String

            szPackRun = mdatSourceGrowerLines.Rows(datSourceGrowerLine.CurrentRowIndex).Item("packrun")

            Return szPackRun
        End Get
    End Property

    ''' <summary>
    ''' Pallet size is the leading integer of the source info string: info "120 ..." gives 120. An
    ''' empty or non-numeric first token gives 0.
    ''' </summary>
    Private ReadOnly Property SourcePalletSize() As Integer
        Get
            Dim iSize As Integer
            Dim astrInfo As String()

            Try
                astrInfo = Split(mszSourcePalletInfo, " ", , vbBinaryCompare)
                iSize = CInt(astrInfo(0))

            Catch exc As Exception
                iSize = CInt("0")
            End Try

            Return iSize
        End Get
    End Property

    ''' <summary>
    ''' Same parsing as SourcePalletSize but returned as text. ValidateTab compares it with integers
    ''' through implicit conversion, and "0" means no donor pallet is loaded.
    ''' </summary>
    Private ReadOnly Property DonorPalletSize() As String
        Get
            Dim iSize As Integer
            Dim aszInfo As String()

            Try
                aszInfo = Split(mszDonorPalletInfo, " ", , vbBinaryCompare)
                iSize = CInt(aszInfo(0))

            Catch exc As Exception
                Return CStr("0")
            End Try

            Return CStr(iSize)
        End Get
    End Property

	''' <summary>
	''' Quantity typed for the defect being added, with 0 for empty or non-numeric text, which
	''' btnAddDefect_Click rejects.
	''' </summary>
	Public ReadOnly Property DefectQty() As Integer
		Get
			Dim iQty As Integer

			Try
				iQty = txtDefectQuantity.Text

			Catch exc As Exception
				iQty = 0
			End Try

			Return iQty
		End Get
	End Property

    ''' <summary>
    ''' Entry point before the form is shown. It may prompt for a reference number, creates the
    ''' empty tables, hooks the scanners and loads the lookup lists. A failure in the PIN, sample
    ''' size or market load stops before Show, while a defects list failure is reported and the form
    ''' still opens.
    ''' </summary>
    Public Sub OpenForm()

        Dim szDefects As String
        Dim szErrorMessage As String
        Dim szPins As String

        Try
            mbFormIsLoading = True

            mszGUID = Guid.Empty.ToString
            ' Cancelling reference entry closes the form before the scanner is hooked up. Removing
            ' a handler that was never added does nothing. The form was never shown, so Close_Form
            ' is raised for MainMenu to let it go.
            If BeginEnd.gobjSetting.UseCckReferenceNo Then
                ' ValidateCckRefNo returns 0 on cancel (or on an exception) and 4 on an accepted
                ' reference.
                If ValidateCckRefNo() = 0 Then
                    CloseForm()
                    Exit Sub
                End If
            End If

            Cursor.Current = Cursors.WaitCursor

            ' Tables are created only when still Nothing, so reopening the same form instance
            ' keeps its existing tables and rows.
            If mdatSourceGrowerLines Is Nothing Then
                mdatSourceGrowerLines = New DataTable
                CreateSourceGrowerLineTable()
            End If

            If mdatDonorGrowerLines Is Nothing Then
                mdatDonorGrowerLines = New DataTable
                CreateDonorGrowerLineTable()
            End If

            If mdatDefects Is Nothing Then
                mdatDefects = New DataTable
                CreateDefectsDatatable()
            End If

            ' This runs before SetupScanner so the check happens before any scan can arrive.
            ' UpdateUi makes the same call on every scan.
            Call BeginEnd.OnOpenFormCheck(20)

            SetupScanner()

            ' Defects are loaded only into an empty combo, so repeated opens do not duplicate
            ' them. PINs, sample sizes and markets are fetched on every open.
            If cmbDefects.Items.Count = 0 Then
                If Not GetDefectsList(szDefects, szErrorMessage) Then
                    cErrorHandler.ApplicationErrorHandler("OpenForm", "GetDefectsList", szErrorMessage, True)
                End If
            End If

            If Not GetQCPinsList(szPins, szErrorMessage) Then
                cErrorHandler.ApplicationErrorHandler("OpenForm", "GetQCPinsList", szErrorMessage, True)
                Exit Sub
            End If

            If Not PopulateSampleSizeCombo(cmbPackRunQty, szErrorMessage) Then
                cErrorHandler.ApplicationErrorHandler("OpenForm", "PopulateSampleSizeCombo", szErrorMessage, True)
                Exit Sub
            End If

            If Not PopulateMarketCombo(cmbMarket, szErrorMessage) Then
                cErrorHandler.ApplicationErrorHandler("OpenForm", "PopulateMarketCombo", szErrorMessage, True)
                Exit Sub
            End If

            txtSourcePallet.Focus()

            Me.Show()

        Catch exc As Exception
            MsgBox(exc.Message)

        Finally
            Cursor.Current = Cursors.Default
            ' The Finally block restores the cursor on every exit path, including the early Exit
            ' Sub returns.
            mbFormIsLoading = False

        End Try

    End Sub
    ''' <summary>
    ''' Prompts for a reference number until it is accepted or cancelled. An accepted value is 4 to
    ''' 6 characters with no space: "1234" is accepted, "12 4" or "123" re-prompt. It returns 4 when
    ''' accepted and 0 when empty or cancelled.
    ''' </summary>
    Private Function ValidateCckRefNo() As Integer

        Dim input As NewInputBox
        Dim szUserResponse As String = ""
        Dim szRefNo As String
        Dim ichar As Char
        Dim ReturnCode As Integer = 1
        Dim SpaceLoc As Boolean = False

        input = New NewInputBox()

        Try
            Cursor.Current = Cursors.Default

            szUserResponse = input.ShowDialog("Please enter a Reference Number", "Reference No. Entry", szUserResponse)

            ' The scan stops at the first space found; SpaceLoc then forces the re-prompt branch.
            For Each ichar In szUserResponse

                If ichar = " " Then
                    SpaceLoc = True
                    Exit For
                Else
                    ' do nothing
                End If
            Next

            ' Length is measured before trimming, but spaces were already rejected above, so Trim
            ' does not change an accepted value.
            If szUserResponse.Length > 3 And szUserResponse.Length < 7 And SpaceLoc = False Then

                ' The reference is stored for BuildCCKDetailsString and shown on all four tabs.
                mszReferenceNo = szUserResponse.Trim

                lblRefNo01Caption.Visible = True
                lblRefNo01.Text = mszReferenceNo
                lblRefNo02Caption.Visible = True
                lblRefNo02.Text = mszReferenceNo
                lblRefNo03Caption.Visible = True
                lblRefNo03.Text = mszReferenceNo
                lblRefNo04Caption.Visible = True
                lblRefNo04.Text = mszReferenceNo

                ReturnCode = 4

            ElseIf szUserResponse.Length = 0 Then
                'User clicked Cancel on the dialog box 
                ReturnCode = 0
            ElseIf SpaceLoc = True Then
                MsgBox("The Reference No. contains a space, please re-enter the correct Reference No.", MsgBoxStyle.Exclamation, "Reference No. Entry")
                ' ReturnCode is still 1 here, so the user is always re-prompted through a
                ' recursive call, and the nested result becomes this call's result.
                If ReturnCode = 1 Then
                    ReturnCode = ValidateCckRefNo()
                Else
                    'do nothing
                End If

            Else
                MsgBox("The Reference No. has to be between 4 and 6 digits", MsgBoxStyle.Exclamation, "Reference No. Entry")
                If ReturnCode = 1 Then
                    ReturnCode = ValidateCckRefNo()
                Else
                    'do nothing
                End If

            End If

            Return ReturnCode

        Catch ex As Exception

            cErrorHandler.ApplicationErrorHandler("Condition Checking", "ValidateCckRefNo", ex.Message, True)
        Finally
            ' Restores the wait cursor because OpenForm continues its loading work after this
            ' prompt.
            Cursor.Current = Cursors.WaitCursor

        End Try

    End Function

    ''' <summary>
    ''' Starting columns for the source grid until a server lookup replaces the table.
    ''' BuildCCKDetailsString reads pallet, grower, packrun and matarea by name.
    ''' </summary>
    Private Sub CreateSourceGrowerLineTable()

        mdatSourceGrowerLines.Columns.Add(New DataColumn("Grower"))
        mdatSourceGrowerLines.Columns.Add(New DataColumn("Packrun"))
        mdatSourceGrowerLines.Columns.Add(New DataColumn("MatArea"))
        mdatSourceGrowerLines.Columns.Add(New DataColumn("Packs"))
		mdatSourceGrowerLines.Columns.Add(New DataColumn("PackISO"))
        mdatSourceGrowerLines.Columns.Add(New DataColumn("Pallet"))
        mdatSourceGrowerLines.Columns.Add(New DataColumn("RepackStatus"))
    End Sub

    ''' <summary>
    ''' Same layout as the source table. The Fail and PassWithoutDefects sends add a blank row with
    ''' these named columns.
    ''' </summary>
    Private Sub CreateDonorGrowerLineTable()

        mdatDonorGrowerLines.Columns.Add(New DataColumn("Grower"))
        mdatDonorGrowerLines.Columns.Add(New DataColumn("Packrun"))
        mdatDonorGrowerLines.Columns.Add(New DataColumn("MatArea"))
        mdatDonorGrowerLines.Columns.Add(New DataColumn("Packs"))
		mdatDonorGrowerLines.Columns.Add(New DataColumn("PackISO"))
        mdatDonorGrowerLines.Columns.Add(New DataColumn("Pallet"))
        mdatDonorGrowerLines.Columns.Add(New DataColumn("RepackStatus"))
    End Sub

    ''' <summary>
    ''' Column order matters: code is read as index 0, description as 1 and quantity as 2 throughout
    ''' this class.
    ''' </summary>
    Private Sub CreateDefectsDatatable()

        mdatDefects.Columns.Add(New DataColumn("DefectCode"))
        mdatDefects.Columns.Add(New DataColumn("DefectDescription"))
        mdatDefects.Columns.Add(New DataColumn("Qty"))
    End Sub

    ''' <summary>
    ''' Both scanners feed the same handler. Each AddHandler must be matched by UnSetupScanner, or a
    ''' closed form would keep receiving scans.
    ''' </summary>
    Private Sub SetupScanner()
        If BeginEnd.gobjScanner1 IsNot Nothing Then
            AddHandler BeginEnd.gobjScanner1.OnScan, AddressOf ProcessScan
        End If
        If BeginEnd.gobjScanner2 IsNot Nothing Then
            AddHandler BeginEnd.gobjScanner2.OnScan, AddressOf ProcessScan
        End If
    End Sub

    Private Sub UnSetupScanner()
        If BeginEnd.gobjScanner1 IsNot Nothing Then
            RemoveHandler BeginEnd.gobjScanner1.OnScan, AddressOf ProcessScan
        End If
        If BeginEnd.gobjScanner2 IsNot Nothing Then
            RemoveHandler BeginEnd.gobjScanner2.OnScan, AddressOf ProcessScan

        End If
    End Sub

    ''' <summary>
    ''' Scanner events are raised by the scanner objects, so the UI update is marshalled with
    ''' Invoke. A scan arriving while the form is hidden unhooks the handlers instead of processing.
    ''' </summary>
    Private Sub ProcessScan(ByVal szScan As String)

        If Me.Visible Then
            ' The scan is passed through the field because the EventHandler signature used with
            ' Invoke carries no scan text.
            mszScan = szScan.ToString

            Me.Invoke(New System.EventHandler(AddressOf UpdateUi))
        Else
            Try
                UnSetupScanner()
            Catch exc As Exception

            End Try

        End If
    End Sub

    ' All processing happens in UpdateUi
    Private Sub UpdateUi(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Dim szErrorMessage As String
        Dim szDisplayReason As String = String.Empty

        ' Runs the shared open-form check on every scan before any processing.
        Call BeginEnd.OnOpenFormCheck(20)

        ' set pallet info
        Me.PalletNumber = mszScan

        If Me.PalletNumber = "" Then Exit Sub

        Dim szSource As String = ""

        ' Only the Source (0) and Donor (3) tabs act on a scan. Scans on the Defects or Confirm
        ' tabs stop here because PalletNumber reads back empty on them.
        Select Case TabControl1.SelectedIndex
            Case 0 ' Source

                ' Clear the grid first
                mdatSourceGrowerLines.Rows.Clear()
                szSource = "Source"
                ' On success the cleared table is replaced by the server's table. On failure the
                ' cleared table stays, so Next is disabled below.
                If Not GetConditionCheckPallet(szSource, szErrorMessage) Then
                    cErrorHandler.ApplicationErrorHandler(szErrorMessage, True)
                    txtSourcePallet.Focus()
                    txtSourcePallet.SelectAll()
                End If
                ' Enable btnSourceNext if mdatSourceGrowerLines.Rows.Count > 0
                If mdatSourceGrowerLines.Rows.Count > 0 Then
                    btnSourceNext.Enabled = True
                    ' The first grower line is preselected because PackRun, SourceGrowerLine and
                    ' the send all read the current row index.
                    datSourceGrowerLine.CurrentRowIndex = 0
                    datSourceGrowerLine.Select(0)
                Else
                    btnSourceNext.Enabled = False
                End If

            Case 3 ' Donor

                ' Clear the grid first
                mdatDonorGrowerLines.Rows.Clear()
                szSource = "Donor"
                ' The donor lookup also sends the source pallet number as the third pipe-separated
                ' field.
                If Not GetConditionCheckPallet(szSource, szErrorMessage, True) Then
                    cErrorHandler.ApplicationErrorHandler(szErrorMessage, True)
                    txtDonorPallet.Focus()
                    txtDonorPallet.SelectAll()
                End If
                ' Enable btnConfirm if mdatDonorGrowerLines.Rows.Count > 0
                If mdatDonorGrowerLines.Rows.Count > 0 Then
                    btnConfirm.Enabled = True
                    datDonorGrowerLine.CurrentRowIndex = 0
                    datDonorGrowerLine.Select(0)
                Else
                    btnConfirm.Enabled = False
                End If

        End Select

    End Sub

    ''' <summary>
    ''' Returns False only when the user answers No to the recent-check prompt or an error occurs.
    ''' For example, with Now at noon on the 10th the threshold is noon on the 7th, so a last check
    ''' on the 8th prompts and one on the 6th passes silently.
    ''' </summary>
    Private Function CheckForCCInLastThreeDays() As Boolean
        Dim dtThreeDaysAgo As DateTime
        Dim sMsg As String

        Try

            dtThreeDaysAgo = Now.Subtract(New TimeSpan(3, 0, 0, 0))

            If SourceGrowerLineLastCCKDate > dtThreeDaysAgo Then
                sMsg = "This Grower Line was Condition Checked less than 3 days ago, continue?" & vbCrLf & _
                "Last Checked :" & vbCrLf & SourceGrowerLineLastCCKDate

                If MsgBox(sMsg, MsgBoxStyle.YesNo, "Pallet Recently CCed") = MsgBoxResult.No Then
                    CheckForCCInLastThreeDays = False
                    Exit Function
                End If
            End If

            Return True

        Catch ex As Exception
            cErrorHandler.ApplicationErrorHandler("ConditionChecking", "CheckForCCInLastThreeDays", ex.Message, True)
            Return False
        End Try

    End Function
    ''' <summary>
    ''' Looks up a pallet on the server with the request "pallet|market|sourcepallet", for example
    ''' "12345678||" for a source pallet with no market. It binds the returned "Growers" table to
    ''' the source or donor grid and shows the info string on the matching labels. An exception is
    ''' reported and yields the default False.
    ''' </summary>
    Private Function GetConditionCheckPallet(ByVal szSourceDonor As String, ByRef szErrorMessage As String, Optional ByVal bIsDonor As Boolean = False) As Boolean
        Dim szSourcePallet As String = String.Empty
        Try
            Cursor.Current = Cursors.WaitCursor

            ' Only donor lookups carry the source pallet. For source lookups the third field stays
            ' empty.
            If bIsDonor Then
                szSourcePallet = txtSourcePallet.Text
            End If

            Dim dsCondition As DataSet
            ' PalletNumber and Market both depend on the selected tab, so this must run while the
            ' intended tab is active.
            If Not BeginEnd.gwebKiwi.GetConditionCheckPallet(BeginEnd.gszUserName, BeginEnd.gszDatabaseConnection, PalletNumber & "|" & Market & "|" & szSourcePallet, dsCondition, mszPalletinfo, szErrorMessage) Then
                Return False
            End If

            ' AcceptChanges marks the returned rows unchanged before they are bound.
            dsCondition.AcceptChanges()

            'Bind existing grid rows to datgrid
            If szSourceDonor = "Source" Then
                mdatSourceGrowerLines = dsCondition.Tables("Growers")
                datSourceGrowerLine.DataSource = mdatSourceGrowerLines
                datSourceGrowerLine.Refresh()

                ' The source info is copied to the Source, Defects and Confirm tab labels so all
                ' three show the same pallet.
                mszSourcePalletInfo = mszPalletinfo
                lblSourcePalletInfo.Text = mszSourcePalletInfo           ' Can hold the packrun and export grade info, etc
                lblDefectPalletInfo.Text = mszSourcePalletInfo
                lblConfirmPalletInfo.Text = mszSourcePalletInfo

            Else
                mdatDonorGrowerLines = dsCondition.Tables("Growers")
                datDonorGrowerLine.DataSource = mdatDonorGrowerLines
                datDonorGrowerLine.Refresh()

                mszDonorPalletInfo = mszPalletinfo
                lblDonorPalletInfo.Text = mszDonorPalletInfo
            End If

            Return True

        Catch exc As Exception
            cErrorHandler.ApplicationErrorHandler("Condition Checking", "ProcessConditionCheckPallet", exc.Message, True)

        Finally
            Cursor.Current = Cursors.Default

        End Try

    End Function

    ''' <summary>
    ''' Loads the defect combo from the server reply. The first 17 characters are dropped and the
    ''' rest is split on "|" into "code=description" pairs, so "A1=Bruise|B2=Rot" after the prefix
    ''' gives two items. Any pair without "=" raises an exception and reports that no defects data
    ''' exists.
    ''' </summary>
    Private Function GetDefectsList(ByRef szDefects As String, ByRef szErrorMessage As String) As Boolean

        Dim objDefect As cDefects
        Dim astrDefects() As String
        Dim szSubDefects As String
        Dim aszSubDefect() As String
        Dim szSubDefect As String

        Try
            If Not BeginEnd.gwebKiwi.GetDefectsList(BeginEnd.gszUserName, szDefects, BeginEnd.gobjSetting.DatabaseClass, szErrorMessage) Then
                Return False
            End If

            szSubDefects = szDefects.Remove(0, 17)

            astrDefects = szSubDefects.Split(CChar("|"))

            For Each szSubDefect In astrDefects

                aszSubDefect = szSubDefect.Split(CChar("="))

                objDefect = New cDefects

                objDefect.DefectCode = aszSubDefect(0)
                objDefect.DefectDescription = aszSubDefect(1)

                cmbDefects.Items.Add(objDefect)

                objDefect = Nothing
            Next

            ' Selecting the first item fires cmbDefects_SelectedIndexChanged, which moves focus to
            ' the quantity box.
            cmbDefects.SelectedIndex = 0

            Return True

        Catch exc As Exception
            MsgBox("You have no Defects data in Quality Mananger.", MsgBoxStyle.Critical, exc.Message)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Drops the first 16 characters of the reply and splits the rest on "|" into the valid PIN
    ''' list. A reply shorter than 16 characters raises an exception and reports that no PIN data
    ''' exists.
    ''' </summary>
    Private Function GetQCPinsList(ByRef szQCPins As String, ByRef szErrorMessage As String) As Boolean

        Dim szInfo As String

        Try
            If Not BeginEnd.gwebKiwi.GetQCPinsList(BeginEnd.gszUserName, szQCPins, szErrorMessage) Then
                Return False
            End If

            szInfo = szQCPins.Remove(0, 16)

            mszQCPins = szInfo.Split(CChar("|"))

            Return True

        Catch exc As Exception
            MsgBox("You have no QC Pin numbers data in Quality Mananger.", MsgBoxStyle.Critical, exc.Message)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Fills the sample size combo with the "|"-separated values from the server and selects the
    ''' first. On an exception the message is set and the default False is returned.
    ''' </summary>
    Private Function PopulateSampleSizeCombo(ByRef ctrl As ComboBox, ByRef szErrorMessage As String) As Boolean

        Dim szSampleSizes As String = ""
        Dim aszSampleSizes() As String
        Dim szSampleSize As String

        Try
            If Not BeginEnd.gwebKiwi.GetSampleSizeList(BeginEnd.gobjSetting.DatabaseClass, szSampleSizes, szErrorMessage) Then
                Return False
            End If

            ' Split returns a single empty string for empty input, so an empty reply still adds
            ' one blank entry and selects it. PackRunQty then reads 0.
            aszSampleSizes = Split(szSampleSizes, "|", , vbBinaryCompare)
            For Each szSampleSize In aszSampleSizes
                ctrl.Items.Add(szSampleSize)
            Next

            If ctrl.Items.Count > 0 Then ctrl.SelectedIndex = 0

            Return True

        Catch exc As Exception
            szErrorMessage = "PopulateSampleSizeCombo :" & exc.Message
        End Try

    End Function
    ''' <summary>
    ''' Adds "NONE" first and then each "area" value from the server's "Markets" table, selecting
    ''' index 0 so the default market is NONE. A missing "Markets" table raises an exception and
    ''' yields False.
    ''' </summary>
    Private Function PopulateMarketCombo(ByRef ctrl As ComboBox, ByRef szErrorMessage As String) As Boolean

        Dim dsCKMarket As DataSet
        Dim szMessage As String = ""
        Dim row As DataRow

        Try

            dsCKMarket = New DataSet("Markets")
            If Not BeginEnd.gwebKiwi.GetConditionCheckMarkets(BeginEnd.gszUserName, BeginEnd.gszDatabaseConnection, dsCKMarket, szErrorMessage) Then
                Return False
            End If

            ' Add the 'No Market' entry
            ctrl.Items.Add(NoMarket)

            For Each row In dsCKMarket.Tables("Markets").Rows
                ctrl.Items.Add(row.Item("area"))
            Next

            If ctrl.Items.Count > 0 Then ctrl.SelectedIndex = 0

            Return True

        Catch exc As Exception
            szErrorMessage = "PopulateSampleSizeCombo :" & exc.Message
        End Try

    End Function

    ''' <summary>
    ''' Keeps tab state consistent before moving on and always returns True, leaving szErrorMessage
    ''' untouched.
    ''' </summary>
    Private Function ValidateTab(ByRef szErrorMessage As String) As Boolean

        Select Case TabControl1.SelectedIndex

            Case 0 ' Source

                ' lblPackRun holds the pack run confirmed by the last Next. If the selected grower
                ' line now has a different pack run, the defects recorded for the old one are
                ' discarded.
                If lblPackRun.Text.Length > 0 Then
                    If PackRun <> lblPackRun.Text Then
                        ' Remove any records from the Defects Datagrid
                        mdatDefects.Rows.Clear()
                        datDefects.DataSource = mdatDefects

                        cmbPackRunQty.SelectedIndex = 0
                        txtDefectQuantity.Text = ""
                        cmbDefects.SelectedIndex = 0
                    End If
                End If

                Dim ctrl As Control
                ' Enable / disable the defect controls within the grpDefects
                If PackRunQty > 0 Then
                    For Each ctrl In grpDefects.Controls
                        ctrl.Enabled = True
                    Next
                Else
                    For Each ctrl In grpDefects.Controls
                        ctrl.Enabled = False
                    Next
                End If

                If mdatDefects.Rows.Count = 0 Then
                    btnDefectRemove.Enabled = False
                Else
                    btnDefectRemove.Enabled = True
                End If

            Case 1 ' Defects

            Case 2 ' Confirm

                Dim bComparison As Boolean = True


                ' A donor pallet whose size differs from the source pallet's is dropped. For
                ' example, donor "120" against source "100" clears the donor box and grid.
                If DonorPalletSize > 0 Then
                    If DonorPalletSize <> SourcePalletSize Then
                        txtDonorPallet.Text = ""
                        mdatDonorGrowerLines.Rows.Clear()
                        datDonorGrowerLine.DataSource = mdatDonorGrowerLines
                    End If
                End If


            Case 3 ' Donor


        End Select

        ValidateTab = True

    End Function

	''' <summary>
	''' One handler serves all navigation and action buttons and dispatches on the button's caption,
	''' not its name. Changing a caption changes behaviour, and btnConfirm switches between
	''' "Confirm" and "New" to act as both.
	''' </summary>
	Private Sub btn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
	Handles btnSourceNext.Click, btnDefectPrevious.Click, btnDefectNext.Click, btnSourceNew.Click _
	, btnFail.Click, btnPass.Click, btnConfirmPrevious.Click, btnConfirm.Click

		Dim szErrorMessage As String = String.Empty
		Dim szResult As String = ""

        Dim bNeedsDonor As Boolean = False

		Try
			Select Case CType(sender, Button).Text

				Case "Next"

					Select Case TabControl1.SelectedIndex
						Case 0 ' Source

							' Source Next confirms the pack run into lblPackRun only after the
							' recent-check prompt is accepted. ValidateTab compares against that
							' label on the next visit.
							If Not ValidateTab(szErrorMessage) Then
                                MsgBox(szErrorMessage)
                                Exit Sub
                            End If

                            If Not CheckForCCInLastThreeDays() Then Exit Sub

							' Set the Pack Run text box
							lblPackRun.Text = PackRun

							' Move to next tab
							TabControl1.SelectedIndex = 1

						Case 1 ' Defects

                            ' col collects the summary lines for the Confirm tab's list. Its
                            ' heading strings must match those tested in lst_DrawItem.
                            Dim col As New Collection

                            If ValidateTab(szErrorMessage) Then
                                ' Add Packrun and Quantity info
                                lst.Items.Clear()

                                Call BuildDefectsString(col)

                                Call AddStringToListView(col)

                                ' An empty quantity box disables Fail.
                                If txtDefectQuantity.Text.Length <= 0 Then
                                    btnFail.Enabled = False
                                Else
                                    btnFail.Enabled = True
                                End If
                                ' Move to next tab
                                TabControl1.SelectedIndex = 2
                            Else
                                MsgBox(szErrorMessage)
                            End If
                    End Select

                Case "Previous"
                    Select Case TabControl1.SelectedIndex
                        Case 1 ' Defects
                            TabControl1.SelectedIndex = 0

                        Case 2 ' Confirm
                            TabControl1.SelectedIndex = 1
                    End Select

                Case "New"
                    ClearForNewCheck()

                    btnSourceNext.Enabled = False

                    ' Move back to first tab
                    TabControl1.SelectedIndex = 0

                    cmbPackRunQty.SelectedIndex = 0
                    cmbDefects.SelectedIndex = 0
                    cmbMarket.SelectedIndex = 0


                    ' Set Focus onto the Source pallet text box
                    txtSourcePallet.Focus()
                    txtSourcePallet.SelectAll()

                    ' After New, Next is re-enabled only if a source pallet's grower lines are
                    ' still loaded.
                    If mdatSourceGrowerLines.Rows.Count > 0 Then
                        btnSourceNext.Enabled = True
                    Else
                        btnSourceNext.Enabled = False
                    End If

                    ' Restores the caption so the button confirms again instead of starting a new
                    ' check.
                    btnConfirm.Text = "Confirm" 'Set back on the last tab and change to new

                Case "Fail"

                    ' Each prompt that does not match a PIN reports Failed and prompts again. Only
                    ' Passed or Cancelled ends the loop.
                    Do
                        ValidateQCPins(szResult)
                    Loop Until szResult <> PinEntryResult.Failed.ToString

                    If szResult <> PinEntryResult.Passed.ToString Then
                        ' the user cancelled the PIN entry dialog, so exit this checking pallet
                        Exit Sub
                    End If

                    mszPassFail = "F"

                    ' Fail sends nothing on the donor side and places a blank donor row in the
                    ' record. A False result here keeps the form on its current tab.
                    If Not BuildCCKDetailsString("Fail") Then
                        Exit Sub
                    End If

                    ClearForNewCheck()
                    btnSourceNext.Enabled = False

                    ' Move back to first tab
                    TabControl1.SelectedIndex = 0

                    cmbPackRunQty.SelectedIndex = 0
                    cmbDefects.SelectedIndex = 0


                    ' Set Focus onto the Source pallet text box
                    txtSourcePallet.Focus()
                    txtSourcePallet.SelectAll()

                    If mdatSourceGrowerLines.Rows.Count > 0 Then
                        btnSourceNext.Enabled = True
                        ' With more than one grower line on the pallet, the lines are fetched
                        ' again from the server so the user can check the next one.
                        If mdatSourceGrowerLines.Rows.Count > 1 Then
                            If Not GetConditionCheckPallet("Source", szErrorMessage) Then
                                MsgBox(szErrorMessage)
                                Exit Sub
                            End If
                        End If
                    Else
                        btnSourceNext.Enabled = False
                    End If

                Case "Pass"

                    ' Only samples with defects ask the server whether a donor pallet is needed. A
                    ' sample with no defects never goes to the Donor tab.
                    If mdatDefects.Rows.Count > 0 Then
                        If Not DoesThisSampleNeedADonor(bNeedsDonor, szErrorMessage) Then
                            cErrorHandler.ApplicationErrorHandler("Pass Button Click", "DoesThisSampleNeedADonor", szErrorMessage, True)
                            Exit Sub
                        End If
                    End If

                    Do
                        ValidateQCPins(szResult)
                    Loop Until szResult <> PinEntryResult.Failed.ToString

                    If szResult <> PinEntryResult.Passed.ToString Then
                        ' the user cancelled the PIN entry dialog, so exit this checking pallet
                        Exit Sub
                    End If

                    If ValidateTab(szErrorMessage) Then
                        mszPassFail = "P"

                        ' When a donor is required the record is not sent yet. It is sent by
                        ' Confirm after a donor pallet is scanned on tab 3.
                        If bNeedsDonor Then
                            ' Move the user to the donor pallet screen entry screen
                            btnConfirm.Enabled = False
                            txtDonorPallet.Focus()
                            txtDonorPallet.SelectAll()
                            TabControl1.SelectedIndex = 3
                        Else
                            ' Send info to server
                            If mdatDefects.Rows.Count > 0 Then
                                If Not BuildCCKDetailsString("ConfirmWithDefects") Then Exit Sub
                            Else
                                If Not BuildCCKDetailsString("PassWithoutDefects") Then Exit Sub
                            End If
                            ClearForNewCheck()
                            cmbPackRunQty.SelectedIndex = 0

                            TabControl1.SelectedIndex = 0

                            ' After a send the source pallet is reloaded from the server so its
                            ' grower line data, including the last check date, is current.
                            If Not GetConditionCheckPallet("Source", szErrorMessage) Then
                                MsgBox(szErrorMessage)
                                Exit Sub
                            End If
                        End If
                    Else
                        MsgBox(szErrorMessage)
                    End If

                Case "Confirm"
                    ' Confirm sends only when the donor's info string matches the source's at the
                    ' compared positions. After the send the same button becomes "New".
                    If ValidateSourceAndDonorPallets() Then
                        If Not BuildCCKDetailsString("ConfirmWithDefects") Then Exit Sub
                        btnConfirm.Text = "New"
                    End If


            End Select

        Catch exc As Exception
            MsgBox("btn_Click :" & exc.Message)
        Finally

        End Try

    End Sub
    ''' <summary>
    ''' Builds "code=qty" pairs from the defects table, such as "A1=3,B2=1", and asks the server
    ''' whether this sample needs a donor pallet. It returns False when there is no network
    ''' connection or the server call fails, and the answer comes back through bNeedsDonor.
    ''' </summary>
    Private Function DoesThisSampleNeedADonor(ByRef bNeedsDonor As Boolean, ByRef szErrorMessage As String) As Boolean
        bNeedsDonor = False
        Dim szDefects As String = String.Empty
        Try

            If mdatDefects.Rows.Count > 0 Then
                Cursor.Current = Cursors.WaitCursor

                ' build the defect string 
                If mdatDefects.Rows.Count > 0 Then
                    Dim dr As DataRow
                    For Each dr In mdatDefects.Rows
                        szDefects = CStr(szDefects & dr(0) & "=" & dr(2) & ",")
                    Next
                    ' Drops the trailing comma left by the loop.
                    szDefects = Mid(szDefects, 1, Len(szDefects) - 1)
                End If

                ' The connection is checked before the server call so the user gets a specific
                ' coverage message instead of a generic error.
                If Not BeginEnd.gobjRFConnection.IsConnected Then
                    szErrorMessage = "No WiFi connection, please move back into a coverage area and try again."
                    Return False
                End If

                If Not BeginEnd.gwebKiwi.DoINeedADonorPallet(szDefects, bNeedsDonor, BeginEnd.gobjSetting.DatabaseClass, szErrorMessage) Then
                    Return False
                End If
            End If

            Return True
        Catch ex As Exception
            szErrorMessage = ":" & ex.Message
        Finally
            Cursor.Current = Cursors.Default
        End Try

    End Function
    ''' <summary>
    ''' Sends one check record to the server. Its fields are reference, PIN, source pallet, grower,
    ''' pack run and area, then the same four for the donor, then pass/fail, sample size and the
    ''' defect pairs. It returns False only for the site-specific error or an exception, so other
    ''' send failures still let the caller reset the form.
    ''' </summary>
    Private Function BuildCCKDetailsString(ByVal failOrConfirm As String) As Boolean


        Try
            Dim szDefects As String
            Dim dRow As DataRow

            ' Each send gets a new GUID, which travels in the header data so one send can be told
            ' apart from another.
            mszGUID = PocketGuid.NewGuid().ToString()

            Cursor.Current = Cursors.WaitCursor

            If mdatDefects.Rows.Count > 0 Then
                For Each dRow In mdatDefects.Rows
                    ' Defect pairs use "code=qty", for example rows (A1, ..., 3) and (B2, ..., 1)
                    ' give "A1=3,B2=1".
                    szDefects = CStr(szDefects & dRow(0) & "=" & dRow(2) & ",")
                Next
                szDefects = Mid(szDefects, 1, Len(szDefects) - 1)
            End If
            ' Reference and PIN form the first two fields. The reference is empty when reference
            ' entry is not in use.
            Dim sReferenceNos As String = mszReferenceNo & "," & mszQCPin


            Dim localMessageData As String
            Dim localMessage As String
            Select Case failOrConfirm

                Case "Fail"

                    Dim NewRow As DataRow
                    ' The placeholder donor row holds single spaces, so the four donor fields are
                    ' sent as spaces rather than left empty.
                    NewRow = mdatDonorGrowerLines.NewRow
                    NewRow("pallet") = " "
                    NewRow("grower") = " "
                    NewRow("packrun") = " "
                    NewRow("matarea") = " "
                    mdatDonorGrowerLines.Rows.Add(NewRow)


                    localMessage = sReferenceNos & "," & mdatSourceGrowerLines.Rows(datSourceGrowerLine.CurrentRowIndex).Item("pallet") & "," & _
                    mdatSourceGrowerLines.Rows(datSourceGrowerLine.CurrentRowIndex).Item("grower") & "," & mdatSourceGrowerLines.Rows(datSourceGrowerLine.CurrentRowIndex).Item("packrun") & "," & _
                    mdatSourceGrowerLines.Rows(datSourceGrowerLine.CurrentRowIndex).Item("matarea") & "," & mdatDonorGrowerLines.Rows(0).Item("pallet") & "," & _
                    mdatDonorGrowerLines.Rows(0).Item("grower") & "," & mdatDonorGrowerLines.Rows(0).Item("packrun") & "," & _
                    mdatDonorGrowerLines.Rows(0).Item("matarea") & "," & mszPassFail & "," & PackRunQty & "," & szDefects


                ' Without a donor row, the four donor fields are sent empty (the five commas).
                ' With one, the donor grid's selected row is used.
                Case "ConfirmWithDefects"
                    If mdatDonorGrowerLines.Rows.Count = 0 Then

                        localMessage = sReferenceNos & "," & mdatSourceGrowerLines.Rows(datSourceGrowerLine.CurrentRowIndex).Item("pallet") & "," & _
                        mdatSourceGrowerLines.Rows(datSourceGrowerLine.CurrentRowIndex).Item("grower") & "," & mdatSourceGrowerLines.Rows(datSourceGrowerLine.CurrentRowIndex).Item("packrun") & "," & _
                        mdatSourceGrowerLines.Rows(datSourceGrowerLine.CurrentRowIndex).Item("matarea") & ",,,,," & mszPassFail & "," & PackRunQty & "," & szDefects
                    Else

                        localMessage = sReferenceNos & "," & mdatSourceGrowerLines.Rows(datSourceGrowerLine.CurrentRowIndex).Item("pallet") & "," & _
                        mdatSourceGrowerLines.Rows(datSourceGrowerLine.CurrentRowIndex).Item("grower") & "," & mdatSourceGrowerLines.Rows(datSourceGrowerLine.CurrentRowIndex).Item("packrun") & "," & _
                        mdatSourceGrowerLines.Rows(datSourceGrowerLine.CurrentRowIndex).Item("matarea") & "," & mdatDonorGrowerLines.Rows(datDonorGrowerLine.CurrentRowIndex).Item("pallet") & "," & _
                        mdatDonorGrowerLines.Rows(datDonorGrowerLine.CurrentRowIndex).Item("grower") & "," & mdatDonorGrowerLines.Rows(datDonorGrowerLine.CurrentRowIndex).Item("packrun") & "," & _
                        mdatDonorGrowerLines.Rows(datDonorGrowerLine.CurrentRowIndex).Item("matarea") & "," & mszPassFail & "," & PackRunQty & "," & szDefects

                    End If


                ' This record has no defects field and no comma before where it would go.
                Case "PassWithoutDefects"


                    Dim NewRow As DataRow
                    NewRow = mdatDonorGrowerLines.NewRow
                    NewRow("pallet") = " "
                    NewRow("grower") = " "
                    NewRow("packrun") = " "
                    NewRow("matarea") = " "
                    mdatDonorGrowerLines.Rows.Add(NewRow)


                    localMessage = sReferenceNos & "," & mdatSourceGrowerLines.Rows(datSourceGrowerLine.CurrentRowIndex).Item("pallet") & "," & _
                    mdatSourceGrowerLines.Rows(datSourceGrowerLine.CurrentRowIndex).Item("grower") & "," & mdatSourceGrowerLines.Rows(datSourceGrowerLine.CurrentRowIndex).Item("packrun") & "," & _
                    mdatSourceGrowerLines.Rows(datSourceGrowerLine.CurrentRowIndex).Item("matarea") & "," & mdatDonorGrowerLines.Rows(0).Item("pallet") & "," & _
                    mdatDonorGrowerLines.Rows(0).Item("grower") & "," & mdatDonorGrowerLines.Rows(0).Item("packrun") & "," & _
                    mdatDonorGrowerLines.Rows(0).Item("matarea") & "," & mszPassFail & "," & PackRunQty

            End Select

            ' Header data is user|device IP|host name|GUID, and it is also what the "Data Sent"
            ' box shows.
            localMessageData = BeginEnd.gszUserName & "|" & BeginEnd.gobjSetting.DeviceIPAddress & "|" & System.Net.Dns.GetHostName & "|" & mszGUID
            Dim errorMessage As String
            If Not BeginEnd.gwebKiwi.SendCCKDetails(BeginEnd.gszUserName, localMessage, BeginEnd.gobjSetting.DatabaseClass, localMessageData, errorMessage, chkAutoExtend.CheckState) Then
                If errorMessage.Length > 0 Then
                    cErrorHandler.ApplicationErrorHandler("ConditionChecking", "BuildCCKDetailsString", errorMessage, True)
                    ' Only a server error whose first 80 characters match this fixed text blocks
                    ' the caller from resetting. Every other error is shown and then treated as
                    ' handled.
                    If Mid(errorMessage, 1, 80) = "Failed to Apply Sample Type Action(s): KiwiPlus Error: The CCK Pallet is at Site" Then
                        Return False
                    End If
                Else
                    MsgBox(localMessageData, MsgBoxStyle.OkOnly, "Data Sent")
                End If
            Else
                MsgBox(localMessageData, MsgBoxStyle.OkOnly, "Data Sent")
            End If

            Return True

        Catch ex As Exception
            cErrorHandler.ApplicationErrorHandler("Condition Checking", "BuildCCKDetailsString", ex.Message, True)

        Finally
            Cursor.Current = Cursors.Default

        End Try

    End Function

    ''' <summary>
    ''' Prompts once for a QC PIN and reports the outcome in szResult as an enum name. Empty input
    ''' gives Cancelled, an exact match with a loaded PIN gives Passed and stores it in mszQCPin,
    ''' and anything else shows a warning and leaves Failed.
    ''' </summary>
    Private Sub ValidateQCPins(ByRef szResult As String)

        Dim input As New NewInputBox
        Dim szUserResponse As String
        Dim szQCPinNum As String

        Try
            ' Failed is set first so the invalid-PIN path and the exception path both report
            ' Failed.
            szResult = PinEntryResult.Failed.ToString

            szUserResponse = input.ShowDialog("Please enter a QC PIN number", "PIN Number Entry", "")

            If szUserResponse.Length = 0 Then
                'User clicked Cancel or OK and the input dialog box is empty
                szResult = PinEntryResult.Cancelled.ToString

            Else

                For Each szQCPinNum In mszQCPins
                        If szQCPinNum.Equals(szUserResponse) Then
                            szResult = "Passed"
                            mszQCPin = szUserResponse
                            Exit Sub
                        End If
                    Next
                    MsgBox("The PIN Number entered is invalid!" & vbCrLf & "Please enter a valid PIN Number.", _
                    MsgBoxStyle.Exclamation, "QC Pin Number Entry")


            End If

        Catch ex As Exception
            cErrorHandler.ApplicationErrorHandler("Condition Checking", "ValidateQCPins", ex.Message, True)

        End Try

    End Sub
    ''' <summary>
    ''' Compares four fixed slices of the source and donor info strings: characters 0-1, 3, 5-6 and
    ''' 8-9. Any mismatch warns and returns False. An info string too short for these slices raises
    ''' an exception, which is reported and also gives False.
    ''' </summary>
    Private Function ValidateSourceAndDonorPallets() As Boolean
        Dim lCheckOK As Boolean = False
        Try

            If mszSourcePalletInfo.Substring(0, 2) = mszDonorPalletInfo.Substring(0, 2) And _
            mszSourcePalletInfo.Substring(3, 1) = mszDonorPalletInfo.Substring(3, 1) And _
            mszSourcePalletInfo.Substring(5, 2) = mszDonorPalletInfo.Substring(5, 2) And _
            mszSourcePalletInfo.Substring(8, 2) = mszDonorPalletInfo.Substring(8, 2) Then
                'All compared pallet data values same so no problem
                lCheckOK = True

            Else
                MsgBox("The Donor pallet Class, Variety, Size and Grow Method are NOT the same as the Source pallet ones!", MsgBoxStyle.Exclamation, "Checking Source and Donor Pallets")
                Exit Function
            End If
            Return lCheckOK

        Catch ex As Exception
            cErrorHandler.ApplicationErrorHandler("Condition Checking", "ValidateSourceAndDonorPallets", ex.Message, True)

        End Try

    End Function
    ''' <summary>
    ''' Copies each collected line into the Confirm tab list in order.
    ''' </summary>
    Private Sub AddStringToListView(ByVal col As Collection)

        Dim str As String

        Try
            For Each str In col
                lst.Items.Add(str)
            Next

        Catch exc As Exception
            MsgBox("AddStringToListView :" & exc.Message)

        End Try

    End Sub

    ''' <summary>
    ''' Builds the Confirm tab summary with headed sections for grower line, sample size and each
    ''' defect as "description : qty", with blank lines between. Heading texts must match those in
    ''' lst_DrawItem to be drawn bold.
    ''' </summary>
    Private Sub BuildDefectsString(ByRef col As Collection)
        Dim dRow As DataRow

        Try

            col.Add("Grower Line:")
            col.Add(SourceGrowerLine)
            col.Add("")
            col.Add("Sampled Quantity:")
            col.Add(PackRunQty)
            col.Add("")

            col.Add("Defects:")

            For Each dRow In mdatDefects.Rows
                col.Add(dRow(1) & " : " & dRow(2))
            Next
            col.Add("")


        Catch exc As Exception
            MsgBox("BuildDefectsString :" & exc.Message)

        End Try

    End Sub


    ''' <summary>
    ''' Every exit path unhooks the scanners before raising Close_Form, so a closed form stops
    ''' handling scans.
    ''' </summary>
    Private Sub CloseForm()

        UnSetupScanner()

        RaiseEvent Close_Form()


    End Sub

    ''' <summary>
    ''' Adds the selected defect with the typed quantity text. The quantity is stored as text and
    ''' converted with CInt wherever it is totalled.
    ''' </summary>
    Private Sub AddDefectToDataGrid()

        Try
            Dim dr As DataRow

            dr = mdatDefects.NewRow

            dr(0) = CType(cmbDefects.SelectedItem, cDefects).DefectCode
            dr(1) = CType(cmbDefects.SelectedItem, cDefects).DefectDescription
            dr(2) = txtDefectQuantity.Text

            mdatDefects.Rows.Add(dr)
            ' The grid is re-bound to show the new row.
            datDefects.DataSource = mdatDefects
        Catch exc As Exception
            MsgBox("AddDefectToDataGrid() :" & exc.Message)
        Finally

        End Try

    End Sub

	''' <summary>
	''' Add is enabled only while the quantity text is numeric, and non-numeric text is selected so
	''' the next keystroke replaces it.
	''' </summary>
	Private Sub txtDefectQuantity_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDefectQuantity.TextChanged
		If IsNumeric(CType(sender, TextBox).Text) Then
			btnAddDefect.Enabled = True
		Else
			CType(sender, TextBox).SelectAll()
			btnAddDefect.Enabled = False
		End If
	End Sub

    ''' <summary>
    ''' Removes the first row whose code matches the grid's current row. Defect descriptions are
    ''' unique in the table, so this is normally the selected row.
    ''' </summary>
    Private Sub RemoveDefectFromDatagrid()

        Try
            Dim dtDefects As DataTable
            Dim szDefectCode As String
            Dim rDefectRow As DataRow

            dtDefects = New DataTable

            ' The grid's DataSource is mdatDefects, so rows are removed from the shared table that
            ' the sends read.
            dtDefects = datDefects.DataSource

            szDefectCode = dtDefects.Rows(datDefects.CurrentRowIndex).Item(0)

            For Each rDefectRow In dtDefects.Rows
                If rDefectRow.Item(0) = szDefectCode Then
                    dtDefects.Rows.Remove(rDefectRow)
                    Exit For
                End If
            Next rDefectRow

        Catch exc As Exception
            MsgBox("RemoveDefectFromDatagrid :" & exc.Message)

        Finally
            ' The Finally block re-binds the grid on every path, including after an exception.
            datDefects.DataSource = mdatDefects

        End Try

    End Sub

	''' <summary>
	''' Accepts a defect only when its quantity is above 0, the total stays within the sample size
	''' and the description is not already listed. For example, with a sample of 10 and existing 3
	''' and 4, adding 4 gives 11 and is rejected, while adding 3 gives 10 and is accepted.
	''' </summary>
	Private Sub btnAddDefect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
	Handles btnAddDefect.Click

        Dim iQty As Integer

        ' validate that current quantity + running total < PackRunQty
        iQty = DefectQty
        If DefectQty = 0 Then
            MsgBox("Defect must have a quantity.")
        Else
            Dim dr As DataRow
            For Each dr In mdatDefects.Rows
                iQty += CInt(dr(2))
            Next

            If iQty > PackRunQty Then
                MsgBox("This Defect Quantity will exceed the Sample Quantity.")
            Else
                Dim bAlreadyAdded As Boolean = False
                For Each dr In mdatDefects.Rows
                    ' Duplicates are found by description against the combo text, not by code.
                    If dr(1) = cmbDefects.Text Then
                        MsgBox(dr(1) & " has alreadly been added to the list of current Defects.")
                        bAlreadyAdded = True
                        Exit For
                    End If
                Next

                If Not bAlreadyAdded Then
                    AddDefectToDataGrid()
                End If
            End If
        End If

        ' Remove stays enabled only while there is at least one defect row.
        If mdatDefects.Rows.Count > 0 Then
            btnDefectRemove.Enabled = True
        Else
            btnDefectRemove.Enabled = False
        End If
    End Sub

	Private Sub btnDefectRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
	Handles btnDefectRemove.Click
        RemoveDefectFromDatagrid()

        If mdatDefects.Rows.Count > 0 Then
            btnDefectRemove.Enabled = True
        Else
            btnDefectRemove.Enabled = False
        End If

    End Sub

	''' <summary>
	''' Enter in the source box runs the same path as a scan. Typing a 20-digit code works because
	''' the setter inside UpdateUi cuts it down to the pallet number.
	''' </summary>
	Private Sub txtSourcePallet_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtSourcePallet.KeyDown

		If e.KeyCode = Keys.Enter Then
			Me.mszScan = Me.PalletNumber

			If Me.PalletNumber = "" Then Exit Sub

			UpdateUi(Nothing, Nothing)
		End If
	End Sub

	''' <summary>
	''' Owner-draws the summary list: the three heading strings get a grey background and a bold
	''' font, and every other line is plain on white.
	''' </summary>
	Private Sub lst_DrawItem(ByVal sender As Object, ByVal e As OpenNETCF.Windows.Forms.DrawItemEventArgs) Handles lst.DrawItem

		Dim drawFont As System.Drawing.Font

		If lst.Items(e.Index).ToString() = "Grower Line:" _
		Or lst.Items(e.Index).ToString() = "Defects:" _
		Or lst.Items(e.Index).ToString() = "Sampled Quantity:" Then
			e.DrawBackground(Color.LightGray)
			drawFont = New System.Drawing.Font(Me.Font.Name, Me.Font.Size, FontStyle.Bold)
		Else
			e.DrawBackground(Color.White)
			drawFont = Me.Font
		End If

		' Draw the current item text
		Dim drawBrush As New SolidBrush(Color.Black)
		e.Graphics.DrawString(lst.Items(e.Index).ToString(), _
		drawFont, drawBrush, e.Bounds.X + 2, e.Bounds.Y)
		drawBrush.Dispose()
		' Only the bold font created here is disposed. The form's own font is shared and kept.
		If drawFont IsNot Me.Font Then drawFont.Dispose()
	End Sub

	''' <summary>
	''' Closing the form runs CloseForm so the scanners are unhooked and Close_Form is raised.
	''' </summary>
	Private Sub ConditionChecking_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
		CloseForm()
	End Sub

	''' <summary>
	''' Resets per-check data, including defects, donor lines, the quantity box and the GUID, but
	''' keeps the source pallet and its grower lines so another line of the same pallet can be
	''' checked.
	''' </summary>
	Private Sub ClearForNewCheck()
		' Remove any records from the Defects Datagrid
		mdatDefects.Rows.Clear()
		datDefects.DataSource = mdatDefects
		'Remove any records from the Donor Datagrid
		mdatDonorGrowerLines.Rows.Clear()
		datDonorGrowerLine.DataSource = mdatDonorGrowerLines
		'Clear the textbox
		txtDefectQuantity.Text = ""
        mszGUID = Guid.Empty.ToString
	End Sub

	''' <summary>
	''' Enter in the donor box runs the same validation and lookup as a donor scan.
	''' </summary>
	Private Sub txtDonorPallet_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtDonorPallet.KeyDown

		If e.KeyCode = Keys.Enter Then
			Me.mszScan = Me.PalletNumber

			If Me.PalletNumber = "" Then Exit Sub

			UpdateUi(Nothing, Nothing)
		End If

	End Sub

	''' <summary>
	''' Choosing a defect moves focus to the quantity box with its text selected, ready for the next
	''' entry.
	''' </summary>
	Private Sub cmbDefects_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbDefects.SelectedIndexChanged
		txtDefectQuantity.Focus()
		txtDefectQuantity.SelectAll()
	End Sub

	''' <summary>
	''' Enables the defect controls only while the sender's text is numeric, like the PackRunQty
	''' check in ValidateTab.
	''' </summary>
	Private Sub txtPackRunQty_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

		If IsNumeric(CType(sender, TextBox).Text) Then
			Dim ctrl As Control
			For Each ctrl In grpDefects.Controls
				ctrl.Enabled = True
			Next
		Else
			CType(sender, TextBox).SelectAll()
			Dim ctrl As Control

			For Each ctrl In grpDefects.Controls
				ctrl.Enabled = False
			Next
		End If

	End Sub

	Private Sub btnDefectGroupReset_Click(ByVal sender As Object, ByVal e As System.EventArgs)
		Dim arDaAreas As New ArrayList
	End Sub

End Class

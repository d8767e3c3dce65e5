' Drives a fruit-bin receipt form on a handheld scanner: OpenForm pulls master data over the RF
' link, fills the pick-lists and shows the first tab, and CloseForm undoes that setup. Scanner
' events go through pvteProcessScan, which keeps the raw barcode in mszScan and marshals to the UI
' thread. From there the receipt-in path or the receipt-out path builds a comma-separated record
' and sends it to the web service's ScanBin call. Most state lives in form controls behind private
' properties, so setting ReceiptType, BinsScanned or LastBinScanned also updates labels on several
' tabs. mbFormIsLoading is held True while modal message boxes or loading are in progress.
Imports System.Data.SqlServerCe


Partial Public Class MelnotiaBinReceipts
    Inherits System.Windows.Forms.Form

#Region "  PPC Doesn't handle form_Load correctly  "
    Public Sub OpenForm()
        Try
            Dim szErrorMessage As String
            Dim objControl As Control

            ' Raised for the whole load and cleared only after the first tab has been opened at
            ' the end of the Try.
            mbFormIsLoading = True

            ' The first tab's controls are hidden so only the progress bar shows while master data
            ' is fetched; the loop after the loaders makes them visible again.
            For Each objControl In tabBinReciepts.TabPages(0).Controls
                objControl.Visible = False
            Next
            proLoading.Visible = True

            If Not BeginEnd.OnOpenFormCheck(20) Then
            End If

            ' Pushing the stored dates through the properties copies the day/month-swapped text
            ' into every date box on the other tabs.
            DateRecieved = mdteRecieved.ToShortDateString
            DatePicked = mdtePicked.ToShortDateString
            ' Fresh collection and dataset on each open, so counts and master data from an earlier
            ' receipt are not carried over.
            mcolMaturityAreas = New Collection
            mdstMasterdata = New DataSet

            ' Master data can only be fetched online; without a connection the form cannot be
            ' filled, so it is closed.
            If BeginEnd.gobjRFConnection.IsConnected Then
                proLoading.Maximum = 13
                ' mdstMasterdata and szErrorMessage are handed to GetMasterdata, and the tables it
                ' returns are what the loaders below read; on failure the service's message is
                ' reported and the form is closed.
                If BeginEnd.gwebKiwi.GetMasterdata(BeginEnd.gszUserName, BeginEnd.gszDatabaseConnection, mdstMasterdata, IxnoLor.localhost1.eSite.eMelnotia, szErrorMessage) Then
                    LoadingProgress += 1
                Else
                    Call cErrorHandler.ApplicationErrorHandler("BinReceipts", "pvteDoWeHaveMasterdata", szErrorMessage, True)
                    Call CloseForm()
                    Exit Sub
                End If
            Else
                MsgBox("Please go back into RF range and get Masterdata.", MsgBoxStyle.Exclamation, "No Masterdata")
                ' Closed once Load has finished: a form closed inside its Load is disposed before
                ' Show is done with it (Mono then fails in Show).
                BeginInvoke(New MethodInvoker(AddressOf CloseForm))
                Exit Sub
            End If

            ' With no tables in the dataset the loaders are skipped, and the form goes on to the
            ' missing-data check below.
            If mdstMasterdata.Tables.Count > 0 Then
                pvteLoadPickCo()
                pvteLoadTruckCo()
                pvteBinType()
                pvteVariety()
                pvteGrowMethod()
            End If

            ' This flag is checked only after all five loader calls, so every list has been
            ' attempted before the form gives up and closes.
            If mbMissingMasterData Then
                Call CloseForm()
                Exit Sub
            End If

            For Each objControl In tabBinReciepts.TabPages(0).Controls
                objControl.Visible = True
            Next
            proLoading.Visible = False

            pvteOpenTab1()
            mbFormIsLoading = False
        Catch ex As Exception
            cErrorHandler.ApplicationErrorHandler("MelnoTiaBinReciepts", "OpenForm", ex.Message, True)
        Finally
            ' Runs on every exit path, including the early Exit Sub returns, so a wait cursor set
            ' elsewhere is never left showing.
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        End Try
    End Sub

#End Region


#Region "     To deal with the scans     "

    ''' <summary>
    ''' Both scanners feed the same handler, so a scan from either one follows the same path;
    ''' pvteUnSetupScanner must detach exactly these handlers.
    ''' </summary>
    Private Sub pvteSetupScanner()
        If Not gobjScanner1 Is Nothing Then
            AddHandler gobjScanner1.OnScan, AddressOf pvteProcessScan
        End If

        If Not gobjScanner2 Is Nothing Then
            AddHandler gobjScanner2.OnScan, AddressOf pvteProcessScan
        End If
    End Sub

    Private Sub pvteUnSetupScanner()
        If Not gobjScanner1 Is Nothing Then
            RemoveHandler gobjScanner1.OnScan, AddressOf pvteProcessScan
        End If

        If Not gobjScanner2 Is Nothing Then
            RemoveHandler gobjScanner2.OnScan, AddressOf pvteProcessScan
        End If
    End Sub

    ''' <summary>
    ''' The barcode is parked in mszScan because the EventHandler delegate passed to Invoke has no
    ''' parameter for it; the UI handlers read it back on the UI thread. Invoke blocks until that
    ''' handler finishes, so the next scan cannot overwrite mszScan mid-process.
    ''' </summary>
    Private Sub pvteProcessScan(ByVal szScan As String)

        ' A scan arriving while the form is hidden means the form is no longer in use, so the
        ' handlers are detached rather than processed.
        If Me.Visible Then
            mszScan = szScan
            Select Case ReceiptType
                Case eReceiptType.eReceiptIn
                    Me.Invoke(New EventHandler(AddressOf pvteUpdateUi))
                Case eReceiptType.eReceiptOut
                    Me.Invoke(New EventHandler(AddressOf pvteUpdateReceiptOutUi))
            End Select
        Else
            Try
                pvteUnSetupScanner()
            Catch ex As Exception
                'do nothing with this error - it just means the scanner hasn't been
                'unlinked properly - this should be done and then the form closed 
                'down and restarted. Only issue is the Barcode being read into the 
                'to whatever text box has focus on the main form.
            End Try
        End If
    End Sub

    Private Sub pvteUpdateUi(ByVal sender As Object, ByVal e As EventArgs)

        ' Record for a scanned bin: header fields, then barcode slices at positions 1-5, 6-7 and
        ' 8-9 with the maturity area between them, then the whole barcode. For scan
        ' "12345AB01C0042" the slices are "12345", "AB" and "01".
        Dim szDataString As String = ReceiptNo & "," & DateRecieved & "," & DatePicked & "," & PickCo & "," & TruckCo & "," & BinType & "," & Note & "," & Mid(mszScan, 1, 5) & "," & MaturityArea & "," & Mid(mszScan, 6, 2) & "," & Mid(mszScan, 8, 2) & "," & mszScan
        Dim szErrorMessage As String
        ' Only 14-character scans are sent; shorter or longer reads are silently ignored, though
        ' the record string above has already been built.
        If mszScan.Length = 14 Then
            Cursor.Current = Cursors.WaitCursor
            If Not pvteProcessBin(eScanType.eScanned, szDataString, szErrorMessage) Then
                mbFormIsLoading = True
                MsgBox(szErrorMessage, MsgBoxStyle.Exclamation, "KiwiPlus Error")
                mbFormIsLoading = False
            End If
            Cursor.Current = Cursors.Default
        End If

        If Not BeginEnd.OnOpenFormCheck(20) Then Exit Sub

    End Sub

    ''' <summary>
    ''' Receipt-out records carry just the raw barcode and the receiving site, e.g.
    ''' "12345AB01C0042,SITE".
    ''' </summary>
    Private Sub pvteUpdateReceiptOutUi(ByVal sender As Object, ByVal e As EventArgs)
        Dim szDataString As String = mszScan & "," & ReceivingSite
        Dim szErrorMessage As String

        If mszScan.Length = 14 Then
            Cursor.Current = Cursors.WaitCursor
            If Not pvteProcessReceiptOutBin(szDataString, szErrorMessage) Then
                mbFormIsLoading = True
                MsgBox(szErrorMessage, MsgBoxStyle.Exclamation, "KiwiPlus Error")
                mbFormIsLoading = False
            End If
            Cursor.Current = Cursors.Default
        End If

        If Not BeginEnd.OnOpenFormCheck(20) Then Exit Sub
    End Sub

    ''' <summary>
    ''' MaturityArea is temporarily replaced by the manually typed area so that validation and the
    ''' per-area count in pvteProcessBin use it, then both MaturityArea and the displayed count are
    ''' put back so the scanned-entry screen is unchanged.
    ''' </summary>
    Private Sub pvteManualBin()
        Dim szErrorMessage As String
        Dim szDataString As String
        Dim szTmpMaturity As String = MaturityArea
        Dim nTmpMaturityCount As Long = CurrentMaturityAreaCount

        MaturityArea = txtScreen4MaurityArea.Text

        If pvteFormIsValid(ePage.eManualBinEntry, szErrorMessage) Then
            ' Unlike the scanned record, grower, maturity area, grow method, variety and bin
            ' number here come from the manual-entry controls rather than from slices of a
            ' barcode.
            szDataString = ReceiptNo & "," & DateRecieved & "," & DatePicked & "," & PickCo & "," & TruckCo & "," & BinType & "," & Note & "," & txtScreen4Grower.Text & "," & txtScreen4MaurityArea.Text & "," & GrowMethod & "," & Variety & "," & txtScreen4BinNo.Text
            Cursor.Current = Cursors.WaitCursor
            If Not pvteProcessBin(eScanType.eManual, szDataString, szErrorMessage) Then
                mbFormIsLoading = True
                MsgBox(szErrorMessage, MsgBoxStyle.Exclamation, "KiwiPlus Error")
                mbFormIsLoading = False
            End If
            Cursor.Current = Cursors.Default

        Else
            mbFormIsLoading = True
            MsgBox(szErrorMessage, MsgBoxStyle.Exclamation, "Invalid Form")
            mbFormIsLoading = False
        End If

        ' Focus returns to the bin-number box with its text selected whether the entry succeeded
        ' or not, so the next number can be typed straight over it.
        txtScreen4BinNo.Focus()
        txtScreen4BinNo.SelectAll()

        MaturityArea = szTmpMaturity
        CurrentMaturityAreaCount = nTmpMaturityCount
    End Sub

    ''' <summary>
    ''' Shared by scanned and manual entry: posts the record via ScanBin as a receipt-in, and only
    ''' when the service accepts it updates last-bin display, the bin count, the per-area count and
    ''' the end-of-receipt prompts.
    ''' </summary>
    Private Function pvteProcessBin(ByVal lScanType As eScanType, ByVal szBinData As String, ByRef szErrorMessage As String) As Boolean
        Dim lReturnValue As Long

        If BeginEnd.gwebKiwi.ScanBin(BeginEnd.gszUserName, BeginEnd.gszDatabaseConnection, szBinData, IxnoLor.localhost1.eSite.eMelnotia, IxnoLor.localhost1.eReceiptType.eReceiptIn, lReturnValue, szErrorMessage) = False Then
            Return False
        Else
            Select Case lScanType
                Case eScanType.eScanned
                    ' The first bin of a receipt has no previous bin, so the last-bin display is
                    ' cleared with CLEAR_LAST_BIN_SCANNED instead of showing the box's old text.
                    If BinsScanned > 0 Then
                        mszLastBin = txtScanBin.Text
                    Else
                        mszLastBin = CLEAR_LAST_BIN_SCANNED
                    End If
                    ' Setting LastBinScanned also splits the string into the grower, grow method,
                    ' variety and bin-number boxes by character position.
                    LastBinScanned = mszLastBin
                    txtScanBin.Text = mszScan.ToString
                Case eScanType.eManual
                    LastBinScanned = MANUAL_BIN_PACKER & txtScanBin.Text
                    txtScanBin.Text = txtScreen4BinNo.Text
                    txtScreen4BinNo.SelectAll()
            End Select

            ' The count is raised only after the service accepted the bin, so rejected scans never
            ' count toward NoOfBins.
            BinsScanned += 1

            ' The return value is not used here; the call is made for its effect of recording
            ' MaturityArea in mcolMaturityAreas.
            MaturityAreaCount(MaturityArea) 'add to collection and return the count

            txtScanBin.SelectAll()
            txtScanBin.Focus()

            If mnBinsScanned > 0 Then
                btnScreen3List.Enabled = True
                btnScreen3Summary.Enabled = True
            Else
                btnScreen3List.Enabled = False
                btnScreen3Summary.Enabled = False
            End If

            ' Equality test: the completion prompt fires once when the count reaches the entered
            ' bin total, e.g. on the 10th bin of 10, and not again for later bins.
            If BinsScanned = NoOfBins Then
                mbFormIsLoading = True
                If MsgBox("Complete:" & mnBinsScanned & " bins scanned. Print Receipt?", MsgBoxStyle.YesNo, "Print Receipt") = MsgBoxResult.Yes Then

                    If Not pvtePrintReceipt(CStr(ReceiptNo), szErrorMessage) Then
                        Return False
                    Else
                        If MsgBox("Do you wish to process another Bin Receipt?", MsgBoxStyle.YesNo, "Print Receipt") = MsgBoxResult.Yes Then
                            tabBinReciepts.SelectedIndex = 0
                            pvteOpenTab1()
                        Else
                            CloseForm()     'close the form...
                            Call Me.Hide()  'and go back to the main menu...
                        End If
                    End If
                Else
                    pvteOpenTab5()
                End If

                mbFormIsLoading = False
            End If
            Return True
        End If
    End Function

    ''' <summary>
    ''' Receipt-out counterpart of pvteProcessBin: same ScanBin call with eReceiptOut, but no
    ''' maturity counting or printing, and on reaching the expected count it returns to the first
    ''' tab.
    ''' </summary>
    Private Function pvteProcessReceiptOutBin(ByVal szBinData As String, ByRef szErrorMessage As String) As Boolean
        Dim lReturnValue As Long

        If BeginEnd.gwebKiwi.ScanBin(BeginEnd.gszUserName, BeginEnd.gszDatabaseConnection, szBinData, IxnoLor.localhost1.eSite.eMelnotia, IxnoLor.localhost1.eReceiptType.eReceiptOut, lReturnValue, szErrorMessage) = False Then
            Return False
        Else
            If BinsScanned > 0 Then
                mszLastBin = txtScreen7ScanBin.Text
            Else
                mszLastBin = CLEAR_LAST_BIN_SCANNED
            End If
            LastBinScanned = mszLastBin
            txtScreen7ScanBin.Text = mszScan.ToString
            BinsScanned += 1

            ' ReceiptOutNoOfBins is 0 when its box is empty or non-numeric, so the completion
            ' message cannot appear in that case once at least one bin has been counted.
            If BinsScanned = ReceiptOutNoOfBins Then
                mbFormIsLoading = True
                MsgBox(BinsScanned & " of " & ReceiptOutNoOfBins & " bins scanned. Press OK to return to the New Receipt screen.", MsgBoxStyle.Information, "Receipt Out Complete")
                mbFormIsLoading = False
                tabBinReciepts.SelectedIndex = 0
                pvteOpenTab1()
            End If

            txtScreen7ScanBin.Focus()
            txtScreen7ScanBin.SelectAll()

            Return True
        End If
    End Function

    ''' <summary>
    ''' Detaching the scanner comes first so no scan can reach pvteProcessScan while the form is
    ''' being torn down.
    ''' </summary>
    Public Sub CloseForm()
        'close off and cleanup everything
        Try
            Call pvteUnSetupScanner()

            mdstMasterdata = Nothing
            mcolMaturityAreas = Nothing
            ' Value is zeroed before Maximum so the value never exceeds the new maximum.
            proLoading.Value = 0
            proLoading.Maximum = 0

            Call Me.Close()
        Catch ex As Exception
            MsgBox("CloseForm :" & ex.Message)
        End Try
    End Sub

#End Region

#Region "     Form Property code, properties and controls     "

    ''' <summary>
    ''' Read by pvteProcessScan, BinsScanned and LastBinScanned to decide which tab's controls
    ''' receive data, so it must be set before scanning starts.
    ''' </summary>
    Private Property ReceiptType() As eReceiptType
        Get
            ReceiptType = mlReceiptType
        End Get
        Set(ByVal Value As eReceiptType)
            mlReceiptType = Value
        End Set
    End Property


#Region "----- Loading Bar -----"

    ''' <summary>
    ''' The setter ignores what is assigned apart from comparing it to Maximum, and always steps the
    ''' bar by one. With Maximum 13 and Value 13, LoadingProgress += 1 passes 14, Maximum grows to
    ''' 14 and Value becomes 14.
    ''' </summary>
    Private Property LoadingProgress() As Integer
        Get
            LoadingProgress = proLoading.Value
        End Get
        Set(ByVal Value As Integer)
            If Value > proLoading.Maximum Then proLoading.Maximum += 1
            proLoading.Value += 1
        End Set
    End Property

#End Region


#Region "----- Screen 1 -----"

    Private Property ReceiptNo() As Integer
        Get
            ' Empty or non-numeric text reads as 0, so the "NEW" placeholder written by the setter
            ' reads back as 0.
            ReceiptNo = If(txtReceiptNo.Text.Length > 0, If(IsNumeric(txtReceiptNo.Text), CInt(txtReceiptNo.Text), 0), 0)
        End Get
        Set(ByVal Value As Integer)
            If Value = 0 Then
                txtReceiptNo.Text = "NEW"
            Else
                txtReceiptNo.Text = Value.ToString()
            End If
        End Set
    End Property

    Private Property DateRecieved() As String
        Get
            DateRecieved = mdteRecieved.ToShortDateString
        End Get
        Set(ByVal szValue As String)
            ' Expects text with at least three "/" parts; the first two are swapped, so "a/b/c" is
            ' shown as "b/a/c". Fewer parts throw an index error.
            Dim aszDate() As String = Split(szValue, "/")
            Dim szTmpDate As String = aszDate(1) & "/" & aszDate(0) & "/" & aszDate(2)

            txtDateRecieved.Text = szTmpDate

            txtScreen2DateRecieved.Text = szTmpDate
            txtScreen4DateRecieved.Text = szTmpDate
            txtScreen5DateRecieved.Text = szTmpDate
            txtScreen6DateRecieved.Text = szTmpDate
        End Set
    End Property

#End Region

#Region "----- Screen 2 -----"

    Private Property DatePicked() As String
        Get
            DatePicked = mdtePicked.ToShortDateString
        End Get
        Set(ByVal szValue As String)
            Dim aszDate() As String = Split(szValue, "/")
            Dim szTmpDate As String = aszDate(1) & "/" & aszDate(0) & "/" & aszDate(2)

            txtDatePicked.Text = szTmpDate

            txtScreen3DatePicked.Text = szTmpDate
            txtScreen4DatePicked.Text = szTmpDate
            txtScreen5DateRecieved.Text = szTmpDate
        End Set
    End Property

    Private Property NoOfBins() As Long
        Get
            ' IsNumeric accepts decimals, which CInt then rounds (7.6 becomes 8); values outside
            ' the Integer range throw even though the property is Long.
            NoOfBins = If(txtNoOfBins.Text.Length > 0, If(IsNumeric(txtNoOfBins.Text), CInt(txtNoOfBins.Text), 0), 0)
        End Get
        Set(ByVal Value As Long)
            txtNoOfBins.Text = Value.ToString()
        End Set
    End Property

    Private Property PickCo() As String
        Get
            ' Returns Nothing when no item is selected; the value is the control's displayed text,
            ' not an item object.
            Dim szPickCo As String

            With cmbPickCo
                If .SelectedIndex > -1 Then szPickCo = .Text
            End With

            Return szPickCo
        End Get
        Set(ByVal Value As String)
            With cmbPickCo
                Dim lIndex As Integer
                For lIndex = 0 To .Items.Count - 1
                    ' Selects the first item whose display text matches exactly; if none matches,
                    ' the current selection is left as it was. PickCo, TruckCo, GrowMethod,
                    ' Variety and BinType all follow this same pattern.
                    If .GetItemText(.Items(lIndex)) = Value Then .SelectedIndex = lIndex : Exit For
                Next
            End With
        End Set
    End Property

    Private Property TruckCo() As String
        Get
            Dim szTruckCo As String

            With cmbTruckCo
                If .SelectedIndex > -1 Then szTruckCo = .Text
            End With

            Return szTruckCo
        End Get
        Set(ByVal Value As String)
            With cmbTruckCo
                Dim lIndex As Integer
                For lIndex = 0 To .Items.Count - 1
                    If .GetItemText(.Items(lIndex)) = Value Then .SelectedIndex = lIndex : Exit For
                Next
            End With
        End Set
    End Property

#End Region

    '-------Bin Receipt Screen 4------
    Private Property GrowMethod() As String
        Get
            Dim szGrowMethod As String

            With cmbScreen4GrowMethod
                If .SelectedIndex > -1 Then szGrowMethod = .Text
            End With

            Return szGrowMethod
        End Get
        Set(ByVal Value As String)
            With cmbScreen4GrowMethod
                Dim lIndex As Integer
                For lIndex = 0 To .Items.Count - 1
                    If .GetItemText(.Items(lIndex)) = Value Then .SelectedIndex = lIndex : Exit For
                Next
            End With
        End Set
    End Property

    Private Property Variety() As String
        Get
            Dim szVariety As String

            With cmbScreen4Variety
                If .SelectedIndex > -1 Then szVariety = .Text
            End With

            Return szVariety
        End Get
        Set(ByVal Value As String)
            With cmbScreen4Variety
                Dim lIndex As Integer
                For lIndex = 0 To .Items.Count - 1
                    If .GetItemText(.Items(lIndex)) = Value Then .SelectedIndex = lIndex : Exit For
                Next
            End With
        End Set
    End Property

#Region "----- Screen 3 -----"

    Private Property MaturityArea() As String
        Get
            ' Upper-cased on read, so "ab1" and "AB1" are recorded under the same area.
            MaturityArea = If(txtScreen2MaturityArea.Text.Length > 0, txtScreen2MaturityArea.Text.ToUpper, "")
        End Get
        Set(ByVal Value As String)
            txtScreen2MaturityArea.Text = Value
        End Set
    End Property

    Private Property Note() As String
        Get
            Note = txtNote.Text
        End Get
        Set(ByVal Value As String)
            txtNote.Text = Value
        End Set
    End Property

    Private Property BinType() As String
        Get
            Dim szBinType As String

            With cmbBinType
                If .SelectedIndex > -1 Then szBinType = .Text
            End With

            Return szBinType
        End Get
        Set(ByVal Value As String)
            With cmbBinType
                Dim lIndex As Integer
                For lIndex = 0 To .Items.Count - 1
                    If .GetItemText(.Items(lIndex)) = Value Then .SelectedIndex = lIndex : Exit For
                Next
            End With
        End Set
    End Property

    ''' <summary>
    ''' mnBinsScanned is the backing store; assigning through this property also updates the count
    ''' on each tab for the current receipt type.
    ''' </summary>
    Private Property BinsScanned() As Integer
        Get
            BinsScanned = mnBinsScanned
        End Get
        Set(ByVal Value As Integer)
            mnBinsScanned = Value
            Select Case ReceiptType
                Case eReceiptType.eReceiptIn
                    txtScreen2BinsScanned.Text = Value
                    txtScreen3BinsScanned.Text = Value

                    txtScreen4BinsScanned.Text = Value

                    txtScreen5BinsScanned.Text = Value
                    txtScreen6BinsScanned.Text = Value
                Case eReceiptType.eReceiptOut
                    txtScreen7BinsScanned.Text = Value
            End Select
        End Set
    End Property

    Private Property LastBinScanned() As String
        Get
            LastBinScanned = mszLastBinScanned
        End Get
        Set(ByVal Value As String)
            mszLastBinScanned = Value
            Select Case ReceiptType
                Case eReceiptType.eReceiptIn
                    ' Fixed layout of a 14-character bin code: characters 1-5, 6-7, 8-9 and 10-14.
                    ' For "12345AB01C0042" the boxes get "12345", "AB", "01" and "C0042"; Mid
                    ' returns shorter or empty text for short strings.
                    txtGrower.Text = Mid(mszLastBinScanned, 1, 5)
                    txtGrowMethod.Text = Mid(mszLastBinScanned, 6, 2)
                    txtVariety.Text = Mid(mszLastBinScanned, 8, 2)
                    txtBinNumber.Text = Mid(mszLastBinScanned, 10, 5)
                Case eReceiptType.eReceiptOut
                    txtScreen7Grower.Text = Mid(mszLastBinScanned, 1, 5)
                    txtScreen7GrowMethod.Text = Mid(mszLastBinScanned, 6, 2)
                    txtScreen7Variety.Text = Mid(mszLastBinScanned, 8, 2)
                    txtScreen7BinNumber.Text = Mid(mszLastBinScanned, 10, 5)
            End Select
        End Set
    End Property

#End Region

#Region "----- Screen 4 -----"

    Private Property CurrentMaturityAreaCount() As Long
        Get
            ' CLng throws if the box is empty or non-numeric, and pvteManualBin reads this
            ' property before any validation.
            CurrentMaturityAreaCount = CLng(txtCurrentMaturityAreaCount.Text)
        End Get
        Set(ByVal Value As Long)
            txtCurrentMaturityAreaCount.Text = CStr(Value)
        End Set
    End Property

#End Region

#Region "----- Screen 7 -----"

    Private Property ReceiptOutNoOfBins() As Long
        Get
            ' Read on the receipt-out tab with the same 0-on-empty and rounding rules as NoOfBins.
            ReceiptOutNoOfBins = If(txtScreen7NoOfBins.Text.Length > 0, If(IsNumeric(txtScreen7NoOfBins.Text), CInt(txtScreen7NoOfBins.Text), 0), 0)
        End Get
        Set(ByVal Value As Long)
            txtScreen7NoOfBins.Text = Value.ToString()
        End Set
    End Property

    Private Property ReceivingSite() As String
        Get
            ReceivingSite = txtScreen7ReceivingSite.Text
        End Get
        Set(ByVal Value As String)
            txtScreen7ReceivingSite.Text = Value
        End Set
    End Property

#End Region
#End Region

#Region "     Buttons - Macors and more set in Design mode     "

    '##### Screen 1 #####'

    Private Sub btnClose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnScreen1Close.Click, btnScreen2Close.Click, btnScreen5Close.Click, btnScreen6Close.Click
        ' One handler serves the close buttons on four screens, all ending in the full CloseForm
        ' cleanup.
        Call CloseForm()
    End Sub


    '##### Screen  4  #####'

    Private Sub btnScreen4Close_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnScreen4Close.Click, btnScreen5ScanBins.Click, btnScreen6ScanBins.Click
        pvteOpenTab3()
    End Sub

    ''' <summary>
    ''' Several "new receipt", back and close buttons all return to the first tab through
    ''' pvteOpenTab1.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnScreen3New.Click, btnScreen2Back.Click, btnScreen5NewReceipt.Click, btnScreen6NewReceipt.Click, btnScreen7Close.Click
        pvteOpenTab1()
    End Sub

    Private Sub btnScreen5Print_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnScreen5Print.Click
        Dim szErrorMessage As String

        ' Prints for the receipt number currently shown; a "NEW" or non-numeric receipt number is
        ' passed as "0".
        If Not pvtePrintReceipt(CStr(ReceiptNo), szErrorMessage) Then
            mbFormIsLoading = True
            MsgBox(szErrorMessage)
            mbFormIsLoading = False
        End If
    End Sub

    Private Sub btnScreen7Scan_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnScreen7Scan.Click
        Dim szErrorMessage As String

        ' Scanning is unlocked only after validation; the expected total is copied to the display
        ' and the Scan button is disabled so the count cannot be restarted mid-receipt.
        If pvteFormIsValid(ePage.eReceiptOut, szErrorMessage) Then
            txtScreen7NoOfBinsToScan.Text = ReceiptOutNoOfBins
            CType(sender, Button).Enabled = False
            txtScreen7ScanBin.Enabled = True
            txtScreen7ScanBin.ReadOnly = False
            txtScreen7ScanBin.Focus()
        Else
            mbFormIsLoading = True
            MsgBox(szErrorMessage)
            mbFormIsLoading = False
        End If
    End Sub

    '##### Dates #####

    Private Sub btnDateBack_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnDateBack.Click
        ' Moving the received date back also resets the picked date to it, so afterwards the two
        ' are equal and the picked-date forward buttons end up disabled.
        mdteRecieved = CDate(mdteRecieved.Date.AddDays(-1).ToShortDateString)
        mdtePicked = mdteRecieved
        DateRecieved = mdteRecieved.ToShortDateString()
        DatePicked = DateRecieved

        If mdteRecieved > mdtePicked Then
            btnScreen2DateFoward.Enabled = True
            btnScreen4DateFoward.Enabled = True
        Else
            btnScreen2DateFoward.Enabled = False
            btnScreen4DateFoward.Enabled = False
        End If
    End Sub

    Private Sub btnDateFoward_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnDateFoward.Click
        mdteRecieved = CDate(mdteRecieved.Date.AddDays(1).ToShortDateString)
        DateRecieved = mdteRecieved.ToShortDateString()

        ' Uses >= where the other two handlers use >, so the picked-date forward buttons stay
        ' enabled when the two dates are equal after this step.
        If mdteRecieved >= mdtePicked Then
            btnScreen2DateFoward.Enabled = True
            btnScreen4DateFoward.Enabled = True
        Else
            btnScreen2DateFoward.Enabled = False
            btnScreen4DateFoward.Enabled = False
        End If
    End Sub

    Private Sub btnScreen2DateBack_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnScreen4DateBack.Click, btnScreen2DateBack.Click
        ' Moving the picked date back a day leaves it before the received date, which enables the
        ' forward buttons for the picked date.
        mdtePicked = CDate(mdtePicked.Date.AddDays(-1).ToShortDateString)
        DatePicked = mdtePicked.ToShortDateString

        If mdteRecieved > mdtePicked Then
            btnScreen2DateFoward.Enabled = True
            btnScreen4DateFoward.Enabled = True
        Else
            btnScreen2DateFoward.Enabled = False
            btnScreen4DateFoward.Enabled = False
        End If
    End Sub

#End Region

End Class

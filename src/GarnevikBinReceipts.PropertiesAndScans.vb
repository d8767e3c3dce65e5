' Holds the receipt form's field accessors and its barcode-scan handling, as one part of a partial
' Windows Forms class. Most properties read or write one of four copies of a control, chosen by
' mlTruckDocketTabPage (0 to 3, one per docket tab), so callers only ever work with the current
' tab. A scan travels from either scanner's OnScan event into pvteProcessScan, which stores it in
' mszScan and marshals to pvteUpdateUi on the form's thread. There, the scan's first character
' picks a masterdata check, and a passing value is written through the matching property. Scanner
' handlers are attached by pvteSetupScanner and are detached once a scan arrives while the form is
' hidden.
Partial Public Class GarnevikBinReceipts
    Inherits System.Windows.Forms.Form

#Region "Declarations"
#End Region 'Declarations

#Region "Properties"
    ''' <summary>
    ''' Maps to the docket text box of the current tab. For an mlTruckDocketTabPage outside 0 to 3
    ''' no Case matches, so the getter returns Nothing and the setter changes no control.
    ''' </summary>
    Private Property DocketNumber() As String
        Get
            Select Case mlTruckDocketTabPage
                Case 0
                    DocketNumber = txtDocketNumber.Text
                Case 1
                    DocketNumber = txtTab2DocketNumber.Text
                Case 2
                    DocketNumber = txtTab3DocketNumber.Text
                Case 3
                    DocketNumber = txtTab4DocketNumber.Text
            End Select
        End Get
        Set(ByVal Value As String)
            Select Case mlTruckDocketTabPage
                Case 0
                    txtDocketNumber.Text = Value
                Case 1
                    txtTab2DocketNumber.Text = Value
                Case 2
                    txtTab3DocketNumber.Text = Value
                Case 3
                    txtTab4DocketNumber.Text = Value
            End Select
        End Set
    End Property

    ''' <summary>
    ''' Reads the same expected-quantity boxes as ExpectedQuantity, but here an empty box gives 0
    ''' instead of being passed to CLng. Non-empty text goes through CLng, so "12" gives 12.
    ''' </summary>
    Private Property BinsExpected() As Long
        Get
            Dim txtBins As TextBox
            Select Case mlTruckDocketTabPage
                Case 0
                    txtBins = txtExpectedQuantity
                Case 1
                    txtBins = txtTab2ExpectedQuantity
                Case 2
                    txtBins = txtTab3ExpectedQuantity
                Case 3
                    txtBins = txtTab4ExpectedQuantity
            End Select
            If Len(txtBins.Text) > 0 Then
                BinsExpected = CLng(txtBins.Text)
            Else
                BinsExpected = 0
            End If
        End Get
        Set(ByVal Value As Long)
            Dim txtBins As TextBox
            Select Case mlTruckDocketTabPage
                Case 0
                    txtBins = txtExpectedQuantity
                Case 1
                    txtBins = txtTab2ExpectedQuantity
                Case 2
                    txtBins = txtTab3ExpectedQuantity
                Case 3
                    txtBins = txtTab4ExpectedQuantity
            End Select
            txtBins.Text = CStr(Value)
        End Set
    End Property

    ''' <summary>
    ''' Pick company, bin location and truck company below follow one pattern: take a local
    ''' reference to the current tab's box, then do a plain text read or write on it.
    ''' </summary>
    Private Property PickCo() As String
        Get
            Dim txtPickCoTextBox As TextBox
            Select Case mlTruckDocketTabPage
                Case 0
                    txtPickCoTextBox = txtPickCo
                Case 1
                    txtPickCoTextBox = txtTab2PickCo
                Case 2
                    txtPickCoTextBox = txtTab3PickCo
                Case 3
                    txtPickCoTextBox = txtTab4PickCo
            End Select
            PickCo = txtPickCoTextBox.Text
        End Get
        Set(ByVal Value As String)
            Dim txtPickCoTextBox As TextBox
            Select Case mlTruckDocketTabPage
                Case 0
                    txtPickCoTextBox = txtPickCo
                Case 1
                    txtPickCoTextBox = txtTab2PickCo
                Case 2
                    txtPickCoTextBox = txtTab3PickCo
                Case 3
                    txtPickCoTextBox = txtTab4PickCo
            End Select
            txtPickCoTextBox.Text = Value
        End Set
    End Property

    Private Property BinLocation() As String
        Get
            Dim txtBinLocationTextBox As TextBox
            Select Case mlTruckDocketTabPage
                Case 0
                    txtBinLocationTextBox = txtBinLocation
                Case 1
                    txtBinLocationTextBox = txtTab2BinLocation
                Case 2
                    txtBinLocationTextBox = txtTab3BinLocation
                Case 3
                    txtBinLocationTextBox = txtTab4BinLocation
            End Select
            BinLocation = txtBinLocationTextBox.Text
        End Get
        Set(ByVal Value As String)
            Dim txtBinLocationTextBox As TextBox
            Select Case mlTruckDocketTabPage
                Case 0
                    txtBinLocationTextBox = txtBinLocation
                Case 1
                    txtBinLocationTextBox = txtTab2BinLocation
                Case 2
                    txtBinLocationTextBox = txtTab3BinLocation
                Case 3
                    txtBinLocationTextBox = txtTab4BinLocation
            End Select
            txtBinLocationTextBox.Text = Value
        End Set
    End Property

    Private Property TruckCo() As String
        Get
            Dim txtTruckCoTextBox As TextBox
            Select Case mlTruckDocketTabPage
                Case 0
                    txtTruckCoTextBox = txtTruckCo
                Case 1
                    txtTruckCoTextBox = txtTab2TruckCo
                Case 2
                    txtTruckCoTextBox = txtTab3TruckCo
                Case 3
                    txtTruckCoTextBox = txtTab4TruckCo
            End Select
            TruckCo = txtTruckCoTextBox.Text
        End Get
        Set(ByVal Value As String)
            Dim txtTruckCoTextBox As TextBox
            Select Case mlTruckDocketTabPage
                Case 0
                    txtTruckCoTextBox = txtTruckCo
                Case 1
                    txtTruckCoTextBox = txtTab2TruckCo
                Case 2
                    txtTruckCoTextBox = txtTab3TruckCo
                Case 3
                    txtTruckCoTextBox = txtTab4TruckCo
            End Select
            txtTruckCoTextBox.Text = Value
        End Set
    End Property

    ''' <summary>
    ''' Bin type and truck number each have one control shared by all tabs, so they ignore
    ''' mlTruckDocketTabPage.
    ''' </summary>
    Private Property BinType() As String
        Get
            BinType = txtBinType.Text
        End Get
        Set(ByVal Value As String)
            txtBinType.Text = Value
        End Set
    End Property

    Private Property TruckNo() As String
        Get
            TruckNo = txtTruckNo.Text
        End Get
        Set(ByVal Value As String)
            txtTruckNo.Text = Value
        End Set
    End Property

    ''' <summary>
    ''' The getter returns only the mdteDatePicked field, so text typed into the day, month or year
    ''' boxes is not read back through this property.
    ''' </summary>
    Private Property DatePicked() As DateTime
        Get
            DatePicked = mdteDatePicked
        End Get
        Set(ByVal Value As DateTime)
            Dim txtDayTextBox As TextBox
            Dim txtMonthTextBox As TextBox
            Dim txtYearTextBox As TextBox
            ' With UseBinPickDate on, the value goes to the single bin-picked date boxes, the same
            ' ones BinDatePicked writes, instead of the current tab's boxes.
            If mobjGarnevikBinReceiptSettings.UseBinPickDate Then
                txtDayTextBox = txtBinPickedDateDay
                txtMonthTextBox = txtBinPickedDateMonth
                txtYearTextBox = txtBinPickedDateYear
            Else
                Select Case mlTruckDocketTabPage
                    Case 0
                        txtDayTextBox = txtDatePickedDay
                        txtMonthTextBox = txtDatePickedMonth
                        txtYearTextBox = txtDatePickedYear
                    Case 1
                        txtDayTextBox = txtTab2DatePickedDay
                        txtMonthTextBox = txtTab2DatePickedMonth
                        txtYearTextBox = txtTab2DatePickedYear
                    Case 2
                        txtDayTextBox = txtTab3DatePickedDay
                        txtMonthTextBox = txtTab3DatePickedMonth
                        txtYearTextBox = txtTab3DatePickedYear
                    Case 3
                        txtDayTextBox = txtTab4DatePickedDay
                        txtMonthTextBox = txtTab4DatePickedMonth
                        txtYearTextBox = txtTab4DatePickedYear
                End Select
            End If
            ' The field is stored before the boxes are written. Each part is written as a plain
            ' number with no padding, so a day of 5 shows as "5", not "05".
            mdteDatePicked = Value
            txtDayTextBox.Text = CStr(Value.Day)
            txtMonthTextBox.Text = CStr(Value.Month)
            txtYearTextBox.Text = CStr(Value.Year)
        End Set
    End Property

    ''' <summary>
    ''' Writes the same three boxes that DatePicked uses when UseBinPickDate is on, but keeps its
    ''' own field, mdteBinDatePicked.
    ''' </summary>
    Private Property BinDatePicked() As DateTime
        Get
            BinDatePicked = mdteBinDatePicked
        End Get
        Set(ByVal Value As DateTime)
            mdteBinDatePicked = Value
            txtBinPickedDateDay.Text = CStr(Value.Day)
            txtBinPickedDateMonth.Text = CStr(Value.Month)
            txtBinPickedDateYear.Text = CStr(Value.Year)
        End Set
    End Property

    Private Property DateRecieved() As DateTime
        Get
            DateRecieved = mdteDateRecieved
        End Get
        Set(ByVal Value As DateTime)
            ' All four tabs get the received date as dd/MM/yyyy text, whichever tab is current.
            mdteDateRecieved = Value
            txtDateRecieved.Text = Format(Value, "dd/MM/yyyy")
            txtTab2DateRecieved.Text = Format(Value, "dd/MM/yyyy")
            txtTab3DateRecieved.Text = Format(Value, "dd/MM/yyyy")
            txtTab4DateRecieved.Text = Format(Value, "dd/MM/yyyy")
            ' Keeps the picked date from falling after the received date. An earlier received date
            ' is copied into DatePicked, whose setter then updates the picked-date boxes of the
            ' current tab, or the bin boxes. A later or equal received date leaves DatePicked as
            ' it is.
            If DateRecieved < DatePicked Then
                DatePicked = DateRecieved
            End If
        End Set
    End Property

    Private Property ExpectedQuantity() As Long
        Get
            Dim txtExpectedQuantityTextBox As TextBox
            Select Case mlTruckDocketTabPage
                Case 0
                    txtExpectedQuantityTextBox = txtExpectedQuantity
                Case 1
                    txtExpectedQuantityTextBox = txtTab2ExpectedQuantity
                Case 2
                    txtExpectedQuantityTextBox = txtTab3ExpectedQuantity
                Case 3
                    txtExpectedQuantityTextBox = txtTab4ExpectedQuantity
            End Select
            ExpectedQuantity = CLng(txtExpectedQuantityTextBox.Text)
        End Get
        Set(ByVal Value As Long)
            Dim txtExpectedQuantityTextBox As TextBox
            Select Case mlTruckDocketTabPage
                Case 0
                    txtExpectedQuantityTextBox = txtExpectedQuantity
                Case 1
                    txtExpectedQuantityTextBox = txtTab2ExpectedQuantity
                Case 2
                    txtExpectedQuantityTextBox = txtTab3ExpectedQuantity
                Case 3
                    txtExpectedQuantityTextBox = txtTab4ExpectedQuantity
            End Select
            txtExpectedQuantityTextBox.Text = Value.ToString
        End Set
    End Property

    ''' <summary>
    ''' The scanned-bin count has one box for all tabs; its text is converted with CLng.
    ''' </summary>
    Private Property BinsScanned() As Long
        Get
            BinsScanned = CLng(txtBinsScanned.Text)
        End Get
        Set(ByVal Value As Long)
            txtBinsScanned.Text = Value.ToString
        End Set
    End Property

    Private Property LastLoad() As Boolean
        Get
            Dim chkEndTruckCheckBox As CheckBox
            Select Case mlTruckDocketTabPage
                Case 0
                    chkEndTruckCheckBox = chkEndTruck
                Case 1
                    chkEndTruckCheckBox = chkTab2EndTruck
                Case 2
                    chkEndTruckCheckBox = chkTab3EndTruck
                Case 3
                    chkEndTruckCheckBox = chkTab4EndTruck
            End Select
            ' CBool of the CheckState value: Unchecked (0) gives False, while Checked (1) and
            ' Indeterminate (2) both give True. The setter only ever writes Checked or Unchecked.
            LastLoad = CBool(chkEndTruckCheckBox.CheckState)
        End Get
        Set(ByVal Value As Boolean)
            Dim chkEndTruckCheckBox As CheckBox
            Select Case mlTruckDocketTabPage
                Case 0
                    chkEndTruckCheckBox = chkEndTruck
                Case 1
                    chkEndTruckCheckBox = chkTab2EndTruck
                Case 2
                    chkEndTruckCheckBox = chkTab3EndTruck
                Case 3
                    chkEndTruckCheckBox = chkTab4EndTruck
            End Select
            chkEndTruckCheckBox.CheckState = If(Value, CheckState.Checked, CheckState.Unchecked)
        End Set
    End Property

    ''' <summary>
    ''' This property and Series9000Yard are plain wrappers over fields and touch no control.
    ''' </summary>
    Private Property MasterdataTableSelection() As String
        Get
            MasterdataTableSelection = mszMasterdataTableSelection
        End Get
        Set(ByVal Value As String)
            mszMasterdataTableSelection = Value
        End Set
    End Property

    '2.0.0.1 - Bug Fix
    Private Property Series9000Yard() As String
        Get
            Series9000Yard = msz9000SeriesYard
        End Get
        Set(ByVal Value As String)
            msz9000SeriesYard = Value
        End Set
    End Property

#End Region 'Properties

#Region "'Bins To Waste' Screen Methods and Functions"

    ''' <summary>
    ''' Hooks the same pvteProcessScan handler onto each scanner that exists, so both scanners feed
    ''' one path. Each call adds another subscription, so calling it twice without
    ''' pvteUnSetupScanner in between runs the handler twice per scan.
    ''' </summary>
    Private Sub pvteSetupScanner()
        If BeginEnd.gobjScanner1 IsNot Nothing Then
            AddHandler BeginEnd.gobjScanner1.OnScan, AddressOf pvteProcessScan
        End If

        If BeginEnd.gobjScanner2 IsNot Nothing Then
            AddHandler BeginEnd.gobjScanner2.OnScan, AddressOf pvteProcessScan
        End If

    End Sub
    ''' <summary>
    ''' Removes the subscriptions added by pvteSetupScanner, skipping a scanner that is Nothing just
    ''' as the setup does.
    ''' </summary>
    Private Sub pvteUnSetupScanner()
        If BeginEnd.gobjScanner1 IsNot Nothing Then
            RemoveHandler BeginEnd.gobjScanner1.OnScan, AddressOf pvteProcessScan
        End If

        If BeginEnd.gobjScanner2 IsNot Nothing Then
            RemoveHandler BeginEnd.gobjScanner2.OnScan, AddressOf pvteProcessScan
        End If
    End Sub
    ''' <summary>
    ''' Runs on whatever thread the scanner raises OnScan from. The scan is parked in the shared
    ''' mszScan field, then Invoke runs pvteUpdateUi on the form's UI thread and waits for it to
    ''' finish before returning.
    ''' </summary>
    Private Sub pvteProcessScan(ByVal szScan As String)
        If Me.Visible Then
            Me.mszScan = szScan
            Me.Invoke(New EventHandler(AddressOf pvteUpdateUi))
        Else
            ' A hidden form unsubscribes itself on the next scan and drops that scan. Any error
            ' from unsubscribing is ignored.
            Try
                pvteUnSetupScanner()
            Catch ex As Exception
            End Try

            Exit Sub
        End If
    End Sub
    Private Sub pvteUpdateUi(ByVal sender As Object, ByVal e As EventArgs)
        Dim szSubScan As String
        Dim szScanPrefix As String
        Dim szErrorMessage As String
        Dim szDocketNumber As String = ""

        ' A 12-character scan keeps only characters 2 to 11, dropping the first and last. Any
        ' other length is used whole.
        If mszScan.Length = 12 Then
            szSubScan = Mid(mszScan, 2, 10)
        Else
            szSubScan = mszScan.ToString
        End If

        ' The first character of the trimmed scan chooses the branch. The prefixes are compared
        ' against fields, not literals.
        szScanPrefix = Mid(szSubScan, 1, 1)
        Const cszDocketNumberTypeLength As Integer = 7

        ' Select Case True takes the first Case that is true. A scan whose first character matches
        ' a prefix is therefore handled as that field, even if it is 10 characters long.
        Select Case True
            Case szScanPrefix = mszDocketNoPrefix '"D"
                ' A 7-character docket after the prefix gets a leading zero by turning the D into
                ' 0, so "D1234567" becomes "01234567". Any other length just drops the prefix, so
                ' "D12345678" becomes "12345678". Replace acts on every D in the text, not only
                ' the first.
                If szSubScan.Substring(1).Length = cszDocketNumberTypeLength Then
                    szDocketNumber = Replace(szSubScan, "D", "0")
                Else
                    szDocketNumber = szSubScan.Substring(1)
                End If
                If Not Me.IsScannedDocketNoValid(szDocketNumber, szErrorMessage) Then
                    MsgBox(szErrorMessage)
                    ' A rejected docket also clears the current tab's docket box before the exit.
                    DocketNumber = ""
                    Exit Sub
                End If
                Me.DocketNumber = szDocketNumber

            Case szScanPrefix = mszTruckCoPrefix '"T"
                ' Truck, pick and location scans pass the text after the prefix to their
                ' masterdata check. The text is written to the current tab only if it passes; a
                ' failure leaves the box unchanged.
                If Not Me.IsScannedTruckCoValid(szSubScan.Substring(1), szErrorMessage) Then
                    MsgBox(szErrorMessage)
                    Exit Sub
                Else
                    Me.TruckCo = szSubScan.Substring(1)
                End If

            Case szScanPrefix = mszPickGangPrefix '"G"
                If Not Me.IsScannedPickCoValid(szSubScan.Substring(1), szErrorMessage) Then
                    MsgBox(szErrorMessage)
                    Exit Sub
                Else
                    Me.PickCo = szSubScan.Substring(1)
                End If

            Case szScanPrefix = mszBinLocationPrefix '"L"
                If Not Me.IsScannedBinLocationValid(szSubScan.Substring(1), szErrorMessage) Then
                    MsgBox(szErrorMessage)
                    Exit Sub
                Else
                    Me.BinLocation = szSubScan.Substring(1)
                End If

            ' This case tests the raw scan length, not the trimmed one. Only a 10-character scan
            ' with no known prefix reaches pvteProcessBin; a 12-character one without a prefix
            ' falls to Case Else.
            Case mszScan.Length = 10
                Cursor.Current = Cursors.WaitCursor
                If Not pvteProcessBin(szSubScan, szErrorMessage) Then
                    ' A failed bin is reported through the application error handler and is also
                    ' written to the log when EnableLogging is set. The cursor is restored either
                    ' way.
                    cErrorHandler.ApplicationErrorHandler("GarnevikBinReceipts", "pvteProcessBin", szErrorMessage, True)
                    If mobjGarnevikBinReceiptSettings.EnableLogging = True Then
                        cErrorHandler.WriteToLog("GarnevikBins", "Scan Error:" & szErrorMessage & " : " & Now, True)
                    End If
                End If
                Cursor.Current = Cursors.Default

            Case Else
                MsgBox("Unknown Scan Value :" & mszScan.ToString)
        End Select


        ' Reached after a successful field scan, any bin scan or an unknown scan. Invalid docket,
        ' truck, pick or location scans exit before this call.
        If Not BeginEnd.OnOpenFormCheck(20) Then
        End If
    End Sub
    ''' <summary>
    ''' Valid means exactly 8 characters that IsNumeric accepts. szErrorMessage is set before the
    ''' test, so a False result always carries a message for the caller. A pass also sets
    ''' mbValidScannedDocketNo, which this method never resets to False. An exception replaces the
    ''' message, and the function then returns the default False.
    ''' </summary>
    Private Function IsScannedDocketNoValid(ByRef szDocketNo As String, ByRef szErrorMessage As String) As Boolean
        Dim bIsScannedDocketNoValid As Boolean = False
        Try
            szErrorMessage = "The Docket Number you have scanned is not valid."
            If szDocketNo.Length = 8 And IsNumeric(szDocketNo) Then
                bIsScannedDocketNoValid = True
                mbValidScannedDocketNo = True
            End If
            Return bIsScannedDocketNoValid
        Catch ex As Exception
            szErrorMessage = ex.Message
        End Try
    End Function

    ''' <summary>
    ''' Column 1 of each master row (the service's "value", fldDescription when read back offline)
    ''' is split on " - " and only the part before it is compared. For example, a value of
    ''' "123 - Name" matches a scanned "123". A missing table or dataset is caught and gives False,
    ''' with the exception message.
    ''' </summary>
    Private Function IsScannedTruckCoValid(ByRef szTruckCo As String, ByRef szErrorMessage As String) As Boolean
        Dim bIsScannedTruckCoValid As Boolean = False
        Try
            szErrorMessage = "The Truck Company you have scanned is not valid."
            Dim daTruckCoThing() As String
            'Check TruckCo against masterdata
            For Each datTruckCoRow As DataRow In mdstMasterdata.Tables("TruckCo").Rows
                daTruckCoThing = Split(datTruckCoRow(1), " - ")
                If daTruckCoThing(0) = szTruckCo Then
                    bIsScannedTruckCoValid = True
                    ' mbValidScannedTruckCo is only ever set to True here, on the first matching
                    ' row.
                    mbValidScannedTruckCo = True
                    Exit For
                End If
            Next
            Return bIsScannedTruckCoValid
        Catch ex As Exception
            szErrorMessage = ex.Message
        End Try
    End Function
    ''' <summary>
    ''' Uses the same match as the truck company check: only the text before the first " - " in
    ''' column 1 is compared. No flag field is set on a pass. An empty table gives False, and a
    ''' missing table raises an error that is caught, so the result is also False.
    ''' </summary>
    Private Function IsScannedPickCoValid(ByRef szPickCo As String, ByRef szErrorMessage As String) As Boolean
        Try
            Dim bIsScannedPickCoValid As Boolean = False
            Dim daPickCoThing() As String
            szErrorMessage = "The Pick Company you have scanned is not valid."
            'Check PickCo against masterdata
            For Each datPickCoRow As DataRow In mdstMasterdata.Tables("PickCo").Rows
                daPickCoThing = Split(datPickCoRow(1), " - ")
                If daPickCoThing(0) = szPickCo Then
                    bIsScannedPickCoValid = True
                    Exit For
                End If
            Next
            Return bIsScannedPickCoValid
        Catch ex As Exception
            szErrorMessage = ex.Message

        End Try
    End Function

    ''' <summary>
    ''' Unlike the company checks, the whole of column 1 must equal the scan. Nothing is split off.
    ''' </summary>
    Private Function IsScannedBinLocationValid(ByRef szBinLocation As String, ByRef szErrorMessage As String) As Boolean
        Try
            Dim bIsScannedBinLocationValid As Boolean = False
            szErrorMessage = "The Target Location you have scanned is not valid."
            'Check BinLocation against masterdata
            For Each datBinLocationRow As DataRow In mdstMasterdata.Tables("BinLocations").Rows
                ' The first row whose column 1 matches the scan exactly ends the loop with True.
                ' If no row matches, the result stays False and the preset message remains.
                If datBinLocationRow(1) = szBinLocation Then
                    bIsScannedBinLocationValid = True
                    Exit For
                End If
            Next
            Return bIsScannedBinLocationValid
        Catch ex As Exception
            szErrorMessage = ex.Message

        End Try
    End Function

#End Region 'Class Methods and Functions

#Region " Windows Form Designer generated code "

#End Region

End Class

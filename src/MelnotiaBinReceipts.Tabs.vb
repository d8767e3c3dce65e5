' Drives a seven-tab bin receipt workflow on a Windows Forms form. Button handlers check the
' current page with pvteFormIsValid and then call a pvteOpenTabN routine. Each of those routines
' turns the scanner on or off and creates its tab's labels once. It then copies the shared receipt
' state (ReceiptNo, NoOfBins, PickCo, TruckCo, BinsScanned, mnBinsScanned) into that tab's boxes,
' enables buttons by comparing scanned and expected counts, and selects the tab by index.
' pvteOpenTab1 resets that shared state for a new receipt, the summary and list tabs bind grids to
' data sets returned by gwebKiwi, and mcolMaturityAreas tallies bins per maturity area.
Imports IxnoLor.Beginend
Imports IxnoLor.localhost1

Partial Public Class MelnotiaBinReceipts
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shared by the tab 2 and tab 4 forward buttons, so one click handler moves the picked date on
    ''' by a day regardless of which tab is showing.
    ''' </summary>
    Private Sub btnScreen2DateFoward_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnScreen2DateFoward.Click, btnScreen4DateFoward.Click
        ' Taking .Date, adding a day and going through ToShortDateString leaves mdtePicked at
        ' midnight of the next day; DatePicked then receives the same short date text.
        mdtePicked = mdtePicked.Date.AddDays(1).ToShortDateString
        DatePicked = mdtePicked.ToShortDateString
        ' While the received date is still later than the new picked date, more forward steps are
        ' allowed. For example, received on the 12th with picked moved from the 10th to the 11th
        ' keeps the branch that enables buttons; once picked passes the received value, the
        ' forward buttons on both tabs are switched off.
        If mdteRecieved > mdtePicked Then
            btnScreen2DateFoward.Enabled = True
            btnScreen4DateBack.Enabled = True
        Else
            btnScreen2DateFoward.Enabled = False
            btnScreen4DateFoward.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' pvteDeleteBin reports failure through its return value and fills szErrorMessage, which is
    ''' passed on to ApplicationErrorHandler.
    ''' </summary>
    Private Sub btnScreen6Delete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnScreen6Delete.Click
        Dim szErrorMessage As String
        If Not pvteDeleteBin(szErrorMessage) Then
            Call ApplicationErrorHandler("MelnoTiaBinReciepts", "btnScreen6Delete_Click", szErrorMessage, True)
        End If
    End Sub

    ''' <summary>
    ''' Goes back to the maturity area tab without running any validation, keeping the current
    ''' receipt's state.
    ''' </summary>
    Private Sub btnChangeMtyArea_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnChangeMtyArea.Click
        pvteOpenTab2()
    End Sub

    ''' <summary>
    ''' Bound to btnManualBinSave; all of the save work is in pvteManualBin.
    ''' </summary>
    Private Sub Button1_Click_1(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnManualBinSave.Click
        pvteManualBin()
    End Sub

    ''' <summary>
    ''' Starts the receipt-out flow on tab 7; pvteOpenTab7 resets the bin counts for it.
    ''' </summary>
    Private Sub btnReceiptOut_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnReceiptOut.Click
        pvteOpenTab7()
    End Sub

    ''' <summary>
    ''' Next on tab 1 either extends an existing receipt (mbAppendBinsToAnExistingReceipt) or
    ''' fetches a new receipt number, and only then moves on to tab 2.
    ''' </summary>
    Private Sub btnScreen1Next_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnScreen1Next.Click
        Dim szErrorMessage As String
        If pvteFormIsValid(ePage.eNewReciept, szErrorMessage) Then
            Dim lNoOfBins As Integer
            ' The entered count is kept so it can be written back into the box after the warning
            ' message.
            lNoOfBins = CLng(txtNoOfBins.Text)
            If (mbAppendBinsToAnExistingReceipt) Then
                mbAppendBinsToAnExistingReceipt = False 'stop checking the number of bins ie. makesure the length of bins is less than the previous bins
                ' When appending, the new total must exceed the bins already scanned. For example,
                ' with 8 bins scanned, entering 8 is rejected and 9 is accepted.
                If (CLng(txtNoOfBins.Text) <= BinsScanned) Then
                    ' mbFormIsLoading is raised only for the duration of the message box, the same
                    ' pattern used around every MsgBox in this file.
                    mbFormIsLoading = True
                    MsgBox("You must add bins to this receipt by increasing the No. Of Bins.")
                    mbFormIsLoading = False
                    txtNoOfBins.Text = lNoOfBins
                    txtNoOfBins.Focus()
                    txtNoOfBins.SelectAll()
                    ' Re-arming the flag before Exit Sub means the next press of Next takes the
                    ' append branch again instead of requesting a new receipt number.
                    mbAppendBinsToAnExistingReceipt = True 'start checking the number of bins ie. makesure the length of bins is less than the previous bins
                    Exit Sub
                End If
            Else
                ' A failed receipt number is reported and the form stays on tab 1.
                If Not pvteGetReceiptNumber(szErrorMessage) Then 'If this function is called correctly, then this should be the first time 'next' is pressed - ie. On the first tab
                    ' The flag is held around the message box while the error text from
                    ' pvteGetReceiptNumber is shown.
                    mbFormIsLoading = True
                    MsgBox(szErrorMessage, MsgBoxStyle.Exclamation, "KiwiPlus Error")
                    mbFormIsLoading = False
                    Exit Sub
                End If
            End If
            ' An empty Note is replaced by a single space, so Note is never a zero-length string
            ' once the receipt moves past tab 1.
            If Note.Length = 0 Then
                Note = " "
            End If
            pvteOpenTab2()
        Else
            ' Validation failed, which on this page means NoOfBins was not above zero; the count
            ' box is reselected so the user can retype it.
            mbFormIsLoading = True
            MsgBox(szErrorMessage, MsgBoxStyle.Exclamation, "Validation Failed")
            txtNoOfBins.SelectAll()
            txtNoOfBins.Focus()
            mbFormIsLoading = False
        End If
    End Sub

    ''' <summary>
    ''' Shared by the scan buttons on tabs 3 and 5. The maturity area must be filled in, and its
    ''' running count is loaded into CurrentMaturityAreaCount before the scan tab opens.
    ''' </summary>
    Private Sub btnScan_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnScreen5ScanBins.Click, btnScreen3Scan.Click
        Dim szErrorMessage As String
        If pvteFormIsValid(ePage.eMaturityArea, szErrorMessage) Then
            pvteGetMaturityAreaCount(MaturityArea, CurrentMaturityAreaCount)
            pvteOpenTab3()
        Else
            mbFormIsLoading = True
            MsgBox(szErrorMessage, MsgBoxStyle.Exclamation, "Validation Failed")
            mbFormIsLoading = False
        End If
    End Sub

    ''' <summary>
    ''' Linear search of mcolMaturityAreas for an entry whose Description equals szMaturityArea.
    ''' lCount is reset to 0 first, so it stays 0 for an empty collection or an unknown area. The
    ''' first match wins.
    ''' </summary>
    Private Sub pvteGetMaturityAreaCount(ByVal szMaturityArea As String, ByRef lCount As Long)
        Dim colMtyCount As MaturityAreaCount
        colMtyCount = New MaturityAreaCount
        Dim enumCount As System.Collections.IEnumerator
        lCount = 0
        enumCount = mcolMaturityAreas.GetEnumerator
        Do While enumCount.MoveNext
            colMtyCount = enumCount.Current
            If colMtyCount.Description = szMaturityArea Then
                lCount = colMtyCount.Count
                Exit Do
            End If
        Loop
    End Sub
    ''' <summary>
    ''' The manual buttons on tabs 3, 5 and 6 all lead to the manual entry tab.
    ''' </summary>
    Private Sub btnManual_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnScreen3Manual.Click, btnScreen5Manual.Click, btnScreen6Manual.Click
        pvteOpenTab4()
    End Sub

    ''' <summary>
    ''' Shared by the summary buttons on tabs 3 and 6. eReceiptSummary has no checks in
    ''' pvteFormIsValid, so the else branch is reached only if validation throws.
    ''' </summary>
    Private Sub btnSummary_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnScreen3Summary.Click, btnScreen6Summary.Click
        Dim szErrorMessage As String
        If pvteFormIsValid(ePage.eReceiptSummary, szErrorMessage) Then
            grdSummary.TableStyles.Clear()
            pvteOpenTab5()
        Else
            mbFormIsLoading = True
            MsgBox(szErrorMessage, MsgBoxStyle.Exclamation, "Validation Failed")
            mbFormIsLoading = False
        End If
    End Sub

    ''' <summary>
    ''' Shared by the list buttons on tabs 3 and 5. eBinList, like eReceiptSummary, has no checks in
    ''' pvteFormIsValid.
    ''' </summary>
    Private Sub btnList_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnScreen5List.Click, btnScreen3List.Click
        Dim szErrorMessage As String
        If pvteFormIsValid(ePage.eBinList, szErrorMessage) Then
            grdSummary.TableStyles.Clear()
            pvteOpenTab6()
        Else
            mbFormIsLoading = True
            MsgBox(szErrorMessage, MsgBoxStyle.Exclamation, "Validation Failed")
            mbFormIsLoading = False
        End If
    End Sub

    ''' <summary>
    ''' Per-page checks. The first failing rule sets szErrorMessage and returns False. Pages with no
    ''' case body (eScanBins, eReceiptSummary, eBinList) fall through to True. If an exception is
    ''' caught, the function ends without a Return, so it yields False after the error handler runs.
    ''' </summary>
    Private Function pvteFormIsValid(ByVal nPage As ePage, ByRef szErrorMessage As String) As Boolean
        Try
            Select Case nPage
                Case ePage.eNewReciept
                    ' Zero and negative counts are both rejected.
                    If NoOfBins <= 0 Then
                        szErrorMessage = "Please enter the number of Bins on this Reciept."
                        Return False
                    End If
                Case ePage.eMaturityArea
                    If MaturityArea.Length <= 0 Then
                        szErrorMessage = "Please enter a Maturity Area."
                        Return False
                    End If
                Case ePage.eScanBins
                Case ePage.eManualBinEntry
                    ' The grower must be non-empty and numeric.
                    If (txtScreen4Grower.Text.Length <= 0 Or Not IsNumeric(txtScreen4Grower.Text)) Then
                        szErrorMessage = "Please enter a valid Grower number."
                        Return False
                    ElseIf txtScreen4MaurityArea.Text.Length <= 0 Then
                        szErrorMessage = "Please enter a Maturity Area."
                        Return False
                    ElseIf txtScreen4BinNo.Text.Length <> 5 Then
                        szErrorMessage = "Please enter a valid Bin Number."
                        Return False
                    End If
                Case ePage.eReceiptSummary
                Case ePage.eBinList
                Case ePage.eReceiptOut
                    ' Receipt out needs a positive bin count and a non-empty receiving site,
                    ' checked in that order.
                    If ReceiptOutNoOfBins <= 0 Then
                        szErrorMessage = "Please enter the number of Bins on this Reciept."
                        Return False
                    ElseIf ReceivingSite.Length <= 0 Then
                        szErrorMessage = "Please enter the Receiving Site."
                        Return False
                    End If
            End Select
            Return True

        Catch ex As Exception
            Call ApplicationErrorHandler("BinReceipts", "pvteFormIsValid", ex.Message, True)
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Resets every piece of shared receipt state for a new receipt-in and shows tab 1. The scanner
    ''' is switched off, and mcolMaturityAreas is replaced, which drops all per-area tallies.
    ''' </summary>
    Private Sub pvteOpenTab1()
        Try
            Cursor.Current = Cursors.WaitCursor
            Call pvteUnSetupScanner()

            Call pvteCreateTab1Labels()
            NoOfBins = 0
            MaturityArea = ""
            Me.txtScanBin.Text = ""
            ReceiptType = eReceiptType.eReceiptIn
            LastBinScanned = CLEAR_LAST_BIN_SCANNED
            BinsScanned = 0
            Note = ""
            ReceiptNo = 0
            mnBinsScanned = 0
            mcolMaturityAreas = New Collection
            ' The received and picked dates both start at the current date and time, so the picked
            ' date keeps a time of day until a forward button moves it to a midnight value.
            mdteRecieved = Now
            mdtePicked = Now
            CurrentMaturityAreaCount = 0
            ReceiptOutNoOfBins = 0
            ReceivingSite = ""
            ' ReceiptType is switched to eReceiptOut for the second LastBinScanned/BinsScanned
            ' reset and then back, so those assignments are made once under each receipt type and
            ' the form ends on eReceiptIn.
            ReceiptType = eReceiptType.eReceiptOut
            LastBinScanned = CLEAR_LAST_BIN_SCANNED
            BinsScanned = 0
            Me.txtScreen7ScanBin.Text = ""
            ReceiptType = eReceiptType.eReceiptIn

            ' The first pick company is preselected only when the list has items; the truck
            ' company combo is set to its first item in the same branch.
            If Me.cmbPickCo.Items.Count > 0 Then
                Me.cmbPickCo.SelectedIndex = 0
                Me.cmbTruckCo.SelectedIndex = 0
            End If
            Me.txtNoOfBins.SelectAll()
            Me.txtNoOfBins.Focus()
            Me.tabBinReciepts.SelectedIndex = 0

        Catch ex As Exception
            Call ApplicationErrorHandler("MelnoTiaBinReciepts", "pvteOpenTab1", ex.Message, True)

        Finally
            ' Runs in Finally, so the wait cursor is cleared even when the reset throws.
            Cursor.Current = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' Adds six fixed-size (56 by 16) labels down the left edge of tab page 0. The Static flag is
    ''' set before any label is created, so labels are added once per form instance, no matter how
    ''' often tab 1 is reopened.
    ''' </summary>
    Private Sub pvteCreateTab1Labels()
        Static bTab1LabelsCreated As Boolean
        If bTab1LabelsCreated Then Exit Sub
        bTab1LabelsCreated = True
        Dim locLabelPoint As New Point
        Dim sizeLabel As New Size
        sizeLabel.Width = 56
        sizeLabel.Height = 16
        locLabelPoint.X = 8
        Dim szText As String
        ' Only the Y position and text change per label; X and size are shared by all six.
        For i As Short = 1 To 6 'Create the 'Tab1' Labels
            Dim Label As New Label
            Select Case i
                Case 1
                    locLabelPoint.Y = 12
                    szText = "Receipt #:"
                Case 2
                    locLabelPoint.Y = 40
                    szText = "Received:"
                Case 3
                    locLabelPoint.Y = 74
                    szText = "Bins:"
                Case 4
                    locLabelPoint.Y = 99
                    szText = "Pick Co:"
                Case 5
                    locLabelPoint.Y = 123
                    szText = "Truck Co:"
                Case 6
                    locLabelPoint.Y = 155
                    szText = "Note:"
            End Select
            Label.Location = locLabelPoint
            Label.Size = sizeLabel
            Label.Text = szText
            Me.tabBinReciepts.TabPages.Item(0).Controls.Add(Label)
        Next
    End Sub

    ''' <summary>
    ''' Shows the maturity area tab with the receipt header copied in and the scanner off. Unlike
    ''' pvteOpenTab1 it has no Try block, so an exception here leaves the wait cursor showing.
    ''' </summary>
    Private Sub pvteOpenTab2()
        Cursor.Current = Cursors.WaitCursor
        Call pvteUnSetupScanner()
        Me.Text = "Maturity Area"
        Call pvteCreateTab2Labels()

        Me.txtScreen2ReceiptNo.Text = ReceiptNo
        Me.txtScreen2PickCo.Text = PickCo
        Me.txtScreen2TruckCo.Text = TruckCo
        Me.txtScreen2NoOfBins.Text = NoOfBins
        Me.txtScreen2BinsScanned.Text = mnBinsScanned
        ' The date forward button always starts disabled on this tab; only the forward click
        ' handler turns it back on.
        Me.btnScreen2DateFoward.Enabled = False
        Me.txtScreen2MaturityArea.Focus()
        Me.txtScreen2MaturityArea.SelectAll()
        Me.tabBinReciepts.SelectedIndex = 1
        Cursor.Current = Cursors.Default
    End Sub
    ''' <summary>
    ''' Same once-only pattern as tab 1, but each of the nine labels sets its own position and size,
    ''' with a second column at X 124 or 176.
    ''' </summary>
    Private Sub pvteCreateTab2Labels()
        Static bTab2LabelsCreated As Boolean
        If bTab2LabelsCreated Then Exit Sub
        bTab2LabelsCreated = True
        Dim locLabelPoint As New Point
        Dim sizeLabel As New Size
        Dim szText As String
        For i As Short = 1 To 9 'Create the 'Tab2' Labels
            Dim Label As New Label
            Select Case i
                Case 1
                    locLabelPoint.X = 8
                    locLabelPoint.Y = 12
                    sizeLabel.Width = 56
                    sizeLabel.Height = 16
                    szText = "Receipt #:"
                Case 2
                    locLabelPoint.X = 8
                    locLabelPoint.Y = 40
                    sizeLabel.Width = 56
                    sizeLabel.Height = 16
                    szText = "Received:"
                Case 3
                    locLabelPoint.X = 176
                    locLabelPoint.Y = 12
                    sizeLabel.Width = 36
                    sizeLabel.Height = 16
                    szText = "Scan:"
                Case 4
                    locLabelPoint.X = 176
                    locLabelPoint.Y = 40
                    sizeLabel.Width = 36
                    sizeLabel.Height = 16
                    szText = "Of:"
                Case 5
                    locLabelPoint.X = 8
                    locLabelPoint.Y = 76
                    sizeLabel.Width = 36
                    sizeLabel.Height = 16
                    szText = "Pick:"
                Case 6
                    locLabelPoint.X = 124
                    locLabelPoint.Y = 76
                    sizeLabel.Width = 36
                    sizeLabel.Height = 16
                    szText = "Truck:"
                Case 7
                    locLabelPoint.X = 8
                    locLabelPoint.Y = 107
                    sizeLabel.Width = 76
                    sizeLabel.Height = 16
                    szText = "Maturity Area:"
                Case 8
                    locLabelPoint.X = 8
                    locLabelPoint.Y = 132
                    sizeLabel.Width = 76
                    sizeLabel.Height = 16
                    szText = "Picked:"
                Case 9
                    locLabelPoint.X = 8
                    locLabelPoint.Y = 160
                    sizeLabel.Width = 76
                    sizeLabel.Height = 16
                    szText = "Bin Type:"
            End Select
            Label.Location = locLabelPoint
            Label.Size = sizeLabel
            Label.Text = szText
            Me.tabBinReciepts.TabPages.Item(1).Controls.Add(Label)
        Next
    End Sub

    ''' <summary>
    ''' Shows the scan tab with the scanner switched on. The summary and list buttons stay disabled
    ''' until mnBinsScanned is above zero, because there is nothing yet to show.
    ''' </summary>
    Private Sub pvteOpenTab3()
        Cursor.Current = Cursors.WaitCursor
        Call pvteSetupScanner()
        Me.Text = "Scan Bins"
        Call pvteCreateTab3Labels()

        Me.txtScreen3NoOfBins.Text = NoOfBins
        Me.txtScreen3BinType.Text = BinType
        Me.txtScreen3MaturityArea.Text = MaturityArea
        If mnBinsScanned = 0 Then
            Me.btnScreen3Summary.Enabled = False
            Me.btnScreen3List.Enabled = False
        Else
            Me.btnScreen3Summary.Enabled = True
            Me.btnScreen3List.Enabled = True
        End If
        txtScanBin.SelectAll()
        txtScanBin.Focus()
        Me.tabBinReciepts.SelectedIndex = 2
        Cursor.Current = Cursors.Default
    End Sub
    ''' <summary>
    ''' Eight once-only labels on tab page 2. "Last Bin:" is 28 high, giving room for two lines of
    ''' text.
    ''' </summary>
    Private Sub pvteCreateTab3Labels()
        Static bTab3LabelsCreated As Boolean
        If bTab3LabelsCreated Then Exit Sub
        bTab3LabelsCreated = True
        Dim locLabelPoint As New Point
        Dim sizeLabel As New Size
        Dim szText As String
        For i As Short = 1 To 8 'Create the 'Tab3' Labels
            Dim Label As New Label
            Select Case i
                Case 1
                    locLabelPoint.X = 10
                    locLabelPoint.Y = 12
                    sizeLabel.Width = 66
                    sizeLabel.Height = 16
                    szText = "Scanned:"
                Case 2
                    locLabelPoint.X = 8
                    locLabelPoint.Y = 44
                    sizeLabel.Width = 84
                    sizeLabel.Height = 16
                    szText = "Maturity Area:"
                Case 3
                    locLabelPoint.X = 8
                    locLabelPoint.Y = 70
                    sizeLabel.Width = 84
                    sizeLabel.Height = 16
                    szText = "Picked:"
                Case 4
                    locLabelPoint.X = 8
                    locLabelPoint.Y = 96
                    sizeLabel.Width = 84
                    sizeLabel.Height = 16
                    szText = "Type:"
                Case 5
                    locLabelPoint.X = 8
                    locLabelPoint.Y = 127
                    sizeLabel.Width = 76
                    sizeLabel.Height = 16
                    szText = "This Bin:"
                Case 6
                    locLabelPoint.X = 8
                    locLabelPoint.Y = 177
                    sizeLabel.Width = 36
                    sizeLabel.Height = 28
                    szText = "Last Bin:"
                Case 7
                    locLabelPoint.X = 168
                    locLabelPoint.Y = 43
                    sizeLabel.Width = 36
                    sizeLabel.Height = 16
                    szText = "Scan:"
                Case 8
                    locLabelPoint.X = 184
                    locLabelPoint.Y = 12
                    sizeLabel.Width = 20
                    sizeLabel.Height = 16
                    szText = "Of:"
            End Select
            Label.Location = locLabelPoint
            Label.Size = sizeLabel
            Label.Text = szText
            Me.tabBinReciepts.TabPages.Item(2).Controls.Add(Label)
        Next
    End Sub

    ''' <summary>
    ''' Shows the manual entry tab. The grower, maturity area and bin number boxes are cleared and
    ''' every combo is reset to its first item, so each manual bin starts from defaults.
    ''' </summary>
    Private Sub pvteOpenTab4()
        Cursor.Current = Cursors.WaitCursor
        Call pvteUnSetupScanner()
        Me.Text = "Manual Bin"
        Call pvteCreateTab4Labels()

        Me.txtScreen4ReceiptNo.Text = ReceiptNo
        Me.txtScreen4BinsScanned.Text = BinsScanned
        Me.txtScreen4NoOfBins.Text = NoOfBins
        Me.txtScreen4PickCo.Text = PickCo
        Me.txtScreen4TruckCo.Text = TruckCo
        Me.txtScreen4Grower.Text = ""
        Me.txtScreen4MaurityArea.Text = ""
        Me.txtScreen4BinNo.Text = ""
        Me.cmbScreen4BinType.SelectedIndex = 0
        Me.cmbScreen4GrowMethod.SelectedIndex = 0
        Me.cmbScreen4Variety.SelectedIndex = 0
        ' Converting the received date through ToShortDateString drops its time. For example,
        ' received on the 10th at 14:00 becomes the 10th at 00:00: a picked value of the 9th at
        ' 00:00 enables forward, while a picked value of the 10th at 09:00 does not.
        If CDate(mdteRecieved.ToShortDateString) >= mdtePicked Then
            btnScreen4DateFoward.Enabled = True
        Else
            btnScreen4DateFoward.Enabled = False
        End If

        ' Save is disabled once scanned reaches the expected count. At 10 of 10 it is
        ' disabled.
        If mnBinsScanned >= NoOfBins Then
            btnManualBinSave.Enabled = False
        Else
            btnManualBinSave.Enabled = True
        End If

        ' Tab index 3 is the manual entry page.
        Me.tabBinReciepts.SelectedIndex = 3
        Cursor.Current = Cursors.Default
    End Sub
    ''' <summary>
    ''' Thirteen once-only labels on tab page 3. Pick, Scan, Of and Truck are placed in the
    ''' right-hand column.
    ''' </summary>
    Private Sub pvteCreateTab4Labels()
        Static bTab4LabelsCreated As Boolean
        If bTab4LabelsCreated Then Exit Sub
        bTab4LabelsCreated = True
        Dim locLabelPoint As New Point
        Dim sizeLabel As New Size
        Dim szText As String
        For i As Short = 1 To 13 'Create the 'Tab4' Labels
            Dim Label As New Label
            Select Case i
                Case 1
                    locLabelPoint.X = 8
                    locLabelPoint.Y = 10
                    sizeLabel.Width = 56
                    sizeLabel.Height = 16
                    szText = "Receipt #:"
                Case 2
                    locLabelPoint.X = 8
                    locLabelPoint.Y = 34
                    sizeLabel.Width = 56
                    sizeLabel.Height = 16
                    szText = "Received:"
                Case 3
                    locLabelPoint.X = 8
                    locLabelPoint.Y = 60
                    sizeLabel.Width = 32
                    sizeLabel.Height = 16
                    szText = "Pick:"
                Case 4
                    locLabelPoint.X = 8
                    locLabelPoint.Y = 81
                    sizeLabel.Width = 88
                    sizeLabel.Height = 16
                    szText = "Grower:"
                Case 5
                    locLabelPoint.X = 8
                    locLabelPoint.Y = 103
                    sizeLabel.Width = 88
                    sizeLabel.Height = 16
                    szText = "Maturity Area:"
                Case 6
                    locLabelPoint.X = 8
                    locLabelPoint.Y = 125
                    sizeLabel.Width = 88
                    sizeLabel.Height = 16
                    szText = "Variety:"
                Case 7
                    locLabelPoint.X = 8
                    locLabelPoint.Y = 149
                    sizeLabel.Width = 88
                    sizeLabel.Height = 16
                    szText = "Grow Method:"
                Case 8
                    locLabelPoint.X = 8
                    locLabelPoint.Y = 174
                    sizeLabel.Width = 88
                    sizeLabel.Height = 16
                    szText = "Bin Number:"
                Case 9
                    locLabelPoint.X = 8
                    locLabelPoint.Y = 196
                    sizeLabel.Width = 88
                    sizeLabel.Height = 16
                    szText = "Picked:"
                Case 10
                    locLabelPoint.X = 8
                    locLabelPoint.Y = 218
                    sizeLabel.Width = 88
                    sizeLabel.Height = 16
                    szText = "Bin Type:"
                Case 11
                    locLabelPoint.X = 176
                    locLabelPoint.Y = 8
                    sizeLabel.Width = 36
                    sizeLabel.Height = 16
                    szText = "Scan:"
                Case 12
                    locLabelPoint.X = 176
                    locLabelPoint.Y = 34
                    sizeLabel.Width = 36
                    sizeLabel.Height = 16
                    szText = "Of:"
                Case 13
                    locLabelPoint.X = 124
                    locLabelPoint.Y = 60
                    sizeLabel.Width = 36
                    sizeLabel.Height = 16
                    szText = "Truck:"
            End Select
            Label.Location = locLabelPoint
            Label.Size = sizeLabel
            Label.Text = szText
            Me.tabBinReciepts.TabPages.Item(3).Controls.Add(Label)
        Next
    End Sub

    ''' <summary>
    ''' Shows the summary tab. It fetches the receipt's bin summary from gwebKiwi into a new
    ''' DataSet, formats the grid and binds it. On failure the message is shown and the grid is left
    ''' with its styles cleared.
    ''' </summary>
    Private Sub pvteOpenTab5()
        Dim oDS As New DataSet
        Cursor.Current = Cursors.WaitCursor
        Call pvteUnSetupScanner()
        Me.grdSummary.TableStyles.Clear()
        ' Print is enabled here and disabled again by pvteOpenTab6, so it tracks which of the two
        ' grid tabs was opened last.
        Me.btnScreen6Print.Enabled = True
        Me.Text = "Bin Summary"
        Me.txtScreen5ReceiptNo.Text = ReceiptNo
        Me.txtScreen5BinsScanned.Text = BinsScanned
        Me.txtScreen5NoOfBins.Text = NoOfBins
        Me.TxtScreen5PickCo.Text = PickCo
        Me.txtScreen5TruckCo.Text = TruckCo

        Dim szErrorMessage As String
        ' The call reports failure through its return value and szErrorMessage. On success, the
        ' table named "BinSummary" is the one that is formatted and bound.
        If gwebKiwi.GetBinSummary(gszUserName, gszDatabaseConnection, oDS, ReceiptNo.ToString, szErrorMessage) Then
            Call pvteFormatGrid(oDS.Tables("BinSummary"), grdSummary)
            grdSummary.DataSource = oDS.Tables("BinSummary")
        Else
            mbFormIsLoading = True
            MsgBox(szErrorMessage, MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "KiwiPlus Error")
            mbFormIsLoading = False
        End If

        ' Manual and scan are disabled only when mnBinsScanned equals NoOfBins exactly; for
        ' example, 10 of 10 disables them and 9 of 10 leaves them on.
        If mnBinsScanned = NoOfBins Then
            Me.btnScreen5Manual.Enabled = False
            Me.btnScreen5ScanBins.Enabled = False
        Else
            Me.btnScreen5Manual.Enabled = True
            Me.btnScreen5ScanBins.Enabled = True
        End If

        Cursor.Current = Cursors.Default
        Me.tabBinReciepts.SelectedIndex = 4
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Shows the bin list tab. It has the same flow as pvteOpenTab5, but binds grdBinList to the
    ''' "BinList" table and ties the delete button to whether any rows came back.
    ''' </summary>
    Private Sub pvteOpenTab6()
        Dim oDS As New DataSet
        Cursor.Current = Cursors.WaitCursor
        Call pvteUnSetupScanner()
        Me.grdBinList.TableStyles.Clear()
        Me.btnScreen6Print.Enabled = False
        Me.Text = "Bin List"
        Me.txtScreen6ReceiptNo.Text = ReceiptNo
        Me.txtScreen6BinsScanned.Text = BinsScanned
        Me.txtScreen6NoOfBins.Text = NoOfBins
        Me.txtScreen6PickCo.Text = PickCo
        Me.txtScreen6TruckCo.Text = TruckCo

        Dim szErrorMessage As String
        ' The bin list is always requested for the eMelnotia site.
        If gwebKiwi.GetBinList(gszUserName, gszDatabaseConnection, oDS, ReceiptNo.ToString, eSite.eMelnotia, szErrorMessage) Then
            Call pvteFormatGrid(oDS.Tables("BinList"), grdBinList)
            grdBinList.DataSource = oDS.Tables("BinList")
            ' Delete is only offered when the list has at least one row, so pvteDeleteBin is never
            ' reached from an empty list; if the service call fails, the button keeps its previous
            ' state.
            Me.btnScreen6Delete.Enabled = IIf(oDS.Tables("BinList").Rows.Count > 0, True, False)
        Else
            mbFormIsLoading = True
            MsgBox(szErrorMessage, MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "KiwiPlus Error")
            mbFormIsLoading = False
        End If
        ' Uses the same exact-equality rule as the summary tab for the manual and scan buttons.
        If mnBinsScanned = NoOfBins Then
            Me.btnScreen6Manual.Enabled = False
            Me.btnScreen6ScanBins.Enabled = False
        Else
            Me.btnScreen6Manual.Enabled = True
            Me.btnScreen6ScanBins.Enabled = True
        End If

        Cursor.Current = Cursors.Default

        Me.tabBinReciepts.SelectedIndex = 5
    End Sub

    ''' <summary>
    ''' Switches to receipt out. ReceiptType is set and both bin counts are zeroed before the
    ''' scanner is set up. The scan box starts disabled and read-only, focus goes to the receiving
    ''' site and btnScreen7Scan is left enabled.
    ''' </summary>
    Private Sub pvteOpenTab7()
        Cursor.Current = Cursors.WaitCursor
        Me.Text = "Receipt Out"
        ReceiptType = eReceiptType.eReceiptOut
        BinsScanned = 0
        NoOfBins = 0
        Call pvteSetupScanner()

        Me.txtScreen7ScanBin.Enabled = False
        Me.txtScreen7ScanBin.ReadOnly = True
        Me.btnScreen7Scan.Enabled = True
        Me.txtScreen7ReceivingSite.Focus()
        Me.tabBinReciepts.SelectedIndex = 6
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Counts one more bin for maturity area Value. A matching entry's Count is incremented;
    ''' otherwise a new entry with Count 1 is added. For example, with A at 3 and
    ''' CurrentMaturityAreaCount 3, a scan for A gives 4 and 4, while a scan for new area C adds C
    ''' at 1 and sets the current count to 1.
    ''' </summary>
    Private Sub MaturityAreaCount(ByVal Value As String)
        Dim bFound As Boolean
        Dim colMtyCount As MaturityAreaCount
        colMtyCount = New MaturityAreaCount
        bFound = False
        ' An empty collection is handled the same way as an area that is not found: one new entry
        ' with Count 1.
        If mcolMaturityAreas.Count = 0 Then
            colMtyCount.Count = 1
            colMtyCount.Description = Value
            mcolMaturityAreas.Add(colMtyCount)
            CurrentMaturityAreaCount = 1
        Else
            Dim enumCount As System.Collections.IEnumerator
            enumCount = mcolMaturityAreas.GetEnumerator
            Do While enumCount.MoveNext
                colMtyCount = enumCount.Current
                If colMtyCount.Description = Value Then
                    colMtyCount.Count += 1
                    ' CurrentMaturityAreaCount is incremented rather than copied from the entry,
                    ' so it only matches the entry when it was loaded for this area beforehand, as
                    ' btnScan_Click does through pvteGetMaturityAreaCount.
                    CurrentMaturityAreaCount += 1
                    bFound = True
                    Exit Do
                End If
            Loop

            ' No entry had this Description, so a new one is created rather than reusing the last
            ' enumerated item.
            If bFound = False Then
                colMtyCount = New MaturityAreaCount
                colMtyCount.Count = 1
                colMtyCount.Description = Value
                mcolMaturityAreas.Add(colMtyCount)
                CurrentMaturityAreaCount = 1
            End If
        End If
    End Sub
End Class

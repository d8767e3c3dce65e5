' Records pallet temperature samples for a chosen precooler room on a handheld scanner form, in
' two phases chosen by whether the room already has a start time. OpenForm hooks the scanners,
' builds two untyped pallet tables inside mdst and fills cmbRoom from the service. btnNext1 then
' takes one of two paths: it either marks the room started and opens the start tab, or it loads
' the room's pallets into FinishPallets and opens the finish tab. Scans and typed pallet numbers
' feed ProcessPalletEnquiry or DoFinish, which add or look up rows, and the Add buttons write
' temperatures into those rows and advance progress bars. The send buttons post mdst through
' gwebKiwi, and CloseForm must run to detach the scan handlers.
Imports Intermec.DataCollection
Imports IxnoLor.localhost1
Imports System.Data
Imports System.Runtime.InteropServices
Imports OpenNETCF.Windows.Forms


Public Class PrecoolTempRecord
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holds the last scan or typed pallet number. pvteProcessScan sets it before marshalling to
    ''' pvteUpdateUi, which may trim it to eight characters, and ProcessPalletEnquiry reads it.
    ''' </summary>
    Private mszScan As String = String.Empty
    ''' <summary>
    ''' Holds the PreCoolers table only while OpenForm fills cmbRoom, and afterwards the
    ''' StartPallets and FinishPallets tables; this set is what the send buttons pass to the
    ''' service.
    ''' </summary>
    Private mdst As New DataSet("Data")
    ''' <summary>
    ''' Marks a room as not yet started when its DateTimeStarted text equals this value; sending
    ''' finish samples writes it back. The comparisons are plain string equality, so a start time
    ''' formatted any other way counts as started.
    ''' </summary>
    Private Const UNSTARTED As String = "2099-01-01 12:00:00"
    ''' <summary>
    ''' Gets one row per pallet enquired during the start phase, added by ProcessPalletEnquiry
    ''' before any temperature is typed.
    ''' </summary>
    Private mdatStartPallets As New DataTable("StartPallets")
    ''' <summary>
    ''' Defines the columns for finish-phase rows, which the loop in btnNext1 reads after
    ''' GetPalletsForStartedPreCooler.
    ''' </summary>
    Private mdatFinishPallets As New DataTable("FinishPallets")
    ''' <summary>
    ''' Is set to Now on each btnNext1 click; it becomes SampleStartDateTime on new start rows and
    ''' is sent along with the finish temperatures.
    ''' </summary>
    Private mdatSampleDate As New DateTime

    ''' <summary>
    ''' Maps the position radio buttons to a code. Select Case True takes the first checked button
    ''' in the order shown, and when none of the three is checked (for example radNone, which is set
    ''' whenever tab 1 opens) the result is "N".
    ''' </summary>
    Private ReadOnly Property Position() As String
        Get
            Select Case True
                Case radFront.Checked
                    Position = "F"
                Case radMiddle.Checked
                    Position = "M"
                Case radBack.Checked
                    Position = "B"
                Case Else
                    Position = "N"
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Used by the caller in place of Show. The scanners are hooked first, so every failure path
    ''' must unhook them, which both the service-error branch and the Catch do.
    ''' </summary>
    Public Sub OpenForm()
        Dim szErrorMessage As String = String.Empty
        Cursor.Current = Cursors.WaitCursor

        Try
            Call SetupScanner()

            ' Every column is added by name only, so each defaults to String; numbers written
            ' later, such as -1 or a pressure Decimal, are stored as their text.
            mdatStartPallets.Columns.Add("PreCooler")
            mdatStartPallets.Columns.Add("Pallet")
            mdatStartPallets.Columns.Add("Row")
            mdatStartPallets.Columns.Add("Col")
            mdatStartPallets.Columns.Add("Hei")
            mdatStartPallets.Columns.Add("IsoDate")
            mdatStartPallets.Columns.Add("PackType")
            mdatStartPallets.Columns.Add("Size")
            mdatStartPallets.Columns.Add("Variety")
            mdatStartPallets.Columns.Add("Maturity")
            mdatStartPallets.Columns.Add("Holds")
            mdatStartPallets.Columns.Add("UserName")
            mdatStartPallets.Columns.Add("Device")
            mdatStartPallets.Columns.Add("StartTemperature")
            mdatStartPallets.Columns.Add("FinishTemperatureOuter")
            mdatStartPallets.Columns.Add("FinishTemperatureInner")
            mdatStartPallets.Columns.Add("SampleStartDateTime")
            mdatStartPallets.Columns.Add("SampleFinishDateTime")
            mdatStartPallets.Columns.Add("Position")

            mdatFinishPallets.Columns.Add("PreCoolTemperatureID")
            mdatFinishPallets.Columns.Add("Pallet")
            mdatFinishPallets.Columns.Add("StartTemperature")
            mdatFinishPallets.Columns.Add("FinishTemperatureOuter")
            mdatFinishPallets.Columns.Add("FinishTemperatureInner")
            mdatFinishPallets.Columns.Add("Position")
            mdatFinishPallets.Columns.Add("PressureReading")

            ' The loop below reads Name, ExpectedQuantity, UserName, DateTimeStarted, PalletCount
            ' and PressureReading from the PreCoolers table this call puts into mdst.
            If gwebKiwi.GetRFIDPreCoolers(mdst, szErrorMessage) = False Then
                MsgBox(szErrorMessage)
                Call UnSetupScanner()
                Exit Sub
            End If

            Dim drwInstance As DataRow
            Dim oItem As ComboBoxItem

            ' The placeholder at index 0 carries UNSTARTED, so the index-0 guards in btnNext1,
            ' cmbRoom_SelectedIndexChanged and btnResetRoom can reject it by position.
            oItem = New ComboBoxItem
            oItem.Name = "< Select >"
            oItem.UserName = ""
            oItem.DateTimeStarted = UNSTARTED
            oItem.ExpectedQuantity = 0
            cmbRoom.Items.Add(oItem)
            For Each drwInstance In mdst.Tables("PreCoolers").Rows
                oItem = New ComboBoxItem
                oItem.Name = drwInstance("Name")
                oItem.ExpectedQuantity = drwInstance("ExpectedQuantity")
                oItem.UserName = drwInstance("UserName")
                ' Kept as text, so later checks against UNSTARTED and the CDate re-parse in
                ' btnNext1 both work from this string.
                oItem.DateTimeStarted = drwInstance("DateTimeStarted").ToString()
                oItem.PalletCount = drwInstance("PalletCount")
                oItem.PressureReading = drwInstance("PressureReading")
                cmbRoom.Items.Add(oItem)
            Next

            cmbRoom.SelectedIndex = 0
            ' Removed before the pallet tables are added, so mdst carries no room list when it is
            ' later sent.
            mdst.Tables.Remove("PreCoolers")
            Me.Show()

            mdst.Tables.Add(mdatStartPallets)
            mdst.Tables.Add(mdatFinishPallets)

            ' The close buttons on the second and third tabs stay visible only when this setting
            ' flag is true.
            If gobjSetting.IsMelnoTiaMarshallRoad Then
            Else
                btnClose2.Visible = False
                btnClose3.Visible = False
            End If


        Catch ex As Exception
            Call UnSetupScanner()
            MsgBox("OpenForm :" + ex.Message)
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Unhooks the scan handlers before closing. btnClose2 and btnClose3 only Hide the form, which
    ''' leaves the handlers attached, but pvteProcessScan ignores scans while the form is not
    ''' visible.
    ''' </summary>
    Private Sub CloseForm()
        Call UnSetupScanner()
        Me.Close()
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Call CloseForm()
    End Sub
#Region "Scanner"
    ''' <summary>
    ''' Both scanners share one handler; each scanner is optional and is skipped when Nothing.
    ''' </summary>
    Private Sub SetupScanner()
        If gobjScanner1 IsNot Nothing Then
            AddHandler gobjScanner1.OnScan, AddressOf pvteProcessScan
        End If
        If gobjScanner2 IsNot Nothing Then
            AddHandler gobjScanner2.OnScan, AddressOf pvteProcessScan
        End If

    End Sub
    Private Sub UnSetupScanner()
        If gobjScanner1 IsNot Nothing Then
            RemoveHandler gobjScanner1.OnScan, AddressOf pvteProcessScan
        End If
        If gobjScanner2 IsNot Nothing Then
            RemoveHandler gobjScanner2.OnScan, AddressOf pvteProcessScan
        End If
    End Sub
    ''' <summary>
    ''' Scanner events may arrive off the UI thread, so the scan is parked in mszScan and Invoke
    ''' runs pvteUpdateUi on the form's thread. Scans arriving while the form is hidden are dropped.
    ''' </summary>
    Private Sub pvteProcessScan(ByVal szScan As String)
        If Me.Visible Then
            mszScan = szScan
            Me.Invoke(New EventHandler(AddressOf pvteUpdateUi))
        End If
    End Sub
    Private Sub pvteUpdateUi(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim szErrorMessage As String

        ' An 8-character pallet is accepted as it is. A 20-character barcode is cut to its
        ' characters 13 through 20 (Mid is 1-based), which are its last eight. Any other length is
        ' rejected.
        If mszScan.Length <> 8 Then
            If mszScan.Length = 20 Then
                mszScan = Mid(mszScan, 13, 8)
            Else
                MsgBox("Please scan a valid Pallet")
                Exit Sub
            End If
        End If

        ' The phase follows the selected room, not the visible tab: an unstarted room (including
        ' the placeholder) routes the scan to the start fields, and any other room routes it to
        ' the finish fields.
        Select Case True
            Case CType(cmbRoom.SelectedItem, ComboBoxItem).DateTimeStarted = UNSTARTED
                txtStartPallet.Text = mszScan
                If DoStart(szErrorMessage) = False Then
                    MsgBox(szErrorMessage)
                End If
            Case Else
                txtFinishPallet.Text = mszScan
                If DoFinish(szErrorMessage) = False Then
                    MsgBox(szErrorMessage)
                End If
        End Select
    End Sub

#End Region

    ''' <summary>
    ''' Looks up the scanned pallet and moves focus to the start temperature. An exception falls
    ''' through the Catch, so the Function returns its default False with the message set.
    ''' </summary>
    Private Function DoStart(ByRef szErrorMessage As String) As Boolean

        Dim ItemValue As String = String.Empty

        Try
            Cursor.Current = Cursors.WaitCursor

            If ProcessPalletEnquiry(szErrorMessage) = False Then
                Return False
            End If

            txtStartTemp.Focus()
            txtStartTemp.SelectAll()
            Return True
        Catch ex As Exception
            szErrorMessage = "DoStart :" + ex.Message
        Finally
            Cursor.Current = Cursors.Default
        End Try

    End Function

    ''' <summary>
    ''' Handles the finish-phase lookup by copying the pallet's stored outer and inner temperatures
    ''' into the text boxes, so a repeat scan shows what was entered. When the pallet is not in
    ''' FinishPallets the message is shown here and True is returned, so the caller shows no second
    ''' box; only an exception yields False.
    ''' </summary>
    Private Function DoFinish(ByRef szErrorMessage As String) As Boolean
        Dim blnIsFirstEntry As Boolean = False
        Try

            For Each drwInstance As DataRow In mdst.Tables("FinishPallets").Select("Pallet ='" + txtFinishPallet.Text + "'")
                blnIsFirstEntry = True
                txtFinishTempOuter.Text = drwInstance("FinishTemperatureOuter")
                txtFinishTempInner.Text = drwInstance("FinishTemperatureInner")
            Next

            If blnIsFirstEntry Then
                txtFinishTempOuter.Focus()
                txtFinishTempOuter.SelectAll()
            Else
                MsgBox("Pallet " + txtFinishPallet.Text + " is not a part of the group of pallets for this Sample.")
                txtFinishPallet.Focus()
                txtFinishPallet.SelectAll()
                Return True
            End If
            Return True
        Catch ex As Exception
            szErrorMessage = "DoFinish :" + ex.Message
        End Try
    End Function

    ''' <summary>
    ''' Validates the room, quantity and pressure, then branches on whether the room has started.
    ''' For an unstarted room it records the expected quantity, user and start time with the service
    ''' and opens tab 1. For a started room it requires a nonzero pressure, loads the room's pallets
    ''' and opens tab 2.
    ''' </summary>
    Private Sub btnNext1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNext1.Click

        Dim ItemValue As String = String.Empty
        Dim intQuantity As Integer = 0
        Dim szUserName As String = ""
        Dim datDateTimeStarted As DateTime = UNSTARTED
        Dim intTabPage As Integer = 0
        Dim decDecimal As Decimal = 0

        ' Taken before validation, so even a rejected click moves the sample time.
        mdatSampleDate = Now
        '
        ' Validate fields
        '
        If txtExpectedQuantity.Text.Length = 0 Then
            MsgBox("Please enter an Expected quantity")
            txtExpectedQuantity.Focus()
            Exit Sub
        End If

        If IsNumeric(txtExpectedQuantity.Text) = False Then
            MsgBox("Please enter a valid Expected Quantity")
            txtExpectedQuantity.Focus()
            txtExpectedQuantity.SelectAll()
            Exit Sub
        End If

        ' Pressure is optional at this point; an empty box leaves decDecimal at 0, which the
        ' started branch below rejects.
        If txtPressureReading.Text.Length > 0 Then
            If IsNumeric(txtPressureReading.Text) Then
                decDecimal = txtPressureReading.Text
            Else
                MsgBox("Please enter a valid Pressure Reading")
                txtPressureReading.Focus()
                txtPressureReading.SelectAll()
                Exit Sub
            End If
        End If


        If cmbRoom.SelectedIndex = 0 Then
            MsgBox("Please select a PreCooler")
            cmbRoom.Focus()
            Exit Sub
        End If

        If CType(cmbRoom.SelectedItem, ComboBoxItem).DateTimeStarted = UNSTARTED Then
            ' The quantity text is converted implicitly to Integer for the service call and for
            ' the progress maximum, which the start bar fills as pallets get their first
            ' temperature.
            intQuantity = txtExpectedQuantity.Text
            szUserName = gszUserName
            datDateTimeStarted = mdatSampleDate
            prgStart.Minimum = 0
            prgStart.Maximum = txtExpectedQuantity.Text
            prgStart.Value = 0
            intTabPage = 1

            '
            ' Update PreCooler
            '
            If (gwebKiwi.UpdateRFIDPrecooler(cmbRoom.Text, _
                                       intQuantity, _
                                       szUserName, _
                                       datDateTimeStarted, _
                                       Format(CDate(datDateTimeStarted.ToString), "yyyy-MM-dd HH:mm:ss"), _
                                       decDecimal, _
                                       ItemValue) = False) Then
                MsgBox(ItemValue)
                Exit Sub
            End If

        Else
            ' Load Finish tab
            If decDecimal = 0 Then
                MsgBox("Please enter a valid Pressure Reading")
                txtPressureReading.Focus()
                txtPressureReading.SelectAll()
                Exit Sub
            End If

            prgFinish.Minimum = 0
            prgFinish.Maximum = txtExpectedQuantity.Text
            prgFinish.Value = 0

            ' The room's stored start time is re-parsed from the combo item's text and
            ' reformatted, so the service receives the same yyyy-MM-dd HH:mm:ss form used when the
            ' room was started.
            If gwebKiwi.GetPalletsForStartedPreCooler(mdst, _
                                         cmbRoom.Text, _
                                         Format(CDate(CType(cmbRoom.SelectedItem, ComboBoxItem).DateTimeStarted), "yyyy-MM-dd HH:mm:ss"), _
                                         ItemValue) = False Then
                MsgBox(ItemValue)

                ' Only this exact message triggers a reset, which writes the room back to
                ' UNSTARTED with zero quantity and pressure and then closes the form. Any other
                ' failure leaves the user on tab 0.
                If ItemValue = "No Temperature Samples have been entered for this PreCooler at this Date/Time." Then
                    ItemValue = ItemValue + ""
                    If gwebKiwi.UpdateRFIDPrecooler(cmbRoom.Text, _
                                               0, _
                                               "", _
                                               UNSTARTED, _
                                               UNSTARTED.ToString, _
                                               0, _
                                               ItemValue) = False Then
                        MsgBox(ItemValue)
                        Exit Sub
                    Else
                        MsgBox("Room " + cmbRoom.Text + " has been reset.")
                        Call CloseForm()
                    End If
                End If


                Exit Sub
            End If

            '
            ' Set PressureReading fields in table to same value 
            '
            For Each drwInstance As DataRow In mdst.Tables("FinishPallets").Rows
                drwInstance("PressureReading") = decDecimal
            Next
            grdFinish.DataSource = mdst.Tables("FinishPallets")
            intTabPage = 2
        End If


        ' Switching tabs raises TabControl1_SelectedIndexChanged, which retitles the form and, for
        ' tab 1, resets the position to none.
        TabControl1.SelectedIndex = intTabPage
    End Sub

    Private Sub btnBack2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        TabControl1.SelectedIndex = 0
    End Sub

    Private Sub btnBack3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        TabControl1.SelectedIndex = 0
    End Sub

    Private Sub btnClose2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose2.Click
        Me.Hide()
    End Sub

    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
        Select Case TabControl1.SelectedIndex
            Case 0
                Me.Text = "Select PreCooler"
            Case 1
                Me.Text = "Start Sample(s)"
                ' Clearing the position on entering the start tab makes Position report "N" until
                ' a radio button is chosen.
                radNone.Checked = True
            Case 2
                Me.Text = "Finish Sample(s)"
        End Select

    End Sub

    ''' <summary>
    ''' Shows the chosen room's state from its combo item. An ExpectedQuantity of 0 means there are
    ''' no start samples; otherwise the quantity, and any positive stored pressure, are preloaded
    ''' for btnNext1.
    ''' </summary>
    Private Sub cmbRoom_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbRoom.SelectedIndexChanged
        Dim szComment As String = String.Empty

        If cmbRoom.SelectedIndex = 0 Then
            Exit Sub
        End If

        Select Case CType(cmbRoom.SelectedItem, ComboBoxItem).ExpectedQuantity
            Case 0
                szComment = "PreCooler has not been sampled"
                txtExpectedQuantity.Text = ""
            Case Else
                szComment = "PreCooler has Start samples which were recorded by " + CType(cmbRoom.SelectedItem, ComboBoxItem).UserName + " On " + CType(cmbRoom.SelectedItem, ComboBoxItem).DateTimeStarted + " with a Current/Expected Quantity of " + CType(cmbRoom.SelectedItem, ComboBoxItem).PalletCount.ToString + "/" + CType(cmbRoom.SelectedItem, ComboBoxItem).ExpectedQuantity.ToString + "."
                txtExpectedQuantity.Text = CType(cmbRoom.SelectedItem, ComboBoxItem).ExpectedQuantity.ToString
                If CType(cmbRoom.SelectedItem, ComboBoxItem).PressureReading > 0 Then
                    txtPressureReading.Text = CType(cmbRoom.SelectedItem, ComboBoxItem).PressureReading.ToString
                End If
        End Select

        txtComment.Text = szComment
    End Sub

    ''' <summary>
    ''' Fetches location and product details for mszScan, shows them, and ensures mdatStartPallets
    ''' has one row per pallet. When there is no connection, a fixed string of ten "?" fields is
    ''' split instead, so the indexing still works and the labels show "?". A pallet already present
    ''' only reloads its saved start temperature and gets no new row.
    ''' </summary>
    Private Function ProcessPalletEnquiry(ByRef szErrorMessage As String) As Boolean
        Dim drwInstance As DataRow
        Dim strPalletInfo As String
        Dim listStringData() As String
        Dim newDR As DataRow
        Dim blnIsADuplicate As Boolean = False

        Try
            Cursor.Current = Cursors.WaitCursor
            strPalletInfo = String.Empty
            lblIsoDate.Text = ""
            lblPackType.Text = ""
            lblSize.Text = ""
            lblVariety.Text = ""
            txtStartTemp.Text = ""
            lblMaturity.Text = ""


            If gobjRFConnection.IsConnected Then
                If gwebKiwi.GetPalletLocation(mszScan, strPalletInfo, gszUserName, gszDatabaseConnection, szErrorMessage) = False Then
                    Return False
                End If
            Else
                strPalletInfo = "?,?,?,?,?,?,?,?,?,?"
            End If


            ' Reads the comma-separated fields by index: 0 Row, 1 Col, 2 Hei, 3 IsoDate, 4
            ' PackType, 5 Size, 6 Variety, 7 Holds, 8 Maturity. A reply with fewer than nine
            ' fields throws here, and the Catch returns False.
            listStringData = Split(strPalletInfo, ",")

            lblIsoDate.Text = listStringData(3)
            lblPackType.Text = listStringData(4)
            lblSize.Text = listStringData(5)
            lblVariety.Text = listStringData(6)
            lblMaturity.Text = listStringData(8)

            '
            ' Validate Pallet is not already in database - ie is a Start Sample, if start sample is found - populate with saved data.
            '
            For Each drwInstance In mdatStartPallets.Select("Pallet ='" + mszScan + "'")
                blnIsADuplicate = True
                txtStartTemp.Text = drwInstance("StartTemperature")
            Next

            If blnIsADuplicate Then
                Return True
            End If

            newDR = mdatStartPallets.NewRow()

            newDR("PreCooler") = cmbRoom.Text
            newDR("Pallet") = txtStartPallet.Text
            newDR("Row") = listStringData(0)
            newDR("Col") = listStringData(1)
            newDR("Hei") = listStringData(2)
            newDR("ISODate") = listStringData(3)
            newDR("PackType") = listStringData(4)
            newDR("Size") = listStringData(5)
            newDR("Variety") = listStringData(6)
            ' Spaces are stripped from Maturity in the stored row, while the label above keeps
            ' them.
            newDR("Maturity") = Replace(listStringData(8), " ", "")

            ' Semicolons separate holds inside the single comma-delimited field; they are stored
            ' space-separated.
            newDR("Holds") = Replace(listStringData(7), ";", " ")
            newDR("UserName") = gszUserName
            newDR("Device") = gobjSetting.DeviceIPAddress
            ' A start temperature of -1 marks a row that has no temperature yet. btnStartAdd
            ' compares it against "-1", a string because the column is untyped, so that it counts
            ' each pallet's first submission only once.
            newDR("StartTemperature") = -1
            ' These finish temperatures are fixed values here, and nothing in the start phase
            ' changes them.
            newDR("FinishTemperatureOuter") = -99
            newDR("FinishTemperatureInner") = -99
            newDR("SampleStartDateTime") = Format(mdatSampleDate, "yyyy-MM-dd HH:mm:ss")
            newDR("SampleFinishDateTime") = UNSTARTED
            newDR("Position") = ""

            mdatStartPallets.Rows.Add(newDR)

            Return True

        Catch ex As Exception
            szErrorMessage = "ProcessPalletEnquiry :" + ex.Message
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Function

    ''' <summary>
    ''' Handles typed entry by copying the box into mszScan and calling ProcessPalletEnquiry
    ''' directly. The 8/20-length handling in pvteUpdateUi does not apply here, and focus stays in
    ''' the pallet box.
    ''' </summary>
    Private Sub txtStartPallet_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtStartPallet.KeyDown
        Dim szErrorMessage As String
        If e.KeyCode = Keys.Enter Then
            mszScan = txtStartPallet.Text
            If ProcessPalletEnquiry(szErrorMessage) = False Then
                MsgBox(szErrorMessage)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Validates the pallet and temperature, then writes the temperature and position onto the
    ''' pallet's row. It rebuilds a three-column copy of all start rows for grdStart and advances
    ''' prgStart only on a pallet's first temperature.
    ''' </summary>
    Private Sub btnStartAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStartAdd.Click
        Dim drwInstance As DataRow
        Dim newDataTable As New DataTable("StartPallets")
        Dim newDataRow As DataRow
        Dim newDataRow1 As DataRow
        Dim boolFirstSubmit As Boolean = False

        '
        ' Add rows to new data table
        '
        newDataTable.Columns.Add("Pallet")
        newDataTable.Columns.Add("StartTemperature")
        newDataTable.Columns.Add("Position")

        ' Validate there is a pallet 
        If txtStartPallet.Text.Length = 0 Then
            MsgBox("Please scan/enter a Pallet")
            txtStartPallet.Focus()
            Exit Sub
        End If
        ' Or evaluates both sides, and the pallet must be numeric and exactly eight characters
        ' long; for example, "1234567" is rejected for length.
        If IsNumeric(txtStartPallet.Text) = False Or txtStartPallet.Text.Length <> 8 Then
            MsgBox("Please scan/enter a valid Pallet")
            txtStartPallet.Focus()
            txtStartPallet.SelectAll()
            Exit Sub
        End If
        ' Validate there is a start temperature
        If txtStartTemp.Text.Length = 0 Then
            MsgBox("Please enter a Start Temperature for this Pallet")
            txtStartTemp.Focus()
        Else
            If IsNumeric(txtStartTemp.Text) = False Then
                MsgBox("Please enter a valid Start Temperature for this Pallet")
                txtStartTemp.Focus()
                txtStartTemp.SelectAll()
            Else
                ' If the pallet was never enquired, no row matches, so nothing is updated and the
                ' progress bar does not move, though the grid is still rebuilt.
                For Each drwInstance In mdatStartPallets.Select("Pallet ='" + txtStartPallet.Text + "'")
                    If drwInstance("StartTemperature") = "-1" Then
                        boolFirstSubmit = True
                    End If

                    drwInstance("StartTemperature") = txtStartTemp.Text
                    drwInstance("Position") = Me.Position

                Next

                For Each newDataRow In mdatStartPallets.Rows
                    newDataRow1 = newDataTable.NewRow
                    newDataRow1("Pallet") = newDataRow("Pallet")
                    newDataRow1("StartTemperature") = newDataRow("StartTemperature")
                    newDataRow1("Position") = newDataRow("Position")
                    newDataTable.Rows.Add(newDataRow1)
                Next

                ' The maximum grows by one once it has been reached, so Value never exceeds it:
                ' with Maximum 3 and Value 3, a new first submission makes both 4.
                If boolFirstSubmit Then
                    If prgStart.Value >= prgStart.Maximum Then prgStart.Maximum = prgStart.Maximum + 1
                    prgStart.Value = prgStart.Value + 1
                End If

                grdStart.DataSource = newDataTable
                grdStart.Refresh()

                ' Counts rows, and rows exist from the time a pallet is enquired. Sending is
                ' therefore enabled once the number of enquired pallets equals the expected
                ' quantity exactly, and any mismatch disables it.
                If mdatStartPallets.Rows.Count = CInt(txtExpectedQuantity.Text) Then
                    btnSendStartRecords.Enabled = True
                Else
                    btnSendStartRecords.Enabled = False
                End If

            End If
        End If
    End Sub

    ''' <summary>
    ''' Requires WiFi and a confirmation, then sends mdst with both pallet tables and closes on
    ''' success. This method does not reset the room itself.
    ''' </summary>
    Private Sub btnSendStartRecords_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSendStartRecords.Click
        Dim ItemValue As String = String.Empty

        Try
            Cursor.Current = Cursors.WaitCursor

            If gobjRFConnection.IsConnected = False Then
                MsgBox("This functionality requires an active WiFi connection, please move into coverage range and try again.", MsgBoxStyle.Exclamation, "No Wifi Coverage")
                Exit Sub
            End If

            If MsgBox("Are you sure you have finished this PreCooler and wish to send all Start Samples?", MsgBoxStyle.YesNo, "Send Start Samples") = MsgBoxResult.No Then
                Exit Sub
            End If

            If gwebKiwi.SaveRFIDTemperatureSamples(mdst, gszUserName, gszDatabaseConnection, ItemValue) = False Then
                MsgBox(ItemValue)
                Exit Sub
            End If

            MsgBox("Temperature Samples successfully sent")

            CloseForm()
        Catch ex As Exception
            MsgBox("btnSendStartRecords :" + ex.Message)
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    Private Sub btnSend3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSend3.Click
        Dim ItemValue As String = String.Empty
        Dim allCompletedSuccessfully As Boolean = True
        Try
            Cursor.Current = Cursors.WaitCursor

            If gobjRFConnection.IsConnected = False Then
                MsgBox("This functionality requires an active WiFi connection, please move into coverage range and try again.", MsgBoxStyle.Exclamation, "No Wifi Coverage")
                Exit Sub
            End If
            Dim drwInstance As DataRow

            ' Any row whose outer finish temperature is still empty blocks sending;
            ' AddFinishTemperatureData is what fills that value.
            For Each drwInstance In mdst.Tables("FinishPallets").Select("FinishTemperatureOuter =''")
                allCompletedSuccessfully = False
                Exit For
            Next

            If allCompletedSuccessfully = False Then
                MsgBox("You have Pallet(s) without a Finish Temperature, please enter the missing data before resending.", MsgBoxStyle.Exclamation, "Missing Data")
                Exit Sub
            End If

            If MsgBox("Are you sure you have finished this PreCooler and wish to send all Finish Samples?", MsgBoxStyle.YesNo, "Send Start Samples") = MsgBoxResult.No Then
                Exit Sub
            End If


            ' Sends the finish data together with mdatSampleDate, which btnNext1 set when the
            ' finish tab was opened.
            If gwebKiwi.UpdateRFIDStartTemperatures(mdst, mdatSampleDate, ItemValue) = False Then
                MsgBox(ItemValue)
                Exit Sub
            End If


            ' After the temperatures are saved, the room is cleared to UNSTARTED with zero
            ' quantity and pressure, so it is offered for a new start phase next time.
            If allCompletedSuccessfully = True Then
                If gwebKiwi.UpdateRFIDPrecooler(cmbRoom.Text, _
                                           0, _
                                           "", _
                                           UNSTARTED, _
                                           UNSTARTED.ToString, _
                                           0, _
                                           ItemValue) = False Then
                    MsgBox(ItemValue)
                    Exit Sub
                Else
                    MsgBox("Temperature Samples successfully sent")
                End If
            End If

            CloseForm()

        Catch ex As Exception
            MsgBox("btnSend3 :" + ex.Message)
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' Writes the typed outer and inner finish temperatures onto the current pallet's FinishPallets
    ''' row. An outer value that was empty before the write marks a first entry, which advances
    ''' prgFinish; a re-entry just overwrites. A pallet not in the table returns False with a
    ''' message. Only the outer value is checked as numeric.
    ''' </summary>
    Private Function AddFinishTemperatureData(ByRef szErrorMessage As String) As Boolean

        Dim blnFound As Boolean = False
        Dim blnIsFirstEntry As Boolean = False
        Dim drwInstance As DataRow

        Try

            If txtFinishTempOuter.Text.Length = 0 Or IsNumeric(txtFinishTempOuter.Text) = False Then
                szErrorMessage = "Please enter a valid Finish Temperature."
                Return False
            End If

            For Each drwInstance In mdst.Tables("FinishPallets").Select("Pallet ='" + txtFinishPallet.Text + "'")
                If Len(drwInstance("FinishTemperatureOuter")) = 0 Then
                    blnIsFirstEntry = True
                End If
                drwInstance("FinishTemperatureOuter") = txtFinishTempOuter.Text

                drwInstance("FinishTemperatureInner") = txtFinishTempInner.Text
                blnFound = True
            Next

            grdFinish.Refresh()


            ' Select Case True tests in order, so a first entry is counted even though blnFound is
            ' also set, and the empty blnFound case accepts a correction silently.
            Select Case True
                Case blnIsFirstEntry
                    prgFinish.Value = prgFinish.Value + 1
                Case blnFound
                Case Else
                    szErrorMessage = "Pallet " + txtFinishPallet.Text + " is not a part of the group of pallets for this Sample."
                    Return False
            End Select

            Return True

        Catch ex As Exception
            szErrorMessage = "AddFinishTemperatureData :" + ex.Message
        End Try
    End Function

    ''' <summary>
    ''' Handles btnAddFinishSample; on failure, focus returns to the pallet box ready for a new
    ''' scan.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddFinishSample.Click
        Dim ItemValue As String = String.Empty

        If AddFinishTemperatureData(ItemValue) = False Then
            MsgBox(ItemValue)
            txtFinishPallet.Focus()
            txtFinishPallet.SelectAll()
        End If


    End Sub
    Private Sub txtFinishPallet_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtFinishPallet.KeyDown
        Dim szErrorMessage As String
        If e.KeyCode = Keys.Enter Then
            mszScan = txtStartPallet.Text
            If DoFinish(szErrorMessage) = False Then
                MsgBox(szErrorMessage)
            End If
        End If
    End Sub


    Private Sub btnClose3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose3.Click
        Me.Hide()
    End Sub


    ''' <summary>
    ''' Pressing Enter in the outer temperature box submits the same way as btnAddFinishSample.
    ''' </summary>
    Private Sub txtFinishTemp_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtFinishTempOuter.KeyDown
        Dim szErrorMessage As String = String.Empty

        If e.KeyCode = Keys.Enter Then
            If AddFinishTemperatureData(szErrorMessage) = False Then
                MsgBox(szErrorMessage)
                txtFinishPallet.Focus()
                txtFinishPallet.SelectAll()
            End If
        End If

    End Sub

    ''' <summary>
    ''' After the service reset succeeds, the combo item is updated in place, so later checks
    ''' against UNSTARTED treat the room as unstarted without reloading the list.
    ''' </summary>
    Private Sub btnResetRoom_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnResetRoom.Click
        Dim szErrorMessage As String = String.Empty

        If cmbRoom.SelectedIndex = 0 Then
            Exit Sub
        End If


        If MsgBox("Are you sur you wish to reset this PreCooler and remove any Temperatures for this sample?", MsgBoxStyle.YesNo, "Reset Precooler") = MsgBoxResult.Yes Then
            If gwebKiwi.ResetPreCooler(cmbRoom.Text, szErrorMessage) = False Then
                MsgBox(szErrorMessage)
            Else
                CType(cmbRoom.SelectedItem, ComboBoxItem).ExpectedQuantity = 0
                CType(cmbRoom.SelectedItem, ComboBoxItem).DateTimeStarted = UNSTARTED
                CType(cmbRoom.SelectedItem, ComboBoxItem).UserName = String.Empty
                txtComment.Text = "PreCooler has not been sampled"
                txtExpectedQuantity.Text = String.Empty
                txtPressureReading.Text = String.Empty
                MsgBox("PreCooler reset.")
            End If
        End If

    End Sub
End Class

' Handles the form's side of location transactions and the grids that query rooms and rows. A
' pipe-delimited confirmation message, left in a form field, is split and shown across the tabs. A
' pick-up parses pallet details and may switch the room combo and reload room data. A put-down may
' reload row data and checks the device clock against server time. The room and row queries call
' the web service, turn its reply into form-level DataTables, add vessel names matched from ORD
' user messages, then apply grid column styles. A 20-character scan in the pallet box is trimmed
' and sent as a location, and is saved on the device when sending does not succeed.
Imports IxnoLor.Common
Imports System.Text.RegularExpressions
Imports System.Xml


Imports Symbol
Imports Symbol.Barcode


Partial Public Class RFIDLocations
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads the shared confirmation message by field position: 0 pallet, 1 room, 2 row, 3 column,
    ''' 4 height, 5 action, 8 error text, 10 elapsed seconds, 11 server time or room, 12 pallet
    ''' details. Fields 0 to 8 are read on every path, so a shorter message throws and goes to the
    ''' outer Catch.
    ''' </summary>
    Private Sub ReceivedConfirmationOfTransactionUpdateUI(ByVal sender As Object, ByVal e As System.EventArgs)


        Dim szActionText As String
        Dim szArray() As String
        Dim szCurrentDateTime As String
        Dim szServerDateTime As String
        Dim szLineOfProduct As String
        Dim szPriority As String = ""
        Dim szAllocated As String
        Dim szQuality As String
        Dim szErrorMessage As String
        Try
            Cursor.Current = Cursors.WaitCursor
            ' The shared field is emptied once it has been split, so later calls start without
            ' this message.
            szArray = Split(mszRecievedConfirmationOfTransactionMessageToDisplay, "|")
            mszRecievedConfirmationOfTransactionMessageToDisplay = ""
            ' The forks flag is reset here and set again only when the action code is "U".
            mbIsThereAPalletOnTheForks = False
            mszTransactionError = ""
            lblPalletInfoL.Text = ""

            ' The first true case wins. Example: a message with empty room and row turns the tabs
            ' red even when field 8 says "Bad Tag". Blue marks a bad tag, and white is the normal
            ' colour.
            Select Case True

                Case szArray(1).Length = 0 And szArray(2).Length = 0
                    '  knock_ui_on_the_head
                    tabMarshalling.BackColor = Color.Red
                    tabLocations.BackColor = Color.Red
                    tabRowQuery.BackColor = Color.Red

                Case szArray(8) = "Bad Tag"
                    tabMarshalling.BackColor = Color.Blue
                    tabLocations.BackColor = Color.Blue
                    tabRowQuery.BackColor = Color.Blue

                Case Else
                    tabMarshalling.BackColor = Color.White
                    tabLocations.BackColor = Color.White
                    tabRowQuery.BackColor = Color.White

            End Select

            szCurrentDateTime = CStr(Now)

            ' Field 5 is a one-letter action code. Any value other than U or D shows "Unknown" and
            ' takes neither branch of the success path below.
            Select Case szArray(5)
                Case "U"
                    szActionText = "Pick Up"
                    mbIsThereAPalletOnTheForks = True
                Case "D"
                    szActionText = "Put Down"
                Case Else
                    szActionText = "Unknown"
            End Select

            txtRoom.Text = szArray(1)
            txtRow.Text = szArray(2)
            txtColumn.Text = szArray(3)
            txtHeight.Text = szArray(4)
            txtPalletNumberL.Text = szArray(0)
            txtEventType.Text = szActionText

            Timer1.Enabled = True


            ' A non-empty field 8 is the error path. The text is kept in mszTransactionError and
            ' no pallet details are parsed.
            If Len(szArray(8)) > 0 Then
                mszTransactionError = szArray(8)
                Select Case szArray(8)

                    ' Setting the pallet box to "Bad Tag" raises its TextChanged handler, but 7
                    ' characters is not the 20 that handler needs. The next full 20-character scan
                    ' is what gets processed.
                    Case "Bad Tag"
                        '****************************************
                        ' February 2009
                        '****************************************
                        TabControl1.SelectedIndex = 0
                        txtPalletNumberL.Text = szArray(8)
                        mbAcceptInputFromUSBScanner = True

                    Case "Unknown Pallet"
                        MsgBox("Pallet has not been entered into Kiwi Plus yet.")

                End Select

                DisplayTransactionConfirmation("An error has occured.", Color.Red)
                szServerDateTime = szArray(11)

            Else

                ' On success, field 10 is shown as the elapsed time in seconds.
                DisplayTransactionConfirmation(szArray(10) & " second(s)", Color.Green)

                Select Case szActionText

                    Case "Pick Up"
                        '  The following code gets the pallet details from the stored proc and 
                        '  extracts those bits that are required (there's a lot to get to).
                        Try
                            ' Field 12 is optional. When it is absent the index throws, and the
                            ' priority becomes "UNKNOWN", which skips all parsing below.
                            szPriority = szArray(12)
                        Catch ex As Exception
                            szPriority = "UNKNOWN"
                        End Try

                        If szPriority <> "UNKNOWN" Then
                            '  The supplied information split into chunks, each bit of which is contained
                            '  between two separators - *, $, &, #. IsAllocated, Quality, Packaging, LOP
                            Try
                                ' Allocated is the first character after the first "*". With no
                                ' "*", Split returns one element, index 1 throws, and the value
                                ' becomes empty.
                                szAllocated = Mid(Split(szPriority, "*")(1), 1, 1)
                            Catch ex As Exception
                                szAllocated = ""
                            End Try
                            Try
                                ' Line of product is the two characters after the first "#", cut
                                ' to one when the second is "$". Example: "#A$3" gives "A", while
                                ' "#AB$" gives "AB".
                                szLineOfProduct = Mid(Split(szPriority, "#")(1), 1, 2)
                                If Mid(szLineOfProduct, 2, 1) = "$" Then
                                    szLineOfProduct = Mid(szLineOfProduct, 1, 1)
                                End If
                            Catch ex As Exception
                                szLineOfProduct = ""
                            End Try
                            Try
                                ' Quality is the first character after the first "$".
                                szQuality = Mid(Split(szPriority, "$")(1), 1, 1)
                            Catch ex As Exception
                                szQuality = ""
                            End Try

                            '  We can now cut the string to just the details that mater - package type, order, weight, line of
                            '  product, quality.
                            szPriority = Replace(szPriority, "#", " ")
                            ' After this line and the one above, "#" and "$" are spaces in the
                            ' displayed text, while "*" is left as it is.
                            szPriority = Replace(szPriority, "$", " ")

                        End If

                        ' When the priority is "UNKNOWN" that word is displayed, and the other
                        ' three values were never assigned, so their labels are cleared.
                        lblPalletInfoL.Text = szPriority
                        lblLOPriority.Text = szLineOfProduct
                        lblQuality.Text = szQuality
                        lblAllocated.Text = szAllocated

                        ' Locations stay disabled from a pick-up until the matching put-down
                        ' enables them again.
                        btnLocations.Enabled = False


                        ' Each ORD message whose Subject equals the 7 characters from position 20
                        ' of the cleaned details appends its vessel name. When several messages
                        ' match, several names are appended.
                        If szPriority.Length > 0 Then
                            If mcolMessages IsNot Nothing Then
                                If mcolMessages.Count > 0 Then
                                    Dim oUserMessage As UserMessage

                                    For Each oUserMessage In mcolMessages
                                        With oUserMessage
                                            If .Type = UserMessage.eMessageType.ORD Then
                                                If .Subject = Mid(szPriority, 20, 7) Then
                                                    szPriority = szPriority & " " & .VesselName
                                                End If
                                            End If

                                        End With

                                    Next
                                End If
                            End If
                        End If

                        '****************************************
                        ' February 2009 change
                        '****************************************
                        If szArray.GetUpperBound(0) >= 12 And TabControl1.SelectedIndex = 1 Then
                            ' Runs only with at least 13 fields and with tab 1 shown. Here field
                            ' 11 is compared as a room name with the selected combo item. If
                            ' nothing is selected, the cast gives Nothing and reading Room throws
                            ' into the outer Catch.
                            If szArray(11) <> "" And szArray(11) <> CType(cmbMarshalLocationType.SelectedItem, RoomItem).Room Then

                                ' We need to indicate the correct room

                                mbComboIsLoading = True
                                Dim iRoomCtr As Integer = 0
                                Dim oRoom As RoomItem

                                ' Linear search in which the counter tracks each item's position.
                                ' When no room matches, the selection is left unchanged.
                                For Each oRoom In cmbMarshalLocationType.Items
                                    If oRoom.Room = szArray(11) Then
                                        cmbMarshalLocationType.SelectedIndex = iRoomCtr
                                        Exit For
                                    End If
                                    iRoomCtr = iRoomCtr + 1
                                Next
                                mbComboIsLoading = False

                                ' Exit Sub inside the Try still runs the Finally, so the cursor is
                                ' restored.
                                If AutomaticRoomPopulating Then
                                    If Not GetRoomQueryDataFromKiwiPlus(szErrorMessage) Then
                                        MsgBox(szErrorMessage)
                                        Exit Sub
                                    End If
                                Else
                                    grdRoomQuery.DataSource = Nothing

                                End If
                            End If

                        End If


                    Case "Put Down"


                        ' On a put-down, field 11 is the server time that is checked further down.
                        szServerDateTime = szArray(11)
                        ' Only with automatic populating on and tab 4 shown. The row query is
                        ' rerun for the row label, and if it returns no rows the form moves to tab
                        ' 1 and loads the room data.
                        If (AutomaticRoomPopulating = True And TabControl1.SelectedIndex = 4) Then
                            ' Fake a GetRowQueryDataFromKiwiPlus request with the current room and row (from the display)
                            If Not GetRowQueryDataFromKiwiPlus(lblRowQryRow.Text, szErrorMessage) Then
                                MsgBox("GetRowQueryDataFromKiwiPlus :" & szErrorMessage)
                                Exit Sub
                            Else
                                ' The cast is valid here because a successful row query has just
                                ' bound mdatRowData to the grid.
                                If CType(grdRowQuery.DataSource, DataTable).Rows.Count = 0 Then
                                    'No rooms in the row get to the room cab off picklist
                                    TabControl1.SelectedIndex = 1

                                    If Not GetRoomQueryDataFromKiwiPlus(szErrorMessage) Then
                                        MsgBox("GetRoomQueryDataFromKiwiPlus :" & szErrorMessage)
                                    End If
                                End If
                            End If
                        End If

                        btnLocations.Enabled = True

                        ' Clock check errors are ignored, and the check also catches its own
                        ' exceptions.
                        Try
                            CheckDeviceTimeAgainstServerTime(szServerDateTime, CStr(Now))
                        Catch ex As Exception
                            ' Don't really care if it errors at the minute, it's an additional check...
                        End Try


                End Select

            End If
        Catch ex As Exception
            ' An error report is emailed first, and the local error handler runs only when that
            ' send returns False.
            If gwebKiwi.EmailErrorToVelleviks(gszUserName, "RFID Locations - ReceivedConfirmationOfTransactionUpdateUI :" & ex.Message, szErrorMessage) = False Then
                ApplicationErrorHandler("RFIDLocations", "ReceivedConfirmationOfTransactionUpdateUI", ex.Message, True)
            End If
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' Parses the server time with the device culture and compares it with Now in both directions.
    ''' A gap over 30 seconds is logged and triggers a resync. Example: server 10:00:45 against
    ''' device 10:00:00 is 45 seconds behind and resyncs, while a 20-second gap does nothing.
    ''' Returns True unless a step throws, which leaves the default False.
    ''' </summary>
    Private Function CheckDeviceTimeAgainstServerTime(ByVal szServerTime As String, ByVal szTransactionTime As String) As Boolean
        Try

            Dim datServerTime As DateTime
            Dim spanTimeDifference As TimeSpan
            Dim szMessage As String = ""

            datServerTime = DateTime.Parse(szServerTime)

            Select Case True
                ' Now is read again in each case and in each Subtract, so exact equality is rare.
                ' Small differences fall into the later cases and stay under the 30-second
                ' threshold.
                Case datServerTime = Now

                    ' Same time
                Case datServerTime > Now

                    ' Server time is greater (later than) device time.
                    spanTimeDifference = datServerTime.Subtract(Now)
                    If spanTimeDifference.TotalSeconds > 30 Then
                        szMessage = spanTimeDifference.TotalSeconds.ToString & " seconds behind the RFID Server time, "
                    End If

                Case Else
                    ' Device time is greater (later than) server time.
                    spanTimeDifference = Now.Subtract(datServerTime)
                    If spanTimeDifference.TotalSeconds > 30 Then
                        szMessage = spanTimeDifference.TotalSeconds.ToString & " seconds ahead of the RFID Server time, "
                    End If


            End Select

            If szMessage.Length > 0 Then
                ' Logs the gap before syncing, so the log holds the size of the drift even if the
                ' sync fails.
                WriteToLog("RFIDLocations:DoSyncTime", "The time on this forklift needs to be corrected, it's " & szMessage, False)
                DoSyncTime()
            End If
            CheckDeviceTimeAgainstServerTime = True

        Catch ex As Exception

        End Try


    End Function


    ''' <summary>
    ''' Syncs only when the SyncTimeWithServer setting converts to True and the network is
    ''' connected. It fetches a fresh server time instead of using the time already checked, then
    ''' sets the local clock. Any error, including a setting that cannot convert to Boolean, is only
    ''' logged.
    ''' </summary>
    Private Sub DoSyncTime()

        Dim c As OpenNETCF.WinAPI.Core = New OpenNETCF.WinAPI.Core
        Dim datServerTime As DateTime

        Try
            If CBool(gobjSetting.SyncTimeWithServer) And Atomic.CF.Network.Connected Then

                datServerTime = gwebKiwi.GetServerDateTime()
                OpenNETCF.WinAPI.Core.SetLocalDateTime(datServerTime)

            End If
        Catch ex As Exception
            WriteToLog("RFIDLocations:DoSyncTime", ex.Message, False)

        Finally
            c = Nothing
            datServerTime = Nothing

        End Try

    End Sub


    ''' <summary>
    ''' Returns True only when the whole reply is loaded and bound. A service failure returns False
    ''' with the service's message, and an exception leaves False with the exception text in
    ''' szErrorMessage. If mcolMessages is Nothing, the For Each throws and takes that path.
    ''' </summary>
    Private Function GetRoomQueryDataFromKiwiPlus(ByRef szErrorMessage As String) As Boolean

        Dim szData As String
        Dim szLines() As String
        Dim szFields() As String
        Dim rowNew As DataRow
        Dim iLoop As Integer
        Dim szOrderLookup As String

        '****************************************
        ' February 2009 change
        '****************************************
        ' Try to collect the order from the app's collection of messages, if
        ' they've come down. Else, leave it blank.
        'Searching through the collection, trying to match vessel names to orders....
        Dim oUserMessage As UserMessage
        '****************************************
        '****************************************

        Try
            Cursor.Current = Cursors.WaitCursor
            ' Rows are cleared before the call, so a failed call leaves the room table empty.
            mdatRoomData.Clear()


            ' szData carries the current room into the service call, and the same variable is then
            ' split as the reply.
            szData = GetCurrentRoom

            If gwebKiwi.GetRoomQueryData(gszUserName, gszDatabaseConnection, szData, szErrorMessage) = False Then
                Return False
            End If

            szLines = Split(szData, "|")

            ' The first three "|" segments are skipped as non-data. Each later segment is
            ' comma-separated. Example: "123,A5,8" stores "A5" in column 0, "123" in column 1, and
            ' "8" in column 3.
            For iLoop = 3 To szLines.GetUpperBound(0)
                szFields = Split(szLines(iLoop), ",")

                szOrderLookup = ""


                rowNew = mdatRoomData.NewRow


                rowNew.Item(0) = szFields(1)
                rowNew.Item(1) = szFields(0)

                '****************************************
                ' February 2009 change
                '****************************************
                ' Try to collect the order from the app's collection of messages, if
                ' they've come down. Else, leave it blank.
                'Searching through the collection, trying to match vessel names to orders....
                For Each oUserMessage In mcolMessages
                    With oUserMessage
                        If .Type = UserMessage.eMessageType.ORD Then
                            ' Matches on field 0 of each line. When several ORD messages share a
                            ' Subject, the last one's vessel name is kept.
                            If .Subject = szFields(0) Then
                                szOrderLookup = .VesselName
                            End If
                        End If

                    End With

                Next

                rowNew.Item(2) = szOrderLookup
                '****************************************
                '****************************************
                rowNew.Item(3) = szFields(2)

                mdatRoomData.Rows.Add(rowNew)

            Next

            ' The style added next is mapped to "RoomData", so its widths take effect only when
            ' the bound table has that name.
            grdRoomQuery.DataSource = mdatRoomData

            ApplyRoomQueryColumWidths()


            GetRoomQueryDataFromKiwiPlus = True

        Catch ex As Exception

            szErrorMessage = ex.Message

        Finally
            Cursor.Current = Cursors.Default


        End Try

    End Function

    ''' <summary>
    ''' Unbinds the grid and clears the row table, then asks the service for the given room and row.
    ''' Fields 0 to 3 are copied straight, and a vessel name is added by matching field 3 with ORD
    ''' message subjects. Returns False on service failure or any exception, with the message in
    ''' szErrorMessage.
    ''' </summary>
    Private Function GetRowQueryDataFromKiwiPlus(ByVal szRoomRow As String, ByRef szErrorMessage As String) As Boolean

        Dim szData As String
        Dim szLines() As String
        Dim szFields() As String
        Dim rowNew As DataRow
        Dim iLoop As Integer
        Dim szOrderLookup As String

        '****************************************
        ' February 2009 change
        '****************************************
        ' Try to collect the order from the app's collection of messages, if
        ' they've come down. Else, leave it blank.
        'Searching through the collection, trying to match vessel names to orders....
        Dim oUserMessage As UserMessage
        '****************************************
        '****************************************

        Try
            Cursor.Current = Cursors.WaitCursor


            ' The grid stays unbound if the service call fails or throws, and is rebound only
            ' after every line is added.
            grdRowQuery.DataSource = Nothing

            mdatRowData.Clear()


            szData = szRoomRow

            If gwebKiwi.GetRowQueryData(gszUserName, gszDatabaseConnection, szData, szErrorMessage) = False Then
                Return False
            End If

            szLines = Split(szData, "|")

            ' As with room data, the first three "|" segments are skipped and each line needs at
            ' least four comma fields. A shorter line throws and ends the whole load.
            For iLoop = 3 To szLines.GetUpperBound(0)
                szFields = Split(szLines(iLoop), ",")

                szOrderLookup = ""

                rowNew = mdatRowData.NewRow


                rowNew.Item(0) = szFields(0)
                rowNew.Item(1) = szFields(1)
                rowNew.Item(2) = szFields(2)
                rowNew.Item(3) = szFields(3)

                '****************************************
                ' February 2009 change
                '****************************************
                ' Try to collect the order from the app's collection of messages, if
                ' they've come down. Else, leave it blank.
                For Each oUserMessage In mcolMessages
                    With oUserMessage
                        If .Type = UserMessage.eMessageType.ORD Then
                            If .Subject = szFields(3) Then
                                szOrderLookup = .VesselName
                            End If
                        End If
                    End With
                Next
                '****************************************
                '****************************************

                rowNew.Item(4) = szOrderLookup

                mdatRowData.Rows.Add(rowNew)

            Next

            grdRowQuery.DataSource = mdatRowData

            ApplyRowQueryColumWidths()

            Return True

        Catch ex As Exception

            szErrorMessage = ex.Message

        Finally
            Cursor.Current = Cursors.Default


        End Try

    End Function


    ''' <summary>
    ''' Rebuilds the combo from mcolRooms after a leading "NONE" item and selects index 0.
    ''' mbComboIsLoading is True while the items and selection change.
    ''' </summary>
    Private Sub UpdateRoomCombo()

        Dim oRoom As RoomItem
        Dim oRoomAll As RoomItem = New RoomItem
        Try
            mbComboIsLoading = True
            cmbMarshalLocationType.Items.Clear()

            oRoomAll.Room = "NONE"
            cmbMarshalLocationType.Items.Add(oRoomAll)

            For Each oRoom In mcolRooms
                cmbMarshalLocationType.Items.Add(oRoom)
            Next
            cmbMarshalLocationType.SelectedIndex = 0
            mbComboIsLoading = False


        Catch ex As Exception
            ApplicationErrorHandler("RFIDLocations", "UpdateRoomCombo", ex.Message, True)

        End Try


    End Sub

    ''' <summary>
    ''' Always mirrors the pallet text into the other two tabs' boxes. A scan is processed only
    ''' while scanner input is enabled and the text is exactly 20 characters. Processing writes back
    ''' the 8 characters after position 12, which re-enters this handler with a length of 8 and does
    ''' not loop.
    ''' </summary>
    Private Sub txtPalletNumber_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtPalletNumberL.TextChanged

        Try

            If mbAcceptInputFromUSBScanner = True And Len(txtPalletNumberL.Text) = 20 Then
                mszScan = txtPalletNumberL.Text
                pvteProcessScannerEntry(Nothing, Nothing)
            End If
            txtPalletNumberM.Text = txtPalletNumberL.Text
            txtPalletNumberRQ.Text = txtPalletNumberL.Text
        Catch ex As Exception
            ApplicationErrorHandler("RFIDLocations", "txtPalletNumber_TextChanged", ex.Message, True)
            ' Scanner input is switched off here only when an error is caught.
            mbAcceptInputFromUSBScanner = False

        End Try

    End Sub

    Private Function pvteGetLastTenTransactions(ByRef szErrorMessage As String) As Boolean


        '  aim here is:
        ' populate the mdatLastTransactions with the (at most) ten most
        ' recent transactions for a particular pallet.
        '

        Try

            Cursor.Current = Cursors.WaitCursor

            '   clear that dataset
            mdatLastTransactions.Tables.Clear()

            ' The pallet number comes from the pallet box, and the service fills the dataset
            ' passed to it.
            If gwebKiwi.GetLastTenTransactions(gszUserName, gszDatabaseConnection, txtPalletNumberL.Text, mdatLastTransactions, szErrorMessage) = False Then

                Return False
            End If

            ' With zero rows, the grid is cleared. If the named table is
            ' missing, the error goes to the handler and the function returns False.
            If mdatLastTransactions.Tables.Item("LastTenTransactions").Rows.Count > 0 Then
                datLastTransactions.DataSource = mdatLastTransactions.Tables("LastTenTransactions")
                datLastTransactions.Refresh()
            Else
                datLastTransactions.DataSource = Nothing
            End If

            Return True

        Catch ex As Exception

            ApplicationErrorHandler("RFIDLocations", "pvteGetLastTenTransactions", ex.Message, True)
        Finally
            Cursor.Current = Cursors.Default

        End Try

    End Function
    ''' <summary>
    ''' Builds one table style mapped to "RoomData" with four text columns of 40, 50, 120 and 40
    ''' pixels. Each column's MappingName must match a DataTable column name to show. Existing
    ''' styles are cleared first, so each call leaves exactly one style.
    ''' </summary>
    Private Sub ApplyRoomQueryColumWidths()

        Dim dgtSecond As New DataGridTableStyle
        Dim dtgTextCol As DataGridTextBoxColumn
        Dim iWidth As Integer
        Dim szTableName As String
        Dim szHeader As String

        Dim iColumnCounter As Integer

        szTableName = ""
        szHeader = ""
        iWidth = 0


        Try
            grdRoomQuery.TableStyles.Clear()

            dgtSecond.MappingName = "RoomData"

            For iColumnCounter = 1 To 4
                dtgTextCol = New DataGridTextBoxColumn


                Select Case iColumnCounter

                    Case 1
                        szTableName = "Row"
                        szHeader = "Row"
                        iWidth = 40
                    Case 2

                        szTableName = "Order"
                        szHeader = "Order"
                        iWidth = 50
                    Case 3
                        szTableName = "Vessel"
                        szHeader = "Vessel Name"
                        iWidth = 120
                    Case 4
                        szTableName = "Qty"
                        szHeader = "Qty"
                        iWidth = 40

                End Select

                With dtgTextCol
                    .MappingName = szTableName
                    .HeaderText = szHeader
                    .Width = iWidth
                End With

                dgtSecond.GridColumnStyles.Add(dtgTextCol)

            Next
            grdRoomQuery.TableStyles.Add(dgtSecond)

        Catch ex As Exception
            ApplicationErrorHandler("RFIDLocations", "ApplyRoomQueryColumnWidths", ex.Message, True)

        End Try

    End Sub

    ''' <summary>
    ''' Same pattern as the room grid, with five columns mapped to "RowData": Pos 30, Height 40
    ''' headed "Hei", Pallet 50, Order 50, Vessel 100.
    ''' </summary>
    Private Sub ApplyRowQueryColumWidths()

        Dim dgtSecond As New DataGridTableStyle
        Dim dtgTextCol As DataGridTextBoxColumn
        Dim iWidth As Integer
        Dim szTableName As String
        Dim szHeader As String

        Dim iColumnCounter As Integer

        szTableName = ""
        szHeader = ""
        iWidth = 0


        Try

            grdRowQuery.TableStyles.Clear()

            dgtSecond.MappingName = "RowData"

            For iColumnCounter = 1 To 5
                dtgTextCol = New DataGridTextBoxColumn


                Select Case iColumnCounter

                    Case 1
                        szTableName = "Pos"
                        szHeader = "Pos"
                        iWidth = 30
                    Case 2

                        szTableName = "Height"
                        szHeader = "Hei"
                        iWidth = 40
                    Case 3
                        szTableName = "Pallet"
                        szHeader = "Pallet"
                        iWidth = 50
                    Case 4
                        szTableName = "Order"
                        szHeader = "Order"
                        iWidth = 50
                    Case 5
                        szTableName = "Vessel"
                        szHeader = "Vessel Name"
                        iWidth = 100
                End Select


                With dtgTextCol
                    .MappingName = szTableName
                    .HeaderText = szHeader
                    .Width = iWidth
                End With

                dgtSecond.GridColumnStyles.Add(dtgTextCol)

            Next
            grdRowQuery.TableStyles.Add(dgtSecond)

        Catch ex As Exception
            ApplicationErrorHandler("RFIDLocations", "ApplyRowQueryColumnWidths", ex.Message, True)

        End Try

    End Sub
    ''' <summary>
    ''' Opens the pallet enquiry in the same way as btnPalletEnquiry_Click.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        pvteOpenPalletEnquiry()
    End Sub

    ''' <summary>
    ''' Builds a location from the scan and the current room, row, column and height boxes, then
    ''' tries to send it. When sending is not confirmed, it saves the location on the device as a
    ''' batched transaction.
    ''' </summary>
    Private Sub pvteProcessScannerEntry(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim oLocation As cLocation
        Dim szPallet As String
        Dim szErrorMessage As String
        Dim bOkToDelete As Boolean = False

        Try
            Cursor.Current = Cursors.WaitCursor

            oLocation = New cLocation

            If OnOpenFormCheck(20) = False Then

            End If

            ' Keeps everything from character 13 on. A 20-character scan therefore yields an
            ' 8-character pallet number.
            szPallet = Mid(mszScan, 13)


            txtPalletNumberL.Text = szPallet

            oLocation.PalletNumber = szPallet
            oLocation.LocationRoom = txtRoom.Text
            oLocation.LocationRow = txtRow.Text
            oLocation.LocationColumn = txtColumn.Text
            oLocation.LocationHeight = txtHeight.Text
            oLocation.UserName = gszUserName
            oLocation.Database = gszDatabaseConnection
            oLocation.LocationDateTime = Now

            ' With OrElse, a failed send skips the flag check. Both a failed send and a send that
            ' does not allow deletion fall through to the local save.
            If SendLocation(oLocation, szErrorMessage, bOkToDelete, False) = False OrElse Not bOkToDelete Then
                If pvteLocationTransactionSave(szErrorMessage) = False Then
                    MsgBox("pvteLocationTransactionSave:" & szErrorMessage)
                Else

                    DisplayTransactionConfirmation("Transaction Successfully Batched.", Color.Green)


                End If
            Else
                DisplayTransactionConfirmation("Transaction Successfully Sent.", Color.Green)

            End If
        Catch ex As Exception
            ApplicationErrorHandler("RFIDLocations", "pvteProcessScannerEntry", ex.Message, True)
        Finally
            Cursor.Current = Cursors.Default

        End Try
    End Sub

    ''' <summary>
    ''' Builds the location again from the text boxes, so the pallet number is the one
    ''' pvteProcessScannerEntry just wrote into the pallet box. It saves through gcnn and writes a
    ''' summary line to the log. On failure it reports the error and returns False, so the caller
    ''' also shows it.
    ''' </summary>
    Private Function pvteLocationTransactionSave(ByRef szErrorMessage As String) As Boolean
        'May '05 - submittal or xml message

        Dim oLocation As cLocation

        Dim szLogData As String

        Try
            oLocation = New cLocation("", txtRoom.Text, txtRow.Text, txtColumn.Text, txtHeight.Text,
            txtPalletNumberL.Text, Now, gszUserName, gszDatabaseConnection)

            ' A failed save is both sent to the error handler and returned to the caller, so the
            ' user can see the message twice.
            If oLocation.SaveRecord(gcnn, szErrorMessage) = False Then
                ApplicationErrorHandler("Location", "pvteLocationTransactionSave", szErrorMessage, True)
                Return False
            End If

            '   This is cut down version of oLocation.ToString - just the appropriate data
            'added together
            szLogData = "Location saved to hand held. " & _
                "Store: " & oLocation.LocationStore & ", "

            szLogData = szLogData & _
                "Room: " & oLocation.LocationRoom & ","

            szLogData = szLogData & _
                "Row: " & oLocation.LocationRow & ", "


            szLogData = szLogData & _
                "Column: " & oLocation.LocationColumn & ", "


            szLogData = szLogData & _
                "Height: " & oLocation.LocationHeight & ", "


            szLogData = szLogData & _
                "Pallet :" & oLocation.PalletNumber & ", "

            szLogData = szLogData & _
                "Date/Time :" & CStr(oLocation.LocationDateTime) & ", "

            szLogData = szLogData & _
                "User :" & gszUserName & "."

            WriteToLog("LocationsEntered", szLogData, True)

            System.GC.Collect()

            Return True

        Catch ex As Exception

            szErrorMessage = ex.Message
            Return False

        Finally
            oLocation = Nothing

        End Try

    End Function

    ''' <summary>
    ''' One handler serves the pallet enquiry button on each of the three tabs.
    ''' </summary>
    Private Sub btnPalletEnquiry_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPalletEnquiryL.Click, btnPalletEnquiryM.Click, btnPalletEnquiryRQ.Click

        pvteOpenPalletEnquiry()
    End Sub

    ''' <summary>
    ''' Assigning Nothing to a WithEvents field also detaches its handlers, so the closed enquiry
    ''' form no longer raises events here.
    ''' </summary>
    Private Sub mfrmCV30PalletEnquiry_Close_Form() Handles mfrmCV30PalletEnquiry.Close_Form
        mfrmCV30PalletEnquiry = Nothing
    End Sub

    Private Sub mfrmCV31PalletEnquiry_Close_Form() Handles mfrmCV31PalletEnquiry.Close_Form
        mfrmCV31PalletEnquiry = Nothing

    End Sub


End Class

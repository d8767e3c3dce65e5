' Takes scanned or typed pallet and room codes, loads a coolstore load plan of rooms and rows for
' a pallet from the web service, and lets the operator record a pallet's location against a chosen
' row. Scans reach UpdateUi through the scanner events or the Enter key. UpdateUi treats 20- and
' 8-character input as a pallet and queries and binds grd, and treats any other input as a room
' that filters the bound table. grd_Paint colours rows by the priority value in column 4, starting
' at the first visible row taken from the grid's scroll bar that OpenForm fetches. btnLocate saves
' a cLocation, raises an RFSend Completed event that refreshes the pending counter on cmdSend, and
' appends to MainMenu's shared last-20 table, while cmdSend drains the batched records by hand.
' Scanner handlers are detached while a child form is open and reattached when that form raises
' Close_Form.
Imports System.Reflection

Public Class CoolstoreLoadPlan

    ''' <summary>
    ''' Last raw scan. ProcessScan and txtPalletScan_KeyDown set it, and UpdateUi reads it, so it
    ''' must be set before UpdateUi runs.
    ''' </summary>
    Dim mszScan As String = String.Empty
    Dim mdatData As DataTable
    ''' <summary>
    ''' True for the whole of OpenForm, so that grd_Paint and grd_Click do nothing before vsb is
    ''' assigned and the form is ready.
    ''' </summary>
    Dim mbFormIsLoading As Boolean
    Private WithEvents vsb As VScrollBar
    Dim WithEvents mfrmLocation As Location
    Dim WithEvents mfrmPalletEnquiry As PalletEnquiry
    Dim mszPallet As String = String.Empty
    Dim mszRoom As String = String.Empty
    Dim mszRoomPrefix As String = String.Empty
    ''' <summary>
    ''' Text describing the latest send outcome, set together with the status panel colour in
    ''' pvteGlobalEventOccured.
    ''' </summary>
    Dim mszErrorMessage As String = String.Empty
    ''' <summary>
    ''' Set by a grid click and cleared by each scan. While it is set, grd_Paint leaves the current
    ''' row to the grid's own drawing so the selection stays visible.
    ''' </summary>
    Dim mbUserHasClicked As Boolean
    ''' <summary>
    ''' Timer passed in by OpenForm and handed on to the Location form opened from btnLast20.
    ''' </summary>
    Dim mtmrUserTimeout As Timer

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Private ReadOnly Property RoomPrefix() As String
        Get
            Return mszRoomPrefix
        End Get
    End Property
    Private ReadOnly Property Pallet() As String
        Get
            Return mszPallet
        End Get
    End Property
    Private ReadOnly Property Room() As String
        Get
            Return mszRoom
        End Get
    End Property
    ''' <summary>
    ''' An 8-character value becomes the pallet. Any other value that starts with the room prefix
    ''' has its first character dropped and becomes the room, so with a one-character prefix P the
    ''' scan P12 stores room 12. The text box always shows the value after this trimming.
    ''' </summary>
    Private WriteOnly Property PalletScan() As String
        Set(ByVal Value As String)
            Dim iLen = value.Length
            If iLen = 8 Then
                mszPallet = value
            Else
                If value.StartsWith(mszRoomPrefix) Then
                    value = Mid(value, 2, Len(value) - 1)
                    mszRoom = value
                End If
            End If
            txtPalletScan.Text = value
        End Set
    End Property
    ''' <summary>
    ''' Joins columns 0 and 1 of the selected grid row with a comma, for example room 5 and row 12
    ''' give "5,12". btnLocate splits the result back into its two parts.
    ''' </summary>
    Private ReadOnly Property RoomRow() As String
        Get
            Dim strRoom As String = CStr(grd.Item(grd.CurrentRowIndex, 0))
            Dim strRow As String = CStr(grd.Item(grd.CurrentRowIndex, 1))
            RoomRow = strRoom & "," & strRow
        End Get
    End Property

    ''' <summary>
    ''' Order matters here. Scanner hookup and the room prefix come first, then Show, and only after
    ''' Show are vsb and the global event handler wired up. mbFormIsLoading covers every one of
    ''' these steps.
    ''' </summary>
    Public Function OpenForm(ByRef tmr As Timer)
        mbFormIsLoading = True
        If Not BeginEnd.OnOpenFormCheck(20) Then
        End If
        SetupScanner()
        mtmrUserTimeout = tmr
        btnLocate.Enabled = False
        Dim objLocationSettings As New cLocationSettings
        Dim szErr As String
        ' If the settings record cannot be read, the error is reported and the form is never
        ' shown, so no room prefix is ever set.
        If objLocationSettings.OpenRecord(RadSqlHelper.GetPermanentMemoryPath, szErr) = False Then
            cErrorHandler.ApplicationErrorHandler("Location", "OpenForm", szErr, True)
            Exit Function
        Else
            ' The prefix that PalletScan uses to recognise a room scan.
            mszRoomPrefix = objLocationSettings.PrefixRoom
        End If
        objLocationSettings = Nothing
        Me.Show()

        ' Reads the DataGrid's private vertical scroll bar by its field name (m_sbVert on the
        ' Compact Framework, vert_scrollbar on Mono). grd_Paint needs its Value as the first
        ' visible row, and vsb_ValueChanged repaints on scroll.
        vsb = DirectCast(If(grd.GetType().GetField("m_sbVert", BindingFlags.GetField Or BindingFlags.Instance Or BindingFlags.NonPublic), grd.GetType().GetField("vert_scrollbar", BindingFlags.GetField Or BindingFlags.Instance Or BindingFlags.NonPublic)).GetValue(grd), VScrollBar)
        AddHandler gobjEvents.evtSendMessage, AddressOf pvteGlobalEventOccured
        'Get icon counter and update
        cmdSend.Text = RadSqlHelper.GetLocationRecordCount(gcnn).ToString
        ' The send button is enabled only while there are batched location records to send.
        If CInt(cmdSend.Text) > 0 Then
            cmdSend.Enabled = True
        Else
            cmdSend.Enabled = False
        End If
        mbFormIsLoading = False
    End Function

    'Receive event from global class and take appropriate action
    Private Sub pvteGlobalEventOccured(ByVal MessageClass As cObjectEvents.eMessageClass, ByVal MessageType As cObjectEvents.eMessageType, ByVal args As Object)
        'Parameter list (Event Type,Message Name,Message Arguments sent by event)
        ' Sends and connection changes are raised on background threads; the controls are changed
        ' on the form's own thread.
        If Me.InvokeRequired Then
            ' Re-runs this same handler on the form's thread with the original arguments, then
            ' exits so the body runs only once.
            Me.Invoke(New cObjectEvents.evtSendMessageEventHandler(AddressOf pvteGlobalEventOccured), New Object() {MessageClass, MessageType, args})
            Exit Sub
        End If

        Select Case MessageClass
            Case cObjectEvents.eMessageClass.RFSend
                If MessageType = cObjectEvents.eMessageType.Completed Then
                    ' The counter refresh goes through Invoke like the rest of this handler.
                    cmdSend.Invoke(New System.EventHandler(AddressOf pvteUpdateUi))
                End If
                ' Error, Sent and Skip each set the status panel to red, green or yellow and store
                ' a matching message. Other message types change nothing here.
                If MessageType = cObjectEvents.eMessageType.ErrorHasOccured Then
                    pnlStatus.BackColor = System.Drawing.Color.Red
                    mszErrorMessage = CStr(args)
                    pnlStatus.Refresh()
                ElseIf MessageType = cObjectEvents.eMessageType.Sent Then
                    pnlStatus.BackColor = System.Drawing.Color.Green
                    mszErrorMessage = ""
                    pnlStatus.Refresh()
                ElseIf MessageType = cObjectEvents.eMessageType.Skip Then
                    pnlStatus.BackColor = System.Drawing.Color.Yellow
                    ' The message names the other database class: 2 when the current class is 1,
                    ' and 1 in every other case.
                    mszErrorMessage = "Batched Location Database doesn't match current Database, log into the Class " & IIf(gobjSetting.DatabaseClass = 1, "2", "1") & " database and try again."
                    pnlStatus.Refresh()
                End If
            Case cObjectEvents.eMessageClass.RFAvailable
                ' For RFAvailable, args is a Boolean that enables or disables the send button
                ' directly, whatever the pending count.
                Dim bStatus As Boolean = CBool(args)
                'Enable send icon
                cmdSend.Enabled = bStatus
                cmdSend.Invalidate()
            Case Else
        End Select

    End Sub
    'Update send icon with the pending location count
    Private Sub pvteUpdateUi(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Same counter logic as the end of OpenForm. The button text carries the pending record
        ' count.
        cmdSend.Text = RadSqlHelper.GetLocationRecordCount(gcnn).ToString

        'Enable send icon
        If CInt(cmdSend.Text) > 0 Then
            cmdSend.Enabled = True
        Else
            cmdSend.Enabled = False
        End If
    End Sub
    'Close form
    Private Sub CloseForm()
        'Unset scanner
        UnSetupScanner()
        ' Both the global event handler and the scanner handlers are removed before closing, so
        ' neither can call into the closed form.
        RemoveHandler gobjEvents.evtSendMessage, AddressOf pvteGlobalEventOccured
        Me.Close()
    End Sub
    'Setup Scanner
    Private Sub SetupScanner()
        ' Each scanner that exists gets the same handler, so scans from either device take the
        ' same path.
        If Not gobjScanner1 Is Nothing Then AddHandler gobjScanner1.OnScan, AddressOf ProcessScan
        If Not gobjScanner2 Is Nothing Then AddHandler gobjScanner2.OnScan, AddressOf ProcessScan
    End Sub
    'Unset Scanner
    Private Sub UnSetupScanner()
        If Not gobjScanner1 Is Nothing Then RemoveHandler gobjScanner1.OnScan, AddressOf ProcessScan
        If Not gobjScanner2 Is Nothing Then RemoveHandler gobjScanner2.OnScan, AddressOf ProcessScan
    End Sub
    'Process Scan
    Private Sub ProcessScan(ByVal szScan As String)
        mszScan = szScan.ToString
        ' Invoke runs UpdateUi on the form's thread and waits for it to finish, so mszScan is set
        ' before the UI reads it.
        Me.Invoke(New System.EventHandler(AddressOf UpdateUi))
    End Sub

    Private Sub UpdateUi(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' The check comes before any reset. With no RF connection the counters and grid are
            ' left as they were, while the Finally block still refocuses the text box.
            If Not gobjRFConnection.IsConnected Then
                MsgBox("Please move into an RF coverage area and try again.")
                Exit Sub
            End If

            Cursor.Current = Cursors.WaitCursor

            ' The three counters restart at zero for each scan. Only a pallet query fills them
            ' again.
            txtPreferred.Text = "0"
            txtOpen.Text = "0"
            txtLocked.Text = "0"

            Dim ds As New DataSet
            ' A new scan clears the click flag, so grd_Paint colours every row, the current one
            ' included, until the user clicks again.
            mbUserHasClicked = False

            'Process scan
            If mszScan.Length = 20 Then
                ' A 20-character scan keeps characters 13 to 20, for example a pallet number in
                ' the last eight characters of a longer label.
                PalletScan = Mid(mszScan, 13, 8)
            Else
                PalletScan = mszScan
            End If


            'Get data for selected pallet/room
            Dim szData As String
            ' The case is chosen from the raw scan length and not the trimmed value, so 20 and 8
            ' both mean a pallet query and every other length means a room filter.
            Select Case mszScan.Length
                Case 20, 8
                    Dim szPallet As String = Pallet
                    Dim szList As String
                    ' Each ticked box appends a comma and a field name to the pallet number, so
                    ' pallet 12345678 with Variety and Size ticked is sent as
                    ' "12345678,VARIETY,SIZE".
                    If chkVariety.Checked = True Then
                        szList = ",VARIETY"
                    End If
                    If chkSize.Checked = True Then
                        szList = szList & ",SIZE"
                    End If
                    If chkPackType.Checked = True Then
                        szList = szList & ",PACKTYPE"
                    End If
                    If chkDryMatter.Checked = True Then
                        szList = szList & ",DRYMATTR"
                    End If
                    If chkPalletBase.Checked = True Then
                        szList = szList & ",PALLETBASE"
                    End If
                    szPallet = szPallet & szList
                    ' On failure the web service's text comes back in szData and is shown to the
                    ' user. The grid keeps its previous data.
                    If gwebKiwi.GetCoolstoreLoadPlanData(gszUserName, gszDatabaseConnection, ds, szPallet, szData) = False Then
                        Cursor.Current = Cursors.Default
                        MsgBox(szData)
                        Exit Sub
                    Else
                        ' The table style is built only from the first result table, and later
                        ' results reuse that column layout.
                        If grd.TableStyles.Count = 0 Then
                            FormatGridToDataTable(ds.Tables(0), grd)
                            txtPreferred.ForeColor = Color.White
                        End If
                        ' Column 4 holds the priority. Values 1, 2 and 3 count as preferred, open
                        ' and locked, and any other value is not counted.
                        For Each drRow As DataRow In ds.Tables(0).Rows
                            Select Case drRow.Item(4)
                                Case "1"
                                    txtPreferred.Text = CStr(CInt(txtPreferred.Text) + 1)
                                Case "2"
                                    txtOpen.Text = CStr(CInt(txtOpen.Text) + 1)
                                Case "3"
                                    txtLocked.Text = CStr(CInt(txtLocked.Text) + 1)
                            End Select
                        Next
                        grd.DataSource = ds.Tables(0)
                    End If
                Case Else
                    ' A room scan needs a pallet scanned first, since it filters the rows already
                    ' loaded for that pallet.
                    If Pallet.Length = 0 Then
                        MsgBox("Please scan a Pallet before scanning a Room.")
                    ElseIf Room Is Nothing Then
                        MsgBox("Please scan either a Room or a Pallet.")
                    Else
                        If grd.DataSource Is Nothing Then
                            MsgBox("No data to filter.")
                            Exit Sub
                        End If
                        Dim objNewTable As New DataTable("FilteredDataByRoom")
                        objNewTable.Columns.Add(New DataColumn("Room"))
                        objNewTable.Columns.Add(New DataColumn("Row"))
                        objNewTable.Columns.Add(New DataColumn("Spaces"))
                        objNewTable.Columns.Add(New DataColumn("Mixed"))
                        objNewTable.Columns.Add(New DataColumn("Priority"))
                        Dim drNew As DataRow
                        ' The filter reads whatever table is bound now. A second room scan
                        ' therefore filters the result of the first, not the full pallet table.
                        For Each drSource As DataRow In CType(grd.DataSource, DataTable).Rows
                            'Room Matches
                            If drSource.Item(0) = mszRoom Then
                                drNew = objNewTable.NewRow
                                drNew.Item(0) = drSource.Item(0)
                                drNew.Item(1) = drSource.Item(1)
                                drNew.Item(2) = drSource.Item(2)
                                drNew.Item(3) = drSource.Item(3)
                                drNew.Item(4) = drSource.Item(4)
                                objNewTable.Rows.Add(drNew)
                            End If
                        Next
                        ' When no row matches, the grid keeps its current binding and only a
                        ' message is shown.
                        If objNewTable.Rows.Count > 0 Then
                            'Bind grid to data source
                            grd.DataSource = objNewTable
                        Else
                            MsgBox("No Rooms match this Pallet")
                        End If
                    End If
            End Select


        Catch ex As Exception
            Cursor.Current = Cursors.Default
            MsgBox("UpdateUI :" & ex.Message)
        Finally
            ' Finally runs on every exit, including the early Exit Sub paths. The cursor is always
            ' restored, and the text box is selected so the next typed scan replaces its text.
            Cursor.Current = Cursors.Default
            txtPalletScan.Focus()
            txtPalletScan.SelectAll()
        End Try
    End Sub
    'Close Form
    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        CloseForm()
    End Sub
    'Setup datagrid for new data
    Private Sub FormatGridToDataTable(ByVal dt As DataTable, ByVal grd As DataGrid)
        Dim myGridTableStyle As New DataGridTableStyle
        ' Styles are added only when none exist, so calling this again does nothing.
        If grd.TableStyles.Count > 0 Then
        Else
            With myGridTableStyle
                .MappingName = dt.TableName
            End With
            Dim dc As DataColumn
            Dim dgc As DataGridTextBoxColumn
            For Each dc In dt.Columns
                dgc = New DataGridTextBoxColumn()
                With dgc
                    Select Case dc.Caption
                        Case "csroom"
                            .MappingName = dc.Caption
                            .HeaderText = "Room"
                            ' Room and Row each take a quarter of the grid width less one, and
                            ' Free takes a sixth. With a grid 240 wide that gives 59, 59 and 40.
                            ' Mixed and Priority are zero wide, so they stay in the table but are
                            ' not shown.
                            .Width = Math.Round(grd.Width / 4) - 1
                        Case "row"
                            .MappingName = dc.Caption
                            .HeaderText = "Row"
                            .Width = Math.Round(grd.Width / 4) - 1
                        Case "locavailable"
                            .MappingName = dc.Caption
                            .HeaderText = "Free"
                            .Width = Math.Round(grd.Width / 6)
                        Case "mixedpallets"
                            .MappingName = dc.Caption
                            .HeaderText = "Mixed"
                            .Width = 0
                        Case "roomloadpriority"
                            .MappingName = dc.Caption
                            .HeaderText = "Priority"
                            .Width = 0
                    End Select
                End With
                myGridTableStyle.GridColumnStyles.Add(dgc)
            Next
            grd.TableStyles.Add(myGridTableStyle)
        End If
    End Sub
    'Colour cells on datagrid based on room status
    Private Sub grd_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles grd.Paint
        ' vsb is assigned only after Show in OpenForm, so paints during loading must stop here.
        If mbFormIsLoading = True Then Exit Sub
        If grd.DataSource Is Nothing Then Exit Sub
        Dim DataGridFont As Font
        DataGridFont = New Font(Font.Name, Font.Size, FontStyle.Bold)

        ' Painting starts at the scroll bar's value and runs to the last row of the bound table.
        Dim firstRowToPaint = vsb.Value
        Dim iCell As Integer
        For rowindex As Integer = firstRowToPaint To CType(grd.DataSource, DataTable).Rows.Count - 1
            ' A row the user has selected by clicking is skipped, so the grid's own selection
            ' highlight shows through.
            If rowindex = grd.CurrentRowIndex And mbUserHasClicked = True Then
            Else
                Dim szType As String = CStr(grd.Item(rowindex, 4))
                Dim myBrush As SolidBrush
                Select Case szType
                    Case "1"
                        myBrush = New SolidBrush((Color.Orange))
                    Case "2"
                        myBrush = New SolidBrush((Color.Green))
                    Case "3"
                        myBrush = New SolidBrush((Color.Red))
                    Case Else
                        myBrush = New SolidBrush((Color.White))
                End Select
                ' All five columns are painted, including the two zero-width ones.
                For iCell = 0 To 4
                    Dim rect As Rectangle = grd.GetCellBounds(rowindex, iCell)
                    ' Any cell whose top lies above y 20 is filled and drawn from y 20 instead.
                    If rect.Y <= 20 Then rect.Y = 20
                    Dim dgrect As New RectangleF
                    dgrect.X = rect.X
                    dgrect.Y = rect.Y
                    dgrect.Height = rect.Height
                    dgrect.Width = rect.Width
                    e.Graphics.FillRectangle(myBrush, rect)
                    e.Graphics.DrawString(CStr(grd(rowindex, iCell)), DataGridFont, New SolidBrush(Color.White), dgrect)
                Next
            End If

        Next
    End Sub
    'Start location process
    Private Sub btnLocate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLocate.Click
        Try
            ' Store, column and height are left blank. Only the room and row from the selected
            ' grid row are recorded, together with the current time.
            Dim Location As New cLocation
            Dim Err As String
            Location.Database = gszDatabaseConnection
            Location.UserName = gszUserName
            Location.PalletNumber = Pallet
            Location.LocationStore = ""
            Location.LocationRoom = Split(RoomRow, ",")(0)
            Location.LocationRow = Split(RoomRow, ",")(1)
            Location.LocationColumn = ""
            Location.LocationHeight = ""
            Location.LocationDateTime = Now()
            ' If the save fails, the error is reported and the method stops before the send event
            ' and the history entry.
            If Location.SaveRecord(gcnn, Err) = False Then
                cErrorHandler.ApplicationErrorHandler("CoolstoreLoadPlan", "btnLocate_Click", Err, True)
                Exit Sub
            End If
            'Fire event to send all pending RF transactions
            gobjEvents.SendMessage(cObjectEvents.eMessageClass.RFSend, cObjectEvents.eMessageType.Completed, Nothing)
            AddTransactionToDataTable(Location)
            ' Locate stays disabled until the next grid click enables it again.
            btnLocate.Enabled = False

        Catch ex As Exception
            cErrorHandler.ApplicationErrorHandler("CoolstoreLoadPlan", "btnLocate_Click", ex.Message, True)
        End Try
    End Sub
    Private Sub AddTransactionToDataTable(ByVal objLocation As cLocation)
        Try
            'Remove top row from datatable if it has 20 entries
            If MainMenu.mdatLast20Transactions.Rows.Count > 19 Then
                Dim intRowIndex As Integer = 0
                Dim dr As DataRow = MainMenu.mdatLast20Transactions.Rows(intRowIndex)
                MainMenu.mdatLast20Transactions.Rows.Remove(dr)
            End If
            Dim r As DataRow = MainMenu.mdatLast20Transactions.NewRow()
            'Import data into datatable (in activity order)
            Dim szPallet As String
            ' A 20-character pallet number is cut to characters 13 to 20, the same rule UpdateUi
            ' applies to scans.
            If Len(objLocation.PalletNumber) = 20 Then
                szPallet = Mid(objLocation.PalletNumber, 13, 8)
            Else
                szPallet = objLocation.PalletNumber
            End If
            r("Pallet") = szPallet
            r("Room") = objLocation.LocationRoom
            r("Row") = objLocation.LocationRow
            r("Col") = objLocation.LocationColumn
            r("Hei") = objLocation.LocationHeight
            r("Date") = Now.ToShortDateString
            r("Time") = Now.ToShortTimeString

            MainMenu.mdatLast20Transactions.Rows.Add(r)
        Catch ex As Exception
            cErrorHandler.ApplicationErrorHandler("Location", "AddTransactionToDataTable", ex.Message, True)
        End Try
    End Sub
    'Handle scrolling grid
    Private Sub vsb_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles vsb.ValueChanged
        ' grd_Paint takes its first row from the scroll bar, so scrolling must trigger a repaint
        ' to recolour the rows now visible.
        grd.Invalidate()
    End Sub
    'Check for locked room and warn operator
    Private Sub grd_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles grd.MouseUp
        Try
            grd.Invalidate()
            ' Column 4 value 3 marks a locked room. MsgBox style 4 shows Yes and No buttons, and
            ' No leaves Locate disabled.
            If grd.Item(grd.CurrentRowIndex, 4) = "3" Then
                If MsgBox("Are you sure you wish to locate to a Closed Room?", 4, "Locked Room") = MsgBoxResult.No Then
                    btnLocate.Enabled = False
                    Exit Sub
                End If
            End If
            btnLocate.Enabled = True
        Catch ex As Exception

        End Try
    End Sub
    'Handle pallet scan
    Private Sub txtPalletScan_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtPalletScan.KeyDown
        If e.KeyValue = Keys.Enter Then
            'Process scan
            mszScan = txtPalletScan.Text
            ' Called directly because key events already run on the form's thread, and typed input
            ' takes the same path as a scanner read.
            Me.UpdateUi(Nothing, Nothing)
        End If
    End Sub
    Private Sub cmdSend_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSend.Click
        Dim iFailureCount As Integer = 0
        Dim iLastCount As Integer = -1 'Hold number of records add new count
        Dim bSend As Boolean = False
        Dim szErr As String
        Try
            ' The automatic send timer is stopped while the loop sends by hand, and the Finally
            ' block restarts it.
            BeginEnd.UnSetupTimer()
            iLastCount = RadSqlHelper.GetLocationRecordCount(gcnn)
            If iLastCount = 0 Then Exit Sub
            MsgBox("Please wait while all batched up Location Transactions are sent to KiwiPlus", MsgBoxStyle.Information, "Send All Locations To KiwiPlus")

            Cursor.Current = Cursors.WaitCursor
            cmdSend.Enabled = False

            ' Loops at most as many times as there were pending records when the loop began. The
            ' count is not updated inside the loop.
            For i As Integer = 1 To iLastCount
                If cLocation.SendLocationToRF(gcnn, bSend, szErr) = False Then
                    MsgBox("An error has occured :" & szErr)
                    Exit For
                Else
                    ' A call that leaves the pending count equal to the starting count adds a
                    ' failure, unless bSend is true while failures exist, which takes one away.
                    ' For example, three such calls with bSend false bring the count to 3.
                    If iLastCount = RadSqlHelper.GetLocationRecordCount(gcnn) Then
                        If bSend = True And iFailureCount > 0 Then
                            iFailureCount -= 1
                        Else
                            iFailureCount += 1
                        End If
                    End If
                    'Check if 10 consecutive transactions have failed
                    If iFailureCount >= 10 Then
                        If MsgBox("More than 10 successive failures, continue?", 4, "Failed To Send") = MsgBoxResult.No Then
                            iFailureCount = 0
                            Exit For
                        End If
                    End If
                End If
            Next
            ' Raised whether the loop finished or stopped early, so the counter shows whatever
            ' remains.
            gobjEvents.SendMessage(cObjectEvents.eMessageClass.RFSend, cObjectEvents.eMessageType.Completed, Nothing)
        Catch ex As Exception
            MsgBox("cmdSend_Click :" & ex.Message)
        Finally
            ' The auto send stopped above runs again also when nothing was pending or the send failed.
            BeginEnd.SetupTimer()
            Cursor.Current = Cursors.Default
            ' Re-enabled whatever count remains. The counter text refreshes when the Completed
            ' event sent after the loop arrives.
            cmdSend.Enabled = True
        End Try

    End Sub

    Private Sub grd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles grd.Click
        ' Clicks during loading are ignored so the flag does not stop the first paint from
        ' colouring the current row.
        If mbFormIsLoading = True Then Exit Sub
        mbUserHasClicked = True
    End Sub
    'Open the location form
    Private Sub btnLast20_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLast20.Click
        mfrmLocation = New Location
        mfrmLocation.OpenForm(True, mtmrUserTimeout, txtPalletScan.Text)
        ' Scanner events are detached while the Location form is open. mfrmLocation_Close_Form
        ' reattaches them.
        UnSetupScanner()
    End Sub
    'Display last location transactions
    Private Sub btnSendAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSendAll.Click
        'If LocationDataTable doesn't have data, then exit
        Dim f As New Last20Transactions
        ' The history form opens only when the shared table has at least one row. Otherwise the
        ' click does nothing.
        If MainMenu.mdatLast20Transactions.Rows.Count > 0 Then
            f.OpenForm(MainMenu.mdatLast20Transactions, True)
        End If
    End Sub
    'Show Pallet enquiry
    Private Sub btnEnquiry_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEnquiry.Click
        mfrmPalletEnquiry = New PalletEnquiry
        mfrmPalletEnquiry.OpenForm(txtPalletScan.Text)
        ' As with the Location form, scans go to the enquiry form until its Close_Form event
        ' reattaches the handlers here.
        UnSetupScanner()
    End Sub

    Private Sub mfrmPalletEnquiry_Close_Form() Handles mfrmPalletEnquiry.Close_Form
        SetupScanner()
    End Sub

    Private Sub mfrmLocation_Close_Form() Handles mfrmLocation.Close_Form
        SetupScanner()
    End Sub

End Class

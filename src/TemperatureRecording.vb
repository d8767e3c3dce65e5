' A two-tab handheld form records storage room temperatures. The first tab picks a room and takes
' a comment and air temperature samples. The second tab records each pallet's position and
' temperatures from a scan or a typed number. OpenForm makes sure the local SQL CE database holds
' a room list, fetching it from the remote service and storing it when the table is empty, then
' fills the room combo and shows the form; scanner events and the Enter key both feed mszScan into
' DealWithScan, which validates and inserts one tblTemperatureLine row. Header, air-sample and
' line rows are stored per room in three local tables and mirrored into mdatHeader, mdatAir and
' mdatLines by the LoadAnyExisting functions, which also refresh grids and labels. The send button
' posts one delimited string per room and deletes that room's local rows only after the post
' succeeds, while mbFormIsLoading mutes change handlers during setup and mbHeaderIsDirty decides
' whether Next rewrites the room's header row.
Partial Public Class TemperatureRecording

    ''' <summary>
    ''' Latest scan text, set by pvteProcessScan or by the pallet box's Enter key and read by
    ''' DealWithScan, which picks how to parse it by its length.
    ''' </summary>
    Private mszScan As String = String.Empty

#Region "Internal System Items"
    ' Internal application items.
    Private mtmrUserTimeout As System.Windows.Forms.Timer
    ''' <summary>
    ''' True while OpenForm builds the form; the room combo and comment handlers check it, so
    ''' setting SelectedIndex or text during setup neither reloads data nor marks the header dirty.
    ''' </summary>
    Private mbFormIsLoading As Boolean

    ''' <summary>
    ''' Header rows (room, user, comment, time) are written by position 0 to 3 in
    ''' LoadAnyExistingHeaderData, so the column order added in OpenForm must stay as it is.
    ''' </summary>
    Private mdatHeader As DataTable
    ''' <summary>
    ''' Lines of the currently selected room only; LoadAnyExistingLineData fills its eight columns
    ''' by position, and FormIsValid searches its Pallet column for duplicates.
    ''' </summary>
    Private mdatLines As DataTable
    ''' <summary>
    ''' Air samples shown in grdAirTemp; column 0 holds the sample number and column 1 the
    ''' temperature, which btnRemoveAir_Click reads by index.
    ''' </summary>
    Private mdatAir As DataTable


    Private mdatRooms As DataTable
    ''' <summary>
    ''' Last sample number used: btnAddAirTemp_Click increments it before each insert,
    ''' LoadAnyExistingAirSampleData sets it from the last stored row read, and ResetForm puts it
    ''' back to 0.
    ''' </summary>
    Private mAirSampleCount As Integer = 0

#Region "Properties"
    ''' <summary>
    ''' Reads and writes the pallet text box directly, so assigning it in DealWithScan also changes
    ''' what the user sees and what FormIsValid checks.
    ''' </summary>
    Private Property PalletNumber() As String
        Get
            Return (txtPalletNumber.Text)
        End Get
        Set(ByVal Value As String)
            txtPalletNumber.Text = Value
        End Set
    End Property
#End Region

    ''' <summary>
    ''' Set by comment edits, added air samples and room changes; when True, btnNext_Click replaces
    ''' the room's stored header row before switching tabs.
    ''' </summary>
    Private mbHeaderIsDirty As Boolean

#End Region

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' The timer is taken ByRef and kept in mtmrUserTimeout so CloseForm can turn it back on; it
    ''' stays off while the form is open.
    ''' </summary>
    Public Sub OpenForm(ByRef tmr As System.Windows.Forms.Timer)
        Dim szErrorMessage As String = String.Empty
        Dim dst As New DataSet("Rooms")
        ' Records whether Show was reached; the Finally block uses it to undo the scanner hookup
        ' and the timer change whenever an early exit or exception leaves the form unshown.
        Dim bShown As Boolean = False

        Try
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            '' Set these so the UI updates don't muck us around.
            mbFormIsLoading = True

            ' Control/Disable the timer for this form.
            If BeginEnd.OnOpenFormCheck(20) = False Then
            End If

            ' Declare and configure the scanner control.
            pvteSetupScanner()

            'Set up ISO week and ISO Day
            lblISOWeek.Text = ToISOWeek(Now, True)
            lblISODay.Text = ToISODay(Now)

            ' User interface.
            txtPalletNumber.Text = ""
            txtPalletNumber.Focus()

            mtmrUserTimeout = tmr

            ' Disable the timer.
            mtmrUserTimeout.Enabled = False


            'LOAD TEMPERATURE ROOMS
            mdatHeader = New DataTable("Header")
            mdatLines = New DataTable("Lines")
            mdatAir = New DataTable("AirTemps")

            mdatRooms = New DataTable("Rooms")
            mdatRooms.Columns.Add("Room")

            'Check Local Database for a list of Temperature Rooms
            If DoWeHaveMasterdata(szErrorMessage) = False Then
                'No masterdata saved
                If szErrorMessage.Length > 0 Then
                    'Legitimate error calling local database. 
                    MsgBox(szErrorMessage)
                    Exit Sub
                Else
                    'Get master data from Kiwi
                    If BeginEnd.gobjRFConnection.IsConnected = False Then
                        ' Room master data is fetched only when the local table is empty; without
                        ' a radio connection the form is not shown and Finally restores the timer.
                        MsgBox("Please move back into coverage range and try again.")
                        Exit Sub
                    End If

                    ' The service fills dst; SaveMasterDataToSQLCE then writes each table in it to
                    ' a local table named "tbl" plus its name.
                    If BeginEnd.gwebKiwi.GetTemperatureRooms(String.Empty, dst, gszDatabaseConnection, gszUserName, szErrorMessage) = False Then
                        MsgBox(szErrorMessage)
                        Exit Sub
                    Else
                        'Save Data To SQLCE
                        If SaveMasterDataToSQLCE(dst, BeginEnd.gcnn, szErrorMessage) = False Then
                            MsgBox(szErrorMessage)
                            Exit Sub
                        End If
                    End If

                End If
            End If

            'We now have a list of rooms saved locally.
            If GetRoomsFromSQLCEAndPopulateCombo(szErrorMessage) = False Then
                ' Index 0 of the combo is the "< Select >" placeholder added by
                ' GetRoomsFromSQLCEAndPopulateCombo.
                MsgBox(szErrorMessage)

                Exit Sub
            End If

            '****************************************************************
            'If we have carried on from a previous transaction with this room
            'then get the header details.
            '****************************************************************

            mdatHeader.Columns.Add("fldRoom")
            mdatHeader.Columns.Add("fldUser")
            mdatHeader.Columns.Add("fldComment")
            mdatHeader.Columns.Add("fldDateTime")
            mdatAir.Columns.Add("Sample#")
            mdatAir.Columns.Add("Temp")
            RadSqlHelper.FormatAGrid(mdatAir, grdAirTemp)

            ' This column order must match the writes Item(0) to Item(7) in
            ' LoadAnyExistingLineData, which fill columns by index, not by name.
            mdatLines.Columns.Add("Pallet")
            mdatLines.Columns.Add("Room")
            mdatLines.Columns.Add("Row")
            mdatLines.Columns.Add("Col")
            mdatLines.Columns.Add("Hei")
            mdatLines.Columns.Add("DateTime")
            mdatLines.Columns.Add("IntTemp")
            mdatLines.Columns.Add("ExTemp")
            ' The form is still loading, so cmbRoom_SelectedIndexChanged returns at once and no
            ' room data is loaded until the user picks a room.
            cmbRoom.SelectedIndex = 0
            ' The loop advances SelectedIndex once for each item that does not match the stored
            ' room and stops on the match; with items "< Select >", "A", "B" and stored room "B"
            ' the index goes 0, 1, 2 and the loop exits on "B".
            If mdatHeader.Rows.Count > 0 Then
                For Each sz As String In cmbRoom.Items
                    If CStr(mdatHeader.Rows(0).Item(0)) = sz Then
                        Exit For
                    End If
                    cmbRoom.SelectedIndex += 1
                Next
                txtComment.Text = CStr(mdatHeader.Rows(0).Item(2))
            End If

            'We're good to go.
            ' Set these so the UI updates don't muck us around.
            mbFormIsLoading = False
            ' The loading flag is cleared before Show, so the user's later changes to room and
            ' comment take effect.
            Me.Show()
            bShown = True

        Catch ex As Exception
            ' Any exception ends the open without showing the form.
            MsgBox("Open Form Exception :" & ex.Message)
            ' Returning from the Catch still runs Finally, which releases the scanner and restores
            ' the timer because bShown is still False.
            Return
        Finally
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            ' If the form was not shown, scans are released and the timer is turned back on.
            If bShown = False Then
                pvteUnSetupScanner()
                ' The timer is turned back on only when the user timeout setting is on.
                If CBool(gobjSetting.UserTimeout) = True Then
                    tmr.Enabled = True
                End If
            End If

        End Try

    End Sub

    ''' <summary>
    ''' When gobjSetting.IsCV30 is True the form is only hidden, so its scan handlers stay attached
    ''' and the timer stays off; otherwise both are undone before Close.
    ''' </summary>
    Private Sub CloseForm()
        If gobjSetting.IsCV30 = True Then
            Me.Hide()
        Else

            ' Unscan.
            pvteUnSetupScanner()

            ' Reinstate the timer.
            If CBool(gobjSetting.UserTimeout) = True Then
                mtmrUserTimeout.Enabled = True
            End If

            Me.Close()

        End If

    End Sub

    ''' <summary>
    ''' Runs one non-query statement on cnn and returns True, or returns False with szErrorMessage
    ''' filled, SQL CE errors going through RadSqlHelper.GetSqlError. The command is disposed in
    ''' every case.
    ''' </summary>
    Public Shared Function ExecuteQuery(ByRef cnn As SqlServerCe.SqlCeConnection, ByVal szSQL As String, _
                              ByRef szErrorMessage As String) As Boolean
        Dim bResult As Boolean
        Dim sqlCmd As SqlServerCe.SqlCeCommand
        Try
            sqlCmd = cnn.CreateCommand()

            sqlCmd.CommandText = szSQL
            sqlCmd.ExecuteNonQuery()
            bResult = True

        Catch ex As SqlServerCe.SqlCeException
            RadSqlHelper.GetSqlError(ex, szErrorMessage)

        Catch ex As Exception
            szErrorMessage = "RadSqlHelper.CreateTruckCoTable:" + ex.Message
        Finally
            If sqlCmd Is Nothing = False Then
                sqlCmd.Dispose()
            End If
            sqlCmd = Nothing
        End Try
        Return bResult
    End Function

    Private Shared Function ExecuteQueryWithValues(ByRef cnn As SqlServerCe.SqlCeConnection, ByVal szSQL As String, _
                              ByRef szErrorMessage As String, ByVal ParamArray aValues() As Object) As Boolean
        Dim bResult As Boolean
        Dim sqlCmd As SqlServerCe.SqlCeCommand
        Try
            sqlCmd = cnn.CreateCommand()

            sqlCmd.CommandText = szSQL
            AddValues(sqlCmd, aValues)
            sqlCmd.ExecuteNonQuery()
            bResult = True

        Catch ex As SqlServerCe.SqlCeException
            RadSqlHelper.GetSqlError(ex, szErrorMessage)

        Catch ex As Exception
            szErrorMessage = "RadSqlHelper.CreateTruckCoTable:" + ex.Message
        Finally
            If sqlCmd Is Nothing = False Then
                sqlCmd.Dispose()
            End If
            sqlCmd = Nothing
        End Try
        Return bResult
    End Function

    Private Shared Sub AddValues(ByVal cmd As SqlServerCe.SqlCeCommand, ByVal aValues() As Object)
        ' Values are bound as @p0, @p1, ... in the order given.
        For i As Integer = 0 To aValues.Length - 1
            ' Nothing values are bound as empty strings, and the element in the passed array is
            ' overwritten with that empty string.
            If aValues(i) Is Nothing Then aValues(i) = String.Empty
            cmd.Parameters.Add(New SqlServerCe.SqlCeParameter("@p" & i, aValues(i)))
        Next
    End Sub

#Region "Scanner Handling Code"


    ''' <summary>
    ''' Adds pvteProcessScan to each scanner object that exists; pvteUnSetupScanner removes the same
    ''' handlers, from OpenForm's Finally or from CloseForm.
    ''' </summary>
    Private Sub pvteSetupScanner()
        ' Setup events for the scanning.

        If Not gobjScanner1 Is Nothing Then
            AddHandler gobjScanner1.OnScan, AddressOf pvteProcessScan
        End If
        If Not gobjScanner2 Is Nothing Then
            AddHandler gobjScanner2.OnScan, AddressOf pvteProcessScan
        End If

    End Sub


    ''' <summary>
    ''' Scans arrive through the OnScan event; the text is parked in mszScan and pvteUpdateUi is run
    ''' through Me.Invoke on the thread that owns the form, where DealWithScan reads it.
    ''' </summary>
    Private Sub pvteProcessScan(ByVal szScan As String)
        If Me.Visible Then

            mszScan = szScan.ToString()
            Me.Invoke(New System.EventHandler(AddressOf pvteUpdateUi))

        Else
            'Application sitting unscanned in a scan event. Stop sucking on the batteries

            Try
                ' A scan that reaches a hidden form, such as one only hidden by CloseForm,
                ' detaches both handlers; any error while doing so is ignored.
                pvteUnSetupScanner()

            Catch ex As Exception

            End Try

        End If

    End Sub


    Private Sub pvteUpdateUi(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Running on UI thread.

        Dim szErrorMessage As String = String.Empty
        'Main Scan Processer
        If DealWithScan(szErrorMessage) = False Then
            ' A failed scan is reported through cErrorHandler with the message DealWithScan left.
            cErrorHandler.ApplicationErrorHandler("TempRecord", "pvteUpdateUi", szErrorMessage, True)
        End If

        If BeginEnd.OnOpenFormCheck(20) = False Then
            ' The form will be closed now.
        End If

    End Sub


    Private Sub pvteUnSetupScanner()
        ' Tidies up after scanning is finished with.

        ' Unassign the event handler.
        If Not gobjScanner1 Is Nothing Then
            RemoveHandler gobjScanner1.OnScan, AddressOf pvteProcessScan
        End If

        If Not gobjScanner2 Is Nothing Then
            RemoveHandler gobjScanner2.OnScan, AddressOf pvteProcessScan
        End If

    End Sub
#End Region

    ''' <summary>
    ''' Parses mszScan into the pallet box, validates the entry, inserts it, then reloads the room's
    ''' lines and clears the entry fields for the next pallet. It returns True only after a
    ''' successful save; failures return False with szErrorMessage set.
    ''' </summary>
    Private Function DealWithScan(ByRef szErrorMessage As String) As Boolean
        Try
            ' On the room tab (index 0) scans are ignored, and the function leaves with its
            ' default False and the message unchanged.
            If tab.SelectedIndex = 0 Then
                Exit Function
            End If
            Select Case mszScan.Length
                ' A scan of 8 characters is used whole as the pallet number.
                Case 8
                    PalletNumber = mszScan.ToString()
                ' For 20 characters, characters 13 to 20 are taken and passed through CInt to drop
                ' leading zeros; "ABCDEFGHIJKL00012345" gives "00012345" and then "12345". If
                ' those eight characters are not numeric, CInt throws and they are kept as they
                ' are.
                Case 20
                    Try
                        PalletNumber = CStr(CInt(Mid(mszScan.ToString, 13, 8)))
                    Catch ex As Exception
                        PalletNumber = Mid(mszScan.ToString, 13, 8)
                    End Try
                ' Any other length is rejected before validation, so nothing is saved.
                Case Else
                    szErrorMessage = "Please scan/enter a 10/20 digit Pallet Number"
                    Exit Function
            End Select

            If FormIsValid(szErrorMessage) = False Then
                Exit Function
            End If

            'Save This Pallet

            If SavePallet(szErrorMessage) = False Then

                Return False
            Else
                'Update DataTable for this ROOM
                If LoadAnyExistingLineData(mdatLines, cmbRoom.Text, szErrorMessage) = False Then
                    Return False
                End If
                If mdatLines.Rows.Count = 0 Then
                    btnSend.Enabled = False
                Else
                    btnSend.Enabled = True

                End If
                ' The count on the button covers the batched lines of every room, from
                ' GetBatchedCount.
                btnSend.Text = "Send All (" & GetBatchedCount() & ")"
                txtRow.Text = ""
                txtColumn.Text = ""
                txtHeight.Text = ""
                txtInternal.Text = ""
                txtExternal.Text = ""
                txtPalletNumber.Text = ""
                ' Focus returns to the row box, so the next pallet follows row, column, height,
                ' internal, external and pallet through the Enter-key handlers.
                txtRow.Focus()
                Return True
            End If

        Catch ex As Exception
            ' An unexpected error gives False with the exception text.
            szErrorMessage = ":" & ex.Message
        End Try

    End Function

    Private Function SavePallet(ByRef szErrorMessage As String) As Boolean
        Dim szSQL As String = String.Empty

        Try

            szSQL = "INSERT INTO tblTemperatureLine (fldPallet,fldRoom,fldRow,fldColumn,fldHeight,fldDateTime,fldExternalTemp,fldInternalTemp) VALUES (@p0,@p1,@p2,@p3,@p4,@p5,@p6,@p7)"

            If ExecuteQueryWithValues(gcnn, szSQL, szErrorMessage, PalletNumber, cmbRoom.Text, txtRow.Text, txtColumn.Text, txtHeight.Text, Now.ToString, txtInternal.Text, txtExternal.Text) = False Then
                Return False
            End If

            Return True
        Catch ex As Exception
            szErrorMessage = ":" & ex.Message
        End Try

    End Function

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        CloseForm()

    End Sub

    ''' <summary>
    ''' Enter in the pallet box sends the typed text down the same DealWithScan path as a scan, so a
    ''' typed number must also be 8 or 20 characters long; on failure the text is selected for
    ''' retyping.
    ''' </summary>
    Private Sub txtPalletNumber_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtPalletNumber.KeyDown

        Dim szErrorMessage As String = String.Empty

        If e.KeyCode = Keys.Enter Then
            mszScan = Me.PalletNumber
            If DealWithScan(szErrorMessage) = False Then
                cErrorHandler.ApplicationErrorHandler("TempRecord", "DealWithScan", szErrorMessage, True)
                txtPalletNumber.Focus()
                txtPalletNumber.SelectAll()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Checks the external temperature, then the pallet number, and rejects a pallet that is
    ''' already in mdatLines, which holds only the selected room's lines. Internal temperature, row,
    ''' column and height are not checked here.
    ''' </summary>
    Private Function FormIsValid(ByRef szErrorMessage As String) As Boolean
        Dim Value As Decimal

        If txtExternal.Text.Length = 0 Then
            szErrorMessage = "Please enter a Temperature."
            Return False

        End If
        Try
            Value = CDec(txtExternal.Text)
            ' Values from -100 through 100 inclusive pass, so 100 is accepted and 100.5 is not;
            ' text that CDec cannot convert goes to the Catch and gets the same message.
            If Value < -100 Or Value > 100 Then
                szErrorMessage = "Please enter a valid Temperature (-99.9c to 99.9c)"
                Return False
            End If
        Catch ex As Exception
            szErrorMessage = "Please enter a valid Temperature (-99.9c to 99.9c)"
            Return False
        End Try

        If txtPalletNumber.Text.Length = 0 Then
            szErrorMessage = "Please enter a Pallet Number."
            Return False
        Else
            'Check that it hasn't already been scanned 
            Dim aRows() As DataRow
            Dim aRow As DataRow
            ' Single quotes are doubled so a pallet such as O'1 still forms a valid filter
            ' expression; the loop returns on its first row, so any match counts as a duplicate.
            aRows = mdatLines.Select("Pallet ='" & Replace(txtPalletNumber.Text, "'", "''") & "'")
            For Each aRow In aRows
                szErrorMessage = "Pallet has already been scanned."
                Return False
            Next
        End If
        Return True
    End Function

    ''' <summary>
    ''' Only clears the entry fields and moves focus to the pallet box; nothing is sent or saved.
    ''' </summary>
    Private Function SendData(ByRef szErrorMessage As String) As Boolean

        Try

            ' Initialise for the next item.
            txtRow.Text = ""
            txtColumn.Text = ""
            txtHeight.Text = ""
            txtExternal.Text = ""
            txtInternal.Text = ""
            txtPalletNumber.Focus()
            txtPalletNumber.SelectAll()
            Return True

        Catch ex As Exception
            szErrorMessage = "SendData :" & ex.Message
        End Try

    End Function

    Private Sub btnSend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Enters an item and carries on to the next one.

        Dim szErrorMessage As String = String.Empty

        If SendData(szErrorMessage) = False Then
            cErrorHandler.ApplicationErrorHandler("TempRecord", "btnSend_Click", szErrorMessage, True)

        End If

    End Sub

    Private Sub txtRow_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If mbFormIsLoading Then
            ' Don't actually do anything as the Text property was set in OpenForm.
            Exit Sub
        End If

    End Sub

    Private Sub btnClose_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        CloseForm()
    End Sub

    ''' <summary>
    ''' Requires a real room, since index 0 is the placeholder. When the header is dirty, the room's
    ''' stored header is deleted and inserted again, so this path keeps one header row per room, and
    ''' mdatHeader is reloaded before the pallet tab opens.
    ''' </summary>
    Private Sub btnNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNext.Click
        Dim szErrorMessage As String
        Dim szSQL As String
        'Delete and insert record in Header Table
        If cmbRoom.SelectedIndex = 0 Then
            MsgBox("Please select a Room!", MsgBoxStyle.Exclamation, "No Room")
            Exit Sub
        End If
        If mbHeaderIsDirty = True Then
            'DELETE 
            szSQL = "DELETE tblTemperatureHeader WHERE fldRoom =@p0"
            If ExecuteQueryWithValues(BeginEnd.gcnn, szSQL, szErrorMessage, cmbRoom.Text) = False Then
                MsgBox(szErrorMessage)
                Exit Sub
            End If

            'INSERT
            szSQL = "INSERT INTO tblTemperatureHeader (fldRoom,fldUser,fldComment,fldDateTime) VALUES (@p0,@p1,@p2,@p3)"
            ' Single quotes are removed from the comment before it is stored; the user comes from
            ' gszUserName and the time from Now.ToString.
            If ExecuteQueryWithValues(BeginEnd.gcnn, szSQL, szErrorMessage, cmbRoom.Text, gszUserName, Replace(txtComment.Text, "'", "", , , CompareMethod.Binary), Now.ToString) = False Then
                MsgBox(szErrorMessage)
                Exit Sub
            End If
            ' Reloading also sets the ISO week and day labels from the stored header time.
            If LoadAnyExistingHeaderData(mdatHeader, szErrorMessage) = False Then
                MsgBox(szErrorMessage)
                Exit Sub

            End If
            ' The flag is cleared only after all three steps succeed, so after a failure the next
            ' Next press tries again.
            mbHeaderIsDirty = False
        End If

        tab.SelectedIndex = 1
        txtRow.Focus()
        txtRow.SelectAll()

    End Sub

    Private Sub btnBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBack.Click
        tab.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Empty input is ignored, and non-numeric input is selected again for editing. The next sample
    ''' number is stored with the temperature and room, and the row reaches the grid only after the
    ''' insert succeeds.
    ''' </summary>
    Private Sub btnAddAirTemp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddAirTemp.Click
        Dim szErrorMessage As String = String.Empty
        Dim szSQL As String = String.Empty
        Dim aRow As DataRow

        If txtAirTemp.Text.Length = 0 Then
            'Do nothing
            Exit Sub
        End If

        If IsNumeric(txtAirTemp.Text) = False Then
            txtAirTemp.Focus()
            txtAirTemp.SelectAll()
            Exit Sub
        End If
        aRow = mdatAir.NewRow
        ' The counter advances before the insert, so after samples 1 and 2 are loaded the next one
        ' is numbered 3.
        mAirSampleCount += 1
        aRow.Item("Sample#") = mAirSampleCount
        aRow.Item("Temp") = txtAirTemp.Text
        szSQL = "INSERT INTO tblTemperatureHeaderAirTemp (fldSampleNo,fldTemperature, fldRoom) VALUES (@p0,@p1,@p2)"
        If ExecuteQueryWithValues(BeginEnd.gcnn, szSQL, szErrorMessage, CStr(mAirSampleCount), txtAirTemp.Text, cmbRoom.Text) = False Then
            MsgBox(szErrorMessage)
            Exit Sub
        End If
        mdatAir.Rows.Add(aRow)
        grdAirTemp.Invalidate()
        ' Marks the header dirty so the next Next press rewrites this room's header row.
        mbHeaderIsDirty = True

    End Sub

    ''' <summary>
    ''' Removes the grid's current sample from the database, matching sample number, temperature and
    ''' room, and from mdatAir at the same index, so grid rows and mdatAir rows must stay in the
    ''' same order.
    ''' </summary>
    Private Sub btnRemoveAir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemoveAir.Click
        Dim aRow As DataRow
        Dim szErrorMessage As String
        Dim szSQL As String

        If mdatAir.Rows.Count = 0 Then
            Exit Sub
        End If
        Try
            ' An index out of range makes the lookup throw, and the click then does nothing.
            aRow = mdatAir.Rows(grdAirTemp.CurrentRowIndex)

        Catch ex As Exception
            Exit Sub
        End Try

        szSQL = "DELETE FROM tblTemperatureHeaderAirTemp WHERE fldSampleNo =@p0 AND fldTemperature =@p1 AND fldRoom =@p2"
        If ExecuteQueryWithValues(BeginEnd.gcnn, szSQL, szErrorMessage, CStr(aRow.Item(0)), CStr(aRow.Item(1)), cmbRoom.Text) = False Then
            MsgBox(szErrorMessage)
            Exit Sub
        Else
            mdatAir.Rows.RemoveAt(grdAirTemp.CurrentRowIndex)
            grdAirTemp.Invalidate()
        End If

    End Sub

    ''' <summary>
    ''' Counts the rows of tblTemperatureRoom and returns True when there is at least one. False
    ''' with an empty szErrorMessage means none; False with a message means a SQL CE error. Other
    ''' exception types are not caught here, and the reader and command are closed in Finally.
    ''' </summary>
    Public Function DoWeHaveMasterdata(ByRef szErrorMessage As String) As Boolean
        Dim szSQL As String
        Dim cmd As SqlServerCe.SqlCeCommand
        Dim r As SqlServerCe.SqlCeDataReader
        Dim NumberOfRecords As Integer = 0

        Try
            'Check local database to see if we have records 
            szSQL = "SELECT COUNT(*) as NoOfRecords FROM tblTemperatureRoom"
            cmd = gcnn.CreateCommand()
            cmd.CommandText = szSQL
            cmd.CommandType = CommandType.Text
            r = cmd.ExecuteReader()
            While r.Read()
                Try
                    ' A count that cannot be converted leaves NumberOfRecords at 0, which reads as
                    ' no master data.
                    NumberOfRecords = CInt(r("NoOfRecords"))
                Catch ex As Exception

                End Try

            End While
            If NumberOfRecords = 0 Then
                Return False
            Else
                Return True
            End If

        Catch ex As SqlServerCe.SqlCeException
            szErrorMessage = ex.Message
            Exit Function


        Finally
            If cmd Is Nothing = False Then
                cmd.Dispose()
            End If
            cmd = Nothing
            If Not r Is Nothing Then
                If r.IsClosed = False Then
                    r.Close()
                    r.Dispose()

                End If
            End If

            r = Nothing
        End Try

    End Function

    ''' <summary>
    ''' Rebuilds the combo as "&lt; Select &gt;" followed by each fldDescription in
    ''' tblTemperatureRoom, in reader order; returns False with the SQL CE message if the query
    ''' fails.
    ''' </summary>
    Private Function GetRoomsFromSQLCEAndPopulateCombo(ByRef szErrorMessage As String) As Boolean
        Dim szSQL As String
        Dim cmd As SqlServerCe.SqlCeCommand
        Dim r As SqlServerCe.SqlCeDataReader

        Try


            cmbRoom.Items.Clear()
            cmbRoom.Items.Add("< Select >")

            'Check local database to see if we have records 
            szSQL = "SELECT fldDescription FROM tblTemperatureRoom"
            cmd = gcnn.CreateCommand()
            cmd.CommandText = szSQL
            cmd.CommandType = CommandType.Text
            r = cmd.ExecuteReader()
            While r.Read()
                Try
                    ' An item that fails to add is skipped, so one bad row does not stop the list.
                    cmbRoom.Items.Add(r.Item("fldDescription"))
                Catch ex As Exception

                End Try

            End While

            Return (True)


        Catch ex As SqlServerCe.SqlCeException
            szErrorMessage = ex.Message
            Exit Function


        Finally
            If cmd Is Nothing = False Then
                cmd.Dispose()
            End If
            cmd = Nothing
            If Not r Is Nothing Then
                If r.IsClosed = False Then
                    r.Close()
                    r.Dispose()

                End If
            End If

            r = Nothing

        End Try
    End Function

    ''' <summary>
    ''' Copies each table of dst into a local table named "tbl" plus the table's name; a table named
    ''' TemperatureRoom would go to tblTemperatureRoom, the table DoWeHaveMasterdata counts. Only
    ''' column 0 of each row is stored, a failed row is reported and skipped, and the function still
    ''' returns True.
    ''' </summary>
    Private Function SaveMasterDataToSQLCE(ByRef dst As DataSet, ByRef cnn As SqlServerCe.SqlCeConnection, ByRef szErrorMessage As String) As Boolean
        Dim tbl As New DataTable
        Dim Row As DataRow
        Dim szTable As String
        Dim tmp As DataTable

        Try
            For Each tbl In dst.Tables
                tmp = New DataTable
                szTable = "tbl" & tbl.TableName
                For Each Row In tbl.Rows
                    If pvteSaveMasterdataRecord(cnn, szTable, CStr(Row.Item(0)), szErrorMessage) = False Then
                        cErrorHandler.ApplicationErrorHandler("GarnevikBinReceipt", "pvteSaveMasterdataRecord", szErrorMessage, True)

                    End If
                Next
            Next

            Return True
        Catch ex As Exception
            szErrorMessage = ex.Message
        End Try

    End Function

    ''' <summary>
    ''' Inserts szValue into the fldDescription column of szTableName. The value is placed in the
    ''' SQL text with its single quotes removed, so "Room's" is stored as "Rooms". Returns True on
    ''' success, or False with a message.
    ''' </summary>
    Private Function pvteSaveMasterdataRecord(ByRef cnn As SqlServerCe.SqlCeConnection, ByVal szTableName As String, ByVal szValue As String, ByRef szErrorMessage As String) As Boolean
        Dim cmdSQLCE As SqlServerCe.SqlCeCommand

        Try
            cmdSQLCE = cnn.CreateCommand
            cmdSQLCE.CommandText = "INSERT INTO " & szTableName & " (fldDescription) VALUES ('" & Replace(szValue, "'", "") & "')"
            cmdSQLCE.ExecuteNonQuery()

            Return (True)

        Catch ex As SqlServerCe.SqlCeException
            RadSqlHelper.GetSqlError(ex, szErrorMessage)
            Exit Function

        Catch ex As Exception

            szErrorMessage = ex.Message
            Exit Function

        Finally

            If cmdSQLCE Is Nothing = False Then
                cmdSQLCE.Dispose()
            End If

            cmdSQLCE = Nothing

        End Try

    End Function

    ''' <summary>
    ''' Clears dat and refills it with the room's stored samples, then binds grdAirTemp to mdatAir,
    ''' which every caller passes as dat. mAirSampleCount ends at the sample number of the last row
    ''' read, or is left unchanged when there are none; rows that fail to convert are skipped.
    ''' </summary>
    Private Function LoadAnyExistingAirSampleData(ByRef dat As DataTable, ByVal szRoom As String, ByRef szErrorMessage As String) As Boolean
        Dim cmd As SqlServerCe.SqlCeCommand
        Dim szSQL As String
        Dim dr As SqlServerCe.SqlCeDataReader
        Dim aRow As DataRow


        Try
            dat.Rows.Clear()
            'If this room has any saved samples then rebuild the sample table
            szSQL = "SELECT fldSampleNo,fldTemperature  FROM tblTemperatureHeaderAirTemp WHERE fldRoom=@p0"
            cmd = gcnn.CreateCommand()
            cmd.CommandText = szSQL
            cmd.Parameters.Add(New SqlServerCe.SqlCeParameter("@p0", szRoom))
            cmd.CommandType = CommandType.Text
            dr = cmd.ExecuteReader()
            While dr.Read()
                Try
                    aRow = dat.NewRow
                    aRow.Item(0) = dr.Item("fldSampleNo")
                    aRow.Item(1) = dr.Item("fldTemperature")
                    mAirSampleCount = CInt(dr.Item("fldSampleNo"))
                    dat.Rows.Add(aRow)
                Catch ex As Exception

                End Try
            End While
            Me.grdAirTemp.DataSource = mdatAir
            grdAirTemp.Invalidate()
            Return (True)

        Catch ex As SqlServerCe.SqlCeException
            szErrorMessage = ex.Message
            Exit Function

        Finally

            If cmd Is Nothing = False Then
                cmd.Dispose()
            End If

            cmd = Nothing

            If dr Is Nothing = False Then

                If dr.IsClosed = False Then

                    dr.Close()
                    dr.Dispose()

                End If

            End If

            dr = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Clears dat, refills it with the room's stored lines, and builds a separate three-column
    ''' table (pallet and the two temperatures) that becomes the data source of grdPallets. Both
    ''' tables gain rows in the same loop, so grid row i and dat row i are the same line, which
    ''' Button1_Click depends on.
    ''' </summary>
    Private Function LoadAnyExistingLineData(ByRef dat As DataTable, ByVal szRoom As String, ByRef szErrorMessage As String) As Boolean
        Dim cmd As SqlServerCe.SqlCeCommand
        Dim szSQL As String
        Dim dr As SqlServerCe.SqlCeDataReader
        Dim aRow As DataRow
        Dim aSummaryRow As DataRow
        Dim tblPalletData As New DataTable("PalletData")


        Try
            dat.Rows.Clear()
            tblPalletData.Columns.Add("Pallet")
            tblPalletData.Columns.Add("Internal")
            tblPalletData.Columns.Add("External")

            'If this room has any saved lines then rebuild the line table
            szSQL = "SELECT fldPallet,fldRoom,fldRow,fldColumn,fldHeight,fldDateTime,fldExternalTemp,fldInternalTemp FROM tblTemperatureLine WHERE fldRoom =@p0"
            cmd = gcnn.CreateCommand()
            cmd.CommandText = szSQL
            cmd.Parameters.Add(New SqlServerCe.SqlCeParameter("@p0", szRoom))
            cmd.CommandType = CommandType.Text
            dr = cmd.ExecuteReader()
            While dr.Read()
                Try
                    aRow = dat.NewRow
                    aRow.Item(0) = dr.Item("fldPallet")
                    aRow.Item(1) = dr.Item("fldRoom")
                    aRow.Item(2) = dr.Item("fldRow")
                    aRow.Item(3) = dr.Item("fldColumn")
                    aRow.Item(4) = dr.Item("fldHeight")
                    aRow.Item(5) = dr.Item("fldDateTime")
                    aRow.Item(6) = dr.Item("fldExternalTemp")
                    aRow.Item(7) = dr.Item("fldInternalTemp")
                    dat.Rows.Add(aRow)

                    aSummaryRow = tblPalletData.NewRow
                    aSummaryRow.Item(0) = dr.Item("fldPallet")
                    aSummaryRow.Item(1) = dr.Item("fldExternalTemp")
                    aSummaryRow.Item(2) = dr.Item("fldInternalTemp")
                    tblPalletData.Rows.Add(aSummaryRow)

                Catch ex As Exception

                End Try
            End While

            ' Grid styles are built only on the first load; later loads just swap the data source.
            If Me.grdPallets.TableStyles.Count = 0 Then
                RadSqlHelper.FormatAGrid(tblPalletData, Me.grdPallets)
            End If
            Me.grdPallets.DataSource = tblPalletData

            ' lblPalletCount shows the number of lines read for this room.
            lblPalletCount.Text = tblPalletData.Rows.Count
            Return (True)

        Catch ex As SqlServerCe.SqlCeException
            szErrorMessage = ex.Message
            Exit Function

        Finally

            If cmd Is Nothing = False Then
                cmd.Dispose()
            End If

            cmd = Nothing

            If dr Is Nothing = False Then

                If dr.IsClosed = False Then

                    dr.Close()
                    dr.Dispose()

                End If

            End If

            dr = Nothing
        End Try
    End Function

    Private Overloads Function LoadAnyExistingHeaderData(ByRef dat As DataTable, ByRef szErrorMessage As String, Optional ByVal bAllRooms As Boolean = False) As Boolean
        Dim cmd As SqlServerCe.SqlCeCommand
        Dim szSQL As String
        Dim dr As SqlServerCe.SqlCeDataReader
        Dim aRow As DataRow
        Dim d As New DateTime

        Try
            dat.Rows.Clear()
            If bAllRooms = True Then
                szSQL = "SELECT fldRoom, fldUser, fldComment, fldDateTime FROM tblTemperatureHeader"

            Else
                szSQL = "SELECT fldRoom, fldUser, fldComment, fldDateTime FROM tblTemperatureHeader WHERE fldRoom =@p0"
                ' Working with only 1 item.
            End If

            cmd = gcnn.CreateCommand()
            cmd.CommandText = szSQL
            If bAllRooms = False Then
                cmd.Parameters.Add(New SqlServerCe.SqlCeParameter("@p0", cmbRoom.Text))
            End If
            cmd.CommandType = CommandType.Text
            dr = cmd.ExecuteReader()
            While dr.Read()
                Try

                    aRow = dat.NewRow
                    aRow.Item(0) = dr.Item("fldRoom")
                    aRow.Item(1) = dr.Item("fldUser")
                    aRow.Item(2) = dr.Item("fldComment")
                    aRow.Item(3) = dr.Item("fldDateTime")

                    ' Date.Parse reads back the text written with Now.ToString; a row that fails
                    ' to parse is not added to dat.
                    d = Date.Parse(CStr(dr.Item("fldDateTime")))
                    dat.Rows.Add(aRow)
                    Me.lblISODay.Text = ToISODay(d)
                    Me.lblISOWeek.Text = ToISOWeek(d, True)

                Catch ex As Exception
                    System.Diagnostics.Debugger.Break()
                End Try
            End While
            Return (True)

        Catch ex As SqlServerCe.SqlCeException
            szErrorMessage = ex.Message
            Exit Function

        Finally

            If cmd Is Nothing = False Then
                cmd.Dispose()
            End If

            cmd = Nothing

            If dr Is Nothing = False Then

                If dr.IsClosed = False Then

                    dr.Close()
                    dr.Dispose()

                End If

            End If

            dr = Nothing
        End Try
    End Function

    ''' <summary>
    ''' After a user's room change, clears the air samples and the comment, then loads the batched
    ''' count, the header, the air samples and the lines for the new room in that order, stopping at
    ''' the first failure. It does nothing while the form is loading.
    ''' </summary>
    Private Sub cmbRoom_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbRoom.SelectedIndexChanged
        Dim szErrorMessage As String = String.Empty

        If mbFormIsLoading = True Then
            Exit Sub
        End If
        If mdatAir Is Nothing = False Then
            mdatAir.Rows.Clear()
        End If
        Me.grdAirTemp.DataSource = mdatAir
        Me.txtAirTemp.Text = String.Empty
        Me.txtComment.Text = String.Empty
        ' Clearing the comment can raise txtComment_TextChanged and set the flag, so this
        ' assignment decides the final value: whenever btnNext is enabled, the next Next press
        ' writes a header row for the new room even without edits.
        mbHeaderIsDirty = btnNext.Enabled
        Me.lblBatchedByRoom.Text = GetBatchedByRoomCount(cmbRoom.Text)
        ' The header load fills mdatHeader but does not put the stored comment back into
        ' txtComment.
        If LoadAnyExistingHeaderData(mdatHeader, szErrorMessage) = False Then
            MsgBox(szErrorMessage)
            Exit Sub
        Else
            If LoadAnyExistingAirSampleData(mdatAir, cmbRoom.Text, szErrorMessage) = False Then
                MsgBox(szErrorMessage)
                Exit Sub
            Else
                If LoadAnyExistingLineData(mdatLines, cmbRoom.Text, szErrorMessage) = False Then
                    MsgBox(szErrorMessage)
                    Exit Sub

                End If

            End If
        End If

    End Sub

    ''' <summary>
    ''' Returns the number of lines stored for szRoom, so two stored pallets for room A give 2; any
    ''' error gives 0.
    ''' </summary>
    Private Function GetBatchedByRoomCount(ByVal szRoom As String) As Integer
        Dim cmd As SqlServerCe.SqlCeCommand
        Dim iCount As Integer = 0

        Try
            cmd = gcnn.CreateCommand()
            cmd.CommandText = "SELECT COUNT(*) AS PalletCount FROM tblTemperatureLine WHERE fldRoom =@p0"
            cmd.Parameters.Add(New SqlServerCe.SqlCeParameter("@p0", szRoom))
            iCount = CInt(cmd.ExecuteScalar())
            Return iCount
        Catch ex As SqlServerCe.SqlCeException
            Return 0
        Catch ex As Exception
            Return 0

        Finally

            If cmd Is Nothing = False Then cmd.Dispose()
            cmd = Nothing

        End Try


    End Function
    ''' <summary>
    ''' Same count taken over every room; tab 1 and DealWithScan show it on the send button.
    ''' </summary>
    Private Function GetBatchedCount() As Integer
        Dim cmd As SqlServerCe.SqlCeCommand
        Dim iCount As Integer = 0

        Try
            cmd = gcnn.CreateCommand()
            cmd.CommandText = "SELECT COUNT(*) AS PalletCount FROM tblTemperatureLine"
            iCount = CInt(cmd.ExecuteScalar())
            Return iCount
        Catch ex As SqlServerCe.SqlCeException
            Return 0
        Catch ex As Exception
            Return 0

        Finally

            If cmd Is Nothing = False Then cmd.Dispose()
            cmd = Nothing

        End Try


    End Function

    ''' <summary>
    ''' Only edits made after loading mark the header dirty.
    ''' </summary>
    Private Sub txtComment_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtComment.TextChanged
        If mbFormIsLoading = True Then
            Exit Sub
        End If
        mbHeaderIsDirty = True
    End Sub

    ''' <summary>
    ''' Deletes the selected pallet's line for the current room, using the mdatLines row at the
    ''' pallet grid's current index, then reloads the lines so the grid and the count follow. An
    ''' index out of range does nothing.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim szErrorMessage As String = String.Empty
        Dim szSQL As String = String.Empty
        Dim aRow As DataRow

        Try
            aRow = mdatLines.Rows(Me.grdPallets.CurrentRowIndex)
        Catch ex As Exception
            Exit Sub
        End Try
        szSQL = "DELETE tblTemperatureLine WHERE fldPallet =@p0 AND fldRoom =@p1"
        If ExecuteQueryWithValues(BeginEnd.gcnn, szSQL, szErrorMessage, aRow.Item(0).ToString(), cmbRoom.Text) = False Then
            MsgBox(szErrorMessage)
            Exit Sub
        Else
            'Refresh DataGrid
            If LoadAnyExistingLineData(mdatLines, cmbRoom.Text, szErrorMessage) = False Then
                MsgBox(szErrorMessage)
                Exit Sub
            End If
        End If

    End Sub
    ''' <summary>
    ''' Week number from GregorianCalendar with weeks starting on Monday and week 1 being the first
    ''' week with at least four days in the new year. With autoRound, any result above 52 becomes 1,
    ''' so a date in week 53 is shown as week 1.
    ''' </summary>
    Private Function ToISOWeek(ByVal Value As System.DateTime, ByVal autoRound As Boolean) As Integer
        'This function calculates the ISO Week using the .NET Framework

        Dim IsoWeekNumber As Integer = 1
        Dim Calendar As New System.Globalization.GregorianCalendar
        Calendar.CalendarType = System.Globalization.GregorianCalendarTypes.USEnglish
        IsoWeekNumber = Calendar.GetWeekOfYear(Value, System.Globalization.CalendarWeekRule.FirstFourDayWeek, DayOfWeek.Monday)
        If autoRound = True Then
            If IsoWeekNumber > 52 Then
                IsoWeekNumber = 1
            End If
        End If
        Return IsoWeekNumber
    End Function

    ''' <summary>
    ''' Maps DayOfWeek (Sunday 0 to Saturday 6) to 1 for Monday through 7 for Sunday; Sunday's 0
    ''' becomes 7.
    ''' </summary>
    Private Function ToISODay(ByVal value As Date) As Integer
        Dim DayOfWeekNumber As Integer
        Dim cal As New System.Globalization.GregorianCalendar
        cal.CalendarType = System.Globalization.GregorianCalendarTypes.Localized
        Dim iDayOfWeek As DayOfWeek = cal.GetDayOfWeek(value)
        DayOfWeekNumber = CInt(iDayOfWeek)
        If DayOfWeekNumber = 0 Then
            DayOfWeekNumber = 7
        End If
        Return DayOfWeekNumber
    End Function


    ''' <summary>
    ''' Sends each room that has a header row, one post per room, and after each successful post
    ''' deletes that room's header, air-sample and line rows. A failed post or delete stops the
    ''' loop, and rooms already sent stay deleted. After the last room the form is reset and the
    ''' user can start another room or close.
    ''' </summary>
    Private Sub btnSend_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSend.Click
        Dim szError As String = String.Empty
        Dim szSQL As String = String.Empty
        Dim szRoomData As String = String.Empty
        Dim szString As String = String.Empty
        Dim szData As String = String.Empty
        Dim aRow As DataRow
        Dim aLineRow As DataRow
        Dim aAirRow As DataRow
        Dim iBatchCount As Integer = 0
        Dim szFinalSummary As String = Nothing

        Try
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            ' bAllRooms True loads the headers of every room, so the loop covers each room with a
            ' stored header; lines of a room without a header row are not sent.
            If LoadAnyExistingHeaderData(mdatHeader, szError, True) = False Then
                MsgBox(szError, MsgBoxStyle.Exclamation, "Cannot Load Header Data")
                Exit Sub
            End If

            'Loop Through all temperature rooms that have been scanned
            'and format GrandString for sending.
            For Each aRow In mdatHeader.Rows
                iBatchCount = 0

                szData = CStr(aRow.Item("fldRoom"))
                iBatchCount = GetBatchedByRoomCount(szData)

                ' The first section holds room, header time as dd/MM/yyyy hh:mm:ss tt (12-hour
                ' clock with AM/PM), user and comment, separated by commas.
                szRoomData = aRow.Item("fldRoom") & "," & Date.Parse(CStr(aRow.Item("fldDateTime"))).ToString("dd/MM/yyyy hh:mm:ss tt") & "," & aRow.Item("fldUser") & "," & aRow.Item("fldComment")


                szString = szRoomData & "||"
                szRoomData = String.Empty
                'Go get Air Temps for this room
                If LoadAnyExistingAirSampleData(mdatAir, szData, szError) = False Then
                    MsgBox(szError, MsgBoxStyle.Exclamation, "Air Temp Error")
                End If

                For Each aAirRow In mdatAir.Rows
                    szRoomData = szRoomData & aAirRow.Item("Temp") & ","
                Next
                ' The second section is the air temperatures joined by commas, so 3.5 and 4 give
                ' "3.5,4"; with no samples a single space is sent, so the section is never empty.
                If Len(szRoomData) > 0 Then
                    'strip last comma
                    szRoomData = Mid(szRoomData, 1, Len(szRoomData) - 1)
                Else
                    szRoomData = " "
                End If

                ' Sections are separated by "||", giving header||air temperatures||pallet lines.
                szString = szString & szRoomData & "||"

                szRoomData = String.Empty
                'Go get Pallets lines for this room
                If LoadAnyExistingLineData(mdatLines, szData, szError) = False Then
                    MsgBox(szError, MsgBoxStyle.Exclamation, "Load Room Error")
                End If
                For Each aLineRow In mdatLines.Rows

                    ' Each line entry has pallet, the ExTemp and IntTemp columns, row, column,
                    ' height and the line time in the same format, joined by commas, and entries
                    ' are separated by a single "|".
                    szRoomData = szRoomData & (aLineRow.Item("Pallet") & "," & aLineRow.Item("ExTemp") & "," & aLineRow.Item("IntTemp") & "," & aLineRow.Item("Row") & "," & aLineRow.Item("Col") & "," & aLineRow.Item("Hei") & ",") & Date.Parse(CStr(aLineRow.Item("DateTime"))).ToString("dd/MM/yyyy hh:mm:ss tt") & "|"

                Next
                ' The trailing "|" is stripped; a room with no lines ends with an empty third
                ' section.
                If Len(szRoomData) > 0 Then
                    'strip last separator
                    szRoomData = Mid(szRoomData, 1, Len(szRoomData) - 1)
                End If
                szString = szString & szRoomData
                szRoomData = String.Empty

                'Send to Kiwi
                If BeginEnd.gwebKiwi.SendTemperatureDataToKiwi(szString, gszDatabaseConnection, gszUserName, szError) = False Then
                    MsgBox(szError, MsgBoxStyle.Exclamation, "Send To Kiwi Error")
                    Exit Sub
                End If

                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                'If send successfull, then remove records from Temperature tables.
                'tblTemperatureHeader
                szSQL = "DELETE tblTemperatureHeader WHERE fldRoom =@p0"
                If ExecuteQueryWithValues(BeginEnd.gcnn, szSQL, szError, szData) = False Then
                    MsgBox(szError)
                    Exit Sub
                End If

                'tblTemperatureHeaderAirTemp 
                szSQL = "DELETE tblTemperatureHeaderAirTemp WHERE fldRoom =@p0"
                If ExecuteQueryWithValues(BeginEnd.gcnn, szSQL, szError, szData) = False Then
                    MsgBox(szError)
                    Exit Sub
                End If

                'tblTemperatureLine
                szSQL = "DELETE tblTemperatureLine WHERE fldRoom =@p0"
                If ExecuteQueryWithValues(BeginEnd.gcnn, szSQL, szError, szData) = False Then
                    MsgBox(szError)
                    Exit Sub
                End If

                ' Adds one summary line per room, such as "A - 3 pallets.", using the count taken
                ' before the deletes.
                szFinalSummary = szFinalSummary & szData & " - " & iBatchCount.ToString & " pallets." & vbCrLf
            Next
            ResetForm()

            If MsgBox(szFinalSummary & "Do you wish to capture Temperatures for another Room?", MsgBoxStyle.YesNo, "New Room") = MsgBoxResult.No Then
                CloseForm()
            End If

        Catch ex As Exception
            MsgBox("Send Data Exception :" & ex.Message)
        Finally
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Clears the three tables, both grids and every entry field, restores today's ISO week and
    ''' day, resets the sample counter, then returns to the placeholder room and the first tab. If
    ''' the combo index changes, cmbRoom_SelectedIndexChanged runs and loads data for the
    ''' placeholder entry.
    ''' </summary>
    Private Sub ResetForm()
        Dim szError As String = String.Empty
        Dim szErrorMessage As String = String.Empty

        mdatHeader.Rows.Clear()
        mdatAir.Rows.Clear()
        mdatLines.Rows.Clear()

        Me.grdPallets.DataSource = mdatLines
        Me.grdPallets.Refresh()
        Me.grdAirTemp.DataSource = mdatAir
        Me.grdAirTemp.Refresh()

        'Clear Textboxes
        lblPalletCount.Text = ""
        txtInternal.Text = ""
        txtExternal.Text = ""
        txtRow.Text = ""
        txtColumn.Text = ""
        txtHeight.Text = ""

        txtPalletNumber.Text = ""
        lblISOWeek.Text = ToISOWeek(Now, True)
        lblISODay.Text = ToISODay(Now)
        txtAirTemp.Text = ""
        txtComment.Text = ""
        mAirSampleCount = 0
        cmbRoom.SelectedIndex = 0

        tab.SelectedIndex = 0

    End Sub

    ''' <summary>
    ''' Enter moves focus from row to column, height, internal and external, then to the pallet box,
    ''' where Enter triggers the save.
    ''' </summary>
    Private Sub txtRow_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtRow.KeyDown
        If e.KeyCode = Keys.Enter Then
            txtColumn.Focus()
            txtColumn.SelectAll()
        End If
    End Sub

    Private Sub txtColumn_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtColumn.KeyDown
        If e.KeyCode = Keys.Enter Then
            txtHeight.Focus()
            txtHeight.SelectAll()
        End If
    End Sub

    Private Sub txtHeight_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtHeight.KeyDown
        If e.KeyCode = Keys.Enter Then
            txtInternal.Focus()
            txtInternal.SelectAll()
        End If
    End Sub


    Private Sub txtInternal_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtInternal.KeyDown
        If e.KeyCode = Keys.Enter Then
            txtExternal.Focus()
            txtExternal.SelectAll()
        End If
    End Sub

    Private Sub txtExternal_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtExternal.KeyDown
        If e.KeyCode = Keys.Enter Then
            txtPalletNumber.Focus()
            txtPalletNumber.SelectAll()
        End If
    End Sub

    ''' <summary>
    ''' Refreshes counts when a tab is shown: tab 0 shows the batched lines of this room, and tab 1
    ''' enables the send button only when some room has lines, showing the total on it.
    ''' </summary>
    Private Sub tab_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tab.SelectedIndexChanged
        Dim iBatchCount As Integer

        Select Case tab.SelectedIndex
            Case 0
                'ROOM SCREEN
                lblBatchedByRoom.Text = GetBatchedByRoomCount(cmbRoom.Text)
            Case 1
                'PALLET SCREEN
                btnSend.Text = "Send All"
                btnSend.Enabled = False
                iBatchCount = GetBatchedCount()
                If iBatchCount > 0 Then
                    btnSend.Text = "Send All (" & iBatchCount & ")"
                    btnSend.Enabled = True
                End If

        End Select
    End Sub



End Class

' Loads and caches the lookup masterdata (bin locations, pick companies, truck companies, bin
' types) for the bin receipts form, then lays the form out from saved settings. When the RF link
' is up, OpenForm downloads the masterdata, empties the four local SQL CE tables and re-inserts
' every downloaded row. When it is offline, OpenForm refills the dataset from those tables, but
' only if all four already hold rows. The first row of each table then fills the matching text
' boxes. LoadingProgress drives the progress bar through these steps.
Imports IxnoLor.RadSqlHelper
Imports System.Data.SqlServerCe

Partial Public Class GarnevikBinReceipts
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True only when all four DELETEs succeed. On an SqlCeException it returns False with
    ''' the message in szErrorMessage. Any other exception reaches the caller. Each command is
    ''' disposed before the next is created, and Finally disposes whichever command is still held.
    ''' </summary>
    Private Function pvtePurgeAllMasterdata(ByRef szErrorMessage As String) As Boolean

        Dim objCommand As SqlCeCommand

        Try
            objCommand = gcnn.CreateCommand
            objCommand.CommandText = "DELETE FROM tblBinLocations"
            objCommand.ExecuteNonQuery()
            objCommand.Dispose()

            objCommand = gcnn.CreateCommand
            objCommand.CommandText = "DELETE FROM tblPickCo"
            objCommand.ExecuteNonQuery()
            objCommand.Dispose()

            objCommand = gcnn.CreateCommand
            objCommand.CommandText = "DELETE FROM tblTruckCo"
            objCommand.ExecuteNonQuery()
            objCommand.Dispose()

            objCommand = gcnn.CreateCommand
            objCommand.CommandText = "DELETE FROM tblBinTypes"
            objCommand.ExecuteNonQuery()

            pvtePurgeAllMasterdata = True

        Catch objException As SqlCeException
            szErrorMessage = objException.Message
        Finally
            If objCommand IsNot Nothing Then
                objCommand.Dispose()
            End If
            objCommand = Nothing
        End Try
    End Function

    Public Sub OpenForm()
        Dim szErrorMessage As String
        Dim szSqlDirectory As String
        Dim eMasterdataSite As localhost1.eSite
        Dim lngLoop As Integer

        Try
            ' The settings file is read from this directory further down, after the masterdata is
            ' loaded.
            szSqlDirectory = GetPermanentMemoryPath()
            If gobjSetting.IsAvo Then
                eMasterdataSite = localhost1.eSite.ePelraLin
            Else
                eMasterdataSite = localhost1.eSite.eGarnevik
            End If

            '...uses the tabs, so don't show each and every control yet
            For Each ctrControl As Control In tabGarnevikBins.TabPages(0).Controls
                ctrControl.Visible = False
            Next
            proLoading.Visible = True

            If Not OnOpenFormCheck(20) Then
            End If

            mdstMasterdata = New DataSet
            mcolTruckDockets = New Collection
            mobjGarnevikBinReceiptSettings = New cGarnevikBinReceiptSettings

            If gobjRFConnection.IsConnected Then

                ' Online the bar counts 1 for the download, 1 per downloaded table and 1 for each
                ' of the four loaders. With four tables that is 1 + 4 + 4 = 9. LoadingProgress
                ' raises the maximum if more tables arrive.
                proLoading.Maximum = 9
                If gwebKiwi.GetMasterdata(gszUserName, gszDatabaseConnection, mdstMasterdata, eMasterdataSite, szErrorMessage) Then
                    LoadingProgress = LoadingProgress + 1 '2

                    '...repositories NSSType at a later date
                    If mdstMasterdata.Tables.Contains("NSSType") Then
                        ' Every remaining table is later written to a local table named "tbl" plus
                        ' its name, so removing this one means no insert is attempted into
                        ' tblNSSType.
                        mdstMasterdata.Tables.Remove("NSSType")
                    End If

                    ' The cache is emptied after a successful download because saving only inserts rows.
                    ' Without the purge, each online open would add the same rows again.
                    If Not pvtePurgeAllMasterdata(szErrorMessage) Then
                        ApplicationErrorHandler("GarnevikBinReceipts", "pvtePurgeAllMasterdata", szErrorMessage, True)
                        Exit Sub
                    End If

                    If Not pvteSaveMasterDataToSQLCE(mdstMasterdata, gcnn, szErrorMessage) Then
                        ApplicationErrorHandler("BinReceipts", "pvteSaveMasterDataToSQLCE", szErrorMessage, True)
                        Exit Sub
                    End If

                    ' The count check runs against the freshly saved local tables. The form still
                    ' uses the downloaded dataset in mdstMasterdata and does not reload it.
                    If Not pvteDoWeHaveMasterdata(szErrorMessage) Then
                        ApplicationErrorHandler("GarnevikBinReceipts", "pvteDoWeHaveMasterdata", szErrorMessage, True)
                        CloseForm()
                        Exit Sub
                    End If
                Else
                    ApplicationErrorHandler("GarnevikBinReceipts", "pvteDoWeHaveMasterdata", szErrorMessage, True)
                    CloseForm()
                    Exit Sub
                End If
            Else

                If pvteDoWeHaveMasterdata(szErrorMessage) Then

                    ' Offline the bar counts four table reads plus the four loaders, 4 + 4 = 8.
                    proLoading.Maximum = 8
                    '...if we are offline and we have masterdata then load it
                    If Not pvteGetMasterdataFromSQLCE(mdstMasterdata, gcnn, szErrorMessage) Then
                        ApplicationErrorHandler("GarnevikBinReceipts", "pvteGetMasterdataFromSQLCE", szErrorMessage, True)
                        Exit Sub
                    End If

                Else

                    ApplicationErrorHandler("GarnevikBinReceipts", "pvteDoWeHaveMasterdata", szErrorMessage, True)
                    CloseForm()
                    Exit Sub

                End If
            End If

            ' Cleared so the "FileNotFound" test below, and the catch block, see only messages
            ' written after this point.
            szErrorMessage = Nothing

            If mdstMasterdata.Tables.Count > 0 Then

                '...if no errors loading masterdata
                pvteLoadPickCo()    '3
                pvteLoadTruckCo()   '4
                pvteBinType()     '5
                pvteBinLocation()   '6
            Else

                '...throw error
                ApplicationErrorHandler("Garnevik Bin Receipts", "OpenForm", "No masterdata can be set.", True)
                Exit Sub
            End If

            ' If OpenRecord returns False the error is shown and the settings block still runs. If
            ' it returns True with "FileNotFound", the layout and prefix settings are skipped
            ' entirely.
            If Not mobjGarnevikBinReceiptSettings.OpenRecord(szSqlDirectory, szErrorMessage) Then
                ApplicationErrorHandler("GarnevikBinReceipts", "mobjGarnevikBinReceiptSettings.OpenRecord", szErrorMessage, True)
            Else

                If szErrorMessage = "FileNotFound" Then GoTo DefaultSettings
            End If

            With mobjGarnevikBinReceiptSettings

                ' The same four settings values are assigned four times, once with
                ' mlTruckDocketTabPage at each of 0 to 3, one pass per truck docket tab.
                For lngLoop = 0 To 3
                    mlTruckDocketTabPage = lngLoop
                    TruckCo = .TruckCo
                    PickCo = .PickCo
                    BinType = .BinType
                    BinLocation = .TargetLocation
                Next

                '...Set these values in case  they override them.
                If mobjGarnevikBinReceiptSettings.UseAimer Then CType(gobjScanner1, cScanControlHHP).AimTime = mobjGarnevikBinReceiptSettings.AimTime

                '...see if the scanner has a truckno field
                If mobjGarnevikBinReceiptSettings.UseTruckNo Then
                    ' Narrows the truck company box to 48 and shows a truck number field limited
                    ' to 6 characters.
                    txtTruckCo.Width = 48
                    lblTruckNo.Visible = True
                    txtTruckNo.Visible = True
                    txtTruckNo.MaxLength = 6
                End If

                If mobjGarnevikBinReceiptSettings.UseFruitTemp Then
                    ' Reuses the tab 1 pick company box as a two-character fruit temperature
                    ' defaulting to 10. This overwrites the value pvteLoadPickCo put there, while
                    ' tabs 2 to 4 keep their pick company.
                    Label3.Text = "Fruit Temp:"
                    txtPickCo.Width = 42
                    txtPickCo.MaxLength = 2
                    txtPickCo.Text = 10
                End If

                If mobjGarnevikBinReceiptSettings.UseBinPickDate Then
                    ' Moves the bin picked date fields, hides the per-tab date picked fields on
                    ' all four docket tabs, moves each tab's received date, quantity and end-truck
                    ' controls to new positions, and resizes the docket tab control.
                    Label36.Location = New Point(5, 160)
                    txtBinPickedDateDay.Location = New Point(108, 158)
                    txtBinPickedDateMonth.Location = New Point(147, 158)
                    txtBinPickedDateYear.Location = New Point(185, 158)

                    Label9.Visible = False
                    txtDatePickedDay.Visible = False
                    txtDatePickedMonth.Visible = False
                    txtDatePickedYear.Visible = False
                    Label15.Visible = False
                    txtTab2DatePickedDay.Visible = False
                    txtTab2DatePickedMonth.Visible = False
                    txtTab2DatePickedYear.Visible = False
                    Label22.Visible = False
                    txtTab3DatePickedDay.Visible = False
                    txtTab3DatePickedMonth.Visible = False
                    txtTab3DatePickedYear.Visible = False
                    Label29.Visible = False
                    txtTab4DatePickedDay.Visible = False
                    txtTab4DatePickedMonth.Visible = False
                    txtTab4DatePickedYear.Visible = False

                    Label6.Location = New Point(4, 92)
                    txtDateRecieved.Location = New Point(96, 90)
                    Label4.Location = New Point(4, 114)
                    txtExpectedQuantity.Location = New Point(96, 111)
                    chkEndTruck.Location = New Point(144, 114)

                    Label16.Location = New Point(4, 92)
                    txtTab2DateRecieved.Location = New Point(96, 90)
                    Label18.Location = New Point(4, 116)
                    txtTab2ExpectedQuantity.Location = New Point(96, 111)
                    chkTab2EndTruck.Location = New Point(144, 114)

                    Label23.Location = New Point(4, 92)
                    txtTab3DateRecieved.Location = New Point(96, 90)
                    Label25.Location = New Point(4, 116)
                    txtTab3ExpectedQuantity.Location = New Point(96, 111)
                    chkTab3EndTruck.Location = New Point(144, 114)

                    Label30.Location = New Point(4, 92)
                    txtTab4DateRecieved.Location = New Point(96, 90)
                    Label32.Location = New Point(4, 116)
                    txtTab4ExpectedQuantity.Location = New Point(96, 111)
                    chkTab4EndTruck.Location = New Point(144, 114)

                    tabTruckDockets.Size = New System.Drawing.Size(610, 156)

                End If

                ' Copies the four prefixes from the settings record into form fields. These lines
                ' are skipped on the FileNotFound path.
                mszDocketNoPrefix = mobjGarnevikBinReceiptSettings.DocketNoPrefix
                mszTruckCoPrefix = mobjGarnevikBinReceiptSettings.TruckCoPrefix
                mszPickGangPrefix = mobjGarnevikBinReceiptSettings.PickGangPrefix
                mszBinLocationPrefix = mobjGarnevikBinReceiptSettings.BinLocationPrefix
            End With

' Both the normal path and the FileNotFound jump arrive here. Every page 0 control hidden at the
' start is shown again.
DefaultSettings:

            For Each ctrControl As Control In tabGarnevikBins.TabPages(0).Controls
                ctrControl.Visible = True
            Next
            proLoading.Visible = False

            '...get the Reception Date and default the dates picked to it
            '...disable all tabs except tab1
            For lngLoop = 1 To 3
                ' Only the first truck docket tab is left enabled.
                tabTruckDockets.TabPages(lngLoop).Enabled = False
            Next
            DateRecieved = Now

            ' Gives each of the four docket tabs the same picked date as the received time.
            ' mlTruckDocketTabPage is then reset to 0, so later code starts on the first tab.
            For lngLoop = 0 To 3
                mlTruckDocketTabPage = lngLoop
                DatePicked = DateRecieved
            Next
            ' Drops the time of day. A received time of 14:35 gives a bin picked date at 00:00 on
            ' the same day.
            BinDatePicked = New DateTime(DateRecieved.Year, DateRecieved.Month, DateRecieved.Day)
            mlTruckDocketTabPage = 0

            '...for some reason when called by BinReceipts the cursor
            '...doesn't go back to the default
            Cursor.Current = Cursors.Default
            txtDocketNumber.Focus()

        Catch ex As Exception
            ' In VB an empty string equals Nothing, so the exception text is used only when no
            ' earlier step left a message. Otherwise that earlier message, for example from
            ' OpenRecord, is reported instead.
            Select Case szErrorMessage : Case Nothing : szErrorMessage = ex.Message : End Select
            ApplicationErrorHandler("GarnevikBinReceipts", "OpenForm", szErrorMessage, True)
            CloseForm()
        End Try

    End Sub

    Private Sub GarnevikBinReceipts_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        Dim intSelectedIndex As Integer

        '...these are 2 separate if statements because the second one will fail the first time
        '...if we combine them
        intSelectedIndex = e.KeyValue - 49
        If intSelectedIndex >= 0 And intSelectedIndex <= 3 Then
            If tabGarnevikBins.SelectedIndex <> intSelectedIndex Then
                tabGarnevikBins.SelectedIndex = intSelectedIndex
            End If
        End If
    End Sub

    Public Function pvteDoWeHaveMasterdata(ByRef szErrorMessage As String) As Boolean

        Dim objCommand As SqlCeCommand
        Dim dtrReader As SqlCeDataReader
        Dim szSQLStatement As String
        Dim szErrorTables As String
        Dim szTableName As String
        ' Starts at -1 and rises once per non-empty table, so it reaches 3 only when all four
        ' tables have rows.
        Dim lngColumns As Integer = -1
        Dim lngLoop As Integer

        Try
            ' The missing table names are appended to this header. On success the text is left in
            ' place, but callers use it only when the result is False.
            szErrorMessage = "You do not have all required Masterdata. Missing :" & vbNewLine

            For lngLoop = 0 To 3

                Select Case lngLoop
                    Case 0
                        szTableName = "tblBinLocations"
                    Case 1
                        szTableName = "tblPickCo"
                    Case 2
                        szTableName = "tblTruckCo"
                    Case 3
                        szTableName = "tblBinTypes"
                End Select

                szSQLStatement = "SELECT COUNT(*) as NoOfRecords FROM " & szTableName

                objCommand = gcnn.CreateCommand
                objCommand.CommandText = szSQLStatement
                objCommand.CommandType = CommandType.Text
                dtrReader = objCommand.ExecuteReader

                ' Strips the "tbl" prefix for display, so "tblPickCo" is listed as "PickCo". The
                ' name is cleared again if the table has rows.
                szErrorTables = Mid(szTableName, 4, Len(szTableName) - 3) & vbNewLine

                ' COUNT(*) returns exactly one row, so this loop body runs once per table.
                While dtrReader.Read
                    If dtrReader(("NoOfRecords")) > 0 Then
                        lngColumns += 1
                        szErrorTables = ""
                    End If

                End While

                szErrorMessage = szErrorMessage & szErrorTables
                dtrReader.Close()
                objCommand.Dispose()
            Next

            If lngColumns = 3 Then
                pvteDoWeHaveMasterdata = True
            End If

        Catch objException As SqlCeException
            ' A database error replaces the list of missing tables and the function returns False.
            szErrorMessage = objException.Message
        Finally
            If objCommand IsNot Nothing Then
                objCommand.Dispose()
            End If
            objCommand = Nothing
            If dtrReader IsNot Nothing Then
                If dtrReader.IsClosed = False Then
                    dtrReader.Close()
                    dtrReader.Dispose()
                End If
            End If
            dtrReader = Nothing
        End Try
    End Function

    Private Function pvteSaveMasterDataToSQLCE(ByRef dst As DataSet, ByRef cnn As SqlCeConnection, ByRef szErrorMessage As String) As Boolean

        Dim dtTable As New DataTable
        Dim drRow As DataRow
        Dim dtTable1 As DataTable
        Dim szTableName As String

        Try
            ' Each table in the dataset goes to the local table "tbl" plus its name, and only
            ' column 1 of each row is stored. A row that fails is reported and skipped, and the
            ' function still returns True. Only an exception from outside the row saves makes it
            ' return False.
            For Each dtTable In dst.Tables
                dtTable1 = New DataTable
                szTableName = "tbl" & dtTable.TableName
                LoadingProgress = LoadingProgress + 1

                For Each drRow In dtTable.Rows
                    If Not pvteSaveMasterdataRecord(cnn, szTableName, drRow(1), szErrorMessage) Then
                        ApplicationErrorHandler("GarnevikBinReceipt", "pvteSaveMasterdataRecord", szErrorMessage, True)
                    End If
                Next
            Next
            Return True

        Catch ex As Exception
            szErrorMessage = ex.Message
        Finally
        End Try
    End Function

    Private Function pvteSaveMasterdataRecord(ByRef cnn As SqlCeConnection, ByVal szTableName As String, ByVal szValue As String, ByRef szErrorMessage As String) As Boolean

        Dim objetCommand As SqlCeCommand
        Dim szDescription As String
        Try
            objetCommand = cnn.CreateCommand
            ' Single quotes are removed from the description. Replace gives Nothing for an empty
            ' input, and the next line turns that back into an empty string before it becomes the
            ' parameter value.
            szDescription = Replace(szValue, "'", "")
            If szDescription Is Nothing Then szDescription = ""
            objetCommand.CommandText = "INSERT INTO " & szTableName & " (fldDescription) " _
                                & "VALUES (@fldDescription)"
            ' The description is sent as a parameter. Only the table name is concatenated into the
            ' SQL.
            objetCommand.Parameters.Add(New SqlCeParameter("@fldDescription", szDescription))
            objetCommand.ExecuteNonQuery()
            pvteSaveMasterdataRecord = True

        Catch ex As SqlCeException
            ' Database errors go through RadSqlHelper.GetSqlError with szErrorMessage, while other
            ' exceptions keep their own message. Either way the function returns False.
            RadSqlHelper.GetSqlError(ex, szErrorMessage)

        Catch ex As Exception
            szErrorMessage = ex.Message
        Finally
            If objetCommand IsNot Nothing Then
                objetCommand.Dispose()
            End If
            objetCommand = Nothing
        End Try
    End Function

    Private Sub pvteLoadPickCo()

        Dim szList() As String

        Try
            '...we only ever get 1 row back so get the 1st record
            szList = Split(mdstMasterdata.Tables("PickCo").Rows(0)(1), " - ")
            Me.txtPickCo.Text = szList(0)
            Me.txtTab2PickCo.Text = szList(0)
            Me.txtTab3PickCo.Text = szList(0)
            Me.txtTab4PickCo.Text = szList(0)

            LoadingProgress = LoadingProgress + 1

        Catch ex As Exception
        End Try

    End Sub

    Private Sub pvteLoadTruckCo()

        Dim szList() As String

        Try
            '...we only ever get 1 row back so get the 1st record
            szList = Split(mdstMasterdata.Tables("TruckCo").Rows(0)(1), " - ")
            txtTruckCo.Text = szList(0)
            txtTab2TruckCo.Text = szList(0)
            txtTab3TruckCo.Text = szList(0)
            txtTab4TruckCo.Text = szList(0)

            LoadingProgress = LoadingProgress + 1

        Catch ex As Exception
        End Try

    End Sub

    Private Sub pvteBinType()

        Dim szList() As String

        Try
            ' Unlike the other loaders, the bin type fills only the tab 1 box. Its value is also
            ' appended to each scanned bin.
            szList = Split(mdstMasterdata.Tables("BinTypes").Rows(0)(1), " - ")
            txtBinType.Text = szList(0)
            LoadingProgress = LoadingProgress + 1

        Catch ex As Exception

        End Try

    End Sub

    Private Sub pvteBinLocation()

        Dim szList() As String

        Try
            ' Same split; the first part fills the bin location box on all four tabs.
            szList = Split(mdstMasterdata.Tables("BinLocations").Rows(0)(1), " - ")
            Me.txtBinLocation.Text = szList(0)
            Me.txtTab2BinLocation.Text = szList(0)
            Me.txtTab3BinLocation.Text = szList(0)
            Me.txtTab4BinLocation.Text = szList(0)
            LoadingProgress = LoadingProgress + 1

        Catch ex As Exception

        End Try

    End Sub

    Private Property LoadingProgress() As Integer
        Set(ByVal Value As Integer)
            '...need this property as it is possible we won't always know in advance how many masterdata records will
            '...be in the list, so this property increases the maximum number of the progressbar control
            If Value > proLoading.Maximum Then
                proLoading.Maximum += 1
            End If

            proLoading.Value += 1
        End Set
        Get
            LoadingProgress = proLoading.Value
        End Get
    End Property

    Private Function pvteGetMasterdataFromSQLCE(ByRef dst As DataSet, ByRef cnn As SqlCeConnection, ByRef szErrorMessage As String) As Boolean

        Dim adpter As New SqlCeDataAdapter
        Dim objCommand As SqlCeCommand
        Dim lngLoop As Integer
        Dim szTable As String
        Dim dtTable As DataTable

        Try
            ' Reads the same four tables that pvteDoWeHaveMasterdata checks. Each DataTable is
            ' named without the "tbl" prefix, for example "PickCo", which is the name the loaders
            ' look up.
            For lngLoop = 0 To 3
                dtTable = New DataTable
                LoadingProgress = LoadingProgress + 1
                Select Case lngLoop
                    Case 0
                        szTable = "tblBinLocations"
                    Case 1
                        szTable = "tblPickCo"
                    Case 2
                        szTable = "tblTruckCo"
                    Case 3
                        szTable = "tblBinTypes"
                End Select

                dtTable.TableName = Replace(szTable, "tbl", "")
                objCommand = cnn.CreateCommand
                objCommand.CommandText = "SELECT * FROM " & szTable

                ' One adapter is reused, and its select command is swapped for each table. If a
                ' table fails, the tables already added stay in dst and the function returns
                ' False.
                adpter.SelectCommand = objCommand
                adpter.Fill(dtTable)
                objCommand.Dispose()
                dst.Tables.Add(dtTable)
            Next

            Return True
        Catch ex As Exception
            szErrorMessage = ex.Message
        Finally
            If adpter IsNot Nothing Then
                adpter.Dispose()
            End If
            adpter = Nothing

            If objCommand IsNot Nothing Then
                objCommand.Dispose()
            End If
            objCommand = Nothing
        End Try

    End Function

    Private Sub txtScanBin_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtScanBin.KeyPress

        Dim szErrorMessage As String

        ' KeyPress fires before the typed key is added to the text, so mszScan holds the text as
        ' it was before this key.
        mszScan = txtScanBin.Text
        ' Only Enter on exactly 10 characters submits the bin. It is sent as "text,bin type", and
        ' any other length is ignored.
        If e.KeyChar = Chr(Keys.Enter) And Len(txtScanBin.Text) = 10 Then
            'the scanner ain't so clever.
            If Not pvteProcessBin(txtScanBin.Text & "," & BinType, szErrorMessage) Then
                ApplicationErrorHandler("GarnevikBinReceipts", "pvteProcessBin", szErrorMessage, True)
                ' Failures are logged only when logging is enabled in the settings, with the
                ' message and the current time.
                If mobjGarnevikBinReceiptSettings.EnableLogging Then WriteToLog("GarnevikBins", "Manual Bin Entry Error:" & szErrorMessage & " : " & Now(), True)
            End If

        End If
    End Sub

    Private Sub btnScreen1Close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnScreen1Close.Click
        CloseForm()
    End Sub

    Public Sub CloseForm()
        ' Releases the scanner and the masterdata, and resets the progress bar before closing. The
        ' bar value is zeroed before its maximum, so the value stays within range.
        pvteUnSetupScanner()
        mdstMasterdata = Nothing
        proLoading.Value = 0
        proLoading.Maximum = 0
        Me.Close()
    End Sub

    Private Sub pvteOpenTab1()
        tabGarnevikBins.SelectedIndex = 0
        Me.Text = "Scan Bins"
        txtDocketNumber.Focus()

    End Sub

    Private Sub pvteOpenTab2()

        Dim szErrorMessage As String
        tabGarnevikBins.SelectedIndex = 1
        Me.Text = "Bin List"
        ' The delete docket button depends on the docket list having items. The delete and process
        ' buttons depend on the grid showing rows. None of them change when loading the list
        ' fails.
        If Not pvteGetDocketList(szErrorMessage) Then
            ApplicationErrorHandler("GarnevikBinReceipts", "pvteGetDocketList", szErrorMessage, True)
        Else
            If cmbBinListDockets.Items.Count > 0 Then
                btnBinListDeleteDocket.Enabled = True
            Else
                btnBinListDeleteDocket.Enabled = False
            End If

            If grdBinList.VisibleRowCount > 0 Then
                btnBinListDelete.Enabled = True
                btnBinListProcessDockets.Enabled = True
            Else
                btnBinListDelete.Enabled = False
                btnBinListProcessDockets.Enabled = False
            End If
        End If
    End Sub

End Class

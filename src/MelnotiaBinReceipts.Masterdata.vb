' Supports the bin receipt form by moving masterdata lists between a DataSet and local SQL CE
' tables, binding them to combo boxes, deleting and scanning bins, and reloading an existing
' receipt. Tables carry a "tbl" prefix in the database and drop it in the DataSet, so the loader
' and the combo binders meet on names such as PickCo. Remote work goes through gwebKiwi with
' gszUserName and gszDatabaseConnection. Loading steps add to LoadingProgress, and each message
' box is wrapped in mbFormIsLoading = True/False because the Deactivate handler closes the form
' whenever that flag is clear.
Imports System.Data.SqlServerCe

Partial Public Class MelnotiaBinReceipts
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

#End Region

#Region "Member Variables"
    Private Enum ePage
        eNewReciept
        eMaturityArea
        eScanBins
        eManualBinEntry
        eReceiptSummary
        eBinList
        eReceiptOut
    End Enum

    Private Enum eReceiptType
        eReceiptIn
        eReceiptOut
    End Enum


    ''' <summary>
    ''' Passed to pvteProcessBin to mark a bin as barcode-scanned rather than typed in.
    ''' </summary>
    Private Enum eScanType
        eScanned
        eManual
    End Enum

    ''' <summary>
    ''' Members run 0 to 5 in declared order, and the masterdata loops match their integer counter
    ''' against them, so reordering or inserting members changes which table each counter value
    ''' reads.
    ''' </summary>
    Private Enum eMasterdataTables
        eBinLocations
        ePickCo
        eTruckCo
        eBinTypes
        eVariety
        eGrowMethod

    End Enum
#End Region

    ''' <summary>
    ''' Deletes the bin in the grid's current row through the web service, then reloads the list and
    ''' lowers the matching area counts. Returns True as soon as the delete succeeds, even if the
    ''' reload then fails; any failure shows a message and leaves the result False.
    ''' </summary>
    Private Function pvteDeleteBin(ByRef szErrorMessage As String) As Boolean
        Dim nCurCell As Integer
        Dim dstBinList As DataSet
        Dim dtChildTable As DataTable
        Dim bHaveBins As Boolean
        Dim objAreaCount As MaturityAreaCount

        nCurCell = grdBinList.CurrentRowIndex
        dtChildTable = New DataTable
        dstBinList = New DataSet
        Dim szBinNumber As String
        Dim szScannedValue As String
        Dim szReceiptNo As String
        Dim bZone As String
        Dim bMaturityArea As String


        Cursor.Current = Cursors.WaitCursor
        dtChildTable = CType(grdBinList.DataSource, DataTable)

        ' Grid columns are read by position: 0 is the bin number, 1 the maturity area and 4 the
        ' zone sent with the delete.
        szBinNumber = CType(dtChildTable.Rows.Item(nCurCell).Item(0), String)
        szReceiptNo = ReceiptNo.ToString
        bZone = CType(dtChildTable.Rows.Item(nCurCell).Item(4), String)
        bMaturityArea = CType(dtChildTable.Rows.Item(nCurCell).Item(1), String)

        If gwebKiwi.DeleteBin(gszUserName, gszDatabaseConnection, szReceiptNo, szBinNumber, bZone, localhost1.eSite.eMelnotia, szErrorMessage) Then
            BinsScanned -= 1
            ' Set before the reload, so a failed reload still reports the delete as done.
            pvteDeleteBin = True
            If gwebKiwi.GetBinList(gszUserName, gszDatabaseConnection, dstBinList, ReceiptNo.ToString, localhost1.eSite.eMelnotia, szErrorMessage) Then
                '5 Show the BinList Form
                grdBinList.DataSource = dstBinList.Tables("BinList")

                ' A missing table and an empty one both count as having no bins.
                If Not dstBinList.Tables("BinList") Is Nothing AndAlso dstBinList.Tables("BinList").Rows.Count > 0 Then
                    bHaveBins = True
                Else
                    bHaveBins = False
                End If

                'Below we are updating the figures on screen
                For Each objAreaCount In mcolMaturityAreas

                    ' Matching is by exact description text, so each entry with that description
                    ' is lowered.
                    If objAreaCount.Description = bMaturityArea Then
                        objAreaCount.Count -= 1
                    End If

                Next

                'This sets the screen total if the user happens to be on that screen when deleting
                If MaturityArea = bMaturityArea Then
                    ' Keeps the count shown for the area currently on screen in step with the
                    ' collection.
                    CurrentMaturityAreaCount -= 1
                End If

                'The delete button is only available while there are bins left
                btnScreen6Delete.Enabled = bHaveBins
            Else
                '2 Handle Error
                mbFormIsLoading = True
                ' The flag stops the Deactivate handler from closing the form while the message
                ' box holds focus.
                MsgBox(szErrorMessage, MsgBoxStyle.Information, "KiwiPlus Error")
                mbFormIsLoading = False
            End If
        Else
            '2 Handle Error
            mbFormIsLoading = True
            MsgBox(szErrorMessage, MsgBoxStyle.Exclamation, "KiwiPlus Error")
            mbFormIsLoading = False
        End If

        ' Runs whether or not the delete worked. For a 10-bin receipt with 10 scanned, deleting
        ' one leaves 9, so Manual and Scan are enabled again for a replacement bin.
        If BinsScanned = NoOfBins Then
            btnScreen6Manual.Enabled = False
            btnScreen6ScanBins.Enabled = False
        Else
            btnScreen6Manual.Enabled = True
            btnScreen6ScanBins.Enabled = True
        End If
        Cursor.Current = Cursors.Default
    End Function

    Public Function pvteDoWeHaveMasterdata(ByRef szErrorMessage As String) As Boolean
        Dim objCommand As SqlCeCommand
        ' Starts at -1, so it reaches 4 only after five tables each return rows.
        Dim lCount As Integer = -1

        Try
            Dim lLoop As Integer
            Dim szSQL As String
            Dim szTable As String
            ' Counter values 1 to 5 cover PickCo through GrowMethod; eBinLocations is 0 and is not
            ' checked here.
            For lLoop = 1 To 5
                Select Case lLoop
                    Case eMasterdataTables.eBinLocations
                        szTable = "tblBinLocations"
                    Case eMasterdataTables.ePickCo
                        szTable = "tblPickCo"
                    Case eMasterdataTables.eTruckCo
                        szTable = "tblTruckCo"
                    Case eMasterdataTables.eBinTypes
                        szTable = "tblBinTypes"
                    Case eMasterdataTables.eVariety
                        szTable = "tblVariety"
                    Case eMasterdataTables.eGrowMethod
                        szTable = "tblGrowMethod"
                End Select

                szSQL = "SELECT COUNT(*) as NoOfRecords FROM " & szTable

                objCommand = gcnn.CreateCommand
                objCommand.CommandText = szSQL
                objCommand.CommandType = CommandType.Text

                Using objDR As SqlCeDataReader = objCommand.ExecuteReader
                    Do While objDR.Read
                        ' COUNT(*) yields one row, so each table adds at most one to lCount.
                        If objDR("NoOfRecords") > 0 Then
                            lCount += 1
                        End If
                    Loop
                End Using
                objCommand.Dispose()
                objCommand = Nothing

            Next

            ' With all five tables populated lCount is -1 + 5 = 4 and the result is True; one
            ' empty table leaves 3 and the default False.
            If lCount = 4 Then
                pvteDoWeHaveMasterdata = True
            End If
        Catch cEx As SqlCeException
            szErrorMessage = cEx.Message
        Finally
            ' Holds a live command only when an exception stopped the loop; the normal path has
            ' already disposed it and set it to Nothing.
            If Not objCommand Is Nothing Then
                objCommand.Dispose()
            End If
            objCommand = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Binds the pick company list and shows its second column, the value pvteSaveMasterDataToSQLCE
    ''' stores as fldDescription. A missing table or an empty one (SelectedIndex 0 has no item)
    ''' jumps to the catch, which skips the progress step and sets mbMissingMasterData.
    ''' </summary>
    Private Sub pvteLoadPickCo()
        Try
            With cmbPickCo
                .DataSource = mdstMasterdata.Tables("PickCo")
                .DisplayMember = mdstMasterdata.Tables("PickCo").Columns(1).ColumnName
                .SelectedIndex = 0
            End With
            LoadingProgress += 1
        Catch ex As Exception
            MsgBox("You have no Pick Company data in Kiwiplus.", MsgBoxStyle.Critical, "No Pick Company Data")
            mbMissingMasterData = True
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern as pvteLoadPickCo for truck companies.
    ''' </summary>
    Private Sub pvteLoadTruckCo()
        Try
            With cmbTruckCo
                .DataSource = mdstMasterdata.Tables("TruckCo")
                .DisplayMember = mdstMasterdata.Tables("TruckCo").Columns(1).ColumnName
                .SelectedIndex = 0
            End With
            LoadingProgress += 1
        Catch ex As Exception
            MsgBox("You have no Truck Company data in Kiwiplus.", MsgBoxStyle.Critical, "No Truck Company Data")
            mbMissingMasterData = True
        End Try
    End Sub

    ''' <summary>
    ''' Binds both bin type combo boxes to the same table, adding one progress step per box; if the
    ''' second fails, the first box's step has already been counted.
    ''' </summary>
    Private Sub pvteBinType()
        Try
            With cmbBinType
                .DataSource = mdstMasterdata.Tables("BinTypes")
                .DisplayMember = mdstMasterdata.Tables("BinTypes").Columns(1).ColumnName
                .SelectedIndex = 0
            End With
            LoadingProgress += 1
            With cmbScreen4BinType
                .DataSource = mdstMasterdata.Tables("BinTypes")
                .DisplayMember = mdstMasterdata.Tables("BinTypes").Columns(1).ColumnName
                .SelectedIndex = 0
            End With
            LoadingProgress += 1
        Catch ex As Exception
            MsgBox("You have no Bin Types data in Kiwiplus.", MsgBoxStyle.Critical, "No Bin Types Data")
            mbMissingMasterData = True
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern as pvteLoadPickCo for the screen 4 variety list.
    ''' </summary>
    Private Sub pvteVariety()
        Try
            With cmbScreen4Variety
                .DataSource = mdstMasterdata.Tables("Variety")
                .DisplayMember = mdstMasterdata.Tables("Variety").Columns(1).ColumnName
                .SelectedIndex = 0
            End With
            LoadingProgress += 1
        Catch ex As Exception
            MsgBox("You have no Variety data in Kiwiplus.", MsgBoxStyle.Critical, "No Variety Data")
            mbMissingMasterData = True
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern as pvteLoadPickCo for the screen 4 grow method list.
    ''' </summary>
    Private Sub pvteGrowMethod()
        Try
            With cmbScreen4GrowMethod
                .DataSource = mdstMasterdata.Tables("GrowMethod")
                .DisplayMember = mdstMasterdata.Tables("GrowMethod").Columns(1).ColumnName
                .SelectedIndex = 0
            End With
            LoadingProgress += 1
        Catch ex As Exception
            MsgBox("You have no Grow Method data in Kiwiplus.", MsgBoxStyle.Critical, "No Grow Method Data")
            mbMissingMasterData = True
        End Try
    End Sub

    ''' <summary>
    ''' Fetches a new receipt number from the web service and stores it in ReceiptNo. A failed call
    ''' or a non-numeric value returns False, and ReceiptNo keeps its previous value.
    ''' </summary>
    Private Function pvteGetReceiptNumber(ByRef szErrorMessage As String) As Boolean
        Try
            Dim szReceiptNo As String

            If Not gwebKiwi.GetReceiptNumber(gszUserName, gszDatabaseConnection, szReceiptNo, szErrorMessage) Then
                pvteGetReceiptNumber = False
                Exit Function
            End If

            ' Int converts the text to a number and drops any fraction before the assignment.
            ReceiptNo = Int(szReceiptNo)
            pvteGetReceiptNumber = True
        Catch ex As Exception
            szErrorMessage = ex.Message
        End Try
    End Function

    ''' <summary>
    ''' Asks the web service to print the receipt, showing the wait cursor during the call.
    ''' </summary>
    Private Function pvtePrintReceipt(ByRef szReceiptNumber As String, ByRef szErrorMessage As String) As Boolean
        Cursor.Current = Cursors.WaitCursor

        If gwebKiwi.PrintReceipt(gszUserName, gszDatabaseConnection, szReceiptNumber, szErrorMessage) Then
            pvtePrintReceipt = True
        Else
            pvtePrintReceipt = False
        End If

        Cursor.Current = Cursors.Default
    End Function

    ''' <summary>
    ''' Adds a table style mapped to the table's name, so it only takes effect when the grid shows a
    ''' table of that name. Each column gets a sixth of the grid width, so a 240-pixel grid gets
    ''' 40-pixel columns; six columns fill it, and more run past the edge.
    ''' </summary>
    Private Sub pvteFormatGrid(ByVal dt As DataTable, ByVal grd As DataGrid)
        Dim dtcol As DataColumn
        Dim grdcolstyle As DataGridTextBoxColumn
        Dim dgts As New DataGridTableStyle

        With dgts
            .MappingName = dt.TableName
        End With

        For Each dtcol In dt.Columns
            grdcolstyle = New DataGridTextBoxColumn
            With grdcolstyle
                ' Columns are mapped by caption, which equals the column name unless a caption was
                ' set.
                .MappingName = dtcol.Caption
                .HeaderText = dtcol.Caption
                .Width = CInt((grd.Width / 6))
            End With

            dgts.GridColumnStyles.Add(grdcolstyle)
        Next


        grd.TableStyles.Add(dgts)

    End Sub

    ''' <summary>
    ''' Writes column 1 of every row of every DataSet table into the matching "tbl" table, one
    ''' insert per row. A row that fails shows its message and the loop continues, so True is
    ''' returned even after row failures; only an exception outside the inserts returns False.
    ''' </summary>
    Private Function pvteSaveMasterDataToSQLCE(ByRef dst As DataSet, ByRef cnn As SqlCeConnection, ByRef szErrorMessage As String) As Boolean
        Dim dtTable As New DataTable
        Try
            For Each dtTable In dst.Tables
                Dim szTableName As String
                Dim dstTable As New DataTable

                ' Counts one progress step per table, not per row.
                LoadingProgress += 1

                szTableName = "tbl" & dtTable.TableName

                For Each dr As DataRow In dtTable.Rows
                    If Not pvteSaveMasterdataRecord(cnn, szTableName, CType(dr.Item(1), String), szErrorMessage) Then
                        mbFormIsLoading = True
                        MsgBox(szErrorMessage)
                        mbFormIsLoading = False
                    End If
                Next
            Next

            pvteSaveMasterDataToSQLCE = True
        Catch ex As Exception
            szErrorMessage = ex.Message
        Finally

        End Try

    End Function

    ''' <summary>
    ''' Reads all six masterdata tables into new DataTables named without the prefix (tblPickCo
    ''' becomes PickCo), the names the combo binders look up. If dst already holds a table of that
    ''' name, Add throws, the loop stops and False is returned.
    ''' </summary>
    Private Function pvteGetMasterdataFromSQLCE(ByRef dst As DataSet, ByRef cnn As SqlCeConnection, ByRef szErrorMessage As String) As Boolean
        Dim da As New SqlCeDataAdapter
        Dim cmd As SqlCeCommand
        Dim szTableName As String

        Try
            Dim lLoop As Integer
            ' Counter values 0 to 5 cover all six members of eMasterdataTables, BinLocations
            ' included.
            For lLoop = 0 To 5
                Dim dtTable As New DataTable
                LoadingProgress += 1

                Select Case lLoop
                    Case eMasterdataTables.eBinLocations
                        szTableName = "tblBinLocations"
                    Case eMasterdataTables.ePickCo
                        szTableName = "tblPickCo"
                    Case eMasterdataTables.eTruckCo
                        szTableName = "tblTruckCo"
                    Case eMasterdataTables.eBinTypes
                        szTableName = "tblBinTypes"
                    Case eMasterdataTables.eVariety
                        szTableName = "tblVariety"
                    Case eMasterdataTables.eGrowMethod
                        szTableName = "tblGrowMethod"
                End Select

                dtTable.TableName = Replace(szTableName, "tbl", "")

                cmd = cnn.CreateCommand
                cmd.CommandText = "SELECT * FROM " & szTableName
                da.SelectCommand = cmd
                da.Fill(dtTable)
                cmd.Dispose()

                dst.Tables.Add(dtTable)
            Next

            pvteGetMasterdataFromSQLCE = True
        Catch ex As Exception
            szErrorMessage = ex.Message
        Finally
            If Not da Is Nothing Then
                da.Dispose()
            End If
            da = Nothing
            If Not cmd Is Nothing Then
                cmd.Dispose()
            End If
        End Try

    End Function

    ''' <summary>
    ''' Inserts one description row into the named table, which must be one of the tbl masterdata
    ''' tables because the name is joined into the SQL text. A Nothing value is stored as an empty
    ''' string; SQL CE errors are formatted into szErrorMessage by RadSqlHelper.GetSqlError.
    ''' </summary>
    Private Function pvteSaveMasterdataRecord(ByRef cnn As SqlCeConnection, ByVal szTableName As String, ByVal szValue As String, ByRef szErrorMessage As String) As Boolean
        Dim objCommand As SqlCeCommand
        Try
            objCommand = cnn.CreateCommand
            objCommand.CommandText = "INSERT INTO " & szTableName & " (fldDescription) VALUES (@Description)"
            objCommand.Parameters.Add(New SqlCeParameter("@Description", If(szValue, String.Empty)))
            objCommand.ExecuteNonQuery()
            pvteSaveMasterdataRecord = True
        Catch cEx As SqlCeException
            RadSqlHelper.GetSqlError(cEx, szErrorMessage)
        Catch ex As Exception
            szErrorMessage = ex.Message
        Finally
            If Not objCommand Is Nothing Then
                objCommand.Dispose()
            End If
            objCommand = Nothing
        End Try
    End Function


    Private Sub txtScanBin_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtScanBin.KeyPress
        Dim szErrorMessage As String = ""
        Dim szData As String

        ' Acts only on Enter (character 13), which ends a barcode scan.
        If e.KeyChar = Chr(13) Then
            mszScan = txtScanBin.Text
            ' Builds the comma-separated bin record with 1-based Mid slices of the scan:
            ' characters 1–5, then 6–7 and 8–9, with the whole scan last.
            szData = ReceiptNo & "," & DateRecieved & "," & DatePicked & "," & PickCo & "," & TruckCo & "," & BinType & "," & Note & "," & Mid(mszScan, 1, 5) & "," & MaturityArea & "," & Mid(mszScan, 6, 2) & "," & Mid(mszScan, 8, 2) & "," & mszScan

            ' Scans of any length other than 14 are ignored without a message, unlike on the
            ' receipt-out screen.
            If mszScan.Length = 14 Then
                If Not pvteProcessBin(eScanType.eScanned, szData, szErrorMessage) Then
                    mbFormIsLoading = True
                    MsgBox(szErrorMessage)
                    mbFormIsLoading = False
                End If
            End If
        End If
    End Sub


#Region " ReceiptOut Screen "

    Private Sub txtScreen7ScanBin_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtScreen7ScanBin.KeyPress
        Dim szData As String
        Dim szErrorMessage As String = ""

        If e.KeyChar = Chr(13) Then
            mszScan = txtScreen7ScanBin.Text
            ' Sends only the scan and the receiving site; the receipt details are not part of this
            ' record.
            szData = mszScan & "," & ReceivingSite
            If mszScan.Length = 14 Then
                If Not pvteProcessReceiptOutBin(szData, szErrorMessage) Then
                    mbFormIsLoading = True
                    MsgBox(szErrorMessage)
                    mbFormIsLoading = False
                End If
            Else
                szErrorMessage = "The bin code must be 14 characters."
                mbFormIsLoading = True
                MsgBox(szErrorMessage)
                mbFormIsLoading = False
            End If
        End If
    End Sub

#End Region

#Region " ReceiptIn Screen "

    Private Sub MelnotiaBinReceipts_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        OpenForm()
    End Sub

    ''' <summary>
    ''' On Enter, loads an existing receipt into the screen controls and marks the session as adding
    ''' bins to it. Typing NEW leaves the fields untouched so a new number can be issued.
    ''' </summary>
    Private Sub txtReceiptNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtReceiptNo.KeyDown
        Dim szReceiptnumber As String = txtReceiptNo.Text
        Dim Arr() As String
        Dim szErrMessage As String

        Try
            If e.KeyCode = Keys.Enter Or e.KeyCode = 13 Then
                If txtReceiptNo.Text = "NEW" Then
                    Exit Sub    'They want a new receipt number
                End If

                If Not gwebKiwi.GetBinReciept(gszUserName, gszDatabaseConnection, szReceiptnumber, Arr, szErrMessage) Then
                    mbFormIsLoading = True
                    MsgBox(szErrMessage)
                    mbFormIsLoading = False
                    Exit Sub
                Else
                    ' Returned array positions: 7 truck company, 10 pick company, 11 note, 12 bin
                    ' type, 13 maturity area, 14 bin count.
                    txtNote.Text = Arr(11)
                    txtNoOfBins.Text = Arr(14)
                    ' The receipt's bin count also seeds BinsScanned, so bins already on the
                    ' receipt count as scanned.
                    BinsScanned = CInt(Arr(14))
                    txtScreen2MaturityArea.Text = Arr(13)
                    SetComboboxSelectedIndexByText(cmbTruckCo, Arr(7))
                    SetComboboxSelectedIndexByText(cmbPickCo, Arr(10))
                    SetComboboxSelectedIndexByText(cmbBinType, Arr(12))
                    txtNoOfBins.Focus()
                    txtNoOfBins.SelectAll()
                    mbAppendBinsToAnExistingReceipt = True
                End If
            End If
        Catch ex As Exception
            mbFormIsLoading = True
            cErrorHandler.ApplicationErrorHandler("MelnoTiaBinReciepts", "txtRecieptNo_KeyDown", ex.Message, True)
            mbFormIsLoading = False
        End Try
    End Sub

    ''' <summary>
    ''' Checks the current text before each step, then sets the next index. For items A, B, C with
    ''' target C: index 0 gives A, index 1 gives B, index 2 gives C, and the loop ends. If the box
    ''' already shows the target, nothing changes; if no item matches, the last one is left
    ''' selected.
    ''' </summary>
    Private Sub SetComboboxSelectedIndexByText(ByRef cmb As ComboBox, ByVal szText As String)
        Dim lLoop As Integer

        Try

            For lLoop = 0 To cmb.Items.Count - 1
                If cmb.Text = szText Then Exit For
                cmb.SelectedIndex = lLoop
            Next

        Catch ex As Exception
            mbFormIsLoading = True
            MsgBox("SetComboboxSelectedIndexByText: " & ex.Message)
            mbFormIsLoading = False
        End Try
    End Sub

    ''' <summary>
    ''' Closes the form whenever it loses activation, unless mbFormIsLoading is set around a message
    ''' box.
    ''' </summary>
    Private Sub MelnotiaBinReceipts_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Deactivate
        If Not mbFormIsLoading Then
            CloseForm()
        End If
    End Sub

#End Region

End Class

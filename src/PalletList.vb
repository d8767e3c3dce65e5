Imports System.Data.SqlServerCe

Partial Public Class PalletList

    ''' <summary>
    ''' Raised with the message ID when the user acknowledges a highlighted pallet.
    ''' </summary>
    Public Event UserHasAcknowledged(ByVal szMessageID As String)

    Private mtmrUserTimeout As Windows.Forms.Timer
    Private mszPalletListType As String
    Private mdat As DataSet
    Private mobj As Object
    Private mszMessageID As String
    Private mbDoubleClick As Boolean = False
    Private mbFormIsLoading As Boolean
    ''' <summary>
    ''' Holds ListID/Pallet pairs completed on this instance, possibly for several messages.
    ''' </summary>
    Private mcolCompletedPallets As Collection
    Private mobjOSD As OnScreenData
    Private mszScan As String
    Private mbInOtherForm As Boolean
    Private mbAcknowledged As Boolean
    Private mintClickRow As Integer = -1

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

    ''' <summary>
    ''' row must supply Type, ID, Message and Ack. Failures are shown in a message box and the
    ''' Finally block still selects the first filter.
    ''' </summary>
    Public Sub OpenForm(ByRef row As DataRow, ByRef tmr As Windows.Forms.Timer)
        'NOTE : If you amend this routine, consider doing the same to pvteLoadGrid routine

        Dim dt As DataTable
        Dim szError As String = ""
        Dim bIsActioned As Boolean
        Dim rowPalletList As DataRow
        Dim completedPallets As CompletedPallets

        Try
            mbFormIsLoading = True

            Cursor.Current = Cursors.WaitCursor

            mtmrUserTimeout = tmr

            mszPalletListType = CStr(row.Item("Type"))
            mszMessageID = CStr(row.Item("ID"))
            '
            pvteSetupScanner()

            ' CloseForm only hides the form, so OpenForm can run again on the same instance. The
            ' filter items are therefore added only the first time.
            If cmbFilter.Items.Count = 0 Then
                AddFilterItems()
            End If

            If mcolCompletedPallets Is Nothing Then
                mcolCompletedPallets = New Collection
            End If

            'A pallet not completed so must now enter here to somehow complete the pallet.
            Select Case mszPalletListType
                Case "PLA"
                    Me.Text = "Loadout Allocation"
                    btn.Text = "Loadouts"
                Case "PCC"
                    Me.Text = "Condition Check"
                    btn.Text = "Cond. Check"
                Case "PLO"
                    Me.Text = "Pallet Location"
                    btn.Text = "Locations"
                Case "PCT"
                    Me.Text = "Coolstore Transfer"
                    btn.Text = "Coolstore"
                Case "POV"
                    Me.Text = "Order Validation"
                    btn.Text = "By Order"
            End Select

            txtMessage.Text = CStr(row.Item("Message"))
            '
            btnAck.Enabled = gobjRFConnection.IsConnected()
            '
            AddHandler gobjEvents.evtSendMessage, AddressOf mobjObjectEvents_evtSendMessage
            '
            mbAcknowledged = False
            If CObj(row.Item("Ack")) = "Y" Then
                btnAck.Enabled = False
                mbAcknowledged = True
            End If
            '
            'Get the PalletListRecord from the database.
            'Do not filter the pallets accessed here as this will be done when the Filter Index Changes, and when the form opens.
            If Not gwebKiwi.GetPalletList(gszUserName, gszDatabaseConnection, mdat, CStr(row.Item("ID")), szError) Then
                MsgBox("OpenForm :" & szError)
                Call CloseForm()
                Exit Sub
            End If

            'The following will weed out the existing PalletList by filtering out
            'the pallets that have been ACTIONED (In the ComLink) from the XmlFile or ...
            'the Pallets that have been processed (I.e. removed from the PalletList Grid.)
            '
            'Create a new DataTable without all Pallets that have been completed.
            dt = New DataTable("ExistingPallets")

            ' Clone copies the columns but not the rows. The grid gets its own table, while mdat
            ' stays the master list that the filter and completion code read.
            dt = mdat.Tables("PalletList").Clone

            For Each rowPalletList In mdat.Tables("PalletList").Rows()
                '
                bIsActioned = False
                '
                'Check the list of all Pallets that have been completed by the user.
                For Each completedPallets In mcolCompletedPallets
                    'This pallet has been completed on this PalletList
                    If (completedPallets.ListID = mszMessageID) And (completedPallets.Pallet = rowPalletList.Item("Pallet")) Then
                        ' Marking the freshly loaded row lets the "Actioned" filter show it.
                        rowPalletList.Item("Completed") = "Y"
                        bIsActioned = True
                        Exit For
                    End If
                Next
                '
                'Only add pallets that have not been completed.
                If Not bIsActioned Then
                    dt.ImportRow(rowPalletList)
                End If
            Next

            'Now format the grid and open the form with "datatable" created.
            Call FormatGridToDataTable(dt, grd)
            grd.DataSource = dt
            '
            If gobjSetting.IsCV30 Then
                Call CV30Resize()
            Else
                If CBool(gobjSetting.UseOSD) Then
                    mobjOSD = New OnScreenData(OnScreenData.eFORM.eMESSAGEDISPLAY)
                    Me.Controls.Add(mobjOSD)
                End If
            End If
            '
            Me.Show()

        Catch ex As Exception
            MsgBox("OpenForm :" & ex.Message)
        Finally
            ' This is cleared before SelectedIndex is set so that the SelectedIndexChanged raised
            ' here runs the filter instead of being skipped as a load-time change.
            mbFormIsLoading = False
            cmbFilter.SelectedIndex = 0
            Cursor.Current = Cursors.Default
        End Try

    End Sub

    Private Sub pvteSetupScanner()
        'Check the TracScan Client.
        'If Scanner is connected to TracClient then addhandler's for the Pavilion scanner events will not fire.
        If Not gobjScanner1 Is Nothing Then
            ' This is paired with pvteUnSetupScanner. Each extra AddHandler makes one scan run
            ' pvteProcessScan again.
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

    Private Sub pvteProcessScan(ByVal szScan As String)
        If Me.Visible Then
            mszScan = szScan
            ' The scanner event may arrive off the UI thread. The scan is passed through mszScan
            ' because the EventHandler signature carries no payload.
            Me.Invoke(New System.EventHandler(AddressOf pvteUpdateUi))
        Else
            'If another thread still active
            Try
                ' The form is hidden, so the handler detaches itself. Any failure while detaching
                ' is ignored.
                pvteUnSetupScanner()
            Catch ex As Exception
            End Try
        End If
    End Sub

    Private Sub pvteUpdateUi(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Dim bFound As Boolean = False
        Dim dt As DataTable
        Dim szPalletNumber As String
        Dim rowPalletList As DataRow
        Dim rowPalletList2 As DataRow
        Dim completedPallets As CompletedPallets

        Try

            ' This is set after a task form opens and cleared when this form regains focus. Scans
            ' that arrive meanwhile are ignored.
            If mbInOtherForm Then
                Exit Sub
            End If
            '
            mbInOtherForm = False

            If Not OnOpenFormCheck(20) Then
            End If

            ' Only 20-character scans are accepted. The last ten characters are passed through
            ' CInt and back to text, which drops leading zeros so the result can match the Pallet
            ' column. For example, "0000012345" becomes "12345". Non-digit characters, or a value
            ' above 2147483647, make CInt throw, and the catch below handles it.
            If mszScan.Length = 20 Then
                szPalletNumber = CInt(mszScan.Substring(10)).ToString
            Else
                MsgBox("Invalid Pallet Number, must be 20 characters.")
                Exit Sub
            End If

            'Mark the pallet as completed
            For Each rowPalletList In mdat.Tables("PalletList").Rows()
                'If pallet number on Pallet List then mark pallet as completed
                If CObj(rowPalletList.Item("Pallet")) = szPalletNumber Then
                    'but only if it has not been acknowledged already by the FtpListener
                    If CObj(rowPalletList.Item("Completed")) <> "Y" Then
                        rowPalletList.Item("Completed") = "Y"

                        completedPallets = New CompletedPallets
                        completedPallets.ListID = mszMessageID
                        completedPallets.Pallet = szPalletNumber

                        mcolCompletedPallets.Add(completedPallets)
                        '
                        bFound = True

                        Exit For
                    End If
                End If
            Next
            '
            If Not bFound Then
                MsgBox("Pallet " & szPalletNumber & " is not on this Pallet List or has alreadly been Actioned.")
                Exit Sub
            End If

            'Now remove from the view all the pallets marked as completed
            dt = New DataTable("ExistingPallets")

            dt = mdat.Tables("PalletList").Clone

            For Each rowPalletList2 In mdat.Tables("PalletList").Rows()

                If CObj(rowPalletList2.Item("Completed")) <> "Y" Then
                    ''Not already Completed so Update record 
                    dt.ImportRow(rowPalletList2)
                End If
            Next

            If cmbFilter.SelectedIndex = 0 Then
                grd.DataSource = dt
            Else
                cmbFilter_SelectedIndexChanged(cmbFilter, EventArgs.Empty)
            End If

            ' This opens the same task form as btn_Click, so keep the two in step. For an unknown
            ' type nothing opens and mbInOtherForm stays False.
            Select Case mszPalletListType
                Case "PLA"
                    mobj = New IxnoLor.MelnoTiaLoadouts
                    CType(mobj, MelnoTiaLoadouts).OpenForm(mtmrUserTimeout)
                    mbInOtherForm = True
                Case "PCC"
                    mobj = New IxnoLor.ConditionChecking
                    CType(mobj, ConditionChecking).OpenForm()
                    mbInOtherForm = True
                Case "PLO"
                    mobj = New IxnoLor.Location
                    CType(mobj, IxnoLor.Location).OpenForm(CBool(gobjSetting.UseOSD), mtmrUserTimeout, Nothing)
                    mbInOtherForm = True
                Case "PCT"
                    mobj = New Transfers()
                    CType(mobj, Transfers).OpenForm(mtmrUserTimeout)
                    mbInOtherForm = True
                Case "POV"
                    mobj = New OrderValidation()
                    CType(mobj, OrderValidation).OpenForm(mtmrUserTimeout)
                    mbInOtherForm = True
            End Select

        Catch ex As Exception
            cErrorHandler.ApplicationErrorHandler("PalletList", "pvteUpdateUi", ex.Message, True)
        End Try

    End Sub


    Private Shared Sub FormatGridToDataTable(ByVal dt As DataTable, ByVal grd As DataGrid)
        'Attach datagrid to row.
        Dim ts As DataGridTableStyle
        Dim col As DataColumn
        Dim tbStyle As DataGridTextBoxColumn
        Dim szColName As String

        ts = New DataGridTableStyle

        ' Styles are built only once. Every table bound to grd is either mdat's PalletList table
        ' or a Clone of it, which keeps the TableName, so this single style matches all of them.
        If grd.TableStyles.Count > 0 Then
            Exit Sub
        End If

        ts.MappingName = dt.TableName

        For Each col In dt.Columns
            tbStyle = New DataGridTextBoxColumn
            With tbStyle
                szColName = col.Caption
                Select Case szColName

                    Case "pallet"
                        .MappingName = col.Caption
                        .HeaderText = "Pallet"
                        ' Widths come from grd.Width at the first call. OpenForm calls this before
                        ' CV30Resize widens the grid. At the designer width of 224 the widths are
                        ' 56, 37, 45, 28 and 28.
                        .Width = grd.Width / 4
                    Case "csroom"
                        .MappingName = col.Caption
                        .HeaderText = "Room"
                        .Width = grd.Width / 6
                    Case "row"
                        .MappingName = col.Caption
                        .HeaderText = "Row"
                        .Width = grd.Width / 5
                    Case "level"
                        .MappingName = col.Caption
                        .HeaderText = "Hei"
                        .Width = grd.Width / 8
                    Case "position"
                        .MappingName = col.Caption
                        .HeaderText = "Pos"
                        .Width = grd.Width / 8
                    Case "complete"
                        .MappingName = col.Caption
                        .HeaderText = "Complete"
                        .Width = 0
                End Select
            End With
            ts.GridColumnStyles.Add(tbStyle)
        Next

        grd.TableStyles.Add(ts)
    End Sub

    Private Sub AddFilterItems()
        ' Type is compared against the Completed column, and "ALL" is treated specially by the
        ' filter handler.
        Dim itmComboxItem As ComboxItem = New ComboxItem

        itmComboxItem.Type = ""
        itmComboxItem.Description = "To Be Actioned"
        cmbFilter.Items.Add(itmComboxItem)

        itmComboxItem = New ComboxItem
        itmComboxItem.Type = "Y"
        itmComboxItem.Description = "Actioned"
        cmbFilter.Items.Add(itmComboxItem)

        itmComboxItem = New ComboxItem
        itmComboxItem.Type = "ALL"
        itmComboxItem.Description = "All"
        cmbFilter.Items.Add(itmComboxItem)

    End Sub


    Private Sub CV30Resize()
        'Display form for CV30
        cmbFilter.Size = New Size(264, 21)
        grd.Size = New Size(304, 107)
        btn.Location = New Point(8, 186)
        btnAck.Location = New Point(192, 186)
        btnClose.Location = New Point(256, 186)
        txtMessage.Size = New Size(304, 40)
        txtMessage.Location = New Point(8, 141)
    End Sub


    Private Sub mobjObjectEvents_evtSendMessage(ByVal MessageClass As IxnoLor.cObjectEvents.eMessageClass, ByVal MessageType As IxnoLor.cObjectEvents.eMessageType, ByVal args As Object)

        Try
            Select Case MessageClass

                Case cObjectEvents.eMessageClass.RFAvailable
                    btnAck.Enabled = CBool(args) AndAlso Not mbAcknowledged

            End Select

        Catch ex As Exception
            MsgBox("MessageDisplay.mobjObjectEvents_evtSendMessage :" & ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' The form is hidden rather than disposed, so its state survives until the next OpenForm.
    ''' </summary>
    Private Sub CloseForm()

        ResetUserTimeout()

        pvteUnSetupScanner()
        RemoveHandler gobjEvents.evtSendMessage, AddressOf mobjObjectEvents_evtSendMessage
        Me.Hide()

    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click

        Call CloseForm()

    End Sub

    'Start the child form
    Private Sub btn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn.Click

        Select Case mszPalletListType
            Case "PLA"
                mobj = New IxnoLor.MelnoTiaLoadouts
                CType(mobj, MelnoTiaLoadouts).OpenForm(mtmrUserTimeout)
                mbInOtherForm = True
            Case "PCC"
                mobj = New IxnoLor.ConditionChecking
                CType(mobj, ConditionChecking).OpenForm()
                mbInOtherForm = True
            Case "PLO"
                mobj = New IxnoLor.Location
                CType(mobj, IxnoLor.Location).OpenForm(CBool(gobjSetting.UseOSD), mtmrUserTimeout, Nothing)
                mbInOtherForm = True
            Case "PCT"
                mobj = New Transfers()
                CType(mobj, Transfers).OpenForm(mtmrUserTimeout)
                mbInOtherForm = True
            Case "POV"
                mobj = New OrderValidation()
                CType(mobj, OrderValidation).OpenForm(mtmrUserTimeout)
                mbInOtherForm = True
        End Select

        ResetUserTimeout()

    End Sub


    Private Sub btnAck_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAck.Click

        Dim intCurrentRow As Integer
        Dim szID As String = ""

        Try

            intCurrentRow = grd.CurrentRowIndex

            If intCurrentRow > -1 Then
                ' Column 1 of the current row must hold a value. The event carries the message ID,
                ' not the pallet.
                szID = CStr(grd.Item(intCurrentRow, 1))
            Else
                'No row found or highlighted.
                Exit Sub
            End If
            '
            'Must have highlighted a Pallet
            If szID.Length > 0 Then
                '
                RaiseEvent UserHasAcknowledged(mszMessageID)
                btnAck.Enabled = False
                mbAcknowledged = True
                '
                ResetUserTimeout()
            End If

        Catch ex As Exception
            MsgBox("btnAck_Click_1 :" & ex.Message)
        End Try

    End Sub


    ''' <summary>
    ''' This inserts one row into the local table through gcnn. It returns True on success.
    ''' Otherwise it returns False and fills szErrorMessage.
    ''' </summary>
    Private Function SavePalletAcknowledgement(ByVal szPalletNumber As String, ByRef szErrorMessage As String) As Boolean

        Dim szError As String = ""
        Dim cmd As SqlCeCommand

        Try

            cmd = gcnn.CreateCommand
            cmd.CommandText = "INSERT INTO tblPalletAcknowledgement(fldPalletNumber, fldDatabase) VALUES(@PalletNumber, @Database)"
            cmd.Parameters.Add(New SqlCeParameter("@PalletNumber", szPalletNumber))
            cmd.Parameters.Add(New SqlCeParameter("@Database", gszDatabaseConnection))

            cmd.ExecuteNonQuery()

            Return True

        Catch oExcp As System.Data.SqlServerCe.SqlCeException

            Call RadSqlHelper.GetSqlError(oExcp, szErrorMessage)

        Catch ex As System.Exception

            szErrorMessage = ex.Message()

        Finally
            If Not cmd Is Nothing Then
                cmd.Dispose()
            End If
            cmd = Nothing
            System.GC.Collect()

        End Try

    End Function

    Private Sub grd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles grd.Click
        'Double Click on a row, acknowledges that a pallet has been Actioned so far (Assumed successful)
        Dim dt As DataTable
        Dim szPalletNumber As String = ""
        Dim szErrorMessage As String = ""

        Dim rowPalletList1 As System.Data.DataRow
        Dim rowPalletList2 As System.Data.DataRow
        Dim completedPallets As CompletedPallets

        Try

            ' The first click only arms the flag and the second click acts. There is no time
            ' limit, so any two clicks on the same row count. The flag is cleared only after a full pass at the
            ' end of this routine. It stays set if the filter check below exits early.
            If mbDoubleClick = False OrElse mintClickRow <> grd.CurrentRowIndex Then
                mbDoubleClick = True
                mintClickRow = grd.CurrentRowIndex
                Exit Sub
            End If
            '
            'Make sure this is not called if user is viewing those pallets already removed
            'Also you may get an error when refreshing or filtering the grid.
            If cmbFilter.SelectedIndex <> 0 Then
                Exit Sub
            End If

            'Only get here if user has double clicked
            'Get the pallet number of the pallet to be removed form the grid.
            szPalletNumber = CStr(grd.Item(grd.CurrentRowIndex, 0))

            'Mark the pallet as completed
            For Each rowPalletList1 In mdat.Tables("PalletList").Rows()

                ' Every row with this pallet is marked and gets its own local acknowledgement
                ' insert. Unlike the scan path, the Completed value already on the row is not
                ' checked first.
                If CObj(rowPalletList1.Item("Pallet")) = szPalletNumber Then

                    rowPalletList1.Item("Completed") = "Y"

                    completedPallets = New CompletedPallets
                    completedPallets.ListID = mszMessageID
                    completedPallets.Pallet = szPalletNumber

                    mcolCompletedPallets.Add(completedPallets)
                    'And save the acknowledgement of the pallet.
                    If Not SavePalletAcknowledgement(szPalletNumber, szErrorMessage) Then
                        Call cErrorHandler.ApplicationErrorHandler("PalletList", "grd_Click", szErrorMessage, True)
                    End If
                End If
            Next

            'Now remove from the view all the pallets marked as completed
            dt = New DataTable("ExistingPallets")

            dt = mdat.Tables("PalletList").Clone

            For Each rowPalletList2 In mdat.Tables("PalletList").Rows()

                If CObj(rowPalletList2.Item("Completed")) <> "Y" Then
                    ''Not already Completed so Update record 
                    dt.ImportRow(rowPalletList2)
                End If
            Next

            grd.DataSource = dt
            mbDoubleClick = False

            ResetUserTimeout()

        Catch ex As Exception
            MsgBox("grd_Click :" & ex.Message)
        End Try

    End Sub

    Private Sub ResetUserTimeout()
        If CBool(gobjSetting.UserTimeout) Then
            ' Turning the timer off and on restarts its countdown. It needs a non-Nothing timer
            ' from OpenForm whenever UserTimeout is on.
            mtmrUserTimeout.Enabled = False
            mtmrUserTimeout.Enabled = True
        End If
    End Sub

    Private Sub cmbFilter_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbFilter.SelectedIndexChanged

        Dim rowExistingPalletList As System.Data.DataRow

        Try
            '
            If mbFormIsLoading = True Then
                Exit Sub
            End If
            '
            If Not mdat.Tables.Contains("PalletList") Then
                Exit Sub
            End If
            '
            If mdat.Tables("PalletList").Rows.Count = 0 Then
                Exit Sub
            End If
            '
            Dim dt As DataTable = New DataTable
            'Make a copy of the Exisiting PalletList.
            dt = mdat.Tables("PalletList").Clone

            'Based on users choice load the records into a temp table and filter that before populating the grid with this temp table.

            'Modify the DataTable to filter by conditions.
            If CType(cmbFilter.SelectedItem, ComboxItem).Type = "ALL" Then
                'Show All records
                grd.DataSource = mdat.Tables("PalletList")
            Else
                'Filter on records attr to the user choice.
                For Each rowExistingPalletList In mdat.Tables("PalletList").Rows()

                    ' Rows match when Completed equals the item's Type, so "" gives rows still to
                    ' action and "Y" gives actioned rows.
                    If CObj(rowExistingPalletList.Item("Completed")) = CType(cmbFilter.SelectedItem, ComboxItem).Type Then
                        'When the user adds an Ack to the db.  The FtpListener will send a Message to this client
                        'the message will just update the Completed="Y", hence no need to sort the grid.
                        dt.ImportRow(rowExistingPalletList)
                    End If
                Next
                '
                grd.DataSource = dt
            End If

            ResetUserTimeout()

        Catch ex As Exception
            MsgBox("cmbFilter_SelectedIndexChanged :" & ex.Message)
        End Try

    End Sub


    Private Sub PalletList_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.GotFocus
        ' Returning from a task form re-enables scan handling.
        mbInOtherForm = False
    End Sub

End Class

' Builds a docket of bins being moved from one field site ("FLD") or packhouse ("NSS") to another.
' Each accepted bin is stored in a local SQL CE transfer table, and the finished docket is sent as
' a delimited text file through the gwebKiwi web service. OpenForm must run first: it fixes the
' bin type, loads the site or packhouse list (downloaded when connected, otherwise read from the
' local cache), binds the From and To lists, and reloads any unsent docket. Scanned or typed bins
' all go through pvteProcessBin, which checks the bin, saves it and then adds it to both
' lstBinList and mcolBins. Those two lists and the transfer table must stay in step, because
' sending writes mcolBins and then empties the table.
Option Explicit On 

Imports System.Data.SqlServerCe
Imports System.Text
Imports System.IO

Public Class BinTransfer

    ''' <summary>
    ''' Last scanned or typed bin text. It is set by pvteProcessScan before control passes to the UI
    ''' thread, and by txtBinNumber_KeyPress. pvteProcessBin shows this value rather than its own
    ''' argument, so both entry paths set it first.
    ''' </summary>
    Private mszScan As String
    Private mbScannerIsSetup As Boolean

    Private mszDocketNoPrefix As String
    Private mszBinNumberPrefix As String

    Private mobjGarnevikBinReceiptSettings As cGarnevikBinReceiptSettings
    ''' <summary>
    ''' Holds the BinSites or BinPackhouses table plus the "Destination" copy made by
    ''' CopyTableBinSitesOrBinPackhouses. It is rebuilt on every OpenForm and released in CloseForm.
    ''' </summary>
    Private mdstMasterdata As DataSet
    ''' <summary>
    ''' Set when binding the From/To lists fails; OpenForm checks it straight after binding and
    ''' closes the form.
    ''' </summary>
    Private mbMissingMasterData As Boolean = False
    ''' <summary>
    ''' Timer supplied by the caller. It is disabled while this form is in use, and CloseForm
    ''' enables it again only when the user timeout setting is on.
    ''' </summary>
    Private mtmrUserTimeout As System.Windows.Forms.Timer
    ''' <summary>
    ''' A one-based VB Collection kept in the same order as lstBinList, so list index i is
    ''' collection index i + 1. The send step writes its items as the ITM lines.
    ''' </summary>
    Private mcolBins As Collection
    ''' <summary>
    ''' "FLD" selects tblBinTransfer, and any other value selects tblNssBinTransfer. It is also
    ''' written into the file header and checked against each scanned bin. pvteDoWeHaveBinTransfers
    ''' overwrites it with the stored fldBinType.
    ''' </summary>
    Private mszBinType As String = ""
    ''' <summary>
    ''' Chosen from the bin type in OpenForm, and decides whether the sites or the packhouses tables
    ''' are used. A bin type other than "FLD" or "NSS" leaves it unchanged.
    ''' </summary>
    Private mnTransferType As IxnoLor.localhost1.eSite
#Region "Properties"
    ''' <summary>
    ''' Returns the selected text, or Nothing when the list has no selection, because the Get then
    ''' falls through without a Return.
    ''' </summary>
    Private ReadOnly Property Origin() As String
        Get
            With cmbFrom
                If .SelectedIndex > -1 Then
                    Return CStr(.Text)
                End If
            End With
        End Get
    End Property
    Private ReadOnly Property Destination() As String
        Get
            With cmbTo
                If .SelectedIndex > -1 Then
                    Return CStr(.Text)
                End If
            End With
        End Get
    End Property
#End Region

#Region " Open Form "
    ''' <summary>
    ''' Each early exit goes through CloseForm, which detaches the scanner handlers attached below
    ''' and re-enables the timeout. Exceptions are reported by the error handler, and the form is
    ''' then left unshown.
    ''' </summary>
    Public Sub OpenForm(ByRef tmr As Timer, ByVal szBinType As String)
        Dim szErrorMessage As String
        Try
            ' A fresh collection per open stops bins from an earlier run being written into the
            ' next sent file.
            mcolBins = New Collection
            mbMissingMasterData = False
            mtmrUserTimeout = tmr
            mszBinType = szBinType      'Do this here so the Transfer Type is known
            Me.Text = szBinType & " Bin Txfer"
            Select Case szBinType
                Case "FLD"
                    mnTransferType = IxnoLor.localhost1.eSite.eBinSites
                Case "NSS"
                    mnTransferType = IxnoLor.localhost1.eSite.eBinPackhouses
            End Select

            ' The result of this check is not acted on; only the call itself happens here.
            If Not OnOpenFormCheck(20) Then
            End If
            ' Handlers are attached before masterdata loads, so every failure path after this
            ' point must call CloseForm to detach them.
            pvteSetupScanner()
            mdstMasterdata = New DataSet
            Cursor.Current = Cursors.WaitCursor
            ' Online, the list is downloaded and replaces the local cache. Offline, the cached
            ' table is used, but only if it holds rows.
            If gobjRFConnection.IsConnected Then                                ' WE HAVE A CONNECTION SO DOWNLOAD MASTERDATA
                ' The site table is emptied before the downloaded sites are saved because pvteSaveBinSitesDataToSQLCE
                ' only inserts. Without this purge every online open would add the sites again.
                If gwebKiwi.GetMasterdata(gszUserName, gszDatabaseConnection, mdstMasterdata, mnTransferType, szErrorMessage) Then
                    If Not pvtePurgeBinSitesOrBinPackhouses(szErrorMessage) Then       ' We need to clear out the Sites as these could change and field officers add sites if they want
                        cErrorHandler.ApplicationErrorHandler("BinTransfer", "pvtePurgeBinSites", szErrorMessage, True)
                        CloseForm()
                        Exit Sub
                    End If
                    ' This must run before CopyTableBinSitesOrBinPackhouses: every table in the
                    ' DataSet is saved as "tbl" & TableName, so a Destination table already
                    ' present would be written too.
                    If Not pvteSaveBinSitesDataToSQLCE(mdstMasterdata, gcnn, szErrorMessage) Then        ' Do we have to update the masterdata in the SQL
                        cErrorHandler.ApplicationErrorHandler("BinTransfer", "pvteSaveBinSitesDataToSQLCE", szErrorMessage, True)
                        CloseForm()
                        Exit Sub
                    End If
                Else
                    cErrorHandler.ApplicationErrorHandler("BinTransfer", "GetMasterdata", szErrorMessage, True)
                    CloseForm()
                    Exit Sub
                End If
            Else                                                                ' NO CONNECTION SO GET MASTERDATA FROM SQLCE
                ' Counts the cached rows first, so an empty cache produces a message telling the
                ' user to move back into RF range.
                If pvteDoWeHaveMasterdata(szErrorMessage) Then
                    If Not pvteGetMasterdataFromSQLCE(mdstMasterdata, gcnn, szErrorMessage) Then
                        cErrorHandler.ApplicationErrorHandler("BinTransfer", "pvteGetMasterdataFromSQLCE", szErrorMessage, True)
                        CloseForm()
                        Exit Sub
                    End If
                Else
                    cErrorHandler.ApplicationErrorHandler("BinTransfer", "pvteDoWeHaveMasterdata", szErrorMessage, True)
                    CloseForm()
                    Exit Sub
                End If
            End If
            ' With no table loaded there is nothing to copy or bind; mbMissingMasterData then
            ' stays False and the form still opens.
            If (mdstMasterdata.Tables.Count > 0) Then
                CopyTableBinSitesOrBinPackhouses()      ' The table is a copy of the sites table (2 tables) duplicate sites so to transfer from one site to another.
                pvteGetBinSitesOrBinPackhousesList() 'tblBinSites is the Source
            End If                                  'tblDestination is the Target

            ' Binding failed (no rows, a single row, or a missing table), and the user has already
            ' been told.
            If mbMissingMasterData Then
                CloseForm()
                Exit Sub
            End If

            Cursor.Current = Cursors.Default    'Stop the buzy cursor in RF or Cradle Mode.
            ' The designer layout is used unless the setting asks for the smaller fixed layout.
            If gobjSetting.IsCV30 Then
                CV30BinTransfer()       'Resize the form for the CV30 Resolution
            Else
                'Nothing to do here as form is designed for HP UX
            End If

            ' The user timeout is paused while bins are being entered.
            mtmrUserTimeout.Enabled = False
            ' Any rows left in the transfer table are an unsent docket. It is reloaded with its
            ' docket number locked so new bins join it; otherwise an empty docket is started.
            If Not pvteDoWeHaveBinTransfers(szErrorMessage, szBinType) Then        'Do we have to restart an existing Docket?
                txtDocketNumber.Enabled = True                                  'No
                txtDocketNumber.Text = ""
                txtDocketNumber.Focus()
                lblBinCount.Text = "0"
            Else
                txtDocketNumber.Enabled = False
            End If
            Me.Show()                                                           'OK Show the form.
        Catch ex As Exception
            cErrorHandler.ApplicationErrorHandler("BinTransfer", "OpenForm", ex.Message, True)
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Loads every row of the transfer table into the list and mcolBins. The docket number and both
    ''' sites come from the first row only, since the table holds one docket, while the bin type
    ''' ends up as the last row's value. Returns True only when at least one row was read. A
    ''' database error leaves the result False, with the message set.
    ''' </summary>
    Private Function pvteDoWeHaveBinTransfers(ByRef szErrorMessage As String, ByVal szBinType As String) As Boolean
        Dim cmdAddBins As SqlCeCommand
        Dim drAddBins As SqlCeDataReader
        Dim szSql As String
        Dim objListBoxItem As ListBoxItem
        Dim szDocketNumber As String = ""
        Dim szSiteFrom As String = ""
        Dim szSiteTo As String = ""
        Dim szTableName As String = ""

        ' Cleared before reading so a reload cannot show bins twice.
        txtBinNumber.Text = ""
        lstBinList.Items.Clear()
        If "FLD".Equals(szBinType) Then
            szTableName = "tblBinTransfer"
        Else
            szTableName = "tblNssBinTransfer"
        End If
        Try
            szSql = "SELECT fldDocketNumber, fldSiteFrom, fldSiteTo, fldBinType, fldBinNumber FROM " & szTableName
            cmdAddBins = gcnn.CreateCommand
            cmdAddBins.CommandText = szSql
            cmdAddBins.CommandType = CommandType.Text
            drAddBins = cmdAddBins.ExecuteReader
            While drAddBins.Read
                objListBoxItem = New ListBoxItem
                ' The empty-string checks make only the first row's values stick.
                If szDocketNumber.Length = 0 Then
                    szDocketNumber = CStr(drAddBins("fldDocketNumber"))
                End If
                If szSiteFrom.Length = 0 Then
                    szSiteFrom = CStr(drAddBins("fldSiteFrom"))
                End If
                If szSiteTo.Length = 0 Then
                    szSiteTo = CStr(drAddBins("fldSiteTo"))
                End If
                mszBinType = CStr(drAddBins("fldBinType"))
                objListBoxItem.TextValue = CStr(drAddBins("fldBinNumber"))
                lstBinList.Items.Add(objListBoxItem)
                ' The same item object goes into both lists, keeping their order identical for the
                ' removal index arithmetic.
                mcolBins.Add(objListBoxItem)
            End While
            If lstBinList.Items.Count > 0 Then                                  'We have to Add Bins to the Docket?
                txtDocketNumber.Text = szDocketNumber                           'Yes                           
                lblBinCount.Text = lstBinList.Items.Count.ToString()
                Dim i As Integer
                ' Steps SelectedIndex through the items until the text matches. For example, a
                ' match at the third item stops at index 2. With no match, the last item stays
                ' selected.
                With cmbFrom                                                    'Get the Sites the Bins have been stored against.
                    For i = 0 To .Items.Count - 1
                        .SelectedIndex = i
                        If .Text = szSiteFrom Then
                            Exit For
                        End If
                    Next
                End With
                With cmbTo
                    For i = 0 To .Items.Count - 1
                        .SelectedIndex = i
                        If .Text = szSiteTo Then
                            Exit For
                        End If
                    Next
                End With
            Else
                ' No stored bins, so OpenForm starts a new docket.
                pvteDoWeHaveBinTransfers = False
                Exit Function                                                   'No Do Nothing
            End If
            pvteDoWeHaveBinTransfers = True
            Exit Function                                                       'OK Lets Go on with the Rest of the Form
        Catch sqlExcept As SqlCeException
            szErrorMessage = sqlExcept.Message
        Catch ex As Exception
            szErrorMessage = ex.Message
        Finally
            If (cmdAddBins IsNot Nothing) Then
                cmdAddBins.Dispose()
            End If
            cmdAddBins = Nothing
            If (drAddBins IsNot Nothing) AndAlso (Not drAddBins.IsClosed) Then
                drAddBins.Close()
                drAddBins.Dispose()
            End If
            drAddBins = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Binds From to the loaded table and To to its "Destination" copy, each showing column 1. Two
    ''' separate tables give the two lists independent selections; bound to one table, they would
    ''' share a position and move together. Index 0 and 1 start them on different entries.
    ''' </summary>
    Private Sub pvteGetBinSitesOrBinPackhousesList()
        Dim szTableName As String = ""
        Try
            Select Case mnTransferType
                Case IxnoLor.localhost1.eSite.eBinSites
                    szTableName = "BinSites"
                Case IxnoLor.localhost1.eSite.eBinPackhouses
                    szTableName = "BinPackhouses"
            End Select
            With cmbFrom
                .DataSource = mdstMasterdata.Tables(szTableName)                 'Get the Source Field List
                .DisplayMember = mdstMasterdata.Tables(szTableName).Columns(1).ColumnName
                .SelectedIndex = 0
            End With
            With cmbTo
                .DataSource = mdstMasterdata.Tables("Destination")              'Get the Destination Field List
                .DisplayMember = mdstMasterdata.Tables("Destination").Columns(1).ColumnName
                ' Setting index 1 throws when the table has a single row, and index 0 throws on an
                ' empty table. Either case, or a missing table name, lands in the Catch below.
                .SelectedIndex = 1
            End With

        Catch ex As Exception
            MsgBox("You have no Sites or Packhouses in Kiwiplus.", MsgBoxStyle.Critical, ex.Message)
            mbMissingMasterData = True
        End Try
    End Sub

    ''' <summary>
    ''' Copies the first table in the DataSet into a new table named "Destination", which
    ''' pvteGetBinSitesOrBinPackhousesList binds to the To list.
    ''' </summary>
    Private Function CopyTableBinSitesOrBinPackhouses()
        'This add a table with the same name are original design for Packhouses

        Dim dtHarvester As DataTable = mdstMasterdata.Tables(0).Clone()
        Dim drNew As DataRow
        ' This name must match the "Destination" lookups in pvteGetBinSitesOrBinPackhousesList.
        dtHarvester.TableName = "Destination"
        For Each dr As DataRow In mdstMasterdata.Tables(0).Rows
            drNew = dtHarvester.NewRow()
            ' Only columns 0 and 1 are copied; any further columns stay empty, and only column 1
            ' is displayed.
            drNew(0) = dr(0)
            drNew(1) = dr(1)
            dtHarvester.Rows.Add(drNew)
        Next
        mdstMasterdata.Tables.Add(dtHarvester)
    End Function

    ''' <summary>
    ''' Returns the form to an empty docket. It does not touch the database, so callers empty the
    ''' transfer table first.
    ''' </summary>
    Private Function ResetAll()
        txtDocketNumber.Text = ""
        cmbFrom.SelectedIndex = 0
        cmbTo.SelectedIndex = 1
        lstBinList.Items.Clear()
        txtBinNumber.Text = ""
        lblBinCount.Text = "0"
        If mcolBins.Count > 0 Then
            ' Each pass removes item 1, then Continue While restarts the For with a count one
            ' smaller. For example, 3 items take three passes. Once the count is 0 the For body
            ' does not run, and Exit While ends the loop.
            While 1 = 1
                Dim i As Integer
                For i = 1 To mcolBins.Count
                    mcolBins.Remove(i)
                    Continue While
                Next
                Exit While
            End While
        End If
        txtDocketNumber.Enabled = True
        txtDocketNumber.Focus()
    End Function
#End Region

    ''' <summary>
    ''' Fills a new DataTable from the local sites or packhouses table and adds it to dst. Returns
    ''' True only when the fill succeeds; an error leaves it False with the message set.
    ''' </summary>
    Private Function pvteGetMasterdataFromSQLCE(ByRef dst As DataSet, ByRef cnn As SqlCeConnection, ByRef szErrorMessage As String) As Boolean
        Dim da As SqlCeDataAdapter = New SqlCeDataAdapter
        Dim cmd As SqlCeCommand
        Dim dtBin As DataTable
        Dim szTableName As String
        Try
            Select Case mnTransferType
                Case IxnoLor.localhost1.eSite.eBinSites
                    szTableName = "tblBinSites"
                Case IxnoLor.localhost1.eSite.eBinPackhouses
                    szTableName = "tblBinPackhouses"
            End Select
            dtBin = New DataTable
            ' Drops the "tbl" prefix so the name matches the online tables. For example,
            ' Mid("tblBinSites", 4) gives "BinSites", the name pvteGetBinSitesOrBinPackhousesList
            ' looks up.
            dtBin.TableName = Mid(szTableName, 4)
            cmd = cnn.CreateCommand
            cmd.CommandText = "SELECT * FROM " & szTableName
            da.SelectCommand = cmd
            da.Fill(dtBin)
            dst.Tables.Add(dtBin)
            pvteGetMasterdataFromSQLCE = True
        Catch ex As Exception
            szErrorMessage = ex.Message
        Finally
            If (da IsNot Nothing) Then
                da.Dispose()
            End If
            da = Nothing
            If (cmd IsNot Nothing) Then
                cmd.Dispose()
            End If
            cmd = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Returns True only when the local sites or packhouses table holds at least one row. A zero
    ''' count sets a message asking the user to get back into RF range. Only SqlCeException is
    ''' caught here; other errors reach OpenForm's handler.
    ''' </summary>
    Public Function pvteDoWeHaveMasterdata(ByRef szErrorMessage As String) As Boolean
        Dim szSql As String
        Dim szTableName As String = ""
        Dim cmd As SqlCeCommand
        Dim dr As SqlCeDataReader
        Select Case mnTransferType
            Case IxnoLor.localhost1.eSite.eBinSites
                szTableName = "tblBinSites"
            Case IxnoLor.localhost1.eSite.eBinPackhouses
                szTableName = "tblBinPackhouses"
        End Select
        Try
            szSql = "SELECT COUNT(*) as NoOfRecords FROM " & szTableName
            cmd = gcnn.CreateCommand
            cmd.CommandText = szSql
            cmd.CommandType = CommandType.Text
            dr = cmd.ExecuteReader
            While dr.Read
                If dr("NoOfRecords") > 0 Then
                    pvteDoWeHaveMasterdata = True
                    Exit Function
                Else
                    szErrorMessage = "You do not have Masterdata, move back into RF range and try again."
                End If
            End While
        Catch ex As SqlCeException
            szErrorMessage = ex.Message
        Finally
            If (cmd IsNot Nothing) Then
                cmd.Dispose()
            End If
            cmd = Nothing

            If (dr IsNot Nothing) AndAlso (Not dr.IsClosed) Then
                dr.Close()
                dr.Dispose()
            End If
            dr = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Writes each table in dst into the local table named "tbl" &amp; its TableName, so a
    ''' downloaded "BinSites" table fills tblBinSites. Only column 1 (the description) of each row
    ''' is inserted. A row that fails is reported through the error handler and the loop carries on,
    ''' so the result is still True.
    ''' </summary>
    Private Function pvteSaveBinSitesDataToSQLCE(ByRef dst As DataSet, ByRef cnn As SqlCeConnection, ByRef szErrorMessage As String) As Boolean
        Dim dt As New DataTable
        Dim dr As DataRow
        Dim szTableName As String

        Try
            For Each dt In dst.Tables
                Dim dtBins As New DataTable
                szTableName = "tbl" & dt.TableName
                For Each dr In dt.Rows
                    If Not pvteSaveMasterdataRecord(cnn, szTableName, CStr(dr.Item(1)), szErrorMessage) Then    'Save the Bin Sites
                        cErrorHandler.ApplicationErrorHandler("BinTransfer", "pvteSaveMasterdataRecord", szErrorMessage, True)
                    End If
                Next
            Next
            pvteSaveBinSitesDataToSQLCE = True
        Catch ex As Exception
            szErrorMessage = ex.Message
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Inserts one description row into szTableName. Single quotes are stripped from the value
    ''' before it is bound; for example, "O'Neil Rd" is stored as "ONeil Rd".
    ''' </summary>
    Private Function pvteSaveMasterdataRecord(ByRef cnn As SqlCeConnection, ByVal szTableName As String, ByVal szValue As String, ByRef szErrorMessage As String) As Boolean
        Dim cmd As SqlCeCommand

        Try
            cmd = cnn.CreateCommand
            cmd.CommandText = "INSERT INTO " & szTableName & " (fldDescription) VALUES (@Description)"
            cmd.Parameters.Add(New SqlCeParameter("@Description", Replace(szValue, "'", "")))
            cmd.ExecuteNonQuery()
            pvteSaveMasterdataRecord = True
        Catch sqlexcep As SqlCeException
            RadSqlHelper.GetSqlError(sqlexcep, szErrorMessage)
        Catch ex As Exception
            szErrorMessage = ex.Message
        Finally
            If (cmd IsNot Nothing) Then
                cmd.Dispose()
            End If
            cmd = Nothing
        End Try
    End Function

#Region " Close Form "

    ''' <summary>
    ''' Detaches the scanner first so later scans do not reach this hidden form. The form is hidden
    ''' rather than closed, and the next OpenForm rebuilds the collection and the masterdata.
    ''' </summary>
    Public Sub CloseForm()
        pvteUnSetupScanner()

        mdstMasterdata = Nothing
        If CBool(gobjSetting.UserTimeout) Then
            mtmrUserTimeout.Enabled = True
        End If
        Me.Hide()
    End Sub

#End Region

#Region " Get the No of Bin Sites in SQLCE "

    ''' <summary>
    ''' Returns the fldCount value from the single row of the count query. On an error the message
    ''' is written to a local variable and the function returns 0.
    ''' </summary>
    Public Function GetBinSitesRecordCount(ByRef cnn As SqlCeConnection) As Integer
        Dim szSql As String
        Dim cmd As SqlCeCommand
        Dim dr As SqlCeDataReader
        Dim szErrorMesage As String

        Try
            szSql = "SELECT COUNT(fldBinSiteID) as fldCount from tblBinSites"
            cmd = cnn.CreateCommand
            cmd.CommandText = szSql
            dr = cmd.ExecuteReader
            While dr.Read
                Return CInt(dr("fldCount"))
            End While
            dr.Close()
        Catch sqlExcept As SqlCeException
            RadSqlHelper.GetSqlError(sqlExcept, szErrorMesage)
        Catch exception As Exception
            szErrorMesage = "RadSqlhelper.GetBinSitesRecordCount:" & exception.Message
        Finally
            cmd.Dispose()
            cmd = Nothing
            If Not (dr Is Nothing) And Not dr.IsClosed Then
                dr.Close()
                dr.Dispose()
            End If
            dr = Nothing
        End Try
    End Function

#End Region

#Region " Scanner Handling "

    ''' <summary>
    ''' The same handler serves both scanners. Each AddHandler here has a matching RemoveHandler in
    ''' pvteUnSetupScanner, which has to name the same method for the detach to work.
    ''' </summary>
    Private Sub pvteSetupScanner()

        If gobjScanner1 IsNot Nothing Then
            AddHandler gobjScanner1.OnScan, AddressOf pvteProcessScan
        End If
        If gobjScanner2 IsNot Nothing Then
            AddHandler gobjScanner2.OnScan, AddressOf pvteProcessScan
        End If
    End Sub

    Private Sub pvteUnSetupScanner()

        If gobjScanner1 IsNot Nothing Then
            RemoveHandler gobjScanner1.OnScan, AddressOf pvteProcessScan
        End If
        If gobjScanner2 IsNot Nothing Then
            RemoveHandler gobjScanner2.OnScan, AddressOf pvteProcessScan
        End If
    End Sub

    ''' <summary>
    ''' Scanner events are handed to the form's thread with Invoke. The scan travels in mszScan
    ''' because an EventHandler delegate carries no string. A scan that arrives while this form is
    ''' hidden detaches the handlers instead.
    ''' </summary>
    Private Sub pvteProcessScan(ByVal szScan As String)

        If Me.Visible Then
            mszScan = szScan
            Me.Invoke(New EventHandler(AddressOf pvteUpdateUi))
        Else
            Try
                'This scan is for a different form so we need to unpick the scanning events.
                pvteUnSetupScanner()
            Catch ex As Exception
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Runs on the UI thread. A scan of exactly 10 characters is processed; any other length, such
    ''' as 9, shows a message and saves nothing. Only the length is checked here.
    ''' </summary>
    Private Sub pvteUpdateUi(ByVal sender As Object, ByVal e As EventArgs)
        Dim szBinNumber As String = mszScan.ToString
        Dim szErrorMessage As String

        If mszScan.Length = 10 Then                                 ' Is it a valid scan.
            If Not pvteProcessBin(szBinNumber, szErrorMessage) Then
                cErrorHandler.ApplicationErrorHandler("BinTransfer", "pvteProcessBin", szErrorMessage, True)
            End If
        Else
            MsgBox("The Bin Number must be 10 digits", MsgBoxStyle.Information, "Bin Transfer")
            txtBinNumber.Focus()                                    ' No stay here and scan another til we find a correct Sscan.
        End If
        If Not OnOpenFormCheck(20) Then           'Do this Last as Masterdata can load at this point and stuff up form loaded data.
        End If
    End Sub

    ''' <summary>
    ''' The checks run in order: bin type, duplicate on the docket, docket number and sites, then
    ''' the database insert. The list, mcolBins and the count label change only after the insert
    ''' succeeds, which keeps the table and both lists in step. Any exception, such as a non-numeric
    ''' bin from pvteCheckBinType, is appended to the message and returns False.
    ''' </summary>
    Private Function pvteProcessBin(ByVal szBinNo As String, ByRef szErrorMessage As String) As Boolean
        Dim objListBoxItem As New ListBoxItem

        Try                                                     'Ok we have a good scan
            If Not pvteCheckBinType(szBinNo, szErrorMessage) Then      'Check that the Bin type is correct.
                Return False
            End If
            If Not pvteDoesThisBinExist(szBinNo, szErrorMessage) Then
                Return False
            End If
            If Not pvteValidateBinData(szErrorMessage) Then
                Return False
            End If
            If Not pvteSaveBin(szBinNo, szErrorMessage) Then
                Return False                                    'The data has been checked for errors so lets write the data to SQLCE
            End If
            'Ok all good so lets add this bin to the Listbox
            txtBinNumber.Text = mszScan
            objListBoxItem.TextValue = txtBinNumber.Text
            lstBinList.Items.Add(objListBoxItem)
            mcolBins.Add(objListBoxItem)
            ' The count is kept by adding one to the label's current text rather than by counting
            ' the list.
            lblBinCount.Text = CStr(CInt(lblBinCount.Text) + 1)     'increment the Count
            txtBinNumber.Focus()
            txtBinNumber.SelectAll()
            btnRemove.Enabled = True
            Return True
        Catch ex As Exception
            szErrorMessage = szErrorMessage & ex.Message
            Return False
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Requires a docket number and two different sites before a bin may be saved.
    ''' </summary>
    Private Function pvteValidateBinData(ByRef szErrorMessage As String) As Boolean
        Dim szMessage As String
        If txtDocketNumber.Text = "" Then
            szMessage = "Please enter a Docket Number!"
            szErrorMessage = szMessage
            Return False
        End If
        If cmbFrom.Text = cmbTo.Text Then
            szMessage = "The From and To have to be different!"
            szErrorMessage = szMessage
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Characters 5 and 6 of the bin number (Mid is one-based) give its kind: above 50 is an NSS
    ''' bin, 50 or below is a field bin. For example, "1234567890" gives "56", an NSS bin, accepted
    ''' only when mszBinType is "NSS". If those characters are not numeric, CDbl throws.
    ''' </summary>
    Private Function pvteCheckBinType(ByVal szBinNo As String, ByRef szErrorMessage As String) As Boolean
        If CDbl(Mid(szBinNo, 5, 2)) > 50 And Not "NSS".Equals(mszBinType) Then
            szErrorMessage = "You have scanned an NSS Bin but all the Bins to be transferred on this Docket must be Field Bins."
            Return False
        End If
        If CDbl(Mid(szBinNo, 5, 2)) <= 50 And Not "FLD".Equals(mszBinType) Then
            szErrorMessage = "You have scanned a FIELD Bin but all the Bins to be transferred on this Docket must be NSS Bins."
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Stores the bin together with the current docket number, From, To and bin type.
    ''' pvteDoesThisBinExist and pvteDoWeHaveBinTransfers read these rows back, so every row carries
    ''' the docket details. Returns True only after the insert runs.
    ''' </summary>
    Private Function pvteSaveBin(ByVal szBinNo As String, ByRef szErrorMessage As String) As Boolean
        Dim szSql As String
        Dim cmdAddBins As SqlCeCommand
        Dim drAddBins As SqlCeDataReader
        Dim szTableName As String = ""
        If "FLD".Equals(mszBinType) Then
            szTableName = "tblBinTransfer"
        Else
            szTableName = "tblNssBinTransfer"
        End If
        Try
            cmdAddBins = gcnn.CreateCommand

            cmdAddBins.CommandText = "INSERT INTO " & szTableName & " (fldDocketNumber, fldSiteFrom, fldSiteTo, fldBinType, fldBinNumber) " &
                                        " VALUES (@DocketNumber, @SiteFrom, @SiteTo, @BinType, @BinNumber)"
            cmdAddBins.Parameters.Add(New SqlCeParameter("@DocketNumber", txtDocketNumber.Text))
            cmdAddBins.Parameters.Add(New SqlCeParameter("@SiteFrom", cmbFrom.Text))
            cmdAddBins.Parameters.Add(New SqlCeParameter("@SiteTo", cmbTo.Text))
            cmdAddBins.Parameters.Add(New SqlCeParameter("@BinType", mszBinType))
            cmdAddBins.Parameters.Add(New SqlCeParameter("@BinNumber", szBinNo))
            cmdAddBins.ExecuteNonQuery()
            pvteSaveBin = True
        Catch sqlExcept As SqlCeException
            RadSqlHelper.GetSqlError(sqlExcept, szErrorMessage)
        Catch ex As Exception
            szErrorMessage = ex.Message
        Finally
            If (cmdAddBins IsNot Nothing) Then
                cmdAddBins.Dispose()
            End If
            cmdAddBins = Nothing
            If (drAddBins IsNot Nothing) AndAlso (Not drAddBins.IsClosed) Then
                drAddBins.Close()
                drAddBins.Dispose()
            End If
            drAddBins = Nothing
        End Try
    End Function

    Private Sub btnClose_Click(ByVal sender As System.Object, _
                ByVal e As System.EventArgs) Handles btnClose.Click

        CloseForm()
    End Sub

    ''' <summary>
    ''' Moves every control to fixed pixel positions for a 328 by 223 form; OpenForm calls it only
    ''' when gobjSetting.IsCV30 is set.
    ''' </summary>
    Private Sub CV30BinTransfer()

        Me.Size = New Size(328, 223)

        Label1.Location = New Point(2, 1)
        Label1.Size = New Size(62, 16)
        Label3.Location = New Point(160, 1)
        Label3.Size = New Size(48, 16)
        Label4.Location = New Point(219, 1)
        Label4.Size = New Size(60, 16)
        lblBinCount.Location = New Point(281, 1)
        lblBinCount.Size = New Size(25, 16)
        Label5.Location = New Point(3, 41)
        Label5.Size = New Size(60, 16)
        Label6.Location = New Point(3, 81)
        Label6.Size = New Size(45, 16)
        Label2.Location = New Point(2, 120)
        Label2.Size = New Size(43, 12)
        txtDocketNumber.Location = New Point(4, 17)
        txtDocketNumber.Size = New Size(150, 20)
        lstBinList.Location = New Point(160, 17)
        lstBinList.Size = New Size(150, 106)
        cmbFrom.Location = New Point(4, 54)
        cmbFrom.Size = New Size(150, 21)
        cmbTo.Location = New Point(4, 97)
        cmbTo.Size = New Size(150, 21)

        txtBinNumber.Location = New Point(4, 135)
        txtBinNumber.Size = New Size(150, 20)
        btnRemove.Location = New Point(254, 119)
        btnRemove.Size = New Size(56, 24)

        btnNew.Location = New Point(77, 160)
        btnNew.Size = New Size(56, 24)
        btnSend.Location = New Point(195, 160)
        btnSend.Size = New Size(56, 24)
        btnClose.Location = New Point(254, 160)
        btnClose.Size = New Size(56, 24)

    End Sub
#End Region

#Region "Delete Bin"

    ''' <summary>
    ''' The database row is deleted first, and the lists change only if that succeeds. The
    ''' empty-list check after the If runs on every click.
    ''' </summary>
    Private Sub btnRemove_Click(ByVal sender As System.Object, _
              ByVal e As System.EventArgs) Handles btnRemove.Click
        Dim szErrorMesage As String

        If lstBinList.SelectedIndex > -1 Then                       'Has a Bin been selected?
            If MsgBox("Are you sure you want to delete this bin?", _
            MsgBoxStyle.YesNo, "Delete Bin") = MsgBoxResult.Yes Then
                If Not pvteDeleteBin(szErrorMesage) Then
                    cErrorHandler.ApplicationErrorHandler("BinTransfer", "pvteDeleteBin", szErrorMesage, True)
                    Exit Sub
                End If
                ' This must come before RemoveAt, while SelectedIndex still points at the chosen
                ' bin. For example, list index 2 removes collection item 3, and then list item 2.
                mcolBins.Remove(lstBinList.SelectedIndex + 1)
                lstBinList.Items.RemoveAt(lstBinList.SelectedIndex)
                lblBinCount.Text = CStr(CInt(lblBinCount.Text) - 1)     'decrement the Count
                txtBinNumber.Text = ""
            End If
        End If

        If lstBinList.Items.Count > 0 Then
            btnRemove.Enabled = True
        Else                                                    'All the Bins have been Deleted so lets Delete the Docket from the DB.
            btnRemove.Enabled = False
            MsgBox("The Docket has been deleted as there are no Bins left on the Docket", _
            MsgBoxStyle.Information, "Please enter new Docket number")
            txtDocketNumber.Enabled = True
            txtDocketNumber.Text = ""

            txtDocketNumber.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Deletes every row whose bin number equals the selected item's ToString() text.
    ''' pvteDoesThisBinExist keeps bin numbers unique within the table, so one row is expected.
    ''' </summary>
    Private Function pvteDeleteBin(ByRef szErrorMessage As String) As Boolean
        Dim szBinNumber As String
        Dim cmd As SqlCeCommand
        Dim szTableName As String = ""
        If "FLD".Equals(mszBinType) Then
            szTableName = "tblBinTransfer"
        Else
            szTableName = "tblNssBinTransfer"
        End If
        Try
            szBinNumber = lstBinList.SelectedItem.ToString()
            cmd = gcnn.CreateCommand
            cmd.CommandText = "DELETE FROM " & szTableName & " WHERE fldBinNumber = @BinNumber"
            cmd.Parameters.Add(New SqlCeParameter("@BinNumber", szBinNumber))
            cmd.ExecuteNonQuery()
            Return True
        Catch sqlExcept As SqlCeException
            RadSqlHelper.GetSqlError(sqlExcept, szErrorMessage)
        Catch ex As Exception
            szErrorMessage = ex.Message
        Finally
            If (cmd IsNot Nothing) Then
                cmd.Dispose()
            End If
            cmd = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Empties the whole transfer table for the current bin type, which is the entire open docket.
    ''' </summary>
    Private Function pvteDeleteAllBins(ByRef szErrorMessage As String) As Boolean
        Dim cmd As SqlCeCommand
        Dim szTableName As String = ""
        If "FLD".Equals(mszBinType) Then
            szTableName = "tblBinTransfer"
        Else
            szTableName = "tblNssBinTransfer"
        End If
        Try
            cmd = gcnn.CreateCommand
            cmd.CommandText = "DELETE FROM " & szTableName
            cmd.ExecuteNonQuery()
            pvteDeleteAllBins = True
        Catch sqlExcept As SqlCeException
            RadSqlHelper.GetSqlError(sqlExcept, szErrorMessage)
        Catch ex As Exception
            szErrorMessage = ex.Message
        Finally
            If (cmd IsNot Nothing) Then
                cmd.Dispose()
            End If
            cmd = Nothing
        End Try
    End Function

#End Region

#Region "NEW Docket "

    ''' <summary>
    ''' Counts the bins of the open docket. If there are any, it asks before deleting them all;
    ''' answering No keeps the docket and returns to bin entry. The form is reset only after the
    ''' table has been emptied or was already empty.
    ''' </summary>
    Private Sub btnNew_Click(ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles btnNew.Click
        Dim szErrorMessage As String
        Dim szSql As String
        Dim cmdAddBins As SqlCeCommand
        Dim drAddBins As SqlCeDataReader
        Dim iNoOfCurrentBins As Integer
        Dim szTableName As String = ""
        If "FLD".Equals(mszBinType) Then
            szTableName = "tblBinTransfer"
        Else
            szTableName = "tblNssBinTransfer"
        End If
        Try
            ' All bins in the table belong to the one open docket, so the row count is the
            ' docket's bin count. COUNT(*) serves both tables, whose keys are named differently.
            szSql = "SELECT COUNT(*) as fldCount FROM " & szTableName
            cmdAddBins = gcnn.CreateCommand
            cmdAddBins.CommandText = szSql
            drAddBins = cmdAddBins.ExecuteReader
            While drAddBins.Read
                iNoOfCurrentBins = CInt(drAddBins("fldCount"))
            End While
            ' The reader is closed before pvteDeleteAllBins runs its own command on the same
            ' connection.
            drAddBins.Close()

            'All or nothing must be done on one form run as the form level variables keep the old tansfre details alive.

            If iNoOfCurrentBins > 0 Then
                If MsgBox("There are " & CStr(iNoOfCurrentBins) & " Bins on this Docket. Are you sure you want to delete all these bins and the Docket?", _
                    MsgBoxStyle.YesNo, "Delete Bins") = MsgBoxResult.Yes Then

                    'Get rid of the Docket
                    If Not pvteDeleteAllBins(szErrorMessage) Then
                        cErrorHandler.ApplicationErrorHandler("BinTransfer", "pvteDeleteAllBins", szErrorMessage, True)
                        Exit Sub
                    End If
                    ResetAll()
                Else
                    txtBinNumber.Text = ""
                    txtBinNumber.Focus()
                    Exit Sub                                            ' OK Keep adding any Bins to this docket
                End If
            Else                                                                    'All good the Docket is empty so who cares
                ResetAll()
            End If
        Catch sqlExcept As SqlCeException
            RadSqlHelper.GetSqlError(sqlExcept, szErrorMessage)
            cErrorHandler.ApplicationErrorHandler("BinTransfer", "btnNew_Click", szErrorMessage, True)
        Catch ex As Exception
            szErrorMessage = ex.Message
            cErrorHandler.ApplicationErrorHandler("BinTransfer", "btnNew_Click", szErrorMessage, True)
        Finally
            cmdAddBins.Dispose()
            cmdAddBins = Nothing
            If Not (drAddBins Is Nothing) AndAlso Not drAddBins.IsClosed Then
                drAddBins.Close()
                drAddBins.Dispose()
            End If
            drAddBins = Nothing
        End Try
    End Sub
#End Region

#Region " Send Bin Transfer "

    ''' <summary>
    ''' Builds the file text as one header line followed by one ITM line per bin, then sends it
    ''' through gwebKiwi.SendFile. The local transfer table is emptied and the form reset only after
    ''' a successful send. A failed send keeps the rows, so OpenForm reloads the docket next time.
    ''' </summary>
    Private Function pvteConvertBatchedDataToFile(ByRef szErrorMessage As String) As Boolean
        Dim strBuilder As StringBuilder
        Dim szFileName As String

        Try
            Cursor.Current = Cursors.WaitCursor

            ' The docket is padded to 8 digits and a yyyyMMddHHmmss stamp added, so docket "1234"
            ' gives "ski00001234" followed by the stamp and ".btd".
            szFileName = "ski" & txtDocketNumber.Text.PadLeft(8, CChar("0")) & Now.ToString("yyyyMMddHHmmss") & ".btd"

            strBuilder = New StringBuilder

            If Not pvteCreateHeader(strBuilder, szErrorMessage) Then
                Return False
            End If

            If Not pvteCreateBin(txtDocketNumber.Text, strBuilder, szErrorMessage) Then
                Return False
            End If

            If Not gwebKiwi.SendFile(szFileName, gszDatabaseConnection, strBuilder.ToString, IxnoLor.localhost1.eFileType.eBinReciept, szErrorMessage) Then
                cErrorHandler.ApplicationErrorHandler("BinTransfer", "SendFile", szErrorMessage, True)
                Return False
            End If
            strBuilder = strBuilder.Remove(0, strBuilder.Length)

            If Not pvtePurgeBinTransferData(szErrorMessage) Then
                Return False
            End If
            ResetAll()
            Return True
        Catch ioExept As IOException
            szErrorMessage = ioExept.Message
        Catch ex As Exception
            szErrorMessage = ex.Message
        Finally
            strBuilder = Nothing
            Cursor.Current = Cursors.Default
        End Try
    End Function
#End Region

#Region "Create File"

    ''' <summary>
    ''' Appends one header line with Chr(166) between fields: "HDR", the docket padded to 8 digits
    ''' (for example, "57" becomes "00000057"), the date as yyyyMMdd, and the first 4 characters of
    ''' From and To. The bin type follows, then a line feed. A site name shorter than 4 characters
    ''' makes Substring throw, which returns False with the message set.
    ''' </summary>
    Private Function pvteCreateHeader(ByRef strBuilder As StringBuilder, ByRef szErrorMessage As String) As Boolean
        Dim szLine As String
        Try
            strBuilder.Append("HDR" & Chr(166))
            strBuilder.Append(txtDocketNumber.Text.PadLeft(8, CChar("0")) & Chr(166))
            strBuilder.Append(Now.ToString("yyyyMMdd") & Chr(166))
            strBuilder.Append(cmbFrom.Text.Substring(0, 4) & Chr(166))
            strBuilder.Append(cmbTo.Text.Substring(0, 4) & Chr(166))
            strBuilder.Append(mszBinType)
            strBuilder.Append(vbLf)
            szLine = strBuilder.ToString
            Return True
        Catch ex As Exception
            szErrorMessage = ex.Message
        End Try
    End Function

    ''' <summary>
    ''' Appends "ITM", Chr(166), the bin number and a line feed for each entry, in mcolBins order.
    ''' The bins come from the collection, not the list box.
    ''' </summary>
    Private Function pvteCreateBin(ByVal Docketnumber As String, ByRef strBuilder As StringBuilder, ByRef szErrorMessage As String) As Boolean
        Dim szLine As String
        Dim el As ListBoxItem

        Try
            For Each el In mcolBins
                szLine = "ITM" & Chr(166) & el.TextValue & vbLf
                strBuilder.Append(szLine)
            Next
            Return True
        Catch ex As Exception
            szErrorMessage = ex.Message
        End Try
    End Function

    ''' <summary>
    ''' Empties the local sites or packhouses table before the downloaded list is saved. Only
    ''' SqlCeException is caught; other errors reach OpenForm's handler.
    ''' </summary>
    Private Function pvtePurgeBinSitesOrBinPackhouses(ByRef szErrorMessage As String) As Boolean
        Dim szTableName As String = ""
        Dim sqlcmd As SqlCeCommand

        Try
            Select Case mnTransferType
                Case IxnoLor.localhost1.eSite.eBinSites
                    szTableName = "tblBinSites"
                Case IxnoLor.localhost1.eSite.eBinPackhouses
                    szTableName = "tblBinPackhouses"
            End Select
            sqlcmd = gcnn.CreateCommand
            sqlcmd.CommandText = "DELETE FROM " & szTableName
            sqlcmd.ExecuteNonQuery()
            Return True
        Catch ex As SqlCeException
            szErrorMessage = ex.Message
        Finally
            If (sqlcmd IsNot Nothing) Then
                sqlcmd.Dispose()
            End If
            sqlcmd = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Clears the sent docket from the local transfer table, so the next OpenForm finds no bins to
    ''' reload.
    ''' </summary>
    Private Function pvtePurgeBinTransferData(ByRef szErrorMessage As String) As Boolean
        Dim szTableName As String = ""
        Dim sqlcmd As SqlCeCommand
        If "FLD".Equals(mszBinType) Then
            szTableName = "tblBinTransfer"
        Else
            szTableName = "tblNssBinTransfer"
        End If
        Try
            sqlcmd = gcnn.CreateCommand
            sqlcmd.CommandText = "DELETE FROM " & szTableName
            sqlcmd.ExecuteNonQuery()
            Return True
        Catch ex As SqlCeException
            szErrorMessage = ex.Message
        Catch ex As Exception
            szErrorMessage = ex.Message
        Finally
            If (sqlcmd IsNot Nothing) Then
                sqlcmd.Dispose()
            End If
            sqlcmd = Nothing
        End Try
    End Function

#End Region

#Region " Send Button "

    ''' <summary>
    ''' Applies the same docket and site checks as pvteValidateBinData, and also requires at least
    ''' one bin before sending.
    ''' </summary>
    Private Sub btnSend_Click(ByVal sender As System.Object, _
                ByVal e As System.EventArgs) Handles btnSend.Click
        Dim szErrorMessage As String
        Dim szMess As String
        If txtDocketNumber.Text = "" Then
            MsgBox("Please enter a Docket Number!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Bin Transfer")
            txtDocketNumber.Focus()
        ElseIf cmbFrom.Text = cmbTo.Text Then
            MsgBox("The From and To have to be different!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Bin Transfer")
            cmbTo.Focus()
        ElseIf lstBinList.Items.Count = 0 Then
            MsgBox("No Bins to transfer have been selected!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Bin Transfer")
            txtBinNumber.Focus()
        Else
            ' Captured before sending because a successful send calls ResetAll, which clears the
            ' text box.
            Dim szDocketNumber As String = txtDocketNumber.Text
            If Not pvteConvertBatchedDataToFile(szErrorMessage) Then
                cErrorHandler.ApplicationErrorHandler("BinTransfer", "pvteConvertBatchedDataToFile", szErrorMessage, True)
                Exit Sub
            Else
                szMess = "Docket: " & szDocketNumber & " sent to Kiwi Plus." & Chr(13) & "Do you wish to do another Bin transfer?"
                If MsgBox(szMess, MsgBoxStyle.YesNo, "Bin Transfer") = MsgBoxResult.No Then
                    CloseForm()
                Else
                    txtDocketNumber.Focus()
                    txtDocketNumber.SelectAll()
                End If
            End If
        End If
    End Sub
#End Region

#Region " Table /Text Input "
    ''' <summary>
    ''' Returns False with a message when the bin number already has a row in the transfer table.
    ''' Since that table holds only the open docket, this means the bin is already on the docket. A
    ''' SqlCeException also returns False; other errors reach pvteProcessBin's Catch.
    ''' </summary>
    Private Function pvteDoesThisBinExist(ByVal szBinNo As String, ByRef szErrorMessage As String) As Boolean
        Dim szTableName As String = ""
        Dim cmd As SqlCeCommand
        Dim dr As SqlCeDataReader
        Dim szSql As String

        If "FLD".Equals(mszBinType) Then
            szTableName = "tblBinTransfer"
        Else
            szTableName = "tblNssBinTransfer"
        End If
        Try
            szSql = "SELECT fldBinNumber FROM " & szTableName & " WHERE fldBinNumber = @BinNumber"
            cmd = gcnn.CreateCommand
            cmd.CommandText = szSql
            cmd.CommandType = CommandType.Text
            cmd.Parameters.Add(New SqlCeParameter("@BinNumber", szBinNo))
            dr = cmd.ExecuteReader
            While dr.Read
                szErrorMessage = "This bin: " & szBinNo & " alreadly exists on the Docket."
                Return False
            End While
            Return True
        Catch sqlExcept As SqlCeException
            szErrorMessage = sqlExcept.Message
        Finally
            If (cmd IsNot Nothing) Then
                cmd.Dispose()
            End If
            cmd = Nothing
            If (dr IsNot Nothing) AndAlso (Not dr.IsClosed) Then
                dr.Close()
                dr.Dispose()
            End If
            dr = Nothing
        End Try
    End Function

    ''' <summary>
    ''' KeyPress fires before the key is applied, so mszScan holds the text as typed so far. On
    ''' Enter, a text of exactly 10 characters is processed. Enter with any other length does
    ''' nothing, unlike the scanner path, which shows a message.
    ''' </summary>
    Private Sub txtBinNumber_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtBinNumber.KeyPress
        Dim szErrorMessage As String
        mszScan = txtBinNumber.Text
        If e.KeyChar = ChrW(13) And txtBinNumber.Text.Length = 10 Then     'Trap the CR
            If Not pvteProcessBin(txtBinNumber.Text, szErrorMessage) Then
                cErrorHandler.ApplicationErrorHandler("BinTransfer", "pvteProcessBin", szErrorMessage, True)
            End If
        End If
    End Sub
#End Region


End Class

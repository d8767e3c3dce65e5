' Drives a handheld form that records a container or truck loadout. It loads truck companies into
' a combo from a local SQL CE table refreshed from the gwebKiwi service, looks up an envelope that
' the user scans or types, checks the truck, container, seal and recorder entries, captures
' signatures and sends the result back. OpenForm must run first: it hooks the shared scanner
' objects, builds the signature control and fills the combo, and each early exit in it goes
' through CloseForm, which unhooks the scanner again. Scans arrive on pvteProcessScan, which
' stores them in mszScan and marshals to pvteUpdateUi, where the scan length decides which field
' is filled. btnSend_Click validates the entries, reads the signature data and calls
' SendDataToKiwi, then either resets the form with ClearForm or closes it.
Imports OpenNETCF.WindowsCE
Imports OpenNETCF.Net.Sockets
Imports System.Data.Common
Imports System.Data.SqlServerCe
Imports OpenNETCF.Drawing.Imaging
Imports OpenNETCF.Drawing
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports OpenNETCF.Net
Imports OpenNETCF.Windows.Forms
Imports System.IO.StringReader
Imports System.Xml.Schema
Imports Microsoft.WindowsCE.Forms
Imports System.Runtime.InteropServices
Imports HHP.DataCollection.Decoding
Imports HHP.DataCollection.Common
''' <summary>
''' The form's state lives in its controls; the private properties below are thin wrappers over
''' label and textbox text, so setting one changes what the user sees at once.
''' </summary>
Public Class Container

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Holds the latest scan between the scanner callback and the UI update that Invoke runs; it is
    ''' overwritten by each scan.
    ''' </summary>
    Private mszScan As String
    ''' <summary>
    ''' Working DataSet for truck masterdata; OpenForm reuses it for the download and then for the
    ''' copy read back from SQL CE, so it is cleared in between.
    ''' </summary>
    Private mdstMasterdata As New DataSet("Trucks")
    ''' <summary>
    ''' True while OpenForm is filling the combo; it is cleared before the first SelectedIndex is
    ''' set.
    ''' </summary>
    Private mbFormIsLoading As Boolean
    ''' <summary>
    ''' Kept for the life of the form instance, so a form reopened with OpenForm is resized for the
    ''' CV31 only once.
    ''' </summary>
    Private mbHasBeenResized As Boolean = False


    Private Property DestinationPort() As String
        Get
            Return lblDestinationPort.Text
        End Get
        Set(ByVal Value As String)
            lblDestinationPort.Text = Value
        End Set
    End Property
    Private Property ShipmentName() As String
        Get
            Return lblShipmentName.Text
        End Get
        Set(ByVal Value As String)
            lblShipmentName.Text = Value
        End Set
    End Property
    ''' <summary>
    ''' Backed by the editable textbox rather than a label, so on Enter the lookup uses whatever the
    ''' user typed, and a successful lookup overwrites it with the stored envelope.
    ''' </summary>
    Private Property Envelope() As String
        Get
            Return txtEnvelope.Text
        End Get
        Set(ByVal Value As String)
            txtEnvelope.Text = Value
        End Set
    End Property

    Private Property DeliveryRequest() As String
        Get
            Return lblDeliveryRequest.Text
        End Get
        Set(ByVal Value As String)
            lblDeliveryRequest.Text = Value
        End Set
    End Property

    Private Property DespatchIsoDate() As String
        Get
            Return lblDespatchIsoDate.Text
        End Get
        Set(ByVal Value As String)
            lblDespatchIsoDate.Text = Value
        End Set
    End Property

    Private Property Shipment() As String
        Get
            Return lblShipment.Text
        End Get
        Set(ByVal Value As String)
            lblShipment.Text = Value
        End Set
    End Property

    ''' <summary>
    ''' Prepares and shows the form. The order matters: the scanner is hooked and the signature
    ''' control is built before any exit path, so CloseForm always has handlers to remove.
    ''' Masterdata is then refreshed, read back from SQL CE, and only then is the form shown.
    ''' </summary>
    Public Sub OpenForm()
        Dim myTruck As TruckCompany
        Dim rw As DataRow
        Dim szErrorMessage As String = ""

        Windows.Forms.Cursor.Current = Cursors.WaitCursor
        mbFormIsLoading = True

        ' The resize is skipped once done, because this instance may be opened again.
        If (gobjSetting.IsCV31) Then
            If (Not mbHasBeenResized) Then
                RadSqlHelper.ResizeScreenForCV31(Me, True, 0, 0, False)
                mbHasBeenResized = True
            End If
        End If

        '//Only run security checks on the first form loaded.
        BeginEnd.OnOpenFormCheck(20)

        SetupScanner()

        TabControl1.SelectedIndex = 0

        ' A new SignatureControl is created and sized to the placeholder panel each time the form
        ' is opened.
        Me._signature = New SignatureControl

        Me._signature.Size = Me.areaSignature.Size
        Me.areaSignature.Controls.Add(Me._signature)
        _signature.Clear(True, False)


        '----------------------------------------------------------------
        'Store Masterdata into a temporary DataTable
        '----------------------------------------------------------------

        If DoWeHaveMasterdata(szErrorMessage) = False Then
            '//No Masterdata found, do you want to download it now?
            If MsgBox("No Container Masterdata was found, download now?", MsgBoxStyle.YesNo, "Download Masterdata") = MsgBoxResult.No Then
                Me.CloseForm()
                Exit Sub
            End If
        End If

        '////////////////////////////////////////////////
        'Re-try getting masterdata
        If gobjRFConnection.IsConnected = True Then

            ' Whenever the RF link is up, the trucks are downloaded again and replace the stored
            ' rows, even if local data already existed. Without a connection the form closes,
            ' whatever DoWeHaveMasterdata reported.
            If gwebKiwi.GetMasterdata(gszUserName, gszDatabaseConnection, mdstMasterdata, localhost1.eSite.eContainer, szErrorMessage) Then
                '//Master GetMasterdata went well, now store the data.
                If mdstMasterdata.Tables.Count = 0 Then
                    szErrorMessage = "No Container Trucks returned from Kiwi Plus."
                    cErrorHandler.ApplicationErrorHandler("Container", "GetMasterdata", szErrorMessage, True)
                    Me.CloseForm()
                    Exit Sub
                End If
                ' Only the first returned table is saved.
                If SaveMasterDataToSQLCE(mdstMasterdata.Tables(0), gcnn, szErrorMessage) = False Then
                    cErrorHandler.ApplicationErrorHandler("BinReceipts", "pvteSaveMasterDataToSQLCE", szErrorMessage, True)
                    Me.CloseForm()
                    Exit Sub
                End If
            Else
                '//GetMasterdata failed
                cErrorHandler.ApplicationErrorHandler("Container", "GetMasterdata", szErrorMessage, True)
                Me.CloseForm()
                Exit Sub
            End If
        Else
            ' Reached when not connected, including when the user agreed to download.
            MsgBox("Please go back into RF range and get Masterdata.", MsgBoxStyle.Exclamation, "No Masterdata")
            Me.CloseForm()
            Exit Sub
        End If

        '----------------------------------------------------------------
        'Clear DataSet incase masterdata was returned previously in this 
        'session
        '----------------------------------------------------------------
        mdstMasterdata.Tables.Clear()

        '----------------------------------------------------------------
        'Get Masterdata from SQLCE 
        '----------------------------------------------------------------

        If GetMasterdataFromSQLCE(mdstMasterdata, gcnn, szErrorMessage) = False Then
            '//Exit as the show is over!
            cErrorHandler.ApplicationErrorHandler("Container", "GetMasterdataFromSQLCE", szErrorMessage, True)
            Me.CloseForm()
            Exit Sub
        End If

        ' Tables(0) is the table that GetMasterdataFromSQLCE just added, because the DataSet was
        ' cleared first. Columns 0, 1 and 2 of each row fill TruckNumber, Description and TruckCo
        ' by position.
        For Each rw In mdstMasterdata.Tables(0).Rows
            myTruck = New TruckCompany
            myTruck.TruckNumber = rw.Item(0)
            myTruck.Description = rw.Item(1)
            myTruck.TruckCo = rw.Item(2)
            Me.cmbTruckCo.Items.Add(myTruck)
        Next

        ' The form is shown only after every check has passed, so an early close never displays a
        ' half-filled screen.
        Me.Show()
        txtEnvelope.SelectAll()
        txtEnvelope.Focus()
        mbFormIsLoading = False
        ' Checking radDriver runs radDriver_CheckedChanged, which sets the signature pad to the
        ' Driver type.
        cmbTruckCo.SelectedIndex = 0
        radDriver.Checked = True
        Windows.Forms.Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Reads every row of tblContainerTruck into a new DataTable and appends it to dst. It returns
    ''' True on success; on any exception it leaves the message in szErrorMessage and falls through
    ''' to the default False. The adapter is always disposed.
    ''' </summary>
    Private Function GetMasterdataFromSQLCE(ByRef dst As DataSet, _
                                            ByRef cnn As SqlCeConnection, _
                                            ByRef szErrorMessage As String) As Boolean
        Dim myAdapter As New SqlCeDataAdapter
        Dim mycmd As SqlCeCommand
        Dim strSQL As String
        Dim dt As DataTable
        Try
            dt = New DataTable
            strSQL = "SELECT * FROM tblContainerTruck"
            mycmd = cnn.CreateCommand
            mycmd.CommandText = strSQL
            myAdapter.SelectCommand = mycmd
            myAdapter.Fill(dt)
            ' Appended, not replaced, so the caller must clear dst first if it expects this table
            ' at index 0.
            dst.Tables.Add(dt)
            Return True
        Catch ex As Exception
            szErrorMessage = ex.Message
        Finally
            If myAdapter Is Nothing = False Then
                myAdapter.Dispose()
            End If
            myAdapter = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Replaces the stored trucks with the rows of dat. It returns True after all the inserts, or
    ''' False with the exception message. The statements run one at a time, so an insert failure
    ''' leaves the table emptied and holding only the rows inserted before the failure.
    ''' </summary>
    Private Function SaveMasterDataToSQLCE(ByRef dat As DataTable, _
                                            ByVal cnn As SqlCeConnection, _
                                            ByRef szErrorMessage As String) As Boolean
        Dim mycmd As SqlCeCommand
        Dim rw As DataRow


        Try
            Try
                ' The trucks downloaded replace those kept from an earlier download.
                mycmd = cnn.CreateCommand
                mycmd.CommandText = "DELETE FROM tblContainerTruck"
                mycmd.ExecuteNonQuery()

                ' A fresh command is made per row so parameters from the previous row do not pile
                ' up in the collection; the previous command is disposed first.
                For Each rw In dat.Rows
                    mycmd.Dispose()
                    mycmd = cnn.CreateCommand
                    mycmd.CommandText = "INSERT INTO tblContainerTruck(fldTruckCo,fldCompanyNumber," & _
                                        "fldDescription) " & _
                                        "VALUES (@TruckCo,@CompanyNumber,@Description)"
                    ' Column 0 goes to fldTruckCo, column 2 to fldCompanyNumber and column 1 to
                    ' fldDescription, with any single quotes stripped from the description.
                    mycmd.Parameters.AddWithValue("@TruckCo", CStr(rw(0)))
                    mycmd.Parameters.AddWithValue("@CompanyNumber", CStr(rw(2)))
                    mycmd.Parameters.AddWithValue("@Description", Replace(CType(rw(1), String), "'", ""))
                    mycmd.ExecuteNonQuery()
                Next

                Return True

            Catch ex As Exception
                szErrorMessage = ex.Message
            End Try
        Finally
            ' The outer Finally disposes the last command created, whether the loop completed or
            ' threw.
            If mycmd Is Nothing = False Then
                mycmd.Dispose()
            End If
            mycmd = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Unhooks the scanner before closing, so the shared scanner objects stop calling into this
    ''' form once it is gone.
    ''' </summary>
    Private Sub CloseForm()
        UnSetupScanner()
        MyBase.Close()
        Windows.Forms.Cursor.Current = Cursors.Default
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn.Click
        CloseForm()
    End Sub

    ''' <summary>
    ''' gobjScanner1 and gobjScanner2 are shared objects; either may be Nothing, and each one
    ''' present is routed to pvteProcessScan.
    ''' </summary>
    Private Sub SetupScanner()
        '//Setup event handler to process the data that the scanner scans.
        If gobjScanner1 Is Nothing = False Then
            AddHandler gobjScanner1.OnScan, AddressOf pvteProcessScan
        End If
        If gobjScanner2 Is Nothing = False Then
            AddHandler gobjScanner2.OnScan, AddressOf pvteProcessScan
        End If
    End Sub

    Private Sub UnSetupScanner()
        '//Release the event handler.
        If gobjScanner1 Is Nothing = False Then
            RemoveHandler gobjScanner1.OnScan, AddressOf pvteProcessScan
        End If
        If gobjScanner2 Is Nothing = False Then
            RemoveHandler gobjScanner2.OnScan, AddressOf pvteProcessScan
        End If
    End Sub

    ''' <summary>
    ''' Runs in the scanner's callback context. While the form is visible, the scan is stored and
    ''' pvteUpdateUi runs through Invoke, which waits for the UI thread to finish it. A scan
    ''' arriving while the form is hidden makes the form drop its own handlers, and any error from
    ''' that is ignored.
    ''' </summary>
    Private Sub pvteProcessScan(ByVal szScan As String)

        'Only process if scan is for this form i.e. Visible = True.
        If Me.Visible = True Then

            'Store scanned data then do an Invoke to update the UI.
            mszScan = szScan
            Me.Invoke(New EventHandler(AddressOf pvteUpdateUi))

        Else
            Try
                UnSetupScanner()
            Catch ex As Exception

            End Try
        End If

    End Sub

    ''' <summary>
    ''' Routes a scan by its length. 13 characters means an envelope barcode: for a scan like
    ''' ABCDEFG123456, Mid(…, 8, 6) shows 123456 in the textbox, the full 13-character string is
    ''' sent to the lookup, and the result then overwrites the textbox. 6 characters means a temp
    ''' seal and 10 means a temp recorder number. Any other length is ignored apart from the closing
    ''' check.
    ''' </summary>
    Private Sub pvteUpdateUi(ByVal sender As Object, ByVal e As EventArgs)

        Dim szErrorMessage As String
        Dim szTempSealMessage As String = "Temp Seal No."

        '//31/05/2014: Envelope modified for use case 692
        Select Case True
            Case mszScan.Length = 13
                Try
                    txtEnvelope.Text = Mid(mszScan, 8, 6)
                Catch ex As Exception
                    cErrorHandler.ApplicationErrorHandler("MelnoTiaLoadouts", "pvteUpdateUi", ex.Message, True)
                    Exit Sub
                End Try

                If GetEnvelopeDetails(mszScan, szErrorMessage) = False Then
                    cErrorHandler.ApplicationErrorHandler("Loadouts", "pvteGetEnvelopeDetails", szErrorMessage, True)
                    Exit Sub
                Else
                    'Populate Loadout Tempurature 
                    txtLoadoutTemp.Focus()
                    txtLoadoutTemp.SelectAll()
                    btnNext1.Enabled = True
                End If
            Case mszScan.Length = 6
                lblSealDesc.Text = szTempSealMessage
                txtSealNo.Text = mszScan
            ' Only a 7-character scan whose first letter is B or K is labelled as a permanent
            ' seal; other 7-character scans keep the temp label.
            Case mszScan.Length = 7
                Select Case True
                    'permanent seals start with "B", "K" and is 7 digits long
                    Case Mid(mszScan, 1, 1) = "B" Or Mid(mszScan, 1, 1) = "K"
                        szTempSealMessage = "Perm Seal No."
                End Select
                lblSealDesc.Text = szTempSealMessage
                txtSealNo.Text = mszScan
            Case mszScan.Length = 10
                txtTempRecorder.Text = mszScan
        End Select

        '//Call this method so that the focus does not fall on the config menu on the top right corner.
        If BeginEnd.OnOpenFormCheck(20) = False Then Exit Sub

    End Sub

    ''' <summary>
    ''' Looks up the envelope through gwebKiwi and fills the screen. On a service failure the detail
    ''' fields are cleared and False is returned with the service's message. On an exception the
    ''' error is reported here and the function returns the default False, and the wait cursor is
    ''' always reset.
    ''' </summary>
    Private Function GetEnvelopeDetails(ByVal szEnvelope As String, ByRef szErrorMessage As String) As Boolean
        Dim mdst As DataSet
        Try
            Windows.Forms.Cursor.Current = Cursors.WaitCursor

            If gwebKiwi.GetEnvelope(gszUserName, gszDatabaseConnection, szEnvelope, mdst, False, szErrorMessage) = False Then
                Me.PopulateEnvelope(Nothing)
                Return False
            Else

                Me.PopulateEnvelope(mdst)
                Return True
            End If

        Catch ex As Exception
            cErrorHandler.ApplicationErrorHandler("MelnoTiaLoadouts", "pvteGetPalletEnvelope", ex.Message, True)
        Finally
            Windows.Forms.Cursor.Current = Cursors.Default
        End Try
    End Function

    ''' <summary>
    ''' Fills the detail labels from the first row of the Envelope table and sets the pallet count
    ''' to the number of rows in the Pallets table. A missing DataSet or a missing Envelope table
    ''' clears every detail label instead. The pallet count is left untouched when the DataSet
    ''' exists but has no Pallets table.
    ''' </summary>
    Private Sub PopulateEnvelope(ByRef dstEnvelope As DataSet)
        Dim dtbEnvelope As DataTable


        If dstEnvelope Is Nothing Then
            dtbEnvelope = Nothing
        Else
            If dstEnvelope.Tables.Contains("Envelope") = True Then
                dtbEnvelope = dstEnvelope.Tables("Envelope")
            Else
                dtbEnvelope = Nothing
            End If

            If dstEnvelope.Tables.Contains("Pallets") = True Then
                lblPalletCount.Text = dstEnvelope.Tables("Pallets").Rows.Count
            End If
        End If

        '----------------------------------------------------------------
        'If we have a record then populate screen
        '----------------------------------------------------------------

        If Not dtbEnvelope Is Nothing Then

            With dtbEnvelope
                Me.Envelope = .Rows(0).Item("Envelope")
                Me.DeliveryRequest = .Rows(0).Item("DelReq")
                Me.DespatchIsoDate = .Rows(0).Item("DespatchIsoDate")
                Me.Shipment = .Rows(0).Item("Shipment")
                Me.ShipmentName = .Rows(0).Item("ShipmentName")
                Me.DestinationPort = .Rows(0).Item("DestinationPort")
                Me.lblContainerID.Text = .Rows(0).Item("ContID")
            End With

            ' The date and time shown are the handheld's clock at lookup time, not values from the
            ' envelope data.
            lblDate.Text = Now.ToShortDateString
            lblTime.Text = Now.ToShortTimeString

        Else
            'Clear all detail
            Me.Envelope = ""
            Me.DeliveryRequest = ""
            Me.DespatchIsoDate = ""
            Me.Shipment = ""
            Me.ShipmentName = ""
            Me.DestinationPort = ""
            lblDate.Text = ""
            lblTime.Text = ""
            lblPalletCount.Text = ""
            Me.lblContainerID.Text = ""
        End If

        ' A non-empty container ID forces the Container choice and locks out Charter. An empty one
        ' re-enables Charter but leaves the current choice as it was.
        If Me.lblContainerID.Text.Length > 0 Then
            radContainer.Checked = True
            radCharter.Enabled = False
        Else
            radCharter.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' Enter with a non-empty envelope triggers a lookup, but only when the RF link is up. Escape
    ''' unhooks the scanner, closes the form and hides it.
    ''' </summary>
    Private Sub txtEnvelope_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtEnvelope.KeyPress
        Dim szErrorMessage As String


        If e.KeyChar = ChrW(Keys.Enter) Then
            If txtEnvelope.Text.Length > 0 Then
                If gobjRFConnection.IsConnected = True Then
                    If GetEnvelopeDetails(Me.Envelope, szErrorMessage) = False Then
                        cErrorHandler.ApplicationErrorHandler("MelnotiaLoadouts", "txtEnvelope_KeyPress", szErrorMessage, True)
                    Else
                        'Populate Loadout Tempurature 
                        Me.txtLoadoutTemp.Focus()
                        Me.txtLoadoutTemp.SelectAll()
                        Me.btnNext1.Enabled = True

                    End If
                Else
                    MsgBox("You need to be in range of an Access Point to download Envelope information from Kiwi Plus.")
                End If
            End If
        ElseIf e.KeyChar = Chr(Keys.Escape) Then
            CloseForm()
            Me.Hide()
        End If
    End Sub

    ''' <summary>
    ''' Returns True only when tblContainerTruck has at least one row. The count starts at -1 so a
    ''' reader with no rows still reports False. A SqlCeException also returns False, with the
    ''' message set, so callers cannot tell an empty table from a failed query by the return value
    ''' alone. Other exception types are not caught here.
    ''' </summary>
    Public Function DoWeHaveMasterdata(ByRef szErrorMessage As String) As Boolean

        Dim cmd As SqlCeCommand
        Dim rdr As SqlCeDataReader
        Dim strCmd As String
        Dim NoOfRecords As Integer = -1

        Try

            '----------------------------------------------------------------
            'Create SQLCE Command object
            '----------------------------------------------------------------

            strCmd = "SELECT COUNT(*) as NoOfRecords FROM tblContainerTruck"

            cmd = gcnn.CreateCommand()
            cmd.CommandText = strCmd
            cmd.CommandType = CommandType.Text

            '----------------------------------------------------------------
            'Execute SQLCE Command object and get ResultSet to trawl over
            '----------------------------------------------------------------

            rdr = cmd.ExecuteReader

            While rdr.Read()
                NoOfRecords = rdr("NoOfRecords")
            End While

            '----------------------------------------------------------------
            'Return if we have Masterdata
            '----------------------------------------------------------------

            If NoOfRecords > 0 Then
                Return True
            Else
                Return False
            End If

        Catch ex As SqlCeException
            szErrorMessage = ex.Message

        Finally
            '----------------------------------------------------------------
            'Tidy up
            '----------------------------------------------------------------
            If cmd Is Nothing = False Then
                cmd.Dispose()
            End If
            cmd = Nothing
            If rdr Is Nothing = False Then
                If rdr.IsClosed = False Then
                    rdr.Close()
                    rdr.Dispose()
                End If
            End If
            rdr = Nothing
        End Try


    End Function

    ''' <summary>
    ''' Sends the loadout with the signature DataSet and the pad's pixel size. The description is
    ''' one comma-joined string: envelope, truck company text, truck number, container number, seal
    ''' number, send time as day-month-year 24-hour, loadout temperature and recorder number. An
    ''' exception returns the default False with a prefixed message.
    ''' </summary>
    Private Function SendDataToKiwi(ByRef dst As DataSet,
                                    ByRef szErrorMessage As String) As Boolean

        Dim szSQLDescription As String = ""

        Try
            Windows.Forms.Cursor.Current = Cursors.WaitCursor

            '////Function to send data to Kiwi
            szSQLDescription = Me.Envelope & "," & cmbTruckCo.Text & "," & txtTruckNo.Text & "," & txtContainerNo.Text & "," & txtSealNo.Text & "," & Now.ToString("dd-MM-yyyy HH:mm:ss") & "," & txtLoadoutTemp.Text & "," & txtTempRecorder.Text

            If gwebKiwi.SendContainerLoadoutDataToKiwi(Envelope, dst, _signature.Size.Width, _signature.Size.Height, gszDatabaseConnection, gszUserName, szSQLDescription, szErrorMessage) = False Then
                Return False
            Else
                Return True
            End If
        Catch ex As Exception
            szErrorMessage = "SendDataToKiwi :" & ex.Message
        Finally
            Windows.Forms.Cursor.Current = Cursors.Default
        End Try

    End Function

    Private Sub btnNext1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNext1.Click
        Me.TabControl1.SelectedIndex = 1    '//Skip to the Truck Details tab
    End Sub

    Private Sub btnBack2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBack2.Click
        Me.TabControl1.SelectedIndex = 1    '//back to the Truck Details tab
        txtLoadoutTemp.Focus()
        txtLoadoutTemp.SelectAll()
    End Sub

    ''' <summary>
    ''' Saves the pad to, and loads it from, a relative file named signature.txt.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        _signature.Save("signature.txt")
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        _signature.Load("signature.txt")
        _signature.DrawSignature()
    End Sub

    ''' <summary>
    ''' Resets the form for the next container and returns to the first tab with the envelope box
    ''' focused. Next is disabled again until a new envelope lookup succeeds. Each radio button set
    ''' here runs its CheckedChanged handler when its state changes; radDriver is set last, so when
    ''' it fires, Driver is the signature type left active.
    ''' </summary>
    Private Sub ClearForm()

        Me.Envelope = ""
        Me.DeliveryRequest = ""
        Me.DespatchIsoDate = ""
        Me.Shipment = ""
        Me.ShipmentName = ""
        Me.DestinationPort = ""
        lblDate.Text = ""
        lblTime.Text = ""
        lblPalletCount.Text = ""
        txtLoadoutTemp.Text = ""
        cmbTruckCo.SelectedIndex = 0
        Me.txtTruckNo.Text = ""
        Me.txtContainerNo.Text = ""
        Me.txtSealNo.Text = ""
        Me.txtTempRecorder.Text = ""
        Me.lblContainerID.Text = ""
        _signature.ClearAll()
        TabControl1.SelectedIndex = 0
        txtEnvelope.Focus()
        txtEnvelope.SelectAll()
        btnNext1.Enabled = False
        radPIPSVerified.Checked = True
        radPreparedBy.Checked = True
        radDriver.Checked = True

    End Sub

    ''' <summary>
    ''' Validates in a fixed order and stops at the first failure, focusing the offending box. The
    ''' truck number must be exactly 5 characters. Container, seal and recorder checks apply only
    ''' when Container is chosen: the container number must be 11 characters, the seal 6 or 7, and
    ''' the recorder 10. A signature DataSet with a Driver table holding rows is required before
    ''' sending.
    ''' </summary>
    Private Sub btnSend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSend.Click
        Dim szErrorMessage As String
        Dim mdst As New DataSet

        ' The container number is uppercased first, so the length check and the sent text both see
        ' the final value.
        Me.txtContainerNo.Text = UCase(Me.txtContainerNo.Text)

        If txtLoadoutTemp.Text.Length = 0 Then
            MsgBox("Please enter a Loadout Temperature.")
            txtLoadoutTemp.Focus()
            txtLoadoutTemp.SelectAll()
            Exit Sub
        End If

        If txtTruckNo.Text.Length = 0 Then
            MsgBox("Please enter a Truck Number.", MsgBoxStyle.Exclamation, "No Truck Number.")
            Me.txtTruckNo.Focus()
            Me.txtTruckNo.SelectAll()
            Exit Sub
        End If

        If txtTruckNo.Text.Length <> 5 Then
            MsgBox("Please enter a valid 5 digit Trucking Number.", MsgBoxStyle.Exclamation, "Invalid Trucking Number")
            Me.txtTruckNo.Focus()
            Me.txtTruckNo.SelectAll()
            Exit Sub
        End If

        If Me.radContainer.Checked = True Then
            If txtContainerNo.Text.Length = 0 Then
                MsgBox("Please enter a Container Number.", MsgBoxStyle.Exclamation, "No Container Number")
                Me.txtContainerNo.Focus()
                Me.txtContainerNo.SelectAll()
                Exit Sub
            End If

            If txtContainerNo.Text.Length <> 11 Then
                MsgBox("Please enter a valid 11 character Container Number.", MsgBoxStyle.Exclamation, "Invalid Container Number")
                Me.txtContainerNo.Focus()
                Me.txtContainerNo.SelectAll()
                Exit Sub
            End If

            If txtSealNo.Text.Length = 0 Then
                MsgBox("Please enter a Seal Number.", MsgBoxStyle.Exclamation, "No Temp. Seal Number")
                Me.txtSealNo.Focus()
                Me.txtSealNo.SelectAll()
                Exit Sub
            End If

            If txtSealNo.Text.Length <> 6 And txtSealNo.Text.Length <> 7 Then
                MsgBox("Please enter a valid 6 or 7 digit Temp. Seal Number.", MsgBoxStyle.Exclamation, "Invalid Temp. Seal Number")
                Me.txtSealNo.Focus()
                Me.txtSealNo.SelectAll()
                Exit Sub
            End If

            If txtTempRecorder.Text.Length <> 10 Then
                MsgBox("Please enter a valid 10 digit Temp. Recorder Number.", MsgBoxStyle.Exclamation, "Invalid Temp. Seal Number")
                Me.txtTempRecorder.Focus()
                Me.txtTempRecorder.SelectAll()
                Exit Sub
            End If
        End If

        '////Check that we have a signature
        _signature.GetBitmapDataSet(mdst)
        If mdst.Tables.Count = 0 Then
            MsgBox("No signature detected, signature is required.", MsgBoxStyle.Exclamation, "No Signature")
            Exit Sub
        End If

        If mdst.Tables("Driver").Rows.Count = 0 Then
            MsgBox("No Drivers signature detected, Drivers signature is required.", MsgBoxStyle.Exclamation, "No Drivers Signature")
            Exit Sub
        End If


        If SendDataToKiwi(mdst, szErrorMessage) = False Then
            cErrorHandler.ApplicationErrorHandler("Container", "SendDataToKiwi", szErrorMessage, True)
            Exit Sub
        Else
            ' Yes keeps the form open and clears it for another loadout; No unhooks the scanner
            ' and closes the form.
            If MsgBox("Do you wish to do another Container?", MsgBoxStyle.YesNo, "Another Container?") = MsgBoxResult.Yes Then
                ClearForm()
            Else
                CloseForm()
            End If
        End If

    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClear.Click
        _signature.Clear(True, False)
    End Sub

    Private Sub cmbTruckCo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If mbFormIsLoading = True Then
            Exit Sub
        End If

        Me.txtTruckNo.Text = CType(Me.cmbTruckCo.SelectedItem, TruckCompany).TruckCo

    End Sub

    Private Sub txtContainerNo_Validated(ByVal sender As Object, ByVal e As System.EventArgs)

        Me.txtContainerNo.Text = UCase(Me.txtContainerNo.Text)


    End Sub

    ''' <summary>
    ''' Recomputed on every tab switch, so the container and seal fields show only while the
    ''' Container radio is checked when a tab is selected.
    ''' </summary>
    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
        '////Make the Container information on the Trucks tab visible only if a container is selected
        Dim vis As Boolean = False

        Select Case True
            Case Me.radContainer.Checked
                vis = True

        End Select

        Label3.Visible = vis
        lblSealDesc.Visible = vis
        txtContainerNo.Visible = vis
        txtSealNo.Visible = vis

    End Sub

    ''' <summary>
    ''' CheckedChanged also fires for the button being unchecked, so the pad is switched to Driver,
    ''' cleared and redrawn only when this button becomes checked. The PIPS and Prepared handlers
    ''' below follow the same pattern.
    ''' </summary>
    Private Sub radDriver_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radDriver.CheckedChanged
        If Me.radDriver.Checked Then
            _signature.SignatureType = SignatureControl.eSignatureType.Driver
            _signature.Clear(True, True)
            _signature.DrawSignature()
        End If
    End Sub

    Private Sub radPIPSVerified_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radPIPSVerified.CheckedChanged
        If radPIPSVerified.Checked Then
            _signature.SignatureType = SignatureControl.eSignatureType.PIPS
            _signature.Clear(True, True)
            _signature.DrawSignature()
        End If

    End Sub

    Private Sub radPreparedBy_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radPreparedBy.CheckedChanged
        If radPreparedBy.Checked Then
            _signature.SignatureType = SignatureControl.eSignatureType.Prepared
            _signature.Clear(True, True)
            _signature.DrawSignature()
        End If

    End Sub

    ''' <summary>
    ''' Returns to the first tab and puts the cursor back in the loadout temperature box.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        TabControl1.SelectedIndex = 0
        txtLoadoutTemp.Focus()
        txtLoadoutTemp.SelectAll()
    End Sub

    Private Sub btnNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNext.Click
        TabControl1.SelectedIndex = 2
    End Sub


End Class

''' <summary>
''' Lets a user look up a transfer reference and then add pallets to it by scanning or typing, or
''' remove a selected pallet, with every change sent through the gwebKiwi service and the pallet
''' grid reloaded from its answer. The form is shown with OpenForm and hidden rather than closed, so
''' one instance is reused, and a close request is cancelled and routed to CloseForm. Scanner events
''' are hooked only after a transfer reference has loaded successfully, tracked by mbScannerIsSetup,
''' and unhooked in CloseForm. Scans are marshalled onto the form's thread through Invoke, with the
''' scanned text parked in mszScan between the two steps. Each service call takes a comma-joined key
''' of reference and type code, plus the pallet number for pallet actions.
''' </summary>
Public Class Transfers

    ''' <summary>
    ''' Handoff from pvteProcessScan to pvteUpdateUi, needed because the EventHandler delegate
    ''' passed to Invoke carries no scan text.
    ''' </summary>
    Private mszScan As String
    ''' <summary>
    ''' True once scan handlers are attached, so repeated successful lookups in one session do not
    ''' attach the same handler twice; CloseForm resets it.
    ''' </summary>
    Private mbScannerIsSetup As Boolean
    ''' <summary>
    ''' Timer passed in by OpenForm; it is disabled while this form is open and re-enabled in
    ''' CloseForm only when the user timeout setting is on.
    ''' </summary>
    Private mtmrUserTimeout As System.Windows.Forms.Timer
    'Our main menu
    Private myMainMenu As New System.Windows.Forms.MainMenu

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

    ''' <summary>
    ''' Type code used as the second field of every service key: INT when the internal radio button
    ''' is checked, otherwise EKP. pvteResetForm checks radInternal, so a fresh form starts on INT.
    ''' </summary>
    Private ReadOnly Property TransferType() As String
        Get
            If radInternal.Checked Then
                Return "INT"
            Else
                Return "EKP"
            End If
        End Get
    End Property
    ''' <summary>
    ''' Header fields are read and written through these properties; pvteResetForm clears them and
    ''' the lookup fills Source, Destination and ISODate from the service result.
    ''' </summary>
    Private Property TransferRef() As String
        Get
            Return txtTransferRef.Text
        End Get
        Set(ByVal Value As String)
            txtTransferRef.Text = Value
        End Set
    End Property
    Private Property Source() As String
        Get
            Return txtSource.Text
        End Get
        Set(ByVal Value As String)
            txtSource.Text = Value
        End Set
    End Property
    Private Property Destination() As String
        Get
            Return txtDestination.Text
        End Get
        Set(ByVal Value As String)
            txtDestination.Text = Value
        End Set
    End Property
    Private Property ISODate() As String
        Get
            Return txtIsoDate.Text
        End Get
        Set(ByVal Value As String)
            txtIsoDate.Text = Value
        End Set
    End Property
    ''' <summary>
    ''' Pallet number as typed or as cut from a scan; pvteProcessPallet rejects it unless it is
    ''' exactly 8 characters.
    ''' </summary>
    Private ReadOnly Property CurrentPallet() As String
        Get
            Return txtPalletNumber.Text
        End Get
    End Property

    ''' <summary>
    ''' Prepares the reused form for a new session: clears it, applies device layout, stores and
    ''' disables the caller's timer, then shows it. Scan handlers are not attached here; that waits
    ''' for a successful reference lookup.
    ''' </summary>
    Public Sub OpenForm(ByRef tmr As System.Windows.Forms.Timer)

        If Not (OnOpenFormCheck(20)) Then
        End If
        pvteResetForm()
        System.Windows.Forms.Cursor.Current = Cursors.Default

        ' The CV30 and VC5090 checks are independent, so both layouts would apply if both settings
        ' were true.
        If gobjSetting.IsCV30 Then
            CV30Transfers()
        End If

        If gobjSetting.IsVC5090 Then
            'We can use a skinny down version of the form
            VC5090Transfers()
        Else
            ' Devices other than the VC5090 get a new empty MainMenu on every open.
            myMainMenu = New System.Windows.Forms.MainMenu()
            Me.Menu = myMainMenu
            'At the moment this form needs to have a menu so lets create a one for it.
        End If
        ' Disabling the timer keeps it from ticking while this form is open.
        mtmrUserTimeout = tmr
        mtmrUserTimeout.Enabled = False
        Me.Show()
    End Sub

    ''' <summary>
    ''' Moves every control out of each tab page onto the form itself, then removes and disposes the
    ''' tab control and maximises the form. Because the form is hidden rather than disposed,
    ''' tabTransfers stays Nothing afterwards and later opens leave at the guard.
    ''' </summary>
    Private Sub VC5090Transfers()
        'the vc5090 is very small so we dont really need the tabcontrol.. One page only here.
        ' change the form for the VC5090


        'lets remove and dispose the tabcontrol here
        ' MainMenu keeps the hidden form, so on the next open this is done already.
        If tabTransfers Is Nothing Then Exit Sub
        Dim otb As Windows.Forms.TabPage
        For Each otb In tabTransfers.TabPages
            Dim ctrl As Windows.Forms.Control
            ' Always takes index 0 because Remove shifts the remaining controls down; stepping
            ' through a growing index would skip every other control.
            Do While otb.Controls.Count > 0
                ctrl = otb.Controls(0)
                otb.Controls.Remove(ctrl)
                Me.Controls.Add(ctrl)
            Loop
        Next

        ' Done only after the pages are emptied, so disposing the tab control does not dispose the
        ' moved controls along with its children.
        Me.Controls.Remove(tabTransfers)
        tabTransfers.Dispose()
        tabTransfers = Nothing
        Me.WindowState = FormWindowState.Maximized
    End Sub

    ''' <summary>
    ''' Fixed pixel positions and sizes for the CV30 screen; controls not listed here keep their
    ''' designer positions.
    ''' </summary>
    Private Sub CV30Transfers()
        ' change the form for the cv30
        Me.Size = New Size(328, 216)

        Label4.Location = New Point(160, 24)
        Label4.Size = New Size(48, 16)

        txtSource.Location = New Point(216, 20)
        txtSource.Size = New Size(76, 20)

        Label5.Location = New Point(12, 52)
        Label5.Size = New Size(64, 16)

        txtDestination.Location = New Point(80, 48)
        txtDestination.Size = New Size(76, 20)

        Label6.Location = New Point(160, 52)
        Label6.Size = New Size(56, 16)

        txtIsoDate.Location = New Point(216, 48)
        txtIsoDate.Size = New Size(76, 20)

        grdPallets.Location = New Point(8, 76)
        grdPallets.Size = New Size(148, 72)

        Label9.Location = New Point(160, 76)
        lblTotalPalletCount.Location = New Point(168, 96)

        btnRemove.Location = New Point(160, 124)

        Label3.Location = New Point(4, 155)
        txtPalletNumber.Location = New Point(44, 151)

    End Sub
    ''' <summary>
    ''' Clears the header fields, pallet number, grid and count and selects the internal type, then
    ''' focuses the reference box so the user starts by entering a reference.
    ''' </summary>
    Private Sub pvteResetForm()
        TransferRef = ""
        Source = ""
        Destination = ""
        ISODate = ""
        lblTotalPalletCount.Text = "0"
        txtPalletNumber.Text = ""
        grdPallets.DataSource() = Nothing
        grdPallets.Refresh()
        radInternal.Checked = True
        txtTransferRef.Focus()
    End Sub

    ''' <summary>
    ''' Both scanners feed the same handler; either may be Nothing on a given device.
    ''' </summary>
    Private Sub pvteSetupScanner()
        If Not (gobjScanner1 Is Nothing) Then
            AddHandler gobjScanner1.OnScan, AddressOf pvteProcessScan
        End If
        If Not (gobjScanner2 Is Nothing) Then
            AddHandler gobjScanner2.OnScan, AddressOf pvteProcessScan
        End If
    End Sub

    ''' <summary>
    ''' Uses the same AddressOf target as pvteSetupScanner so RemoveHandler matches the delegate
    ''' that was attached.
    ''' </summary>
    Private Sub pvteUnSetupScanner()
        If Not (gobjScanner1 Is Nothing) Then
            RemoveHandler gobjScanner1.OnScan, AddressOf pvteProcessScan
        End If
        If Not (gobjScanner2 Is Nothing) Then
            RemoveHandler gobjScanner2.OnScan, AddressOf pvteProcessScan
        End If
    End Sub

    ''' <summary>
    ''' While the form is visible it stores the scan and runs the update on the form's thread
    ''' through Invoke; once hidden it detaches its handlers instead.
    ''' </summary>
    Private Sub pvteProcessScan(ByVal szScan As String)
        If Me.Visible Then
            mszScan = szScan
            Me.Invoke(New EventHandler(AddressOf pvteUpdateUi))
        Else
            'We get here when and event is still active but the form is closing
            'catching the error just closes the application nicely.
            Try
                ' Exceptions from detaching are swallowed so a late scan during closing raises no
                ' error.
                pvteUnSetupScanner()
            Catch ex As Exception
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Takes 8 characters starting at position 13 of the scan (Mid is 1-based, so characters 13 to
    ''' 20) as the pallet number, then follows the same path as typing it and pressing Enter. A
    ''' 20-character scan gives its last 8; a 16-character scan gives 4, and one shorter than 13
    ''' gives an empty string, both rejected by the length check.
    ''' </summary>
    Private Sub pvteUpdateUi(ByVal sender As Object, ByVal e As EventArgs)
        txtPalletNumber.Text = Mid(mszScan.ToString, 13, 8)
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        Dim szErrormessage As String
        If Not (pvteProcessPallet(szErrormessage)) Then
            ApplicationErrorHandler("Transfers", "pvteProcessPallet", szErrormessage, True)
        End If
        System.Windows.Forms.Cursor.Current = Cursors.Default
        If Not (OnOpenFormCheck(20)) Then
        End If
    End Sub


    ''' <summary>
    ''' Detaches scanners and clears the flag so the next successful lookup re-attaches them; the
    ''' timer is re-enabled only when UserTimeout converts to True.
    ''' </summary>
    Public Sub CloseForm()
        'tidy up resources
        pvteUnSetupScanner()
        mbScannerIsSetup = False
        If CBool(gobjSetting.UserTimeout) Then
            mtmrUserTimeout.Enabled = True
        End If
        Me.Hide()
    End Sub

    ''' <summary>
    ''' Handles btnRemove.Click and reports a failure with the message set by the remove function.
    ''' </summary>
    Private Sub btnPallets_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemove.Click
        Dim szErrormessage As String
        If Not (pvteRemovePalletFromTransferRef(szErrormessage)) Then
            ApplicationErrorHandler("Transfers", "pvteRemovePalletFromTransferRef", szErrormessage, True)
        End If
    End Sub

    ''' <summary>
    ''' Removes the grid's current pallet after the user confirms. The key is reference, type and
    ''' the first column of the selected row, e.g. T100, INT and 12345678 give T100,INT,12345678. An
    ''' empty grid, or answering No, returns True with nothing sent. After removal the list is
    ''' refetched with the same key and the grid and count rebound.
    ''' </summary>
    Private Function pvteRemovePalletFromTransferRef(ByRef szErrormessage As String) As Boolean
        Dim dstTransferList As New Data.DataSet

        Try
            Dim nSelectedRow As Integer = grdPallets.CurrentRowIndex
            If grdPallets.VisibleRowCount = 0 Then
                'empty grid so just return true
                Return True
            End If
            Dim nPLT_ID As String = Me.TransferRef & "," & TransferType & "," & grdPallets.Item(nSelectedRow, 0)
            Select Case MsgBox("Are you sure you wish to delete this Pallet?", MsgBoxStyle.YesNo, "Remove Pallet")
                Case MsgBoxResult.Yes
                    Cursor.Current = Cursors.WaitCursor
                    If Not (gwebKiwi.TransferRefPalletAction(gszUserName, _
                                                             gszDatabaseConnection, _
                                                             localhost1.eTransferRefPalletAction.eRemovePallet, _
                                                             nPLT_ID, _
                                                             szErrormessage)) Then
                        Return False
                    End If
                    'get updated information from database
                    If Not (gwebKiwi.GetTransferRefPalletList(gszUserName, _
                                                            gszDatabaseConnection, _
                                                            nPLT_ID, _
                                                            dstTransferList, _
                                                            szErrormessage)) Then
                        ' A refetch failure is shown to the user here before returning False.
                        If Not (szErrormessage) Is Nothing Then
                            MsgBox(szErrormessage)
                        End If
                        Return False
                    End If
                    grdPallets.DataSource() = dstTransferList.Tables("TransferRefPalletList")
                    grdPallets.Refresh()
                    ' A Nothing table means no list came back, so the count shows 0.
                    If Not (dstTransferList.Tables("TransferRefPalletList") Is Nothing) Then
                        lblTotalPalletCount.Text = dstTransferList.Tables("TransferRefPalletList").Rows.Count.ToString
                    Else
                        lblTotalPalletCount.Text = "0"
                    End If

                    Return True
            End Select
            Return True
        Catch ex As Exception
            ' Exceptions become the error message and fall through to the final Return False;
            ' Finally restores the cursor on every path, including the early returns.
            szErrormessage = ex.Message
        Finally
            dstTransferList = Nothing
            Cursor.Current = Cursors.Default
        End Try
        'if here then something went wrong
        Return False
    End Function

    ''' <summary>
    ''' On failure the reference text is selected so the user can retype it at once.
    ''' </summary>
    Private Sub txtTransferRef_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtTransferRef.KeyDown
        Dim szErrormessage As String
        If e.KeyCode = Keys.Enter Then

            If Not (pvteGetTransferRefDetails(szErrormessage)) Then
                ApplicationErrorHandler("Transfers", "pvteGetTransferRefDetails", szErrormessage, True)
                txtTransferRef.Focus()
                txtTransferRef.SelectAll()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Looks up the reference with key reference,type (e.g. T100,INT), copies site, othercoolstore
    ''' and iso from the first row of TransferRef into the header, then loads the pallet list.
    ''' Success moves focus to the pallet box and attaches scanners the first time only.
    ''' </summary>
    Private Function pvteGetTransferRefDetails(ByRef szErrorMessage As String) As Boolean
        Dim dstTransferDetails As New Data.DataSet
        Dim dstTransferList As New Data.DataSet

        Try
            Cursor.Current = Cursors.WaitCursor
            Dim nTransferRefTransferType As New System.Text.StringBuilder
            nTransferRefTransferType.Append(TransferRef & ",")
            nTransferRefTransferType.Append(TransferType)
            If Not (gwebKiwi.GetTransferRef(gszUserName, _
                                           gszDatabaseConnection, _
                                           nTransferRefTransferType.ToString, _
                                           dstTransferDetails, _
                                           szErrorMessage)) Then
                Return False
            End If
            ' Reads row 0 directly; an empty table throws, and the Catch returns that exception's
            ' message.
            Source = CStr(dstTransferDetails.Tables("TransferRef").Rows(0).Item("site"))
            Destination = CStr(dstTransferDetails.Tables("TransferRef").Rows(0).Item("othercoolstore"))
            ISODate = CStr(dstTransferDetails.Tables("TransferRef").Rows(0).Item("iso"))

            'Get the Pallet List
            If Not (gwebKiwi.GetTransferRefPalletList(gszUserName, _
                                                        gszDatabaseConnection, _
                                                        nTransferRefTransferType.ToString, _
                                                        dstTransferList, _
                                                        szErrorMessage)) Then
                If Not (szErrorMessage Is Nothing) Then
                    MsgBox(szErrorMessage)
                End If
                Return False
            End If
            If Not (dstTransferList.Tables("TransferRefPalletList") Is Nothing) Then
                ' The style is built before binding so the grid picks it up when DataSource is
                ' set.
                pvteFormatGrid(dstTransferList.Tables("TransferRefPalletList"), grdPallets)
                grdPallets.DataSource() = dstTransferList.Tables("TransferRefPalletList")
                lblTotalPalletCount.Text = dstTransferList.Tables("TransferRefPalletList").Rows.Count.ToString
            Else
                'no pallets in list.
                grdPallets.DataSource() = Nothing
                lblTotalPalletCount.Text = "0"
            End If
            If Not (mbScannerIsSetup) Then
                pvteSetupScanner()
                mbScannerIsSetup = True
            End If

            txtPalletNumber.Focus()
            txtPalletNumber.SelectAll()
            Return True
        Catch ex As Exception
            szErrorMessage = ex.Message
        Finally
            dstTransferList = Nothing
            dstTransferList = Nothing
            Cursor.Current = Cursors.Default
        End Try
        'if here then something went wrong
        Return False
    End Function

    ''' <summary>
    ''' Adds CurrentPallet to the loaded transfer with key reference,type,pallet, e.g.
    ''' T100,INT,12345678, then reloads the list with that same key. Both Enter in the pallet box
    ''' and scans call this.
    ''' </summary>
    Private Function pvteProcessPallet(ByRef szErrorMessage As String) As Boolean
        Dim dstTransferList As New Data.DataSet

        Try
            Cursor.Current = Cursors.WaitCursor
            'AddPallet(character string) 
            Dim nTransferRefTransferTypePallet As New System.Text.StringBuilder
            nTransferRefTransferTypePallet.Append(Me.TransferRef & ",")
            nTransferRefTransferTypePallet.Append(TransferType & ",")
            nTransferRefTransferTypePallet.Append(CurrentPallet)
            ' A length other than 8 fails with a user-facing message and no service call, even
            ' though the key is already built.
            If CurrentPallet.Length <> 8 Then
                szErrorMessage = "Please enter a valid Pallet Number"
                Return False
            End If

            If Not (gwebKiwi.TransferRefPalletAction(gszUserName, _
                                                       gszDatabaseConnection, _
                                                       localhost1.eTransferRefPalletAction.eAddPallet, _
                                                       nTransferRefTransferTypePallet.ToString, _
                                                       szErrorMessage)) Then
                Return False
            End If
            'get updated information from database
            If Not (gwebKiwi.GetTransferRefPalletList(gszUserName, _
                                                    gszDatabaseConnection, _
                                                    nTransferRefTransferTypePallet.ToString, _
                                                    dstTransferList, _
                                                    szErrorMessage)) Then
                If Not (szErrorMessage) Is Nothing Then
                    MsgBox(szErrorMessage)
                End If
                Return False
            End If

            If Not (dstTransferList.Tables("TransferRefPalletList") Is Nothing) Then
                pvteFormatGrid(dstTransferList.Tables("TransferRefPalletList"), grdPallets)
                grdPallets.DataSource() = dstTransferList.Tables("TransferRefPalletList")
                lblTotalPalletCount.Text = dstTransferList.Tables("TransferRefPalletList").Rows.Count.ToString
            Else
                'no pallets in list.
                grdPallets.DataSource() = Nothing
                lblTotalPalletCount.Text = "0"
            End If
            ' Selecting all lets the next typed or scanned number replace this one.
            txtPalletNumber.Focus()
            txtPalletNumber.SelectAll()
            Return True
        Catch ex As Exception
            szErrorMessage = ex.Message
        Finally

            Cursor.Current = Cursors.Default
        End Try
        'if here then something went wrong
        Return False
    End Function

    ''' <summary>
    ''' Builds the column style only while the grid has none, so every later table keeps the first
    ''' layout. Each column maps by caption, which equals the column name unless set otherwise, and
    ''' gets half the grid width less 10 pixels: a 148-pixel grid gives 74 - 10 = 64-pixel columns.
    ''' </summary>
    Private Sub pvteFormatGrid(ByVal dt As Data.DataTable, ByVal grd As System.Windows.Forms.DataGrid)
        Dim myGridTableStyle As New DataGridTableStyle
        Dim myColumn As Data.DataColumn
        If grd.TableStyles.Count = 0 Then
            'no table style so set them up
            With myGridTableStyle
                .MappingName = dt.TableName
            End With
            For Each myColumn In dt.Columns
                Dim dgtxt As New DataGridTextBoxColumn
                With dgtxt
                    .MappingName = myColumn.Caption
                    .HeaderText = myColumn.Caption
                    .Width = CInt(grd.Width / 2) - 10
                End With
                'add the table style to the grid
                myGridTableStyle.GridColumnStyles.Add(dgtxt)
            Next

            grd.TableStyles.Add(myGridTableStyle)
        End If


    End Sub

    ''' <summary>
    ''' Enter submits the typed pallet number through the same path scans use.
    ''' </summary>
    Private Sub txtPalletNumber_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtPalletNumber.KeyDown
        Dim szErrormessage As String
        If e.KeyCode = Keys.Enter Then

            If Not (pvteProcessPallet(szErrormessage)) Then
                ApplicationErrorHandler("Transfers", "pvteProcessPallet", szErrormessage, True)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Cancelling keeps the instance alive for the next OpenForm, while CloseForm does the same
    ''' cleanup as an explicit close.
    ''' </summary>
    Private Sub Transfers_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        'Dont close just clean up and hide
        e.Cancel = True
        CloseForm()
        Me.Hide()
    End Sub
End Class

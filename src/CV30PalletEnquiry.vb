''' <summary>
''' Shows a pallet's details, looked up through BeginEnd.gwebKiwi. A lookup starts from a scan, from
''' Enter or Tab in the pallet box, from a 20-character entry on CV30 RFID devices, or from a pallet
''' number passed to OpenForm. Every one of these routes reaches pvteProcessPalletEnquiry, which
''' fills the labels from the Pallet table through the string properties and binds the Growers table
''' to the grower grid; a failed lookup blanks the fields through pvteClearPalletAttributes.
''' OpenForm must run first: it hooks the scanner events, creates the last-transactions DataSet,
''' stores the timeout timer and adapts the layout to the device. Closing only hides the form and
''' unhooks the scanners, so the same instance is opened again later.
''' </summary>
Public Class CV30PalletEnquiry

    Public Event Close_Form()

    ''' <summary>
    ''' Latest scan text, passed from pvteProcessScan to pvteUpdateUi because Invoke with an
    ''' EventHandler carries no scan argument.
    ''' </summary>
    Private mszScan As String
    ''' <summary>
    ''' Timer handed in by the caller of OpenForm; each scan restarts it when the UserTimeout
    ''' setting is on.
    ''' </summary>
    Private mtmrUserTimeout As Timer

    Private myMainMenu As System.Windows.Forms.MainMenu
    ''' <summary>
    ''' Filled by pvteGetLastTenTransactions and bound to the transactions grid; it is created anew
    ''' on each OpenForm, so no rows carry over from an earlier opening.
    ''' </summary>
    Private mdatLastTransactions As DataSet
    ''' <summary>
    ''' Shared by both OpenForm overloads, so whichever one runs first on a CV31 decides how far the
    ''' tab control grows.
    ''' </summary>
    Dim mbHasBeenResized As Boolean = False

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

#Region " Implementation: IRadioTaxForm "

    ''' <summary>
    ''' Opens the form with an empty pallet box. Device type picks the layout: VC5090 flattens the
    ''' tabs onto the form, CV31 resizes once, and any other device gets a new, empty MainMenu. Only
    ''' this overload sets up the transaction grid styles and the RFID tab's visibility.
    ''' </summary>
    Public Function OpenForm(ByRef tmr As Timer)
        If BeginEnd.gobjSetting.IsVC5090 Then
            VC5090PalletEnquiry()

        ElseIf BeginEnd.gobjSetting.IsCV31 Then

            ' The tab control grows by 30 after the resize, on top of its designer height of 192,
            ' once per form instance: MainMenu keeps the hidden form and opens it again.
            If Not mbHasBeenResized Then
                RadSqlHelper.ResizeScreenForCV31(Me, False, 322, 250, True)
                tabPallet.Size = New Size(tabPallet.Size.Width, tabPallet.Size.Height + 30)
                mbHasBeenResized = True
            End If
        Else
            myMainMenu = New System.Windows.Forms.MainMenu()
            Me.Menu = myMainMenu
        End If

        'Ensure this global is set correctly for the current form size
        If Not BeginEnd.OnOpenFormCheck(20) Then

        End If

        ' Every call adds one scan handler per scanner that exists, and pvteCloseForm removes one,
        ' so each open needs a matching close to keep a single subscription.
        pvteSetupScanner()
        mdatLastTransactions = New DataSet
        ApplyLastTenTransactionsColumWidths()
        ' Passing Nothing blanks every field and the grower grid, so nothing from the last pallet
        ' is shown before a new lookup.
        pvtePopulatePallet(Nothing)
        Me.txtPallet.Text = ""
        Me.txtPallet.Focus()
        mtmrUserTimeout = tmr

        If Not BeginEnd.gobjSetting.IsRFID Then
            ' Index 2 is the last-transactions page. Selecting it calls the service through
            ' tabPallet_SelectedIndexChanged, so it is shown only on RFID devices.
            Me.tabPallet.TabPages(2).Visible = False
        Else
            Me.tabPallet.TabPages(2).Visible = True
        End If
        Me.Show()

    End Function

    ''' <summary>
    ''' Builds six columns for the last-transactions grid. Their widths add up to 40+25+25+100+40+60
    ''' = 290 pixels.
    ''' </summary>
    Private Sub ApplyLastTenTransactionsColumWidths()
        Dim myTableStyle As New DataGridTableStyle()
        Dim i As Integer
        Dim intColumnWidth As Integer
        Dim strColumnHeader As String
        Dim strColumnMapping As String

        strColumnMapping = ""
        strColumnHeader = ""
        intColumnWidth = 0
        Try
            ' This must equal the table name bound in pvteGetLastTenTransactions; the grid applies
            ' the style only to a table of that name.
            myTableStyle.MappingName = "LastTenTransactions"

            For i = 1 To 6

                Dim myBoundTextColumn As New DataGridTextBoxColumn()
                Select Case i
                    Case 1
                        strColumnMapping = "row"
                        strColumnHeader = "Row"
                        intColumnWidth = 40

                    Case 2
                        strColumnMapping = "level"
                        strColumnHeader = "Lvl"
                        intColumnWidth = 25

                    Case 3
                        strColumnMapping = "position"
                        strColumnHeader = "Pos"
                        intColumnWidth = 25
                    Case 4
                        strColumnMapping = "datetime"
                        strColumnHeader = "Date Time"
                        intColumnWidth = 100
                    Case 5
                        strColumnMapping = "username"
                        strColumnHeader = "User"
                        intColumnWidth = 40
                    Case 6
                        strColumnMapping = "mode"
                        strColumnHeader = "Mode"
                        intColumnWidth = 60
                End Select
                ' Each mapping must match a column name in the service's LastTenTransactions
                ' table, or that column shows no data.
                myBoundTextColumn.MappingName = strColumnMapping

                myBoundTextColumn.HeaderText = strColumnHeader

                myBoundTextColumn.Width = intColumnWidth

                myTableStyle.GridColumnStyles.Add(myBoundTextColumn)

            Next

            datLastTransactions.TableStyles.Add(myTableStyle)

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Moves every control from the tab pages straight onto the form and drops the tab control, so
    ''' all pages show at once on the wider VC5090 screen.
    ''' </summary>
    Private Sub VC5090PalletEnquiry()

        ' The controls are gathered first because adding a control to the form takes it out of its
        ' tab page's Controls collection, and that collection is being walked here.
        Dim myCollection As New Collection
        Dim objTabPage As TabPage
        Dim objControl As Windows.Forms.Control

        For Each objTabPage In tabPallet.TabPages
            For Each objControl In objTabPage.Controls
                tabPallet.Controls.Remove(objControl)
                myCollection.Add(objControl, Nothing, Nothing, Nothing)
            Next
        Next
        Me.Controls.Remove(tabPallet)

        For Each objControl In myCollection
            ' Controls are matched by their Text. A grid whose Text is GrowerLines moves to the
            ' right-hand side at 468 by 168.
            If objControl.Text = "GrowerLines" Then
                objControl.Top = 0
                objControl.Left = 330
                objControl.Size = New Size(468, 168)
            End If
            ' The button whose Text is Close gets a larger size and a bold font and is placed at
            ' (535,195).
            If objControl.Text = "Close" Then
                objControl.Size = New Size(108, 48)
                objControl.Font = New Font("Microsoft Sans Serif", 10, FontStyle.Bold)
                objControl.Location = New Point(535, 195)
            End If
            Me.Controls.Add(objControl)
        Next

        ' Puts the form's width and height into its caption, for example "640,480".
        Me.Text = Me.Size.Width.ToString & "," & Me.Size.Height.ToString
        Me.WindowState = FormWindowState.Maximized

    End Sub

    ''' <summary>
    ''' Opens the form already set to a given pallet and runs the lookup at once. The CV31 resize
    ''' happens after that lookup, and the tab grows by 20, so a first opening through this overload
    ''' takes it from 192 to 212 instead of 222.
    ''' </summary>
    Public Function OpenForm(ByVal szPalletNumber As String, ByRef tmr As Timer)

        'Ensure this global is set correctly for the current form size
        If Not BeginEnd.OnOpenFormCheck(20) Then
        End If
        mdatLastTransactions = New DataSet
        pvteSetupScanner()
        pvtePopulatePallet(Nothing)
        ' Setting the text raises txtPallet_TextChanged. On a CV30 RFID device a 20-character
        ' number is queried there as well as in pvteBeginProcess below.
        Me.PalletNumber = szPalletNumber
        Me.txtPallet.Focus()

        'If all is well ... begin!
        pvteBeginProcess()
        mtmrUserTimeout = tmr

        If BeginEnd.gobjSetting.IsCV31 Then
            If Not mbHasBeenResized Then
                RadSqlHelper.ResizeScreenForCV31(Me, True, 315, 260, True)
                tabPallet.Size = New Size(tabPallet.Size.Width, tabPallet.Size.Height + 20)
                mbHasBeenResized = True
            End If

        End If
        Me.Show()

    End Function

    ''' <summary>
    ''' Both scanners, when present, feed the same handler, so either device drives the lookup.
    ''' </summary>
    Private Sub pvteSetupScanner()
        If Not (BeginEnd.gobjScanner1 Is Nothing) Then
            AddHandler BeginEnd.gobjScanner1.OnScan, AddressOf Me.pvteProcessScan
        End If
        If Not (BeginEnd.gobjScanner2 Is Nothing) Then
            AddHandler BeginEnd.gobjScanner2.OnScan, AddressOf Me.pvteProcessScan
        End If
    End Sub
    Private Sub pvteUnSetupScanner()
        If Not (BeginEnd.gobjScanner1 Is Nothing) Then
            RemoveHandler BeginEnd.gobjScanner1.OnScan, AddressOf Me.pvteProcessScan
        End If
        If Not (BeginEnd.gobjScanner2 Is Nothing) Then
            RemoveHandler BeginEnd.gobjScanner2.OnScan, AddressOf Me.pvteProcessScan
        End If
    End Sub

    ''' <summary>
    ''' The scanner may raise OnScan off the UI thread. Control.Invoke runs pvteUpdateUi on the
    ''' form's thread, and mszScan carries the text across.
    ''' </summary>
    Private Sub pvteProcessScan(ByVal szScan As String)

        If Me.Visible Then
            mszScan = szScan.ToString()
            Me.Invoke(New EventHandler(AddressOf pvteUpdateUi))
        Else
            ' A scan that arrives while the form is hidden is dropped, and the handlers are
            ' removed so later scans skip this form.
            Try
                'Form isn't visible, so why is the scanner still wired up?
                pvteUnSetupScanner()
            Catch ex As Exception
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Puts the scanned text in the pallet box, runs the lookup, and restarts the timeout timer.
    ''' </summary>
    Private Sub pvteUpdateUi(ByVal sender As Object, ByVal e As EventArgs)
        Me.PalletNumber = mszScan.ToString

        'Handle form-specific code here
        pvteBeginProcess()
        If BeginEnd.gobjSetting.UserTimeout Then
            ' Turning Enabled off and then on restarts the countdown from its full interval, so
            ' each scan counts as user activity.
            mtmrUserTimeout.Enabled = False
            mtmrUserTimeout.Enabled = True
        End If

        'Ensure this global is set correctly for the current form size
        If Not BeginEnd.OnOpenFormCheck(20) Then

        End If


    End Sub
    Public Function FormIsValid()

    End Function

#End Region

#Region " Public Properties "

    ''' <summary>
    ''' Each property below reads or writes the Text of one label. The lookup and the clear routine
    ''' go through them, not through the labels.
    ''' </summary>
    Public Property DryMatter() As String
        Get
            Return Me.lblDryMatter.Text
        End Get
        Set(ByVal Value As String)
            Me.lblDryMatter.Text = Value
        End Set
    End Property

    Public Property PackedPacks() As String
        Get
            Return Me.lblPackedPacks.Text
        End Get
        Set(ByVal Value As String)
            Me.lblPackedPacks.Text = Value
        End Set
    End Property

    Public Property CoolstorePacks() As String
        Get
            Return Me.lblCooledPacks.Text
        End Get
        Set(ByVal Value As String)
            Me.lblCooledPacks.Text = Value
        End Set
    End Property
    Public Property InstorePacks() As String
        Get
            Return Me.lblInstorePacks.Text
        End Get
        Set(ByVal Value As String)
            Me.lblInstorePacks.Text = Value
        End Set
    End Property
    Public Property EanPacks() As String
        Get
            Return Me.lblEanPacks.Text
        End Get
        Set(ByVal Value As String)
            Me.lblEanPacks.Text = Value
        End Set
    End Property

    Public Property TempPC() As String
        Get
            Return Me.lblTempPC.Text
        End Get
        Set(ByVal Value As String)
            Me.lblTempPC.Text = Value
        End Set
    End Property

    ''' <summary>
    ''' This reads the pallet text box directly, so every lookup uses whatever the box holds at that
    ''' moment, whether typed or scanned.
    ''' </summary>
    Public Property PalletNumber() As String
        Get
            Return Me.txtPallet.Text
        End Get
        Set(ByVal Value As String)
            Me.txtPallet.Text = Value
        End Set
    End Property

    Public Property Material() As String
        Get
            Return Me.lblMaterial.Text
        End Get
        Set(ByVal Value As String)
            Me.lblMaterial.Text = Value
        End Set
    End Property
    Public Property PackType() As String
        Get
            Return Me.lblPackType.Text
        End Get
        Set(ByVal Value As String)
            Me.lblPackType.Text = Value
        End Set
    End Property
    Public Property FruitClass() As String
        Get
            Return Me.lblClass.Text
        End Get
        Set(ByVal Value As String)
            Me.lblClass.Text = Value
        End Set
    End Property
    Public Property FruitSize() As String
        Get
            Return Me.lblSize.Text
        End Get
        Set(ByVal Value As String)
            Me.lblSize.Text = Value
        End Set
    End Property
    Public Property Variety() As String
        Get
            Return Me.lblVariety.Text
        End Get
        Set(ByVal Value As String)
            Me.lblVariety.Text = Value
        End Set
    End Property
    Public Property GrowingMethod() As String
        Get
            Return Me.lblGrowingMethod.Text
        End Get
        Set(ByVal Value As String)
            Me.lblGrowingMethod.Text = Value
        End Set
    End Property
    Public Property BlockedHolds() As String
        Get
            Return Me.lblBlockHolds.Text
        End Get
        Set(ByVal Value As String)
            Me.lblBlockHolds.Text = Value
        End Set
    End Property
    ''' <summary>
    ''' Unlike the other fields, market holds live in a text box, not a label.
    ''' </summary>
    Public Property MarketHolds() As String
        Get
            Return Me.txtMarketHolds.Text
        End Get
        Set(ByVal Value As String)
            Me.txtMarketHolds.Text = Value
        End Set
    End Property

    Public Property PackIso() As String
        Get
            Return Me.lblPackISO.Text
        End Get
        Set(ByVal Value As String)
            Me.lblPackISO.Text = Value
        End Set
    End Property
    Public Property Row() As String
        Get
            Return Me.lblRow.Text
        End Get
        Set(ByVal Value As String)
            Me.lblRow.Text = Value
        End Set
    End Property
    Public Property Level() As String
        Get
            Return Me.lblLevel.Text
        End Get
        Set(ByVal Value As String)
            Me.lblLevel.Text = Value
        End Set
    End Property
    Public Property Position() As String
        Get
            Return Me.lblPosition.Text
        End Get
        Set(ByVal Value As String)
            Me.lblPosition.Text = Value
        End Set
    End Property
    Public Property Brand() As String
        Get
            Return Me.lblBrand.Text
        End Get
        Set(ByVal Value As String)
            Me.lblBrand.Text = Value
        End Set
    End Property
    Public Property OkUntil() As String
        Get
            Return Me.lblOKUntil.Text
        End Get
        Set(ByVal Value As String)
            Me.lblOKUntil.Text = Value
        End Set
    End Property
    Public Property CC() As String
        Get
            Return Me.lblCC.Text
        End Get
        Set(ByVal Value As String)
            Me.lblCC.Text = Value
        End Set
    End Property
    Public Property RPK() As String
        Get
            Return Me.lblRPK.Text
        End Get
        Set(ByVal Value As String)
            Me.lblRPK.Text = Value
        End Set
    End Property
    Public Property ConditioningIndicator() As String
        Get
            Return Me.lblCondIndr.Text
        End Get
        Set(ByVal Value As String)
            Me.lblCondIndr.Text = Value
        End Set
    End Property
    Public Property StoreChar() As String
        Get
            Return Me.lblStoreChar.Text
        End Get
        Set(ByVal Value As String)
            Me.lblStoreChar.Text = Value
        End Set
    End Property
    Public Property PreLoad() As String
        Get
            Return Me.lblPreLoad.Text
        End Get
        Set(ByVal Value As String)
            Me.lblPreLoad.Text = Value
        End Set
    End Property
    Public Property Order() As String
        Get
            Return Me.lblOrder.Text
        End Get
        Set(ByVal Value As String)
            Me.lblOrder.Text = Value
        End Set
    End Property

#End Region

#Region " Keypad/Keyboard Shortcuts "

    ''' <summary>
    ''' Tab or Enter confirms the typed pallet. Any other key falls through to the shared shortcuts.
    ''' </summary>
    Private Sub txtPallet_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtPallet.KeyDown
        If e.KeyValue = Keys.Tab Or e.KeyValue = Keys.Enter Then
            pvteBeginProcess()
        Else
            pvteKeyPreview(e.KeyCode)
        End If
    End Sub

    ''' <summary>
    ''' Escape hides the form and unhooks the scanners. F1 switches between the first two tabs:
    ''' index 0 goes to 1, and index 1 or 2 goes to 0. The returned Integer is never set, and no
    ''' caller reads it.
    ''' </summary>
    Private Function pvteKeyPreview(ByVal KeyCode As System.Windows.Forms.Keys) As Integer

        Select Case KeyCode
            Case Keys.Escape
                pvteCloseForm()
                Me.Hide()
            Case Keys.F1
                If tabPallet.SelectedIndex = 0 Then
                    tabPallet.SelectedIndex = 1
                Else
                    tabPallet.SelectedIndex = 0
                End If

        End Select
    End Function

#End Region

#Region " Operational "

    ''' <summary>
    ''' Runs a lookup for the number in the pallet box. On failure it clears the fields and reports
    ''' the message. Either way the text is then selected, so the next scan or keystroke replaces
    ''' it.
    ''' </summary>
    Private Sub pvteBeginProcess()

        Dim strErrorMessage As String

        If Not pvteProcessPalletEnquiry(Me.PalletNumber, strErrorMessage) Then
            pvteClearPalletAttributes()
            cErrorHandler.ApplicationErrorHandler(strErrorMessage, True)
        End If
        Me.txtPallet.SelectAll()
        Me.txtPallet.Focus()

    End Sub

    ''' <summary>
    ''' Returns True only when the service call succeeds and its result has been loaded. When an
    ''' exception is caught, it is reported here and the function returns the default False.
    ''' </summary>
    Private Function pvteProcessPalletEnquiry(ByVal szPalletNumber As String, ByRef szErrorMessage As String) As Boolean

        Try

            Dim myDataSet As DataSet


            ' The wait cursor is set back to default in the Finally block, even when the call
            ' throws.
            Windows.Forms.Cursor.Current = Cursors.WaitCursor

            ' With the speed logger on, the times before and after the service call are written to
            ' the log, so the round-trip time can be read from the two entries.
            If BeginEnd.gobjSetting.UsePalletEnquirySpeedLogger Then
                cErrorHandler.WriteToLog("PalletEnquirySpeedTest.Sent:", Now.ToString, False)
            End If

            ' The service fills myDataSet, which is expected to hold a Pallet table and a Growers
            ' table.
            If Not BeginEnd.gwebKiwi.ProcessPalletEnquiry(BeginEnd.gszUserName, BeginEnd.gszDatabaseConnection, PalletNumber, myDataSet, szErrorMessage, BeginEnd.gobjSetting.UsePalletEnquirySpeedLogger) Then
                ' The service's own error text is replaced with a fixed message that names the
                ' pallet.
                szErrorMessage = "Unable to retrieve pallet '" & PalletNumber & "' details. Please enter a valid pallet."
                pvteProcessPalletEnquiry = False
            Else
                If BeginEnd.gobjSetting.UsePalletEnquirySpeedLogger Then
                    cErrorHandler.WriteToLog("PalletEnquiryTimeTest.Recieved:", Now.ToString, False)
                End If
                ' AcceptChanges marks the returned rows as unchanged before they are displayed and
                ' bound.
                myDataSet.AcceptChanges()
                pvtePopulatePallet(myDataSet.Tables("Pallet"))
                grdGrowerLines.DataSource = myDataSet.Tables("Growers")
                grdGrowerLines.Refresh()
                pvteProcessPalletEnquiry = True
            End If

        Catch ex As Exception
            cErrorHandler.ApplicationErrorHandler("PalletEnquiry", "pvteProcessPalletEnquiry", ex.Message, True)
        Finally
            Windows.Forms.Cursor.Current = Cursors.Default
        End Try

    End Function

    ''' <summary>
    ''' Fetches the recent movements of the pallet in the text box into mdatLastTransactions. It
    ''' returns True when the service call succeeds, whether or not any rows come back.
    ''' </summary>
    Private Function pvteGetLastTenTransactions(ByRef szErrorMessage As String) As Boolean
        Try
            Windows.Forms.Cursor.Current = Cursors.WaitCursor
            ' Tables are dropped first, so the service fills a fresh LastTenTransactions table,
            ' not one left from the last pallet.
            mdatLastTransactions.Tables.Clear()

            If Not BeginEnd.gwebKiwi.GetLastTenTransactions(BeginEnd.gszUserName, BeginEnd.gszDatabaseConnection, Me.txtPallet.Text, mdatLastTransactions, szErrorMessage) Then
                pvteGetLastTenTransactions = False
            Else
                ' The grid is rebound only when rows come back. An empty result unbinds it, so the
                ' previous pallet's movements are not shown.
                If mdatLastTransactions.Tables("LastTenTransactions").Rows.Count > 0 Then

                    ' If the service reports success but returns no LastTenTransactions table, the
                    ' indexer yields Nothing, and the Rows access above throws into the handler
                    ' below.
                    datLastTransactions.DataSource = mdatLastTransactions.Tables("LastTenTransactions")
                    datLastTransactions.Refresh()
                Else
                    datLastTransactions.DataSource = Nothing
                End If
                pvteGetLastTenTransactions = True
            End If

        Catch ex As Exception
            cErrorHandler.ApplicationErrorHandler("RFIDLocations", "pvteGetLastTenTransactions", ex.Message, True)
        Finally
            Windows.Forms.Cursor.Current = Cursors.Default
        End Try

    End Function


    ''' <summary>
    ''' Copies the first row of the Pallet table into the display properties. The return value is
    ''' never set, and no caller reads it.
    ''' </summary>
    Private Function pvtePopulatePallet(ByVal tblPallet As DataTable) As Boolean

        Try
            If tblPallet Is Nothing Then
                pvteClearPalletAttributes()
            Else
                ' Only the first row is read. With no rows, Rows(0) throws and the handler below
                ' blanks the fields and reports it.
                With tblPallet.Rows(0)
                    ' The row's pallet value is written back into the pallet box, so the box shows
                    ' the number as the service returned it.
                    Me.PalletNumber = CType(.Item("pallet"), String)
                    ' CType throws on a DBNull. The handler below then blanks every field and
                    ' reports the error.
                    Me.TempPC = CType(.Item("temppc"), String)
                    Me.Material = CType(.Item("material"), String)
                    Me.PackType = CType(.Item("packtype"), String)
                    Me.FruitSize = CType(.Item("size"), String)
                    Me.FruitClass = CType(.Item("class"), String)
                    Me.Variety = CType(.Item("variety"), String)
                    Me.GrowingMethod = CType(.Item("growmethod"), String)
                    Me.Brand = CType(.Item("brand"), String)
                    Me.BlockedHolds = CType(.Item("holdblock"), String)
                    Me.MarketHolds = CType(.Item("holdmarket"), String)
                    Me.PackIso = CType(.Item("packiso"), String)
                    Me.PackedPacks = CType(.Item("packedpacks"), String)
                    Me.CoolstorePacks = CType(.Item("cooledpacks"), String)
                    Me.InstorePacks = CType(.Item("instorepacks"), String)
                    Me.EanPacks = CType(.Item("eanpacks"), String)
                    Me.Row = CType(.Item("row"), String)
                    Me.Level = CType(.Item("level"), String)
                    Me.Position = CType(.Item("position"), String)
                    Me.DryMatter = CType(.Item("drymattr"), String)
                    Me.ConditioningIndicator = CType(.Item("condindr"), String)
                    ' Columns that the service may leave out are checked first and set to an empty
                    ' string when missing, so their absence does not throw and abort the whole
                    ' fill.
                    If tblPallet.Columns.Contains("storechar") = True Then  '--Accomodate change on web service
                        Me.StoreChar = CType(.Item("storechar"), String)
                    Else
                        Me.StoreChar = ""
                    End If
                    If tblPallet.Columns.Contains("lo_preload") = True Then  '--Accomodate change on web service
                        Me.PreLoad = CType(.Item("lo_preload"), String)
                    Else
                        Me.PreLoad = ""
                    End If
                    If tblPallet.Columns.Contains("lo_delreq") = True Then  '--Accomodate change on web service
                        Me.Order = CType(.Item("lo_delreq"), String)
                    Else
                        Me.Order = ""
                    End If
                    If tblPallet.Columns.Contains("ok_untiliso") = True Then  '--Accomodate change on web service
                        Me.OkUntil = CType(.Item("ok_untiliso"), String)
                    Else
                        Me.OkUntil = ""
                    End If
                    If tblPallet.Columns.Contains("cc_pf") = True Then  '--Accomodate change on web service
                        Me.CC = CType(.Item("cc_pf"), String)
                    Else
                        Me.CC = ""
                    End If
                    If tblPallet.Columns.Contains("repackstatus") = True Then  '--Accomodate change on web service
                        Me.RPK = CType(.Item("repackstatus"), String)
                    Else
                        Me.RPK = ""
                    End If
                    ' When the isseeka column is missing, none of the layout changes below run.
                    ' The Material label then keeps whatever caption and layout the last pallet
                    ' left.
                    If tblPallet.Columns.Contains("isseeka") Then
                        Try
                            ' The flag is compared with the string "true", so any other value,
                            ' such as "True" or "1", takes the normal Material layout.
                            If .Item("isseeka") = "true" Then
                                ' This replaces the Material value set above with lo_priority and
                                ' moves its label. Any other pallet gets the designer's Material
                                ' caption and layout back, with the maturity labels hidden.
                                Label5.Text = "LO Priority:"
                                ' The caption shrinks and the value box moves left and narrows,
                                ' making room for the maturity label beside it.
                                Label5.Size = New Size(60, 16)
                                lblMaterial.Size = New Size(16, 16)
                                lblMaterial.Location = New System.Drawing.Point(70, 26)
                                lblMaterial.Text = CType(.Item("lo_priority"), String)
                                Label24.Visible = True
                                lblmatInd.Visible = True
                                ' An exception anywhere in this branch, for example a missing
                                ' lo_priority or maturity column, is caught by the inner handler.
                                ' The labels set before the failing step keep their new values.
                                lblmatInd.Text = CType(.Item("maturity"), String)
                            Else
                                Label5.Text = "Material"
                                Label5.Size = New Size(48, 16)
                                lblMaterial.Size = New Size(64, 20)
                                lblMaterial.Location = New System.Drawing.Point(50, 24)
                                Label24.Visible = False
                                lblmatInd.Visible = False
                            End If
                        Catch ex As Exception
                        End Try

                    End If
                End With
            End If


        Catch ex As Exception
            ' Any failure in the fill blanks all fields, so a partly copied row is never left on
            ' screen.
            pvteClearPalletAttributes()
            cErrorHandler.ApplicationErrorHandler("PalletEnquiry", "pvtePopulatePallet", ex.Message, True)

        End Try
    End Function

    ''' <summary>
    ''' Blanks every field and unbinds the grower grid. The pallet box is left as it is, so the
    ''' number can be corrected and tried again. The Material and maturity label layout is not
    ''' reset.
    ''' </summary>
    Private Sub pvteClearPalletAttributes()
        Me.TempPC = ""
        Me.Material = ""
        Me.PackType = ""
        Me.FruitSize = ""
        Me.FruitClass = ""
        Me.Variety = ""
        Me.GrowingMethod = ""
        Me.BlockedHolds = ""
        Me.MarketHolds = ""
        Me.Brand = ""
        Me.PackIso = ""
        Me.PackedPacks = ""
        Me.CoolstorePacks = ""
        Me.InstorePacks = ""
        Me.EanPacks = ""
        Me.Row = ""
        Me.Level = ""
        Me.Position = ""
        Me.DryMatter = ""
        Me.OkUntil = ""
        Me.CC = ""
        Me.RPK = ""
        Me.ConditioningIndicator = ""
        Me.Order = ""
        Me.PreLoad = ""
        Me.StoreChar = ""
        ' The maturity label's text is cleared, but its visibility stays as the last seeka check
        ' set it.
        Me.lblmatInd.Text = ""
        Me.grdGrowerLines.DataSource = Nothing
    End Sub

    Private Sub pvteCloseForm()
        ' Unhooking before hiding stops scans from reaching a hidden form. A scan that still
        ' arrives is also caught in pvteProcessScan.
        pvteUnSetupScanner()
        Me.Hide()
    End Sub

    Private Sub PalletEnquiry_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing

        e.Cancel = True '--Do not actually close the child Form, as closing "Close()" would end the entire application!
        ' The form is kept alive and hidden, so a later OpenForm reuses this instance and its
        ' resize flag.
        pvteCloseForm()
        Me.Hide()

    End Sub

    Private Sub PalletEnquiry_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        ' Form-level keys share the Escape and F1 shortcuts with the pallet box.
        pvteKeyPreview(e.KeyCode)
    End Sub

#End Region

    Private Sub CV30PalletEnquiry_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        ' Unhooks the scanners as well when the form is closed.
        pvteCloseForm()
    End Sub

    ''' <summary>
    ''' The Close button only hides the form; the next OpenForm shows it again.
    ''' </summary>
    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        pvteCloseForm()
    End Sub

    ''' <summary>
    ''' On CV30 RFID devices a lookup starts as soon as the box holds exactly 20 characters, with no
    ''' Enter needed. Typing the 20th character triggers it, and a 21st character does not; a pasted
    ''' or scanned 20-character value also triggers it.
    ''' </summary>
    Private Sub txtPallet_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPallet.TextChanged

        If BeginEnd.gobjSetting.IsCV30 And BeginEnd.gobjSetting.IsRFID Then
            'Auto trigger pallet Enquiry if 20 chars are entered
            If Me.txtPallet.Text.Length = 20 Then
                Dim strErrorMessage As String

                ' This repeats the pvteBeginProcess steps inline: on failure it clears and
                ' reports, then selects the text for the next entry.
                If Not pvteProcessPalletEnquiry(Me.PalletNumber, strErrorMessage) Then
                    pvteClearPalletAttributes()
                    cErrorHandler.ApplicationErrorHandler(strErrorMessage, True)
                End If
                Me.txtPallet.SelectAll()
                Me.txtPallet.Focus()
            End If

        End If
    End Sub

    ''' <summary>
    ''' Selecting the third page fetches the pallet's recent transactions each time. Switching to
    ''' the other pages does nothing here.
    ''' </summary>
    Private Sub tabPallet_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tabPallet.SelectedIndexChanged
        Dim strError As String = ""
        Dim curIndex As Integer = tabPallet.SelectedIndex
        Select Case curIndex
            Case 2

                ' The current text of the pallet box is used, so the list matches the pallet last
                ' entered, even if no lookup was run for it.
                If Not pvteGetLastTenTransactions(strError) Then
                    MsgBox(strError)
                End If
        End Select
    End Sub
End Class

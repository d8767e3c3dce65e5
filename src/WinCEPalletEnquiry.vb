' A form that looks up one pallet and shows its details. The pallet number can be typed and Enter
' pressed, scanned, or passed to OpenForm, and each path ends in pvteBeginProcess. That calls
' BeginEnd.gwebKiwi.ProcessPalletEnquiry to fill dstResult, shows the "Pallet" row in labels, and
' binds the "Growers" and "Temps" tables to grids. Scans come through handlers that OpenForm adds
' to the scanner objects, and they reach the UI thread through Invoke. dstResult is shared state:
' clicking a grower line or opening the second tab reads detail columns from it. Closing is
' cancelled and the form is hidden, so one instance is reused; on close the scanners are unhooked,
' the caller's timeout timer restarts and Close_Form is raised.
Option Explicit On 

Imports System.Windows.Forms
Partial Public Class WinCEPalletEnquiry

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

#Region " Declarations "
    ''' <summary>
    ''' Carries the scanned text from pvteProcessScan to pvteUpdateUi, because the EventHandler
    ''' passed to Invoke cannot take the string. Control.Invoke waits for pvteUpdateUi to finish, so
    ''' the value is read before the scan callback returns.
    ''' </summary>
    Private mszScan As String
    Private mbUserIsDrawing As Boolean
    Private mX As Int32
    Private mY As Int32
    Dim mC As New Collection
    ''' <summary>
    ''' Raised by pvteCloseForm each time the user closes the form. By then the scanners are
    ''' unhooked and the timeout timer has been restarted.
    ''' </summary>
    Event Close_Form()

    ''' <summary>
    ''' Assigned only by the timer overload of OpenForm, so it stays Nothing if the form has only
    ''' ever been opened with a pallet number.
    ''' </summary>
    Private mtmrUserTimeout As Timer    'we want to reset the timeout every time we close current modules
    'Instance Variables
    Private dstResult As DataSet
    ''' <summary>
    ''' Makes the CV31 resize and the extra tab height happen once per form instance. Because the
    ''' form is hidden rather than closed, each later OpenForm would otherwise grow tabPallet by
    ''' another 40 pixels.
    ''' </summary>
    Private mbHasBeenResized As Boolean = False

#End Region

#Region " Open form methods "
    ''' <summary>
    ''' Opens the form empty for a new enquiry. It hooks the scanners, blanks every field and grid,
    ''' stops the caller's timeout timer while the form is in use, and returns to the first tab
    ''' before showing.
    ''' </summary>
    Public Function OpenForm(ByRef tmr As Timer)

        'we get a reference to the usertimeout timer so we can reset the timer when we leave this module
        '*** use this if your form has a dropdown ***
        If BeginEnd.OnOpenFormCheck(20) = False Then
        End If
        pvteSetupScanner()
        pvtePopulatePallet(Nothing)
        '*******************************************

        txtPallet.Text = ""
        txtPallet.Focus()
        '*******************************************

        mtmrUserTimeout = tmr
        ' Stopped here and re-enabled by pvteCloseForm, so the timeout does not run while this
        ' form is open.
        mtmrUserTimeout.Enabled = False

        ' The grower-line detail labels on the second tab are filled only when that tab is
        ' selected or a grid row is clicked, so each open starts on the summary tab.
        tabPallet.SelectedIndex = 0

        '///////////////////////////////////////////////////////
        If BeginEnd.gobjSetting.IsCV31 AndAlso mbHasBeenResized = False Then
            RadSqlHelper.ResizeScreenForCV31(Me, True, 0, 0, False)
            ' Adds 40 pixels to the tab control's height after the CV31 resize. The flag set next
            ' stops this from adding up on later opens.
            tabPallet.Size = New System.Drawing.Size(tabPallet.Size.Width, tabPallet.Size.Height + 40)
            mbHasBeenResized = True
        End If

        Me.Show()
    End Function

    ''' <summary>
    ''' Opens the form straight onto a given pallet. After clearing, the number goes into txtPallet
    ''' and the enquiry runs before the form is shown. This overload leaves the timeout timer and
    ''' the selected tab as they are.
    ''' </summary>
    Public Function OpenForm(ByVal szPalletNumber As String)
        If BeginEnd.OnOpenFormCheck(20) = False Then
        End If

        pvteSetupScanner()

        pvtePopulatePallet(Nothing)
        ' pvteBeginProcess reads the number back from txtPallet through PalletNumber, so this
        ' assignment must come before it.
        txtPallet.Text = szPalletNumber
        txtPallet.Focus()

        '*******************************************
        pvteBeginProcess()
        '*******************************************
        If BeginEnd.gobjSetting.IsCV31 AndAlso mbHasBeenResized = False Then
            RadSqlHelper.ResizeScreenForCV31(Me, True, 0, 0, False)
            tabPallet.Size = New System.Drawing.Size(tabPallet.Size.Width, tabPallet.Size.Height + 40)
            mbHasBeenResized = True
        End If

        Me.Show()
    End Function

#End Region

#Region " Control Events "

    ''' <summary>
    ''' AddHandler adds a new subscription on every call and does not check for an existing one.
    ''' Each OpenForm therefore needs a matching pvteUnSetupScanner, either on close or when a scan
    ''' arrives while the form is hidden.
    ''' </summary>
    Private Sub pvteSetupScanner()
        If BeginEnd.gobjScanner1 IsNot Nothing Then
            AddHandler BeginEnd.gobjScanner1.OnScan, AddressOf pvteProcessScan
        End If
        If BeginEnd.gobjScanner2 IsNot Nothing Then
            AddHandler BeginEnd.gobjScanner2.OnScan, AddressOf pvteProcessScan
        End If

    End Sub

    ''' <summary>
    ''' Reverses pvteSetupScanner. Each RemoveHandler with the same AddressOf removes one matching
    ''' subscription from each scanner that exists.
    ''' </summary>
    Private Sub pvteUnSetupScanner()

        If BeginEnd.gobjScanner1 IsNot Nothing Then
            RemoveHandler BeginEnd.gobjScanner1.OnScan, AddressOf pvteProcessScan
        End If
        If BeginEnd.gobjScanner2 IsNot Nothing Then
            RemoveHandler BeginEnd.gobjScanner2.OnScan, AddressOf pvteProcessScan
        End If
    End Sub

    ''' <summary>
    ''' Called from the scanner objects, possibly off the UI thread. While the form is visible, the
    ''' scan is handed to the UI thread. While hidden, this handler unhooks itself and that scan is
    ''' dropped without an enquiry.
    ''' </summary>
    Private Sub pvteProcessScan(ByVal szScan As String)
        'In PPC we need to make sure our code runs on the right thread. To do this we 
        'invoke the ui update method and give it the code to run on the main form thread

        If Me.Visible = True Then
            mszScan = szScan.ToString
            Me.Invoke(New System.EventHandler(AddressOf pvteUpdateUi))
        Else
            Try
                pvteUnSetupScanner()
            Catch ex As Exception
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Runs on the UI thread through Invoke. It puts the scan into txtPallet and runs the same
    ''' enquiry as pressing Enter.
    ''' </summary>
    Private Sub pvteUpdateUi(ByVal sender As Object, ByVal e As EventArgs)
        'handle the subform being visible or not
        PalletNumber = mszScan.ToString
        pvteBeginProcess()

        If BeginEnd.OnOpenFormCheck(20) = False Then
        End If
    End Sub
#End Region

#Region " Properties "
    ''' <summary>
    ''' Every property in this region passes straight through to a label's or text box's Text.
    ''' Reading one returns what is on screen, and assigning "" blanks it, which is how
    ''' pvteClearPalletAttributes empties the form.
    ''' </summary>
    Public Property DryMatter() As String
        Get
            Return lblDryMatter.Text
        End Get
        Set(ByVal Value As String)
            lblDryMatter.Text = Value
        End Set
    End Property
    Public Property PackedPacks() As String
        Get
            Return lblPackedPacks.Text
        End Get
        Set(ByVal Value As String)
            lblPackedPacks.Text = Value
        End Set
    End Property
    Public Property CoolstorePacks() As String
        Get
            Return lblCooledPacks.Text
        End Get
        Set(ByVal Value As String)
            lblCooledPacks.Text = Value
        End Set
    End Property
    Public Property InstorePacks() As String
        Get
            Return lblInstorePacks.Text
        End Get
        Set(ByVal Value As String)
            lblInstorePacks.Text = Value
        End Set
    End Property
    Public Property EanPacks() As String
        Get
            Return lblEanPacks.Text
        End Get
        Set(ByVal Value As String)
            lblEanPacks.Text = Value
        End Set
    End Property
    Public Property TempPC() As String
        Get
            Return lblTempPC.Text
        End Get
        Set(ByVal Value As String)
            lblTempPC.Text = Value
        End Set
    End Property
    ''' <summary>
    ''' Wraps the editable txtPallet rather than a label. It is the enquiry input, and after a
    ''' successful lookup it is overwritten with the result's pallet column.
    ''' </summary>
    Public Property PalletNumber() As String
        Get
            Return txtPallet.Text
        End Get
        Set(ByVal Value As String)
            txtPallet.Text = Value
        End Set
    End Property

    ''' <summary>
    ''' lblMaterial may show the LO priority instead of the material, depending on the isseeka
    ''' column handled in pvtePopulatePallet.
    ''' </summary>
    Public Property Material() As String
        Get
            Return lblMaterial.Text
        End Get
        Set(ByVal Value As String)
            lblMaterial.Text = Value
        End Set
    End Property

    Public Property PackType() As String
        Get
            Return lblPackType.Text
        End Get
        Set(ByVal Value As String)
            lblPackType.Text = Value
        End Set
    End Property
    Public Property FruitClass() As String
        Get
            Return lblClass.Text
        End Get
        Set(ByVal Value As String)
            lblClass.Text = Value
        End Set
    End Property
    Public Property FruitSize() As String
        Get
            Return lblSize.Text
        End Get
        Set(ByVal Value As String)
            lblSize.Text = Value
        End Set
    End Property
    Public Property Variety() As String
        Get
            Return lblVariety.Text
        End Get
        Set(ByVal Value As String)
            lblVariety.Text = Value
        End Set
    End Property

    Public Property GrowingMethod() As String
        Get
            Return lblGrowingMethod.Text
        End Get
        Set(ByVal Value As String)
            lblGrowingMethod.Text = Value
        End Set
    End Property

    Public Property BlockedHolds() As String
        Get
            Return txtBlockedHolds.Text
        End Get
        Set(ByVal Value As String)
            txtBlockedHolds.Text = Value
        End Set

    End Property

    Public Property MarketHolds() As String
        Get
            Return txtMarketHolds.Text
        End Get
        Set(ByVal Value As String)
            txtMarketHolds.Text = Value
        End Set
    End Property

    Public Property InternalHolds() As String
        Get
            Return txtInternalHolds.Text
        End Get
        Set(ByVal Value As String)
            txtInternalHolds.Text = Value
        End Set
    End Property

    Public Property PackIso() As String
        Get
            Return lblPackISO.Text
        End Get
        Set(ByVal Value As String)
            lblPackISO.Text = Value
        End Set
    End Property

    Public Property Row() As String
        Get
            Return lblRow.Text
        End Get
        Set(ByVal Value As String)
            lblRow.Text = Value
        End Set
    End Property

    Public Property Level() As String
        Get
            Return lblLevel.Text
        End Get
        Set(ByVal Value As String)
            lblLevel.Text = Value
        End Set
    End Property

    Public Property Position() As String
        Get
            Return lblPosition.Text
        End Get
        Set(ByVal Value As String)
            lblPosition.Text = Value
        End Set
    End Property

    Public Property Brand() As String
        Get
            Return lblBrand.Text
        End Get
        Set(ByVal Value As String)
            lblBrand.Text = Value
        End Set
    End Property

    Public Property OkUntil() As String
        Get
            Return lblOKUntil.Text
        End Get
        Set(ByVal Value As String)
            lblOKUntil.Text = Value
        End Set
    End Property

    Public Property CC() As String
        Get
            Return lblCC.Text
        End Get
        Set(ByVal Value As String)
            lblCC.Text = Value
        End Set
    End Property

    Public Property RPK() As String
        Get
            Return lblRPK.Text
        End Get
        Set(ByVal Value As String)
            lblRPK.Text = Value
        End Set
    End Property

    Public Property ConditioningIndicator() As String
        Get
            Return lblCondIndr.Text
        End Get
        Set(ByVal Value As String)
            lblCondIndr.Text = Value
        End Set
    End Property

    Public Property StoreChar() As String
        Get
            Return lblStoreChar.Text
        End Get
        Set(ByVal Value As String)
            lblStoreChar.Text = Value
        End Set
    End Property

    Public Property PreLoad() As String
        Get
            Return lblPreLoad.Text
        End Get
        Set(ByVal Value As String)
            lblPreLoad.Text = Value
        End Set
    End Property

    Public Property Order() As String
        Get
            Return lblOrder.Text
        End Get
        Set(ByVal Value As String)
            lblOrder.Text = Value
        End Set
    End Property
#End Region

#Region " Process Methods "
    ''' <summary>
    ''' Common path for Enter, scans and the pallet-number OpenForm. On failure every pallet field
    ''' is blanked and the returned error text is passed to the error handler. On either outcome the
    ''' number is selected and focused, so the next scan or keystroke replaces it.
    ''' </summary>
    Private Sub pvteBeginProcess()
        Dim szErrorMessage As String
        If Not pvteProcessPalletEnquiry(PalletNumber, szErrorMessage) Then
            pvteClearPalletAttributes()
            cErrorHandler.ApplicationErrorHandler(szErrorMessage, True)
        End If

        ' dont want user to create duplicates if they press enter again
        Me.txtPallet.SelectAll()

        txtPallet.Focus()
    End Sub
    ''' <summary>
    ''' Fetches and displays one pallet. It returns False when the service call reports failure,
    ''' with that message in szErrorMessage. It also returns False when a later step throws: the
    ''' exception is reported here and control leaves the Try with the function's default False. The
    ''' number sent is read from txtPallet through PalletNumber, and the Finally block restores the
    ''' cursor on every path.
    ''' </summary>
    Private Function pvteProcessPalletEnquiry(ByVal szPalletNumber As String, ByRef szErrorMessage As String) As Boolean

        Dim tblGrowerLines As DataTable

        Try
            '/////-0-//////////////////////////////////////////////////////
            Cursor.Current = Cursors.WaitCursor

            '/////-1-//////////////////////////////////////////////////////
            dstResult = New DataSet("Data")
            If dstResult.Tables.Count > 0 Then dstResult.Tables.Clear()

            '/////-1-//////////////////////////////////////////////////////
            tblGrowerLines = New DataTable("GrowerLines")

            ' With the speed-logger setting on, log entries are written just before and just after
            ' the service call, and the same flag is passed to the service.
            If BeginEnd.gobjSetting.UsePalletEnquirySpeedLogger Then cErrorHandler.WriteToLog("PalletEnquirySpeedTest.Sent:", Now.ToString, False)

            '/////-2-//////////////////////////////////////////////////////
            If BeginEnd.gwebKiwi.ProcessPalletEnquiry(BeginEnd.gszUserName, BeginEnd.gszDatabaseConnection, PalletNumber, dstResult, szErrorMessage, BeginEnd.gobjSetting.UsePalletEnquirySpeedLogger) = False Then
                pvteProcessPalletEnquiry = False
                Exit Function
            End If

            If BeginEnd.gobjSetting.UsePalletEnquirySpeedLogger Then cErrorHandler.WriteToLog("PalletEnquiryTimeTest.Recieved:", Now.ToString, False)

            '/////-2-//////////////////////////////////////////////////////
            dstResult.AcceptChanges()

            '/////-3-//////////////////////////////////////////////////////
            pvtePopulatePallet(dstResult.Tables("Pallet"))

            '/////-3-//////////////////////////////////////////////////////

            If grdGrowerLines.TableStyles.Count = 0 Then FormatGrowerLineGrid(dstResult.Tables("Growers"), grdGrowerLines)

            grdGrowerLines.DataSource = dstResult.Tables("Growers")
            grdGrowerLines.Refresh()

            ' "Temps" is optional. When it is absent, the grid is unbound so it does not keep
            ' showing the previous pallet's rows.
            If dstResult.Tables.Contains("Temps") Then
                If grdTemps.TableStyles.Count = 0 Then FormatGrowerLineGrid(dstResult.Tables("Temps"), grdTemps)
                grdTemps.DataSource = dstResult.Tables("Temps")
                grdTemps.Refresh()
            Else
                grdTemps.DataSource = Nothing
                grdTemps.Refresh()

            End If

            '/////-4-//////////////////////////////////////////////////////
            Return True
        Catch ex As Exception
            cErrorHandler.ApplicationErrorHandler("PalletEnquiry", "pvteProcessPalletEnquiry", ex.Message, True)

        Finally
            Cursor.Current = Cursors.Default

        End Try
    End Function

    ''' <summary>
    ''' Copies the first "Pallet" row into the labels, or clears them all when given Nothing.
    ''' Columns up to condindr are read without checking. Later ones are checked with
    ''' Columns.Contains first, and most fall back to blank. Callers ignore the Boolean result;
    ''' failures are reported and the fields blanked here.
    ''' </summary>
    Private Function pvtePopulatePallet(ByVal tblPallet As DataTable) As Boolean
        Try
            If tblPallet Is Nothing Then
                pvteClearPalletAttributes()
            Else
                ' Only the first row is read. An empty table throws here, and the handler below
                ' blanks every label and reports it.
                Dim rowPallet As DataRow = tblPallet.Rows(0)
                ' CStr throws on a DBNull, so a null in any of these columns stops the rest,
                ' and the handler below blanks every label.
                PalletNumber = CStr(rowPallet("pallet"))
                TempPC = CStr(rowPallet("temppc"))
                Material = CStr(rowPallet("material"))
                PackType = CStr(rowPallet("packtype"))
                FruitSize = CStr(rowPallet("size"))
                FruitClass = CStr(rowPallet("class"))
                Variety = CStr(rowPallet("variety"))
                GrowingMethod = CStr(rowPallet("growmethod"))
                Brand = CStr(rowPallet("brand"))

                BlockedHolds = CStr(rowPallet("holdblock"))
                MarketHolds = CStr(rowPallet("holdmarket"))
                InternalHolds = CStr(rowPallet("holdint"))

                PackIso = CStr(rowPallet("packiso"))
                PackedPacks = CStr(rowPallet("packedpacks"))
                CoolstorePacks = CStr(rowPallet("cooledpacks"))
                InstorePacks = CStr(rowPallet("instorepacks"))
                EanPacks = CStr(rowPallet("eanpacks"))
                Me.Row = CStr(rowPallet("row"))
                Me.Level = CStr(rowPallet("level"))
                Me.Position = CStr(rowPallet("position"))
                DryMatter = CStr(rowPallet("drymattr"))
                ConditioningIndicator = CStr(rowPallet("condindr"))

                ' Each of these optional columns shows blank when absent, rather than keeping the
                ' previous pallet's value.
                If tblPallet.Columns.Contains("storechar") Then
                    StoreChar = CStr(rowPallet("storechar"))
                Else
                    StoreChar = ""
                End If

                If tblPallet.Columns.Contains("lo_preload") Then
                    PreLoad = CStr(rowPallet("lo_preload"))
                Else
                    PreLoad = ""
                End If

                If tblPallet.Columns.Contains("lo_delreq") Then
                    Order = CStr(rowPallet("lo_delreq"))
                Else
                    Order = ""
                End If

                If tblPallet.Columns.Contains("ok_untiliso") Then
                    OkUntil = CStr(rowPallet("ok_untiliso"))
                Else
                    OkUntil = ""
                End If

                If tblPallet.Columns.Contains("cc_pf") Then
                    CC = CStr(rowPallet("cc_pf"))
                Else
                    CC = ""
                End If

                If tblPallet.Columns.Contains("repackstatus") Then
                    RPK = CStr(rowPallet("repackstatus"))
                Else
                    RPK = ""
                End If


                ' When the flag is "true", the Material caption and label are reused for the LO
                ' priority, and Mat Ind shows maturity; otherwise the designer's caption, size and
                ' position come back. Failures inside are swallowed, so a missing lo_priority or
                ' maturity column leaves the change half done.
                If tblPallet.Columns.Contains("isseeka") Then
                    Try
                        ' Label5 widens from 48 to 60 pixels, and lblMaterial moves from x 56 to x
                        ' 74 and shrinks from 56 to 16 pixels wide. The else branch puts back
                        ' exactly 48, 56 and x 56.
                        If rowPallet("isseeka") = "true" Then
                            Label5.Text = "LO Priority"
                            Label5.Size = New Size(60, 16)
                            lblMaterial.Size = New Size(16, 16)
                            lblMaterial.Location = New System.Drawing.Point(74, 32)
                            lblMaterial.Text = CStr(rowPallet("lo_priority"))
                            Label24.Visible = True
                            lblmatInd.Visible = True
                            lblmatInd.Text = CStr(rowPallet("maturity"))
                        Else
                            Label5.Text = "Material"
                            Label5.Size = New Size(48, 16)
                            lblMaterial.Size = New Size(56, 16)
                            lblMaterial.Location = New System.Drawing.Point(56, 32)
                            Label24.Visible = False
                            lblmatInd.Visible = False
                        End If
                    Catch ex As Exception

                    End Try
                End If

                ' Runs after the isseeka block, so a non-empty last RF user takes over Label24 and
                ' lblmatInd, replacing any maturity shown there. Label24 keeps the "RF User :"
                ' caption afterwards, because neither isseeka branch sets its text.
                If tblPallet.Columns.Contains("LastRFUser") Then
                    Try
                        If Len(rowPallet("LastRFUser")) > 0 Then
                            Label24.Visible = True
                            Label24.Text = "RF User :"
                            lblmatInd.Visible = True
                            lblmatInd.Text = CStr(rowPallet("LastRFUser"))
                        End If
                    Catch ex As Exception

                    End Try
                End If


                ' These two columns have no Else branch, so their labels are emptied only by
                ' pvteClearPalletAttributes.
                If tblPallet.Columns.Contains("LO_Reference") Then
                    lblEnvelope.Text = CStr(rowPallet("LO_Reference"))
                End If

                If tblPallet.Columns.Contains("LO_PreallocOrder") Then
                    lblPreAllocated.Text = CStr(rowPallet("LO_PreallocOrder"))
                End If

                rowPallet = Nothing
            End If
        Catch ex As Exception
            ' Any failure above leaves some labels filled and others not, so everything is blanked
            ' before the error is reported.
            pvteClearPalletAttributes()
            cErrorHandler.ApplicationErrorHandler("PalletEnquiry", "pvtePopulatePallet", ex.Message, True)
        End Try
    End Function

    ''' <summary>
    ''' Blanks every pallet label, the grower-line detail labels on the second tab and lblmatInd. It
    ''' also empties the grower grid's rows and unbinds the temperatures grid. PalletNumber is
    ''' deliberately left alone, so the typed or scanned number stays for another try.
    ''' </summary>
    Private Sub pvteClearPalletAttributes()
        TempPC = ""
        Material = ""
        PackType = ""
        FruitSize = ""
        FruitClass = ""
        Variety = ""
        GrowingMethod = ""

        BlockedHolds = ""
        MarketHolds = ""
        InternalHolds = ""
        Brand = ""
        PackIso = ""
        PackedPacks = ""
        CoolstorePacks = ""
        InstorePacks = ""
        EanPacks = ""
        Me.Row = ""
        Level = ""
        Position = ""
        DryMatter = ""
        OkUntil = ""
        CC = ""
        RPK = ""
        ConditioningIndicator = ""
        Order = ""
        PreLoad = ""
        StoreChar = ""

        lblGLDryMatter.Text = ""
        lblGLLOPriority.Text = ""
        lblGLMaturity.Text = ""
        lblGLOKUntilISO.Text = ""
        lblGLPackISO.Text = ""
        lblGLStoreChar.Text = ""
        lblGLMatArea.Text = ""
        lblGLProtocol.Text = ""
        lblmatInd.Text = ""

        lblPreAllocated.Text = String.Empty
        lblEnvelope.Text = String.Empty

        Try
            ' Clears the bound table's rows in place instead of unbinding, so the grid keeps its
            ' table style. When nothing is bound yet, the cast yields Nothing, Rows throws, and
            ' the error is ignored.
            DirectCast(grdGrowerLines.DataSource, DataTable).Rows.Clear()
        Catch ex As Exception

        End Try

        grdTemps.DataSource = Nothing
        grdTemps.Refresh()
    End Sub
#End Region

#Region "  Form Navigation "
    ''' <summary>
    ''' The scanners are unhooked first, so a scan arriving after this cannot start an enquiry on
    ''' the hidden form.
    ''' </summary>
    Private Sub pvteCloseForm()
        pvteUnSetupScanner()

        'start the timer for the user timeout
        ' Opened with a pallet number, the form has no timer: its caller keeps the timeout.
        If BeginEnd.gobjSetting.UserTimeout = True AndAlso mtmrUserTimeout IsNot Nothing Then mtmrUserTimeout.Enabled = True

        'closing this form means we want to close all modal forms
        'so we generate the form close event
        RaiseEvent Close_Form()
    End Sub
#End Region

    ''' <summary>
    ''' Cancelling keeps this instance alive, so OpenForm can show it again. Hiding keeps its
    ''' fields, grids and resize flag as they were.
    ''' </summary>
    Private Sub PalletEnquiry_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        e.Cancel = True
        pvteCloseForm()
        Me.Hide()
    End Sub

    ''' <summary>
    ''' Only Enter (carriage return) starts an enquiry. The other two listed characters have empty
    ''' cases, so they do nothing, like any unlisted key.
    ''' </summary>
    Private Sub txtPallet_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPallet.KeyPress
        Select Case e.KeyChar
            Case ChrW(&H86)
            Case Chr(&H0)
            Case Chr(&HD) 'Cr Enter
                'Perform Key Function
                pvteBeginProcess()
        End Select

    End Sub


    ''' <summary>
    ''' Highlights the current row, or row 0 if reading the index fails. It then shows that grower
    ''' line's details in the second-tab labels, and a failure there appears in a message box.
    ''' </summary>
    Private Sub grdGrowerLines_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdGrowerLines.Click
        Dim szErrorMessage As String

        Try
            grdGrowerLines.Select(grdGrowerLines.CurrentRowIndex())
        Catch ex As Exception
            grdGrowerLines.Select(0)
        End Try

        If DisplayExpandedGrowerLineInfo(szErrorMessage) = False Then MsgBox(szErrorMessage)

    End Sub
    ''' <summary>
    ''' Reads the "Growers" row at the grid's current index straight from dstResult, so grid row 2
    ''' reads Rows(2). A missing table or column, a DBNull value (CType to String throws on it) or
    ''' an out-of-range index all land in the Catch. They come back as a message prefixed with this
    ''' method's name, with the detail labels partly filled.
    ''' </summary>
    Private Function DisplayExpandedGrowerLineInfo(ByRef szErrorMessage) As Boolean
        Try
            Dim rowLine As DataRow = CType(dstResult.Tables("Growers").Rows(grdGrowerLines.CurrentRowIndex()), DataRow)

            With rowLine
                lblGLLOPriority.Text = CType(.Item("lo_priority"), String)
                lblGLDryMatter.Text = CType(.Item("drymattr"), String)
                lblGLStoreChar.Text = CType(.Item("storechar"), String)
                lblGLMatArea.Text = CType(.Item("matarea"), String)
                lblGLMaturity.Text = CType(.Item("maturity"), String)
                lblGLProtocol.Text = CType(.Item("protocol"), String)
                lblGLOKUntilISO.Text = CType(.Item("ok_untiliso"), String)
                lblGLPackISO.Text = CType(.Item("packiso"), String)
            End With

            Return True

        Catch ex As Exception
            szErrorMessage = "DisplayExpandedGrowerLineInfo :" & ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Builds one table style for the grid, mapped by table name, with a text column per data
    ''' column. Each column uses its Caption for both mapping and header, which is the column name
    ''' unless a caption was set. A "grower" column gets a third of the grid width less 10, and
    ''' others a fifth: on a 240-pixel grid that is 70 and 48. Used for both the grower and the
    ''' temperature grids.
    ''' </summary>
    Sub FormatGrowerLineGrid(ByVal dt As DataTable, ByVal grd As DataGrid)

        With dt
            Dim myGridTableStyle As New DataGridTableStyle
            Dim dgc As DataColumn
            Dim dgtxt As DataGridTextBoxColumn
            Dim szTemp As String

            myGridTableStyle.MappingName = .TableName
            For Each dgc In .Columns
                dgtxt = New DataGridTextBoxColumn
                With dgtxt
                    .MappingName = dgc.Caption
                    .HeaderText = dgc.Caption

                    szTemp = dgtxt.HeaderText

                    Select Case szTemp
                        Case "grower"
                            .Width = CInt(grd.Width / 3) - 10
                        Case Else
                            .Width = CInt(grd.Width / 5)
                    End Select
                End With
                myGridTableStyle.GridColumnStyles.Add(dgtxt)
            Next
            grd.TableStyles.Add(myGridTableStyle)
        End With
    End Sub

    ''' <summary>
    ''' Opening the second tab with a number entered highlights row 0 and fills the detail labels
    ''' from the grid's current row. A failed read is shown in a message box, and exceptions from
    ''' Select are ignored.
    ''' </summary>
    Private Sub tabPallet_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tabPallet.SelectedIndexChanged
        Dim szErrorMessage As String

        If tabPallet.SelectedIndex = 1 AndAlso txtPallet.Text.Length > 0 Then
            Try
                grdGrowerLines.Select(0)
                If DisplayExpandedGrowerLineInfo(szErrorMessage) = False Then MsgBox(szErrorMessage)
            Catch ex As Exception

            End Try

        End If

    End Sub
End Class

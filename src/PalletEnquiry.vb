' Shows a pallet's details on a handheld form. A pallet number can be typed into txtPallet and
' ended with Enter, scanned by either global scanner, or passed to OpenForm; it is sent through
' gwebKiwi.ProcessPalletEnquiry. The returned DataSet fills the labels, the grower-line grid and
' an optional temperature grid. The result is kept in dstResult, so tapping a grower line or
' switching to the second tab can show that line's extra fields. OpenForm attaches the scan
' handler, so it must run before any scan is handled. Closing is cancelled and turned into hiding:
' the handler is detached, the timeout timer is re-enabled when configured, and Close_Form is
' raised so the same instance can be opened again.
Imports HHP.DataCollection.Common
Imports System.Windows.Forms.DataGrid
Imports System.Data.Common

Imports Microsoft.WindowsCE.Forms
Imports System
Imports OpenNETCF.IO
Imports OpenNETCF.IO.Serial
Imports System.Runtime.InteropServices
Imports System.Runtime.Serialization.Formatters.Binary
Imports Symbol
Imports Symbol.Barcode
Imports System.Web.Services
Imports System.Xml.Serialization
Imports System.Web.Services.Protocols
Imports IxnoLor.Decode

Public Class PalletEnquiry

    ''' <summary>
    ''' Last scanned text, handed from pvteProcessScan to pvteUpdateUi across the Invoke call.
    ''' </summary>
    Private mszScan As String
    Private mbUserIsDrawing As Boolean
    Private mX As Integer
    Private mY As Integer
    Private mC As Collection = New Collection
    ''' <summary>
    ''' Timer given to OpenForm(tmr); it is disabled while the form is open and re-enabled by
    ''' pvteCloseForm when the UserTimeout setting is on.
    ''' </summary>
    Private mtmrUserTimeout As System.Windows.Forms.Timer
    ''' <summary>
    ''' Latest enquiry result, replaced on each enquiry and read by DisplayExpandedGrowerLineInfo
    ''' for the Growers rows.
    ''' </summary>
    Private dstResult As DataSet
    ''' <summary>
    ''' Set after the first CV31 resize, so reopening the hidden form does not make tabPallet
    ''' another 40 pixels taller each time.
    ''' </summary>
    Private mbHasBeenResized As Boolean = False

#Region " Events "

    ''' <summary>
    ''' Raised by pvteCloseForm after the scan handlers are removed, so the owner can react to the
    ''' form being hidden.
    ''' </summary>
    Public Delegate Sub Close_FormEventHandler()
    Public Event Close_Form As Close_FormEventHandler
#End Region

#Region " Constructor "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub
#End Region

#Region " Open Form "

    ''' <summary>
    ''' Opens the form for manual or scanned entry. It attaches the scan handler, blanks all
    ''' attributes through pvtePopulatePallet(Nothing), clears the input box and takes over the
    ''' caller's timeout timer, disabling it until close; the tabs return to the first page.
    ''' </summary>
    Public Function OpenForm(ByRef tmr As System.Windows.Forms.Timer)

        If BeginEnd.OnOpenFormCheck(20) = False Then
        End If

        pvteSetupScanner()

        pvtePopulatePallet(Nothing)

        txtPallet.Text = ""
        txtPallet.Focus()

        mtmrUserTimeout = tmr
        mtmrUserTimeout.Enabled = False
        tabPallet.SelectedIndex = 0

        ' The CV31 resize runs once per instance; tabPallet then gets 40 extra pixels of height.
        If BeginEnd.gobjSetting.IsCV31 AndAlso Not mbHasBeenResized Then
            RadSqlHelper.ResizeScreenForCV31(Me, True, 0, 0, False)
            tabPallet.Size = New Size(tabPallet.Size.Width, tabPallet.Size.Height + 40)
            mbHasBeenResized = True
        End If

        Me.Show()
    End Function

    ''' <summary>
    ''' Opens the form and queries the given pallet at once. pvteBeginProcess runs before the resize
    ''' and Show, so the details are filled in before the form appears; the timeout timer is not
    ''' touched here.
    ''' </summary>
    Public Function OpenForm(ByVal szPalletNumber As String)


        If BeginEnd.OnOpenFormCheck(20) = False Then
        End If

        pvteSetupScanner()

        pvtePopulatePallet(Nothing)

        txtPallet.Text = szPalletNumber
        txtPallet.Focus()
        pvteBeginProcess()

        If BeginEnd.gobjSetting.IsCV31 AndAlso Not mbHasBeenResized Then
            RadSqlHelper.ResizeScreenForCV31(Me, True, 0, 0, False)
            tabPallet.Size = New Size(tabPallet.Size.Width, tabPallet.Size.Height + 40)
            mbHasBeenResized = True
        End If

        Me.Show()

    End Function

#End Region

    ''' <summary>
    ''' Hooks pvteProcessScan to whichever of the two global scanners exist; pvteUnSetupScanner
    ''' removes the same handlers when the form closes or a scan arrives while it is hidden.
    ''' </summary>
    Private Sub pvteSetupScanner()
        If gobjScanner1 IsNot Nothing Then AddHandler gobjScanner1.OnScan, AddressOf pvteProcessScan
        If gobjScanner2 IsNot Nothing Then AddHandler gobjScanner2.OnScan, AddressOf pvteProcessScan
    End Sub

    Private Sub pvteUnSetupScanner()
        If gobjScanner1 IsNot Nothing Then RemoveHandler gobjScanner1.OnScan, AddressOf pvteProcessScan
        If gobjScanner2 IsNot Nothing Then RemoveHandler gobjScanner2.OnScan, AddressOf pvteProcessScan
    End Sub


    ''' <summary>
    ''' Scan callback. While the form is visible, the text is stored and Invoke runs pvteUpdateUi on
    ''' the thread that owns the form's controls, waiting for it to finish.
    ''' </summary>
    Private Sub pvteProcessScan(ByVal szScan As String)

        If Me.Visible Then

            mszScan = szScan.ToString

            Me.Invoke(New EventHandler(AddressOf pvteUpdateUi))
        Else
            ' A scan that reaches a hidden form detaches the handlers instead; any failure while
            ' doing so is ignored.
            Try
                pvteUnSetupScanner()
            Catch ex As Exception
            End Try
        End If

    End Sub


    ''' <summary>
    ''' Puts the scanned text into txtPallet, then runs the same enquiry as pressing Enter.
    ''' </summary>
    Private Sub pvteUpdateUi(ByVal sender As Object, ByVal e As System.EventArgs)
        PalletNumber = mszScan.ToString

        pvteBeginProcess()

        If BeginEnd.OnOpenFormCheck(20) = False Then Exit Sub

    End Sub

    ''' <summary>
    ''' Each property below reads and writes a control's Text directly, so assigning one changes
    ''' what is on screen and reading one returns what is shown; they hold no other state.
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
    ''' Backed by the input box, not a label: its text is the pallet number sent to the enquiry, and
    ''' it is rewritten from the returned pallet column.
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
            Return Me.txtBlockedHolds.Text
        End Get

        Set(ByVal Value As String)
            Me.txtBlockedHolds.Text = Value
        End Set

    End Property

    Public Property MarketHolds() As String
        Get
            Return Me.txtMarketHolds.Text
        End Get
        Set(ByVal Value As String)
            Me.txtMarketHolds.Text = Value
        End Set

    End Property

    Public Property InternalHolds() As String
        Get
            Return Me.txtInternalHolds.Text
        End Get
        Set(ByVal Value As String)
            Me.txtInternalHolds.Text = Value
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

    ''' <summary>
    ''' Runs one enquiry for the number in txtPallet. On failure the displayed attributes are
    ''' blanked, so the previous pallet's values do not remain, and the message is reported. Either
    ''' way the number is selected, so the next scan or typing replaces it.
    ''' </summary>
    Private Sub pvteBeginProcess()
        Dim szErrorMessage As String

        If Not pvteProcessPalletEnquiry(PalletNumber, szErrorMessage) Then
            pvteClearPalletAttributes()
            ApplicationErrorHandler(szErrorMessage, True)
        End If

        txtPallet.SelectAll()
        txtPallet.Focus()
    End Sub
    ''' <summary>
    ''' Returns True only when the web call succeeds and its result is displayed. False comes either
    ''' from the web call, with its message in szErrorMessage, or from an exception, which is
    ''' reported here before the function ends with the default False.
    ''' </summary>
    Private Function pvteProcessPalletEnquiry(ByVal szPalletNumber As String, ByRef szErrorMessage As String) As Boolean
        Try
            ' The Finally block restores the default cursor on every path, including the early
            ' False return.
            Cursor.Current = Cursors.WaitCursor

            dstResult = New DataSet("Data")
            If dstResult.Tables.Count > 0 Then dstResult.Tables.Clear()
            Dim tblGrowerLines As New DataTable("GrowerLines")

            ' With the speed logger setting on, the send and receive times are written to the log
            ' on either side of the web call.
            If gobjSetting.UsePalletEnquirySpeedLogger Then
                WriteToLog("PalletEnquirySpeedTest.Sent:", Now.ToString, False)
            End If

            ' The call gets the current user, the connection string and dstResult to fill; a False
            ' result ends here, with szErrorMessage as the call left it.
            If Not gwebKiwi.ProcessPalletEnquiry(gszUserName, gszDatabaseConnection, PalletNumber, dstResult, szErrorMessage, gobjSetting.UsePalletEnquirySpeedLogger) Then
                Return False
            Else
                If gobjSetting.UsePalletEnquirySpeedLogger Then
                    WriteToLog("PalletEnquiryTimeTest.Recieved:", Now.ToString, False)
                End If

                ' Marks all returned rows as unchanged before they are bound.
                dstResult.AcceptChanges()

                ' The Pallet table's first row fills the labels; if the result has no Pallet
                ' table, Nothing is passed and every label is blanked.
                pvtePopulatePallet(dstResult.Tables("Pallet"))
                ' Column styles are built only once per grid, from the first result's columns.
                ' Later results reuse them, matched by table name.
                If grdGrowerLines.TableStyles.Count = 0 Then
                    FormatGrowerLineGrid(dstResult.Tables("Growers"), Me.grdGrowerLines)
                End If
                grdGrowerLines.DataSource = dstResult.Tables("Growers")
                grdGrowerLines.Refresh()

                ' Temps is optional; without it the temperature grid is unbound.
                If dstResult.Tables.Contains("Temps") Then
                    If grdTemps.TableStyles.Count = 0 Then
                        FormatGrowerLineGrid(dstResult.Tables("Temps"), Me.grdTemps)
                    End If
                    grdTemps.DataSource = dstResult.Tables("Temps")
                    grdTemps.Refresh()
                Else
                    grdTemps.DataSource = Nothing
                    grdTemps.Refresh()
                End If

                Return True
            End If

        Catch ex As Exception
            ApplicationErrorHandler("PalletEnquiry", "pvteProcessPalletEnquiry", ex.Message, True)
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Function

    ''' <summary>
    ''' Fills every attribute from row 0 of the Pallet table. Nothing blanks everything; an empty
    ''' table throws at Rows(0), and the Catch blanks the labels and reports the error.
    ''' </summary>
    Private Function pvtePopulatePallet(ByVal tblPallet As DataTable) As Boolean
        Dim rowPallet As DataRow

        Try
            If tblPallet Is Nothing Then
                pvteClearPalletAttributes()
                Exit Function
            End If

            rowPallet = tblPallet.Rows(0)

            ' These columns are required. A missing column or a DBNull value (CType of DBNull to
            ' String throws) stops filling at that field, and the Catch blanks every label.
            Me.PalletNumber = CType(rowPallet.Item("pallet"), String)
            Me.TempPC = CType(rowPallet.Item("temppc"), String)
            Me.Material = CType(rowPallet.Item("material"), String)
            Me.PackType = CType(rowPallet.Item("packtype"), String)
            Me.FruitSize = CType(rowPallet.Item("size"), String)
            Me.FruitClass = CType(rowPallet.Item("class"), String)
            Me.Variety = CType(rowPallet.Item("variety"), String)
            Me.GrowingMethod = CType(rowPallet.Item("growmethod"), String)
            Me.Brand = CType(rowPallet.Item("brand"), String)
            Me.BlockedHolds = CType(rowPallet.Item("holdblock"), String)
            Me.MarketHolds = CType(rowPallet.Item("holdmarket"), String)
            Me.InternalHolds = CType(rowPallet.Item("holdint"), String)
            Me.PackIso = CType(rowPallet.Item("packiso"), String)
            Me.PackedPacks = CType(rowPallet.Item("packedpacks"), String)
            Me.CoolstorePacks = CType(rowPallet.Item("cooledpacks"), String)
            Me.InstorePacks = CType(rowPallet.Item("instorepacks"), String)
            Me.EanPacks = CType(rowPallet.Item("eanpacks"), String)
            Me.Row = CType(rowPallet.Item("row"), String)
            Me.Level = CType(rowPallet.Item("level"), String)
            Me.Position = CType(rowPallet.Item("position"), String)
            Me.DryMatter = CType(rowPallet.Item("drymattr"), String)
            Me.ConditioningIndicator = CType(rowPallet.Item("condindr"), String)
            ' These six columns are optional: any that is absent from the table is shown as empty
            ' text.
            If tblPallet.Columns.Contains("storechar") Then
                Me.StoreChar = CType(rowPallet.Item("storechar"), String)
            Else
                Me.StoreChar = ""
            End If
            If tblPallet.Columns.Contains("lo_preload") Then
                Me.PreLoad = CType(rowPallet.Item("lo_preload"), String)
            Else
                Me.PreLoad = ""
            End If
            If tblPallet.Columns.Contains("lo_delreq") Then
                Me.Order = CType(rowPallet.Item("lo_delreq"), String)
            Else
                Me.Order = ""
            End If
            If tblPallet.Columns.Contains("ok_untiliso") Then
                Me.OkUntil = CType(rowPallet.Item("ok_untiliso"), String)
            Else
                Me.OkUntil = ""
            End If
            If tblPallet.Columns.Contains("cc_pf") Then
                Me.CC = CType(rowPallet.Item("cc_pf"), String)
            Else
                Me.CC = ""
            End If
            If tblPallet.Columns.Contains("repackstatus") Then
                Me.RPK = CType(rowPallet.Item("repackstatus"), String)
            Else
                Me.RPK = ""
            End If
            ' For these pallets the Material slot is reused: its caption becomes LO Priority and
            ' it shows lo_priority, with maturity shown beside it; any other pallet gets the
            ' Material caption and layout back. Errors are swallowed, so a missing lo_priority or
            ' maturity column leaves this block part done.
            If tblPallet.Columns.Contains("isseeka") Then
                Try
                    If rowPallet.Item("isseeka") = "true" Then
                        Label5.Text = "LO Priority"
                        Label5.Size = New Size(60, 16)
                        lblMaterial.Size = New Size(16, 16)
                        lblMaterial.Location = New Point(74, 32)

                        lblMaterial.Text = CType(rowPallet.Item("lo_priority"), String)
                        Label24.Visible = True
                        lblmatInd.Visible = True
                        lblmatInd.Text = CType(rowPallet.Item("maturity"), String)
                    Else
                        Label5.Text = "Material"
                        Label5.Size = New Size(48, 16)
                        lblMaterial.Size = New Size(56, 16)
                        lblMaterial.Location = New Point(56, 32)
                        Label24.Visible = False
                        lblmatInd.Visible = False
                    End If
                Catch ex As Exception

                End Try
            End If
            ' Runs after the isseeka block and reuses the same Label24 and lblmatInd pair, so a
            ' non-empty LastRFUser replaces the maturity value with the caption RF User : and the
            ' user name. An empty value leaves the pair as the isseeka block set it.
            If tblPallet.Columns.Contains("LastRFUser") Then
                Try
                    If Len(rowPallet.Item("LastRFUser")) > 0 Then
                        Label24.Visible = True
                        Label24.Text = "RF User :"
                        lblmatInd.Visible = True
                        lblmatInd.Text = CType(rowPallet.Item("LastRFUser"), String)
                    End If
                Catch ex As Exception

                End Try
            End If
            ' When either column is absent, its label keeps its current text.
            If tblPallet.Columns.Contains("LO_Reference") Then
                lblEnvelope.Text = CType(rowPallet.Item("LO_Reference"), String)
            End If
            If tblPallet.Columns.Contains("LO_PreallocOrder") Then
                lblPreAllocated.Text = CType(rowPallet.Item("LO_PreallocOrder"), String)
            End If

            rowPallet = Nothing

        Catch ex As Exception
            pvteClearPalletAttributes()
            ApplicationErrorHandler("PalletEnquiry", "pvtePopulatePallet", ex.Message, True)
        End Try


    End Function

    ''' <summary>
    ''' Blanks every attribute label, the expanded grower-line labels and both grids. txtPallet is
    ''' left alone, so the entered number stays for pvteBeginProcess to select.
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
        Me.InternalHolds = ""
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
        Me.lblGLDryMatter.Text = ""
        Me.lblGLLOPriority.Text = ""
        Me.lblGLMaturity.Text = ""
        Me.lblGLOKUntilISO.Text = ""
        Me.lblGLPackISO.Text = ""
        Me.lblGLStoreChar.Text = ""
        Me.lblGLMatArea.Text = ""
        Me.lblGLProtocol.Text = ""
        Me.lblmatInd.Text = ""
        Me.lblPreAllocated.Text = String.Empty
        Me.lblEnvelope.Text = String.Empty
        Try
            ' The grower grid stays bound and its table's rows are removed instead. If no table is
            ' bound, the Rows access fails and the error is ignored.
            CType(Me.grdGrowerLines.DataSource, DataTable).Rows.Clear()
        Catch ex As Exception

        End Try
        Me.grdTemps.DataSource = Nothing
        Me.grdTemps.Refresh()
    End Sub

    ''' <summary>
    ''' Detaches scanning, gives back the timeout timer when user timeout is on, and notifies the
    ''' owner through Close_Form.
    ''' </summary>
    Private Sub pvteCloseForm()

        pvteUnSetupScanner()

        ' Opened with a pallet number, the form has no timer: its caller keeps the timeout.
        If gobjSetting.UserTimeout AndAlso mtmrUserTimeout IsNot Nothing Then
            mtmrUserTimeout.Enabled = True
        End If

        RaiseEvent Close_Form()
    End Sub

    Private Sub PalletEnquiry_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Closing is always cancelled and the form hidden instead, so the instance and its grid
        ' styles survive for the next OpenForm.
        e.Cancel = True
        pvteCloseForm()
        Me.Hide()
    End Sub

    ''' <summary>
    ''' Only Enter starts an enquiry; F23 and None are matched only so that they do nothing. The key
    ''' character's code is compared with Keys values, so Enter, character 13, matches Keys.Return.
    ''' </summary>
    Private Sub txtPallet_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPallet.KeyPress
        Select Case AscW(e.KeyChar)
            Case Keys.F23
            Case Keys.None
            Case Keys.Return

                pvteBeginProcess()

        End Select
    End Sub

    ''' <summary>
    ''' Highlights the tapped row, or row 0 if selecting that row throws, then shows the row's extra
    ''' fields; a failure is shown in a message box.
    ''' </summary>
    Private Sub grdGrowerLines_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdGrowerLines.Click
        Dim szErrorMessage As String
        Try
            Me.grdGrowerLines.Select(Me.grdGrowerLines.CurrentRowIndex)
        Catch ex As Exception
            Me.grdGrowerLines.Select(0)
        End Try

        If Not DisplayExpandedGrowerLineInfo(szErrorMessage) Then
            MsgBox(szErrorMessage)
        End If
    End Sub

    ''' <summary>
    ''' Copies eight fields of the Growers row at the grid's current row index into the expanded
    ''' labels. On any error, such as a missing column, a DBNull value or no result yet, it sets
    ''' szErrorMessage with the method name as a prefix and returns the default False.
    ''' </summary>
    Private Function DisplayExpandedGrowerLineInfo(ByRef szErrorMessage) As Boolean
        Dim rowGrower As DataRow
        Try

            rowGrower = dstResult.Tables("Growers").Rows(Me.grdGrowerLines.CurrentRowIndex)
            With rowGrower


                Me.lblGLLOPriority.Text = CType(.Item("lo_priority"), String)
                Me.lblGLDryMatter.Text = CType(.Item("drymattr"), String)
                Me.lblGLStoreChar.Text = CType(.Item("storechar"), String)
                Me.lblGLMatArea.Text = CType(.Item("matarea"), String)
                Me.lblGLMaturity.Text = CType(.Item("maturity"), String)
                Me.lblGLProtocol.Text = CType(.Item("protocol"), String)
                Me.lblGLOKUntilISO.Text = CType(.Item("ok_untiliso"), String)
                Me.lblGLPackISO.Text = CType(.Item("packiso"), String)

            End With

            Return True

        Catch ex As Exception
            szErrorMessage = "DisplayExpandedGrowerLineInfo :" & ex.Message
        End Try
    End Function

    Public Sub FormatGrowerLineGrid(ByVal dt As DataTable, ByVal grd As DataGrid)
        ' This function formats the grid to present with an appropriate
        ' header and column width.

        ' Instantiate a DataGridTableStyle, assign it the DataTable name,
        ' and add it to the DataGrid control''s TableStyles collection.
        Dim tStyle As New DataGridTableStyle
        With tStyle
            .MappingName = dt.TableName
        End With

        Dim col As DataColumn

        ' Create a DataGridTextBoxColumn for each column
        For Each col In dt.Columns
            ' Create a DataGridTextBoxColumn for each column, and map
            ' the created column to the table column
            Dim tBoxColumn As New DataGridTextBoxColumn()
            With tBoxColumn
                .MappingName = col.Caption
                .HeaderText = col.Caption
                ' Columns are mapped by Caption, which equals the column name unless a caption was
                ' set. For a 240-pixel grid, the grower column gets CInt(80) - 10 = 70 and every
                ' other column 240 / 5 = 48.
                Select Case .HeaderText
                    Case "grower"
                        .Width = CInt(grd.Width / 3) - 10
                    Case Else
                        .Width = grd.Width / 5
                End Select
            End With

            ' Add the col to the DataGridColumnCollection for the
            ' newly created tableStyle.
            tStyle.GridColumnStyles.Add(tBoxColumn)

        Next

        ' Add the tStyle table style that contains the column to the
        ' TableStyles collection.
        grd.TableStyles.Add(tStyle)
    End Sub

    ''' <summary>
    ''' Opening the second tab while a pallet number is entered selects grid row 0 and shows
    ''' expanded grower info. A False result is shown in a message box, and any exception is
    ''' swallowed.
    ''' </summary>
    Private Sub tabPallet_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tabPallet.SelectedIndexChanged
        Dim msg As String
        If tabPallet.SelectedIndex = 1 Then
            If Me.txtPallet.Text.Length > 0 Then
                Try
                    Me.grdGrowerLines.Select(0)


                    If Not DisplayExpandedGrowerLineInfo(msg) Then
                        MsgBox(msg)
                    End If
                Catch

                End Try
            End If
        End If

    End Sub
End Class

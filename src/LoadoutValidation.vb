' Runs a loadout check: an envelope number, scanned or typed, is looked up through
' BeginEnd.gwebKiwi.GetEnvelope, its header row fills the labels and its Pallets table is bound to
' grdPallets, then each pallet scanned or typed is matched against that table and, when found,
' marked Checked='Y' and optionally sent back with SendEnvelopePalletDetails. Scans arrive through
' the OnScan events of BeginEnd.gobjScanner1 and gobjScanner2, which OpenForm subscribes and
' closeForm unsubscribes, and pvteUpdateUi routes them by length. Each pallet result is kept in
' mnResult and drawn as a traffic light in picResult until Timer1 clears it. The form is hidden
' instead of closed, so OpenForm is called again for every reuse.
Imports System.ComponentModel
Imports System.Data.SqlServerCe
Imports Symbol
Imports Symbol.Barcode

Public Class LoadoutValidation
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Hold the DataGrid's own scrollbars, fetched by reflection in OpenForm; WithEvents lets their
    ''' ValueChanged handlers repaint the grid so the red boxes drawn in grd_Paint follow the rows
    ''' when scrolling.
    ''' </summary>
    Private WithEvents vsb As VScrollBar
    Private WithEvents hsb As HScrollBar

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' Last raw scan, handed from the scanner event to pvteUpdateUi, because the EventHandler
    ''' passed to Invoke carries no payload.
    ''' </summary>
    Private mszScan As String
    ''' <summary>
    ''' Pallets of the current envelope plus the added Checked column; both the grid binding and the
    ''' totals read from this table.
    ''' </summary>
    Private mtblPallets As DataTable
    ''' <summary>
    ''' Holds an enumResult value (kClear, kError or kCorrect) that picResult_Paint turns into the
    ''' traffic light.
    ''' </summary>
    Private mnResult As Integer
    ''' <summary>
    ''' Copied from settings on every OpenForm; when True and the RF connection is up, each matched
    ''' pallet is also sent to the server.
    ''' </summary>
    Private mbSendPalletWhenLoadingOutByEnvelope As Boolean = False
    ''' <summary>
    ''' Envelope number of the last successful lookup, put back into txtEnvelope when Enter is
    ''' pressed with an empty or over-long entry.
    ''' </summary>
    Private mszEnvelopeNumber As String = ""
    ''' <summary>
    ''' The caller's user-timeout timer, kept off while this form is open and switched back on by
    ''' closeForm when the UserTimeout setting is on.
    ''' </summary>
    Private mtmrUserTimeout As Timer
    Private myMainMenu As System.Windows.Forms.MainMenu
    ''' <summary>
    ''' True for the duration of OpenForm so grd_Paint skips its drawing while the form is being set
    ''' up.
    ''' </summary>
    Private mbFormIsLoading As Boolean = False
    ''' <summary>
    ''' Stays True across hide and reopen, so the CV31 resize runs at most once per form instance.
    ''' </summary>
    Private mbHasBeenResized As Boolean = False

#Region " Form Load "
    ''' <summary>
    ''' Must run before each display: it subscribes to the scanners, applies device layout, takes
    ''' over the timeout timer, hooks the grid scrollbars and shows the form with focus on the
    ''' envelope box.
    ''' </summary>
    Public Sub OpenForm(ByRef tmr As Timer)
        mbFormIsLoading = True
        If BeginEnd.OnOpenFormCheck(20) = False Then
        End If
        ' Subscribes pvteProcessScan to each scanner present; closeForm removes these handlers, so
        ' each OpenForm is expected to be paired with one closeForm.
        pvteSetupScanner()

        mbSendPalletWhenLoadingOutByEnvelope = BeginEnd.gobjSetting.SendPalletWhenLoadingOutByEnvelope

        If BeginEnd.gobjSetting.IsCV30 Then
            Call CV30LoadoutValidation()
        End If

        If BeginEnd.gobjSetting.IsCV31 Then
            If mbHasBeenResized = False Then
                RadSqlHelper.ResizeScreenForCV31(Me, True, 0, 0, False)
                mbHasBeenResized = True
            End If
        End If

        ' On VC5090 the form is maximized; every other device gets a fresh, empty MainMenu
        ' assigned on each open.
        If BeginEnd.gobjSetting.IsVC5090 Then
            Me.WindowState = FormWindowState.Maximized
        Else
            myMainMenu = New System.Windows.Forms.MainMenu()
            Me.Menu = myMainMenu
        End If

        ' Timer is held by reference and disabled here so the user timeout cannot fire while this
        ' form is in use.
        mtmrUserTimeout = tmr
        mtmrUserTimeout.Enabled = False

        Dim myPropertyInfo As System.Reflection.FieldInfo
        ' Reads the DataGrid's non-public scrollbar fields by name so their ValueChanged events
        ' can be handled below: "m_sbVert" and "m_sbHorz" on the Compact Framework,
        ' "vert_scrollbar" and "horiz_scrollbar" on Mono.
        myPropertyInfo = Me.grdPallets.GetType.GetField("m_sbVert", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance Or System.Reflection.BindingFlags.GetField)
        If myPropertyInfo Is Nothing Then myPropertyInfo = Me.grdPallets.GetType.GetField("vert_scrollbar", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance Or System.Reflection.BindingFlags.GetField)
        ' CType fails if neither field name is found, since GetValue is then called on Nothing;
        ' the result is wired to vsb_ValueChanged through WithEvents.
        vsb = CType(myPropertyInfo.GetValue(grdPallets), VScrollBar)

        myPropertyInfo = Me.grdPallets.GetType.GetField("m_sbHorz", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance Or System.Reflection.BindingFlags.GetField)
        If myPropertyInfo Is Nothing Then myPropertyInfo = Me.grdPallets.GetType.GetField("horiz_scrollbar", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance Or System.Reflection.BindingFlags.GetField)
        hsb = CType(myPropertyInfo.GetValue(grdPallets), HScrollBar)

        Me.Show()
        Me.txtEnvelope.SelectAll()
        Me.txtEnvelope.Focus()
        mbFormIsLoading = False
    End Sub

    ''' <summary>
    ''' Moves every control out of the tab pages into two panels and drops the TabControl, placing
    ''' the Envelope panel at x=4 and the Validation panel at x=244 so both show side by side.
    ''' </summary>
    Private Sub VC5090LoadoutValidation()
        Try
            For Each tp As TabPage In Me.TabControl1.TabPages
                ' Always takes index 0 because each Remove shifts the remaining controls down; the
                ' loop ends once the page is empty.
                Do While tp.Controls.Count > 0
                    Dim ctrl As Control = tp.Controls(0)
                    tp.Controls.Remove(ctrl)

                    ' Controls on a page titled other than "Envelope" or "Validation" are removed
                    ' and not added to any panel.
                    Select Case tp.Text
                        Case "Envelope"

                            pnlEnvelope.Controls.Add(ctrl)

                        Case "Validation"

                            pnlValidation.Controls.Add(ctrl)

                    End Select

                Loop
            Next

            Me.Controls.Remove(Me.TabControl1)
            Me.pnlEnvelope.Location = New Point(4, 4)
            Me.pnlValidation.Location = New Point(244, 4)

        Catch ex As Exception
            Call cErrorHandler.ApplicationErrorHandler("LoadoutValidation", "VC5090LoadoutValidation", ex.Message, True)
        End Try
    End Sub

    ''' <summary>
    ''' Lays out every control with fixed positions for a 328 by 216 form and keeps the TabControl,
    ''' hiding the two panels that the side-by-side layout uses.
    ''' </summary>
    Private Sub CV30LoadoutValidation()
        Me.Size = New System.Drawing.Size(328, 216)

        Me.lblEnvelopes.Location = New System.Drawing.Point(8, 8)
        Me.lblEnvelopes.Size = New System.Drawing.Size(64, 16)
        Me.txtEnvelope.Location = New System.Drawing.Point(72, 4)
        Me.txtEnvelope.Size = New System.Drawing.Size(132, 20)
        Me.Label1.Location = New System.Drawing.Point(8, 28)
        Me.Label1.Size = New System.Drawing.Size(80, 16)
        Me.lblDeliveryRequest.Location = New System.Drawing.Point(85, 28)
        Me.lblDeliveryRequest.Size = New System.Drawing.Size(70, 16)

        Me.lblDispatchIsoDateCaption.Location = New System.Drawing.Point(8, 48)
        Me.lblDispatchIsoDateCaption.Size = New System.Drawing.Size(88, 16)
        Me.lblDespatchIsoDate.Location = New System.Drawing.Point(92, 48)
        Me.lblDespatchIsoDate.Size = New System.Drawing.Size(68, 16)

        Me.lblShipmentCaption.Location = New System.Drawing.Point(156, 28)
        Me.lblShipmentCaption.Size = New System.Drawing.Size(56, 16)
        Me.lblShipment.Location = New System.Drawing.Point(240, 28)
        Me.lblShipment.Size = New System.Drawing.Size(68, 16)

        Me.Label2.Location = New System.Drawing.Point(8, 68)
        Me.Label2.Size = New System.Drawing.Size(56, 16)
        Me.lblShipmentName.Location = New System.Drawing.Point(68, 68)
        ' Only the height is fixed here; lblShipmentName keeps its designer width.
        Me.lblShipmentName.Size = New System.Drawing.Size(Me.lblShipmentName.Width, 16)

        Me.lblDispatchPortCaption.Location = New System.Drawing.Point(156, 48)
        Me.lblDispatchPortCaption.Size = New System.Drawing.Size(120, 16)
        Me.lblDestinationPort.Location = New System.Drawing.Point(242, 48)
        Me.lblDestinationPort.Size = New System.Drawing.Size(72, 16)

        Me.lblTruckCaption.Location = New System.Drawing.Point(8, 88)
        Me.lblTruckCaption.Size = New System.Drawing.Size(44, 16)
        Me.lblTruck.Location = New System.Drawing.Point(56, 88)
        Me.lblTruck.Size = New System.Drawing.Size(116, 16)

        Me.lblLastPalletCaption.Location = New System.Drawing.Point(8, 112)
        Me.lblLastPalletCaption.Size = New System.Drawing.Size(72, 16)
        Me.lblLastPallet.Location = New System.Drawing.Point(84, 112)
        Me.lblLastPallet.Size = New System.Drawing.Size(124, 16)

        Me.lblPalletTotalCaption.Location = New System.Drawing.Point(8, 132)
        Me.lblPalletTotalCaption.Size = New System.Drawing.Size(72, 16)
        Me.lblPalletTotal.Location = New System.Drawing.Point(84, 132)
        Me.lblPalletTotal.Size = New System.Drawing.Size(142, 16)

        'Validation Tab
        Me.grdPallets.Location = New System.Drawing.Point(4, 4)
        Me.grdPallets.Size = New System.Drawing.Size(188, 148)
        Me.picResult.Location = New System.Drawing.Point(204, 8)
        Me.picResult.Size = New System.Drawing.Size(100, 68)
        Me.lblPreloaded.Location = New System.Drawing.Point(204, 84)
        Me.lblPreloaded.Size = New System.Drawing.Size(48, 20)
        Me.lblLoadedQty.Location = New System.Drawing.Point(264, 84)
        Me.lblLoadedQty.Size = New System.Drawing.Size(40, 16)
        Me.Label5.Location = New System.Drawing.Point(200, 112)
        Me.Label5.Size = New System.Drawing.Size(52, 16)
        Me.lblCheckedQty.Location = New System.Drawing.Point(264, 112)
        Me.lblCheckedQty.Size = New System.Drawing.Size(40, 16)
        Me.Label7.Location = New System.Drawing.Point(204, 136)
        Me.Label7.Size = New System.Drawing.Size(48, 16)
        Me.lblDifferenceQty.Location = New System.Drawing.Point(264, 136)
        Me.lblDifferenceQty.Size = New System.Drawing.Size(40, 16)
        Me.Label3.Location = New System.Drawing.Point(8, 196)
        Me.Label3.Size = New System.Drawing.Size(48, 16)
        Me.txtPalletNumber.Location = New System.Drawing.Point(64, 192)
        Me.txtPalletNumber.Size = New System.Drawing.Size(168, 20)

        Me.TabControl1.Location = New Point(0, 0)
        Me.TabControl1.Size = New Size(322, 188)
        Me.pnlEnvelope.Visible = False
        Me.pnlValidation.Visible = False

    End Sub
#End Region

#Region " Set up Code for Events "
    ''' <summary>
    ''' Undoes OpenForm's scanner subscription and gives the timeout timer back to the caller; both
    ''' escape handlers and the Closing handler call it before hiding.
    ''' </summary>
    Public Sub closeForm()
        pvteUnSetupScanner()
        If BeginEnd.gobjSetting.UserTimeout = True Then
            mtmrUserTimeout.Enabled = True
        End If
    End Sub

    Private Sub pvteSetupScanner()
        If BeginEnd.gobjScanner1 IsNot Nothing Then
            AddHandler BeginEnd.gobjScanner1.OnScan, AddressOf pvteProcessScan
        End If
        If BeginEnd.gobjScanner2 IsNot Nothing Then
            AddHandler BeginEnd.gobjScanner2.OnScan, AddressOf pvteProcessScan
        End If

    End Sub

    Private Sub pvteUnSetupScanner()
        If BeginEnd.gobjScanner1 IsNot Nothing Then
            RemoveHandler BeginEnd.gobjScanner1.OnScan, AddressOf pvteProcessScan
        End If
        If BeginEnd.gobjScanner2 IsNot Nothing Then
            RemoveHandler BeginEnd.gobjScanner2.OnScan, AddressOf pvteProcessScan
        End If

    End Sub

    ''' <summary>
    ''' While the form is visible, the scan is stored in mszScan and Invoke runs pvteUpdateUi on the
    ''' form's UI thread; a scan arriving while hidden instead unsubscribes this handler, with any
    ''' error from that ignored.
    ''' </summary>
    Private Sub pvteProcessScan(ByVal szScan As String)
        If Me.Visible = True Then
            mszScan = szScan
            Me.Invoke(New System.EventHandler(AddressOf pvteUpdateUi))
        Else
            Try
                Call pvteUnSetupScanner()
            Catch ex As Exception

            End Try
        End If
    End Sub

#Region " Scan Processing "

    ''' <summary>
    ''' Routes a scan by length: 15 characters is an envelope, 22 or 30 are ignored, and any other
    ''' length is treated as a pallet number.
    ''' </summary>
    Private Sub pvteUpdateUi(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim szErrorMessage As String

        If mszScan.Length = 15 Then
            ' This is an Envelope
            Try
                ' Shows characters 8 to 13 of the 15-character scan (Mid is 1-based), while the
                ' lookup below receives the whole 15-character scan.
                Me.txtEnvelope.Text = Mid(mszScan, 8, 6)
            Catch ex As Exception
                Call cErrorHandler.ApplicationErrorHandler("LoadoutValidation", "pvteUpdateUi", ex.Message, True)
                Exit Sub
            End Try
            ' On failure focus goes back to the envelope box for a rescan; on success it moves to
            ' the pallet box for the first pallet.
            If pvteGetEnvelopeDetails(mszScan, szErrorMessage) = False Then
                Call cErrorHandler.ApplicationErrorHandler("LoadoutValidation", "pvteGetEnvelopeDetails", szErrorMessage, True)
                Me.txtEnvelope.SelectAll()
                Me.txtEnvelope.Focus()
                Exit Sub
            Else
                Me.txtPalletNumber.SelectAll()
                Me.txtPalletNumber.Focus()
            End If

        ElseIf mszScan.Length = 22 Or mszScan.Length = 30 Then
            'Ignore itf-14 or code39 barcodes
            Exit Sub
        Else
            ' this is a Pallet
            Me.txtPalletNumber.Text = mszScan
            ' A 20-character scan here has its first 12 characters dropped inside
            ' pvteProcessPallet before matching; other lengths are matched as scanned.
            pvteProcessPallet(PalletNumber, szErrorMessage)

        End If

        If BeginEnd.OnOpenFormCheck(20) = False Then
        End If
    End Sub

#Region " Properties "

    ''' <summary>
    ''' Properties below read and write the on-screen controls directly, so the labels and text
    ''' boxes are the only storage for the envelope header.
    ''' </summary>
    Private Property PalletTotal() As String
        Get
            Return Me.lblPalletTotal.Text
        End Get
        Set(ByVal Value As String)
            Me.lblPalletTotal.Text = Value
        End Set
    End Property

    Private Property LastPallet() As String
        Get
            Return Me.lblLastPallet.Text
        End Get
        Set(ByVal Value As String)
            ' A 20-character value keeps only its last 8 characters (index 12 to 19), the same
            ' trimming pvteProcessPallet uses before matching.
            If Value.Length = 20 Then
                Me.lblLastPallet.Text = Value.Substring(12)
            Else
                Me.lblLastPallet.Text = Value
            End If
        End Set
    End Property

    Private Property DestinationPort() As String
        Get
            Return Me.lblDestinationPort.Text
        End Get
        Set(ByVal Value As String)
            Me.lblDestinationPort.Text = Value
        End Set
    End Property

    Private Property Truck() As String
        Get
            Return Me.lblTruck.Text
        End Get
        Set(ByVal Value As String)
            Me.lblTruck.Text = Value
        End Set
    End Property

    Private Property ShipmentName() As String
        Get
            Return Me.lblShipmentName.Text
        End Get
        Set(ByVal Value As String)
            Me.lblShipmentName.Text = Value
        End Set
    End Property

    Private Property Envelope() As String
        Get
            Return Me.txtEnvelope.Text
        End Get
        Set(ByVal Value As String)
            Me.txtEnvelope.Text = Value
        End Set
    End Property

    Private Property DeliveryRequest() As String
        Get
            Return Me.lblDeliveryRequest.Text
        End Get
        Set(ByVal Value As String)
            Me.lblDeliveryRequest.Text = Value
        End Set
    End Property

    Private Property DespatchIsoDate() As String
        Get
            Return Me.lblDespatchIsoDate.Text
        End Get
        Set(ByVal Value As String)
            Me.lblDespatchIsoDate.Text = Value
        End Set
    End Property

    Private Property Shipment() As String
        Get
            Return Me.lblShipment.Text
        End Get
        Set(ByVal Value As String)
            Me.lblShipment.Text = Value
        End Set
    End Property

    Private Property PalletNumber() As String
        Get
            Return Me.txtPalletNumber.Text
        End Get
        Set(ByVal Value As String)
            Me.txtPalletNumber.Text = Value
        End Set
    End Property
#End Region

#End Region
#End Region

#Region " Form Controls "
#Region "Envelope"

    ''' <summary>
    ''' Enter with 1 to 6 characters runs a lookup; an empty or longer entry restores
    ''' mszEnvelopeNumber and moves to the pallet box; Escape releases the scanners and hides the
    ''' form.
    ''' </summary>
    Private Sub txtEnvelope_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtEnvelope.KeyPress
        Dim szErrorMessage As String

        If e.KeyChar = Chr(13) Then
            'Enter pressed, lets process the envelope scan/entry
            If Me.txtEnvelope.Text.Length > 0 And Me.txtEnvelope.Text.Length <= 6 Then

                If pvteGetEnvelopeDetails(Me.Envelope, szErrorMessage) = False Then
                    Call cErrorHandler.ApplicationErrorHandler("LoadoutValidation", "pvteGetEnvelopeDetails", szErrorMessage, True)
                End If
            Else
                Me.txtEnvelope.Text = mszEnvelopeNumber
                Me.txtPalletNumber.Focus()
                Me.txtPalletNumber.SelectAll()
            End If
        ElseIf e.KeyChar = Chr(27) Then
            'Escape Key is pressed
            closeForm()
            Me.Hide()
        End If
    End Sub

    ''' <summary>
    ''' Returns True only after GetEnvelope succeeds and the screen is filled; on a service failure
    ''' the header and grid are cleared, and on an exception the message is set and the function
    ''' ends without a Return, giving False.
    ''' </summary>
    Private Function pvteGetEnvelopeDetails(ByVal szEnvelope As String, ByRef szErrorMessage As String) As Boolean
        Dim dstEnvelope As DataSet
        Try
            Cursor.Current = Cursors.WaitCursor

            ' Shows the Envelope tab; its SelectedIndexChanged handler moves focus to txtEnvelope.
            Me.TabControl1.SelectedIndex = 0
            '1. Clear the trancode and scans from the screen
            Me.PalletNumber = ""

            ' 3. Get the envelope for the pallets
            If BeginEnd.gwebKiwi.GetEnvelope(BeginEnd.gszUserName, _
                                             BeginEnd.gszDatabaseConnection, _
                                             szEnvelope, _
                                             dstEnvelope, _
                                             True, _
                                             szErrorMessage) = False Then

                ' Passing Nothing clears all header labels and binds an empty table, so totals
                ' show 0 and no pallet from the previous envelope can still match.
                pvtePopulateEnvelope(Nothing)
                pvteUpdateTotals()
                Me.PalletTotal = 0

                Return False
            End If
            ' Taken from the text box before pvtePopulateEnvelope overwrites it, so after a
            ' 15-character scan it holds the six characters shown.
            mszEnvelopeNumber = Me.Envelope
            ' 4. Display what is in the envelope to date for validation
            Call pvtePopulateEnvelope(dstEnvelope)
            pvteUpdateTotals()

            Return True
        Catch ex As Exception
            szErrorMessage = "Loadouts.pcteGetEnvelopeDetails" & ex.Message
        Finally
            ' Runs on every exit path, including the early Return False, so the wait cursor never
            ' stays on.
            Cursor.Current = Cursors.Default
        End Try
    End Function

    ''' <summary>
    ''' Fills the header from row 0 of the "Envelope" table when present, otherwise blanks all
    ''' header fields, then always rebinds the grid from the same dataset.
    ''' </summary>
    Private Sub pvtePopulateEnvelope(ByRef dstEnvelope As DataSet)
        Dim szErrorMessage As String = String.Empty
        Dim hEnvelope As DataTable

        If dstEnvelope Is Nothing Then
            hEnvelope = Nothing
        ElseIf dstEnvelope.Tables.Contains("Envelope") Then
            hEnvelope = dstEnvelope.Tables.Item("Envelope")
        Else
            hEnvelope = Nothing
        End If

        ' Update the Envelope Details
        If hEnvelope IsNot Nothing Then
            With hEnvelope
                ' A non-empty Errors value is shown before loading, with each "$" turned into a
                ' line break, for example "A$B" shows as two lines.
                If Len(.Rows(0).Item("Errors")) > 0 Then
                    szErrorMessage = Replace(.Rows(0).Item("Errors"), "$", vbCrLf)
                    MsgBox(szErrorMessage, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "Unsent Transactions")
                End If

                Me.Envelope = .Rows(0).Item("Envelope")
                Me.DeliveryRequest = .Rows(0).Item("DelReq")
                Me.DespatchIsoDate = .Rows(0).Item("DespatchIsoDate")
                Me.Shipment = .Rows(0).Item("Shipment")
                Me.ShipmentName = .Rows(0).Item("ShipmentName")
                Me.DestinationPort = .Rows(0).Item("DestinationPort")
                Me.Truck = .Rows(0).Item("Truck")
            End With
        Else
            Me.Envelope = ""
            Me.DeliveryRequest = ""
            Me.DespatchIsoDate = ""
            Me.Shipment = ""
            Me.ShipmentName = ""
            Me.DestinationPort = ""
            Me.Truck = ""
            Me.LastPallet = ""

        End If

        'Start grid stuff here

        Call pvtePopulateGrid(dstEnvelope)

    End Sub

    ''' <summary>
    ''' Binds the "Pallets" table when present, otherwise a new empty table, and sets PalletTotal to
    ''' its row count.
    ''' </summary>
    Private Sub pvtePopulateGrid(ByRef dstEnvelope As DataSet)
        If dstEnvelope Is Nothing Then
            mtblPallets = New DataTable
        ElseIf dstEnvelope.Tables.Contains("Pallets") Then

            ' Add CHECKBOX Column(s)
            mtblPallets = dstEnvelope.Tables.Item("Pallets")
            Dim dcColumn As DataColumn
            ' Adds the Checked column marked by pvteProcessPallet and counted by pvteUpdateTotals;
            ' new rows default to "", so nothing starts as checked.
            dcColumn = New DataColumn("Checked", GetType(System.String))
            dcColumn.DefaultValue = ""
            mtblPallets.Columns.Add(dcColumn)

        Else
            mtblPallets = New DataTable
        End If

        ' The table style is built only once per form instance from the first table bound, so
        ' later envelopes reuse those column widths.
        If Me.grdPallets.TableStyles.Count < 1 Then
            Call pvteFormatOrderSummaryGrid(mtblPallets)
        End If

        Me.grdPallets.DataSource = mtblPallets
        Me.grdPallets.Refresh()
        Me.PalletTotal = mtblPallets.Rows.Count.ToString

    End Sub

    ''' <summary>
    ''' Builds one table style mapped by table name, so it applies only to a bound table with that
    ''' same name; column names are matched case-insensitively and any unlisted column gets width 0,
    ''' hiding it.
    ''' </summary>
    Private Sub pvteFormatOrderSummaryGrid(ByVal dt As DataTable)
        Dim dcColumn As DataColumn
        Dim tsPallet As New DataGridTableStyle()
        With tsPallet
            .MappingName = dt.TableName
        End With

        For Each dcColumn In dt.Columns
            Dim tcsCol As New DataGridTextBoxColumn()
            With tcsCol
                .MappingName = dcColumn.Caption
                .HeaderText = dcColumn.Caption
                Select Case LCase(.MappingName)
                    ' Widths scale with the grid; with the CV30 width of 188, pallet is 188/3+5 =
                    ' 67.67, stored as 68, row is 42.6 stored as 43, and position and level are
                    ' 32.6 stored as 33.
                    Case "pallet" : .Width = Me.grdPallets.Width / 3 + 5
                    Case "checked" : .Width = 25
                    Case "row" : .Width = Me.grdPallets.Width / 5 + 5
                    Case "position"
                        .HeaderText = "Pos"
                        .Width = Me.grdPallets.Width / 5 - 5
                    Case "level"
                        .HeaderText = "Hei"
                        .Width = Me.grdPallets.Width / 5 - 5
                    Case Else : .Width = 0
                End Select
            End With
            tsPallet.GridColumnStyles.Add(tcsCol)
        Next

        Me.grdPallets.TableStyles.Add(tsPallet)
    End Sub


#End Region
#Region "Pallet"

    ''' <summary>
    ''' Enter with a non-empty pallet number checks it against the envelope; Escape releases the
    ''' scanners and hides the form, as in the envelope box.
    ''' </summary>
    Private Sub txtPalletNumber_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPalletNumber.KeyPress
        Dim szErrorMessage As String

        If e.KeyChar = Chr(13) Then
            'Enter pressed, lets process the tranactor scan/entry
            If Me.PalletNumber.Length > 0 Then
                pvteProcessPallet(PalletNumber, szErrorMessage)
            End If
        ElseIf e.KeyChar = Chr(27) Then
            'Escape Key is pressed
            closeForm()
            Me.Hide()
        End If
    End Sub

    ''' <summary>
    ''' Shows the Validation tab, matches the pallet against the first column of mtblPallets, sets
    ''' mnResult, and starts Timer1 so the result light is later cleared.
    ''' </summary>
    Private Function pvteProcessPallet(ByVal szPalletNumber As String, ByRef szErrorMessage As String) As Boolean
        Try
            Me.TabControl1.SelectedIndex = 1
            Dim hPallets As DataRow()
            Dim szTempPalletNumber As String
            If szPalletNumber.Length = 20 Then
                szTempPalletNumber = szPalletNumber.Substring(12)
            Else
                szTempPalletNumber = szPalletNumber
            End If
            ' Single quotes are doubled for the DataTable filter, so a number such as AB'1 becomes
            ' the filter value 'AB''1'.
            hPallets = mtblPallets.Select(mtblPallets.Columns(0).ColumnName & "='" & Replace(szTempPalletNumber, "'", "''") & "'")
            Try
                ' A row flagged isnotok counts as not found; when there is no match or no such
                ' column, the exception is ignored and the outcome depends only on the match count
                ' below.
                If CBool(hPallets(0).Item("isnotok")) Then hPallets = Nothing
            Catch ex As Exception

            End Try
            If hPallets IsNot Nothing AndAlso hPallets.Length > 0 Then

                If mbSendPalletWhenLoadingOutByEnvelope = True And BeginEnd.gobjRFConnection.IsConnected() = True Then
                    If pvteSendPalletInformation(szPalletNumber, szErrorMessage) = False Then
                        Call cErrorHandler.ApplicationErrorHandler("LoadoutValidation", "pvteSendPalletInformation", szErrorMessage, True)
                        ' When sending fails, the pallet row is removed from the table, so the
                        ' loaded and difference totals each drop by one.
                        mtblPallets.Rows.Remove(hPallets(0))
                        Me.grdPallets.Refresh()
                    Else
                        ' The pallet exists in the table
                        hPallets(0).Item("Checked") = "Y"
                        mnResult = enumResult.kCorrect
                    End If
                Else
                    ' The pallet exists in the table
                    hPallets(0).Item("Checked") = "Y"
                    mnResult = enumResult.kCorrect
                End If

            Else
                ' Pallets not in the envelope, or flagged isnotok, show the error light and change
                ' no row.
                mnResult = enumResult.kError
            End If
            Me.picResult.Visible = True
            Me.picResult.Invalidate()
            Call pvteUpdateTotals()
            ' The first tick sets kClear, after which picResult_Paint hides the light and stops
            ' the timer.
            Me.Timer1.Enabled = True
        Catch ex As Exception
            Call cErrorHandler.ApplicationErrorHandler("LoadoutValidation", "pvteProcessPallet", ex.Message, True)
        End Try
    End Function


    ''' <summary>
    ''' Passes the pallet number as received, before the 20-character trimming applied for matching,
    ''' together with the currently shown envelope number.
    ''' </summary>
    Private Function pvteSendPalletInformation(ByVal szPalletNumber As String, ByRef szErrorMessage As String) As Boolean
        If BeginEnd.gwebKiwi.SendEnvelopePalletDetails(BeginEnd.gszUserName, _
                                                       BeginEnd.gszDatabaseConnection, _
                                                       Me.Envelope, _
                                                       szPalletNumber, _
                                                       szErrorMessage) = False Then
            Return False
        Else
            Return True
        End If
    End Function


    ''' <summary>
    ''' Loaded is the table's row count, Checked the rows with Checked='Y' and Difference their gap;
    ''' for example 12 rows with 5 checked show 12, 5 and 7.
    ''' </summary>
    Private Sub pvteUpdateTotals()
        If mtblPallets Is Nothing Or mtblPallets.Rows.Count = 0 Then
            Me.lblLoadedQty.Text = 0
            Me.lblCheckedQty.Text = 0
            Me.lblDifferenceQty.Text = 0
        Else
            Dim hChecked As DataRow()
            Dim nCheckCount As Integer
            hChecked = mtblPallets.Select("Checked='Y'")
            If Not hChecked Is Nothing Then
                nCheckCount = hChecked.GetUpperBound(0) + 1
            Else
                nCheckCount = 0
            End If

            Me.lblLoadedQty.Text = mtblPallets.Rows.Count.ToString()
            Me.lblCheckedQty.Text = nCheckCount.ToString
            Me.lblDifferenceQty.Text = (mtblPallets.Rows.Count - nCheckCount).ToString

        End If
    End Sub


#End Region
#Region " Form Control Events "
    ''' <summary>
    ''' Visible is forced on first so a repaint after a new result reappears; kClear then hides the
    ''' box and stops Timer1, ending the cycle started in pvteProcessPallet.
    ''' </summary>
    Private Sub picResult_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles picResult.Paint
        Me.picResult.Visible = True
        Select Case mnResult
            Case enumResult.kClear
                Me.picResult.Visible = False
                Me.Timer1.Enabled = False
            Case enumResult.kError
                BeginEnd.DrawTrafficLight(e.Graphics, False)
            Case enumResult.kCorrect
                BeginEnd.DrawTrafficLight(e.Graphics, True)
        End Select
    End Sub

    ''' <summary>
    ''' Closing is cancelled and the form hidden, so the instance and its state survive for the next
    ''' OpenForm; closeForm still releases the scanners.
    ''' </summary>
    Private Sub LoadoutValidation_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        closeForm()
        e.Cancel = True
        Me.Hide()
    End Sub
#End Region
    Private Sub txtPalletNumber_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPalletNumber.TextChanged
        ' For cv30 send automatic if 20 chars
        Dim szErrorMessage As String
        If BeginEnd.gobjSetting.IsCV30 And BeginEnd.gobjSetting.IsRFID Then
            If Me.txtPalletNumber.Text.Length = 20 Then
                ' DoEvents lets pending messages, such as the result light's repaint, run before
                ' the text is reselected for the next pallet.
                pvteProcessPallet(PalletNumber, szErrorMessage)
                Application.DoEvents()
                Me.txtPalletNumber.SelectAll()
                Me.txtPalletNumber.Focus()
            End If
        End If
    End Sub

    Private Sub txtEnvelope_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtEnvelope.TextChanged
        ' On a CV30 with RFID, 13 typed characters are looked up as an envelope at once, without
        ' Enter.
        Dim szErrorMessage As String
        If BeginEnd.gobjSetting.IsCV30 And BeginEnd.gobjSetting.IsRFID Then
            If Me.txtEnvelope.Text.Length = 13 Then
                If pvteGetEnvelopeDetails(Me.Envelope, szErrorMessage) = False Then
                    Call cErrorHandler.ApplicationErrorHandler("LoadoutValidation", "pvteGetEnvelopeDetails", szErrorMessage, True)
                Else
                    Me.txtPalletNumber.SelectAll()
                    Me.txtPalletNumber.Focus()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Keeps focus in the text box of the visible tab, so a tab switch by pvteGetEnvelopeDetails or
    ''' pvteProcessPallet also moves the cursor.
    ''' </summary>
    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
        If Me.TabControl1.SelectedIndex = 0 Then
            ' Make Focus textEnv
            Me.txtEnvelope.SelectAll()
            Me.txtEnvelope.Focus()
        Else
            Me.txtPalletNumber.SelectAll()
            Me.txtPalletNumber.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Sets kClear and forces a repaint; the paint handler then hides the light and disables this
    ''' timer.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        mnResult = enumResult.kClear
        Me.picResult.Invalidate()
    End Sub

    Private Sub vsb_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles vsb.ValueChanged
        Me.grdPallets.Invalidate()
    End Sub

    Private Sub hsb_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles hsb.ValueChanged
        Me.grdPallets.Invalidate()
    End Sub

    ''' <summary>
    ''' Draws a double red outline across each row whose seventh grid column reads as True; values
    ''' that cannot be read or converted count as False.
    ''' </summary>
    Private Sub grd_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles grdPallets.Paint
        If mbFormIsLoading Then
            Exit Sub
        End If
        Dim szFree As String = ""
        Dim bFree As Boolean = False
        Dim boxRect As Rectangle
        Dim sBrush As SolidBrush

        sBrush = New SolidBrush(Color.LightYellow)

        ' Exit if no rows
        If CType(grdPallets.DataSource, DataTable) Is Nothing Then
            sBrush.Dispose()
            Exit Sub
        End If

        For nRow As Integer = 0 To CType(grdPallets.DataSource, DataTable).Rows.Count - 1

            bFree = False
            Try
                bFree = CBool(grdPallets.Item(nRow, 6))
            Catch ex As Exception

            End Try


            If bFree = True Then
                boxRect = grdPallets.GetCellBounds(nRow, 0)
                boxRect.X = 20
                ' The box starts at x=20 and spans the grid width less 33, so a 188-wide grid
                ' gives a 155-wide box before shrinking.
                boxRect.Width = Me.grdPallets.Width - 33

                If boxRect.Y <= 10 Then
                    ' Row is under the header, skip it
                Else
                    Using pRed As New Pen(Color.Red)
                        ' The outer box is shrunk by 1 so its right and bottom edges fall inside
                        ' the cell; the inner box is 2 smaller and offset by 1, giving a two-pixel
                        ' border (cell height 16 gives 15 then 13).
                        boxRect.Height = boxRect.Height - 1
                        boxRect.Width = boxRect.Width - 1
                        e.Graphics.DrawRectangle(pRed, boxRect)

                        boxRect.Height = boxRect.Height - 2
                        boxRect.Width = boxRect.Width - 2
                        boxRect.X += 1
                        boxRect.Y += 1
                        e.Graphics.DrawRectangle(pRed, boxRect)
                    End Using

                End If

            End If

        Next
        sBrush.Dispose()
    End Sub
#End Region
End Class

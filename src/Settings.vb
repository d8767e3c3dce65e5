' Edits the location-scanning settings record kept in permanent memory. It also shows a local row
' table and, when enabled, a list of two-character location prefixes. OpenForm fills the list
' combos and loads a cLocationSettings record into the controls through private properties that
' each wrap one control. It then stops the caller's user-timeout timer and shows the form, first
' rearranging the tabs into side-by-side panels when the panel layout is on. Saving runs
' pvteFormIsValid, copies the properties into a fresh cLocationSettings and writes it; on the
' prefix tab it instead writes the grid rows to a text file. Every exit goes through closeForm and
' then hides the form rather than closing it, so later OpenForm calls reuse the same instance, and
' because the mode combos rebuild their Save On combos through SelectedIndexChanged, each mode
' must be set before its Save On value.
Option Explicit On 

Imports System.IO


Public Class Settings

#Region "Form Code"

    ''' <summary>
    ''' Timer handed in by OpenForm. OpenForm disables it while the form is up, and closeForm turns
    ''' it back on only when gobjSetting.UserTimeout is set.
    ''' </summary>
    Private mtmrUserTimeout As System.Windows.Forms.Timer
    ''' <summary>
    ''' Empty menu assigned to the form in the tab layout. The panel layout built by
    ''' VC5090LocationSettings leaves Menu unset.
    ''' </summary>
    Private myMainMenu As System.Windows.Forms.MainMenu

    ''' <summary>
    ''' Set while pvteLoadLocationMode rebuilds the three mode combos. During that window
    ''' pvteLoadSaveOnBasedOnMode only clears the Save On combos instead of filling them from a
    ''' half-built list.
    ''' </summary>
    Private mbFormIsLoading As Boolean
    ''' <summary>
    ''' Limits the screen resize call to the first OpenForm on this instance, since the form is
    ''' hidden and reused rather than recreated.
    ''' </summary>
    Private mbHasBeenResized As Boolean = False

#End Region

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()


    End Sub

#End Region

    ''' <summary>
    ''' Loads the saved settings into the controls and shows the form. tmr is kept and stays stopped
    ''' until closeForm runs. If the prefix list cannot be loaded, the form goes through closeForm
    ''' and is never shown.
    ''' </summary>
    Public Sub OpenForm(ByRef tmr As System.Windows.Forms.Timer)
        Dim szErrorMessage As String
        Dim clocSetting As cLocationSettings


        OnOpenFormCheck(20)
        Cursor.Current = Cursors.Default

        ' The combos must be filled before the record is applied: each mode and Save On setter
        ' only selects an item that already exists, and a value with no matching item leaves the
        ' current selection as it is.
        pvteLoadListControls()
        ' pvtePopulateRowsGrid reports its own failures and does not stop the open.
        pvtePopulateRowsGrid(gcnn)

        If gobjSetting.IsCV31 Then
            If mbHasBeenResized = False Then
                RadSqlHelper.ResizeScreenForCV31(Me, True, 0, 0, False)
                mbHasBeenResized = True
            End If
        End If

        clocSetting = New cLocationSettings()

        ' A failed read is reported through ApplicationErrorHandler, but loading carries on with
        ' whatever values the cLocationSettings object holds.
        If clocSetting.OpenRecord(RadSqlHelper.GetPermanentMemoryPath(), szErrorMessage) = False Then
            ApplicationErrorHandler("Settings", "OpenForm", szErrorMessage, True)
        End If

        With clocSetting
            Me.PrefixStore = .PrefixStore
            Me.PrefixRoom = .PrefixRoom
            Me.PrefixRow = .PrefixRow
            Me.PrefixColumn = .PrefixColumn
            Me.PrefixHeight = .PrefixHeight
            Me.LengthStore = .LengthStore
            Me.LengthRoom = .LengthRoom
            Me.LengthRow = .LengthRow
            Me.LengthColumn = .LengthColumn
            Me.LengthHeight = .LengthHeight
            Me.LengthItem = .LengthItem
            Me.DefaultStore = .DefaultStore
            Me.DefaultRoom = .DefaultRoom
            Me.DefaultRow = .DefaultRow
            Me.DefaultColumn = .DefaultColumn
            Me.DefaultHeight = .DefaultHeight
            Me.RequiredStore = .RequiredStore
            Me.RequiredRoom = .RequiredRoom
            Me.RequiredRow = .RequiredRow
            Me.RequiredColumn = .RequiredColumn
            Me.RequiredHeight = .RequiredHeight
            Me.VisibleStore = .VisibleStore
            Me.VisibleRoom = .VisibleRoom
            Me.VisibleRow = .VisibleRow
            Me.VisibleColumn = .VisibleColumn
            Me.VisibleHeight = .VisibleHeight
            ' Order matters here. Assigning LocationMode fires cmbMode_SelectedIndexChanged, which
            ' rebuilds cmbSaveOn for that mode; only after that can the SaveOnField setter on the
            ' next line find its item.
            Me.LocationMode = .LocationMode
            Me.SaveOnField = .SaveOnField
            ' The custom pallet and bin pairs follow the same mode-then-Save On order, for the
            ' same reason.
            Me.CustomPalletMode = clocSetting.CustomPalletMode
            Me.CustomPalletSaveOn = clocSetting.CustomPalletSaveOn
            Me.CustomBinMode = clocSetting.CustomBinMode
            Me.CustomBinSaveOn = clocSetting.CustomBinSaveOn
            Me.UsingConfirmation = .UsingConfirmation
            Me.UseCheckDigit = .UseCheckDigit
            Me.CustomMode = .CustomMode
            ' In the panel layout, custom handling is forced on so that tab 3 gets the caption
            ' "Custom Settings" before VC5090LocationSettings moves controls by caption; a page
            ' with a blank caption matches no panel, and its controls would be dropped. Forcing it
            ' also disables cmbMode and cmbSaveOn in that layout.
            If gobjSetting.IsVC5090 = True Then
                checkCustomMode(True)
            Else
                checkCustomMode(Me.CustomMode)
            End If
            Me.CascadeLocationClearing = .CascadeLocationClearing
            Me.ClientSideValidation = .ClientSideValidation
            Me.SaveBarcode = .SaveBarcode
            Me.EnableLogging = .EnableLogging
            Me.DisableModeButton = .DisableModeButton
        End With

        ' The timer stays off while settings are edited; closeForm decides whether it restarts.
        mtmrUserTimeout = tmr

        mtmrUserTimeout.Enabled = False

        If gobjSetting.IsVC5090 Then
            VC5090LocationSettings()
        Else
            myMainMenu = New System.Windows.Forms.MainMenu()
            Me.Menu = myMainMenu
        End If

        Me.Text = "Loc Ver: " & gszLocationVersion

        Dim dtb As System.Data.DataTable
        Dim dsException As System.Exception


        ' When this setting is off, the tab page at index 4 is removed, and the empty Catch
        ' absorbs the error if no page is there. When it is on, the prefix list is read into a
        ' table named Data. The grid edits that table in place, and btnSave_Click later serializes
        ' it.
        If gobjSetting.IsGarnevik = False Then

            Try
                Me.TabControl1.TabPages.RemoveAt(4)
            Catch dsException

            End Try
        Else
            dtb = New DataTable("Data")

            ' A load failure goes through closeForm, which restores the timer and auto export, and
            ' returns before Show, so the form stays hidden.
            If RadSqlHelper.LoadLocationPrefixes(dtb, szErrorMessage) = False Then
                MsgBox(szErrorMessage)
                closeForm()
                Exit Sub
            Else
                Me.grdLocationPrefixes.DataSource = dtb
            End If
        End If

        ' The form always reopens on the first tab, whatever tab was selected when it was last
        ' hidden.
        Me.TabControl1.SelectedIndex = 0

        Me.Show()


    End Sub

    ''' <summary>
    ''' Flattens the tab control into four panels placed side by side. Controls are moved page by
    ''' page into the panel whose name matches the page caption; controls on a page with any other
    ''' caption are removed and not re-added. Any exception ends the rearrangement with a message
    ''' box and can leave it partly done.
    ''' </summary>
    Private Sub VC5090LocationSettings()
        Try
            Dim tpPage As TabPage
            Dim ctlControl As Control
            Dim szPageName As String

            For Each tpPage In Me.TabControl1.TabPages

                ' Always takes index 0, because removing a control shifts the rest down; the loop
                ' ends when the page is empty.
                Do While tpPage.Controls.Count > 0
                    ctlControl = tpPage.Controls(0)
                    tpPage.Controls.Remove(ctlControl)

                    szPageName = tpPage.Text

                    Select Case szPageName
                        Case "General"
                            pnlGeneral.Controls.Add(ctlControl)
                        Case "Location"
                            pnlLocation.Controls.Add(ctlControl)
                        Case "Rows"
                            pnlRows.Controls.Add(ctlControl)
                        Case "Custom Settings"
                            pnlCustomSettings.Controls.Add(ctlControl)
                    End Select

                Loop

            Next

            ' The tab control leaves the form, but the field still refers to it. Later code that
            ' reads TabControl1, such as SelectedIndex or TabPages(3), therefore keeps working on
            ' the detached control.
            Me.Controls.Remove(Me.TabControl1)

            ' pnlRows and pnlCustomSettings share the spot at (486, 4), and only one of them is
            ' visible at a time. The choice is made from chkCustomMode here and again in
            ' chkCustomMode_Click.
            pnlGeneral.Location = New Point(4, 4)
            pnlLocation.Location = New Point(244, 4)
            pnlRows.Location = New Point(486, 4)
            pnlCustomSettings.Location = New Point(486, 4)

            Select Case chkCustomMode.CheckState
                Case CheckState.Checked
                    pnlCustomSettings.Visible = True
                    pnlRows.Visible = False
                Case Else
                    pnlCustomSettings.Visible = False
                    pnlRows.Visible = True
            End Select
        Catch ex As Exception
            MsgBox("VC5090LocationSettings :" & ex.Message)
        End Try


    End Sub

    ''' <summary>
    ''' Checks the controls in a fixed order and stops at the first failure, putting its message in
    ''' szErrorMessage. Length boxes must be non-empty and numeric, and the Store, Room, Row and
    ''' Column prefixes must be exactly one character; the height prefix is not checked. After that,
    ''' each mode is checked against its Save On value.
    ''' </summary>
    Private Function pvteFormIsValid(ByRef szErrorMessage As String) As Boolean

        ' IsNumeric also accepts text such as "3.6" or "-2". The Length getters then convert it
        ' with CInt, so "3.6" is saved as 4.
        If Me.txtLengthStore.Text.Length = 0 Or Not IsNumeric(Me.txtLengthStore.Text) Then
            szErrorMessage = "Store Length is Required."
            Return False
        ElseIf Me.txtLengthRoom.Text.Length = 0 Or Not IsNumeric(Me.txtLengthRoom.Text) Then
            szErrorMessage = "Room Length is Required."
            Return False
        ElseIf Me.txtLengthRow.Text.Length = 0 Or Not IsNumeric(Me.txtLengthRow.Text) Then
            szErrorMessage = "Row Length is Required."
            Return False
        ElseIf Me.txtLengthColumn.Text.Length = 0 Or Not IsNumeric(Me.txtLengthColumn.Text) Then
            szErrorMessage = "Column Length is Required."
            Return False
        ElseIf Me.txtLengthHeight.Text.Length = 0 Or Not IsNumeric(Me.txtLengthHeight.Text) Then
            szErrorMessage = "Height Length is Required."
            Return False
        ElseIf Me.txtLengthItem.Text.Length = 0 Or Not IsNumeric(Me.txtLengthItem.Text) Then
            szErrorMessage = "Item Length is Required."
            Return False
        ElseIf Me.txtPrefixStore.Text.Length <> 1 Then
            szErrorMessage = "Store Prefix is Required."
            Return False
        ElseIf Me.txtPrefixRoom.Text.Length <> 1 Then
            szErrorMessage = "Room Prefix is Required."
            Return False
        ElseIf Me.txtPrefixRow.Text.Length <> 1 Then
            szErrorMessage = "Row Prefix is Required."
            Return False
        ElseIf Me.txtPrefixColumn.Text.Length <> 1 Then
            szErrorMessage = "Column Prefix is Required."
            Return False
        ElseIf Me.cmbMode.SelectedIndex <= -1 Then
            szErrorMessage = "A Location mode is required."
            Return False
        End If

        ' Each mode must agree with its Save On value. SCAN_MODE_LOCATION_PALLET needs Item or
        ' SaveBarcode, while the two PALLET_LOCATION modes reject Item. This normal pair is
        ' checked even when custom mode is on.
        Select Case Me.LocationMode
            Case cLocationSettings.eLocationMode.SCAN_MODE_LOCATION_PALLET
                If Me.SaveOnField <> cLocationSettings.eSaveOn.eTI_ITEM And Me.SaveOnField <> cLocationSettings.eSaveOn.eTI_SAVEBARCODE Then
                    szErrorMessage = "Save On must be Item or SaveBarcode if Location Mode is Location then Item."
                    Return False
                End If
            Case cLocationSettings.eLocationMode.SCAN_MODE_PALLET_LOCATION
                If SaveOnField = cLocationSettings.eSaveOn.eTI_ITEM Then
                    szErrorMessage = "Save On must be a Location field if the Mode is Item Then Location."
                    Return False
                End If
            Case cLocationSettings.eLocationMode.SCAN_MODE_PALLET_LOCATION_POSTION
                If SaveOnField = cLocationSettings.eSaveOn.eTI_ITEM Then
                    szErrorMessage = "Save On must be a Location field if the Mode is Item Then Location."
                    Return False
                End If
        End Select

        ' In custom mode the same rules apply to the pallet pair and then to the bin pair.
        ' SCAN_MODE_NONE needs no particular Save On value.
        If Me.CustomMode() Then
            Select Case CustomPalletMode
                Case cLocationSettings.eLocationMode.SCAN_MODE_LOCATION_PALLET
                    If Me.CustomPalletSaveOn <> cLocationSettings.eSaveOn.eTI_ITEM And Me.CustomPalletSaveOn <> cLocationSettings.eSaveOn.eTI_SAVEBARCODE Then
                        szErrorMessage = "Save On must be Item or SaveBarcode if Location Mode is Location then Item."
                        Return False
                    End If
                Case cLocationSettings.eLocationMode.SCAN_MODE_PALLET_LOCATION
                    If CustomPalletSaveOn = cLocationSettings.eSaveOn.eTI_ITEM Then
                        szErrorMessage = "Save On must be a Location field if the Mode is Item Then Location."
                        Return False
                    End If
                Case cLocationSettings.eLocationMode.SCAN_MODE_PALLET_LOCATION_POSTION
                    If CustomPalletSaveOn = cLocationSettings.eSaveOn.eTI_ITEM Then
                        szErrorMessage = "Save On must be a Location field if the Mode is Item Then Location then Position."
                        Return False
                    End If
                Case cLocationSettings.eLocationMode.SCAN_MODE_NONE
                    'ok

            End Select
            Select Case Me.CustomBinMode
                Case cLocationSettings.eLocationMode.SCAN_MODE_NONE

                Case cLocationSettings.eLocationMode.SCAN_MODE_LOCATION_PALLET
                    If Me.CustomBinSaveOn <> cLocationSettings.eSaveOn.eTI_ITEM And Me.CustomBinSaveOn <> cLocationSettings.eSaveOn.eTI_SAVEBARCODE Then
                        szErrorMessage = "Save On must be Item or SaveBarcode if Location Mode is Location then Item."
                        Return False
                    End If
                Case cLocationSettings.eLocationMode.SCAN_MODE_PALLET_LOCATION
                    If CustomBinSaveOn = cLocationSettings.eSaveOn.eTI_ITEM Then
                        szErrorMessage = "Save On must be a Location field if the Mode is Item Then Location."
                        Return False
                    End If
                Case cLocationSettings.eLocationMode.SCAN_MODE_PALLET_LOCATION_POSTION
                    If CustomBinSaveOn = cLocationSettings.eSaveOn.eTI_ITEM Then
                        szErrorMessage = "Save On must be a Location field if the Mode is Item Then Location then Position."
                        Return False
                    End If
            End Select
        End If

        Return True

    End Function

    ''' <summary>
    ''' Validates the form, then writes a new cLocationSettings built from the controls to the
    ''' permanent memory path. It returns False with szErrorMessage set when validation or the write
    ''' fails. When an exception is caught, the Function ends without Return, so the False comes
    ''' from Boolean's default.
    ''' </summary>
    Private Function SaveRecord(ByRef szErrorMessage As String) As Boolean

        Try

            If pvteFormIsValid(szErrorMessage) = False Then
                Return False
            End If

            ' The pair not in use is stored as NONE. The combos hold no NONE item, so the record
            ' below is given NONE directly for that pair.


            Dim cobjSetting As cLocationSettings
            cobjSetting = New cLocationSettings()

            With cobjSetting
                .PrefixStore = Me.PrefixStore
                .PrefixRoom = Me.PrefixRoom
                .PrefixRow = Me.PrefixRow
                .PrefixColumn = Me.PrefixColumn
                .PrefixHeight = Me.PrefixHeight
                .LengthStore = Me.LengthStore
                .LengthRoom = Me.LengthRoom
                .LengthRow = Me.LengthRow
                .LengthColumn = Me.LengthColumn
                .LengthHeight = Me.LengthHeight
                .LengthItem = Me.LengthItem
                .DefaultStore = Me.DefaultStore
                .DefaultRoom = Me.DefaultRoom
                .DefaultRow = Me.DefaultRow
                .DefaultColumn = Me.DefaultColumn
                .DefaultHeight = Me.DefaultHeight
                .RequiredStore = Me.RequiredStore
                .RequiredRoom = Me.RequiredRoom
                .RequiredRow = Me.RequiredRow
                .RequiredColumn = Me.RequiredColumn
                .RequiredHeight = Me.RequiredHeight
                .VisibleStore = Me.VisibleStore
                .VisibleRoom = Me.VisibleRoom
                .VisibleRow = Me.VisibleRow
                .VisibleColumn = Me.VisibleColumn
                .VisibleHeight = Me.VisibleHeight
                ' IIf evaluates both of its arguments every time and returns Object, so every
                ' getter here runs whatever the mode, and the result is cast back to the enum. For
                ' example, with CustomMode True, LocationMode is written as SCAN_MODE_NONE even if
                ' cmbMode shows a mode.
                .LocationMode = CType(IIf(Me.CustomMode, cLocationSettings.eLocationMode.SCAN_MODE_NONE, Me.LocationMode), cLocationSettings.eLocationMode)
                .SaveOnField = CType(IIf(Me.CustomMode, cLocationSettings.eSaveOn.eTI_NONE, Me.SaveOnField), cLocationSettings.eSaveOn)
                .UsingConfirmation = Me.UsingConfirmation
                .UseCheckDigit = Me.UseCheckDigit
                .CustomMode = Me.CustomMode
                .CascadeLocationClearing = Me.CascadeLocationClearing
                .CustomPalletMode = CType(IIf(Me.CustomMode, Me.CustomPalletMode(), cLocationSettings.eLocationMode.SCAN_MODE_NONE), cLocationSettings.eLocationMode)
                .CustomPalletSaveOn = CType(IIf(Me.CustomMode, Me.CustomPalletSaveOn(), cLocationSettings.eSaveOn.eTI_NONE), cLocationSettings.eSaveOn)
                .CustomBinMode = CType(IIf(Me.CustomMode, Me.CustomBinMode(), cLocationSettings.eLocationMode.SCAN_MODE_NONE), cLocationSettings.eLocationMode)
                .CustomBinSaveOn = CType(IIf(Me.CustomMode, Me.CustomBinSaveOn(), cLocationSettings.eSaveOn.eTI_NONE), cLocationSettings.eSaveOn)
                .SaveBarcode = Me.SaveBarcode
                .ClientSideValidation = Me.ClientSideValidation
                .EnableLogging = Me.EnableLogging
                .DisableModeButton = Me.DisableModeButton
                ' The settings object puts its own write error in szErrorMessage, which saveForm
                ' passes on to ApplicationErrorHandler.
                If .SaveRecord(RadSqlHelper.GetPermanentMemoryPath(), szErrorMessage) = False Then
                    Return False
                End If
            End With

            cobjSetting = Nothing

            Return True

        Catch ex As Exception
            szErrorMessage = "Settings.SaveRecord:" & ex.Message
        End Try


    End Function

    ''' <summary>
    ''' Must run before any record values are applied, since the combo setters search these items.
    ''' </summary>
    Private Sub pvteLoadListControls()

        pvteLoadClientValidation()
        pvteLoadLocationMode()

    End Sub

    Private Sub pvteLoadClientValidation()


        With Me.cmbClientValidation

            .Items.Clear()
            ' The item values 0 to 3 are what the ClientSideValidation getter casts to
            ' eClientSideValidation and what its setter matches against.
            .Items.Add(New cRadComboItem(0, "None"))
            .Items.Add(New cRadComboItem(1, "Room, Row Only"))
            .Items.Add(New cRadComboItem(2, "Room, Row, Col Only"))
            .Items.Add(New cRadComboItem(3, "Room, Row, Col, Height "))

        End With

        ' Starts on None so the getter has a selection even when no record value matches.
        Me.cmbClientValidation.SelectedIndex = 0

    End Sub

    ''' <summary>
    ''' Fills the three mode combos with the same three cRadComboItem objects, so each object is
    ''' shared by all three lists. After the flag is cleared, selecting index 0 moves each combo off
    ''' -1, which fires its SelectedIndexChanged handler and fills the matching Save On combo.
    ''' </summary>
    Private Sub pvteLoadLocationMode()

        mbFormIsLoading = True
        ' Clearing a combo that had a selection drops it to -1 and can fire its
        ' SelectedIndexChanged handler; the flag set above makes that handler only clear its Save
        ' On list.
        Me.cmbMode.Items.Clear()
        Me.cmbCustomPalletMode.Items.Clear()
        Me.cmbCustomBinMode.Items.Clear()

        Dim oitm As cRadComboItem

        oitm = New cRadComboItem(0, "Location Then Item")

        Me.cmbMode.Items.Add(oitm)
        Me.cmbCustomPalletMode.Items.Add(oitm)
        Me.cmbCustomBinMode.Items.Add(oitm)

        oitm = New cRadComboItem(1, "Item Then Location")

        Me.cmbMode.Items.Add(oitm)
        Me.cmbCustomPalletMode.Items.Add(oitm)
        Me.cmbCustomBinMode.Items.Add(oitm)

        oitm = New cRadComboItem(2, "Item Location Position")

        Me.cmbMode.Items.Add(oitm)
        Me.cmbCustomPalletMode.Items.Add(oitm)
        Me.cmbCustomBinMode.Items.Add(oitm)
        mbFormIsLoading = False

        Me.cmbMode.SelectedIndex = 0
        Me.cmbCustomPalletMode.SelectedIndex = 0
        Me.cmbCustomBinMode.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' With the tab at index 5 selected, only the prefix grid is saved, to a text file. On any
    ''' other tab the settings record is saved through saveForm. F1 goes straight to saveForm,
    ''' whatever tab is shown.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Dim szErrorMessage As String = String.Empty
        Dim szPrefixes As String = String.Empty


        Select Case Me.TabControl1.SelectedIndex

            Case 5
                'Save location Prefixes

                If CType(grdLocationPrefixes.DataSource, DataTable).Rows.Count > 0 Then
                    Dim drw As DataRow

                    ' Each row adds "code - description,"; for example, rows (AB, Aisle) and (CD,
                    ' Dock) build "AB - Aisle,CD - Dock,", and the Mid call below drops the final
                    ' comma. With no rows, nothing is written and the form stays open.
                    For Each drw In CType(grdLocationPrefixes.DataSource, DataTable).Rows
                        szPrefixes = CType(szPrefixes & drw.Item(0) & " - " & drw.Item(1) & ",", String)
                    Next

                    szPrefixes = Mid(szPrefixes, 1, Len(szPrefixes) - 1)

                    ' On success the form is closed and hidden; on failure the message is shown
                    ' and the form stays open for another try.
                    If Not SaveLocationPrefixes(szPrefixes, szErrorMessage) = True Then
                        MsgBox(szErrorMessage)
                    Else
                        closeForm()
                        Me.Hide()
                    End If
                End If

            Case Else
                saveForm()
        End Select


    End Sub

    ''' <summary>
    ''' Shared by the Save button and F1. On failure the error is reported and the form stays open.
    ''' On success closeForm restores the timer and auto export before the form is hidden.
    ''' </summary>
    Private Sub saveForm()

        Dim szErrorMessage As String

        If SaveRecord(szErrorMessage) = False Then
            ApplicationErrorHandler("Settings", "btnSave_Click", szErrorMessage, True)
        Else
            closeForm()
            Me.Hide()
        End If
    End Sub

    ''' <summary>
    ''' These private properties are thin views over the controls, giving OpenForm and SaveRecord
    ''' one name per stored field; a read always reflects the control's current state.
    ''' </summary>
    Private Property PrefixStore() As String
        Get
            Return Me.txtPrefixStore.Text

        End Get
        Set(ByVal Value As String)
            Me.txtPrefixStore.Text = Value
        End Set
    End Property

    Private Property PrefixRoom() As String
        Get
            Return Me.txtPrefixRoom.Text
        End Get
        Set(ByVal Value As String)
            Me.txtPrefixRoom.Text = Value
        End Set
    End Property

    Private Property PrefixRow() As String
        Get
            Return Me.txtPrefixRow.Text
        End Get
        Set(ByVal Value As String)
            Me.txtPrefixRow.Text = Value
        End Set
    End Property

    Private Property PrefixColumn() As String
        Get
            Return Me.txtPrefixColumn.Text
        End Get
        Set(ByVal Value As String)
            Me.txtPrefixColumn.Text = Value
        End Set
    End Property

    Private Property PrefixHeight() As String
        Get
            Return Me.txtPrefixHeight.Text
        End Get
        Set(ByVal Value As String)
            Me.txtPrefixHeight.Text = Value
        End Set
    End Property

    Private Property DefaultStore() As String
        Get
            Return Me.txtDefaultStore.Text
        End Get
        Set(ByVal Value As String)
            Me.txtDefaultStore.Text = Value
        End Set
    End Property

    Private Property DefaultRoom() As String
        Get
            Return Me.txtDefaultRoom.Text
        End Get
        Set(ByVal Value As String)
            Me.txtDefaultRoom.Text = Value
        End Set
    End Property

    Private Property DefaultRow() As String
        Get
            Return Me.txtDefaultRow.Text
        End Get
        Set(ByVal Value As String)
            Me.txtDefaultRow.Text = Value
        End Set
    End Property

    Private Property DefaultColumn() As String
        Get
            Return Me.txtDefaultColumn.Text
        End Get
        Set(ByVal Value As String)
            Me.txtDefaultColumn.Text = Value
        End Set
    End Property

    Private Property DefaultHeight() As String
        Get
            Return Me.txtDefaultHeight.Text
        End Get
        Set(ByVal Value As String)
            Me.txtDefaultHeight.Text = Value
        End Set
    End Property


    Private Property RequiredStore() As Boolean
        Get
            Return Me.chkRequiredStore.Checked
        End Get
        Set(ByVal Value As Boolean)
            Me.chkRequiredStore.Checked = Value
        End Set
    End Property

    Private Property RequiredRoom() As Boolean
        Get
            Return Me.chkRequiredRoom.Checked
        End Get
        Set(ByVal Value As Boolean)
            Me.chkRequiredRoom.Checked = Value
        End Set
    End Property

    Private Property RequiredRow() As Boolean
        Get
            Return Me.chkRequiredRow.Checked
        End Get
        Set(ByVal Value As Boolean)
            Me.chkRequiredRow.Checked = Value
        End Set
    End Property

    Private Property RequiredColumn() As Boolean
        Get
            Return Me.chkRequiredColumn.Checked
        End Get
        Set(ByVal Value As Boolean)
            Me.chkRequiredColumn.Checked = Value
        End Set
    End Property

    Private Property RequiredHeight() As Boolean
        Get
            Return Me.chkRequiredHeight.Checked
        End Get
        Set(ByVal Value As Boolean)
            Me.chkRequiredHeight.Checked = Value
        End Set
    End Property


    Private Property VisibleStore() As Boolean
        Get
            Return Me.chkVisibleStore.Checked
        End Get
        Set(ByVal Value As Boolean)
            Me.chkVisibleStore.Checked = Value
        End Set
    End Property

    Private Property VisibleRoom() As Boolean
        Get
            Return Me.chkVisibleRoom.Checked
        End Get
        Set(ByVal Value As Boolean)
            Me.chkVisibleRoom.Checked = Value
        End Set
    End Property

    Private Property VisibleRow() As Boolean
        Get
            Return Me.chkVisibleRow.Checked
        End Get
        Set(ByVal Value As Boolean)
            Me.chkVisibleRow.Checked = Value
        End Set
    End Property

    Private Property VisibleColumn() As Boolean
        Get
            Return Me.chkVisibleColumn.Checked
        End Get
        Set(ByVal Value As Boolean)
            Me.chkVisibleColumn.Checked = Value
        End Set
    End Property

    Private Property VisibleHeight() As Boolean
        Get
            Return Me.chkVisibleHeight.Checked
        End Get
        Set(ByVal Value As Boolean)
            Me.chkVisibleHeight.Checked = Value
        End Set
    End Property

    ''' <summary>
    ''' Empty or non-numeric text reads as 0 instead of throwing. Text too large for an Integer
    ''' still passes IsNumeric but makes CInt throw, and inside SaveRecord that exception lands in
    ''' its Catch.
    ''' </summary>
    Private Property LengthStore() As Integer
        Get
            If Me.txtLengthStore.Text.Length > 0 Then
                If IsNumeric(Me.txtLengthStore.Text) Then
                    Return CInt(Me.txtLengthStore.Text)
                Else
                    Return 0
                End If
            Else
                Return 0
            End If
        End Get
        Set(ByVal Value As Integer)
            Me.txtLengthStore.Text = Value.ToString
        End Set
    End Property

    ''' <summary>
    ''' Same rules as LengthStore: empty or non-numeric text gives 0, and fractional text is rounded
    ''' by CInt.
    ''' </summary>
    Private Property LengthRoom() As Integer
        Get
            If Me.txtLengthRoom.Text.Length > 0 Then
                If IsNumeric(Me.txtLengthRoom.Text) Then
                    Return CInt(Me.txtLengthRoom.Text)
                Else
                    Return 0
                End If
            Else
                Return 0
            End If
        End Get
        Set(ByVal Value As Integer)
            Me.txtLengthRoom.Text = Value.ToString
        End Set
    End Property

    Private Property LengthRow() As Integer
        Get
            If Me.txtLengthRow.Text.Length > 0 Then
                If IsNumeric(Me.txtLengthRow.Text) Then
                    Return CInt(Me.txtLengthRow.Text)
                Else
                    Return 0
                End If
            Else
                Return 0
            End If
        End Get
        Set(ByVal Value As Integer)
            Me.txtLengthRow.Text = Value.ToString
        End Set
    End Property

    Private Property LengthColumn() As Integer
        Get
            If Me.txtLengthColumn.Text.Length > 0 Then
                If IsNumeric(Me.txtLengthColumn.Text) Then
                    Return CInt(Me.txtLengthColumn.Text)
                Else
                    Return 0
                End If
            Else
                Return 0
            End If
        End Get
        Set(ByVal Value As Integer)
            Me.txtLengthColumn.Text = Value.ToString
        End Set
    End Property

    Private Property LengthHeight() As Integer
        Get
            If Me.txtLengthHeight.Text.Length > 0 Then
                If IsNumeric(Me.txtLengthHeight.Text) Then
                    Return CInt(Me.txtLengthHeight.Text)
                Else
                    Return 0
                End If
            Else
                Return 0
            End If
        End Get
        Set(ByVal Value As Integer)
            Me.txtLengthHeight.Text = Value.ToString
        End Set
    End Property

    ''' <summary>
    ''' Same rules as LengthStore. pvteFormIsValid rejects empty or non-numeric text before this
    ''' value is saved.
    ''' </summary>
    Private Property LengthItem() As Integer
        Get
            If Me.txtLengthItem.Text.Length > 0 Then
                If IsNumeric(Me.txtLengthItem.Text) Then
                    Return CInt(Me.txtLengthItem.Text)
                Else
                    Return 0
                End If
            Else
                Return 0
            End If
        End Get
        Set(ByVal Value As Integer)
            Me.txtLengthItem.Text = Value.ToString
        End Set
    End Property

    ''' <summary>
    ''' The getter returns the cRadComboItem value of the selected item. With no selection it
    ''' reaches End Get without Return and yields the enum's zero value. The setter selects the
    ''' first item whose value equals Value and leaves the selection unchanged when none matches.
    ''' </summary>
    Private Property LocationMode() As cLocationSettings.eLocationMode
        Get
            Dim objItem As cRadComboItem


            If Me.cmbMode.SelectedIndex > -1 Then

                objItem = CType(Me.cmbMode.Items(Me.cmbMode.SelectedIndex), cRadComboItem)

                Return CType(objItem.Value, cLocationSettings.eLocationMode)

            End If

        End Get
        Set(ByVal Value As cLocationSettings.eLocationMode)

            Dim lngIndex As Integer, Item As cRadComboItem

            For lngIndex = 0 To Me.cmbMode.Items.Count - 1
                Item = CType(Me.cmbMode.Items(lngIndex), cRadComboItem)
                If Item.Value = Value Then
                    Me.cmbMode.SelectedIndex = lngIndex
                    Exit For
                End If
            Next

        End Set
    End Property

    ''' <summary>
    ''' Same read and match rules as LocationMode, applied to cmbCustomPalletMode.
    ''' </summary>
    Private Property CustomPalletMode() As cLocationSettings.eLocationMode
        Get
            Dim objItem As cRadComboItem


            If Me.cmbCustomPalletMode.SelectedIndex > -1 Then

                objItem = CType(Me.cmbCustomPalletMode.Items(Me.cmbCustomPalletMode.SelectedIndex), cRadComboItem)

                Return CType(objItem.Value, cLocationSettings.eLocationMode)

            End If

        End Get
        Set(ByVal Value As cLocationSettings.eLocationMode)

            Dim lngIndex As Integer, Item As cRadComboItem

            For lngIndex = 0 To Me.cmbCustomPalletMode.Items.Count - 1
                Item = CType(Me.cmbCustomPalletMode.Items(lngIndex), cRadComboItem)
                If Item.Value = Value Then
                    Me.cmbCustomPalletMode.SelectedIndex = lngIndex
                    Exit For
                End If
            Next

        End Set
    End Property

    ''' <summary>
    ''' Same read and match rules as LocationMode, applied to cmbCustomBinMode.
    ''' </summary>
    Private Property CustomBinMode() As cLocationSettings.eLocationMode
        Get
            Dim objItem As cRadComboItem


            If Me.cmbCustomBinMode.SelectedIndex > -1 Then

                objItem = CType(Me.cmbCustomBinMode.Items(Me.cmbCustomBinMode.SelectedIndex), cRadComboItem)

                Return CType(objItem.Value, cLocationSettings.eLocationMode)

            End If

        End Get
        Set(ByVal Value As cLocationSettings.eLocationMode)

            Dim lngIndex As Integer, Item As cRadComboItem

            For lngIndex = 0 To Me.cmbCustomBinMode.Items.Count - 1
                Item = CType(Me.cmbCustomBinMode.Items(lngIndex), cRadComboItem)
                If Item.Value = Value Then
                    Me.cmbCustomBinMode.SelectedIndex = lngIndex
                    Exit For
                End If
            Next

        End Set
    End Property

    ''' <summary>
    ''' Same read and match rules as LocationMode, applied to the four client-validation items.
    ''' </summary>
    Private Property ClientSideValidation() As cLocationSettings.eClientSideValidation
        Get
            Dim objItem As cRadComboItem


            If Me.cmbClientValidation.SelectedIndex > -1 Then

                objItem = CType(Me.cmbClientValidation.Items(Me.cmbClientValidation.SelectedIndex), cRadComboItem)

                Return CType(objItem.Value, cLocationSettings.eClientSideValidation)

            End If

        End Get
        Set(ByVal Value As cLocationSettings.eClientSideValidation)

            Dim lngIndex As Integer, Item As cRadComboItem

            For lngIndex = 0 To Me.cmbClientValidation.Items.Count - 1
                Item = CType(Me.cmbClientValidation.Items(lngIndex), cRadComboItem)
                If Item.Value = Value Then
                    Me.cmbClientValidation.SelectedIndex = lngIndex
                    Exit For
                End If
            Next

        End Set
    End Property

    ''' <summary>
    ''' cmbSaveOn holds only the entries pvteLoadSaveOnBasedOnMode added for the current mode. This
    ''' setter can therefore only select a value offered for the mode already chosen; any other
    ''' value leaves the first entry selected.
    ''' </summary>
    Private Property SaveOnField() As cLocationSettings.eSaveOn
        Get
            Dim objItem As cRadComboItem


            If Me.cmbSaveOn.SelectedIndex > -1 Then

                objItem = CType(Me.cmbSaveOn.Items(Me.cmbSaveOn.SelectedIndex), cRadComboItem)

                Return CType(objItem.Value, cLocationSettings.eSaveOn)

            End If

        End Get
        Set(ByVal Value As cLocationSettings.eSaveOn)

            Dim lngIndex As Integer, Item As cRadComboItem

            For lngIndex = 0 To Me.cmbSaveOn.Items.Count - 1
                Item = CType(Me.cmbSaveOn.Items(lngIndex), cRadComboItem)
                If Item.Value = Value Then
                    Me.cmbSaveOn.SelectedIndex = lngIndex
                    Exit For
                End If
            Next

        End Set
    End Property

    ''' <summary>
    ''' Same rules as SaveOnField, applied to the pallet Save On combo, which is filled from
    ''' CustomPalletMode.
    ''' </summary>
    Private Property CustomPalletSaveOn() As cLocationSettings.eSaveOn
        Get
            Dim objItem As cRadComboItem


            If Me.cmbCustomPalletSaveOn.SelectedIndex > -1 Then

                objItem = CType(Me.cmbCustomPalletSaveOn.Items(Me.cmbCustomPalletSaveOn.SelectedIndex), cRadComboItem)

                Return CType(objItem.Value, cLocationSettings.eSaveOn)

            End If

        End Get
        Set(ByVal Value As cLocationSettings.eSaveOn)

            Dim lngIndex As Integer, Item As cRadComboItem

            For lngIndex = 0 To Me.cmbCustomPalletSaveOn.Items.Count - 1
                Item = CType(Me.cmbCustomPalletSaveOn.Items(lngIndex), cRadComboItem)
                If Item.Value = Value Then
                    Me.cmbCustomPalletSaveOn.SelectedIndex = lngIndex
                    Exit For
                End If
            Next

        End Set
    End Property

    ''' <summary>
    ''' Same rules as SaveOnField, applied to the bin Save On combo, which is filled from
    ''' CustomBinMode.
    ''' </summary>
    Private Property CustomBinSaveOn() As cLocationSettings.eSaveOn
        Get
            Dim objItem As cRadComboItem


            If Me.cmbCustomBinSaveOn.SelectedIndex > -1 Then

                objItem = CType(Me.cmbCustomBinSaveOn.Items(Me.cmbCustomBinSaveOn.SelectedIndex), cRadComboItem)

                Return CType(objItem.Value, cLocationSettings.eSaveOn)

            End If

        End Get
        Set(ByVal Value As cLocationSettings.eSaveOn)

            Dim lngIndex As Integer, Item As cRadComboItem

            For lngIndex = 0 To Me.cmbCustomBinSaveOn.Items.Count - 1
                Item = CType(Me.cmbCustomBinSaveOn.Items(lngIndex), cRadComboItem)
                If Item.Value = Value Then
                    Me.cmbCustomBinSaveOn.SelectedIndex = lngIndex
                    Exit For
                End If
            Next

        End Set
    End Property

    Private Property CascadeLocationClearing() As Boolean
        Get
            Return Me.chkCasadingLocationClearing.Checked
        End Get
        Set(ByVal Value As Boolean)
            Me.chkCasadingLocationClearing.Checked = Value
        End Set
    End Property

    ''' <summary>
    ''' Setting Checked from code does not raise the Click handler that reacts to this box, so
    ''' OpenForm calls checkCustomMode itself after assigning this property.
    ''' </summary>
    Private Property CustomMode() As Boolean
        Get
            Return Me.chkCustomMode.Checked
        End Get
        Set(ByVal Value As Boolean)
            Me.chkCustomMode.Checked = Value
        End Set
    End Property

    Private Property UseCheckDigit() As Boolean
        Get
            Return Me.chkUsingCheckDigit.Checked
        End Get
        Set(ByVal Value As Boolean)
            Me.chkUsingCheckDigit.Checked = Value
        End Set
    End Property

    Private Property UsingConfirmation() As Boolean
        Get
            Return Me.chkUsingConfirmation.Checked
        End Get
        Set(ByVal Value As Boolean)
            Me.chkUsingConfirmation.Checked = Value
        End Set
    End Property

    Private Property SaveBarcode() As String
        Get
            Return Me.txtSaveBarcode.Text
        End Get
        Set(ByVal Value As String)
            Me.txtSaveBarcode.Text = Value
        End Set
    End Property

    ''' <summary>
    ''' Reads CheckState and converts it to Boolean: Unchecked (0) gives False, while Checked (1)
    ''' and Indeterminate (2) give True.
    ''' </summary>
    Private Property EnableLogging() As Boolean
        Get
            Return Me.chkEnableLogging.CheckState
        End Get
        Set(ByVal Value As Boolean)
            Me.chkEnableLogging.Checked = Value
        End Set
    End Property

    ''' <summary>
    ''' Same CheckState-to-Boolean conversion as EnableLogging.
    ''' </summary>
    Private Property DisableModeButton() As Boolean
        Get
            Return Me.chkDisableModeButton.CheckState
        End Get
        Set(ByVal Value As Boolean)
            Me.chkDisableModeButton.Checked = Value
        End Set
    End Property

    ''' <summary>
    ''' Leaves without saving. Edits stay in the controls only until the next OpenForm reloads every
    ''' field from the record.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        closeForm()
        Me.Hide()
    End Sub

    Private Sub closeForm()

        ' Save, Cancel, Esc and Closing all come here. The timer restarts only when the user
        ' timeout setting is on. The form is hidden, not disposed, so OpenForm can run again on
        ' the same instance. MainMenu stopped the auto RF send before opening this form.
        If gobjSetting IsNot Nothing Then
            If gobjSetting.UserTimeout Then
                mtmrUserTimeout.Enabled = True
            End If
            ' SetupAutoRf is called on each pass while AutoExportLocations is set, independently
            ' of the timeout check above.
            If gobjSetting.AutoExportLocations Then SetupAutoRf()
        End If

    End Sub
    ''' <summary>
    ''' Esc behaves like Cancel and F1 like Save; because F1 goes through saveForm, the prefix-tab
    ''' branch of btnSave_Click is never used. Other keys are ignored. No result is ever assigned,
    ''' so the Integer returned is 0, and the caller discards it.
    ''' </summary>
    Private Function pvteKeyPreview(ByVal KeyCode As System.Windows.Forms.Keys) As Integer

        Select Case KeyCode
            Case Keys.Escape
                closeForm()
                Me.Hide()
            Case Keys.F1
                saveForm()
            Case Else
        End Select


    End Function
    Private Sub Settings_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown

        pvteKeyPreview(e.KeyCode)

    End Sub
    ''' <summary>
    ''' Cancels every close request and hides the form instead, keeping the instance and its
    ''' controls for the next OpenForm.
    ''' </summary>
    Private Sub Settings_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        closeForm()
        e.Cancel = True
        Me.Hide()


    End Sub

    ''' <summary>
    ''' Passes in the form's own progress bar. A failure goes to ApplicationErrorHandler; on success
    ''' the imported row count is shown.
    ''' </summary>
    Private Sub btnGetLocations_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGetLocations.Click
        Dim nNumberofRows As Integer
        Dim szErrorMessage As String

        If RetrieveLocations(nNumberofRows, prgImportProgress, szErrorMessage) = False Then
            ApplicationErrorHandler("Settings", "btnGetLocations_Click", szErrorMessage, True)
        Else
            MsgBox("Imported '" & nNumberofRows.ToString() & "' Rows.", MsgBoxStyle.Information, "Kiwi RF")
        End If

    End Sub

    ''' <summary>
    ''' Downloads location rows through the GetLocations web call, replaces the local rows with them
    ''' and refreshes the grid. The purge runs only after the download succeeds, so a failed
    ''' download keeps the existing rows. If the import then fails, this method returns False and
    ''' does not restore the purged rows itself. Exceptions are reported here, and the Function then
    ''' ends with its default False.
    ''' </summary>
    Public Function RetrieveLocations(ByRef nNumberofRows As Integer, ByRef prgProgress As ProgressBar, ByRef szErrorMessage As String) As Boolean

        Dim dst As DataSet

        Try
            Cursor.Current = Cursors.WaitCursor

            ' This resets the form's own bar, while the Maximum below is set on prgProgress;
            ' btnGetLocations_Click passes the same bar for both.
            Me.prgImportProgress.Value = 0

            dst = New DataSet

            If gwebKiwi.GetLocations(gszUserName, gszDatabaseConnection, dst, szErrorMessage) = False Then
                Return False
            Else

                'now Purge
                If Row.PurgeRows(gcnn, szErrorMessage) = False Then
                    Return False
                End If

                ' The count comes from the first table, and it sizes the progress bar before the
                ' import advances it.
                nNumberofRows = dst.Tables(0).Rows.Count

                prgProgress.Maximum = nNumberofRows

                If Row.ImportRowDataset(gcnn, dst, prgProgress, szErrorMessage) = False Then
                    Return False
                Else
                    'Now load rows to grid so user sees the data
                    Me.pvtePopulateRowsGrid(gcnn)
                End If

            End If

            Return True

        Catch Exception As Exception
            ApplicationErrorHandler("Settings", "RetrieveLocations", Exception.Message, True)
        Finally
            ' Restores the cursor on every exit, including the early Return False paths.
            Cursor.Current = Cursors.Default

        End Try

    End Function

    ''' <summary>
    ''' Reads all of tblRow into a new DataSet and binds its first table to grdRows. Errors are
    ''' reported under the name pvteOpenGrid. The Finally block disposes the adapter and command,
    ''' checking for Nothing because an early failure can leave either one unassigned; the filled
    ''' table stays bound.
    ''' </summary>
    Private Sub pvtePopulateRowsGrid(ByRef cnn As SqlServerCe.SqlCeConnection)
        Dim dad As SqlServerCe.SqlCeDataAdapter
        Dim cmd As SqlServerCe.SqlCeCommand

        Try

            Dim szSql As String


            szSql = "SELECT * FROM tblRow"

            cmd = cnn.CreateCommand
            cmd.CommandText = szSql
            dad = New SqlServerCe.SqlCeDataAdapter(cmd)

            Dim dst As New DataSet


            dad.Fill(dst)

            Me.grdRows.DataSource = dst.Tables(0)
            Me.grdRows.Refresh()

        Catch Exception As Exception
            ApplicationErrorHandler("Settings", "pvteOpenGrid", Exception.Message, True)

        Finally

            If dad IsNot Nothing Then
                dad.Dispose()
            End If

            dad = Nothing

            If cmd IsNot Nothing Then
                cmd.Dispose()
            End If
            cmd = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Runs on user clicks. In the panel layout it swaps pnlRows and pnlCustomSettings. Otherwise
    ''' it updates tab 3 through checkCustomMode and, when the box is checked, jumps to that tab and
    ''' disables every page not captioned "Custom Settings" until btnCustom_Click enables them
    ''' again. Unchecking only returns to the first tab.
    ''' </summary>
    Private Sub chkCustomMode_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkCustomMode.Click
        Dim ptbPage As TabPage

        If gobjSetting.IsVC5090 Then
            Select Case chkCustomMode.CheckState
                Case CheckState.Checked
                    pnlCustomSettings.Visible = True
                    pnlRows.Visible = False
                Case Else
                    pnlCustomSettings.Visible = False
                    pnlRows.Visible = True
            End Select
        Else
            checkCustomMode(Me.chkCustomMode.Checked)

            If Me.chkCustomMode.Checked Then

                ' The caption match below relies on checkCustomMode having just named tab 3
                ' "Custom Settings".
                Me.TabControl1.SelectedIndex = 3

                For Each ptbPage In Me.TabControl1.TabPages


                    Select Case ptbPage.Text
                        Case "Custom Settings"
                            ptbPage.Enabled = True
                        Case Else
                            ptbPage.Enabled = False
                    End Select

                Next
            Else
                Me.TabControl1.SelectedIndex = 0
            End If
        End If
    End Sub

    ''' <summary>
    ''' Switches between the single mode and Save On pair and the custom pairs on tab 3. Turning it
    ''' on disables cmbMode and cmbSaveOn and shows tab 3's controls; turning it off does the
    ''' reverse. The caption it sets is what chkCustomMode_Click, btnCustom_Click and
    ''' VC5090LocationSettings match on, so it must run before them.
    ''' </summary>
    Private Sub checkCustomMode(ByVal iscustommode As Boolean)
        Dim ctlControl As Control

        If iscustommode Then

            Me.cmbMode.Enabled = False
            Me.cmbSaveOn.Enabled = False

            For Each ctlControl In Me.TabControl1.TabPages(3).Controls

                ctlControl.Visible = True
            Next

            Me.TabControl1.TabPages(3).Text = "Custom Settings"

        Else
            Me.cmbMode.Enabled = True
            Me.cmbSaveOn.Enabled = True

            For Each ctlControl In Me.TabControl1.TabPages(3).Controls

                ctlControl.Visible = False
            Next

            Me.TabControl1.TabPages(3).Text = ""

        End If
    End Sub

    Private Sub cmbMode_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbMode.SelectedIndexChanged
        ' Every mode change rebuilds cmbSaveOn for the new mode and selects its first entry,
        ' discarding the previous Save On choice.
        Me.cmbSaveOn.Items.Clear()

        Me.pvteLoadSaveOnBasedOnMode(Me.LocationMode, Me.cmbSaveOn)

    End Sub

    Private Sub cmbCustomPalletMode_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbCustomPalletMode.SelectedIndexChanged
        cmbCustomPalletSaveOn.Items.Clear()

        Me.pvteLoadSaveOnBasedOnMode(Me.CustomPalletMode, Me.cmbCustomPalletSaveOn)
    End Sub

    Private Sub cmbCustomBinMode_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbCustomBinMode.SelectedIndexChanged
        Me.cmbCustomBinSaveOn.Items.Clear()

        Me.pvteLoadSaveOnBasedOnMode(Me.CustomBinMode, Me.cmbCustomBinSaveOn)
    End Sub

    ''' <summary>
    ''' Fills a Save On combo with the fields offered for the given mode. SCAN_MODE_LOCATION_PALLET
    ''' gets Item and SaveBarcode, SCAN_MODE_PALLET_LOCATION gets Store, Room and Row, and
    ''' SCAN_MODE_PALLET_LOCATION_POSTION gets Column and Height, each selecting its first entry.
    ''' Any other mode leaves the combo empty, so its getter returns the enum's zero value. The item
    ''' values 0 to 6 are what the getters cast to eSaveOn.
    ''' </summary>
    Private Sub pvteLoadSaveOnBasedOnMode(ByVal locationMode As cLocationSettings.eLocationMode, ByVal comboToRefresh As ComboBox)

        comboToRefresh.Items.Clear()

        ' During pvteLoadLocationMode the combo is only cleared. It is refilled when that method
        ' selects index 0 after clearing the flag.
        If mbFormIsLoading Then
            Return
        End If

        Select Case locationMode
            Case cLocationSettings.eLocationMode.SCAN_MODE_LOCATION_PALLET
                comboToRefresh.Items.Add(New cRadComboItem(5, "Item"))
                comboToRefresh.Items.Add(New cRadComboItem(6, "SaveBarcode"))
                comboToRefresh.SelectedIndex = 0
            Case cLocationSettings.eLocationMode.SCAN_MODE_PALLET_LOCATION
                comboToRefresh.Items.Add(New cRadComboItem(0, "Store"))
                comboToRefresh.Items.Add(New cRadComboItem(1, "Room"))
                comboToRefresh.Items.Add(New cRadComboItem(2, "Row"))
                comboToRefresh.SelectedIndex = 0
            Case cLocationSettings.eLocationMode.SCAN_MODE_PALLET_LOCATION_POSTION
                comboToRefresh.Items.Add(New cRadComboItem(3, "Column"))
                comboToRefresh.Items.Add(New cRadComboItem(4, "Height"))
                comboToRefresh.SelectedIndex = 0
        End Select

    End Sub

    ''' <summary>
    ''' Rejects "K", "A" and the empty string and accepts any other text. The message is built
    ''' before the check, so szErrorMessage is filled even when True is returned; callers show it
    ''' only on False. For example, "K" gives "K is a predefined prefix and cannot be used, please
    ''' select another."
    ''' </summary>
    Private Function ValidatePrefix(ByRef szPrefix As String, ByRef szErrorMessage As String) As Boolean


        szErrorMessage = szPrefix & " is a predefined prefix and cannot be used, please select another."

        Select Case szPrefix
            Case "K"
                Return False
            Case ""
                Return False
            Case "A"
                Return False
            Case Else
                Return True
        End Select


    End Function

    ''' <summary>
    ''' Warns after the box loses focus, but the text stays as typed and focus moves on, so a
    ''' rejected prefix remains in the control.
    ''' </summary>
    Private Sub txtPrefixStore_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPrefixStore.Validated
        Dim szErrorMessage As String

        szErrorMessage = ""

        If ValidatePrefix(Me.txtPrefixStore.Text, szErrorMessage) = False Then
            MsgBox(szErrorMessage)
        End If

    End Sub

    Private Sub txtPrefixRoom_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPrefixRoom.Validated
        Dim szErrorMessage As String

        szErrorMessage = ""

        If ValidatePrefix(Me.txtPrefixRoom.Text, szErrorMessage) = False Then
            MsgBox(szErrorMessage)
        End If

    End Sub

    Private Sub txtPrefixRow_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPrefixRow.Validated
        Dim szErrorMessage As String

        szErrorMessage = ""

        If ValidatePrefix(Me.txtPrefixRow.Text, szErrorMessage) = False Then
            MsgBox(szErrorMessage)
        End If


    End Sub

    Private Sub txtPrefixColumn_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPrefixColumn.Validated
        Dim szErrorMessage As String

        szErrorMessage = ""

        If ValidatePrefix(Me.txtPrefixColumn.Text, szErrorMessage) = False Then
            MsgBox(szErrorMessage)
        End If

    End Sub


    ''' <summary>
    ''' Bound to TextChanged rather than Validated, so it runs on every edit and also when OpenForm
    ''' assigns PrefixHeight. Clearing the box raises the message, because an empty prefix is
    ''' rejected.
    ''' </summary>
    Private Sub txtPrefixHeight_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPrefixHeight.TextChanged
        Dim szErrorMessage As String

        szErrorMessage = ""

        If ValidatePrefix(Me.txtPrefixHeight.Text, szErrorMessage) = False Then
            MsgBox(szErrorMessage)
        End If

    End Sub

    ''' <summary>
    ''' Loads batched location transactions from the local database into the grid. On failure the
    ''' grid keeps its earlier data.
    ''' </summary>
    Private Sub btnBatched_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBatched.Click
        Dim dtb As DataTable
        Dim szErrorMessage As String

        szErrorMessage = ""

        If cLocation.GetBatchedLocations(gcnn, dtb, szErrorMessage) = False Then
            MsgBox(szErrorMessage)
        Else
            datBatchedTransactions.DataSource = dtb
        End If

    End Sub


    ''' <summary>
    ''' Undoes the page lock set by chkCustomMode_Click: every page is enabled except the one
    ''' captioned "Custom Settings", and the first tab is selected.
    ''' </summary>
    Private Sub btnCustom_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCustom.Click
        Dim ptbPage As TabPage

        For Each ptbPage In Me.TabControl1.TabPages
            Select Case ptbPage.Text
                Case "Custom Settings"
                    ptbPage.Enabled = False
                Case Else
                    ptbPage.Enabled = True
            End Select
        Next

        Me.TabControl1.SelectedIndex = 0

    End Sub

    ''' <summary>
    ''' Writes szData as one line to LocationPrefixes.txt under permanent memory, replacing any
    ''' earlier file. Returns True after the write. If the write throws, szErrorMessage is set and
    ''' the Function ends with its default False.
    ''' </summary>
    Private Function SaveLocationPrefixes(ByVal szData As String, ByRef szErrorMessage As String) As Boolean

        Dim szStoragePath As String, iNfo As System.IO.FileInfo

        ' Fallback folder: if GetPermanentMemoryPath throws below, the file is written next to
        ' this assembly instead.
        szStoragePath = IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location)

        Dim szFileName As String

        szFileName = "\LocationPrefixes.txt"


        Try

            Try
                szStoragePath = RadSqlHelper.GetPermanentMemoryPath()

                ' The file name starts with a backslash, so a trailing one is cut here; for
                ' example, "X\" would otherwise give "X\\LocationPrefixes.txt".
                If szStoragePath.EndsWith("\") Then
                    szStoragePath = szStoragePath.Substring(0, szStoragePath.Length - 1)
                End If

                iNfo = New System.IO.FileInfo(szStoragePath & szFileName)
                ' FileInfo.Delete does nothing when the file is absent, so a first save passes
                ' through here without error.
                iNfo.Delete()
            Catch ex As Exception
                SaveLocationPrefixes = False
            End Try

            Dim swrPrefixes As StreamWriter
            ' The second argument is the append flag. It reads the function's own return variable,
            ' which is False here whether or not the delete failed, so the file is opened for
            ' overwrite.
            swrPrefixes = New StreamWriter(szStoragePath & szFileName, SaveLocationPrefixes)

            swrPrefixes.WriteLine(szData)
            swrPrefixes.Flush()
            swrPrefixes.Close()

            Return True

        Catch e As Exception
            szErrorMessage = "SaveLocationPrefixes :" & e.Message
        End Try

    End Function

    ''' <summary>
    ''' Adds a code and description pair to the prefix table only; nothing reaches the file until
    ''' Save is pressed on the prefix tab. The code must be exactly two characters, the description
    ''' must not be empty, and the code must not already be in the Prefix column.
    ''' </summary>
    Private Sub btnLocationPrefixAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLocationPrefixAdd.Click
        Dim drw As DataRow
        Dim drwFound As DataRow
        Dim drws() As DataRow
        Dim lngIndex As Integer
        Dim szErrMessage As String = String.Empty
        Dim bolPrefixFound As Boolean = False

        'validate data is entered
        If txtLocationPrefixCode.Text.Length = 0 Then
            MsgBox("Please enter a 2 character Location Prefix Code.")
            Me.txtLocationPrefixCode.Focus()
            Me.txtLocationPrefixCode.SelectAll()
            Exit Sub
        ElseIf txtLocationPrefixCode.Text.Length <> 2 Then
            MsgBox("Please enter a 2 character Location Prefix Code.")
            Me.txtLocationPrefixCode.Focus()
            Me.txtLocationPrefixCode.SelectAll()
            Exit Sub
        ElseIf txtLocationPrefixDescription.Text.Length = 0 Then
            MsgBox("Please enter a Location Prefix Description.")
            Me.txtLocationPrefixDescription.Focus()
            Me.txtLocationPrefixDescription.SelectAll()
            Exit Sub
        End If


        'check if location prefix already exists
        drws = CType(Me.grdLocationPrefixes.DataSource, DataTable).Select("Prefix ='" & Me.txtLocationPrefixCode.Text.Replace("'", "''") & "'")
        ' The Select filter above doubles single quotes, so O' becomes Prefix ='O'''. Matching
        ' follows the table's CaseSensitive setting, which is False on a new DataTable, so ab and
        ' AB count as the same code. Any returned row sets the flag.
        For lngIndex = 0 To drws.Length - 1
            drwFound = drws(lngIndex)
            bolPrefixFound = True
        Next

        If bolPrefixFound Then
            MsgBox("That Location Prefix already exists.")
            Me.txtLocationPrefixCode.Focus()
            Me.txtLocationPrefixCode.SelectAll()
            Exit Sub
        End If


        drw = CType(Me.grdLocationPrefixes.DataSource, DataTable).NewRow
        ' Fills by column position, so column 0 must be the Prefix column searched above and
        ' column 1 the description.
        drw(0) = Me.txtLocationPrefixCode.Text
        drw(1) = Me.txtLocationPrefixDescription.Text
        CType(Me.grdLocationPrefixes.DataSource, DataTable).Rows.Add(drw)

        'clear fields
        Me.txtLocationPrefixCode.Text = String.Empty
        Me.txtLocationPrefixDescription.Text = String.Empty
        Me.txtLocationPrefixCode.Focus()
    End Sub


    Private Sub btnLocationPrefixRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLocationPrefixRemove.Click
        ' Removes the table row at the grid's current index, treating the grid order as the
        ' table's row order. Any error from the removal is ignored.
        If grdLocationPrefixes.CurrentRowIndex >= 0 Then
            Try
                CType(Me.grdLocationPrefixes.DataSource, DataTable).Rows.RemoveAt(grdLocationPrefixes.CurrentRowIndex)
            Catch Exception As Exception
                'ignore errors here...
            End Try

        End If
    End Sub

End Class

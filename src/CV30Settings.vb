' Edits the location-scanning settings. OpenForm fills the list controls, the rows grid and every
' field from a cLocationSettings record read from permanent memory, then shows the form with the
' caller's inactivity timer paused. Private properties tie each setting to one text box, check box
' or combo, so loading and saving are mirror-image copies through them. Choosing a mode rebuilds
' the matching SaveOn combo, guarded by mbFormIsLoading, so a mode must be set before its SaveOn
' value. Saving validates, writes one active mode set and exits through closeForm, which restarts
' the timer; a separate action reloads tblRow from the web service.
Imports KiwiPlusWebServiceKPP8
Imports System.Data.SqlServerCe
Imports Microsoft.WindowsCE.Forms

Public Class CV30Settings

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Caller's inactivity timer, kept only when UserTimeout is on, so closeForm can re-enable the
    ''' same timer that OpenForm paused.
    ''' </summary>
    Private mtmrUserTimeout As System.Windows.Forms.Timer
    ''' <summary>
    ''' True while pvteLoadLocationMode fills the mode combos; pvteLoadSaveOnBasedOnMode checks it
    ''' and only clears the SaveOn combo, so index changes raised during filling build no list.
    ''' </summary>
    Private mbFormIsLoading As Boolean

    ''' <summary>
    ''' Steps run in order: list controls first so the combo setters below can find their items,
    ''' then the grid, then the saved record. If the record cannot be read, the error is reported
    ''' and the method returns before the timer is paused or the form is shown.
    ''' </summary>
    Public Sub OpenForm(ByRef tmr As System.Windows.Forms.Timer)
        If BeginEnd.OnOpenFormCheck(20) = False Then
        End If

        '1. Load all combo boxes
        pvteLoadListControls()

        ' Binds all of tblRow through the shared connection gcnn; a failure is reported inside and
        ' loading carries on.
        pvtePopulateRowsGrid(gcnn)

        '2. Load Form 
        Dim objSettings As New cLocationSettings
        Dim szErrorMessage As String
        ' szErrorMessage is filled by OpenRecord and passed unchanged to the error handler.
        If objSettings.OpenRecord(GetPermanentMemoryPath(), szErrorMessage) = False Then
            Call cErrorHandler.ApplicationErrorHandler("Settings", "OpenForm", szErrorMessage, True)
            Exit Sub
        Else
            ' Each setter writes into its control. Combo order matters: setting LocationMode fires
            ' cmbMode_SelectedIndexChanged, which rebuilds cmbSaveOn and selects its first entry,
            ' so SaveOnField has to be assigned after it; the custom pallet and bin pairs follow
            ' the same rule. A stored value with no matching combo item leaves the current
            ' selection as it was.
            With objSettings
                Me.PrefixStore = .PrefixStore
                Me.PrefixRoom = .PrefixRoom
                Me.PrefixRow = .PrefixRow
                Me.PrefixColumn = .PrefixColumn
                Me.PrefixHeight = .PrefixHeight
                ' Length setters show the Integer as text, e.g. 3 becomes "3".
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

                Me.LocationMode = .LocationMode
                Me.SaveOnField = .SaveOnField

                Me.CustomPalletMode = .CustomPalletMode
                Me.CustomPalletSaveOn = .CustomPalletSaveOn
                Me.CustomBinMode = .CustomBinMode
                Me.CustomBinSaveOn = .CustomBinSaveOn

                Me.UsingConfirmation = .UsingConfirmation
                Me.UseCheckDigit = .UseCheckDigit
                Me.CustomMode = .CustomMode
                ' Setting Checked from code does not raise chkCustomMode_Click, so the combo
                ' locking and the custom tab's control visibility are applied here directly.
                Me.checkCustomMode(Me.CustomMode)
                Me.CascadeLocationClearing = .CascadeLocationClearing

                Me.ClientSideValidation = .ClientSideValidation

                Me.SaveBarcode = objSettings.SaveBarcode

                Me.EnableLogging = .EnableLogging

                Me.DisableModeButton = .DisableModeButton
            End With

            ' The timer stays paused while the form is open; Save, Cancel, Escape and Closing all
            ' go through closeForm, which switches it back on.
            If gobjSetting.UserTimeout Then
                mtmrUserTimeout = tmr
                mtmrUserTimeout.Enabled = False
            End If

            Me.Text = "Locations Version: " & BeginEnd.gszLocationVersion

            If gobjSetting.IsCV31 Then ResizeScreenForCV31(Me, False, 322, 230, False)

            ' Show is non-modal, so OpenForm returns while the form stays open; saving and closing
            ' happen later in event handlers.
            Me.Show()
            Cursor.Current = Cursors.Default
        End If
    End Sub

    ''' <summary>
    ''' Checks the fields in a fixed order and stops at the first failure, leaving its message in
    ''' szErrorMessage; e.g. with an empty Store length and a two-character Room prefix, only "Store
    ''' Length is Required." is reported. Lengths must be non-empty and numeric, and a mode must be
    ''' selected before the SaveOn rules run.
    ''' </summary>
    Private Function pvteFormIsValid(ByRef szErrorMessage As String) As Boolean
        ' IsNumeric accepts text such as "2.5", which passes here and is later rounded by the
        ' Length getters.
        If txtLengthStore.Text.Length = 0 Or Not IsNumeric(txtLengthStore.Text) Then
            szErrorMessage = "Store Length is Required."
            pvteFormIsValid = False
        ElseIf txtLengthRoom.Text.Length = 0 Or Not IsNumeric(txtLengthRoom.Text) Then
            szErrorMessage = "Room Length is Required."
            pvteFormIsValid = False
        ElseIf txtLengthRow.Text.Length = 0 Or Not IsNumeric(txtLengthRow.Text) Then
            szErrorMessage = "Row Length is Required."
            pvteFormIsValid = False
        ElseIf txtLengthColumn.Text.Length = 0 Or Not IsNumeric(txtLengthColumn.Text) Then
            szErrorMessage = "Column Length is Required."
            pvteFormIsValid = False
        ElseIf txtLengthHeight.Text.Length = 0 Or Not IsNumeric(txtLengthHeight.Text) Then
            szErrorMessage = "Height Length is Required."
            pvteFormIsValid = False
        ElseIf txtLengthItem.Text.Length = 0 Or Not IsNumeric(txtLengthItem.Text) Then
            szErrorMessage = "Item Length is Required."
            pvteFormIsValid = False
        ElseIf txtPrefixStore.Text.Length <> 1 Then
            szErrorMessage = "Store Prefix is Required."
            pvteFormIsValid = False
        ElseIf txtPrefixRoom.Text.Length <> 1 Then
            szErrorMessage = "Room Prefix is Required."
            pvteFormIsValid = False
        ElseIf txtPrefixRow.Text.Length <> 1 Then
            szErrorMessage = "Row Prefix is Required."
            pvteFormIsValid = False
        ElseIf txtPrefixColumn.Text.Length <> 1 Then
            szErrorMessage = "Column Prefix is Required."
            pvteFormIsValid = False
        ElseIf Me.cmbMode.SelectedIndex <= -1 Then
            szErrorMessage = "A Location mode is required."
            pvteFormIsValid = False
        Else
            ' The main mode's SaveOn pair is checked even when custom mode is on, using the combos
            ' as shown. Location-then-pallet needs Item or SaveBarcode, and the two pallet-first
            ' modes reject Item. Any other mode value passes.
            Select Case Me.LocationMode
                Case cLocationSettings.eLocationMode.SCAN_MODE_LOCATION_PALLET
                    If Me.SaveOnField <> cLocationSettings.eSaveOn.eTI_ITEM And Me.SaveOnField <> cLocationSettings.eSaveOn.eTI_SAVEBARCODE Then
                        szErrorMessage = "SaveOn must be pallet if Location Mode is Location then Pallet."
                        Return False
                    End If
                Case cLocationSettings.eLocationMode.SCAN_MODE_PALLET_LOCATION
                    If Me.SaveOnField = cLocationSettings.eSaveOn.eTI_ITEM Then
                        szErrorMessage = "SaveOn must be a Location field if the Mode is Pallet Then Location."
                        Return False
                    End If
                Case cLocationSettings.eLocationMode.SCAN_MODE_PALLET_LOCATION_POSTION
                    If Me.SaveOnField = cLocationSettings.eSaveOn.eTI_ITEM Then
                        szErrorMessage = "SaveOn must be a Location field if the Mode is Pallet Then Location."
                        Return False
                    End If
            End Select

            ' Custom pallet and bin pairs get the same rules, only in custom mode; SCAN_MODE_NONE
            ' or any mode not listed passes without a SaveOn check.
            If Me.CustomMode = True Then
                Select Case CustomPalletMode
                    Case cLocationSettings.eLocationMode.SCAN_MODE_LOCATION_PALLET
                        If CustomPalletSaveOn <> cLocationSettings.eSaveOn.eTI_ITEM And CustomPalletSaveOn <> cLocationSettings.eSaveOn.eTI_SAVEBARCODE Then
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
                End Select

                Select Case CustomBinMode
                    Case cLocationSettings.eLocationMode.SCAN_MODE_NONE

                    Case cLocationSettings.eLocationMode.SCAN_MODE_LOCATION_PALLET
                        If CustomBinSaveOn <> cLocationSettings.eSaveOn.eTI_ITEM And CustomBinSaveOn <> cLocationSettings.eSaveOn.eTI_SAVEBARCODE Then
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

            pvteFormIsValid = True
        End If
    End Function


    ''' <summary>
    ''' Returns True only when validation and the write both succeed. A validation or write failure
    ''' returns False with its message; an exception is caught, its message prefixed with the method
    ''' name, and the function falls through with its default False.
    ''' </summary>
    Private Function SaveRecord(ByRef szErrorMessage As String) As Boolean
        Try
            ' Validation runs on the form as entered, before the inactive set is stored as NONE
            ' below.
            If pvteFormIsValid(szErrorMessage) = False Then : Return False : End If

            ' Only one set is saved as active. Custom mode stores NONE for the main mode and
            ' SaveOn. Otherwise the custom pallet and bin pairs are stored as NONE. The combos
            ' hold no NONE item, so the record below is given NONE directly for the inactive set.


            Dim objSettings As New cLocationSettings
            With objSettings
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


                ' IIf evaluates both arms and returns Object, hence the CType back to the enum
                ' type on each of these lines.
                .LocationMode = CType(IIf(Me.CustomMode, cLocationSettings.eLocationMode.SCAN_MODE_NONE, Me.LocationMode), cLocationSettings.eLocationMode)
                .SaveOnField = CType(IIf(Me.CustomMode, cLocationSettings.eSaveOn.eTI_NONE, Me.SaveOnField), cLocationSettings.eSaveOn)
                .UsingConfirmation = Me.UsingConfirmation
                .UseCheckDigit = Me.UseCheckDigit
                ' CustomMode itself is stored so the next OpenForm can restore it and call
                ' checkCustomMode.
                .CustomMode = Me.CustomMode
                .CascadeLocationClearing = Me.CascadeLocationClearing

                .CustomPalletMode = CType(IIf(Me.CustomMode, Me.CustomPalletMode, cLocationSettings.eLocationMode.SCAN_MODE_NONE), cLocationSettings.eLocationMode)
                .CustomPalletSaveOn = CType(IIf(Me.CustomMode, Me.CustomPalletSaveOn, cLocationSettings.eSaveOn.eTI_NONE), cLocationSettings.eSaveOn)
                .CustomBinMode = CType(IIf(Me.CustomMode, Me.CustomBinMode, cLocationSettings.eLocationMode.SCAN_MODE_NONE), cLocationSettings.eLocationMode)
                .CustomBinSaveOn = CType(IIf(Me.CustomMode, Me.CustomBinSaveOn, cLocationSettings.eSaveOn.eTI_NONE), cLocationSettings.eSaveOn)

                .SaveBarcode = Me.SaveBarcode

                .ClientSideValidation = Me.ClientSideValidation

                .EnableLogging = Me.EnableLogging

                .DisableModeButton = Me.DisableModeButton

                ' The record's SaveRecord fills szErrorMessage on failure, and that message is
                ' returned as is.
                If .SaveRecord(GetPermanentMemoryPath(), szErrorMessage) = False Then
                    Return False
                End If

            End With

            SaveRecord = True
        Catch ex As Exception
            szErrorMessage = "Settings.SaveRecord:" & ex.Message
        End Try
    End Function
    ''' <summary>
    ''' OpenForm calls this before reading the record so each combo setter can find a matching item.
    ''' </summary>
    Private Sub pvteLoadListControls()
        pvteLoadClientValidation()
        pvteLoadLocationMode()
    End Sub
    ''' <summary>
    ''' Item values 0 to 3 are what ClientSideValidation reads and matches; the labels are only
    ''' shown.
    ''' </summary>
    Private Sub pvteLoadClientValidation()
        With cmbClientValidation
            .Items.Clear()

            Dim item As New cRadComboItem(0, "None")
            .Items.Add(item)
            item = New cRadComboItem(1, "Room, Row Only")
            .Items.Add(item)
            item = New cRadComboItem(2, "Room, Row, Col Only")
            .Items.Add(item)
            item = New cRadComboItem(3, "Room, Row, Col Height ")
            .Items.Add(item)
        End With
    End Sub
    ''' <summary>
    ''' The same three cRadComboItem instances are added to all three mode combos. The flag is
    ''' raised while adding, so any index change during filling only empties a SaveOn combo; after
    ''' it is cleared, setting each SelectedIndex to 0 fires the change handlers and builds the
    ''' three SaveOn lists for the first mode.
    ''' </summary>
    Private Sub pvteLoadLocationMode()
        Me.mbFormIsLoading = True
        cmbMode.Items.Clear()
        cmbCustomPalletMode.Items.Clear()
        cmbCustomBinMode.Items.Clear()
        Dim item As New cRadComboItem(0, "Location Then Item")
        cmbMode.Items.Add(item)
        cmbCustomPalletMode.Items.Add(item)
        cmbCustomBinMode.Items.Add(item)

        item = New cRadComboItem(1, "Item Then Location")
        cmbMode.Items.Add(item)
        cmbCustomPalletMode.Items.Add(item)
        cmbCustomBinMode.Items.Add(item)

        item = New cRadComboItem(2, "Item Location Position")
        cmbMode.Items.Add(item)
        cmbCustomPalletMode.Items.Add(item)
        cmbCustomBinMode.Items.Add(item)
        Me.mbFormIsLoading = False

        Me.cmbMode.SelectedIndex = 0
        cmbCustomPalletMode.SelectedIndex = 0
        cmbCustomBinMode.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Same save path as the F1 key.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Call saveForm()
    End Sub
    ''' <summary>
    ''' On failure the error is reported and the form stays open with the user's entries. On success
    ''' closeForm restarts the timer and may start the auto export, then the form is hidden, not
    ''' disposed, so it can be shown again.
    ''' </summary>
    Private Sub saveForm()
        Dim szErrorMessage As String
        If Me.SaveRecord(szErrorMessage) = False Then
            cErrorHandler.ApplicationErrorHandler("Settings", "btnSave_Click", szErrorMessage, True)
            Return
        End If

        Me.closeForm()
        Me.Hide()
    End Sub

    ''' <summary>
    ''' Each Prefix and Default property is a direct pass-through to its text box with no trimming
    ''' or checks; the rules live in pvteFormIsValid.
    ''' </summary>
    Private Property PrefixStore() As String
        Get
            PrefixStore = txtPrefixStore.Text
        End Get
        Set(ByVal Value As String)
            txtPrefixStore.Text = Value
        End Set
    End Property

    Private Property PrefixRoom() As String
        Get
            PrefixRoom = txtPrefixRoom.Text
        End Get
        Set(ByVal Value As String)
            txtPrefixRoom.Text = Value
        End Set
    End Property

    Private Property PrefixRow() As String
        Get
            PrefixRow = txtPrefixRow.Text
        End Get
        Set(ByVal Value As String)
            txtPrefixRow.Text = Value
        End Set
    End Property

    Private Property PrefixColumn() As String
        Get
            PrefixColumn = txtPrefixColumn.Text
        End Get
        Set(ByVal Value As String)
            txtPrefixColumn.Text = Value
        End Set
    End Property
    Private Property PrefixHeight() As String
        Get
            PrefixHeight = txtPrefixHeight.Text
        End Get
        Set(ByVal Value As String)
            txtPrefixHeight.Text = Value
        End Set
    End Property

    Private Property DefaultStore() As String
        Get
            DefaultStore = txtDefaultStore.Text
        End Get
        Set(ByVal Value As String)
            txtDefaultStore.Text = Value
        End Set
    End Property

    Private Property DefaultRoom() As String
        Get
            DefaultRoom = txtDefaultRoom.Text
        End Get
        Set(ByVal Value As String)
            txtDefaultRoom.Text = Value
        End Set
    End Property

    Private Property DefaultRow() As String
        Get
            DefaultRow = txtDefaultRow.Text
        End Get
        Set(ByVal Value As String)
            txtDefaultRow.Text = Value
        End Set
    End Property

    Private Property DefaultColumn() As String
        Get
            DefaultColumn = txtDefaultColumn.Text
        End Get
        Set(ByVal Value As String)
            txtDefaultColumn.Text = Value
        End Set
    End Property
    Private Property DefaultHeight() As String
        Get
            DefaultHeight = txtDefaultHeight.Text
        End Get
        Set(ByVal Value As String)
            txtDefaultHeight.Text = Value
        End Set
    End Property
    ''' <summary>
    ''' Required and Visible flags are pass-throughs to their check boxes.
    ''' </summary>
    Private Property RequiredStore() As Boolean
        Get
            RequiredStore = chkRequiredStore.Checked
        End Get
        Set(ByVal Value As Boolean)
            chkRequiredStore.Checked = Value
        End Set
    End Property

    Private Property RequiredRoom() As Boolean
        Get
            RequiredRoom = chkRequiredRoom.Checked
        End Get
        Set(ByVal Value As Boolean)
            chkRequiredRoom.Checked = Value
        End Set
    End Property

    Private Property RequiredRow() As Boolean
        Get
            RequiredRow = chkRequiredRow.Checked
        End Get
        Set(ByVal Value As Boolean)
            chkRequiredRow.Checked = Value
        End Set
    End Property
    Private Property RequiredColumn() As Boolean
        Get
            RequiredColumn = chkRequiredColumn.Checked
        End Get
        Set(ByVal Value As Boolean)
            chkRequiredColumn.Checked = Value
        End Set
    End Property

    Private Property RequiredHeight() As Boolean
        Get
            RequiredHeight = chkRequiredHeight.Checked
        End Get
        Set(ByVal Value As Boolean)
            chkRequiredHeight.Checked = Value
        End Set
    End Property

    Private Property VisibleStore() As Boolean
        Get
            VisibleStore = chkVisibleStore.Checked
        End Get
        Set(ByVal Value As Boolean)
            chkVisibleStore.Checked = Value
        End Set
    End Property

    Private Property VisibleRoom() As Boolean
        Get
            VisibleRoom = chkVisibleRoom.Checked
        End Get
        Set(ByVal Value As Boolean)
            chkVisibleRoom.Checked = Value
        End Set
    End Property

    Private Property VisibleRow() As Boolean
        Get
            VisibleRow = chkVisibleRow.Checked
        End Get
        Set(ByVal Value As Boolean)
            chkVisibleRow.Checked = Value
        End Set
    End Property
    Private Property VisibleColumn() As Boolean
        Get
            VisibleColumn = chkVisibleColumn.Checked
        End Get
        Set(ByVal Value As Boolean)
            chkVisibleColumn.Checked = Value
        End Set
    End Property
    Private Property VisibleHeight() As Boolean
        Get
            VisibleHeight = chkVisibleHeight.Checked
        End Get
        Set(ByVal Value As Boolean)
            chkVisibleHeight.Checked = Value
        End Set
    End Property

    ''' <summary>
    ''' Empty or non-numeric text reads as 0. CInt rounds to the nearest integer with ties to even,
    ''' so "2.5" gives 2 and "3.5" gives 4. Numeric text beyond the Integer range makes CInt throw
    ''' OverflowException, which SaveRecord catches. The other Length properties follow the same
    ''' pattern.
    ''' </summary>
    Private Property LengthStore() As Integer
        Get
            If txtLengthStore.Text.Length > 0 Then
                If IsNumeric(txtLengthStore.Text) Then
                    LengthStore = CInt(txtLengthStore.Text)
                Else
                    LengthStore = 0
                End If
            Else
                LengthStore = 0
            End If
        End Get
        Set(ByVal Value As Integer)
            txtLengthStore.Text = Value.ToString
        End Set
    End Property

    Private Property LengthRoom() As Integer
        Get
            If txtLengthRoom.Text.Length > 0 Then
                If IsNumeric(txtLengthRoom.Text) Then
                    LengthRoom = CInt(txtLengthRoom.Text)
                Else
                    LengthRoom = 0
                End If
            Else
                LengthRoom = 0
            End If
        End Get
        Set(ByVal Value As Integer)
            txtLengthRoom.Text = Value.ToString
        End Set
    End Property

    Private Property LengthRow() As Integer
        Get
            If txtLengthRow.Text.Length > 0 Then
                If IsNumeric(txtLengthRow.Text) Then
                    LengthRow = CInt(txtLengthRow.Text)
                Else
                    LengthRow = 0
                End If
            Else
                LengthRow = 0
            End If
        End Get
        Set(ByVal Value As Integer)
            txtLengthRow.Text = Value.ToString
        End Set
    End Property
    Private Property LengthColumn() As Integer
        Get
            If txtLengthColumn.Text.Length > 0 Then
                If IsNumeric(txtLengthColumn.Text) Then
                    LengthColumn = CInt(txtLengthColumn.Text)
                Else
                    LengthColumn = 0
                End If
            Else
                LengthColumn = 0
            End If
        End Get
        Set(ByVal Value As Integer)
            txtLengthColumn.Text = Value.ToString
        End Set
    End Property
    Private Property LengthHeight() As Integer
        Get
            If txtLengthHeight.Text.Length > 0 Then
                If IsNumeric(txtLengthHeight.Text) Then
                    LengthHeight = CInt(txtLengthHeight.Text)
                Else
                    LengthHeight = 0
                End If
            Else
                LengthHeight = 0
            End If
        End Get
        Set(ByVal Value As Integer)
            txtLengthHeight.Text = Value.ToString
        End Set
    End Property

    Private Property LengthItem() As Integer
        Get
            If txtLengthItem.Text.Length > 0 Then
                If IsNumeric(txtLengthItem.Text) Then
                    LengthItem = CInt(txtLengthItem.Text)
                Else
                    LengthItem = 0
                End If
            Else
                LengthItem = 0
            End If
        End Get
        Set(ByVal Value As Integer)
            txtLengthItem.Text = Value.ToString
        End Set
    End Property

    ''' <summary>
    ''' Reads the Value of the selected cRadComboItem. With no selection the getter ends without a
    ''' Return, so the enum's default zero value comes back. The setter searches the items in order
    ''' and selects the first whose Value matches; if none matches, the selection is left unchanged.
    ''' </summary>
    Private Property LocationMode() As cLocationSettings.eLocationMode
        Get
            If cmbMode.SelectedIndex > -1 Then
                Dim item As cRadComboItem = cmbMode.Items(cmbMode.SelectedIndex)
                Return item.Value
            End If
        End Get
        Set(ByVal Value As cLocationSettings.eLocationMode)
            Dim i As Integer
            Dim item As cRadComboItem
            For i = 0 To cmbMode.Items.Count - 1
                item = cmbMode.Items(i)
                If item.Value = Value Then
                    cmbMode.SelectedIndex = i
                    Exit For
                End If
            Next
        End Set
    End Property
    ''' <summary>
    ''' Same lookup pattern as LocationMode, over the client validation items 0 to 3.
    ''' </summary>
    Private Property ClientSideValidation() As cLocationSettings.eClientSideValidation
        Get
            If cmbClientValidation.SelectedIndex > -1 Then
                Dim item As cRadComboItem = cmbClientValidation.Items(cmbClientValidation.SelectedIndex)
                Return item.Value
            End If
        End Get
        Set(ByVal Value As cLocationSettings.eClientSideValidation)
            Dim i As Integer
            Dim item As cRadComboItem
            For i = 0 To cmbClientValidation.Items.Count - 1
                item = cmbClientValidation.Items(i)
                If item.Value = Value Then
                    cmbClientValidation.SelectedIndex = i
                    Exit For
                End If
            Next
        End Set
    End Property

    ''' <summary>
    ''' Same lookup as LocationMode, but cmbSaveOn's items depend on the current mode, so a value
    ''' outside the list built for that mode is not selected.
    ''' </summary>
    Private Property SaveOnField() As cLocationSettings.eSaveOn
        Get
            If cmbSaveOn.SelectedIndex > -1 Then
                Dim item As cRadComboItem = cmbSaveOn.Items(cmbSaveOn.SelectedIndex)
                Return item.Value
            End If
        End Get
        Set(ByVal Value As cLocationSettings.eSaveOn)
            Dim i As Integer
            Dim item As cRadComboItem
            For i = 0 To cmbSaveOn.Items.Count - 1
                item = cmbSaveOn.Items(i)
                If item.Value = Value Then
                    cmbSaveOn.SelectedIndex = i
                    Exit For
                End If
            Next
        End Set
    End Property
    ''' <summary>
    ''' Same pattern for the custom pallet SaveOn combo, whose list is rebuilt whenever
    ''' CustomPalletMode changes.
    ''' </summary>
    Private Property CustomPalletSaveOn() As cLocationSettings.eSaveOn
        Get
            If cmbCustomPalletSaveOn.SelectedIndex > -1 Then
                Dim item As cRadComboItem = cmbCustomPalletSaveOn.Items(cmbCustomPalletSaveOn.SelectedIndex)
                Return item.Value
            End If
        End Get
        Set(ByVal Value As cLocationSettings.eSaveOn)
            Dim i As Integer
            Dim item As cRadComboItem
            For i = 0 To cmbCustomPalletSaveOn.Items.Count - 1
                item = cmbCustomPalletSaveOn.Items(i)
                If item.Value = Value Then
                    cmbCustomPalletSaveOn.SelectedIndex = i
                    Exit For
                End If
            Next
        End Set
    End Property
    ''' <summary>
    ''' Same pattern for the custom bin SaveOn combo, rebuilt whenever CustomBinMode changes.
    ''' </summary>
    Private Property CustomBinSaveOn() As cLocationSettings.eSaveOn
        Get
            If cmbCustomBinSaveOn.SelectedIndex > -1 Then
                Dim item As cRadComboItem = cmbCustomBinSaveOn.Items(cmbCustomBinSaveOn.SelectedIndex)
                Return item.Value
            End If
        End Get
        Set(ByVal Value As cLocationSettings.eSaveOn)
            Dim i As Integer
            Dim item As cRadComboItem
            For i = 0 To cmbCustomBinSaveOn.Items.Count - 1
                item = cmbCustomBinSaveOn.Items(i)
                If item.Value = Value Then
                    cmbCustomBinSaveOn.SelectedIndex = i
                    Exit For
                End If
            Next
        End Set
    End Property

    Private Property CascadeLocationClearing() As Boolean
        Get
            CascadeLocationClearing = chkCasadingLocationClearing.Checked
        End Get
        Set(ByVal Value As Boolean)
            chkCasadingLocationClearing.Checked = Value
        End Set
    End Property

    ''' <summary>
    ''' Setting this does not fire chkCustomMode_Click; OpenForm calls checkCustomMode itself.
    ''' </summary>
    Private Property CustomMode() As Boolean
        Get
            CustomMode = chkCustomMode.Checked
        End Get
        Set(ByVal Value As Boolean)
            chkCustomMode.Checked = Value
        End Set
    End Property
    Private Property UseCheckDigit() As Boolean
        Get
            UseCheckDigit = chkUsingCheckDigit.Checked
        End Get
        Set(ByVal Value As Boolean)
            chkUsingCheckDigit.Checked = Value
        End Set
    End Property
    Private Property UsingConfirmation() As Boolean
        Get
            UsingConfirmation = chkUsingConfirmation.Checked
        End Get
        Set(ByVal Value As Boolean)
            chkUsingConfirmation.Checked = Value
        End Set
    End Property

    Private Property SaveBarcode() As String
        Get
            SaveBarcode = txtSaveBarcode.Text
        End Get
        Set(ByVal Value As String)
            txtSaveBarcode.Text = Value
        End Set
    End Property

    ''' <summary>
    ''' CheckState converts to Boolean as non-zero, so both Checked and Indeterminate read as True
    ''' and only Unchecked reads as False.
    ''' </summary>
    Private Property EnableLogging() As Boolean
        Get
            EnableLogging = chkEnableLogging.CheckState
        End Get
        Set(ByVal Value As Boolean)
            chkEnableLogging.Checked = Value
        End Set
    End Property

    ''' <summary>
    ''' Same CheckState-to-Boolean conversion as EnableLogging.
    ''' </summary>
    Private Property DisableModeButton() As Boolean
        Get
            DisableModeButton = chkDisableModeButton.CheckState
        End Get
        Set(ByVal value As Boolean)
            chkDisableModeButton.Checked = value
        End Set
    End Property

    ''' <summary>
    ''' Discards edits: nothing is written, and the next OpenForm reloads the saved record over
    ''' them.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.closeForm()
        Me.Hide()
    End Sub
    ''' <summary>
    ''' Re-enables the timer paused in OpenForm under the same UserTimeout flag and, when automatic
    ''' export is configured, calls SetupAutoRf.
    ''' </summary>
    Private Sub closeForm()
        If gobjSetting.UserTimeout Then
            mtmrUserTimeout.Enabled = True
        End If
        If gobjSetting.AutoExportLocations Then SetupAutoRf()
    End Sub

    ''' <summary>
    ''' Escape acts like Cancel and F1 like Save; other keys are ignored.
    ''' </summary>
    Private Function pvteKeyPreview(ByVal KeyCode As System.Windows.Forms.Keys) As Integer
        Select Case KeyCode
            Case Keys.Escape
                Me.closeForm()
                Me.Hide()
            Case Keys.F1
                Me.saveForm()

        End Select
    End Function
    Private Sub Settings_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Call pvteKeyPreview(e.KeyCode)
    End Sub
    ''' <summary>
    ''' Closing the window restarts the timer without saving.
    ''' </summary>
    Private Sub Settings_Closing(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Call Me.closeForm()
    End Sub


    ''' <summary>
    ''' Reports the error, or shows how many rows were imported.
    ''' </summary>
    Private Sub btnGetLocations_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGetLocations.Click
        Dim nNumberOf As Integer
        Dim szErrorMessage As String
        If RetrieveLocations(nNumberOf, prgImportProgress, szErrorMessage) = False Then
            cErrorHandler.ApplicationErrorHandler("Settings", "btnGetLocations_Click", szErrorMessage, True)
        Else
            MsgBox("Imported '" & nNumberOf.ToString & "' Rows.", MsgBoxStyle.OKOnly + MsgBoxStyle.Information, "Kiwi RF")
        End If
    End Sub
    ''' <summary>
    ''' Replaces tblRow with the rows from the web service. The fetch comes first, so a failed fetch
    ''' leaves the local table untouched; after that the table is purged and the first DataTable
    ''' imported, so a later failure does not undo the purge. An exception is reported here, and the
    ''' function returns its default False.
    ''' </summary>
    Public Function RetrieveLocations(ByRef nNumberofRows As Integer, ByRef prgProgress As System.Windows.Forms.ProgressBar, ByRef szErrorMessage As String) As Boolean
        Try
            Dim Ds As DataSet
            Cursor.Current = Cursors.WaitCursor
            prgImportProgress.Value = 0

            Ds = New DataSet
            If gwebKiwi.GetLocations(gszUserName, gszDatabaseConnection, Ds, szErrorMessage) = False Then
                ' The service's own message is replaced by this fixed text.
                szErrorMessage = "Unable to retrieve locations from KiwiPlus."
                Return False
            End If

            'purge all the data
            If Row.PurgeRows(gcnn, szErrorMessage) = False Then : Return False : End If

            ' A DataSet with no tables throws here and ends in the Catch.
            nNumberofRows = Ds.Tables(0).Rows.Count
            ' The bar runs from 0 to the row count, e.g. 250 rows give a Maximum of 250; the bar
            ' is then passed to ImportRowDataset.
            prgProgress.Maximum = nNumberofRows

            If Row.ImportRowDataset(gcnn, Ds, prgProgress, szErrorMessage) = False Then : Return False : End If


            ' The grid is rebound to the new rows only when the import succeeded.
            pvtePopulateRowsGrid(gcnn)
            RetrieveLocations = True
        Catch ex As Exception
            cErrorHandler.ApplicationErrorHandler("Settings", "RetrieveLocations", ex.Message, True)
        Finally
            ' Restores the cursor on every path, including the early Return False ones.
            Cursor.Current = Cursors.Default
        End Try
    End Function

    ''' <summary>
    ''' Loads every column and row of tblRow into a new DataSet and binds its only table to grdRows,
    ''' replacing the previous binding. Errors are reported, not raised, so callers continue.
    ''' </summary>
    Private Sub pvtePopulateRowsGrid(ByRef cnn As SqlCeConnection)
        Dim adp As SqlCeDataAdapter
        Dim cmd As SqlCeCommand
        Try
            Dim strSql As String = "SELECT * FROM tblRow"
            cmd = cnn.CreateCommand
            cmd.CommandText = strSql
            adp = New SqlCeDataAdapter(cmd)

            Dim ds As New DataSet
            adp.Fill(ds)
            grdRows.DataSource = ds.Tables(0)
            grdRows.Refresh()

        Catch ex As Exception
            cErrorHandler.ApplicationErrorHandler("Settings", "pvteOpenGrid", ex.Message, True)
        Finally
            ' adp or cmd is still Nothing if the failure came before it was created, hence the
            ' checks before Dispose; the filled DataTable stays bound to the grid after both are
            ' disposed.
            If Not adp Is Nothing Then
                adp.Dispose()
            End If
            adp = Nothing


            If Not cmd Is Nothing Then
                cmd.Dispose()
            End If
            cmd = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Same lookup pattern as LocationMode; selecting an item fires
    ''' cmbCustomPalletMode_SelectedIndexChanged, which rebuilds the custom pallet SaveOn list.
    ''' </summary>
    Private Property CustomPalletMode() As cLocationSettings.eLocationMode
        Get
            If cmbCustomPalletMode.SelectedIndex > -1 Then
                Dim item As cRadComboItem = cmbCustomPalletMode.Items(cmbCustomPalletMode.SelectedIndex)
                Return item.Value
            End If
        End Get
        Set(ByVal Value As cLocationSettings.eLocationMode)
            Dim i As Integer
            Dim item As cRadComboItem
            For i = 0 To cmbCustomPalletMode.Items.Count - 1
                item = cmbCustomPalletMode.Items(i)
                If item.Value = Value Then
                    cmbCustomPalletMode.SelectedIndex = i
                    Exit For
                End If
            Next
        End Set
    End Property
    ''' <summary>
    ''' Same lookup pattern; selecting an item rebuilds the custom bin SaveOn list through
    ''' cmbCustomBinMode_SelectedIndexChanged.
    ''' </summary>
    Private Property CustomBinMode() As cLocationSettings.eLocationMode
        Get
            If cmbCustomBinMode.SelectedIndex > -1 Then
                Dim item As cRadComboItem = cmbCustomBinMode.Items(cmbCustomBinMode.SelectedIndex)
                Return item.Value
            End If
        End Get
        Set(ByVal Value As cLocationSettings.eLocationMode)
            Dim i As Integer
            Dim item As cRadComboItem
            For i = 0 To cmbCustomBinMode.Items.Count - 1
                item = cmbCustomBinMode.Items(i)
                If item.Value = Value Then
                    cmbCustomBinMode.SelectedIndex = i
                    Exit For
                End If
            Next
        End Set
    End Property

    ''' <summary>
    ''' Runs on user clicks, so the tab switch happens only when the user toggles the box: tab 3
    ''' holds the custom settings, and tab 0 is shown otherwise.
    ''' </summary>
    Private Sub chkCustomMode_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkCustomMode.Click
        Me.checkCustomMode(Me.chkCustomMode.Checked)
        If Me.chkCustomMode.Checked = True Then
            Me.TabControl1.SelectedIndex = 3
        Else
            Me.TabControl1.SelectedIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' Custom mode locks the main mode and SaveOn combos and shows every control on tab 3 with a
    ''' title. Otherwise it unlocks them and hides tab 3's controls and title, while the tab page
    ''' itself remains. Values in hidden controls are kept, but SaveRecord stores NONE for the
    ''' inactive set.
    ''' </summary>
    Private Sub checkCustomMode(ByVal iscustommode As Boolean)
        If iscustommode = True Then
            Me.cmbMode.Enabled = False
            Me.cmbSaveOn.Enabled = False
            For Each cntl As Control In Me.TabControl1.TabPages.Item(3).Controls
                cntl.Visible = True
            Next

            Me.TabControl1.TabPages.Item(3).Text = "Custom Settings"
        Else
            Me.cmbMode.Enabled = True
            Me.cmbSaveOn.Enabled = True

            For Each cntl As Control In Me.TabControl1.TabPages.Item(3).Controls
                cntl.Visible = False
            Next

            Me.TabControl1.TabPages.Item(3).Text = ""
        End If
    End Sub

    ''' <summary>
    ''' The list and its selection are rebuilt for the chosen mode, so an earlier SaveOn choice is
    ''' lost.
    ''' </summary>
    Private Sub cmbMode_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbMode.SelectedIndexChanged
        cmbSaveOn.Items.Clear()
        pvteLoadSaveOnBasedOnMode(Me.LocationMode, Me.cmbSaveOn)
    End Sub

    ''' <summary>
    ''' Same rebuild for the custom pallet SaveOn combo.
    ''' </summary>
    Private Sub cmbCustomPalletMode_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbCustomPalletMode.SelectedIndexChanged
        cmbCustomPalletSaveOn.Items.Clear()
        pvteLoadSaveOnBasedOnMode(Me.CustomPalletMode, Me.cmbCustomPalletSaveOn)
    End Sub

    Private Sub cmbCustomBinMode_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbCustomBinMode.SelectedIndexChanged
        cmbCustomBinSaveOn.Items.Clear()
        pvteLoadSaveOnBasedOnMode(Me.CustomBinMode, Me.cmbCustomBinSaveOn)
    End Sub

    ''' <summary>
    ''' Clears the target combo and, unless the mode combos are being filled, adds the SaveOn
    ''' choices listed for the mode and selects the first. Example: SCAN_MODE_PALLET_LOCATION gives
    ''' Store, Room, Row with values 0, 1, 2 and Store selected. Any mode not listed, such as
    ''' SCAN_MODE_NONE, leaves the combo empty, so its SaveOn getter returns the default zero value.
    ''' </summary>
    Private Sub pvteLoadSaveOnBasedOnMode(ByVal locationMode As cLocationSettings.eLocationMode, ByVal comboToRefresh As ComboBox)
        comboToRefresh.Items.Clear()
        If Me.mbFormIsLoading = True Then
            Exit Sub
        End If
        Select Case locationMode
            Case cLocationSettings.eLocationMode.SCAN_MODE_LOCATION_PALLET
                'If the mode is location then Pallet. The 1st saveon field must be an ITEM or Barcode
                Dim item As New cRadComboItem(5, "Item")
                comboToRefresh.Items.Add(item)
                item = New cRadComboItem(6, "SaveBarcode")
                comboToRefresh.Items.Add(item)

                comboToRefresh.SelectedIndex = 0
            Case cLocationSettings.eLocationMode.SCAN_MODE_PALLET_LOCATION
                Dim item As New cRadComboItem(0, "Store")
                comboToRefresh.Items.Add(item)
                item = New cRadComboItem(1, "Room")
                comboToRefresh.Items.Add(item)
                item = New cRadComboItem(2, "Row")
                comboToRefresh.Items.Add(item)
                comboToRefresh.SelectedIndex = 0
            ' The position mode offers only Column and Height, with values 3 and 4.
            Case cLocationSettings.eLocationMode.SCAN_MODE_PALLET_LOCATION_POSTION
                Dim item As New cRadComboItem(3, "Column")
                comboToRefresh.Items.Add(item)
                item = New cRadComboItem(4, "Height")
                comboToRefresh.Items.Add(item)

                comboToRefresh.SelectedIndex = 0
        End Select

    End Sub
End Class

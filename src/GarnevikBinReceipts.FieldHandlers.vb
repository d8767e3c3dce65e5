' Drives keyboard-only data entry on the bin receipt form. Handlers on each text box and checkbox
' move focus along a fixed field order on Enter, open a master data list on the Down key, and
' reject other keys. Rejection takes two steps: a KeyDown or KeyPress handler sets the shared
' mbClearTextBox flag, and the matching TextChanged handler empties the box once the character has
' landed. pvteLoadListbox and btnSelect_Click make a round trip through the tab at index 3.
' mobjSender remembers which box to return to, and MasterdataTableSelection decides which property
' receives the picked value. Selecting tab 0 sets up the scanner, and any other tab undoes it.
Option Strict On
Option Explicit On

Partial Public Class GarnevikBinReceipts
    Inherits System.Windows.Forms.Form

    'Private enum declarations
    Private Enum eMasterdataTables As Integer
        eBinLocations
        ePickCo
        eTruckCo
        eBinTypes
    End Enum
    'Form Level Declarations
    Public Enum eTruckDocketTab As Integer
        eTab1
        eTab2
        eTab3
        eTab4
    End Enum

    'Handles txtTab4BinLocation.KeyDown Permits list selection 
    Private Sub txtTab4BinLocation_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtTab4BinLocation.KeyDown
        ' Key events with KeyValue 134 are ignored before any other test. Every key handler in
        ' this class starts the same way.
        If e.KeyValue = 134 Then
            Exit Sub
        End If

        ' A KeyValue of 0 leaves the box and the flag untouched. Any other key that is neither
        ' Down nor Enter marks the next text change for clearing.
        If Not e.KeyValue = 0 Then
            If e.KeyCode = Keys.Down Or e.KeyCode = Keys.Enter Then
                If e.KeyCode = Keys.Down Then
                    ' mobjSender must be set before the list opens, because btnSelect_Click casts
                    ' it back to a TextBox to return focus.
                    mobjSender = sender
                    Call pvteLoadListbox("BinLocations")
                End If

                If e.KeyCode = Keys.Enter Then
                    txtTab4DatePickedDay.Focus()
                    txtTab4DatePickedDay.SelectAll()
                End If
            Else
                mbClearTextBox = True
            End If
        End If
    End Sub

    Private Sub txtTab4BinLocation_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTab4BinLocation.TextChanged
        ' The box is cleared only after the rejected character has been inserted, which is why the
        ' flag is checked here rather than in KeyDown.
        If mbClearTextBox Then
            MsgBox("Please either press the Down Arrow to make your selection or Enter to confirm selection.")
            ' The flag is reset before the Text assignment. Setting Text to an empty string raises
            ' TextChanged again, and with the flag still set the message would repeat.
            mbClearTextBox = False
            txtTab4BinLocation.Text = ""
            txtTab4BinLocation.Focus()
        End If
    End Sub

    ''' <summary>
    ''' The Tab2 to Tab4 day and month handlers only chain focus on Enter: day, then month, then
    ''' expected quantity. They do no date checking.
    ''' </summary>
    Private Sub txtTab2DatePickedDay_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtTab2DatePickedDay.KeyDown
        If e.KeyValue = 134 Then
            Exit Sub
        End If

        If e.KeyCode = Keys.Enter Then
            txtTab2DatePickedMonth.Focus()
            txtTab2DatePickedMonth.SelectAll()
        End If
    End Sub

    Private Sub txtTab3DatePickedDay_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtTab3DatePickedDay.KeyDown
        If e.KeyValue = 134 Then
            Exit Sub
        End If

        If e.KeyCode = Keys.Enter Then
            txtTab3DatePickedMonth.Focus()
            txtTab3DatePickedMonth.SelectAll()
        End If
    End Sub

    Private Sub txtTab4DatePickedDay_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtTab4DatePickedDay.KeyDown
        If e.KeyValue = 134 Then
            Exit Sub
        End If

        If e.KeyCode = Keys.Enter Then
            txtTab4DatePickedMonth.Focus()
            txtTab4DatePickedMonth.SelectAll()
        End If
    End Sub

    Private Sub txtTab2DatePickedMonth_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtTab2DatePickedMonth.KeyDown
        If e.KeyValue = 134 Then
            Exit Sub
        End If

        If e.KeyCode = Keys.Enter Then
            txtTab2ExpectedQuantity.Focus()
            txtTab2ExpectedQuantity.SelectAll()
        End If
    End Sub

    Private Sub txtTab3DatePickedMonth_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtTab3DatePickedMonth.KeyDown
        If e.KeyValue = 134 Then
            Exit Sub
        End If

        If e.KeyCode = Keys.Enter Then
            txtTab3ExpectedQuantity.Focus()
            txtTab3ExpectedQuantity.SelectAll()
        End If
    End Sub

    Private Sub txtTab4DatePickedMonth_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtTab4DatePickedMonth.KeyDown
        If e.KeyValue = 134 Then
            Exit Sub
        End If

        If e.KeyCode = Keys.Enter Then
            txtTab4ExpectedQuantity.Focus()
            txtTab4ExpectedQuantity.SelectAll()
        End If
    End Sub

    Private Sub txtExpectedQuantity_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtExpectedQuantity.KeyDown
        If e.KeyValue = 134 Then
            Exit Sub
        End If

        Select Case e.KeyValue
            ' KeyValue is tested against Keys.D0 to Keys.D9, so only the main-row digit keys and
            ' Enter are accepted here. Numpad digits, Backspace and arrows fall to Case Else and
            ' clear the box on the next text change.
            Case Keys.D0 To Keys.D9, Keys.Enter
                If e.KeyCode = Keys.Enter Then
                    ' Enter moves focus on to the end-of-truck checkbox. Digits simply pass
                    ' through and stay in the box.
                    chkEndTruck.Focus()
                End If
            Case Else
                mbClearTextBox = True
        End Select
    End Sub

    Private Sub txtExpectedQuantity_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtExpectedQuantity.TextChanged
        If mbClearTextBox Then
            ' Same reset-before-clear order as the bin location handler. Here no message is shown.
            mbClearTextBox = False
            txtExpectedQuantity.Text = ""
            txtExpectedQuantity.Focus()
        End If
    End Sub

    Private Sub txtTab2ExpectedQuantity_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtTab2ExpectedQuantity.KeyDown
        If e.KeyValue = 134 Then
            Exit Sub
        End If

        Select Case e.KeyValue
            ' Same digit-only rule as txtExpectedQuantity_KeyDown, applied to the Tab2 box and its
            ' own checkbox.
            Case Keys.D0 To Keys.D9, Keys.Enter
                If e.KeyCode = Keys.Enter Then
                    chkTab2EndTruck.Focus()
                End If
            Case Else
                mbClearTextBox = True
        End Select
    End Sub

    Private Sub txtTab2ExpectedQuantity_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTab2ExpectedQuantity.TextChanged
        If mbClearTextBox Then
            mbClearTextBox = False
            txtTab2ExpectedQuantity.Text = ""
            txtTab2ExpectedQuantity.Focus()
        End If
    End Sub

    Private Sub txtTab3ExpectedQuantity_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtTab3ExpectedQuantity.KeyDown
        If e.KeyValue = 134 Then
            Exit Sub
        End If

        Select Case e.KeyValue
            Case Keys.D0 To Keys.D9, Keys.Enter
                If e.KeyCode = Keys.Enter Then
                    chkTab3EndTruck.Focus()
                End If
            Case Else
                mbClearTextBox = True
        End Select
    End Sub

    Private Sub txtTab3ExpectedQuantity_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTab3ExpectedQuantity.TextChanged
        If mbClearTextBox Then
            mbClearTextBox = False
            txtTab3ExpectedQuantity.Text = ""
            txtTab3ExpectedQuantity.Focus()
        End If
    End Sub

    Private Sub txtTab4ExpectedQuantity_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtTab4ExpectedQuantity.KeyDown
        If e.KeyValue = 134 Then
            Exit Sub
        End If

        Select Case e.KeyValue
            Case Keys.D0 To Keys.D9, Keys.Enter
                If e.KeyCode = Keys.Enter Then
                    chkTab4EndTruck.Focus()
                End If
            Case Else
                mbClearTextBox = True
        End Select
    End Sub

    Private Sub txtTab4ExpectedQuantity_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTab4ExpectedQuantity.TextChanged
        If mbClearTextBox Then
            mbClearTextBox = False
            txtTab4ExpectedQuantity.Text = ""
            txtTab4ExpectedQuantity.Focus()
        End If
    End Sub

    Private Sub chkEndTruck_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles chkEndTruck.KeyDown
        If e.KeyValue = 134 Then
            Exit Sub
        End If

        If e.KeyCode = Keys.Enter Then
            ' Enter toggles the checkbox. Checked becomes False and Unchecked becomes True. An
            ' Indeterminate state matches neither case, so the Boolean keeps its default and the
            ' box ends up unchecked.
            Dim blnCheckState As Boolean
            Select Case chkEndTruck.CheckState
                Case CheckState.Checked
                    blnCheckState = False
                Case CheckState.Unchecked
                    blnCheckState = True
            End Select
            chkEndTruck.Checked = blnCheckState
        End If
    End Sub

    ''' <summary>
    ''' Same Enter toggle as chkEndTruck_KeyDown, for the Tab2 checkbox. The Tab3 and Tab4 handlers
    ''' below repeat it.
    ''' </summary>
    Private Sub chkTab2EndTruck_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles chkTab2EndTruck.KeyDown
        If e.KeyValue = 134 Then
            Exit Sub
        End If

        If e.KeyCode = Keys.Enter Then
            Dim blnCheckState As Boolean
            Select Case chkTab2EndTruck.CheckState
                Case CheckState.Checked
                    blnCheckState = False
                Case CheckState.Unchecked
                    blnCheckState = True
            End Select
            chkTab2EndTruck.Checked = blnCheckState
        End If
    End Sub

    Private Sub chkTab3EndTruck_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles chkTab3EndTruck.KeyDown
        If e.KeyValue = 134 Then
            Exit Sub
        End If

        If e.KeyCode = Keys.Enter Then
            Dim blnCheckState As Boolean
            Select Case chkTab3EndTruck.CheckState
                Case CheckState.Checked
                    blnCheckState = False
                Case CheckState.Unchecked
                    blnCheckState = True
            End Select
            chkTab3EndTruck.Checked = blnCheckState
        End If
    End Sub

    Private Sub chkTab4EndTruck_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles chkTab4EndTruck.KeyDown
        If e.KeyValue = 134 Then
            Exit Sub
        End If

        If e.KeyCode = Keys.Enter Then
            Dim blnCheckState As Boolean
            Select Case chkTab4EndTruck.CheckState
                Case CheckState.Checked
                    blnCheckState = False
                Case CheckState.Unchecked
                    blnCheckState = True
            End Select
            chkTab4EndTruck.Checked = blnCheckState
        End If
    End Sub

    'Handles txtBinType.KeyDown Permits list selection 
    Private Sub txtBinType_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtBinType.KeyDown
        If e.KeyValue = 134 Then
            Exit Sub
        End If

        ' Down opens the bin type list. Both If blocks are tested independently, but a single key
        ' can match only one of them.
        If e.KeyCode = Keys.Down Then
            mobjSender = sender
            Call pvteLoadListbox("BinTypes")
        End If
        If e.KeyCode = Keys.Enter Then
            Dim txtDocketTextBox As TextBox
            ' mlTruckDocketTabPage must hold one of the four eTruckDocketTab values. Otherwise
            ' txtDocketTextBox is never assigned when Focus is called.
            Select Case mlTruckDocketTabPage
                Case eTruckDocketTab.eTab1
                    txtDocketTextBox = txtDocketNumber
                Case eTruckDocketTab.eTab2
                    txtDocketTextBox = txtTab2DocketNumber
                Case eTruckDocketTab.eTab3
                    txtDocketTextBox = txtTab3DocketNumber
                Case eTruckDocketTab.eTab4
                    txtDocketTextBox = txtTab4DocketNumber
            End Select
            txtDocketTextBox.Focus()
            txtDocketTextBox.SelectAll()
        End If
    End Sub

    ''' <summary>
    ''' Binds lstMasterdata to the named table in mdstMasterdata and shows its second column, index
    ''' 1. btnSelect_Click later reads that same column.
    ''' </summary>
    Private Sub pvteLoadListbox(ByVal szTable As String)
        With lstMasterdata
            .DataSource = mdstMasterdata.Tables(szTable)
            .DisplayMember = mdstMasterdata.Tables(szTable).Columns(1).ColumnName
            ' The first row is preselected so that Select works straight away without any arrow
            ' keys.
            .SelectedIndex = 0
        End With
        ' Records which table is showing. btnSelect_Click uses this to route the chosen value to
        ' the right property.
        MasterdataTableSelection = szTable
        ' Moving to tab index 3 raises tabGarnevikBins_SelectedIndexChanged, which calls
        ' pvteUnSetupScanner while the list is in use.
        tabGarnevikBins.SelectedIndex = 3
        lstMasterdata.Focus()
    End Sub

    Private Sub btnSelect_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSelect.Click
        Dim aszSelection() As String
        Dim szSelectionType, szValue As String
        'Extract the value to be put in the data entry textbox
        aszSelection = Split(CStr(CType(lstMasterdata.SelectedValue, DataRowView).Row.Item(1)), " - ")
        szValue = aszSelection(0)
        'Determine which entity has been selected and put the value in the associated entity
        szSelectionType = MasterdataTableSelection
        ' Any table name other than these four leaves every property unchanged, but the form still
        ' returns to tab 0.
        Select Case szSelectionType
            Case "TruckCo"
                TruckCo = szValue
            Case "PickCo"
                PickCo = szValue
            Case "BinLocations"
                BinLocation = szValue
            Case "BinTypes"
                BinType = szValue
        End Select

        ' Returning to tab 0 sets the scanner up again through the SelectedIndexChanged handler.
        tabGarnevikBins.SelectedIndex = 0
        ' Cleared so that a stale table name cannot route a later selection.
        MasterdataTableSelection = ""
        Dim txtSenderTextBox As TextBox = CType(mobjSender, TextBox)
        txtSenderTextBox.Focus()
        txtSenderTextBox.SelectAll()
    End Sub

    ''' <summary>
    ''' Moves back to the tab at index 1. No Handles clause is attached in this class.
    ''' </summary>
    Private Sub btnEditDocketBack_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        tabGarnevikBins.SelectedIndex = 1
    End Sub

    Private Sub txtTruckNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtTruckNo.KeyDown
        If e.KeyValue = 134 Then
            Exit Sub
        End If

        ' Enter in the truck number box moves on to the pick company box.
        If e.KeyCode = Keys.Enter Then
            Call txtPickCo.Focus()
            Call txtPickCo.SelectAll()
        End If
    End Sub

    Private Sub txtBinPickedDateDay_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBinPickedDateDay.Validated
        ' CInt and New Date raise on non-numeric text or an impossible day for the month, e.g. 31
        ' with month 4, while the user is still typing the date. The date is left as it was;
        ' pvteSaveBin reads the boxes again and reports an invalid date.
        Try
            mdteBinDatePicked = New Date(CInt(txtBinPickedDateYear.Text), CInt(txtBinPickedDateMonth.Text), CInt(txtBinPickedDateDay.Text))
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the date in the same way as the day handler. Whichever of the two boxes is
    ''' validated last with a valid combination sets mdteBinDatePicked.
    ''' </summary>
    Private Sub txtBinPickedDateMonth_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBinPickedDateMonth.Validated
        Try
            mdteBinDatePicked = New Date(CInt(txtBinPickedDateYear.Text), CInt(txtBinPickedDateMonth.Text), CInt(txtBinPickedDateDay.Text))
        Catch ex As Exception
        End Try
    End Sub

    Private Sub tabGarnevikBins_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tabGarnevikBins.SelectedIndexChanged
        ' Only tab index 0 runs with the scanner set up. Every other tab, including the master
        ' data list at index 3, undoes the setup.
        Select Case tabGarnevikBins.SelectedIndex
            Case 0
                Call pvteSetupScanner()
            Case Else
                Call pvteUnSetupScanner()
        End Select
    End Sub

    Private Sub txtDocketNumber_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDocketNumber.KeyPress
        ' Any key typed into the docket box marks the docket number as not scanned.
        mbValidScannedDocketNo = False

        Select Case e.KeyChar
            ' Chr(Keys.D0) to Chr(Keys.D9) are the characters '0' to '9', and Chr(Keys.Enter) is a
            ' carriage return. Any other character, including Backspace, sets the clear flag.
            Case Chr(Keys.D0) To Chr(Keys.D9), Chr(Keys.Enter)
                If e.KeyChar = Chr(Keys.Enter) Then
                    ' Pads the docket number with leading zeros to eight characters. For example,
                    ' "1234" gives lRepeat 4 and becomes "00001234". With eight or more characters
                    ' the loop never runs, sPaddZero stays Nothing, it concatenates as empty, and
                    ' the text is kept as typed.
                    Dim lRepeat As Integer = 8 - Len(txtDocketNumber.Text)
                    Dim sPaddZero As String
                    For i As Integer = 1 To lRepeat
                        sPaddZero = sPaddZero & "0"
                    Next
                    Dim strWithLeadingZeros As String = sPaddZero & txtDocketNumber.Text
                    txtDocketNumber.Text() = strWithLeadingZeros
                    txtTruckCo.Focus()
                    txtTruckCo.SelectAll()

                    'Load the date received
                    DateRecieved = Now()
                End If
            Case Else
                mbClearTextBox = True
        End Select
    End Sub

    Private Sub txtTruckCo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtTruckCo.KeyPress
        ' Typing into the truck company box marks the truck company as not scanned, before any
        ' filtering of the key.
        mbValidScannedTruckCo = False
        Select Case e.KeyChar
            ' Character codes 134 and 0 leave without setting the clear flag. The scanned flag has
            ' already been reset above.
            Case ChrW(134)
                Exit Sub
            Case ChrW(0)
                Exit Sub
            Case Chr(Keys.Down), Chr(Keys.Enter)
                If e.KeyChar = Chr(Keys.Down) Then
                    mobjSender = sender
                    Call pvteLoadListbox("TruckCo")
                End If
                If e.KeyChar = Chr(Keys.Enter) Then
                    ' The UseTruckNo setting decides whether the truck number box is in the entry
                    ' order. When it is off, focus skips straight to the pick company box.
                    If mobjGarnevikBinReceiptSettings.UseTruckNo Then
                        Call txtTruckNo.Focus()
                    Else
                        Call txtPickCo.Focus()
                        Call txtPickCo.SelectAll()
                    End If
                End If
            Case Else
                mbClearTextBox = True
        End Select
    End Sub

    Private Sub txtPickCo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPickCo.KeyPress
        ' Unlike the truck company box, no scanned flag is reset here.
        Select Case e.KeyChar
            Case ChrW(134)
                Exit Sub
            Case ChrW(0)
                Exit Sub
            Case Chr(Keys.Down), Chr(Keys.Enter)
                If e.KeyChar = Chr(Keys.Down) Then
                    mobjSender = sender
                    Call pvteLoadListbox("PickCo")
                End If
                If e.KeyChar = Chr(Keys.Enter) Then
                    Call txtBinLocation.Focus()
                    Call txtBinLocation.SelectAll()
                End If
            Case Else
                mbClearTextBox = True
        End Select
    End Sub

    Private Sub txtBinLocation_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtBinLocation.KeyPress
        Select Case e.KeyChar
            Case ChrW(134)
                Exit Sub
            Case ChrW(0)
                Exit Sub
            Case Chr(Keys.Down), Chr(Keys.Enter)
                If e.KeyChar = Chr(Keys.Down) Then
                    mobjSender = sender
                    Call pvteLoadListbox("BinLocations")
                End If
                If e.KeyChar = Chr(Keys.Enter) Then
                    ' When UseBinPickDate is True, the picked-date boxes are skipped and focus
                    ' goes straight to expected quantity. When it is False, the day box comes
                    ' next.
                    If mobjGarnevikBinReceiptSettings.UseBinPickDate Then
                        Call txtExpectedQuantity.Focus()
                        Call txtExpectedQuantity.SelectAll()
                    Else
                        Call txtDatePickedDay.Focus()
                        Call txtDatePickedDay.SelectAll()
                    End If
                End If
            Case Else
                mbClearTextBox = True
        End Select
    End Sub

    Private Sub txtDatePickedDay_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDatePickedDay.KeyPress
        Select Case e.KeyChar
            ' Only Enter is handled here, so other characters reach the box unfiltered.
            Case Chr(Keys.Enter)
                Try
                    ' The whole date is built from all three boxes, so the month box still holds
                    ' its earlier content at this step. For example, day 31 with month 4 fails and
                    ' keeps focus on the day box.
                    mdteDatePicked = New Date(CInt(txtDatePickedYear.Text), CInt(txtDatePickedMonth.Text), CInt(txtDatePickedDay.Text))
                    txtDatePickedMonth.Focus()
                    txtDatePickedMonth.SelectAll()
                Catch ex As Exception
                    MsgBox("You have entered an incorrect combination of Day/Month")
                    txtDatePickedDay.Focus()
                    txtDatePickedDay.SelectAll()
                End Try
        End Select
    End Sub

    Private Sub txtDatePickedMonth_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDatePickedMonth.KeyPress
        Select Case e.KeyChar
            Case Chr(Keys.Enter)
                Try
                    ' Builds the same date again now that the month is confirmed. Only a valid
                    ' combination lets focus move on to expected quantity.
                    mdteDatePicked = New Date(CInt(txtDatePickedYear.Text), CInt(txtDatePickedMonth.Text), CInt(txtDatePickedDay.Text))
                    txtExpectedQuantity.Focus()
                    txtExpectedQuantity.SelectAll()
                Catch ex As Exception
                    MsgBox("You have entered an incorrect combination of Day/Month")
                    txtDatePickedMonth.Focus()
                    txtDatePickedMonth.SelectAll()
                End Try
        End Select
    End Sub

    'Handles txtPickCo.KeyDown Permits list selection 
    Private Sub txtPickCo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtPickCo.KeyDown
        If e.KeyValue = 134 Then
            Exit Sub
        End If

        ' Same pattern as txtTab4BinLocation_KeyDown: KeyValue 0 is ignored, Down opens the pick
        ' company list, Enter moves on, and any other key clears the box.
        If Not e.KeyValue = 0 Then
            If e.KeyCode = Keys.Down Or e.KeyCode = Keys.Enter Then
                If e.KeyCode = Keys.Down Then
                    mobjSender = sender
                    Call pvteLoadListbox("PickCo")
                End If

                If e.KeyCode = Keys.Enter Then
                    txtBinLocation.Focus()
                    txtBinLocation.SelectAll()
                End If
            Else
                mbClearTextBox = True
            End If
        End If
    End Sub

    'Handles txtBinLocation.KeyDown Permits list selection 
    Private Sub txtBinLocation_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtBinLocation.KeyDown
        If e.KeyValue = 134 Then
            Exit Sub
        End If

        ' Same pattern for the tab 1 bin location box. On Enter this handler always moves focus to
        ' the day box.
        If Not e.KeyValue = 0 Then
            If e.KeyCode = Keys.Down Or e.KeyCode = Keys.Enter Then
                If e.KeyCode = Keys.Down Then
                    mobjSender = sender
                    Call pvteLoadListbox("BinLocations")
                End If

                If e.KeyCode = Keys.Enter Then
                    txtDatePickedDay.Focus()
                    txtDatePickedDay.SelectAll()
                End If
            Else
                mbClearTextBox = True
            End If
        End If

    End Sub

End Class

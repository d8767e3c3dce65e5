' Handles the RFID locations form's events. Switching tabs records the active mode on the device
' and refreshes that tab's data. Clicking the room-query grid opens a row-query tab, and its close
' button removes that tab again. A completed message is acknowledged through the web service, then
' dropped from mcolMessages and the list is redrawn. Timer1 moves the current scan details into
' the "last" fields and clears them. Closing the form and each tick of mtmrUserTimeout both go
' through CloseForm.
Partial Public Class RFIDLocations
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

#End Region

#Region " Private Local Variables "

#End Region

#Region " Private Properties "

#End Region

#Region " Private Functions "

    ''' <summary>
    ''' Opens the pallet enquiry form for whichever terminal type gobjSetting reports; if it reports
    ''' neither CV30 nor CV31, nothing happens. The empty check uses the raw text box, so a bare "P"
    ''' typed by hand still gets past it.
    ''' </summary>
    Private Sub pvteOpenPalletEnquiry()
        Dim szPalletnumber As String = txtPalletNumberL.Text
        ' strip pallet leading characters if pallet added manually
        If Mid(szPalletnumber, 1, 1) = "P" Then
            ' Drops the first two characters of a manually entered pallet, e.g. "P:1234" (length
            ' 6) becomes Mid(s, 3, 4) = "1234".
            szPalletnumber = Mid(szPalletnumber, 3, szPalletnumber.Length - 2)
        End If

        If txtPalletNumberL.Text.Length = 0 Then
            MsgBox("No Pallet Number")
            Exit Sub
        End If

        If gobjSetting.IsCV30 Then
            ' Each enquiry form is created and given a pallet number only once; later calls just
            ' show the existing instance, so a newer pallet number is not passed on.
            If mfrmCV30PalletEnquiry Is Nothing Then
                mfrmCV30PalletEnquiry = New CV30PalletEnquiry()
                mfrmCV30PalletEnquiry.OpenForm(szPalletnumber, mtmrUserTimeout)
            Else
                mfrmCV30PalletEnquiry.Show()
            End If

        ElseIf gobjSetting.IsCV31 Then
            If mfrmCV31PalletEnquiry Is Nothing Then
                mfrmCV31PalletEnquiry = New PalletEnquiry()
                mfrmCV31PalletEnquiry.OpenForm(szPalletnumber)
            Else
                mfrmCV31PalletEnquiry.Show()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Tab indexes map to modes: 0 Locations, 1 Marshalling, 2 Messaging. Index 3 and the added
    ''' row-query tab at index 4 leave the module name empty. Index 3 with no pallet number exits
    ''' before anything is saved.
    ''' </summary>
    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
        Dim szLastSavedModuleName As String = ""
        Dim szError As String
        Select Case CType(sender, TabControl).SelectedIndex
            Case 0

                szLastSavedModuleName = RFIDModes.Locations.ToString

            Case 1

                szLastSavedModuleName = RFIDModes.Marshalling.ToString
                ApplyRoomQueryColumWidths()

            Case 2
                szLastSavedModuleName = RFIDModes.Messaging.ToString
                ' Entering the Messaging tab clears the yellow new-message highlight on the other
                ' tabs.
                NewMessageAlert(False)

            Case 3
                If txtPalletNumberL.Text.Length = 0 Then
                    Exit Sub
                End If

                If Not pvteGetLastTenTransactions(szError) Then
                    MsgBox("GetLastTenTransactions :" & szError)
                End If

        End Select

        ' Runs on every tab change that does not exit early, saving an empty module name for tabs
        ' 3 and 4.
        If Not (RadSqlHelper.SaveRFIDDetailsToDevice(gszUserName, szLastSavedModuleName, szError)) Then
            MsgBox(szError)
        End If
    End Sub

    Private Sub RFIDLocations_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        CloseForm()
    End Sub

#End Region

#Region " Private Subs "

    ''' <summary>
    ''' Only the items are cleared; the three columns are appended on every call.
    ''' </summary>
    Private Sub SetupListView()
        Try

            lvwMessages.Items.Clear()

            lvwMessages.View = View.Details

            lvwMessages.Columns.Add("Subject", 70, HorizontalAlignment.Left)

            lvwMessages.Columns.Add("Type", 40, HorizontalAlignment.Left)

            ' The Message column is made much wider than the control, so long message text scrolls
            ' sideways rather than being cut off at the list's edge.
            lvwMessages.Columns.Add("Message", lvwMessages.Width + 1100, HorizontalAlignment.Left)

            lvwMessages.FullRowSelect = True

            lvwMessages.Activation = ItemActivation.OneClick

        Catch err As Exception
            MsgBox("SetupListView() :" & err.Message)
        End Try

    End Sub

    ''' <summary>
    ''' The focused item is treated as a UserMessage, so every item in lvwMessages must be one. The
    ''' server is acknowledged first, and on failure the local collection is left untouched.
    ''' </summary>
    Private Sub btnMessageComplete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnMessageComplete.Click
        Dim vsng As UserMessage
        Try
            vsng = lvwMessages.FocusedItem
            If Not vsng Is Nothing Then

                Dim szError As String

                If Not (gwebKiwi.AcknowledgeMessage(gszUserName, gszDatabaseConnection, vsng.ID, Now, szError)) Then
                    MsgBox("btnMessageComplete_Click :" & szError)
                    Exit Sub
                End If

                ' The counter starts at 1 and is passed to Remove, so it assumes one-based
                ' positions; a match found third in the loop calls Remove(3). The loop exits right
                ' after removing, so enumeration does not go on over the changed collection.
                Dim nIndex As Integer = 1
                For Each m As UserMessage In mcolMessages

                    If m.ID = vsng.ID Then
                        mcolMessages.Remove(nIndex)
                        Exit For
                    End If
                    nIndex = nIndex + 1
                Next

                ' re populate ui
                DisplayUsersMessages()

            End If

        Catch ex As Exception

            cErrorHandler.ApplicationErrorHandler("RFIDLocations", "btnMessageComplete_Click", ex.Message(), True)

        Finally

            vsng = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' True paints the three non-message tabs yellow and False paints them white; either way
    ''' mbNewMessage is reset.
    ''' </summary>
    Private Sub NewMessageAlert(ByVal bVisable As Boolean)
        Select Case bVisable
            Case True
                tabMarshalling.BackColor = Color.Yellow
                tabLocations.BackColor = Color.Yellow
                tabRowQuery.BackColor = Color.Yellow
            Case False
                tabMarshalling.BackColor = Color.White
                tabLocations.BackColor = Color.White
                tabRowQuery.BackColor = Color.White
        End Select
        mbNewMessage = False
    End Sub

    ''' <summary>
    ''' The same timer is handed to the CV30 enquiry and Location forms, so user inactivity closes
    ''' this form.
    ''' </summary>
    Private Sub mtmrUserTimeout_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mtmrUserTimeout.Tick
        CloseForm()
    End Sub

    Private Sub picMessage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    ''' <summary>
    ''' Serves both received panels. The colours are compared by ARGB value because Color equality
    ''' also compares the colour's name, so a red built another way would not match.
    ''' </summary>
    Private Sub pnlRecievedL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pnlRecievedL.Click, pnlRecievedM.Click
        ' when in error show last transaction return error
        If CType(sender, Panel).BackColor.ToArgb = Color.Red.ToArgb And mszTransactionError.Length > 0 Then
            MsgBox(mszTransactionError)
        End If
    End Sub

    Private Sub btnQueryRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnQueryRefresh.Click
        Dim szError As String
        Cursor.Current = Cursors.WaitCursor

        If Not GetRoomQueryDataFromKiwiPlus(szError) Then
            Cursor.Current = System.Windows.Forms.Cursors.Default
            MsgBox(szError)
            Exit Sub
        End If
        Cursor.Current = System.Windows.Forms.Cursors.Default

    End Sub

    ''' <summary>
    ''' Ignored while the form loads. Reads the first column of the current grid row, and any
    ''' failure reading it (for example an empty grid) quietly ends the click.
    ''' </summary>
    Private Sub grdQueryData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles grdRoomQuery.Click
        Dim szRow As String
        Dim szError As String
        Try
            If mbFormIsLoading Then
                Exit Sub
            End If

            Dim szRoom As String = GetCurrentRoom()

            Try
                szRow = (grdRoomQuery.Item(grdRoomQuery.CurrentRowIndex, 0))

            Catch ex As Exception
                Exit Sub
            End Try

            ' The row-query tab exists only while in use; adding it makes it index 4, which
            ' assumes the four other tabs are present.
            TabControl1.Controls.Add(tabRowQuery)
            TabControl1.SelectedIndex = 4
            lblRowQryRow.Text = szRow

            If Not GetRowQueryDataFromKiwiPlus(szRow, szError) Then
                MsgBox("grdQueryData_Click:" & szError)
                Exit Sub
            End If

            grdRowQuery.DataSource = mdatRowData

        Catch ex As Exception
            cErrorHandler.ApplicationErrorHandler("RFIDLocations", "grdQueryData_Click", ex.Message, True)
        End Try

    End Sub

    Private Sub btnRowQueryClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRowQueryClose.Click
        ' Selecting Marshalling before removing the tab raises SelectedIndexChanged for index 1,
        ' which saves that mode and reapplies the room column widths.
        TabControl1.SelectedIndex = 1
        TabControl1.Controls.Remove(tabRowQuery)
        Dim szError As String

        If AutomaticRoomPopulating Then

            Cursor.Current = Cursors.WaitCursor

            If Not GetRoomQueryDataFromKiwiPlus(szError) Then
                MsgBox(szError)
                Exit Sub
            End If
            Cursor.Current = Cursors.Default

        End If
    End Sub

    ''' <summary>
    ''' Mirrors the pallet info onto the Marshalling and row-query labels, so when Timer1 clears
    ''' lblPalletInfoL those copies are cleared too.
    ''' </summary>
    Private Sub lblPalletInfoL_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblPalletInfoL.TextChanged
        lblPalletInfoM.Text = CType(sender, Label).Text
        lblPalletInfoRQ.Text = CType(sender, Label).Text
    End Sub

    Private Sub btnRowQryRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRowQryRefresh.Click
        Dim szError As String
        Cursor.Current = Cursors.WaitCursor
        ' Re-queries the row captured in lblRowQryRow when the grid was clicked.
        If Not GetRowQueryDataFromKiwiPlus(lblRowQryRow.Text, szError) Then
            MsgBox(szError)
            Exit Sub
        End If
        Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub

    Private Sub btnRefreshMessages_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefreshMessages.Click
        ' re populate ui
        GetUsersMessagesFromKiwiPlus()

        DisplayUsersMessages()
    End Sub

    Private Sub cmbMarshalLocationType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbMarshalLocationType.SelectedIndexChanged
        Dim szError As String

        ' mbComboIsLoading suppresses queries while the combo is being filled, and "NONE" means no
        ' location type, so no query is run.
        If Not mbComboIsLoading Then

            If AutomaticRoomPopulating And (cmbMarshalLocationType.Text <> "NONE") Then

                If Not GetRoomQueryDataFromKiwiPlus(szError) Then
                    MsgBox("cmbMarshalLocationType_SelectedIndexChanged :" & szError)
                End If
            End If
        End If
    End Sub

    Private Sub btnLocations_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLocations.Click
        Dim szPalletnumber As String = txtPalletNumberL.Text
        If Mid(szPalletnumber, 1, 1) = "P" Then
            szPalletnumber = Mid(szPalletnumber, 3, szPalletnumber.Length - 2)
        End If
        ' Unlike the enquiry forms, a new Location form is made on every click. It gets one
        ' comma-joined string in the order pallet, room, row, column, height, e.g. "123,4,5,6,7".
        Dim frm As Location = New Location()

        Call frm.OpenForm(gobjSetting.UseOSD, mtmrUserTimeout, szPalletnumber & "," & txtRoom.Text & "," & txtRow.Text & "," & txtColumn.Text _
                & "," & txtHeight.Text)

    End Sub

    ''' <summary>
    ''' Moves the current scan into the "last" fields, blanks the current ones, and then turns
    ''' itself off, so each enabling gives exactly one shift.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        txtlastRoom.Text = txtRoom.Text
        txtLastRow.Text = txtRow.Text
        txtLastColumn.Text = txtColumn.Text
        txtLastHeight.Text = txtHeight.Text
        txtLastEventType.Text = txtEventType.Text
        lblLastPallet.Text = txtPalletNumberL.Text
        lblLastAttributes.Text = lblPalletInfoL.Text
        lblLastLOPriority.Text = lblLOPriority.Text
        lblLastAllocated.Text = lblAllocated.Text
        lblLastQuality.Text = lblQuality.Text

        txtRoom.Text = ""
        txtRow.Text = ""
        txtColumn.Text = ""
        txtHeight.Text = ""
        txtEventType.Text = ""
        lblPalletInfoL.Text = ""
        lblLOPriority.Text = ""
        lblAllocated.Text = ""
        lblQuality.Text = ""

        Timer1.Enabled = False
    End Sub

#End Region

#Region " Event Declarations "

    ''' <summary>
    ''' Signature for a parameterless close notification.
    ''' </summary>
    Public Delegate Sub Close_FormEventHandler()

#End Region

End Class

' Shows the user's messages from a shared DataSet in a grid, lets the user filter them by type,
' and opens a detail form for a row on every second click. OpenForm stores the caller's DataSet,
' timer and last-received time, builds the grid layout and subscribes to application events.
' Refresh, acknowledgement and event-driven updates all change or rebind the same "Messages"
' table. The grid is then rebound, either to that table or to a filtered copy. CloseForm
' unsubscribes and hides the form, so each OpenForm must be paired with a CloseForm. Every user
' action restarts the shared inactivity timer.
Option Strict Off
Option Explicit On

Imports System.Windows.Forms
Imports System.Drawing

Public Class UserMessages
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Created on first use and then reused for "MSG" and "INS" rows; WithEvents lets the
    ''' acknowledgement handler receive its UserHasAcknowledged event.
    ''' </summary>
    Private WithEvents mfrmMessageDisplay As MessageDisplay
    ''' <summary>
    ''' Reused the same way for the pallet-type rows. Its UserHasAcknowledged event goes to the same
    ''' handler as the message form's.
    ''' </summary>
    Private WithEvents mfrmPalletList As PalletList
    ''' <summary>
    ''' Comes from the caller and is passed on to the child forms, so one timer tracks inactivity
    ''' across all of them.
    ''' </summary>
    Private mtmrUserTimeout As Timer
    ''' <summary>
    ''' Holds the caller's DataSet reference, so rows removed or flagged here are also changed in
    ''' the caller's "Messages" table.
    ''' </summary>
    Private mdatUserMessages As DataSet
    ''' <summary>
    ''' Toggled by grd_Click: the first click only sets it, and the second click opens the row and
    ''' clears it.
    ''' </summary>
    Private mbDoubleClick As Boolean = False
    Private mdateTimeOfLastMessagesReceived As Date
    ''' <summary>
    ''' While True, the filter and paint handlers return at once, so programmatic changes to the
    ''' grid or combo do not re-filter or draw partly bound rows.
    ''' </summary>
    Private mbFormIsLoading As Boolean
    Private mobjOSD As OnScreenData

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

#End Region

    ''' <summary>
    ''' Must run before the form is used, because it binds the data and adds the event handler that
    ''' CloseForm later removes. A failure in any step shows a message box and leaves the later
    ''' steps undone.
    ''' </summary>
    Public Sub OpenForm(ByRef dat As DataSet, ByRef dateTimeOfLastMessagesReceived As Date, ByRef tmr As Timer)
        Try

            Me.Text = BeginEnd.gobjSetting.DeviceIPAddress
            '*** Set form loading to True ***
            mbFormIsLoading = True
            mtmrUserTimeout = tmr

            mdatUserMessages = dat
            mdateTimeOfLastMessagesReceived = dateTimeOfLastMessagesReceived
            ' Without a "Messages" table the grid stays unbound; the filter handler also checks
            ' for this table and does nothing.
            If dat.Tables.Contains("Messages") Then
                FormatGridToDataTable(dat.Tables("Messages"), grd)
                grd.DataSource = dat.Tables("Messages")
            End If

            ' A last-received time whose short date renders exactly as this string leaves the
            ' label blank. The test is a text match, so it depends on the device's date format.
            If mdateTimeOfLastMessagesReceived.ToShortDateString = "1/01/2000" Then
                lblLastUpdate.Text = ""
            Else
                lblLastUpdate.Text = mdateTimeOfLastMessagesReceived
            End If

            '*** Assign filter dropdown items ***
            If cmbFilter.Items.Count = 0 Then
                AddFilterItems()
            End If

            '*** Set filter to All ***
            cmbFilter.SelectedIndex = 0

            '*** Register for event notifications ***
            AddHandler BeginEnd.gobjEvents.evtSendMessage, AddressOf mobjObjectEvents_evtSendMessage

            '*** Enable Refresh Button if RF is available ***
            btnRefreshMessages.Enabled = BeginEnd.gobjRFConnection.IsConnected()
            ' The two layouts exclude each other: the CV30 layout only moves controls, and the
            ' on-screen data control is added only on other devices when UseOSD is true.
            If BeginEnd.gobjSetting.IsCV30 Then
                CV30Resize()
            Else
                If CBool(BeginEnd.gobjSetting.UseOSD) Then
                    mobjOSD = New OnScreenData(OnScreenData.eFORM.eMESSAGEDISPLAY)
                    Me.Controls.Add(mobjOSD)
                End If
            End If

            ' The load-map button is only usable when bit 4096 of gnSecurity is set and RF is
            ' connected. Otherwise it is both disabled and hidden.
            If (BeginEnd.gnSecurity And 4096) = 4096 And BeginEnd.gobjRFConnection.IsConnected Then
                btnCSLoadMap.Enabled = True
            Else
                btnCSLoadMap.Enabled = False
                btnCSLoadMap.Visible = False
            End If
            Me.Show()


        Catch ex As Exception
            MsgBox("OpenForm :" & ex.Message)
        Finally
            '*** Set form loading to false ***
            mbFormIsLoading = False
        End Try
    End Sub
    ''' <summary>
    ''' Fixed pixel positions for the CV30 screen. The grid shrinks to 224×136 and the labels and
    ''' buttons move below it.
    ''' </summary>
    Private Sub CV30Resize()
        Label1.Location = New System.Drawing.Point(8, 168)
        lblLastUpdate.Location = New System.Drawing.Point(80, 168)
        btnRefreshMessages.Location = New System.Drawing.Point(112, 184)
        btnClose.Location = New System.Drawing.Point(176, 184)
        grd.Size = New System.Drawing.Size(224, 136)
    End Sub
    ''' <summary>
    ''' Item order matters: index 0 must stay "All", because OpenForm, UpdateDisplay and the
    ''' acknowledgement handler reset the filter by selecting index 0. Each Type code must match a
    ''' row's "Type" value exactly for the filter to find the row.
    ''' </summary>
    Private Sub AddFilterItems()
        Dim cbi As ComboxItem

        cbi = New ComboxItem
        cbi.Type = "ALL"
        cbi.Description = "All"
        cmbFilter.Items.Add(cbi)

        cbi = New ComboxItem
        cbi.Type = "MSG"
        cbi.Description = "Messages"
        cmbFilter.Items.Add(cbi)

        cbi = New ComboxItem
        cbi.Type = "INS"
        cbi.Description = "Instructions"
        cmbFilter.Items.Add(cbi)

        cbi = New ComboxItem
        cbi.Type = "PLA"
        cbi.Description = "Loadouts"
        cmbFilter.Items.Add(cbi)

        cbi = New ComboxItem
        cbi.Type = "PCC"
        cbi.Description = "Condition Check"
        cmbFilter.Items.Add(cbi)

        cbi = New ComboxItem
        cbi.Type = "POV"
        cbi.Description = "Order Validation"
        cmbFilter.Items.Add(cbi)

        cbi = New ComboxItem
        cbi.Type = "PLO"
        cbi.Description = "Pallet Locations"
        cmbFilter.Items.Add(cbi)

        cbi = New ComboxItem
        cbi.Type = "PCT"
        cbi.Description = "Coolstore Transfer"
        cmbFilter.Items.Add(cbi)
    End Sub
    ''' <summary>
    ''' Any exception is swallowed, so a failed update leaves the display as it was without telling
    ''' the user.
    ''' </summary>
    Private Sub mobjObjectEvents_evtSendMessage(ByVal MessageClass As cObjectEvents.eMessageClass, ByVal MessageType As cObjectEvents.eMessageType, ByVal args As Object)
        Try
            '*** Process message class ***
            Select Case MessageClass

                Case cObjectEvents.eMessageClass.UserMessagePrompt
                    ' Invoke runs UpdateDisplay on the form's own thread, because the event may be
                    ' raised from another thread and controls must only be touched from theirs.
                    Invoke(New EventHandler(AddressOf UpdateDisplay))
                Case cObjectEvents.eMessageClass.RFAvailable
                    ' Unlike the prompt case, this sets the control directly from the event's
                    ' thread.
                    btnRefreshMessages.Enabled = CBool(args)

            End Select
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Rebinds the grid to the full table and puts the filter back to All, so new rows show
    ''' whatever filter was active before.
    ''' </summary>
    Private Sub UpdateDisplay(ByVal sender As Object, ByVal e As EventArgs)

        Try
            grd.DataSource = mdatUserMessages.Tables("Messages")
            lblLastUpdate.Text = mdateTimeOfLastMessagesReceived
            cmbFilter.SelectedIndex = 0


        Catch ex As Exception

        End Try
    End Sub


#Region "By clicking on the grid we could choose any type of messages displayed in the grid"

    ''' <summary>
    ''' Emulates a double click: the first click only arms mbDoubleClick, and the second click reads
    ''' the ID in column 0 of the current row. If that read fails, the method exits with the flag
    ''' still set.
    ''' </summary>
    Private Sub grd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles grd.Click
        Dim drv As DataRow
        Dim row As DataRow
        Dim szMessageID As String = ""
        '*** Set form loading to True ***
        mbFormIsLoading = True
        Try

            If mbDoubleClick = False Then
                mbDoubleClick = True
            Else
                Try
                    szMessageID = grd.Item(grd.CurrentRowIndex, 0)
                Catch ex As Exception
                    Exit Sub
                End Try

                '*** Determine selected row ***
                For Each drv In mdatUserMessages.Tables("Messages").Rows
                    If drv("ID") = szMessageID Then
                        drv("IsNew") = ""
                        row = drv
                        Exit For
                    End If
                Next
                ' The grid may be showing a filtered copy made by ImportRow, whose rows are
                ' separate objects, so the flag is cleared there too. When the grid shows the
                ' master table, this loop finds the same row again.
                For Each drv In CType(grd.DataSource, DataTable).Rows
                    If drv("ID") = szMessageID Then
                        drv("IsNew") = ""
                        Exit For
                    End If
                Next
                ' The row's Type decides the form. For example, "PLA" opens the pallet list with
                ' the shared timer, while "INS" opens the message display. Other types open
                ' nothing but still reset the click flag.
                Select Case row.Item("Type")
                    Case "MSG", "INS"
                        If mfrmMessageDisplay Is Nothing Then
                            mfrmMessageDisplay = New MessageDisplay
                        End If
                        mfrmMessageDisplay.OpenForm(row)
                    Case "PLO", "PCC", "PCT", "PLA", "POV"
                        If mfrmPalletList Is Nothing Then
                            mfrmPalletList = New PalletList
                        End If
                        mfrmPalletList.OpenForm(row, mtmrUserTimeout)
                End Select

                mbDoubleClick = False
                ResetUserTimeout()
            End If
        Catch ex As Exception
            MsgBox("grd_Click :" & ex.Message)
        Finally
            '*** Set form loading to false ***
            mbFormIsLoading = False
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Builds one style whose MappingName is the table name, with one text column per DataColumn.
    ''' It is Shared and takes the grid as a parameter.
    ''' </summary>
    Private Shared Sub FormatGridToDataTable(ByVal dt As DataTable, ByVal grd As DataGrid)
        Dim dgTableStyle As New DataGridTableStyle
        Dim col As DataColumn

        '*** Prevent over riding formatting if same datasets are used ***
        If grd.TableStyles.Count > 0 Then Exit Sub

        '*** Dynamically build grid columns to reflect weblink layout ***
        With dgTableStyle
            .MappingName = dt.TableName
        End With

        '*** Loop through each column in this table and add to grid ***
        For Each col In dt.Columns
            Dim dcNew As New DataGridTextBoxColumn

            With dcNew
                Select Case col.Caption
                    Case "ID"
                        .MappingName = col.Caption
                        .HeaderText = "MessageID"
                        ' For a grid 240 pixels wide: ID gets 80, Type gets CInt(80) - 25 = 55,
                        ' and Sender gets 80, leaving room for the row header.
                        .Width = grd.Width / 3
                    Case "Type"
                        .MappingName = col.Caption
                        .HeaderText = col.Caption
                        .Width = CInt(grd.Width / 3) - 25
                    Case "Sender"
                        .MappingName = col.Caption
                        .HeaderText = col.Caption
                        .Width = grd.Width / 3
                End Select
            End With
            dgTableStyle.GridColumnStyles.Add(dcNew)
        Next
        grd.TableStyles.Add(dgTableStyle)


    End Sub

#Region " Close Button "
    ''' <summary>
    ''' Removes the handler that OpenForm added, so a hidden form no longer receives events. The
    ''' form is hidden rather than closed, so its fields and child forms survive until the next
    ''' OpenForm.
    ''' </summary>
    Private Sub CloseForm()
        ResetUserTimeout()
        '****Removed event notification ***
        RemoveHandler BeginEnd.gobjEvents.evtSendMessage, AddressOf mobjObjectEvents_evtSendMessage
        Me.Hide()
    End Sub
    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        CloseForm()
    End Sub
#End Region

    Private Sub btnRefreshMessages_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefreshMessages.Click

        Dim fMessagesFound As Boolean = False

        Dim szErrorString As String = ""

        Try

            ' Nothing happens, not even a timer reset, when RF is not connected.
            If BeginEnd.gobjRFConnection.IsConnected Then
                Cursor.Current = Cursors.WaitCursor
                ' The helper fills mdatUserMessages in place. A False result with no error text
                ' still rebinds the grid, whereas error text shows a message box and leaves the
                ' binding alone.
                If Not RadSqlHelper.GetUsersMessagesFromKiwiPlus(mdatUserMessages, #1/1/2000#, fMessagesFound, szErrorString) Then
                    If szErrorString.Length > 0 Then
                        MsgBox("btnRefreshMessages_Click :" & szErrorString)
                    Else
                        grd.DataSource = mdatUserMessages.Tables("Messages")
                    End If
                Else
                    grd.DataSource = mdatUserMessages.Tables("Messages")
                    If mdateTimeOfLastMessagesReceived.ToShortDateString = "1/01/2000" Then
                        lblLastUpdate.Text = ""
                    Else
                        lblLastUpdate.Text = mdateTimeOfLastMessagesReceived
                    End If
                End If

                ResetUserTimeout()
            End If

        Catch ex As Exception
            MsgBox("btnRefreshMessages_Click :" & ex.Message)
        Finally
            ' Runs even after an exception, so the wait cursor never stays on.
            Cursor.Current = Cursors.Default
        End Try


    End Sub
    ''' <summary>
    ''' Turning the timer off and on again restarts its interval from zero. When the UserTimeout
    ''' setting is false, the timer is left untouched.
    ''' </summary>
    Private Sub ResetUserTimeout()
        If CBool(BeginEnd.gobjSetting.UserTimeout) Then
            mtmrUserTimeout.Enabled = False 'close the form when time is up
            mtmrUserTimeout.Enabled = True
        End If
    End Sub
#Region "Handling acknowledging messages or instructions"

    ''' <summary>
    ''' Handles acknowledgements from both child forms. The server call must succeed before the
    ''' local table changes, so a failed call leaves the row as it was.
    ''' </summary>
    Private Sub mfrmMessageDisplay_UserHasAcknowledged(ByVal szMessageID As String) Handles mfrmMessageDisplay.UserHasAcknowledged, mfrmPalletList.UserHasAcknowledged
        Dim szError As String = ""
        Dim drv As DataRow
        Try
            If (Not BeginEnd.gwebKiwi.AcknowledgeMessage(BeginEnd.gszUserName, BeginEnd.gszDatabaseConnection, szMessageID, Now, szError)) Then
                MsgBox("btnMessageComplete_Click :" & szError)
            Else
                For Each drv In mdatUserMessages.Tables("Messages").Rows
                    If drv("ID") = szMessageID Then
                        Select Case drv("Type")
                            Case "MSG"
                                ' A plain message disappears once acknowledged, while the other
                                ' types stay listed with Ack set to "Y", which grd_Paint outlines
                                ' in yellow. Exit For is required because enumeration cannot
                                ' continue after Remove has changed the Rows collection.
                                mdatUserMessages.Tables("Messages").Rows.Remove(drv)
                            Case "INS", "PLO", "PCC", "PCT", "PLA", "POV"
                                drv("Ack") = "Y"
                        End Select
                        Exit For
                    End If
                Next
                ' Rebinding to the full table and selecting All drops any filtered copy, which
                ' would still hold the old row.
                grd.DataSource = mdatUserMessages.Tables("Messages")
                cmbFilter.SelectedIndex = 0
            End If
        Catch ex As Exception
            MsgBox("btnMessageComplete_Click :" & ex.Message)
        End Try

    End Sub
#End Region

#Region "Filter the display based on the item type"

    ''' <summary>
    ''' Skips the work while loading, when the table is missing, or when it has no rows. In those
    ''' cases the current binding stays.
    ''' </summary>
    Private Sub cmbFilter_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbFilter.SelectedIndexChanged
        Dim datTable As DataTable
        Dim drv As DataRow

        Try
            If mbFormIsLoading Then
                Exit Sub
            End If
            If Not mdatUserMessages.Tables.Contains("Messages") Then
                Exit Sub
            End If
            If mdatUserMessages.Tables("Messages").Rows.Count = 0 Then
                Exit Sub
            End If
            datTable = New DataTable
            ' Clone copies only the schema. ImportRow then adds copies of the rows whose Type
            ' equals the selected code, so edits to these copies do not reach mdatUserMessages.
            datTable = mdatUserMessages.Tables("Messages").Clone
            If CType(cmbFilter.SelectedItem, ComboxItem).Type = "ALL" Then
                grd.DataSource = mdatUserMessages.Tables("Messages")
            Else
                For Each drv In mdatUserMessages.Tables("Messages").Rows
                    If drv("Type") = CType(cmbFilter.SelectedItem, ComboxItem).Type Then
                        datTable.ImportRow(drv)
                    End If
                Next

                grd.DataSource = datTable
            End If

            ResetUserTimeout()
        Catch ex As Exception
            MsgBox("cmbFilter_SelectedIndexChanged :" & ex.Message)
        End Try
    End Sub

#End Region

#Region "Mark the newly added user for Red cicle area and mark any acknowledged lines for Yellow circle area"

    ''' <summary>
    ''' Draws a border on the first cell of each grid row. The row's ID is looked up in the bound
    ''' table. IsNew = "Y" gives red, which stops the search, while otherwise Ack = "Y" gives
    ''' yellow, so new rows always win over acknowledged ones.
    ''' </summary>
    Private Sub grd_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles grd.Paint
        Dim szMessageID As String = ""
        Dim drv As DataRow
        Dim bNewIsFound As Boolean
        Dim bYellowIsFound As Boolean
        Dim rec As Rectangle
        Dim sb As SolidBrush
        If mbFormIsLoading Then
            Exit Sub
        End If
        sb = New SolidBrush(System.Drawing.Color.LightYellow)

        ' The cast yields Nothing when the grid is unbound, so nothing is drawn.
        If CType(grd.DataSource, DataTable) Is Nothing Then
            sb.Dispose()
            Exit Sub
        End If
        '*** Loop through grid checking for the NewMessage flag***
        For i As Integer = 0 To CType(grd.DataSource, DataTable).Rows.Count - 1
            bYellowIsFound = False
            bNewIsFound = False
            szMessageID = grd.Item(i, 0)
            For Each drv In CType(grd.DataSource, DataTable).Rows
                If szMessageID = drv("ID") Then
                    If drv("IsNew") = "Y" Then
                        bNewIsFound = True
                        Exit For
                    Else
                        If drv("Ack") = "Y" Then
                            bYellowIsFound = True
                        End If
                    End If
                End If
            Next

            If bNewIsFound Then
                ' Draws two nested rectangles for a two-pixel border. For a cell at (0,20) sized
                ' 80×18, the outer rectangle is 79×17 at (0,20), and the inner one is 77×15 at
                ' (1,21).
                rec = CType(grd, DataGrid).GetCellBounds(i, 0)
                rec.Height = rec.Height - 1
                rec.Width = rec.Width - 1
                Using penRed As New Pen(Color.Red)
                    e.Graphics.DrawRectangle(penRed, rec)
                    rec.Height = rec.Height - 2
                    rec.Width = rec.Width - 2
                    rec.X = rec.X + 1
                    rec.Y = rec.Y + 1
                    e.Graphics.DrawRectangle(penRed, rec)
                End Using

            End If
            If bYellowIsFound Then
                rec = CType(grd, DataGrid).GetCellBounds(i, 0)
                rec.Height = rec.Height - 1
                rec.Width = rec.Width - 1
                Using penYellow As New Pen(Color.Yellow)
                    e.Graphics.DrawRectangle(penYellow, rec)
                    rec.Height = rec.Height - 2
                    rec.Width = rec.Width - 2
                    rec.X = rec.X + 1
                    rec.Y = rec.Y + 1
                    e.Graphics.DrawRectangle(penYellow, rec)
                End Using

            End If
        Next
        sb.Dispose()

    End Sub

#End Region

    Private Sub UserMessages_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Show()

    End Sub
#Region " These three control is talking about the coolstore load map"

    Private Sub Label2_ParentChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label2.ParentChanged

    End Sub

    ''' <summary>
    ''' Opens the coolstore load plan with the shared inactivity timer. The button is enabled only
    ''' under the security and RF condition checked in OpenForm.
    ''' </summary>
    Private Sub btnCSLoadMap_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCSLoadMap.Click
        Dim x As New CoolstoreLoadPlan

        x = New CoolstoreLoadPlan

        x.OpenForm(mtmrUserTimeout)
    End Sub


#End Region

End Class

' Drives the RFID locations form: it opens and resets the form, loads the room list from the web
' service and reads stored location settings. It also starts two UDP listeners whose handlers pass
' each received string to the UI thread through fields and Me.Invoke. OpenForm must run first,
' because it creates the collections, data tables and listeners and stores the user-timeout timer
' that ResetUserTimeout later restarts. CloseForm undoes this by sending a stop string to the
' device's own listener numbers, so the handlers stop calling StartListening again. Sensor data
' from the listener on 998 is turned into indicator images in SentDataFromCV30UpdateUI.
Imports Symbol.Barcode
Imports System.Net.Sockets
Imports System.Data.SqlServerCe
Imports OpenNETCF.WindowsCE
Imports OpenNETCF.Threading
Imports Intermec.DataCollection
Imports Microsoft.VisualBasic
Imports System.Xml.Serialization
Imports IxnoLor.RadSqlHelper
Imports IxnoLor.BeginEnd

Partial Public Class RFIDLocations
    Inherits System.Windows.Forms.Form

#Region "Variables used internally. "

    ''' <summary>
    ''' Created in OpenForm with 999; its handler shows transaction confirmations and restarts the
    ''' user timeout.
    ''' </summary>
    Public WithEvents mobjRecievedConfirmationOfTransaction As UDPListener
    ''' <summary>
    ''' Created in OpenForm with 998; each message carries four single-digit states that
    ''' SentDataFromCV30UpdateUI maps to images.
    ''' </summary>
    Public WithEvents mobjDataAtCV30 As UDPListener
    Public WithEvents mobjMessageFromKiwiPlus As UDPListener
    Private WithEvents mfrmCV31PalletEnquiry As PalletEnquiry
    Private WithEvents mfrmCV30PalletEnquiry As CV30PalletEnquiry
    ''' <summary>
    ''' Holds the timer passed to OpenForm, so the form can restart the caller's idle countdown.
    ''' </summary>
    Private WithEvents mtmrUserTimeout As System.Windows.Forms.Timer

#End Region

    ''' <summary>
    ''' Adds string columns chosen by the table's name. A table named anything other than "RoomData"
    ''' or "RowData" gets no columns. Call it only once per table, because adding a column name that
    ''' already exists throws.
    ''' </summary>
    Private Sub FormatDataTable(ByRef dat As DataTable)

        Dim col As DataColumn

        Select Case dat.TableName
            Case "RoomData"
                col = New DataColumn("Row", System.Type.GetType("System.String"))
                dat.Columns.Add(col)
                col = New DataColumn("Order", System.Type.GetType("System.String"))
                dat.Columns.Add(col)
                col = New DataColumn("Vessel", System.Type.GetType("System.String"))
                dat.Columns.Add(col)
                col = New DataColumn("Qty", System.Type.GetType("System.String"))
                dat.Columns.Add(col)
            Case "RowData"
                col = New DataColumn("Pos", System.Type.GetType("System.String"))
                dat.Columns.Add(col)
                col = New DataColumn("Height", System.Type.GetType("System.String"))
                dat.Columns.Add(col)
                col = New DataColumn("Pallet", System.Type.GetType("System.String"))
                dat.Columns.Add(col)
                col = New DataColumn("Order", System.Type.GetType("System.String"))
                dat.Columns.Add(col)
                col = New DataColumn("Vessel", System.Type.GetType("System.String"))
                dat.Columns.Add(col)
        End Select

    End Sub

    Private ReadOnly Property AutomaticRoomPopulating() As Boolean
        Get
            Return chkAutomaticPopulatingRooms.Checked
        End Get
    End Property

    ''' <summary>
    ''' Needs a RoomItem selected in cmbMarshalLocationType. If nothing is selected, reading Room
    ''' fails.
    ''' </summary>
    Private ReadOnly Property GetCurrentRoom() As String
        Get
            Return DirectCast(cmbMarshalLocationType.SelectedItem, RoomItem).Room
        End Get
    End Property

    ''' <summary>
    ''' Gives all three received panels the same colour, so a success or error colour shows at once
    ''' beside the message text.
    ''' </summary>
    Private Sub DisplayTransactionConfirmation(ByVal szMessage As String, ByVal col As Color)

        pnlRecievedL.BackColor = col
        pnlRecievedM.BackColor = col
        pnlRecievedRQ.BackColor = col
        txtErrorMessage.Text = szMessage

    End Sub

    ''' <summary>
    ''' Errors are reported through cErrorHandler and end the method early. Finally still restores
    ''' the cursor and clears mbFormIsLoading on every path.
    ''' </summary>
    Public Sub OpenForm(ByRef tmr As System.Windows.Forms.Timer, ByVal szMode As String)

        Dim szError As String

        Try
            ' Stays True while controls are set in code, for the duration of the load.
            mbFormIsLoading = True

            Cursor.Current = Cursors.WaitCursor

            mcolRooms = New Collection
            mLocationSettings = New cLocationSettings
            mdatLastTransactions = New DataSet
            mbNewMessage = False
            ' Sets the last-message time back to a fixed past value, so any real message time
            ' later than it counts as newer.
            mdateTimeOfLastMessagesReceived = New Date(2000, 1, 1)
            chkAutomaticPopulatingRooms.Checked = False
            mszTransactionError = ""

            mbIsThereAPalletOnTheForks = False

            Me.Text = gobjSetting.DeviceIPAddress & " - Ver." & SplashScreen.ApplicationVersion

            pnlRecievedL.BackColor = Color.White
            pnlRecievedM.BackColor = Color.White
            pnlRecievedRQ.BackColor = Color.White

            ' These starting images use the same indexes (2, 9, 5, 7) as the Case Else branches in
            ' SentDataFromCV30UpdateUI. The indicators therefore look the same before the first
            ' sensor message as after an unrecognised value.
            PictureBox1.Image = ImageList1.Images(2)
            PictureBox2.Image = ImageList1.Images(9)
            PictureBox3.Image = ImageList1.Images(5)
            PictureBox4.Image = ImageList1.Images(7)
            PictureBox9.Image = ImageList1.Images(2)
            PictureBox8.Image = ImageList1.Images(9)
            PictureBox7.Image = ImageList1.Images(5)
            PictureBox6.Image = ImageList1.Images(7)

            PictureBox13.Image = ImageList1.Images(2)
            PictureBox12.Image = ImageList1.Images(9)
            PictureBox11.Image = ImageList1.Images(5)
            PictureBox10.Image = ImageList1.Images(7)

            ' A mode that matches neither value leaves the tab selection as it was.
            Select Case szMode
                Case RFIDModes.Locations.ToString
                    TabControl1.SelectedIndex = 0
                Case RFIDModes.Marshalling.ToString
                    TabControl1.SelectedIndex = 1
            End Select

            ' Removes the row query tab from the tab control every time the form opens.
            TabControl1.Controls.Remove(tabRowQuery)

            FillRoomsCollection()

            UpdateRoomCombo()

            ' The tables are created only once. If the form is reopened, the existing tables are
            ' reused, so FormatDataTable never adds the same columns twice.
            If mdatRoomData Is Nothing Then
                mdatRoomData = New DataTable
                mdatRoomData.TableName = "RoomData"
                FormatDataTable(mdatRoomData)
            End If

            If mdatRowData Is Nothing Then
                mdatRowData = New DataTable
                mdatRowData.TableName = "RowData"
                FormatDataTable(mdatRowData)
            End If

            ApplyLastTenTransactionsColumWidths()
            SetupListView()

            ' If the settings cannot be read, the method exits before the form is shown and before
            ' the listeners are created.
            If mLocationSettings.OpenRecord(GetPermanentMemoryPath, szError) = False Then
                cErrorHandler.ApplicationErrorHandler("RFIDLocations", "OpenForm", szError, True)
                Exit Sub
            End If

            If gobjSetting.IsCV31 Then ResizeScreenForCV31(Me, True, 322, 240, False)

            Me.Show()

            ' Listeners are created only while the field is Nothing, so reopening the form does
            ' not start a second listener on the same number.
            If mobjRecievedConfirmationOfTransaction Is Nothing Then
                mobjRecievedConfirmationOfTransaction = New UDPListener(999)
                mobjRecievedConfirmationOfTransaction.StartListening()
            End If

            If mobjDataAtCV30 Is Nothing Then
                mobjDataAtCV30 = New UDPListener(998)
                mobjDataAtCV30.StartListening()
            End If

            ' Stored last, so the timer is set only when every earlier step succeeded.
            mtmrUserTimeout = tmr

        Catch ex As Exception
            cErrorHandler.ApplicationErrorHandler("RFIDLocations", "OpenForm", ex.Message, True)
            Exit Sub
        Finally
            Cursor.Current = Cursors.Default
            mbFormIsLoading = False
        End Try

    End Sub

#Region "Display message"

    Private Sub DisplayUsersMessages()

        Try

            Dim objMessage As UserMessage

            lvwMessages.Items.Clear()
            ' NewMessageAlert runs only when at least one message exists. With an empty or missing
            ' collection the list is simply cleared.
            If Not mcolMessages Is Nothing Then
                If mcolMessages.Count > 0 Then

                    For Each objMessage In mcolMessages
                        lvwMessages.Items.Add(objMessage)
                    Next

                    NewMessageAlert(mbNewMessage)

                End If

            End If

        Catch ex As Exception

            cErrorHandler.ApplicationErrorHandler("RFIDLocations", "DisplayUsersMessages", ex.Message, True)
            Exit Sub

        End Try

    End Sub

#End Region

    Private Sub GetUsersMessagesFromKiwiPlus()

        Try

            mcolMessages = New Collection

        Catch ex As Exception
            cErrorHandler.ApplicationErrorHandler("RFIDLocations", "GetUsersMessagesFromKiwiPlus", ex.Message, True)
            Exit Sub
        Finally
            Cursor.Current = Cursors.Default
        End Try

    End Sub

#Region "Get rooms collection from Server"
    Private Sub FillRoomsCollection()

        Try

            Dim szRooms As String
            Dim szError As String
            Dim objRoom As RoomItem
            Dim szaRooms() As String
            Dim szRoom As String

            ' Reset before the service call, so on failure the room list is left empty rather than
            ' holding rooms from an earlier load.
            mcolRooms = New Collection

            If Not gwebKiwi.GetRFIDRooms(gszUserName, gszDatabaseConnection, szRooms, szError) Then
                MsgBox("FillRoomsCollection :" & szError)
                Exit Sub
            End If

            ' The service returns rooms as one comma-separated string. For example, "A,B" gives
            ' two RoomItem entries, A and B, in that order. Duplicates are kept.
            szaRooms = Split(szRooms, ",")

            For Each szRoom In szaRooms
                objRoom = New RoomItem
                objRoom.Room = szRoom

                mcolRooms.Add(objRoom)
            Next

        Catch ex As Exception

            cErrorHandler.ApplicationErrorHandler("RFIDLocations", "FillRoomsCollection", ex.Message, True)
            Exit Sub

        End Try

    End Sub
#End Region

    ''' <summary>
    ''' Cleanup happens before Close_Form is raised, so whoever handles that event sees a form that
    ''' is already cleared.
    ''' </summary>
    Public Sub CloseForm()

        Try
            ' dispose of timer and set it to nothing here fixes problem where the timer would tick with a 
            ' null reference randomly. 

            Timer1.Enabled = False
            Timer1.Dispose()
            Timer1 = Nothing

            ' Clear values in form as dont want to show these when reopening the form
            txtRoom.Text = ""
            txtRow.Text = ""
            txtColumn.Text = ""
            txtHeight.Text = ""
            txtPalletNumberL.Text = ""
            txtEventType.Text = ""
            txtErrorMessage.Text = ""

            ' Clear the last transaction grid. Stop the problem of it showing values from
            ' previous transactions
            Me.datLastTransactions.DataSource = Nothing
            Me.datLastTransactions.Refresh()

            ' Sends the stop string to the device's own 999, 998 and 997. The handlers return
            ' without calling StartListening again when they receive it, so the listeners stop
            ' instead of waiting for more data.
            SendMessage(gobjSetting.DeviceIPAddress, 999, mszStopListening, "")
            SendMessage(gobjSetting.DeviceIPAddress, 998, mszStopListening, "")
            SendMessage(gobjSetting.DeviceIPAddress, 997, mszStopListening, "")

            RaiseEvent Close_Form()

        Catch ex As Exception
            cErrorHandler.ApplicationErrorHandler("RFIDLocations", "CloseForm", ex.Message, True)
            Exit Sub
        End Try

    End Sub

    ''' <summary>
    ''' The style applies only to a bound table named "LastTenTransactions", matching each column by
    ''' name. The five widths add up to 290 pixels.
    ''' </summary>
    Private Sub ApplyLastTenTransactionsColumWidths()
        Dim TextCol As DataGridTextBoxColumn
        Dim MyDataGridTableStyle As New DataGridTableStyle
        Dim szName As String = ""
        Dim szHeader As String = ""
        Dim intWidth As Integer = 0

        Try

            MyDataGridTableStyle.MappingName = "LastTenTransactions"

            For intLoop As Integer = 1 To 5

                TextCol = New DataGridTextBoxColumn()
                Select Case intLoop
                    Case 1
                        szName = "row"
                        szHeader = "Row"
                        intWidth = 30
                    Case 2
                        szName = "level"
                        szHeader = "Level"
                        intWidth = 40
                    Case 3
                        szName = "position"
                        szHeader = "Pos"
                        intWidth = 40
                    Case 4
                        szName = "datetime"
                        szHeader = "Date Time"
                        intWidth = 120
                    Case 5
                        szName = "mode"
                        szHeader = "Mode"
                        intWidth = 60
                    Case Else

                End Select

                TextCol.MappingName = szName
                TextCol.HeaderText = szHeader
                TextCol.Width = intWidth
                MyDataGridTableStyle.GridColumnStyles.Add(TextCol)

            Next

            ' Add Style to DataGrid...
            datLastTransactions.TableStyles.Add(MyDataGridTableStyle)

        Catch ex As Exception

        End Try

    End Sub

#Region "Received Confirmation Of Transaction"
    ''' <summary>
    ''' Runs on the listener's thread, so the text is stored in a field and the display is updated
    ''' through Me.Invoke on the UI thread.
    ''' </summary>
    Private Sub mobjRecievedConfirmationOfTransaction_RecievedData(ByVal szData As String) Handles mobjRecievedConfirmationOfTransaction.RecievedData

        Try

            ' The stop string from CloseForm ends the cycle here, before StartListening is called
            ' again. Exit Sub still runs Finally, so the stop string also restarts the user
            ' timeout.
            If szData = mszStopListening Then Exit Sub

            mszRecievedConfirmationOfTransactionMessageToDisplay = szData
            Me.Invoke(New EventHandler(AddressOf ReceivedConfirmationOfTransactionUpdateUI))

            ' Called again after each message, so the listener waits for the next one.
            mobjRecievedConfirmationOfTransaction.StartListening()

        Catch ex As Exception

            MsgBox("mobjRecievedConfirmationOfTransaction_RecievedData :" & ex.Message)
            Exit Sub

        Finally

            If gobjSetting.UserTimeout Then ResetUserTimeout()

        End Try

    End Sub
#End Region

    ''' <summary>
    ''' Turning the timer off and on restarts its countdown from the full interval, so incoming data
    ''' counts as activity.
    ''' </summary>
    Private Sub ResetUserTimeout()
        If gobjSetting.UserTimeout Then
            mtmrUserTimeout.Enabled = False
            mtmrUserTimeout.Enabled = True
        End If
    End Sub

#Region "SentDataFromCV30"
    Private Sub mobjSentDataFromCV30_RecievedData(ByVal szData As String) Handles mobjDataAtCV30.RecievedData

        Try

            ' As with the confirmation listener, the stop string is neither displayed nor followed
            ' by another StartListening.
            If szData = mszStopListening Then Exit Sub

            mszDataAtCV30MessageToDisplay = szData
            Me.Invoke(New EventHandler(AddressOf SentDataFromCV30UpdateUI))

            mobjDataAtCV30.StartListening()

        Catch ex As Exception
            cErrorHandler.ApplicationErrorHandler("RFIDLocations", "mobjSentDataFromCV30", ex.Message, True)
            Exit Sub
        End Try

    End Sub

    ''' <summary>
    ''' Reads the first four characters as digit states. For example, "1021" sets UpperLeft 1 to
    ''' image 1, UpperRight 0 to image 8, Forks 2 (Case Else) to image 5, and LowerRight 1 to image
    ''' 7, each on three picture boxes at once.
    ''' </summary>
    Private Sub SentDataFromCV30UpdateUI(ByVal sender As Object, ByVal e As EventArgs)

        Dim UpperLeft As Integer
        Dim UpperRight As Integer
        Dim Forks As Integer
        Dim LowerRight As Integer

        Try

            ' If a character is not a number, or the string is shorter than four characters, CLng
            ' throws. The inner Catch then keeps the values parsed so far and leaves the rest at
            ' 0. For example, "1x" gives UpperLeft 1, with UpperRight, Forks and LowerRight all 0.
            Try
                UpperLeft = CLng(Mid(mszDataAtCV30MessageToDisplay, 1, 1))
                UpperRight = CLng(Mid(mszDataAtCV30MessageToDisplay, 2, 1))
                Forks = CLng(Mid(mszDataAtCV30MessageToDisplay, 3, 1))
                LowerRight = CLng(Mid(mszDataAtCV30MessageToDisplay, 4, 1))
            Catch
            Finally
                ' The shared field is cleared even when parsing fails, so a later call never
                ' reuses old data.
                mszDataAtCV30MessageToDisplay = ""
            End Try

            Select Case UpperLeft
                Case 0
                    PictureBox1.Image = ImageList1.Images(0)
                    PictureBox9.Image = ImageList1.Images(0)
                    PictureBox13.Image = ImageList1.Images(0)
                Case 1
                    PictureBox1.Image = ImageList1.Images(1)
                    PictureBox9.Image = ImageList1.Images(1)
                    PictureBox13.Image = ImageList1.Images(1)
                Case Else
                    PictureBox1.Image = ImageList1.Images(2)
                    PictureBox9.Image = ImageList1.Images(2)
                    PictureBox13.Image = ImageList1.Images(2)
            End Select
            ' UpperRight and LowerRight have only two cases: 0, and any other value.
            Select Case UpperRight
                Case 0
                    PictureBox2.Image = ImageList1.Images(8)
                    PictureBox8.Image = ImageList1.Images(8)
                    PictureBox12.Image = ImageList1.Images(8)
                Case Else
                    PictureBox2.Image = ImageList1.Images(9)
                    PictureBox8.Image = ImageList1.Images(9)
                    PictureBox12.Image = ImageList1.Images(9)
            End Select
            Select Case Forks
                Case 0
                    PictureBox3.Image = ImageList1.Images(3)
                    PictureBox7.Image = ImageList1.Images(3)
                    PictureBox11.Image = ImageList1.Images(3)
                Case 1
                    PictureBox3.Image = ImageList1.Images(4)
                    PictureBox7.Image = ImageList1.Images(4)
                    PictureBox11.Image = ImageList1.Images(4)
                Case Else
                    PictureBox3.Image = ImageList1.Images(5)
                    PictureBox7.Image = ImageList1.Images(5)
                    PictureBox11.Image = ImageList1.Images(5)
            End Select
            Select Case LowerRight
                Case 0
                    PictureBox4.Image = ImageList1.Images(6)
                    PictureBox6.Image = ImageList1.Images(6)
                    PictureBox10.Image = ImageList1.Images(6)
                Case Else
                    PictureBox4.Image = ImageList1.Images(7)
                    PictureBox6.Image = ImageList1.Images(7)
                    PictureBox10.Image = ImageList1.Images(7)
            End Select

        Catch ex As Exception
            cErrorHandler.ApplicationErrorHandler("RFIDLocations", "SentDataFromCV30UpdateUI", ex.Message, True)
            Exit Sub
        End Try

    End Sub
#End Region

End Class

' Records pallet temperatures on a handheld form in either live or batch mode; the mode is chosen
' by a radio button and stored in settings. In live mode, each scanned or typed pallet is looked
' up through the gwebKiwi service, and its location and details fill the form. A single reading is
' then sent straight back to that service. In batch mode, readings are inserted into the local SQL
' CE table tblMelnoTiaTemperature and mirrored into mdat for the grid, then sent row by row by
' Send All. OpenForm must run first, because it hooks the scanners and stores the timeout timer
' that CloseForm re-enables. The shared flag mbFormIsLoading stops settings saves and dirty
' marking while the code itself fills controls.
Imports System.Data.SqlServerCe

Public Class TempRecord

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

#Region " Module Level Variables "
    ''' <summary>
    ''' Raw text of the latest scan, or the pallet text copied from the box; FormatPallet reads it
    ''' to produce PalletNumber.
    ''' </summary>
    Private mszScan As String = String.Empty
    ''' <summary>
    ''' Caller's user-timeout timer. It is held here so it can be paused while the form is open and
    ''' restarted by CloseForm.
    ''' </summary>
    Private mtmrUserTimeout As Timer
    Private mobjOSD As OnScreenData
    ''' <summary>
    ''' Sent with each live reading as the row-changed flag.
    ''' </summary>
    Private mbRowIsDirty As Boolean = False
    ''' <summary>
    ''' True while OpenForm or ProcessPalletEnquiry is writing controls, so change handlers can tell
    ''' code changes from user edits.
    ''' </summary>
    Private mbFormIsLoading As Boolean
    ''' <summary>
    ''' Grid copy of tblMelnoTiaTemperature. GetBatchedData rebuilds it from the database, so it is
    ''' never the only record of a reading.
    ''' </summary>
    Private mdat As DataTable
#End Region

#Region " Module Level Properties "
    Private ReadOnly Property BatchMode() As Boolean
        Get
            Return MyClass.radBatchMode.Checked
        End Get
    End Property

    ''' <summary>
    ''' Reads and writes txtPalletNumber directly, so setting it also changes what the user sees.
    ''' </summary>
    Private Property PalletNumber() As String
        Get
            Return MyClass.txtPalletNumber.Text
        End Get
        Set(ByVal Value As String)
            MyClass.txtPalletNumber.Text = Value
        End Set
    End Property
#End Region

#Region " Public methods "
    ''' <summary>
    ''' Setting mbFormIsLoading first makes radBatchMode_CheckedChanged return early when the radio
    ''' buttons are set from settings below. Without it, opening the form would re-save settings and
    ''' run the screen setup twice. Finally clears the flag even if setup throws.
    ''' </summary>
    Public Function OpenForm(ByVal bUseOSD As Boolean, ByRef tmr As Timer)
        Try
            mbFormIsLoading = True
            If Not BeginEnd.OnOpenFormCheck(20) Then
            End If
            Me.pvteSetupScanner()
            Me.mtmrUserTimeout = tmr
            ' The timer stays off while this form is open; CloseForm turns it back on only if the
            ' UserTimeout setting is true.
            Me.mtmrUserTimeout.Enabled = False

            MyClass.radBatchMode.Checked = BeginEnd.gobjSetting.MelnoTiaTempRecordBatchMode
            MyClass.radLive.Checked = Not (MyClass.radBatchMode.Checked)
            If BeginEnd.gobjSetting.MelnoTiaTempRecordBatchMode Then
                Me.BatchModeScreen()
            Else
                Me.LiveModeScreen()
            End If
            Me.txtPalletNumber.Text = ""
            Me.txtPalletNumber.Focus()
            Me.Show()
        Catch ex As System.Exception
            cErrorHandler.ApplicationErrorHandler("TempRecord", "OpenForm", ex.Message, True)
        Finally
            mbFormIsLoading = False
        End Try
    End Function

    ''' <summary>
    ''' Each call replaces mdat with a new empty table and binds it to grd, so earlier rows
    ''' disappear from the grid until GetBatchedData refills them. Maturity is a grid column that
    ''' GetBatchedData never fills.
    ''' </summary>
    Private Sub PrepDataTable()
        mdat = New DataTable("Data")
        mdat.Columns.Add(New DataColumn("TemperatureID"))
        mdat.Columns.Add(New DataColumn("Pallet"))
        mdat.Columns.Add(New DataColumn("Temp"))
        mdat.Columns.Add(New DataColumn("Location"))
        mdat.Columns.Add(New DataColumn("Row"))
        mdat.Columns.Add(New DataColumn("Col"))
        mdat.Columns.Add(New DataColumn("Hei"))
        mdat.Columns.Add(New DataColumn("Maturity"))
        MyClass.grd.DataSource = mdat
    End Sub

    ''' <summary>
    ''' Shows the grid and the Add and Delete buttons, hides the live-lookup labels, and narrows
    ''' txtTemp. It then reloads any readings already stored on the device.
    ''' </summary>
    Private Sub BatchModeScreen()
        Dim szErrorMessage As String = String.Empty
        MyClass.Label3.Visible = False
        MyClass.Label8.Visible = False
        MyClass.Label7.Visible = False
        MyClass.Label9.Visible = False
        MyClass.Label11.Visible = False
        MyClass.Label10.Visible = False
        MyClass.lblIsoDate.Visible = False
        MyClass.lblSize.Visible = False
        MyClass.lblVariety.Visible = False
        MyClass.lblPackType.Visible = False
        MyClass.lblCoolAreaMinutes.Visible = False
        MyClass.lblHolds.Visible = False
        MyClass.grd.Visible = True
        MyClass.btnSend.Text = "Send All"
        MyClass.txtTemp.Size = New Drawing.Size(40, 20)
        MyClass.btnAdd.Visible = True
        MyClass.btnDelete.Visible = True
        MyClass.Label12.Visible = True

        Me.PrepDataTable()
        ' bDisplay is False because PrepDataTable has already bound the new mdat to grd.
        If Not GetBatchedData(False, szErrorMessage) Then
            MsgBox(szErrorMessage)
            Exit Sub
        End If
        ' With stored rows, the user chooses between keeping them and discarding them. Answering
        ' No runs ResetForm, which deletes them from the database as well as from the grid.
        If mdat.Rows.Count > 0 Then
            Dim dr As MsgBoxResult = MsgBox("You have existing Temperature Data, do you wish to load?", MsgBoxStyle.YesNo, "Existing Data")
            If dr = MsgBoxResult.No Then
                Me.ResetForm()
            Else
                MyClass.grd.DataSource = mdat
            End If
        End If

    End Sub

    ''' <summary>
    ''' Reverses BatchModeScreen. It still calls PrepDataTable, so the grid table is emptied but the
    ''' stored readings are left alone.
    ''' </summary>
    Private Sub LiveModeScreen()
        MyClass.Label3.Visible = True
        MyClass.Label8.Visible = True
        MyClass.Label7.Visible = True
        MyClass.Label9.Visible = True
        MyClass.Label11.Visible = True
        MyClass.Label10.Visible = True
        MyClass.lblIsoDate.Visible = True
        MyClass.lblSize.Visible = True
        MyClass.lblVariety.Visible = True
        MyClass.lblPackType.Visible = True
        MyClass.lblCoolAreaMinutes.Visible = True
        MyClass.lblHolds.Visible = True
        MyClass.grd.Visible = False
        MyClass.btnSend.Text = "Send"
        Me.PrepDataTable()
        MyClass.txtTemp.Size = New Drawing.Size(104, 20)
        MyClass.btnAdd.Visible = False
        MyClass.btnDelete.Visible = False
        MyClass.Label12.Visible = False

    End Sub

    ''' <summary>
    ''' Unhooks the scanners before closing, so a later scan cannot reach this form through
    ''' pvteProcessScan.
    ''' </summary>
    Private Sub CloseForm()
        Me.pvteUnSetupScanner()

        If CBool(BeginEnd.gobjSetting.UserTimeout) Then
            Me.mtmrUserTimeout.Enabled = True
        End If
        Me.Close()
    End Sub
#End Region

#Region " Private methods "
#Region " Scanner event handlers "
    ''' <summary>
    ''' Both global scanners route to the same handler; either one may be Nothing and is then
    ''' skipped.
    ''' </summary>
    Private Sub pvteSetupScanner()
        If Not BeginEnd.gobjScanner1 Is Nothing Then
            AddHandler BeginEnd.gobjScanner1.OnScan, AddressOf pvteProcessScan
        End If
        If Not BeginEnd.gobjScanner2 Is Nothing Then
            AddHandler BeginEnd.gobjScanner2.OnScan, AddressOf pvteProcessScan
        End If
    End Sub

    ''' <summary>
    ''' Scanner events may arrive off the UI thread. The scan is stored in mszScan first, then
    ''' Invoke runs pvteUpdateUi on the form's thread to read it. If the form is hidden, the handler
    ''' unhooks itself instead, and any failure there is swallowed.
    ''' </summary>
    Private Sub pvteProcessScan(ByVal szScan As String)
        If Me.Visible Then
            mszScan = szScan.ToString()
            Me.Invoke(New EventHandler(AddressOf pvteUpdateUi))
        Else
            Try
                Me.pvteUnSetupScanner()
            Catch ex As System.Exception
                Return
            End Try
        End If
    End Sub

    Private Sub pvteUpdateUi(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim szErrorMessage As String = String.Empty
        ' DealWithScan reports errors only through szErrorMessage, which is shown here.
        If Not DealWithScan(szErrorMessage) Then
            cErrorHandler.ApplicationErrorHandler("TempRecord", "pvteUpdateUi", szErrorMessage, True)
        End If

        If Not BeginEnd.OnOpenFormCheck(20) Then
        End If
    End Sub

    ''' <summary>
    ''' RemoveHandler with AddressOf the same method matches the delegates added in
    ''' pvteSetupScanner, so each subscription is removed.
    ''' </summary>
    Private Sub pvteUnSetupScanner()
        If Not BeginEnd.gobjScanner1 Is Nothing Then
            RemoveHandler BeginEnd.gobjScanner1.OnScan, AddressOf pvteProcessScan
        End If
        If Not BeginEnd.gobjScanner2 Is Nothing Then
            RemoveHandler BeginEnd.gobjScanner2.OnScan, AddressOf pvteProcessScan
        End If
    End Sub
#End Region

    ''' <summary>
    ''' A 20-character scan keeps characters 13 to 20, for example the last eight characters of a
    ''' 20-digit label. Any other length is converted to an integer and back, so "00012345" becomes
    ''' "12345". A non-numeric or too-large value throws, and the caller must catch it.
    ''' </summary>
    Private Sub FormatPallet()
        Dim nLen As Integer = mszScan.Length
        If nLen = 20 Then
            'MelnoTia values are 13 - 8 characters long 
            PalletNumber = Mid(mszScan.ToString(), 13, 8)
        Else
            PalletNumber = CStr(CInt(mszScan.ToString()))
        End If
    End Sub

#Region " Enquire "
    ''' <summary>
    ''' Turns mszScan into PalletNumber, then either moves to txtRow for batch entry or runs the
    ''' live lookup. If an exception is caught, the message gets a ":" prefix and the function falls
    ''' through, returning the default False.
    ''' </summary>
    Private Function DealWithScan(ByRef szErrorMessage As String) As Boolean
        Try
            Me.FormatPallet()
            If BatchMode Then
                Me.txtRow.Focus()
                Me.txtRow.SelectAll()
            Else
                If Not ProcessPalletEnquiry(szErrorMessage) Then Return False
            End If
            Return True
        Catch ex As System.Exception
            szErrorMessage = ":" & ex.Message
        End Try
    End Function

    ''' <summary>
    ''' Validates the form, inserts one row, then rebuilds mdat and the grid from the table. Row,
    ''' column, height and temperature are stored as the typed text.
    ''' </summary>
    Private Function SavePallet(ByRef szErrorMessage As String) As Boolean
        Dim sqlcmd As SqlCeCommand
        Dim szSQL As String = String.Empty
        Try

            Try
                If Not FormIsValid(szErrorMessage) Then Return False

                sqlcmd = BeginEnd.gcnn.CreateCommand
                sqlcmd.CommandText = "INSERT INTO tblMelnoTiaTemperature (fldRow, fldColumn, fldHeight, fldTemp, fldItem, fldDateTime, fldUserName) " & _
                                     "VALUES (@Row, @Column, @Height, @Temp, @Item, @DateTime, @UserName)"
                sqlcmd.Parameters.Add(New SqlCeParameter("@Row", Me.txtRow.Text))
                sqlcmd.Parameters.Add(New SqlCeParameter("@Column", Me.txtColumn.Text))
                sqlcmd.Parameters.Add(New SqlCeParameter("@Height", Me.txtHeight.Text))
                sqlcmd.Parameters.Add(New SqlCeParameter("@Temp", Me.txtTemp.Text))
                sqlcmd.Parameters.Add(New SqlCeParameter("@Item", Me.txtPalletNumber.Text))
                ' The timestamp is stored as text in day/month/year order on a 12-hour clock with
                ' an AM/PM marker.
                sqlcmd.Parameters.Add(New SqlCeParameter("@DateTime", Now.ToString("dd/MM/yyyy hh:mm:ss tt")))
                sqlcmd.Parameters.Add(New SqlCeParameter("@UserName", BeginEnd.gobjSetting.LogonLastUserName))
                sqlcmd.ExecuteNonQuery()

                If Not GetBatchedData(True, szErrorMessage) Then
                    Return False
                End If
                Return True

            Catch ex As SqlCeException
                RadSqlHelper.GetSqlError(ex, szErrorMessage)
            Catch ex As System.Exception
                szErrorMessage = ex.Message
            End Try
        Finally
            ' The outer Finally disposes the command whether the insert succeeded, failed
            ' validation or threw.
            If sqlcmd Is Nothing Then
            Else
                sqlcmd.Dispose()
            End If
            sqlcmd = Nothing
            GC.Collect()
        End Try
    End Function

    ''' <summary>
    ''' Rebuilds mdat from every row in tblMelnoTiaTemperature. If bDisplay is True, it also rebinds
    ''' grd. It returns False with a "GetBatchedData :" message only when the query itself fails.
    ''' </summary>
    Private Function GetBatchedData(ByVal bDisplay As Boolean, ByRef szErrorMessage As String) As Boolean
        Dim sqlcmd As SqlCeCommand
        Dim sqlDr As SqlCeDataReader
        Dim szSQL As String
        Dim drDat As DataRow
        Try
            Me.mdat.Rows.Clear()

            szSQL = "SELECT * FROM tblMelnoTiaTemperature"
            sqlcmd = BeginEnd.gcnn.CreateCommand

            sqlcmd.CommandText = szSQL
            sqlcmd.CommandType = CommandType.Text

            sqlDr = sqlcmd.ExecuteReader
            Do While (sqlDr.Read())
                Try
                    drDat = mdat.NewRow()
                    drDat.Item("TemperatureID") = sqlDr.Item("fldTemperatureID")
                    drDat.Item("Pallet") = sqlDr.Item("fldItem")
                    ' Location joins the three position fields with spaces, so row 3, column 12,
                    ' height 2 shows as "3 12 2".
                    drDat.Item("Location") = sqlDr.Item("fldRow") & " " & sqlDr.Item("fldColumn") & " " & sqlDr.Item("fldHeight")
                    drDat.Item("Temp") = sqlDr.Item("fldTemp")
                    drDat.Item("Row") = sqlDr.Item("fldRow")
                    drDat.Item("Col") = sqlDr.Item("fldColumn")
                    drDat.Item("Hei") = sqlDr.Item("fldHeight")

                    mdat.Rows.Add(drDat)
                Catch ex As System.Exception
                End Try
            Loop

            If bDisplay Then
                MyClass.grd.DataSource = mdat
            End If
            Return True
        Catch ex As System.Exception
            szErrorMessage = "GetBatchedData :" & ex.Message
        End Try
    End Function


    ''' <summary>
    ''' Deletes the reading in the grid's current row, but only if that row is selected (grd_MouseUp
    ''' selects it on tap). An empty table, or no selection, returns True with no change.
    ''' </summary>
    Private Function DeletePallet(ByRef szErrorMessage As String) As Boolean
        Dim sqlcmd As SqlCeCommand
        Dim szSQL As String = String.Empty
        Try
            If MyClass.mdat.Rows.Count = 0 Then Return True
            Cursor.Current = Cursors.WaitCursor
            If MyClass.grd.IsSelected(MyClass.grd.CurrentRowIndex) Then
                sqlcmd = BeginEnd.gcnn.CreateCommand
                sqlcmd.CommandText = "DELETE tblMelnoTiaTemperature WHERE  fldTemperatureID = @TemperatureID"
                ' Grid column 0 is TemperatureID because PrepDataTable adds that column first. The
                ' database key is therefore taken from the grid cell.
                sqlcmd.Parameters.Add(New SqlCeParameter("@TemperatureID", MyClass.grd.Item(MyClass.grd.CurrentRowIndex, 0)))
                sqlcmd.ExecuteNonQuery()
                If Not GetBatchedData(True, szErrorMessage) Then
                    Return False
                End If
            End If
            Return True
        Catch ex As SqlCeException
            RadSqlHelper.GetSqlError(ex, szErrorMessage)
        Catch ex As System.Exception
            szErrorMessage = ex.Message
        Finally
            If sqlcmd Is Nothing Then
            Else
                sqlcmd.Dispose()
            End If
            sqlcmd = Nothing
            GC.Collect()
            Cursor.Current = Cursors.Default
        End Try
    End Function

    ''' <summary>
    ''' This deletes every stored reading from tblMelnoTiaTemperature, not just the screen fields.
    ''' </summary>
    Private Sub ResetForm()
        ' Clears the entry boxes before the delete. The temperature box and the live-mode labels
        ' keep their text.
        Me.txtRow.Text = ""
        Me.txtColumn.Text = ""
        Me.txtHeight.Text = ""
        Me.txtPalletNumber.Text = ""

        Dim sqlCmd As SqlCeCommand = BeginEnd.gcnn.CreateCommand
        sqlCmd.CommandText = "DELETE tblMelnoTiaTemperature"
        sqlCmd.ExecuteNonQuery()
        Me.mdat.Rows.Clear()
        Me.grd.Invalidate()
        Me.txtPalletNumber.Focus()
        Me.txtPalletNumber.SelectAll()
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        CloseForm()
    End Sub

    ''' <summary>
    ''' In batch mode, Enter just moves to txtRow. In live mode, the typed text is copied into
    ''' mszScan, so a keyed pallet follows the same path as a scan.
    ''' </summary>
    Private Sub txtPalletNumber_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtPalletNumber.KeyDown
        Dim szErrorMessage As String = String.Empty
        If e.KeyCode = Keys.Enter Then

            If BatchMode Then
                Me.txtRow.Focus()
                Me.txtRow.SelectAll()
            Else
                mszScan = PalletNumber
                If Not DealWithScan(szErrorMessage) Then
                    cErrorHandler.ApplicationErrorHandler("TempRecord", "DealWithScan", szErrorMessage, True)
                    Me.txtPalletNumber.Focus()
                    Me.txtPalletNumber.SelectAll()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' The service returns one comma-separated string. Spaces are removed before splitting, and the
    ''' fields are read by position: 0-2 row, column, height; 3 ISO date; 4 pack type; 5 size; 6
    ''' variety; 7 holds; 8 maturity; 9 cool-area minutes. A reply with too few fields throws and
    ''' returns False with a "ProcessPalletEnquiry :" message.
    ''' </summary>
    Private Function ProcessPalletEnquiry( _
                               ByRef szErrorMessage As String) As Boolean
        Dim szHolds As String
        Dim aiRetParams() As String
        Dim szRetParams As String
        Try
            Cursor.Current = Cursors.WaitCursor
            szRetParams = String.Empty
            ' Keeps txtRow_TextChanged from marking the row dirty while the service values are
            ' written in. Finally resets the flag.
            mbFormIsLoading = True
            If Not BeginEnd.gwebKiwi.GetPalletLocation(Me.PalletNumber, szRetParams, BeginEnd.gszUserName, BeginEnd.gszDatabaseConnection, szErrorMessage) Then
                Return False
            End If
            szRetParams = Replace(szRetParams, " ", String.Empty)
            aiRetParams = Split(szRetParams, ",")
            Me.txtRow.Text = aiRetParams(0)
            Me.txtColumn.Text = aiRetParams(1)
            Me.txtHeight.Text = aiRetParams(2)
            Me.lblIsoDate.Text = aiRetParams(3)
            Me.lblPackType.Text = aiRetParams(4)
            Me.lblSize.Text = aiRetParams(5)
            Me.lblVariety.Text = aiRetParams(6)
            Me.lblMaturityInd.Text = aiRetParams(8)
            Try
                szHolds = aiRetParams(7)
                ' The holds list is semicolon-separated in the reply, because commas split the
                ' fields; it is shown with commas. Errors in this step alone are ignored.
                Me.lblHolds.Text = Replace(szHolds, ";", ",")
            Catch ex As System.Exception
            End Try
            Me.lblCoolAreaMinutes.Text = aiRetParams(9)

            Dim bCheck As Boolean = True
            ' Compares True with the result of the three empty-length tests, so this branch runs
            ' only when row, column and height all came back empty.
            If bCheck = (aiRetParams(0).Length = 0 And aiRetParams(1).Length = 0 And aiRetParams(2).Length = 0) Then
                MsgBox("Pallet has been Loaded Out, please enter the Room/Row, Column and Height before sending.", , "Pallet Loaded Out")
                Me.txtRow.Focus()
                Me.txtRow.SelectAll()
            ElseIf Me.txtRow.Text.Length = 0 Then
                Me.txtRow.Focus()
                Me.txtRow.SelectAll()
            Else
                Me.txtTemp.Focus()
                Me.txtTemp.SelectAll()
            End If

            Return True
        Catch ex As System.Exception
            szErrorMessage = "ProcessPalletEnquiry :" & ex.Message

        Finally
            Cursor.Current = Cursors.Default
            mbFormIsLoading = False
        End Try
    End Function

#End Region

#Region " Send "
    ''' <summary>
    ''' Checks run in order and the first failure sets the message. A temperature from -100 to 100
    ''' inclusive passes, so "12.5" is accepted. "150" fails the range test, and "abc" fails in
    ''' CDec; both give the same message.
    ''' </summary>
    Private Function FormIsValid(ByRef szErrorMessage As String) As Boolean
        If Me.txtTemp.Text.Length = 0 Then
            szErrorMessage = "Please enter a Temperature."
            Return False
        End If
        Try
            Dim decTemp As Decimal = CDec(Me.txtTemp.Text)
            If decTemp < -100 Or decTemp > 100 Then
                szErrorMessage = "Please enter a valid Temperature (-99.9c to 99.9c)"
                Return False
            End If
        Catch ex As System.Exception
            szErrorMessage = "Please enter a valid Temperature (-99.9c to 99.9c)"
            Return False
        End Try

        If Me.txtPalletNumber.Text.Length = 0 Then
            szErrorMessage = "Please enter a Pallet Number."
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Sends one live reading with every form field and the dirty flag. If the service refuses it,
    ''' the form is left filled so the user can retry.
    ''' </summary>
    Private Function SendData(ByRef szErrorMessage As String) As Boolean
        Try
            If Not BeginEnd.gwebKiwi.SaveMelnoTiaTemperature( _
                    Me.PalletNumber, _
                    Me.txtRow.Text, _
                    Me.txtColumn.Text, _
                    Me.txtHeight.Text, _
                    Me.lblIsoDate.Text, _
                    Me.lblPackType.Text, _
                    Me.lblSize.Text, _
                    Me.lblVariety.Text, _
                    Me.lblHolds.Text, _
                    Me.txtTemp.Text, _
                    Me.lblCoolAreaMinutes.Text, _
                    BeginEnd.gszUserName, _
                    BeginEnd.gszDatabaseConnection, _
                    BeginEnd.gobjSetting.DeviceIPAddress, _
                    lblMaturityInd.Text, _
                    mbRowIsDirty, _
                    szErrorMessage) Then
                Return False
            End If

            ' After success, all fields except the pallet number are cleared. The pallet text
            ' stays selected so the next scan or keystroke replaces it.
            Me.txtRow.Text = String.Empty
            Me.txtColumn.Text = String.Empty
            Me.txtHeight.Text = String.Empty
            Me.txtTemp.Text = String.Empty
            Me.lblIsoDate.Text = String.Empty
            Me.lblPackType.Text = String.Empty
            Me.lblSize.Text = String.Empty
            Me.lblVariety.Text = String.Empty
            Me.lblHolds.Text = String.Empty
            Me.lblCoolAreaMinutes.Text = String.Empty
            Me.lblMaturityInd.Text = String.Empty

            Me.txtPalletNumber.Focus()
            Me.txtPalletNumber.SelectAll()

            Return True
        Catch ex As System.Exception
            szErrorMessage = "SendData :" & ex.Message
        End Try
    End Function

    Private Sub btnSend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSend.Click
        Dim szErrorMessage As String = String.Empty

        ' Batch sends go straight to SendBatchedData without FormIsValid, because each row was
        ' validated when it was saved.
        If BatchMode Then
            If Not SendBatchedData(szErrorMessage) Then
                cErrorHandler.ApplicationErrorHandler("TempRecord", "SendBatchedData", szErrorMessage, True)
                Exit Sub
            End If

        Else

            'Check to see if we are submitting a new entry 
            If Not FormIsValid(szErrorMessage) Then
                cErrorHandler.ApplicationErrorHandler("TempRecord", "FormIsValid", szErrorMessage, True)
                Exit Sub
            End If

            If Not SendData(szErrorMessage) Then
                cErrorHandler.ApplicationErrorHandler("TempRecord", "btnSend_Click", szErrorMessage, True)
            Else
                ' Cleared only after a successful send, so a failed send keeps the flag for the
                ' retry.
                mbRowIsDirty = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Requires an RF connection, then sends each mdat row through the same service call as live
    ''' mode. The arguments batch mode never captures are passed as "?", with False for the
    ''' row-changed flag. The first refused row stops the loop, and its pallet number is added to
    ''' the message.
    ''' </summary>
    Private Function SendBatchedData(ByRef szErrorMessage As String) As Boolean
        Dim sqlcmd As SqlCeCommand
        Dim drDat As DataRow

        Try
            If Not BeginEnd.gobjRFConnection.IsConnected Then
                szErrorMessage = "No WiFi at this location, please move into a coverage area and try again."
                Return False
            End If
            Cursor.Current = Cursors.WaitCursor

            ' An empty table returns True without deleting anything or showing the follow-up
            ' prompt.
            If mdat.Rows.Count = 0 Then Return True

            For Each drDat In Me.mdat.Rows
                If Not BeginEnd.gwebKiwi.SaveMelnoTiaTemperature( _
                   CStr(drDat.Item("Pallet")), _
                   CStr(drDat.Item("Row")), _
                   CStr(drDat.Item("Col")), _
                   CStr(drDat.Item("Hei")), "?", "?", "?", "?", "?", _
                   drDat.Item("Temp"), "?", _
                   BeginEnd.gszUserName, _
                   BeginEnd.gszDatabaseConnection, _
                   BeginEnd.gobjSetting.DeviceIPAddress, "?", False, szErrorMessage) Then
                    szErrorMessage = szErrorMessage & ". Pallet =" & drDat.Item("Pallet").ToString()
                    Return False
                End If
            Next

            ' The local table is emptied only after every row has been accepted. Rows sent before
            ' a failure therefore remain stored and are sent again by the next Send All.
            sqlcmd = BeginEnd.gcnn.CreateCommand
            sqlcmd.CommandText = "DELETE tblMelnoTiaTemperature"
            sqlcmd.ExecuteNonQuery()

            Dim dr As MsgBoxResult = MsgBox("All samples successfully sent, do you wish to capture more?", MsgBoxStyle.YesNo, "Capture More Data")
            If dr = MsgBoxResult.Yes Then
                Me.ResetForm()
            Else
                Me.CloseForm()
            End If
            Return True
        Catch ex As System.Exception
            szErrorMessage = "SendBatchedData :" & ex.Message
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Function

#End Region

#Region "Form Controls"
    ''' <summary>
    ''' mbRowIsDirty is set only for changes made while mbFormIsLoading is False, so the fill by
    ''' OpenForm or ProcessPalletEnquiry leaves it unchanged and typing in txtRow sets it. It is
    ''' sent with each live reading and cleared after a successful send.
    ''' </summary>
    Private Sub txtRow_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtRow.TextChanged
        If Not mbFormIsLoading Then
            mbRowIsDirty = True
        End If
    End Sub

    ''' <summary>
    ''' Ignored during OpenForm. A user change saves the mode to permanent settings before switching
    ''' screens, and a failed save is reported but does not stop the switch.
    ''' </summary>
    Private Sub radBatchMode_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles radBatchMode.CheckedChanged
        If mbFormIsLoading Then
            Return
        End If
        BeginEnd.gobjSetting.MelnoTiaTempRecordBatchMode = MyClass.radBatchMode.Checked
        If Not BeginEnd.gobjSetting.SaveSettings(RadSqlHelper.GetPermanentMemoryPath) Then
            MsgBox("Failed to save your current settings.", MsgBoxStyle.OkOnly Or MsgBoxStyle.Exclamation, "Kiwi RF")
        End If
        Select Case MyClass.radBatchMode.Checked
            Case True
                BatchModeScreen()
            Case False
                LiveModeScreen()
        End Select
    End Sub

#End Region

    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        Dim szErrorMessage As String = String.Empty
        ' Batch entries need exactly 8 digits, and anything else returns without a message.
        ' FormatPallet then takes the CInt path, so leading zeros are dropped before saving.
        If Not PalletNumber.Length = 8 OrElse Not Integer.TryParse(PalletNumber, Nothing) Then Return
        mszScan = PalletNumber
        Me.FormatPallet()
        If Not SavePallet(szErrorMessage) Then
            cErrorHandler.ApplicationErrorHandler("TempRecord", "DealWithScan", szErrorMessage, True)
        End If
        Me.txtPalletNumber.Focus()
        Me.txtPalletNumber.SelectAll()
    End Sub

    ''' <summary>
    ''' In batch mode, Enter moves focus through row, column, height and then temperature. In live
    ''' mode, Enter in these boxes does nothing.
    ''' </summary>
    Private Sub txtRow_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtRow.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Me.BatchMode Then
                Me.txtColumn.Focus()
                Me.txtColumn.SelectAll()
            End If
        End If
    End Sub

    Private Sub txtColumn_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtColumn.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Me.BatchMode Then
                Me.txtHeight.Focus()
                Me.txtHeight.SelectAll()
            End If
        End If
    End Sub

    Private Sub txtHeight_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtHeight.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Me.BatchMode Then
                Me.txtTemp.Focus()
                Me.txtTemp.SelectAll()
            End If
        End If
    End Sub

    ''' <summary>
    ''' In batch mode, Enter in the temperature box saves the row like btnAdd. In live mode, it
    ''' sends the reading like btnSend.
    ''' </summary>
    Private Sub txtTemp_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtTemp.KeyDown
        Dim szErrorMessage As String = String.Empty
        If e.KeyCode = Keys.Enter Then
            If Me.BatchMode Then
                ' Same 8-digit rule and leading-zero stripping as btnAdd_Click.
                If Not PalletNumber.Length = 8 OrElse Not Integer.TryParse(PalletNumber, Nothing) Then Return
                mszScan = PalletNumber
                Me.FormatPallet()
                If Not SavePallet(szErrorMessage) Then
                    cErrorHandler.ApplicationErrorHandler("TempRecord", "DealWithScan", szErrorMessage, True)
                End If
                Me.txtPalletNumber.Focus()
                Me.txtPalletNumber.SelectAll()

            Else
                'Check to see if we are submitting a new entry 
                If Not FormIsValid(szErrorMessage) Then
                    cErrorHandler.ApplicationErrorHandler("TempRecord", "FormIsValid", szErrorMessage, True)
                    Exit Sub
                End If

                If Not SendData(szErrorMessage) Then
                    cErrorHandler.ApplicationErrorHandler("TempRecord", "btnSend_Click", szErrorMessage, True)
                Else
                    mbRowIsDirty = False
                End If
            End If
        End If
    End Sub


    ''' <summary>
    ''' Reports a failure under the "DealWithScan" label, like the other batch handlers, and returns
    ''' focus to the pallet box only then.
    ''' </summary>
    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        Dim szErrorMessage As String = String.Empty
        If Not DeletePallet(szErrorMessage) Then
            cErrorHandler.ApplicationErrorHandler("TempRecord", "DealWithScan", szErrorMessage, True)
            Me.txtPalletNumber.Focus()
            Me.txtPalletNumber.SelectAll()
        End If

    End Sub

    ''' <summary>
    ''' Tapping the grid selects the whole current row, which DeletePallet requires. Errors, such as
    ''' having no current cell, are ignored.
    ''' </summary>
    Private Sub grd_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles grd.MouseUp
        Try
            Me.grd.Select(Me.grd.CurrentCell.RowNumber)
        Catch ex As System.Exception
        End Try
    End Sub
#End Region
End Class

''' <summary>
''' Checks pallet numbers, scanned or typed, against the pallets allocated to an order. OpenForm
''' hooks both scanners' OnScan events, fits the layout to CV30 or CV31 screens, pauses the shared
''' user-timeout timer and shows the form. Pressing Enter on an order loads its pallets into a
''' DataSet and shows the row count. Each pallet is then looked up in the first column of the first
''' table, and mnResult records a match or a miss; picStatus paints a traffic light from that value
''' until Timer1 clears it. Closing removes the scanner handlers and restarts the timeout timer
''' before the form is hidden.
''' </summary>
Public Class OrderValidation : Inherits System.Windows.Forms.Form

    ' PRIVATE
        Private mszScan As String
        ''' <summary>
        ''' Stays Nothing until an order is entered, so pvteProcessPallet refuses pallet checks
        ''' before then.
        ''' </summary>
        Private mdstAllocatedPallets As DataSet
        ''' <summary>
        ''' Read only by picStatus_Paint. It is set back to 0 when a new order loads and when Timer1
        ''' ticks.
        ''' </summary>
        Private mnResult As Integer '0.. no response, 1.. pallet found on order, 2.. pallet not found on order
        ''' <summary>
        ''' Belongs to the caller and is kept so closeForm can enable it again.
        ''' </summary>
        Private mtmrUserTimeout As Windows.Forms.Timer 'Global timer passed into this form to reset after close
        ''' <summary>
        ''' Set once and never cleared, so reopening the hidden form does not apply the CV31 resize
        ''' a second time.
        ''' </summary>
        Private mbHasBeenResized As Boolean

        ' CONSTRUCTOR
        Public Sub New()
            Me.InitializeComponent()
        End Sub 'New

    ' PROPERTIES
        Private Property PalletNumber() As String
            Get
                Return txtPalletNumber.Text
            End Get
            Set(ByVal Value As String)
                txtPalletNumber.Text = Value
            End Set
        End Property
        Private Property OrderNumber() As String
            Get
                Return txtOrder.Text
            End Get
            Set(ByVal Value As String)
                txtOrder.Text = Value
            End Set
        End Property
        Private Property NumberOfPallets() As Integer
            Get
                Return CType(lblNumberOfPallets.Text, Integer)
            End Get
            Set(ByVal Value As Integer)
                lblNumberOfPallets.Text = Value.ToString
            End Set
        End Property
    ' FUNCTIONS

        Public Sub OpenForm(ByRef tmr As Windows.Forms.Timer)
            If Not BeginEnd.OnOpenFormCheck(20) Then
            End If

            'Set up the Scanner
            pvteSetupScanner()
            'If the scanner is the CV30, resize the form
            If gobjSetting.IsCV30 Then CV30OrderValidation()
            'Resize the form for the CV31 (400 X 640 screen)
            If gobjSetting.IsCV31 AndAlso Not mbHasBeenResized Then
                RadSqlHelper.ResizeScreenForCV31(Me, True, 0, 0, False)
                mbHasBeenResized = True 'gaurd wont allow it to be done again
            End If
            ' Define the timeout timer and disable it
            mtmrUserTimeout = tmr
            ' The caller's timeout stays off while this form is open; closeForm turns it back on
            ' only when the UserTimeout setting is on.
            mtmrUserTimeout.Enabled = False
            'Show the Order Validation Form.

            Me.Show()
            ' Selecting the old text means a newly typed order replaces it.
            Me.txtOrder.SelectAll()
            Me.txtOrder.Focus()
        End Sub
        ''' <summary>
        ''' Uses fixed pixel positions for a CV30 screen. Unlike the CV31 resize it has no guard, so
        ''' it runs again on every OpenForm.
        ''' </summary>
        Private Sub CV30OrderValidation()
            '
            '   Summary:    This is a resize of the form, so it fits into a CV30 screen
            '
            Me.Size = New Size(328, 216)
            'lblReq_Lbl
            lblOrder.Location = New Point(48, 8)
            lblOrder.Size = New Size(76, 16)
            'txtReq
            txtOrder.Location = New Point(128, 5)
            txtOrder.Size = New Size(132, 20)
            'Label1
            Me.Label1.Location = New Point(48, 32)
            Me.Label1.Size = New Size(92, 16)
            'lblNumberOfPallets
            Me.lblNumberOfPallets.Location = New Point(132, 32)
            Me.lblNumberOfPallets.Size = New Size(76, 16)
            'Label4
            Label4.Location = New Point(48, 56)
            Label4.Size = New Size(60, 20)

            'txtPalletNumber
            txtPalletNumber.Location = New Point(128, 56)
            txtPalletNumber.Size = New Size(132, 20)
            'picStatus
            picStatus.Location = New Point(72, 84)
            picStatus.Size = New Size(160, 52)
            'Label2
            Label2.Location = New Point(56, 144)
            Label2.Size = New Size(212, 40)
            'btnClose
            btnClose.Location = New Point(232, 184)
            btnClose.Size = New Size(80, 28)
        End Sub
        Public Sub closeForm()

            ' OpenForm adds the handlers on every open, so without this removal they would pile up
            ' and each scan would be processed more than once.
            pvteUnSetupScanner()
            If gobjSetting.UserTimeout Then
                mtmrUserTimeout.Enabled = True 'reset and restart the time out
            End If
        End Sub

        Private Sub pvteProcessScan(ByVal szScan As String)

            ' A scan that arrives while the form is hidden detaches the handlers instead of being
            ' processed.
            If Me.Visible Then

                ' Define the form level variable 
                mszScan = szScan

                'Send the scan to the form
                Me.Invoke(New System.EventHandler(AddressOf Me.pvteUpdateUi))

            Else
                'Release the Scanners
                Try
                    pvteUnSetupScanner()
                Catch ex As Exception
                    ' Not much we can do here
                End Try
            End If

        End Sub
        ''' <summary>
        ''' Runs on the UI thread through Invoke. The scan is written into the textbox and read back
        ''' through PalletNumber, so scanned and typed pallets take the same path.
        ''' </summary>
        Private Sub pvteUpdateUi(ByVal sender As Object, ByVal e As System.EventArgs)

            txtPalletNumber.Text = mszScan
            Dim szErrorMessage As String
            pvteProcessPallet(Me.PalletNumber, szErrorMessage)

            ' Start the timeout again
            If Not BeginEnd.OnOpenFormCheck(20) Then Exit Sub

        End Sub
        Private Sub pvteProcessPallet(ByVal szPalletNumber As String, ByRef szErrorMessage As String)
            Try

                ' No order loaded yet, or the order query left no tables. The user is told to
                ' enter an order and no status is shown.
                If mdstAllocatedPallets Is Nothing OrElse mdstAllocatedPallets.Tables.Count < 1 Then
                    cErrorHandler.ApplicationErrorHandler("OrderValidation", "pvteProcessPallet", _
                                            "Please enter an Order. No pallets to validate against", True)
                    Exit Sub
                End If


                Dim dtrPallets() As DataRow
                Dim szPalletNo As String

                ' A 20-character barcode is cut down to its last 8 characters, from index 12 on;
                ' for example "ABCDEFGHIJKL12345678" becomes "12345678". Input of any other length
                ' is matched as it stands.
                If szPalletNumber.Length = 20 Then
                    szPalletNo = szPalletNumber.Substring(12)
                Else
                    szPalletNo = szPalletNumber
                End If

                'Filter the dataset to pick up pallets matching
                'the scanned pallet

                With mdstAllocatedPallets.Tables(0)
                    ' The filter matches on the first column by its name, whatever that name is.
                    ' Single quotes are doubled so the DataTable expression stays valid; for
                    ' example O'1 becomes the literal 'O''1'.
                    dtrPallets = .Select(.Columns(0).ColumnName & "='" & szPalletNo.Replace("'", "''") & "'")

                    If Not dtrPallets Is Nothing AndAlso dtrPallets.Length > 0 Then
                        mnResult = 1
                    Else
                        mnResult = 2
                    End If
                End With

                ' Invalidate makes picStatus_Paint draw the light for the new mnResult. Enabling
                ' Timer1 starts the countdown that later clears it.
                picStatus.Visible = True
                picStatus.Invalidate()
                Timer1.Enabled = True

            Catch ex As Exception
                cErrorHandler.ApplicationErrorHandler("OrderValidation", "pvteProcessPallet", ex.Message, True)

            End Try

        End Sub

        Private Sub pvteSetupScanner()
            If Not gobjScanner1 Is Nothing Then
                ' Both scanners feed the same handler, so a scan from either one is treated the
                ' same way.
                AddHandler gobjScanner1.OnScan, AddressOf Me.pvteProcessScan
            End If
            If Not gobjScanner2 Is Nothing Then
                AddHandler gobjScanner2.OnScan, AddressOf Me.pvteProcessScan
            End If
        End Sub

        Private Sub pvteUnSetupScanner()
            If Not gobjScanner1 Is Nothing Then
                RemoveHandler gobjScanner1.OnScan, AddressOf Me.pvteProcessScan
            End If
            If Not gobjScanner2 Is Nothing Then
                RemoveHandler gobjScanner2.OnScan, AddressOf Me.pvteProcessScan
            End If

        End Sub

        ''' <summary>
        ''' The form is hidden, not disposed, so the loaded order and its pallet DataSet are still
        ''' there when OpenForm shows it again.
        ''' </summary>
        Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
            closeForm()
            Me.Hide()

        End Sub

        Private Sub txtOrder_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtOrder.KeyPress

            Dim szErrorMessage As String

            ' If the enter key was pressed then 
            If e.KeyChar = System.Convert.ToChar(Keys.Return) Then

                ' An empty order is ignored. When loading fails, the count is zeroed and the
                ' message filled in by pvteProcessOrder is shown.
                If Me.OrderNumber.Length > 0 Then
                    If Not pvteProcessOrder(Me.OrderNumber, szErrorMessage) Then
                        Me.NumberOfPallets = 0
                        cErrorHandler.ApplicationErrorHandler("OrderValidation", "txtOrder_KeyPress", szErrorMessage, True)
                    End If
                End If
                ' Cancel Form
            ElseIf e.KeyChar = System.Convert.ToChar(Keys.Escape) Then

                closeForm()
                Me.Hide()

            End If

        End Sub


        ''' <summary>
        ''' Resets mnResult and replaces the DataSet before the query, so a stale result or an old
        ''' pallet list never lasts past a new order. When the query fails, the new DataSet has no
        ''' tables unless GetOrder added some, and pallet checks are then refused.
        ''' </summary>
        Private Function pvteProcessOrder(ByVal szOrderNumber As String, ByRef szErrorMessage As String) As Boolean

            Try

                ' Enter try block 
                Windows.Forms.Cursor.Current = Cursors.WaitCursor

                ' Get the pallets allocated to the order 
                mdstAllocatedPallets = New DataSet
                mnResult = 0
                If Not gwebKiwi.GetOrder(gszUserName, gszDatabaseConnection, Me.OrderNumber, mdstAllocatedPallets, szErrorMessage) Then
                    Return False
                End If

                ' The pallet count is the number of rows in the first table returned for the
                ' order.
                Me.NumberOfPallets = mdstAllocatedPallets.Tables(0).Rows.Count

                Me.txtPalletNumber.SelectAll()
                Me.txtPalletNumber.Focus()

                Return True

            Catch ex As Exception
                ' After this the function ends without Return, so it yields the Boolean default of
                ' False, with the message set.
                szErrorMessage = ("Loadouts.pcteGetEnvelopeDetails" & ex.Message)

            Finally
                ' Set the cursor back 
                Windows.Forms.Cursor.Current = Cursors.Default

            End Try


        End Function


        Private Sub picStatus_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles picStatus.Paint

            Select Case mnResult
                Case 0 'no response
                    ' Result 0 hides the light and stops Timer1, which ends the display cycle
                    ' started by pvteProcessPallet.
                    Me.picStatus.Visible = False
                    Timer1.Enabled = False
                Case 1 'pallet found on order
                    Me.picStatus.Visible = True
                    BeginEnd.DrawTrafficLight(e.Graphics, True)
                Case 2 'pallet not found on order
                    Me.picStatus.Visible = True
                    BeginEnd.DrawTrafficLight(e.Graphics, False)
            End Select

        End Sub

        Private Sub txtPalletNumber_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPalletNumber.KeyPress
            Dim szErrorMessage As String

            If e.KeyChar = System.Convert.ToChar(Keys.Return) Then
                ' If the enter key was pressed then 
                ' check the pallet 
                If Me.PalletNumber.Length > 0 Then
                    ' A typed pallet number uses the same check as a scanned one.
                    pvteProcessPallet(Me.PalletNumber, szErrorMessage)
                End If
            ElseIf e.KeyChar = System.Convert.ToChar(Keys.Escape) Then
                ' Cancel Form
                closeForm()
                Me.Hide()
            End If
        End Sub

        Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
            ' On the first tick after a result, this repaint reaches case 0, which hides the light
            ' and stops the timer, so each result is shown for one Timer1 interval.
            mnResult = 0

            Me.picStatus.Invalidate()
        End Sub
End Class

''' <summary>
''' Takes pallet numbers from the attached scanners or from typed entry, normalises each one, sends
''' it through gwebKiwi.ApplyHJHold and keeps a list and count of the pallets accepted while the
''' form is open. OpenForm attaches ProcessScan to each scanner that is present and pauses the
''' caller's user-timeout timer. CloseForm detaches the scanners and restarts that timer. A scan is
''' passed through the mszScan field and marshalled with Invoke to DealWithScan, which writes the
''' normalised number into the text box that SendPalletToKiwi then reads.
''' </summary>
Public Class ApplyHJHold
    ''' <summary>
    ''' Raw text of the latest scan or Enter-key entry. DealWithScan reads it instead of taking a
    ''' parameter, so it must be set before that call.
    ''' </summary>
    Private mszScan As String
    Private mobjOSD As OnScreenData
    ''' <summary>
    ''' Timer owned by the caller, kept here only so CloseForm can re-enable it after OpenForm
    ''' disabled it.
    ''' </summary>
    Private mtmrUserTimeout As System.Windows.Forms.Timer

    Public Sub New()
        InitializeComponent()
    End Sub

#Region "Form"

    Public Function OpenForm(ByVal bUseOSD As Boolean, ByRef tmr As System.Windows.Forms.Timer)

        'Added this because it was possible for the form to be called even though it was disabled and therefore close itself down...
        If Not OnOpenFormCheck(20) Then
        End If
        SetupScanner()

        txtPalletNumber.Text = ""
        txtPalletNumber.Focus()

        mtmrUserTimeout = tmr
        ' Paused while the form is open. CloseForm restarts it only when gobjSetting.UserTimeout
        ' is set.
        mtmrUserTimeout.Enabled = False

        If bUseOSD = True Then
            mobjOSD = New OnScreenData(OnScreenData.eFORM.eENQUIRYLITE)
            Me.Controls.Add(mobjOSD)
        End If

        Me.Show()

    End Function

    ''' <summary>
    ''' Each call adds one more handler per scanner present, and pvteUnSetupScanner removes one, so
    ''' calls need to be paired.
    ''' </summary>
    Private Sub SetupScanner()
        'Hook up the script scanner if it is present
        If Not gobjScanner1 Is Nothing Then
            AddHandler gobjScanner1.OnScan, AddressOf ProcessScan
        End If
        If Not gobjScanner2 Is Nothing Then
            AddHandler gobjScanner2.OnScan, AddressOf ProcessScan
        End If
    End Sub

    ''' <summary>
    ''' When the form is visible, this stores the scan and runs pvteUpdateUi on the form's thread
    ''' with Invoke. Otherwise it detaches itself from both scanners, so a hidden form stops
    ''' handling scans.
    ''' </summary>
    Private Sub ProcessScan(ByVal szScan As String)

        If Me.Visible Then
            mszScan = szScan.ToString
            Me.Invoke(New EventHandler(AddressOf pvteUpdateUi))
        Else
            Try
                'looks like the thread is called whether or not the form is open!
                pvteUnSetupScanner()
            Catch ex As Exception

            End Try
        End If

    End Sub
    Private Sub pvteUpdateUi(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim szErrorMessage As String = String.Empty

        ' On failure, the message goes to cErrorHandler and the text is selected so the next entry
        ' replaces it.
        If Not DealWithScan(szErrorMessage) Then
            Call cErrorHandler.ApplicationErrorHandler("TempRecord", "pvteUpdateUi", szErrorMessage, True)
            txtPalletNumber.Focus()
            txtPalletNumber.SelectAll()
        End If

        If Not OnOpenFormCheck(20) Then
        End If
    End Sub

    Private Sub pvteUnSetupScanner()
        If Not gobjScanner1 Is Nothing Then
            RemoveHandler gobjScanner1.OnScan, AddressOf ProcessScan
        End If
        If Not gobjScanner2 Is Nothing Then
            RemoveHandler gobjScanner2.OnScan, AddressOf ProcessScan
        End If
    End Sub

    ''' <summary>
    ''' Returns False with szErrorMessage set when sending fails or any step throws, because the
    ''' function value stays False unless it is assigned.
    ''' </summary>
    Private Function DealWithScan(ByRef szErrorMessage As String) As Boolean
        Try

            ' Ten characters are used as they are. With twenty characters, only characters 11 to
            ' 20 are kept, so 'ABCDEFGHIJ0000054321' gives '0000054321' and then '54321' after
            ' CInt. Any other length is converted whole in the same way.
            Select Case mszScan.Length
                Case 10
                    PalletNumber = mszScan.ToString
                Case 20
                    'This is the new code for 20 digit strings
                    'We need to handle it here because it is possible for the user to scan QR codes here. 
                    Try
                        PalletNumber = CStr(CInt(Mid(mszScan.ToString, 11, 10)))
                    Catch ex As Exception
                        ' Text that CInt cannot convert, or that is too large for Integer, is kept
                        ' unchanged.
                        PalletNumber = Mid(mszScan.ToString, 11, 10)
                    End Try
                Case Else
                    Try
                        PalletNumber = CStr(CInt(mszScan.ToString))
                    Catch ex As Exception
                        PalletNumber = mszScan.ToString
                    End Try
            End Select

            If Not SendPalletToKiwi(PalletNumber, szErrorMessage) Then
                DealWithScan = False
                Exit Function
            End If

            DealWithScan = True
        Catch ex As Exception
            szErrorMessage = "DealWithScan :" & ex.Message

        End Try

    End Function

    ''' <summary>
    ''' Backed directly by the text box, so setting it changes what the user sees, and reading it
    ''' returns any later edit.
    ''' </summary>
    Private Property PalletNumber() As String
        Get
            PalletNumber = txtPalletNumber.Text
        End Get
        Set(ByVal Value As String)
            txtPalletNumber.Text = Value
        End Set

    End Property

    Private Sub CloseForm()

        pvteUnSetupScanner()
        If gobjSetting.UserTimeout Then
            mtmrUserTimeout.Enabled = True
        End If

        Me.Close()

    End Sub

#End Region

#Region "Send data"

    ''' <summary>
    ''' Returns True when the pallet is skipped as a duplicate, declined at the warning, or
    ''' accepted. Returns False only when a gwebKiwi call fails or an exception occurs, leaving
    ''' szErrorMessage for the caller.
    ''' </summary>
    Private Function SendPalletToKiwi(ByVal szPalletNumber As String, ByRef szErrorMessage As String) As Boolean

        Try

            Cursor.Current = Cursors.WaitCursor

            Dim bSkip As Boolean = False
            Dim szPallets As String
            ' Duplicates are found by exact string match against the pallets already listed.
            For Each szPallets In lst.Items
                If szPallets = PalletNumber Then
                    MsgBox("This pallet has already been scanned.")
                    bSkip = True
                    Exit For
                End If

            Next

            If Not bSkip Then
                If Not gwebKiwi.ApplyHJHold(gszUserName, gszDatabaseConnection, PalletNumber, False, szErrorMessage) Then
                    SendPalletToKiwi = False
                    Exit Function
                End If

                ' A successful call that still fills szErrorMessage is treated as a warning. Yes
                ' repeats the call with the fourth argument True, and No leaves the pallet out of
                ' the list.
                If szErrorMessage.Length > 0 Then
                    Dim iResults As Integer = MsgBox(szErrorMessage, MsgBoxStyle.YesNo, "Kiwi Plus Warning")
                    If iResults = MsgBoxResult.Yes Then
                        If Not gwebKiwi.ApplyHJHold(gszUserName, gszDatabaseConnection, PalletNumber, True, szErrorMessage) Then
                            SendPalletToKiwi = False
                            Exit Function
                        End If

                        szErrorMessage = String.Empty

                    Else
                        bSkip = True
                    End If
                End If

                If Not bSkip Then
                    ' Only accepted pallets are listed. The label shows their count, so the third
                    ' accepted pallet sets it to 3.
                    lst.Items.Add(PalletNumber)
                    lblCurrentPalletCount.Text = CStr(lst.Items.Count)
                End If
            End If

            txtPalletNumber.Focus()
            txtPalletNumber.SelectAll()
            SendPalletToKiwi = True
        Catch ex As Exception
            szErrorMessage = "SendPalletToKiwi :" & ex.Message

        Finally
            ' Runs on every exit, including the early Exit Function returns, so the wait cursor is
            ' always reset.
            Cursor.Current = Cursors.Default

        End Try


    End Function

#End Region

#Region "Buttons and keypresses"

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        CloseForm()
    End Sub
    Private Sub btnClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClear.Click

        ' Resets only the list and count shown on this form. No gwebKiwi call is made.
        lst.Items.Clear()
        lblCurrentPalletCount.Text = ""
        txtPalletNumber.Text = ""

    End Sub
    Private Sub txtPalletNumber_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtPalletNumber.KeyDown
        Dim szErrorMessage As String = String.Empty
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Return Then
            mszScan = txtPalletNumber.Text
            ' Typed entries are processed only when exactly 8 characters long. They then take the
            ' Case Else path in DealWithScan, so '00012345' becomes '12345'.
            If mszScan.Length <> 8 Then
                txtPalletNumber.Focus()
                txtPalletNumber.SelectAll()
                Exit Sub
            End If

            If Not DealWithScan(szErrorMessage) Then
                ' Typed-entry errors are shown in a message box here instead of being passed to
                ' cErrorHandler.
                MsgBox("DealWithScan :" & szErrorMessage)
                txtPalletNumber.Focus()
                txtPalletNumber.SelectAll()
            End If
        End If

    End Sub


#End Region

End Class

Option Explicit On
Imports System.Data.SqlClient
Imports Intermec.DataCollection

''' <summary>
''' Mobility solution to help the user manually change the pack type on a pallet.
''' </summary>
Public Class ChangePalletPackType

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

        If (gobjSetting.IsWinCE) Then
            RadSqlHelper.ResizeScreenForWinCE(Me, True)
        End If

    End Sub

    Private WithEvents mtmrUserTimeout As System.Windows.Forms.Timer

    Private mszScan As String
    Private mbListIsLoading As Boolean

    Public Sub OpenForm(ByRef tmr As System.Windows.Forms.Timer)
        OnOpenFormCheck(20)

        SetupScanner()

        mtmrUserTimeout = tmr
        ' The caller's timeout timer stays stopped while this form is in use. CloseForm starts it
        ' again.
        mtmrUserTimeout.Enabled = False

        txtPallet.Focus()
        Me.Show()
    End Sub

    ''' <summary>
    ''' Allocates a delegate for processing scan events.
    ''' </summary>
    Private Sub SetupScanner()
        If Not gobjScanner1 Is Nothing Then
            AddHandler gobjScanner1.OnScan, AddressOf ProcessScan
        End If
        If Not gobjScanner2 Is Nothing Then
            AddHandler gobjScanner2.OnScan, AddressOf ProcessScan
        End If
    End Sub
    ''' <summary>
    ''' Deallocates a delegate for processing scan events.
    ''' </summary>
    Private Sub UnSetupScanner()
        If Not gobjScanner1 Is Nothing Then
            RemoveHandler gobjScanner1.OnScan, AddressOf ProcessScan
        End If
        If Not gobjScanner2 Is Nothing Then
            RemoveHandler gobjScanner2.OnScan, AddressOf ProcessScan
        End If
    End Sub
    ''' <summary>
    ''' Event handler for scan data.
    ''' </summary>
    Private Sub ProcessScan(ByVal szScan As String)
        'Update the UI
        mszScan = szScan
        ' Invoke runs UpdateUi on the form's own thread, so the textbox and list are only changed
        ' there. The scan text is passed through mszScan because EventHandler has no way to carry
        ' it.
        Me.Invoke(New System.EventHandler(AddressOf UpdateUi))
    End Sub
    ''' <summary>
    ''' Retrieves the current pack type and allowed pack types from Kiwi.  
    ''' </summary>
    Private Sub UpdateUi(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Dim dsData As New DataSet("Data")
        Dim szErrorMessage As String
        Dim row As DataRow
        Dim item As myListBoxItem

        Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        ' Populate the textbox with the scan or type.
        Select Case mszScan.Length
            Case 8 ' forced typing of pallet number into the textbox
                txtPallet.Text = mszScan
            Case 20 ' user scanned the pallet bar code
                ' Mid is 1-based, so positions 13 to 20 are the last eight characters of a
                ' 20-character scan. Input of any other length leaves the textbox unchanged, so a
                ' typed pallet number depends on txtPallet_KeyDown having already checked for
                ' eight digits.
                txtPallet.Text = Mid(mszScan, 13, 8)
        End Select

        ' The buffer is cleared so that a later call cannot reuse an old scan.
        mszScan = ""

        ' got to get the data from kiwi first
        If Not gwebKiwi.GetPalletPackTypes(gszUserName, _
                             gszDatabaseConnection, _
                             txtPallet.Text, _
                             dsData, _
                             szErrorMessage) Then

            cErrorHandler.ApplicationErrorHandler("ChangePalletPackType", _
                                    "UpdateUi", _
                                    szErrorMessage, _
                                    True)
            Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            Exit Sub

        End If

        ' load some labels from the first table of the returned dataset
        row = dsData.Tables("TempPC").Rows(0)
        ' The first row of TempPC holds the pallet's current pack type and count. The allowed
        ' replacements are read from the second table, by index.
        lblCurrentPackType.Text = CType(row("PackType"), String)
        lblCurrentPackCount.Text = CType(row("PackQuantity"), String)
        row = Nothing

        ' populate the list (bucket) from which the user can get types to change to
        mbListIsLoading = True
        ' mbListIsLoading is kept True while the list is refilled, so lst_SelectedIndexChanged
        ' ignores selection events raised by Clear and Add.
        lst.Items.Clear()
        For Each row In dsData.Tables(1).Rows
            item = New myListBoxItem
            item.PackType = CType(row("packtype"), String)
            item.PackQty = CType(row("packs"), Int32)
            item.Material = CType(row("material"), String)

            lst.Items.Add(item)
        Next row

        mbListIsLoading = False
        ' An empty list means no replacement is allowed. The current labels are cleared and focus
        ' returns to the pallet box for the next entry.
        If lst.Items.Count = 0 Then
            MsgBox("No valid Pack Type(s) are available to change this Pallets Pack Type to.", 16, "No Viable Pack type(s)")

            ' clear form/dataset input
            lblCurrentPackType.Text = ""
            lblCurrentPackCount.Text = ""
            txtPallet.Focus()
            txtPallet.SelectAll()
        End If

        OnOpenFormCheck(20)

        Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub
    ''' <summary>
    ''' Sends the new pack type change up to Kiwi.
    ''' </summary>
    Private Function SendChangeToKiwi(ByRef szErrorMessage As String) As Boolean
        Try
            ' Save is enabled only after an item has been selected. The service receives pallet,
            ' pack type and material as one comma-separated string, for example "12345678,P1,M1".
            If gwebKiwi.ChangePalletPackType(gszUserName, _
                                             gszDatabaseConnection, _
                                             txtPallet.Text & "," & CType(lst.SelectedItem, myListBoxItem).PackType & "," & CType(lst.SelectedItem, myListBoxItem).Material, _
                                             szErrorMessage) Then

                ' message
                MsgBox("Pallet " & txtPallet.Text & " PackType successfully changed from " & lblCurrentPackType.Text & _
                       " to " & CType(lst.SelectedItem, myListBoxItem).PackType, _
                       0, _
                       "Pack Type Changed")

                ' reset
                btnSavePallet.Enabled = False
                ' Clearing the list and labels and disabling Save means a new pallet lookup is
                ' needed before another change can be sent.
                lst.Items.Clear()
                txtPallet.Focus()
                txtPallet.SelectAll()
                lblCurrentPackCount.Text = ""
                lblCurrentPackType.Text = ""
                lblResult.Text = ""
                lblResultPacks.Text = ""

                ' The result stays False when the service call fails or throws. szErrorMessage
                ' then tells btnSavePallet_Click what to show.
                SendChangeToKiwi = True
            End If

        Catch exp As Exception
            ' Exceptions are turned into text so the caller can show them in the shared error
            ' dialog.
            szErrorMessage = "SendChangeToKiwi :" & exp.Message
        End Try
    End Function

    ''' <summary>
    ''' Function to clean up form closure.
    ''' </summary>
    Public Sub CloseForm()
        ' The scan handlers are removed before closing, so the scanners stop calling ProcessScan
        ' on this form.
        UnSetupScanner()

        If gobjSetting.UserTimeout Then
            mtmrUserTimeout.Enabled = True
        End If

        Me.Close()
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        CloseForm()
    End Sub

    Private Sub txtPallet_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtPallet.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' a new pallet number has been entered and we need to get the pallet's current pack type 

            ' verify that it is numeric and is the correct length
            If Not IsNumeric(txtPallet.Text) Or txtPallet.Text.Length <> 8 Then
                ' just clear the pack type and the types list.
                cErrorHandler.ApplicationErrorHandler("ChangePalletPackType", "Pallet Validation Error", "Please enter a valid 8 digit Pallet Number.", True)
            Else
                ' Typed input goes down the scan path: UpdateUi copies an 8-character value
                ' straight into the textbox.
                mszScan = txtPallet.Text
                UpdateUi(Nothing, Nothing)
            End If

        End If
    End Sub

    Private Sub txtPallet_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPallet.TextChanged
        ' A different pallet number needs its own lookup before a change can be saved.
        btnSavePallet.Enabled = False
        lst.Items.Clear()
    End Sub

    Private Sub btnSavePallet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSavePallet.Click
        Dim szErrorMessage As String
        ' save the off pallet
        If Not SendChangeToKiwi(szErrorMessage) Then
            cErrorHandler.ApplicationErrorHandler("ChangePalletPackType", "Save Pack Type Change", szErrorMessage, True)
        End If

    End Sub

    Private Sub lst_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lst.SelectedIndexChanged
        ' update the labels to show the change that will occur.

        If mbListIsLoading OrElse lst.SelectedItem Is Nothing Then
            Exit Sub
        End If

        lblResult.Text = "Change from " & lblCurrentPackType.Text & _
                    " to " & CType(lst.SelectedItem, myListBoxItem).PackType

        Select Case True
            ' The difference always has an explicit sign. A current count of 12 and a new count of
            ' 10 shows "-2"; 10 and 12 shows "+2".
            Case CType(lblCurrentPackCount.Text, Int32) > CType(lst.SelectedItem, myListBoxItem).PackQty
                lblResultPacks.Text = "Pack Quantity Difference : -" & CType((CType(lblCurrentPackCount.Text, Int32) - CType(lst.SelectedItem, myListBoxItem).PackQty), String)
            Case CType(lst.SelectedItem, myListBoxItem).PackQty > CType(lblCurrentPackCount.Text, Int32)
                lblResultPacks.Text = "Pack Quantity Difference : +" & CType((CType(lst.SelectedItem, myListBoxItem).PackQty - CType(lblCurrentPackCount.Text, Int32)), String)
            Case Else
                lblResultPacks.Text = "No change in Pack Quantity."
        End Select

        ' Save becomes available only once a replacement is selected.
        btnSavePallet.Enabled = True
    End Sub
End Class

''' <summary>
''' Each entry is one allowed pack type. ToString gives the text the ListBox shows, for example "P1
''' - 10 Packs - M1".
''' </summary>
Public Class myListBoxItem

    Private mszPackType As String
    Private mlQty As Int32
    Private mszMaterial As String


    Public Property PackType() As String
        Get
            PackType = mszPackType
        End Get
        Set(ByVal Value As String)
            mszPackType = Value
        End Set
    End Property

    Public Property PackQty() As Int32
        Get
            PackQty = mlQty
        End Get
        Set(ByVal Value As Int32)
            mlQty = Value
        End Set
    End Property

    Public Property Material() As String
        Get
            Material = mszMaterial
        End Get
        Set(ByVal Value As String)
            mszMaterial = Value
        End Set
    End Property

    Public Overrides Function ToString() As String
        Return mszPackType & " - " & mlQty & " Packs - " & mszMaterial
    End Function

End Class

' Pairs an XSense tag with a pallet number, taken from scanner reads or typed entry, and sends the
' pair through gwebKiwi. Scanner OnScan events and Enter keypresses both go to pvteProcessScan,
' which moves the work onto the UI thread. There pvteUpdateUi sorts each input by its length into
' one of the two fields. Two flags record whether each field holds accepted input, and Send is
' enabled only while both are set. OpenForm must run first to hook the scanners and hold the
' shared timeout timer, and CloseForm unhooks them.
Imports Symbol.Barcode
Imports Intermec.DataCollection
Public Class XSenseRFID

    Inherits System.Windows.Forms.Form
#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

#End Region

#Region " Class level declarations "
    Private mszScan As String = String.Empty
    Private mtmrUserTimeout As Timer
    Private mobjOSD As OnScreenData
    Private mbFormIsLoading As Boolean
    ''' <summary>
    ''' Each flag is set only by pvteUpdateUi and is cleared whenever its text box changes, so it
    ''' stays true only while the box still holds the value that was accepted.
    ''' </summary>
    Private mbGoodXSenseTag As Boolean = False
    Private mbGoodPalletNumber As Boolean = False

#End Region

#Region " Private properties "

    Private Property XSenseTag() As String
        Get
            Return Me.txtXSenseTag.Text
        End Get
        Set(ByVal Value As String)
            Me.txtXSenseTag.Text = Value
        End Set
    End Property

    Private Property PalletNumber() As String
        Get
            Return Me.txtPalletNumber.Text
        End Get
        Set(ByVal Value As String)
            Me.txtPalletNumber.Text = Value
        End Set
    End Property

#End Region

#Region " Public methods "

    ''' <summary>
    ''' The caller's timer is kept and disabled while this form is open, and CloseForm turns it back
    ''' on only when gobjSetting.UserTimeout is true. The Finally clears mbFormIsLoading even when
    ''' setup throws.
    ''' </summary>
    Public Function OpenForm(ByVal bUseOSD As Boolean, ByRef tmr As Timer)
        Try
            mbFormIsLoading = True
            If Not OnOpenFormCheck(20) Then
            End If
            Call pvteSetupScanner()
            mtmrUserTimeout = tmr
            mtmrUserTimeout.Enabled = False
            Me.Show()
            Me.txtXSenseTag.Focus()
            Me.txtXSenseTag.SelectAll()
        Catch ex As Exception
            ApplicationErrorHandler("TempRecord", "OpenForm", ex.Message, True)
        Finally
            mbFormIsLoading = False
        End Try
    End Function

#End Region

#Region " Private methods "

    Private Sub pvteSetupScanner()
        If gobjScanner1 IsNot Nothing Then 'this scanner is optional
            ' The same handler is attached to both scanners, so pvteUnSetupScanner must detach it
            ' from both, or later reads would keep calling into this form.
            AddHandler gobjScanner1.OnScan, AddressOf pvteProcessScan
        End If

        If gobjScanner2 IsNot Nothing Then 'this scanner is optional
            AddHandler gobjScanner2.OnScan, AddressOf pvteProcessScan
        End If

    End Sub

    ''' <summary>
    ''' The scan is stored in mszScan because the EventHandler passed to Invoke cannot carry the
    ''' string. When Enter is pressed the call already runs on the UI thread, and Invoke then runs
    ''' pvteUpdateUi directly.
    ''' </summary>
    Private Sub pvteProcessScan(ByVal szScan As String)
        If Me.Visible Then
            'may be a valid scan, so update the ui
            mszScan = szScan.ToString
            Me.Invoke(New System.EventHandler(AddressOf pvteUpdateUi))
        Else
            'leftover scan message for an old form
            Try
                'remove the scan handler
                pvteUnSetupScanner()
            Catch ex As Exception
                'do nothing
            End Try
        End If
    End Sub

    Private Sub pvteUpdateUi(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim szTemp As String = String.Empty
        If Not OnOpenFormCheck(20) Then
        End If
        ' Only length and content decide the field, not which box had focus. For example, a
        ' 20-digit read "12345678901234567890" is numeric, so Mid takes the 1-based characters 13
        ' to 20, "34567890", as the pallet number. A 20-character non-numeric read takes
        ' characters 11 to 20 as the tag.
        Select Case mszScan.Length
            Case 20
                'full bar code, need to extract barcode
                If IsNumeric(mszScan) Then
                    ' Assigning the text raises TextChanged, which clears the flag, so the flag
                    ' has to be set after this assignment, not before.
                    Me.PalletNumber = Mid(mszScan, 13, 8)
                    Me.mbGoodPalletNumber = True
                    Me.txtXSenseTag.Focus()
                    Me.txtXSenseTag.SelectAll()
                Else
                    Me.XSenseTag = Mid(mszScan, 11, 10)
                    Me.mbGoodXSenseTag = True
                    Me.txtPalletNumber.Focus()
                    Me.txtPalletNumber.SelectAll()
                End If

            Case 8
                Me.PalletNumber = mszScan
                Me.mbGoodPalletNumber = True
                Me.txtXSenseTag.Focus()
                Me.txtXSenseTag.SelectAll()

            Case 10
                Me.XSenseTag = mszScan
                Me.mbGoodXSenseTag = True
                Me.txtPalletNumber.Focus()
                Me.txtPalletNumber.SelectAll()

            ' Any other length, including an empty Enter, leaves both flags and the Send button as
            ' they were.
            Case Else
                MsgBox("Please scan either a valid Pallet or XSense Tag.")
                Exit Sub
        End Select
        If Me.mbGoodXSenseTag = True And Me.mbGoodPalletNumber = True Then
            Me.btnSend.Enabled = True
        Else
            Me.btnSend.Enabled = False
        End If
    End Sub

    Private Sub pvteUnSetupScanner()
        If gobjScanner1 IsNot Nothing Then 'this scanner is optional
            RemoveHandler gobjScanner1.OnScan, AddressOf pvteProcessScan
        End If

        If gobjScanner2 IsNot Nothing Then 'this scanner is optional
            RemoveHandler gobjScanner2.OnScan, AddressOf pvteProcessScan
        End If

    End Sub

    ''' <summary>
    ''' Unhook the scanners before closing so that no OnScan event reaches the closed form.
    ''' </summary>
    Private Sub CloseForm()
        Call pvteUnSetupScanner()
        If gobjSetting.UserTimeout = True Then
            Me.mtmrUserTimeout.Enabled = True
        End If
        Me.Close()
    End Sub

#End Region

#Region " control handlers "

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        CloseForm()
    End Sub

 
    Private Sub btnSend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSend.Click
        Dim szOutMsg As String = String.Empty
        Dim szWebMessage As String = String.Empty
        ' push the data values on the screen into the webserv
        Dim bRetVal As Boolean = gwebKiwi.SendXSenseDataToKiwi(Me.XSenseTag, Me.PalletNumber, True, gszDatabaseConnection, gszUserName, szOutMsg)


        If bRetVal = False Then
            ' A "$" in the server message becomes a line break. On failure the fields are kept so
            ' that the user can retry.
            szWebMessage = Replace(szOutMsg, "$", vbCrLf)
            ApplicationErrorHandler("KiwiPpcRfServer", "SendXSenseDataToKiwi", szWebMessage, True)
            Exit Sub
        End If

        If szOutMsg.Length > 0 Then
            szWebMessage = Replace(szOutMsg, "$", vbCrLf)
            ' On Yes the pair is sent again with the third argument False. On No nothing is
            ' resent, yet the fields are still cleared below.
            If MsgBox(szWebMessage,MsgBoxStyle.YesNo, "Confirm Override") = MsgBoxResult.Yes Then
                bRetVal = gwebKiwi.SendXSenseDataToKiwi(Me.XSenseTag, Me.PalletNumber, False, gszDatabaseConnection, gszUserName, szOutMsg)
                If bRetVal = False Then
                    szWebMessage = Replace(szOutMsg, "$", vbCrLf)
                    ApplicationErrorHandler("KiwiPpcRfServer", "SendXSenseDataToKiwi", szWebMessage, True)
                    Exit Sub
                End If
            End If
        End If
        ' Clearing through the properties also raises TextChanged, which clears the flags a second
        ' time, leaving the form ready for a fresh pair.
        Me.btnSend.Enabled = False
        Me.mbGoodPalletNumber = False
        Me.mbGoodXSenseTag = False
        Me.PalletNumber = ""
        Me.XSenseTag = ""
        Me.txtPalletNumber.Focus()
        Me.txtPalletNumber.SelectAll()
    End Sub


    ''' <summary>
    ''' Any edit, typed or set in code, invalidates the field until Enter or a scan passes it
    ''' through pvteUpdateUi again.
    ''' </summary>
    Private Sub txtPalletNumber_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPalletNumber.TextChanged
        Me.mbGoodPalletNumber = False
        Me.btnSend.Enabled = False
    End Sub

    Private Sub txtXSenseTag_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtXSenseTag.TextChanged
        Me.mbGoodXSenseTag = False
        Me.btnSend.Enabled = False
    End Sub

    Private Sub txtPalletNumber_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtPalletNumber.KeyDown
        ' Enter sends typed text down the same path as a scan.
        If e.KeyCode = Keys.Enter Then
            ' Typed text is sorted by length, so an 8-character entry here is stored as the pallet
            ' number and a 10-character entry as the tag.
            pvteProcessScan(Me.txtPalletNumber.Text)
        End If
    End Sub

    Private Sub txtXSenseTag_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtXSenseTag.KeyDown
        If e.KeyCode = Keys.Enter Then
            pvteProcessScan(Me.txtXSenseTag.Text)
        End If
    End Sub

#End Region

End Class

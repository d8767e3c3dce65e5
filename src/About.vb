' Shows an about screen with the application, web service and server DLL versions, RF link status,
' battery level, system ID and web service settings. OpenForm fills the labels, starts two
' asynchronous version requests when the RF connection is up, and subscribes to global RF events.
' The request callbacks and RF events run off the UI thread, so they store results in fields and
' Invoke label updates back onto the form. Closing only hides the form and sets the user timeout
' timer back up, so the same instance is reused.
Option Strict On
Option Explicit On 

Imports System.Data.OleDb
Imports HHP.DataCollection.Common
Imports HHP.DataCollection.Common.clsGlobal

Partial Public Class About

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        Me.KeyPreview = True

    End Sub

    ''' <summary>
    ''' Fills the caller's structure with the device's current memory figures.
    ''' </summary>
    Private Declare Sub GlobalMemoryStatus Lib "coredll" Alias "GlobalMemoryStatus" (ByRef ms As MEMORY_STATUS)

    ''' <summary>
    ''' Held WithEvents so this form can reappear when the release notes form raises Close_Form.
    ''' </summary>
    Public WithEvents mfrmReleaseNotes As ReleaseNotes
    Private asycWSVersion As AsyncCallback
    Private asycKiwiVersion As AsyncCallback
    ''' <summary>
    ''' Filled by the request callbacks and left Nothing when a request fails.
    ''' </summary>
    Private mszWSVersion As String
    Private mszKiwiVersion As String

    ''' <summary>
    ''' The caller's timer, switched off while this form is open and switched back on by
    ''' pvteCloseForm.
    ''' </summary>
    Private mtmrUserTimeout As System.Windows.Forms.Timer

    Private Structure MEMORY_STATUS
        Dim dwLength As UInt32
        Dim dwMemoryLoad As UInt32
        Dim dwTotalPhys As UInt32
        Dim dwAvailPhys As Int32
        Dim dwTotalPageFile As UInt32
        Dim dwAvailPageFile As UInt32
        Dim dwTotalVirtual As UInt32
        Dim dwAvailVirtual As UInt32
    End Structure

    ''' <summary>
    ''' Takes the caller's timer and returns no value. Each call adds another evtSendMessage
    ''' handler, which pvteCloseForm removes, so each open should be paired with one close.
    ''' </summary>
    Public Function OpenForm(ByRef tmr As System.Windows.Forms.Timer) As Object

        Try

            mtmrUserTimeout = tmr

            If gobjSetting.IsCV30 Then
                CV30About()
            End If

            If gobjSetting.IsCV31 Then
                ResizeScreenForCV31(Me, True, 0, 0, False)
            End If

            ' The version replies Invoke onto this form, so its window is made here, on the form's
            ' own thread, before they are asked for.
            Me.CreateHandle()

            'get all versions
            pvtePopulateVersions()
            pvteDisplayRfStatus(True)

            Me.lblSystemID.Text = gszSystemID
            Me.lblLocationVersion.Text = gszLocationVersion
            Me.txtWebService.Text = gobjSetting.WebserviceUrl
            ' The setting is in milliseconds, so 30000 shows as "30".
            Me.lblWSTimeout.Text = CStr(CDbl(gobjSetting.WebserviceTimeOut) / 1000) 'seconds

            AddHandler gobjEvents.evtSendMessage, AddressOf pvteGlobalEventOccured

            'Disable user timeout here, too-often people come back from having a cup of coffee...
            'to a message box welcoming them to the application. Note this functionality is now
            'in all sub forms & especially the Main form where it belongs.
            Me.mtmrUserTimeout.Enabled = False 

            Me.Show()


        Catch ex As Exception
            ApplicationErrorHandler("About", "OpenForm", ex.Message, True)
        Finally
            Cursor.Current = System.Windows.Forms.Cursors.Default
        End Try

    End Function

    Public Function GetAvailablePhysicalMemory() As String

        Dim free As New MEMORY_STATUS
        Try
            GlobalMemoryStatus(free)
            ' Divides the raw dwAvailPhys value by 1048.576. For example, 10485760 becomes 10000,
            ' and the format string then groups its digits as "10,000".
            Dim AvailablePhysicalMemory As Double = free.dwAvailPhys / 1048.576

            Dim str As String = String.Format("{0:###,##}", AvailablePhysicalMemory)

            Return str

        Catch ex As Exception
            MsgBox(ex.Message)
            ' A failure is reported in a message box, and Nothing is returned to the caller.
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Fixed layout for the smaller CV30 screen, applied before the form is shown.
    ''' </summary>
    Private Sub CV30About()
        Me.Size = New Size(328, 216)

        Me.Label8.Location = New Point(200, 35)
        Me.lblSystemID.Location = New Point(270, 35)

        Me.Label6.Location = New Point(200, 55)
        Me.lblLocationVersion.Location = New Point(300, 55)

        Me.btnReleaseNotes.Location = New Point(220, 140)
        Me.btnReleaseNotes.Size = New Size(90, 28)

        Me.btnClose.Location = New Point(220, 170)
        Me.btnClose.Size = New Size(90, 28)

        Me.txtWebService.Size = New Size(240, 34)

        Me.Label4.Location = New Point(50, 202)
    End Sub

    ''' <summary>
    ''' Runs on whatever thread raised the event, so only RF send or availability messages are
    ''' marshalled to the UI thread.
    ''' </summary>
    Private Sub pvteGlobalEventOccured(ByVal MessageClass As cObjectEvents.eMessageClass, ByVal MessageType As cObjectEvents.eMessageType, ByVal args As Object)

        Select Case MessageClass
            Case cObjectEvents.eMessageClass.RFSend, cObjectEvents.eMessageClass.RFAvailable

                lblRfSend.Invoke(New System.EventHandler(AddressOf pvteUpdateUI))

        End Select


    End Sub
    Private Sub pvteUpdateUI(ByVal sender As Object, ByVal e As System.EventArgs)
        pvteDisplayRfStatus(True)
    End Sub

    ''' <summary>
    ''' Falls back to "Unknown" when the request threw or returned an empty string.
    ''' </summary>
    Private Sub pvteUpdateUiWebService(ByVal sender As Object, ByVal e As System.EventArgs)
        If mszWSVersion IsNot Nothing AndAlso mszWSVersion.Length > 0 Then
            WebServerVersion = mszWSVersion
        Else
            WebServerVersion = "Unknown"
        End If
    End Sub
    Private Sub pvteUpdateUiKiwi(ByVal sender As Object, ByVal e As System.EventArgs)
        If mszKiwiVersion IsNot Nothing AndAlso mszKiwiVersion.Length > 0 Then
            KiwiDllVersion = mszKiwiVersion
        Else
            KiwiDllVersion = "Unknown"
        End If
    End Sub

    ''' <summary>
    ''' With bNew True, or once the text is over 14 characters, the label is reset to the current
    ''' network state. Otherwise it gets one more dot, so "Connected" can grow to 15 characters
    ''' before it is reset.
    ''' </summary>
    Private Sub pvteDisplayRfStatus(ByVal bNew As Boolean)

        If Me.lblRfSend.Text.Length > 14 Or bNew Then
            If Atomic.CF.Network.Connected Then
                Me.lblRfSend.Text = "Connected"
            Else
                Me.lblRfSend.Text = "Disconnected"
            End If
        Else
            Me.lblRfSend.Text &= "."
        End If

    End Sub

    ''' <summary>
    ''' Runs on a background thread. Any exception from ending the call is swallowed, and the
    ''' Finally block still triggers the label update, which then shows "Unknown".
    ''' </summary>
    Private Sub OnGetWebserviceVersionCompleted(ByVal ar As IAsyncResult)
        Try
            mszWSVersion = gwebKiwi.EndGetWebserviceVersion(ar)
        Catch ex As Exception
        Finally
            lblWebServerVersion.Invoke(New EventHandler(AddressOf pvteUpdateUiWebService))
        End Try
    End Sub
    Private Sub OnGetKiwiDllVersionCompleted(ByVal ar As IAsyncResult)
        Try
            mszKiwiVersion = gwebKiwi.EndGetKiwiDllVersion(ar)
        Catch ex As Exception
        Finally
            lblKiwiDllVersion.Invoke(New EventHandler(AddressOf pvteUpdateUiKiwi))
        End Try
    End Sub

    ''' <summary>
    ''' When there is no RF connection, no requests are made and the two version labels keep
    ''' whatever text they had. The function returns no value.
    ''' </summary>
    Private Function pvtePopulateVersions() As Boolean

        Try
            'save the RF version
            RfVersion = SplashScreen.ApplicationVersion

            Me.asycWSVersion = AddressOf OnGetWebserviceVersionCompleted
            Me.asycKiwiVersion = AddressOf OnGetKiwiDllVersionCompleted

            If gobjRFConnection.IsConnected Then
                ' Both requests run at the same time, and the two labels are filled in whichever
                ' order the replies arrive.
                gwebKiwi.BeginGetWebserviceVersion(Me.asycWSVersion, Nothing)
                gwebKiwi.BeginGetKiwiDllVersion(Me.asycKiwiVersion, Nothing)
            End If

            Me.BatteryLevel() = BatteryStatus().ToString

        Catch ex As Exception
            ApplicationErrorHandler("About", "pvtePopulateVersions", ex.Message, True)
        End Try


    End Function
    ''' <summary>
    ''' Ends the web service version call and writes the result straight into its label.
    ''' </summary>
    Private Sub pvteDisplayWebserviceVersion(ByVal ar As IAsyncResult)
        Me.WebServerVersion = gwebKiwi.EndGetWebserviceVersion(ar)
    End Sub
    Private Sub pvteDisplayKiwiDllVersion(ByVal ar As IAsyncResult)
        Me.KiwiDllVersion = gwebKiwi.EndGetKiwiDllVersion(ar)
    End Sub
    ''' <summary>
    ''' Undoes what OpenForm set up: it stops listening for global events and re-enables the user
    ''' timeout only when that setting is on.
    ''' </summary>
    Private Function pvteCloseForm() As Object
        RemoveHandler gobjEvents.evtSendMessage, AddressOf pvteGlobalEventOccured

        If CBool(gobjSetting.UserTimeout) Then
            mtmrUserTimeout.Enabled = True
        End If
    End Function
    ''' <summary>
    ''' The label text itself is the stored value for this and the following properties.
    ''' </summary>
    Property WebServerVersion() As String
        Get
            Return Me.lblWebServerVersion.Text
        End Get
        Set(ByVal Value As String)
            Me.lblWebServerVersion.Text = Value
        End Set
    End Property

    Property KiwiDllVersion() As String
        Get
            Return Me.lblKiwiDllVersion.Text
        End Get
        Set(ByVal Value As String)
            Me.lblKiwiDllVersion.Text = Value
        End Set
    End Property
    Property RfVersion() As String
        Get
            Return Me.lblRFVersion.Text
        End Get
        Set(ByVal Value As String)
            Me.lblRFVersion.Text = Value
        End Set
    End Property

    Property BatteryLevel() As String
        Get
            Return Me.lblBatteryStatus.Text
        End Get
        Set(ByVal Value As String)
            Me.lblBatteryStatus.Text = Value
        End Set
    End Property

    Private Sub btnClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClose.Click
        pvteCloseForm()
        Me.Hide()
    End Sub

    Private Sub About_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Cancelling the close keeps the instance alive, so later OpenForm calls reuse it.
        e.Cancel = True 'rem, the form MAY NOT BE disposed
        pvteCloseForm()
        Me.Hide()

    End Sub
    ''' <summary>
    ''' Escape behaves like the Close button. Every other key is ignored.
    ''' </summary>
    Private Function pvteKeyPreview(ByVal KeyCode As Windows.Forms.Keys) As Integer

        Select Case KeyCode
            Case Keys.Escape
                pvteCloseForm()
                Me.Hide()
        End Select
    End Function

    Private Sub About_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        pvteKeyPreview(e.KeyCode)
    End Sub

    Private Sub btnReleaseNotes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReleaseNotes.Click
        ' A new release notes form is made on each click, and this form stays hidden until that
        ' form raises Close_Form.
        mfrmReleaseNotes = New IxnoLor.ReleaseNotes
        mfrmReleaseNotes.OpenForm()
        Me.Hide()
    End Sub


    Private Sub mfrmReleaseNotes_Close_Form() Handles mfrmReleaseNotes.Close_Form
        Me.Show()
    End Sub
End Class

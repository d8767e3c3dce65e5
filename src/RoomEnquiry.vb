''' <summary>
''' Fills a combo box with two fixed room names, selects the first, applies the layout for whichever
''' device setting flags are on, and shows the form. Closing only hides it, so the same instance can
''' be reopened through OpenForm. The caller's timer is kept so it can be restarted later.
''' </summary>
Public Class RoomEnquiry

    Private mtmrUserTimeout As Timer
    Private mszRoom As String
    Private mcolRooms As Collection
    Private mdatRoomData As DataTable

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Public Sub OpenForm(ByVal szRoom As String, ByRef tmr As Timer)
        mszRoom = szRoom
        mtmrUserTimeout = tmr
        mdatRoomData = New DataTable
        mcolRooms = New Collection
        mcolRooms.Add("Room1")
        mcolRooms.Add("Room2")

        Dim szAuditArea As String
        Me.cmbRooms.Items.Clear()
        For Each szAuditArea In mcolRooms
            Me.cmbRooms.Items.Add(szAuditArea)
        Next
        Me.cmbRooms.SelectedIndex = 0
        If gobjSetting.IsCV30 Then Call CV30RoomQuery()
        If gobjSetting.IsCV31 Then RadSqlHelper.ResizeScreenForCV31(Me, True, 0, 0, False)
        Me.Show()
    End Sub

    Private Sub CloseForm()
        Me.Hide()
    End Sub

    Private Sub CV30RoomQuery()
        Dim ptButton As New System.Drawing.Point
        Me.datRoomData.Size = New System.Drawing.Size(304, 105)
        ptButton.X = 232
        ptButton.Y = 184
    End Sub

    ''' <summary>
    ''' Turning the timer off and on again restarts its interval from zero, but only when the user
    ''' timeout setting is on.
    ''' </summary>
    Private Sub ResetUserTimeout()
        If gobjSetting.UserTimeout Then
            mtmrUserTimeout.Enabled = False
            mtmrUserTimeout.Enabled = True
        End If
    End Sub

End Class

Imports System.Net.Sockets
Imports System.Text
Imports System.Windows.Forms
Imports IxnoLor
Imports Xunit

''' <summary>
''' RFID Locations / Marshalling (RFID tab, Melnotia database KIWI1, online) against the stand-in
''' server's rooms A and B: room A row 01 holds 00012349 (pos 1 B, ORD4802), 00012345 (pos 3 B,
''' ORD4711), 00012348 (pos 3 T, ORD4711); row 02 holds 00012346.
''' </summary>
Public Class RFIDLocationTests
    Implements IClassFixture(Of cServerFixture)

    Private ReadOnly mobjServer As cServerFixture

    Public Sub New(ByVal objServer As cServerFixture)
        mobjServer = objServer
    End Sub

    ''' <summary>
    ''' Each RFID button opens the form on its own tab, with the server's rooms after "NONE".
    ''' </summary>
    <Theory>
    <InlineData("btnRFIDLocations", 0)>
    <InlineData("btnRFIDMarshalling", 1)>
    Public Sub RFIDButtonOpensItsTabWithTheRooms(ByVal szButton As String, ByVal nTab As Integer)
        pvteRun(szButton, Sub(frm, objDialogs)
                              Assert.Equal(nTab, TestSetup.Control(Of TabControl)(frm, "TabControl1").SelectedIndex)
                              Assert.Equal(New String() {"NONE", "A", "B"}, TestSetup.Control(Of ComboBox)(frm, "cmbMarshalLocationType").Items.Cast(Of Object)().Select(Function(o) o.ToString()).ToArray())
                          End Sub)
    End Sub

    <Fact>
    Public Sub RoomQueryWithDataAndItsRowQueryFillTheGrids()
        pvteRun("btnRFIDMarshalling", Sub(frm, objDialogs)
                                          TestSetup.Control(Of ComboBox)(frm, "cmbMarshalLocationType").SelectedIndex = 1
                                          TestSetup.Control(Of Button)(frm, "btnQueryRefresh").PerformClick()
                                          Dim grdRoom As DataGrid = TestSetup.Control(Of DataGrid)(frm, "grdRoomQuery")
                                          Assert.Equal(New String() {"A01 ORD4711  2", "A01 ORD4802  1"}, pvteRows(grdRoom).Take(2))

                                          grdRoom.CurrentRowIndex = 0
                                          TestSetup.Invoke(frm, "grdQueryData_Click", grdRoom, EventArgs.Empty)

                                          Assert.Equal(New String() {"1 B 00012349 ORD4802 ", "3 B 00012345 ORD4711 ", "3 T 00012348 ORD4711 "}, pvteRows(TestSetup.Control(Of DataGrid)(frm, "grdRowQuery")))
                                          Assert.Equal("", objDialogs.Text)
                                      End Sub)
    End Sub

    <Fact>
    Public Sub RoomQueryOfNoRoomShowsTheServersError()
        pvteRun("btnRFIDMarshalling", Sub(frm, objDialogs)
                                          TestSetup.Control(Of Button)(frm, "btnQueryRefresh").PerformClick()
                                          Assert.Equal("Room 'NONE' is not a room of KIWI1.", objDialogs.Text)
                                      End Sub)
    End Sub

    ''' <summary>
    ''' A forklift confirmation on UDP 999 is shown as a pick-up or put-down; one with too few
    ''' fields is e-mailed to support (EmailErrorToVelleviks) and changes nothing.
    ''' </summary>
    <Theory>
    <InlineData("00012345|A|01|3|B|U|||||4|x|TE 33 HW 1*Y#12$Q ORD4711", "Pick Up", "A")>
    <InlineData("00012346|A|02|5|M|D|||||3|x", "Put Down", "A")>
    <InlineData("00012345|A|01", "", "")>
    Public Sub ForkliftConfirmationOnPort999(ByVal szDatagram As String, ByVal szEvent As String, ByVal szRoom As String)
        pvteRun("btnRFIDLocations", Sub(frm, objDialogs)
                                        Dim nEmailed As Integer = pvteEmailedErrors()
                                        Using objUdp As New UdpClient()
                                            Dim bytData() As Byte = Encoding.ASCII.GetBytes(szDatagram)
                                            objUdp.Send(bytData, bytData.Length, "127.0.0.1", 999)
                                        End Using
                                        Dim datUntil As Date = Now.AddSeconds(5)
                                        Do While TestSetup.Control(Of TextBox)(frm, "txtEventType").Text <> szEvent AndAlso Now < datUntil
                                            Application.DoEvents()
                                            Threading.Thread.Sleep(20)
                                        Loop
                                        For nWait As Integer = 1 To 25
                                            Application.DoEvents()
                                            Threading.Thread.Sleep(20)
                                        Next

                                        Assert.Equal(If(szEvent = "", 1, 0), pvteEmailedErrors() - nEmailed)
                                        Assert.Equal(szEvent, TestSetup.Control(Of TextBox)(frm, "txtEventType").Text)
                                        Assert.Equal(szRoom, TestSetup.Control(Of TextBox)(frm, "txtRoom").Text)
                                        Assert.Equal("", objDialogs.Text)
                                    End Sub)
    End Sub

    ''' <summary>
    ''' A pallet label scanned after a "Bad Tag" put-down at a row the server does not have: the
    ''' server refuses it, so the location is kept on the device rather than lost.
    ''' </summary>
    <Fact>
    Public Sub ScannedLocationTheServerRefusesIsKeptOnTheDevice()
        pvteRun("btnRFIDLocations", Sub(frm, objDialogs)
                                        Using objUdp As New UdpClient()
                                            Dim bytData() As Byte = Encoding.ASCII.GetBytes("|A|09|2|T|D|||Bad Tag|||x")
                                            objUdp.Send(bytData, bytData.Length, "127.0.0.1", 999)
                                        End Using
                                        Dim datUntil As Date = Now.AddSeconds(5)
                                        Do While TestSetup.Control(Of TextBox)(frm, "txtPalletNumberL").Text <> "Bad Tag" AndAlso Now < datUntil
                                            Application.DoEvents()
                                            Threading.Thread.Sleep(20)
                                        Loop
                                        TestSetup.Control(Of TextBox)(frm, "txtPalletNumberL").Text = "00000000000100012345"

                                        Assert.Equal(1, TestSetup.CountRows("tblLocation WHERE fldItem = '00012345' AND fldRoom = 'A' AND fldRow = '09'"))
                                    End Sub)
    End Sub

    ' Closed, the form gives the main menu its message handlers back once: a new message is
    ' announced once.
    <Fact>
    Public Sub ClosingTheFormLeavesOneNewMessagePrompt()
        pvteRun("btnRFIDLocations", Sub(frm, objDialogs)
                                        frm.Close()
                                        Application.DoEvents()
                                        BeginEnd.gobjEvents.SendMessage(cObjectEvents.eMessageClass.UserMessagePrompt, cObjectEvents.eMessageType.Updated, True)
                                        Assert.Equal("New Message(s) have arrived.", objDialogs.Text)
                                    End Sub)
    End Sub

    ' --- helpers ---

    ' Logs on as manager to KIWI1, opens the form from the RFID tab's button, runs the check, then
    ' closes the form and logs off (which stops the UDP listeners for the next test).
    Private Sub pvteRun(ByVal szButton As String, ByVal objCheck As Action(Of RFIDLocations, cDialogs))
        Using objDialogs As New cDialogs()
            Dim frmMenu As MainMenu = TestSetup.LogOnOnline(mobjServer.Url, "manager", "kiwi123", 0)
            Assert.NotNull(frmMenu)
            Dim frm As RFIDLocations = Nothing
            Try
                TestSetup.Control(Of TabControl)(frmMenu, "tabRF").SelectedTab = TestSetup.Control(Of TabPage)(frmMenu, "TabPage4")
                TestSetup.Control(Of Button)(frmMenu, szButton).PerformClick()
                Application.DoEvents()
                frm = TestSetup.OpenForm(Of RFIDLocations)()
                Assert.True(frm.Visible)
                objDialogs.Messages.Clear()
                objCheck(frm, objDialogs)
            Finally
                If frm IsNot Nothing Then frm.Close()
                Application.DoEvents()
                TestSetup.Control(Of MenuItem)(frmMenu, "MenuItem10").PerformClick()
                Application.DoEvents()
            End Try
        End Using
    End Sub

    ' Lines of the stand-in server's e-mail log (EmailErrorToVelleviks).
    Private Function pvteEmailedErrors() As Integer
        Dim szLog As String = IO.Path.Combine(mobjServer.WorkFolder, "EmailErrorToVelleviks.log")
        If Not IO.File.Exists(szLog) Then Return 0
        Return IO.File.ReadAllLines(szLog).Length
    End Function

    Private Shared Function pvteRows(ByVal grd As DataGrid) As String()
        Return CType(grd.DataSource, DataTable).Rows.Cast(Of DataRow)().Select(Function(r) String.Join(" ", r.ItemArray.Select(Function(o) CStr(o)))).ToArray()
    End Function

End Class

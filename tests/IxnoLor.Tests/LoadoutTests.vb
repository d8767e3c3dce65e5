Imports System.Data
Imports System.Windows.Forms
Imports IxnoLor
Imports Xunit

''' <summary>
''' The Loadouts tab of the main menu, online against the stand-in server (database KIWI1, data of
''' KiwiPpcRfServerData.Loadouts.xml): Loadouts, Envelope validation, By Order, Loadout Note.
''' </summary>
Public Class LoadoutTests
    Implements IClassFixture(Of cServerFixture)

    ''' <summary>
    ''' The fixture is shared by every test of the class, so server tables such as Sessions and
    ''' ContainerLoadouts build up across tests.
    ''' </summary>
    Private ReadOnly mobjServer As cServerFixture

    Public Sub New(ByVal objServer As cServerFixture)
        mobjServer = objServer
    End Sub

    ' Logs on online as manager (all rights) to KIWI1, answering the logon's questions with their
    ' first button, and returns the main menu showing its Loadouts tab.
    Private Function pvteLogOn() As MainMenu
        Dim frmMenu As MainMenu
        Using objDialogs As New cDialogs()
            frmMenu = TestSetup.LogOnOnline(mobjServer.Url, "manager", "kiwi123", 0)
        End Using
        Assert.NotNull(frmMenu)
        ' Index 4 is the Loadouts tab; its buttons are clicked from here.
        TestSetup.Control(Of TabControl)(frmMenu, "tabRF").SelectedIndex = 4
        Return frmMenu
    End Function

    ' A table of the stand-in server's working data.
    Private Function pvteServerTable(ByVal szTable As String) As DataTable
        Dim dst As New DataSet()
        ' Unlike the condition-check helper, this does not check that the file exists; the tests
        ' call it only after the server has written data.
        dst.ReadXml(IO.Path.Combine(mobjServer.WorkFolder, "KiwiPpcRfServerData.xml"), XmlReadMode.ReadSchema)
        Return dst.Tables(szTable)
    End Function

    ' Types into a text box and presses a key there, as the keypad does.
    Private Shared Sub pvteType(ByVal frm As Form, ByVal szTextBox As String, ByVal szText As String, ByVal chrKey As Char)
        TestSetup.Control(Of TextBox)(frm, szTextBox).Text = szText
        ' The private KeyPress handler is called by name, and DoEvents then lets any forms or
        ' messages it raises run.
        TestSetup.Invoke(frm, szTextBox & "_KeyPress", Nothing, New KeyPressEventArgs(chrKey))
        Application.DoEvents()
    End Sub

    Private Shared Function pvteText(ByVal frm As Form, ByVal szLabel As String) As String
        ' Asking for Control allows both labels and text boxes to be read.
        Return TestSetup.Control(Of Control)(frm, szLabel).Text
    End Function

    <Fact>
    Public Sub LoadoutsLoadsAndRemovesPalletsAndShowsTheOrderSummary()
        Dim frmMenu As MainMenu = pvteLogOn()
        ' "Yes" answers the load-anyway question, so the unallocated pallet is loaded.
        Using objDialogs As New cDialogs("Yes")
            TestSetup.Control(Of Button)(frmMenu, "cmdLoadouts").PerformClick()
            Dim frm As MelnoTiaLoadouts = TestSetup.OpenForm(Of MelnoTiaLoadouts)()

            ' The envelope resolves to its order and shows the 2 pallets already on it.
            pvteType(frm, "txtEnvelope", "100201", ChrW(Keys.Enter))
            Assert.Equal("500101", pvteText(frm, "lblDeliveryRequest"))
            Assert.Equal("2", pvteText(frm, "lblPalletTotal"))

            ' 00081003 is allocated to the order; 00081008 is not: question 2, answered Yes.
            pvteType(frm, "txtPalletNumber", "00081003", ChrW(Keys.Enter))
            ' A 20-character scan is accepted, and its last 8 digits are the pallet shown as last
            ' loaded.
            pvteType(frm, "txtPalletNumber", "00000000000000081008", ChrW(Keys.Enter))
            ' The total goes from 2 to 4: one allocated pallet with no question, then one
            ' unallocated pallet loaded after Yes.
            Assert.Equal("4", pvteText(frm, "lblPalletTotal"))
            Assert.Equal("00081008", pvteText(frm, "lblLastPallet"))
            Assert.Equal("Pallet 00081008 is not allocated to order 500101. Load it anyway? (2)", objDialogs.Text)

            ' On the Pallets tab a listed pallet is taken off again.
            TestSetup.Control(Of TabControl)(frm, "tabLoadouts").SelectedIndex = 1
            ' On the Pallets tab the same scan removes the pallet, so the total drops from 4 to 3.
            pvteType(frm, "txtPalletNumber", "00081008", ChrW(Keys.Enter))
            Assert.Equal("3", pvteText(frm, "lblPalletTotal"))

            TestSetup.Control(Of TabControl)(frm, "tabLoadouts").SelectedIndex = 2
            Dim tbl As DataTable = CType(TestSetup.Control(Of DataGrid)(frm, "grdOrderSummary").DataSource, DataTable)
            ' Each summary row's columns are joined by spaces and the rows by "|", giving one
            ' string to compare.
            Assert.Equal("TE 33 3 3 0 3|TE 36 1 1 1 0", String.Join("|", tbl.Rows.Cast(Of DataRow)().Select(Function(r) String.Join(" ", r.ItemArray))))
        End Using
    End Sub

    <Theory>
    <InlineData("", "00081001", "Please enter an Envelope")>
    <InlineData("999999", "", "Envelope '999999' is not known.")>
    <InlineData("100201", "00081001", "Pallet 00081001 is already on envelope 100201. (0)")>
    <InlineData("100201", "00081006", "Pallet 00081006 is not allocated to order 500101. Load it anyway? (2)")>
    Public Sub LoadoutsRefusesAPalletItCannotLoad(ByVal szEnvelope As String, ByVal szPallet As String, ByVal szMessage As String)
        Dim frmMenu As MainMenu = pvteLogOn()
        ' "No" refuses the load-anyway question, so in every case the total must stay unchanged.
        Using objDialogs As New cDialogs("No")
            TestSetup.Control(Of Button)(frmMenu, "cmdLoadouts").PerformClick()
            Dim frm As MelnoTiaLoadouts = TestSetup.OpenForm(Of MelnoTiaLoadouts)()
            If szEnvelope.Length > 0 Then pvteType(frm, "txtEnvelope", szEnvelope, ChrW(Keys.Enter))
            ' The total is read after the envelope so that only the pallet scan is compared.
            Dim szTotal As String = pvteText(frm, "lblPalletTotal")
            If szPallet.Length > 0 Then pvteType(frm, "txtPalletNumber", szPallet, ChrW(Keys.Enter))

            Assert.Equal(szMessage, objDialogs.Text)
            Assert.Equal(szTotal, pvteText(frm, "lblPalletTotal"))
        End Using
    End Sub

    ' The first call after the session is lost fails with HTTP 401 (a protocol error): a listener
    ' answers it so and points the program back at the server; the re-login then succeeds.
    <Fact>
    Public Sub LoadoutsLogsOnAgainAfterAProtocolError()
        Dim frmMenu As MainMenu = pvteLogOn()
        Using objDialogs As New cDialogs("Yes")
            TestSetup.Control(Of Button)(frmMenu, "cmdLoadouts").PerformClick()
            Dim frm As MelnoTiaLoadouts = TestSetup.OpenForm(Of MelnoTiaLoadouts)()
            ' Binding to port 0 gets a free loopback port. The TcpListener is stopped so that the
            ' HttpListener can take that port.
            Dim objPort As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
            objPort.Start()
            Dim objListener As New Net.HttpListener()
            objListener.Prefixes.Add("http://127.0.0.1:" & CType(objPort.LocalEndpoint, Net.IPEndPoint).Port & "/")
            objPort.Stop()
            objListener.Start()
            Dim nSessions As Integer = pvteServerTable("Sessions").Rows.Count
            ' The listener answers only the first request. It points the web service back at the
            ' fixture before replying 401, so the re-login and the retry reach the real test
            ' server.
            objListener.BeginGetContext(Sub(ar)
                                            Dim objContext As Net.HttpListenerContext = objListener.EndGetContext(ar)
                                            BeginEnd.gwebKiwi.Url = mobjServer.Url
                                            objContext.Response.StatusCode = 401
                                            objContext.Response.Close()
                                        End Sub, Nothing)
            BeginEnd.gwebKiwi.Url = objListener.Prefixes.First()

            pvteType(frm, "txtEnvelope", "100201", ChrW(Keys.Enter))
            objListener.Close()

            ' Both messages are expected: the re-login question, answered Yes, and the success
            ' notice asking for the envelope again.
            Assert.Equal("Protocol Error - Jalrolor Timeout" & vbCrLf & vbCrLf & "Do you wish to re-login? | " & _
                         "Successfully logged in, please try entering the Envelope Number again", objDialogs.Text)
            ' The re-login adds exactly one session on the server.
            Assert.Equal(nSessions + 1, pvteServerTable("Sessions").Rows.Count)
        End Using
    End Sub

    <Fact>
    Public Sub EnvelopeValidationOpensFromKey8AndChecksPalletsWithTheTrafficLight()
        Dim frmMenu As MainMenu = pvteLogOn()
        ' With this setting each validated pallet is sent to the server, which the Validated row
        ' below checks.
        BeginEnd.gobjSetting.SendPalletWhenLoadingOutByEnvelope = True
        Using objDialogs As New cDialogs()
            ' Key '8' on the menu opens envelope validation, not the loadouts form.
            TestSetup.Invoke(frmMenu, "MainMenu_KeyPress", Nothing, New KeyPressEventArgs("8"c))
            Dim frm As LoadoutValidation = TestSetup.OpenForm(Of LoadoutValidation)()
            Assert.NotNull(frm)
            Assert.Null(TestSetup.OpenForm(Of MelnoTiaLoadouts)())

            pvteType(frm, "txtEnvelope", "100202", ChrW(13))
            ' Opening envelope 100202 reports a pallet on it that is not allocated to the order.
            Assert.Equal("Pallet 00081007 is not allocated to order 500102.", objDialogs.Text)
            Assert.Equal("500102", pvteText(frm, "lblDeliveryRequest"))

            pvteType(frm, "txtPalletNumber", "00081005", ChrW(13))
            Assert.Equal(CInt(enumResult.kCorrect), TestSetup.Control(Of Integer)(frm, "mnResult"))
            ' Select("Validated") keeps rows whose boolean Validated column is true, and Single
            ' requires exactly one such row.
            Assert.Equal("00081005", pvteServerTable("EnvelopePallets").Select("Validated").Single()("Pallet"))
            ' A pallet the envelope lists as not ok counts as not on it.
            pvteType(frm, "txtPalletNumber", "00081007", ChrW(13))
            Assert.Equal(CInt(enumResult.kError), TestSetup.Control(Of Integer)(frm, "mnResult"))
            ' Two pallets are loaded and one checked, so the difference is 1; 00081007 did not
            ' count as checked.
            Assert.Equal("2 1 1", pvteText(frm, "lblLoadedQty") & " " & pvteText(frm, "lblCheckedQty") & " " & pvteText(frm, "lblDifferenceQty"))

            ' On a CV30 with RFID, 13 characters typed are looked up as an envelope at once.
            BeginEnd.gobjSetting.IsCV30 = True
            BeginEnd.gobjSetting.IsRFID = True
            objDialogs.Messages.Clear()
            ' Setting Text alone, with no key, triggers the lookup: 13 characters are taken as an
            ' envelope, here 100201.
            TestSetup.Control(Of TextBox)(frm, "txtEnvelope").Text = "ENVELOP100201"
            Assert.Equal("500101", pvteText(frm, "lblDeliveryRequest"))
            Assert.Equal("", objDialogs.Text)
        End Using
    End Sub

    ' A 20-character scan is matched on its last 8; 22 and 30 characters (ITF-14, Code 39) are
    ' ignored; a pallet not on the envelope gives Stop.
    <Theory>
    <InlineData("00000000000000081001", enumResult.kCorrect)>
    <InlineData("0000000000000000081001", enumResult.kClear)>
    <InlineData("00081099", enumResult.kError)>
    Public Sub EnvelopeValidationTellsAScanByItsLength(ByVal szScan As String, ByVal nResult As enumResult)
        Dim frmMenu As MainMenu = pvteLogOn()
        Using objDialogs As New cDialogs()
            TestSetup.Control(Of Button)(frmMenu, "cmdLoadoutsValidation").PerformClick()
            Dim frm As LoadoutValidation = TestSetup.OpenForm(Of LoadoutValidation)()
            pvteType(frm, "txtEnvelope", "100201", ChrW(13))

            ' The scan goes straight to the form's scan routine, bypassing the text box, so its
            ' length rules are tested alone.
            TestSetup.Invoke(frm, "pvteProcessScan", szScan)

            Assert.Equal(CInt(nResult), TestSetup.Control(Of Integer)(frm, "mnResult"))
            ' No scan length shows a message; only the traffic light changes.
            Assert.Equal("", objDialogs.Text)
        End Using
    End Sub

    <Fact>
    Public Sub ByOrderGivesOkForAnAllocatedPalletAndStopForAnother()
        Dim frmMenu As MainMenu = pvteLogOn()
        Using objDialogs As New cDialogs()
            TestSetup.Control(Of Button)(frmMenu, "btnOrder").PerformClick()
            Dim frm As OrderValidation = TestSetup.OpenForm(Of OrderValidation)()

            pvteType(frm, "txtPalletNumber", "00081001", ChrW(13))
            ' A pallet scanned before any order is refused, because there are no allocated pallets
            ' to compare against.
            Assert.Equal("Please enter an Order. No pallets to validate against", objDialogs.Text)

            pvteType(frm, "txtOrder", "500101", ChrW(13))
            Assert.Equal("4", pvteText(frm, "lblNumberOfPallets"))
            pvteType(frm, "txtPalletNumber", "00000000000000081003", ChrW(13))
            ' A 20-character scan of an allocated pallet sets result 1, the Ok light.
            Assert.Equal(1, TestSetup.Control(Of Integer)(frm, "mnResult"))
            pvteType(frm, "txtPalletNumber", "00081005", ChrW(13))
            ' A pallet not allocated to the order sets result 2, the Stop light.
            Assert.Equal(2, TestSetup.Control(Of Integer)(frm, "mnResult"))
        End Using
    End Sub

    <Fact>
    Public Sub LoadoutNoteSendsTheContainerLoadoutWithTheDriversSignature()
        Dim frmMenu As MainMenu = pvteLogOn()
        ' The answers go in order: Yes downloads the container masterdata, and No declines another
        ' container.
        Using objDialogs As New cDialogs("Yes", "No")
            TestSetup.Control(Of Button)(frmMenu, "btnContainer").PerformClick()
            Dim frm As Container = pvteFillLoadoutNote("12345", "msku1234565", True)

            TestSetup.Control(Of Button)(frm, "btnSend").PerformClick()
            Application.DoEvents()
            Assert.Equal("No Container Masterdata was found, download now? | Do you wish to do another Container?", objDialogs.Text)
        End Using
        Dim odtr As DataRow = pvteServerTable("ContainerLoadouts").Rows(0)
        ' The container number is stored upper-cased. The signature stroke from (10,10) to (60,40)
        ' is kept as "10 10 60 40".
        Assert.Equal("100202 BAYHAUL 12345 MSKU1234565 K123456 1.5 TR12345678 10 10 60 40", String.Join(" ", _
            odtr("Envelope"), odtr("TruckCo"), odtr("TruckNo"), odtr("ContainerNo"), odtr("SealNo"), odtr("LoadoutTemp"), odtr("TempRecorder"), odtr("DriverSignature")))
    End Sub

    <Theory>
    <InlineData("1234", "MSKU1234565", True, "Please enter a valid 5 digit Trucking Number.")>
    <InlineData("12345", "MSKU123", True, "Please enter a valid 11 character Container Number.")>
    <InlineData("12345", "MSKU1234565", False, "No Drivers signature detected, Drivers signature is required.")>
    Public Sub LoadoutNoteIsNotSentWithoutItsDetails(ByVal szTruckNo As String, ByVal szContainerNo As String, ByVal bSign As Boolean, ByVal szMessage As String)
        Dim frmMenu As MainMenu = pvteLogOn()
        Using objDialogs As New cDialogs()
            TestSetup.Control(Of Button)(frmMenu, "btnContainer").PerformClick()
            ' Opening and closing once makes the second open download the trucks again, and the
            ' row count must still be 2.
            TestSetup.OpenForm(Of Container)().Close()
            ' The trucks are downloaded again on the second open, not added twice.
            TestSetup.Control(Of Button)(frmMenu, "btnContainer").PerformClick()
            Dim frm As Container = pvteFillLoadoutNote(szTruckNo, szContainerNo, bSign)
            ' Messages from opening and filling are cleared so that only the send's refusal is
            ' compared.
            objDialogs.Messages.Clear()

            TestSetup.Control(Of Button)(frm, "btnSend").PerformClick()
            Application.DoEvents()
            Assert.Equal(szMessage, objDialogs.Text)
            Assert.Equal(2, TestSetup.CountRows("tblContainerTruck"))
        End Using
    End Sub

    ' Fills the open Loadout Note for envelope 100202 (a container), and signs as the driver.
    Private Function pvteFillLoadoutNote(ByVal szTruckNo As String, ByVal szContainerNo As String, ByVal bSign As Boolean) As Container
        Dim frm As Container = TestSetup.OpenForm(Of Container)()
        Dim cmb As ComboBox = TestSetup.Control(Of ComboBox)(frm, "cmbTruckCo")
        ' The truck companies in the combo come from the server's data.
        Assert.Equal("BAYHAUL|KIWIFRT", String.Join("|", cmb.Items.Cast(Of Object)().Select(Function(o) o.ToString())))

        pvteType(frm, "txtEnvelope", "100202", ChrW(Keys.Enter))
        ' The envelope lookup fills in the container ID from the server.
        Assert.Equal("MSKU1234565", pvteText(frm, "lblContainerID"))
        TestSetup.Control(Of TextBox)(frm, "txtLoadoutTemp").Text = "1.5"
        TestSetup.Control(Of TextBox)(frm, "txtTruckNo").Text = szTruckNo
        TestSetup.Control(Of TextBox)(frm, "txtContainerNo").Text = szContainerNo
        TestSetup.Control(Of TextBox)(frm, "txtSealNo").Text = "K123456"
        TestSetup.Control(Of TextBox)(frm, "txtTempRecorder").Text = "TR12345678"
        ' Index 2 is the signature tab, where the driver signs.
        TestSetup.Control(Of TabControl)(frm, "TabControl1").SelectedIndex = 2
        If bSign Then
            Dim objSignature As SignatureControl = TestSetup.Control(Of SignatureControl)(frm, "_signature")
            ' A left-button down, move and up make one stroke, which the send checks for as the
            ' driver's signature.
            TestSetup.Invoke(objSignature, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 10, 10, 0))
            TestSetup.Invoke(objSignature, "OnMouseMove", New MouseEventArgs(MouseButtons.Left, 0, 60, 40, 0))
            TestSetup.Invoke(objSignature, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, 60, 40, 0))
        End If
        Return frm
    End Function

End Class

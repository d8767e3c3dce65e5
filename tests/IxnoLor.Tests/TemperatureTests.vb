Imports System.Data
Imports System.IO
Imports System.Windows.Forms
Imports IxnoLor
Imports Xunit

''' <summary>
''' The temperature jobs against the stand-in server: Precool Temp (RFID), Temp. Recording (RFID,
''' live and batch), Temp Record (Other: a room survey) and Utilities > Recreate Table >
''' Temperature Recording Tables.
''' </summary>
Public Class TemperatureTests
    Implements IClassFixture(Of cServerFixture)

    ''' <summary>
    ''' Every test in the class shares this object through the xUnit class fixture; it supplies the
    ''' URL used to log on and the folder whose XML file ServerRows reads.
    ''' </summary>
    Private ReadOnly mobjServer As cServerFixture

    Public Sub New(ByVal objServer As cServerFixture)
        mobjServer = objServer
    End Sub

    <Fact>
    Public Sub TempRecordKeepsARoomSurveyAndSendsItWithExternalAndInternalInTheirPlaces()
        Dim frmMenu As MainMenu = LogOnManager()
        ' The "No" answers the closing question raised after Send, so the form does not go on to
        ' another room.
        Using objDialogs As New cDialogs("No")
            Dim frm As TemperatureRecording = OpenTemperatureRecording(frmMenu)
            SelectRoom(frm, "Coolstore A")
            TestSetup.Control(Of TextBox)(frm, "txtAirTemp").Text = "2.5"
            ' The air temperature is added before Next moves on to pallets; it reaches the server
            ' as the survey's AirTemps value checked at the end.
            TestSetup.Control(Of Button)(frm, "btnAddAirTemp").PerformClick()
            TestSetup.Control(Of Button)(frm, "btnNext").PerformClick()
            EnterSurveyPallet(frm, "00032001", "1.5", "3.2")

            Dim grd As DataGrid = TestSetup.Control(Of DataGrid)(frm, "grdPallets")
            ' The grid lists pallet, internal and external in that order: internal 1.5 comes
            ' before external 3.2.
            Assert.Equal("00032001 1.5 3.2", String.Join(" ", CType(grd.DataSource, DataTable).Rows(0).ItemArray))

            TestSetup.Control(Of Button)(frm, "btnSend").PerformClick()
            Assert.Equal("Coolstore A - 1 pallets." & vbCrLf & "Do you wish to capture Temperatures for another Room?", objDialogs.Text)
            ' After a successful send no survey lines remain in tblTemperatureLine on the device.
            Assert.Equal(0, TestSetup.CountRows("tblTemperatureLine"))
            Dim odtr As DataRow = ServerRows("TemperatureSurveyLines").Last()
            ' On the server the order flips: ExternalTemp holds 3.2 and InternalTemp 1.5, and the
            ' place B01, 1, T comes from EnterSurveyPallet.
            Assert.Equal("Coolstore A 00032001 3.2 1.5 B01 1 T", String.Join(" ", odtr("Room"), odtr("Pallet"), odtr("ExternalTemp"), odtr("InternalTemp"), odtr("Row"), odtr("Col"), odtr("Hei")))
            Assert.Equal("2.5", ServerRows("TemperatureSurveys").Last()("AirTemps"))
        End Using
    End Sub

    ''' <summary>
    ''' Each case first enters pallet 00032002 with external 2.0, which is accepted, then the same
    ''' pallet again with the case's external value. The messages show the external temperature is
    ''' checked before the duplicate: an empty value or the out-of-range 101 gets a temperature
    ''' message, and only the valid 3.0 reaches the already-scanned message.
    ''' </summary>
    <Theory>
    <InlineData("", "Please enter a Temperature.")>
    <InlineData("101", "Please enter a valid Temperature (-99.9c to 99.9c)")>
    <InlineData("3.0", "Pallet has already been scanned.")>
    Public Sub TempRecordNeedsAnExternalTemperatureAndEachPalletOncePerRoom(ByVal szExternal As String, ByVal szMessage As String)
        Dim frmMenu As MainMenu = LogOnManager()
        Using objDialogs As New cDialogs()
            Dim frm As TemperatureRecording = OpenTemperatureRecording(frmMenu)
            SelectRoom(frm, "Coolstore B")
            TestSetup.Control(Of Button)(frm, "btnNext").PerformClick()
            EnterSurveyPallet(frm, "00032002", "", "2.0")
            EnterSurveyPallet(frm, "00032002", "", szExternal)

            Assert.Equal(szMessage, objDialogs.Text)
            ' In all three cases only the first entry is stored, so the second one leaves the
            ' count at 1.
            Assert.Equal(1, TestSetup.CountRows("tblTemperatureLine"))
        End Using
    End Sub

    <Fact>
    Public Sub RecreateTemperatureTablesForgetsTheRoomsAndTempRecordFetchesThemAgain()
        Dim frmMenu As MainMenu = LogOnManager()
        Using objDialogs As New cDialogs()
            ' Opening and closing the form leaves three rooms in tblTemperatureRoom, which the
            ' recreate menu item then empties.
            OpenTemperatureRecording(frmMenu).Close()
            Assert.Equal(3, TestSetup.CountRows("tblTemperatureRoom"))
            TestSetup.Control(Of MenuItem)(frmMenu, "MenuItem22").PerformClick()
            Assert.Equal(0, TestSetup.CountRows("tblTemperatureRoom"))

            Dim frm As TemperatureRecording = OpenTemperatureRecording(frmMenu)
            ' On reopening, the rooms are fetched again: the combo holds four items, one more than
            ' the three table rows counted before.
            Assert.Equal(4, TestSetup.Control(Of ComboBox)(frm, "cmbRoom").Items.Count)
            Assert.Equal("", objDialogs.Text)
        End Using
    End Sub

    <Fact>
    Public Sub TempRecordingLiveSendsThePalletsTemperatureAtItsPlace()
        Dim frmMenu As MainMenu = LogOnManager()
        Using objDialogs As New cDialogs()
            Dim frm As TempRecord = OpenTempRecording(frmMenu, False)
            TestSetup.Control(Of TextBox)(frm, "txtPalletNumber").Text = "00032001"
            ' Enter on the pallet number looks the pallet up and fills its row, column, height,
            ' holds and maturity indicator, checked in that order on the next line.
            TestSetup.Invoke(frm, "txtPalletNumber_KeyDown", Nothing, New KeyEventArgs(Keys.Enter))
            Assert.Equal("B01 1 T HJ,MKT M1", String.Join(" ", {TestSetup.Control(Of TextBox)(frm, "txtRow").Text, TestSetup.Control(Of TextBox)(frm, "txtColumn").Text,
                TestSetup.Control(Of TextBox)(frm, "txtHeight").Text, TestSetup.Control(Of TextBox)(frm, "lblHolds").Text, TestSetup.Control(Of Label)(frm, "lblMaturityInd").Text}))
            TestSetup.Control(Of TextBox)(frm, "txtTemp").Text = "1.8"
            TestSetup.Control(Of Button)(frm, "btnSend").PerformClick()

            Assert.Equal("", objDialogs.Text)
            Dim odtr As DataRow = ServerRows("TemperatureReadings").Last()
            ' The server reading carries the pallet, its looked-up place, the typed 1.8 and the
            ' holds shown on the form.
            Assert.Equal("00032001 B01 1 T 1.8 2025-W17 HJ,MKT", String.Join(" ", odtr("Pallet"), odtr("Row"), odtr("Col"), odtr("Hei"), odtr("Temp"), odtr("IsoDate"), odtr("Holds")))
            ' The temperature box is cleared after a send, ready for the next pallet.
            Assert.Equal("", TestSetup.Control(Of TextBox)(frm, "txtTemp").Text)

            ' A row typed by hand moves the pallet there.
            For Each szField As String() In {({"txtPalletNumber", "00032004"}), ({"txtRow", "B02"}), ({"txtColumn", "3"}), ({"txtHeight", "B"}), ({"txtTemp", "1.1"})}
                TestSetup.Control(Of TextBox)(frm, szField(0)).Text = szField(1)
            Next
            TestSetup.Control(Of Button)(frm, "btnSend").PerformClick()
            ' Room and Row are joined before comparing, so the typed B02 must come back across
            ' those two fields together, with column 3 as Position and height B as Level.
            odtr = ServerRows("Pallets").First(Function(r) CStr(r("Pallet")) = "00032004")
            Assert.Equal("B02 3 B", String.Join(" ", CStr(odtr("Room")) & CStr(odtr("Row")), odtr("Position"), odtr("Level")))
        End Using
    End Sub

    <Fact>
    Public Sub TempRecordingBatchKeepsReadingsOnTheDeviceAndSendsThemAll()
        Dim frmMenu As MainMenu = LogOnManager()
        ' The "Yes" answers the "capture more?" question shown after the batch is sent.
        Using objDialogs As New cDialogs("Yes")
            Dim frm As TempRecord = OpenTempRecording(frmMenu, True)
            ' Of the four pallets, 0003204 has seven characters and 0003204A holds a letter; only
            ' the two eight-digit numbers are kept in tblMelnoTiaTemperature.
            For Each szPallet As String In {"00032003", "0003204", "0003204A", "00032004"}
                TestSetup.Control(Of TextBox)(frm, "txtPalletNumber").Text = szPallet
                TestSetup.Control(Of TextBox)(frm, "txtRow").Text = "B02"
                TestSetup.Control(Of TextBox)(frm, "txtColumn").Text = "1"
                TestSetup.Control(Of TextBox)(frm, "txtHeight").Text = "B"
                TestSetup.Control(Of TextBox)(frm, "txtTemp").Text = "0.9"
                TestSetup.Control(Of Button)(frm, "btnAdd").PerformClick()
            Next
            ' The 7-character pallet and the one with a letter are not taken.
            Assert.Equal(2, TestSetup.CountRows("tblMelnoTiaTemperature"))
            ' Counting the server readings before the send lets Skip pick out only those this send
            ' adds, which must be the two kept pallets in entry order.
            Dim nReadings As Integer = ServerRows("TemperatureReadings").Count()

            TestSetup.Control(Of Button)(frm, "btnSend").PerformClick()

            Assert.Equal("All samples successfully sent, do you wish to capture more?", objDialogs.Text)
            ' A full send empties the device table.
            Assert.Equal(0, TestSetup.CountRows("tblMelnoTiaTemperature"))
            Assert.Equal({"00032003", "00032004"}, ServerRows("TemperatureReadings").Skip(nReadings).Select(Function(r) CStr(r("Pallet"))).ToArray())
        End Using
    End Sub

    <Fact>
    Public Sub PrecoolTakesStartSamplesThenFinishSamplesAndHoldsLogOffOnMarshallRoad()
        Dim frmMenu As MainMenu = LogOnManager()
        ' The four replies are used, in order, for the prompts this session raises; the text
        ' checked below joins the shown messages with " | ".
        Using objDialogs As New cDialogs("OK", "Yes", "OK", "OK")
            Dim frm As PrecoolTempRecord = OpenPrecool(frmMenu, "PC1")
            TestSetup.Control(Of TextBox)(frm, "txtExpectedQuantity").Text = "2"
            TestSetup.Control(Of Button)(frm, "btnNext1").PerformClick()
            ' Logging off with start samples still unsent is refused: the warning is shown and the
            ' menu stays visible.
            TestSetup.Control(Of MenuItem)(frmMenu, "MenuItem10").PerformClick()
            Assert.True(frmMenu.Visible)
            For Each szPallet As String In {"00032001", "00032002"}
                TestSetup.Control(Of TextBox)(frm, "txtStartPallet").Text = szPallet
                ' Each start pallet is confirmed with Enter before its temperature is typed and
                ' the sample added.
                TestSetup.Invoke(frm, "txtStartPallet_KeyDown", Nothing, New KeyEventArgs(Keys.Enter))
                TestSetup.Control(Of TextBox)(frm, "txtStartTemp").Text = "14.5"
                TestSetup.Control(Of Button)(frm, "btnStartAdd").PerformClick()
            Next
            TestSetup.Control(Of Button)(frm, "btnSendStartRecords").PerformClick()
            Application.DoEvents()
            Assert.Equal("You have existing PreCool samples that need to be sent, please finish these first and then log out. | " &
                "Are you sure you have finished this PreCooler and wish to send all Start Samples? | Temperature Samples successfully sent", objDialogs.Text)
            ' Both start samples reach the server under PC1.
            Assert.Equal(2, ServerRows("PrecoolSamples").Count(Function(r) CStr(r("PreCooler")) = "PC1"))
        End Using

        Using objDialogs As New cDialogs("OK", "OK", "Yes", "OK")
            Dim frm As PrecoolTempRecord = OpenPrecool(frmMenu, "PC1")
            ' Reopening PC1 shows a comment that start samples exist, recorded by the logged-on
            ' user.
            Assert.StartsWith("PreCooler has Start samples which were recorded by manager", TestSetup.Control(Of TextBox)(frm, "txtComment").Text)
            TestSetup.Control(Of TextBox)(frm, "txtPressureReading").Text = "1.2"
            TestSetup.Control(Of Button)(frm, "btnNext1").PerformClick()
            ' 00032009 was not among the start pallets; the collected text holds its not-in-group
            ' message twice for this single scan, and the other two pallets are accepted.
            For Each szPallet As String In {"00032001", "00032009", "00032002"}
                TestSetup.Control(Of TextBox)(frm, "txtFinishPallet").Text = szPallet
                TestSetup.Invoke(frm, "txtFinishPallet_KeyDown", Nothing, New KeyEventArgs(Keys.Enter))
                TestSetup.Control(Of TextBox)(frm, "txtFinishTempOuter").Text = "2.1"
                TestSetup.Control(Of TextBox)(frm, "txtFinishTempInner").Text = "1.4"
                TestSetup.Control(Of Button)(frm, "btnAddFinishSample").PerformClick()
            Next
            TestSetup.Control(Of Button)(frm, "btnSend3").PerformClick()
            Application.DoEvents()

            Assert.Equal("Pallet 00032009 is not a part of the group of pallets for this Sample. | " &
                "Pallet 00032009 is not a part of the group of pallets for this Sample. | " &
                "Are you sure you have finished this PreCooler and wish to send all Finish Samples? | Temperature Samples successfully sent", objDialogs.Text)
            ' Each PC1 sample on the server now holds its start value 14.5 with both finish
            ' temperatures and the pressure; CDec turns the stored pressure into a Decimal before
            ' it is joined into the text.
            Assert.All(ServerRows("PrecoolSamples").Where(Function(r) CStr(r("PreCooler")) = "PC1"),
                Sub(r) Assert.Equal("14.5 2.1 1.4 1.2", String.Join(" ", r("StartTemperature"), r("FinishTemperatureOuter"), r("FinishTemperatureInner"), CDec(r("PressureReading")))))
            ' Finishing leaves the PreCooler's DateTimeStarted at the expected fixed value on the
            ' server.
            Assert.Equal("2099-01-01 12:00:00", ServerRows("PreCoolers").First(Function(r) CStr(r("Name")) = "PC1")("DateTimeStarted"))
            ' After the finish send the form is closed, so no PrecoolTempRecord is open.
            Assert.Null(TestSetup.OpenForm(Of PrecoolTempRecord)())
        End Using
    End Sub

    <Fact>
    Public Sub PrecoolResetForgetsTheSessionsSamples()
        Dim frmMenu As MainMenu = LogOnManager()
        Using objDialogs As New cDialogs("Yes", "OK", "Yes", "OK")
            Dim frm As PrecoolTempRecord = OpenPrecool(frmMenu, "PC2")
            TestSetup.Control(Of TextBox)(frm, "txtExpectedQuantity").Text = "1"
            TestSetup.Control(Of Button)(frm, "btnNext1").PerformClick()
            TestSetup.Control(Of TextBox)(frm, "txtStartPallet").Text = "00032003"
            TestSetup.Invoke(frm, "txtStartPallet_KeyDown", Nothing, New KeyEventArgs(Keys.Enter))
            TestSetup.Control(Of TextBox)(frm, "txtStartTemp").Text = "12"
            TestSetup.Control(Of Button)(frm, "btnStartAdd").PerformClick()
            TestSetup.Control(Of Button)(frm, "btnSendStartRecords").PerformClick()
            Application.DoEvents()

            ' PC2 is opened again after its start send, and the reset is pressed on that new form.
            frm = OpenPrecool(frmMenu, "PC2")
            TestSetup.Control(Of Button)(frm, "btnResetRoom").PerformClick()

            Assert.Equal("Are you sure you have finished this PreCooler and wish to send all Start Samples? | Temperature Samples successfully sent | " &
                "Are you sur you wish to reset this PreCooler and remove any Temperatures for this sample? | PreCooler reset.", objDialogs.Text)
            ' The reset removes every PC2 sample from the server, and the form's comment returns
            ' to the not-sampled text.
            Assert.Equal(0, ServerRows("PrecoolSamples").Count(Function(r) CStr(r("PreCooler")) = "PC2"))
            Assert.Equal("PreCooler has not been sampled", TestSetup.Control(Of TextBox)(frm, "txtComment").Text)
        End Using
    End Sub

    ' A new device logged on as manager on KIWI1 (Melnotia, Marshall Road).
    Private Function LogOnManager() As MainMenu
        ' The logon runs under its own cDialogs, disposed before the menu is returned; each test
        ' then creates its own cDialogs for the steps it checks.
        Using objDialogs As New cDialogs()
            Return TestSetup.LogOnOnline(mobjServer.Url, "manager", "kiwi123", 0)
        End Using
    End Function

    ' The menu's buttons are pressed on the tab that shows them.
    Private Shared Sub ShowMenuTab(ByVal frmMenu As MainMenu, ByVal szTabPage As String)
        ' Selecting the tab first matters because PerformClick does nothing on a button that
        ' cannot be selected; TabPage4 and TabPage5 both sit under tabRF.
        TestSetup.Control(Of TabControl)(frmMenu, "tabRF").SelectedTab = TestSetup.Control(Of TabPage)(frmMenu, szTabPage)
    End Sub

    Private Shared Function OpenTemperatureRecording(ByVal frmMenu As MainMenu) As TemperatureRecording
        ShowMenuTab(frmMenu, "TabPage5")
        TestSetup.Control(Of Button)(frmMenu, "btnTemperature").PerformClick()
        Application.DoEvents()
        ' DoEvents lets the form opened by the click come up before OpenForm looks for it.
        Return TestSetup.OpenForm(Of TemperatureRecording)()
    End Function

    Private Shared Sub SelectRoom(ByVal frm As TemperatureRecording, ByVal szRoom As String)
        Dim cmb As ComboBox = TestSetup.Control(Of ComboBox)(frm, "cmbRoom")
        ' FindStringExact returns -1 for a name not in the list, which leaves no room selected.
        cmb.SelectedIndex = cmb.FindStringExact(szRoom)
    End Sub

    ' Row B01, column 1, height T, the temperatures, then the pallet and Enter.
    Private Shared Sub EnterSurveyPallet(ByVal frm As TemperatureRecording, ByVal szPallet As String, ByVal szInternal As String, ByVal szExternal As String)
        TestSetup.Control(Of TextBox)(frm, "txtRow").Text = "B01"
        TestSetup.Control(Of TextBox)(frm, "txtColumn").Text = "1"
        TestSetup.Control(Of TextBox)(frm, "txtHeight").Text = "T"
        TestSetup.Control(Of TextBox)(frm, "txtInternal").Text = szInternal
        TestSetup.Control(Of TextBox)(frm, "txtExternal").Text = szExternal
        TestSetup.Control(Of TextBox)(frm, "txtPalletNumber").Text = szPallet
        ' The pallet number is typed last because Enter on it acts on the place and temperatures
        ' already in the boxes; the handler is invoked directly with no sender.
        TestSetup.Invoke(frm, "txtPalletNumber_KeyDown", Nothing, New KeyEventArgs(Keys.Enter))
    End Sub

    Private Shared Function OpenTempRecording(ByVal frmMenu As MainMenu, ByVal bBatch As Boolean) As TempRecord
        ShowMenuTab(frmMenu, "TabPage4")
        TestSetup.Control(Of Button)(frmMenu, "btnTempRecord").PerformClick()
        Application.DoEvents()
        Dim frm As TempRecord = TestSetup.OpenForm(Of TempRecord)()
        ' The mode is chosen after the form is found and before any pallet is entered.
        TestSetup.Control(Of RadioButton)(frm, If(bBatch, "radBatchMode", "radLive")).Checked = True
        Return frm
    End Function

    Private Shared Function OpenPrecool(ByVal frmMenu As MainMenu, ByVal szPreCooler As String) As PrecoolTempRecord
        ShowMenuTab(frmMenu, "TabPage4")
        TestSetup.Control(Of Button)(frmMenu, "btnPreCool").PerformClick()
        Application.DoEvents()
        Dim frm As PrecoolTempRecord = TestSetup.OpenForm(Of PrecoolTempRecord)()
        Dim cmb As ComboBox = TestSetup.Control(Of ComboBox)(frm, "cmbRoom")
        ' As in SelectRoom, an unknown name gives index -1 and no selection.
        cmb.SelectedIndex = cmb.FindStringExact(szPreCooler)
        Return frm
    End Function

    ' The rows of a table of the server's data, as the server keeps it.
    Private Function ServerRows(ByVal szTable As String) As IEnumerable(Of DataRow)
        Dim dst As New DataSet()
        ' The file is read again, with its schema, on each call, so the rows reflect what the
        ' server has written by then, and callers take Last as the newest row. An unknown table
        ' name gives Nothing from Tables, and Cast then throws.
        dst.ReadXml(Path.Combine(mobjServer.WorkFolder, "KiwiPpcRfServerData.xml"), XmlReadMode.ReadSchema)
        Return dst.Tables(szTable).Rows.Cast(Of DataRow)()
    End Function

End Class

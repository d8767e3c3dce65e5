Imports System.Data
Imports System.IO
Imports System.Windows.Forms
Imports IxnoLor
Imports Xunit

''' <summary>
''' Locations: entry and send from the Location form, the batch sender's rules, Location
''' Settings, the purge utility and CS Load Map, against the stand-in server (KIWI1, manager).
''' </summary>
Public Class LocationTests
    Implements IClassFixture(Of cServerFixture)

    ''' <summary>
    ''' xUnit builds one server fixture for this class through IClassFixture and hands the same
    ''' instance to every test; only its Url and WorkFolder are used here.
    ''' </summary>
    Private ReadOnly mobjServer As cServerFixture

    Public Sub New(ByVal objServer As cServerFixture)
        mobjServer = objServer
    End Sub

    ''' <summary>
    ''' Prepares a new device that knows the server's address and saves the settings before the
    ''' program starts, so the program reads them. It then logs on as manager to database index 0,
    ''' which the tests below expect to be KIWI1.
    ''' </summary>
    Private Function pvteLogOn(ByVal objDialogs As cDialogs) As MainMenu
        TestSetup.NewDevice(mobjServer.Url, True)
        Dim objSettings As New cSettings(RadSqlHelper.GetPermanentMemoryPath())
        objSettings.AutoExportLocations = False ' sends only when the test presses a button
        objSettings.SaveSettings(RadSqlHelper.GetPermanentMemoryPath())
        Return TestSetup.LogOn(TestSetup.StartProgram(), "manager", "kiwi123", 0)
    End Function

    ' "room,row,level,position" of a pallet as the server keeps it.
    Private Function pvteServerLocation(ByVal szPallet As String) As String
        ' Reads the server's saved data with its schema and takes the pallet's first row; if no
        ' row matches, indexing the empty result throws and the test fails.
        Dim dst As New DataSet()
        dst.ReadXml(Path.Combine(mobjServer.WorkFolder, "KiwiPpcRfServerData.xml"), XmlReadMode.ReadSchema)
        Dim odtr As DataRow = dst.Tables("Pallets").Select("Pallet = '" & szPallet & "'")(0)
        ' Joining the four fields gives, for example, "A,03,T,4"; empty fields leave commas side
        ' by side, as in "B,02,,".
        Return String.Join(",", odtr("Room"), odtr("Row"), odtr("Level"), odtr("Position"))
    End Function

    Private Function pvteOpenLocation(ByVal frmMenu As MainMenu) As Location
        ' The click only asks the menu to open the form, so DoEvents lets it show before OpenForm
        ' looks it up.
        TestSetup.Control(Of Button)(frmMenu, "cmdLocations").PerformClick()
        Application.DoEvents()
        Return TestSetup.OpenForm(Of Location)()
    End Function

    <Fact>
    Public Sub ScannedLocationIsSavedAndSentToTheServer()
        Using objDialogs As New cDialogs()
            Dim frmLocation As Location = pvteOpenLocation(pvteLogOn(objDialogs))
            objDialogs.Messages.Clear()
            ' Each scan goes through the form's own scan handler. The server's result A,03,T,4
            ' shows that R gave the room, W the row, H the level and C the position. The numeric
            ' pallet scan completes and saves the record.
            For Each szScan As String In New String() {"RA", "W03", "C4", "HT", "00031026"}
                TestSetup.Invoke(frmLocation, "pvteProcessScan", szScan)
            Next
            ' The record is kept under the logged-on database, with the prefix letters stripped
            ' from room and row.
            Assert.Equal(1, TestSetup.CountRows("tblLocation WHERE fldItem = '00031026' AND fldRoom = 'A' AND fldRow = '03' AND fldDatabase = 'KIWI1'"))
            ' The Send caption is the number of records waiting to go: 1 after the save and 0 once
            ' the send has gone through.
            Assert.Equal("1", TestSetup.Control(Of Button)(frmLocation, "cmdSend").Text)

            TestSetup.Control(Of Button)(frmLocation, "cmdSend").PerformClick()

            Assert.Equal("0", TestSetup.Control(Of Button)(frmLocation, "cmdSend").Text)
            Assert.Equal("A,03,T,4", pvteServerLocation("00031026"))
            ' An empty Text means no dialog was shown during either the save or the send.
            Assert.Equal("", objDialogs.Text)
        End Using
    End Sub

    <Theory>
    <InlineData("0003100", "Item is a required field (at least 8 chars).")>
    <InlineData("000310020", "Item should be either 8 or 20 characters in length.")>
    <InlineData("0003100X", "Item must be numeric")>
    <InlineData("00031018", "Invalid Check Digit")>
    Public Sub TypedItemIsCheckedBeforeSaving(ByVal szItem As String, ByVal szMessage As String)
        Using objDialogs As New cDialogs()
            Dim frmMenu As MainMenu = pvteLogOn(objDialogs)
            ' UseCheckDigit is switched on and saved before the form opens, so the form picks it
            ' up and the last case reaches the check digit test.
            Dim objSettings As New cLocationSettings()
            objSettings.OpenRecord(RadSqlHelper.GetPermanentMemoryPath(), "")
            objSettings.UseCheckDigit = True
            objSettings.SaveRecord(RadSqlHelper.GetPermanentMemoryPath(), "")
            Dim frmLocation As Location = pvteOpenLocation(frmMenu)
            ' Room and row are valid, so the item is the only thing that can stop the save.
            TestSetup.Control(Of TextBox)(frmLocation, "txtLocationRoom").Text = "A"
            TestSetup.Control(Of TextBox)(frmLocation, "txtLocationRow").Text = "03"
            TestSetup.Control(Of TextBox)(frmLocation, "txtItem").Text = szItem
            TestSetup.Control(Of Button)(frmLocation, "cmdSave").PerformClick()
            Application.DoEvents()

            ' None of the items is saved. "0003100" has 7 characters. "000310020" has 9, which is
            ' neither 8 nor 20. "0003100X" has a letter. "00031018" passes length and digits but
            ' not the check digit.
            Assert.Equal(0, TestSetup.CountRows("tblLocation"))
            Assert.Contains(szMessage, objDialogs.Text)
        End Using
    End Sub

    ' The server refuses a pallet it does not know: the record stays and the status square turns
    ' red with the server's text. A record of another database stays unless IgnoreDatabase is set.
    <Theory>
    <InlineData("KIWI1", "00032009", False, 1, "Pallet '00032009' is not known to the server.")>
    <InlineData("KIWI2", "00031019", False, 1, "")>
    <InlineData("KIWI2", "00031019", True, 0, "")>
    Public Sub BatchSenderKeepsWhatTheServerDidNotTake(ByVal szDatabase As String, ByVal szPallet As String, ByVal bIgnoreDatabase As Boolean, ByVal nLeft As Integer, ByVal szStatus As String)
        Using objDialogs As New cDialogs()
            Dim frmLocation As Location = pvteOpenLocation(pvteLogOn(objDialogs))
            ' gobjSetting is program-wide. The flag is set only for this send and put back
            ' straight after it, before the checks that follow.
            BeginEnd.gobjSetting.IgnoreDatabase = bIgnoreDatabase
            Dim szError As String = ""
            ' The record is saved directly rather than through the form, so its database can
            ' differ from the logged-on KIWI1.
            Assert.True(New cLocation("", "A", "02", "3", "B", szPallet, Now, "manager", szDatabase).SaveRecord(BeginEnd.gcnn, szError))

            ' The send reports success even when the server refuses a record. A refusal shows only
            ' in the records left in tblLocation and in the form's mszErrorMessage.
            Assert.True(cLocation.SendLocationToRF(BeginEnd.gcnn, False, szError))

            BeginEnd.gobjSetting.IgnoreDatabase = False
            Assert.Equal(nLeft, TestSetup.CountRows("tblLocation"))
            ' mszErrorMessage is read from the open Location form, which receives the batch
            ' sender's status. It holds the server's text for the unknown pallet and stays empty
            ' for both KIWI2 cases.
            Assert.Equal(szStatus, TestSetup.Control(Of String)(frmLocation, "mszErrorMessage"))
        End Using
    End Sub

    <Fact>
    Public Sub LocationSettingsGetLocationsAndRefuseAnEmptyPrefix()
        Using objDialogs As New cDialogs()
            Dim frmMenu As MainMenu = pvteLogOn(objDialogs)
            ' With automatic export on, the Settings form has an auto send to stop and to start
            ' again, which the gobjTimer check below relies on.
            BeginEnd.gobjSetting.AutoExportLocations = True
            TestSetup.Control(Of MenuItem)(frmMenu, "MenuItem2").PerformClick()
            Dim frmSettings As Settings = TestSetup.OpenForm(Of Settings)()
            TestSetup.Control(Of Button)(frmSettings, "btnGetLocations").PerformClick()
            ' Get Locations fills tblRow from the server, which holds six rows for this logon.
            Assert.Equal(6, TestSetup.CountRows("tblRow"))

            ' An empty room prefix must be refused while the form stays open, so the next save can
            ' use the same form.
            TestSetup.Control(Of TextBox)(frmSettings, "txtPrefixRoom").Text = ""
            TestSetup.Control(Of Button)(frmSettings, "btnSave").PerformClick()
            Application.DoEvents()
            Assert.Contains("Room Prefix is Required.", objDialogs.Text)

            TestSetup.Control(Of TextBox)(frmSettings, "txtPrefixRoom").Text = "Q"
            TestSetup.Control(Of Button)(frmSettings, "btnSave").PerformClick()
            Application.DoEvents()
            Dim objSettings As New cLocationSettings()
            objSettings.OpenRecord(RadSqlHelper.GetPermanentMemoryPath(), "")
            Assert.Equal("Q", objSettings.PrefixRoom)
            ' The auto send stopped while the form was open is running again.
            Threading.Thread.Sleep(500)
            ' Half a second gives the restarted auto send time to set up gobjTimer again.
            Assert.NotNull(BeginEnd.gobjTimer)

            ' Saved in custom mode, the main mode not in use is stored as NONE.
            TestSetup.Control(Of MenuItem)(frmMenu, "MenuItem2").PerformClick()
            ' The menu click brings back the same Settings form, which is why frmSettings still
            ' reaches its controls and, at the end, its Visible state.
            TestSetup.Control(Of CheckBox)(frmSettings, "chkCustomMode").Checked = True
            TestSetup.Control(Of Button)(frmSettings, "btnSave").PerformClick()
            Application.DoEvents()
            objSettings.OpenRecord(RadSqlHelper.GetPermanentMemoryPath(), "")
            Assert.Equal(cLocationSettings.eLocationMode.SCAN_MODE_NONE, objSettings.LocationMode)

            ' Closed by its close box, the form opens again.
            TestSetup.Control(Of MenuItem)(frmMenu, "MenuItem2").PerformClick()
            ' Close stands in for the close box here; the next menu click must bring the form
            ' back, not find it closed for good.
            frmSettings.Close()
            TestSetup.Control(Of MenuItem)(frmMenu, "MenuItem2").PerformClick()
            Application.DoEvents()
            ' If the form does not come back, the dialog text is shown as the failure message.
            Assert.True(frmSettings.Visible, objDialogs.Text)
        End Using
    End Sub

    <Fact>
    Public Sub PurgeTopLocationDeletesTheOldestRecord()
        Using objDialogs As New cDialogs()
            Dim frmMenu As MainMenu = pvteLogOn(objDialogs)
            Dim szError As String = ""
            ' Both records are stamped Now, so the order of saving decides which one is oldest:
            ' 00032009 goes in first.
            Assert.True(New cLocation("", "A", "02", "", "", "00032009", Now, "manager", "KIWI1").SaveRecord(BeginEnd.gcnn, szError))
            Assert.True(New cLocation("", "A", "03", "", "", "00031026", Now, "manager", "KIWI1").SaveRecord(BeginEnd.gcnn, szError))

            ' mnuUtiltiesViewStatus is the menu item that carries out the top purge here; it
            ' removes exactly one record.
            TestSetup.Control(Of MenuItem)(frmMenu, "mnuUtiltiesViewStatus").PerformClick()
            Application.DoEvents()

            Assert.Equal(0, TestSetup.CountRows("tblLocation WHERE fldItem = '00032009'"))
            Assert.Equal(1, TestSetup.CountRows("tblLocation"))
        End Using
    End Sub

    <Fact>
    Public Sub CsLoadMapLocatesAPalletAndSendsIt()
        Using objDialogs As New cDialogs()
            Dim frmMenu As MainMenu = pvteLogOn(objDialogs)
            TestSetup.Control(Of Button)(frmMenu, "btnCSLoadMap").PerformClick()
            Application.DoEvents()
            Dim frmPlan As CoolstoreLoadPlan = TestSetup.OpenForm(Of CoolstoreLoadPlan)()
            ' Only variety is matched, so the plan keeps rows holding the scanned pallet's variety
            ' and drops rows with any other variety.
            TestSetup.Control(Of CheckBox)(frmPlan, "chkVariety").Checked = True
            TestSetup.Control(Of CheckBox)(frmPlan, "chkSize").Checked = False
            TestSetup.Control(Of CheckBox)(frmPlan, "chkPackType").Checked = False
            TestSetup.Invoke(frmPlan, "ProcessScan", "00031019")
            Dim grd As DataGrid = TestSetup.Control(Of DataGrid)(frmPlan, "grd")
            Dim tbl As DataTable = CType(grd.DataSource, DataTable)
            ' No row holding another variety (A01 holds HW); B02 of the closed room B holds the same.
            Dim colRows As List(Of String) = tbl.Rows.Cast(Of DataRow)().Select(Function(r) CStr(r(0)) & CStr(r(1)) & " " & CStr(r(2)) & " " & CStr(r(4))).ToList()
            Assert.DoesNotContain(colRows, Function(sz) sz.StartsWith("A01"))
            ' The space after B02 stops a longer row name from matching, and " 3" checks column 4.
            Dim nB02 As Integer = colRows.FindIndex(Function(sz) sz.StartsWith("B02 ") AndAlso sz.EndsWith(" 3"))
            ' If the row is missing, the failure message lists every row string.
            Assert.True(nB02 >= 0, String.Join(", ", colRows))

            ' The selected grid row is where Locate places the pallet.
            grd.CurrentRowIndex = nB02
            ' PerformClick does nothing on a disabled button, so Locate is enabled directly before
            ' the click.
            TestSetup.Control(Of Button)(frmPlan, "btnLocate").Enabled = True
            TestSetup.Control(Of Button)(frmPlan, "btnLocate").PerformClick()
            ' Locate queues one record. After the send, the server holds room B and row 02, with
            ' level and position empty.
            Assert.Equal("1", TestSetup.Control(Of Button)(frmPlan, "cmdSend").Text)
            TestSetup.Control(Of Button)(frmPlan, "cmdSend").PerformClick()
            Application.DoEvents()

            Assert.Equal("0", TestSetup.Control(Of Button)(frmPlan, "cmdSend").Text)
            Assert.Equal("B,02,,", pvteServerLocation("00031019"))

            ' Send pressed after the auto send has emptied the queue: the auto send runs on.
            TestSetup.Invoke(frmPlan, "cmdSend_Click", Nothing, EventArgs.Empty)
            ' The pause lets the auto send's timer return before gobjTimer is checked.
            Threading.Thread.Sleep(500)
            Assert.NotNull(BeginEnd.gobjTimer)
            ' The auto send timer is stopped before the status event is raised by hand.
            BeginEnd.UnSetupTimer()

            ' The auto send's status, raised on its own thread, reaches the status square.
            Dim objError As Exception = Nothing
            ' The message is raised from a separate thread, as the auto send raises it. Any
            ' exception is kept in objError, because the test thread would not see an exception
            ' thrown on another thread.
            Dim thdSend As New Threading.Thread(Sub()
                                                    Try
                                                        BeginEnd.gobjEvents.SendMessage(cObjectEvents.eMessageClass.RFSend, cObjectEvents.eMessageType.Sent, Nothing)
                                                    Catch ex As Exception
                                                        objError = ex
                                                    End Try
                                                End Sub)
            ' With this on, touching a control from the wrong thread throws. The form must
            ' therefore move the status update onto its own thread for the test to pass.
            System.Windows.Forms.Control.CheckForIllegalCrossThreadCalls = True
            Try
                thdSend.Start()
                ' Messages are pumped while the thread is alive, so an update moved onto this
                ' thread can run and the thread can finish.
                Do While thdSend.IsAlive
                    Application.DoEvents()
                Loop
            Finally
                ' The check is turned off again even when the thread fails, so later tests run
                ' without it.
                System.Windows.Forms.Control.CheckForIllegalCrossThreadCalls = False
            End Try
            Assert.Null(objError)
            ' A Sent message turns the status square green.
            Assert.Equal(Drawing.Color.Green, TestSetup.Control(Of Panel)(frmPlan, "pnlStatus").BackColor)
        End Using
    End Sub

    <Fact>
    Public Sub CompactDatabaseWorksOnTheDatabaseInPersistentStorage()
        Using objDialogs As New cDialogs()
            TestSetup.Control(Of MenuItem)(pvteLogOn(objDialogs), "MenuItem17").PerformClick() ' Copy Database To Persistent Storage, then logs out
            Application.DoEvents()
            ' Copying to persistent storage logs the user out, so the test logs on again from the
            ' Logon form that is left open.
            Dim frmMenu As MainMenu = TestSetup.LogOn(TestSetup.OpenForm(Of Logon)(), "manager", "kiwi123", 0)
            Dim szError As String = ""
            Assert.True(New cLocation("", "A", "03", "4", "T", "00031019", Now, "manager", "KIWI1").SaveRecord(BeginEnd.gcnn, szError))
            ' Clearing the log here means only dialogs from the compact are checked below.
            objDialogs.Messages.Clear()

            TestSetup.Control(Of MenuItem)(frmMenu, "MenuItem6").PerformClick() ' Admin > Compact Database

            Assert.Equal("", objDialogs.Text)
            ' The record saved before the compact is still there, which shows the compact worked
            ' on the database in use.
            Assert.Equal(1, TestSetup.CountRows("tblLocation WHERE fldItem = '00031019'"))

            ' Copy Database To > Memory (Normal) brings it back to the program folder and logs off.
            Assert.True(TestSetup.Control(Of MenuItem)(frmMenu, "MenuItem18").Enabled)
            TestSetup.Control(Of MenuItem)(frmMenu, "MenuItem18").PerformClick()
            Application.DoEvents()
            ' After the copy back, the database file is only in the program folder, the saved
            ' choice is "No" and the Logon form is showing.
            Assert.True(File.Exists(RadSqlHelper.GetCurrentPath() & "\KiwiRF.sdf"))
            Assert.False(File.Exists(RadSqlHelper.GetPermanentMemoryPath() & "\KiwiRF.sdf"))
            Assert.Equal("No", New cSettings(RadSqlHelper.GetPermanentMemoryPath()).UsersChoiceForPersistentStorageForDatabase)
            Assert.True(TestSetup.OpenForm(Of Logon)().Visible)
            Assert.Equal("", objDialogs.Text)
        End Using
    End Sub

    ' Utilities > Export Locations to File appends one ITM line per record to Location.txt and,
    ' answered Yes, purges them; Utilities > Purge Locations empties tblLocation.
    <Fact>
    Public Sub ExportLocationsToFileAndPurgeLocations()
        ' Both scripted answers are Yes, so the export's purge question is accepted.
        Using objDialogs As New cDialogs("Yes", "Yes")
            Dim frmMenu As MainMenu = pvteLogOn(objDialogs)
            Dim szFile As String = RadSqlHelper.GetCurrentPath() & "\Location.txt"
            ' The export appends to Location.txt, so any file from an earlier run is deleted
            ' first; File.Delete does nothing when the file is absent.
            File.Delete(szFile)
            Dim szError As String = ""
            ' A fixed time makes the exported timestamp known in advance.
            Dim datWhen As New Date(2026, 3, 4, 5, 6, 7)
            ' The item is saved with five digits to show that the export pads it.
            Assert.True(New cLocation("", "A", "02", "3", "B", "32009", datWhen, "manager", "KIWI1").SaveRecord(BeginEnd.gcnn, szError))
            Assert.True(New cLocation("", "A", "03", "4", "T", "00031026", datWhen, "manager", "KIWI1").SaveRecord(BeginEnd.gcnn, szError))
            objDialogs.Messages.Clear()

            TestSetup.Control(Of MenuItem)(frmMenu, "mnuUtilitiesExportLocationsToFile").PerformClick()

            Dim szLines() As String = File.ReadAllLines(szFile)
            Assert.Equal(2, szLines.Length)
            ' Each line is separated by pipes. It holds ITM, then the save time as 14 digits from
            ' year to second. Next come the record's first five fields, each right-aligned in 32
            ' characters, so "A" becomes 31 spaces then A. The item follows, zero-padded to 32,
            ' and the database code comes last, unpadded.
            Assert.Equal(String.Join("|", "ITM", "20260304050607", "".PadLeft(32), "A".PadLeft(32), "02".PadLeft(32), "3".PadLeft(32), "B".PadLeft(32), "00032009".PadLeft(32, "0"c), "KIWI1"), szLines(0))
            Assert.Equal("Export Completed.  Do you want to purge locations.", objDialogs.Text)
            ' Answering Yes to the purge question empties tblLocation.
            Assert.Equal(0, TestSetup.CountRows("tblLocation"))

            Assert.True(New cLocation("", "A", "02", "", "", "00032009", datWhen, "manager", "KIWI1").SaveRecord(BeginEnd.gcnn, szError))
            TestSetup.Control(Of MenuItem)(frmMenu, "mnuUtilitiesPurgeLocations").PerformClick()

            ' Purge Locations empties the table without touching the file, which keeps its two
            ' lines.
            Assert.Equal(0, TestSetup.CountRows("tblLocation"))
            Assert.Equal(2, File.ReadAllLines(szFile).Length)
        End Using
    End Sub

End Class

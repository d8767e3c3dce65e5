Imports System.Windows.Forms
Imports IxnoLor
Imports Xunit

''' <summary>
''' The bin jobs: Yard Bin Receipts (GarnevikBinReceipts), NSS Bin Receipts, Yard and NSS Bin
''' Transfer, Bin Receipt Settings and Recreate Table, against the stand-in server.
''' </summary>
Public Class BinTests
    Implements IClassFixture(Of cServerFixture)

    ''' <summary>
    ''' The one fixture instance shared, through IClassFixture, by every test in this class, so
    ''' uploads from earlier tests stay in its data.
    ''' </summary>
    Private ReadOnly mobjServer As cServerFixture

    Public Sub New(ByVal objServer As cServerFixture)
        mobjServer = objServer
    End Sub

    ''' <summary>
    ''' A new device online, logged on as manager on KIWI2; the logon's questions (site move,
    ''' location download) are answered Yes and No, and their texts are dropped.
    ''' </summary>
    Private Function pvteLogOnManager(ByVal objDialogs As cDialogs) As MainMenu
        Dim frmMenu As MainMenu = TestSetup.LogOnOnline(mobjServer.Url, "manager", "kiwi123", 1)
        ' Clearing here leaves Messages holding only what the test's own steps raise, so counts
        ' checked later start from zero.
        objDialogs.Messages.Clear()
        Return frmMenu
    End Function

    ''' <summary>
    ''' Clicks a button of MainMenu's Transfers tab, as the user does after choosing the tab.
    ''' </summary>
    Private Shared Sub pvteTransfers(ByVal frmMenu As MainMenu, ByVal szButton As String)
        ' Index 3 is the Transfers tab. DoEvents lets the window messages of the switch run before
        ' the click, and again after it so that what the click queued has run before the caller
        ' looks at controls.
        TestSetup.Control(Of TabControl)(frmMenu, "tabRF").SelectedIndex = 3
        Application.DoEvents()
        TestSetup.Control(Of Button)(frmMenu, szButton).PerformClick()
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' "name|content" of each file the server has received, from its working copy of the data.
    ''' </summary>
    Private Function pvteUploadedFiles() As String()
        Dim dst As New System.Data.DataSet()
        ' ReadSchema takes the schema written in the file, so the UploadedFiles table and its Name
        ' and Content columns come back as saved.
        dst.ReadXml(System.IO.Path.Combine(mobjServer.WorkFolder, "KiwiPpcRfServerData.xml"), System.Data.XmlReadMode.ReadSchema)
        ' Each upload becomes one string, name then "|" then content; callers take characters of
        ' the name by position and match the content with Contains or EndsWith.
        Return dst.Tables("UploadedFiles").Rows.Cast(Of System.Data.DataRow)().Select(Function(r) CStr(r("Name")) & "|" & CStr(r("Content"))).ToArray()
    End Function

    Private Shared Sub pvteKey(ByVal frm As Form, ByVal szControl As String, ByVal szText As String)
        TestSetup.Control(Of TextBox)(frm, szControl).Text = szText
        ' Setting Text raises no key event, so Enter (character 13) is passed to the form's own
        ' KeyPress handler, called by name.
        TestSetup.Invoke(frm, szControl & "_KeyPress", TestSetup.Control(Of TextBox)(frm, szControl), New KeyPressEventArgs(ChrW(13)))
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' On a bin receipts form's View tab: two dockets are listed and the second, chosen, shows its
    ''' own bin first; then Process Dockets sends both.
    ''' </summary>
    Private Shared Sub pvteViewAndProcessTwoDockets(ByVal frm As Form, ByVal szSecondDocketBin As String)
        Assert.Equal(2, TestSetup.Control(Of ComboBox)(frm, "cmbBinListDockets").Items.Count)
        ' Index 1 chooses the second docket; the grid's first row must then be that docket's own
        ' bin, which shows the list follows the chosen docket.
        TestSetup.Control(Of ComboBox)(frm, "cmbBinListDockets").SelectedIndex = 1
        Assert.Equal(szSecondDocketBin, CType(TestSetup.Control(Of DataGrid)(frm, "grdBinList").DataSource, System.Data.DataTable).Rows(0)("fldBinNumber"))
        TestSetup.Control(Of Button)(frm, "btnBinListProcessDockets").PerformClick()
        Application.DoEvents()
        ' Process Dockets is followed by Convert To File; only after both is the label checked for
        ' the two dockets.
        TestSetup.Control(Of Button)(frm, "btnConvertToFile").PerformClick()
        Application.DoEvents()
        Assert.Equal("2 Dockets successfully processed.", TestSetup.Control(Of Label)(frm, "lblProcessDockets").Text)
    End Sub

    <Fact>
    Public Sub YardBinReceiptsTwoDocketsAreSentOneFileEachAndPurged()
        ' The first two answers are the logon's Yes and No; the later ones are for the prompts
        ' this test raises below.
        Using objDialogs As New cDialogs("Yes", "No", "OK", "OK", "Yes", "Yes")
            Dim frmMenu As MainMenu = pvteLogOnManager(objDialogs)
            pvteTransfers(frmMenu, "btnBinReciepts")
            Dim frm As GarnevikBinReceipts = CType(TestSetup.Control(Of Form)(frmMenu, "mfrmBinReciepts"), GarnevikBinReceipts)
            ' On failure the message gathers the dialog text, every open form with its visibility,
            ' and whether the button was enabled, to show why the form was not found.
            Assert.True(frm IsNot Nothing, objDialogs.Text & " forms: " & String.Join(",", Application.OpenForms.Cast(Of Form)().Select(Function(f) f.GetType().Name & ":" & f.Visible.ToString())) & " en=" & TestSetup.Control(Of Button)(frmMenu, "btnBinReciepts").Enabled.ToString())
            ' Checked before any settings are saved, so these are the defaults the form opens
            ' with.
            Assert.Equal("TC01", TestSetup.Control(Of TextBox)(frm, "txtTruckCo").Text)
            Assert.Equal(2, TestSetup.CountRows("tblPickCo"))

            pvteKey(frm, "txtDocketNumber", "1234")
            TestSetup.Control(Of TextBox)(frm, "txtExpectedQuantity").Text = "2"
            ' The first four digits of a bin are its yard: these two share 0042, while the join
            ' below finds 0077000003 under yard 0077.
            pvteKey(frm, "txtScanBin", "0042000001")
            pvteKey(frm, "txtScanBin", "0042000002")
            ' A bin of another yard asks for a second docket on the next tab, then is scanned again.
            pvteKey(frm, "txtScanBin", "0077000003")
            ' The second docket is typed already padded to eight digits, the width a scanned
            ' 1234567 is padded to later (01234567).
            TestSetup.Control(Of TextBox)(frm, "txtTab2DocketNumber").Text = "00005678"
            TestSetup.Control(Of TextBox)(frm, "txtTab2ExpectedQuantity").Text = "1"
            pvteKey(frm, "txtScanBin", "0077000003")
            ' Text is the one message so far, since Messages was cleared at logon.
            Assert.Equal("Please enter new Docket information and Re-Scan the Bin", objDialogs.Text)
            Assert.Equal(3, TestSetup.CountRows("tblGarnevikBinReceiptsBin"))
            ' CountRows is given a join with a filter rather than a table name: exactly one bin
            ' sits under docket 00005678 of yard 0077.
            Assert.Equal(1, TestSetup.CountRows("tblGarnevikBinReceiptsBin b JOIN tblGarnevikBinReceipts d ON d.fldGarnevikBinReceiptsID = b.fldDocketID WHERE d.fldDocketNumber = '00005678' AND d.fldYard = '0077'"))

            ' View: two deletes in a row on the first docket take its two bins, one each.
            TestSetup.Control(Of Button)(frm, "btnBinList").PerformClick()
            Application.DoEvents()
            For nBin As Integer = 1 To 2
                TestSetup.Control(Of Button)(frm, "btnBinListDelete").PerformClick()
                Application.DoEvents()
            Next
            ' Only the 0077 bin is left; the first docket has no bins now but is still one of the
            ' two dockets listed.
            Assert.Equal(1, TestSetup.CountRows("tblGarnevikBinReceiptsBin"))
            ' Messages(0) is the new-docket message above, so Skip(1) is just the two
            ' confirmations; removing them leaves that one.
            Assert.Equal({"Are you sure you want to delete this bin?", "Are you sure you want to delete this bin?"}, objDialogs.Messages.Skip(1))
            objDialogs.Messages.RemoveRange(1, 2)

            ' Process: one file per docket, then the local dockets are gone.
            pvteViewAndProcessTwoDockets(frm, "0077000003")
            Assert.Equal(0, TestSetup.CountRows("tblGarnevikBinReceipts"))
            Assert.Equal("KIWI2", BeginEnd.gszDatabaseConnection)
            Dim szFiles() As String = pvteUploadedFiles()
            ' Two files, one per docket, although the first docket no longer has any bins.
            Assert.Equal(2, szFiles.Length)
            ' The name and the HDR carry the docket's received date and time.
            Dim datReceived As Date = Date.ParseExact(szFiles(0).Substring(15, 14), "yyyyMMddHHmmss", Nothing)
            Assert.InRange(datReceived, Now.AddMinutes(-5), Now)
            ' In the content ChrW(166) separates the fields: the time as HHmmss is followed by the
            ' location PAD1.
            Assert.Contains(ChrW(166) & datReceived.ToString("HHmmss") & ChrW(166) & "PAD1", szFiles(0))
            ' Viewing and processing added no further message.
            Assert.Equal(1, objDialogs.Messages.Count)
        End Using
    End Sub

    <Fact>
    Public Sub NssBinReceiptsTwoDocketsAreSentOneFileEachAndPurged()
        Using objDialogs As New cDialogs()
            Dim frmMenu As MainMenu = pvteLogOnManager(objDialogs)
            ' Counted first, because the shared server keeps the files of the class's earlier
            ' tests.
            Dim nFiles As Integer = pvteUploadedFiles().Length
            pvteTransfers(frmMenu, "btnNssBinReceipts")
            Dim frm As NSSBinReciept = TestSetup.Control(Of NSSBinReciept)(frmMenu, "mfrmNSSBinReciept")
            Assert.True(frm IsNot Nothing AndAlso frm.Visible, objDialogs.Text)
            Assert.Equal("REJ", TestSetup.Control(Of TextBox)(frm, "txtNSSType").Text)
            Assert.Equal(2, TestSetup.CountRows("tblNSSType"))

            For Each szDocket As String In {"4521", "4522"}
                TestSetup.Control(Of TextBox)(frm, "txtDocketNumber").Text = szDocket
                TestSetup.Control(Of TextBox)(frm, "txtExpectedQuantity").Text = "1"
                ' The scanned bin is built from the docket: 4521 gives 0042145210 and 4522 gives
                ' 0042145220, the bin expected first for the second docket.
                TestSetup.Invoke(frm, "pvteProcessScan", "00421" & szDocket & "0")
                Application.DoEvents()
                ' New Truck is clicked after each docket's single bin, before the next docket is
                ' typed.
                TestSetup.Control(Of Button)(frm, "btnNewTruck").PerformClick()
            Next
            ' Empty Text means neither docket raised a message.
            Assert.Equal("", objDialogs.Text)
            Assert.Equal(2, TestSetup.CountRows("tblNSSBin"))

            ' Index 1 is the View tab that pvteViewAndProcessTwoDockets works on.
            TestSetup.Control(Of TabControl)(frm, "TabControl1").SelectedIndex = 1
            Application.DoEvents()
            pvteViewAndProcessTwoDockets(frm, "0042145220")
            ' Dockets and bins must both be purged, so their counts add up to zero.
            Assert.Equal(0, TestSetup.CountRows("tblNSSDocket") + TestSetup.CountRows("tblNSSBin"))
            ' Exactly two more uploads than before, one per docket.
            Assert.Equal(nFiles + 2, pvteUploadedFiles().Length)
            Assert.Equal("KIWI2", BeginEnd.gszDatabaseConnection)
            Assert.Equal("", objDialogs.Text)
        End Using
    End Sub

    <Theory>
    <InlineData("cmdBinTransfer", "FLD", "0042100001", "0042200002")>
    <InlineData("cmdNssBinTransfer", "NSS", "0042600001", "0042700002")>
    Public Sub BinTransferSendsOneFileAndNewClearsTheDocket(ByVal szButton As String, ByVal szType As String, ByVal szBin1 As String, ByVal szBin2 As String)
        ' Two Yes answers: one for the New confirmation and one for the question after the send,
        ' which end up as Messages(0) and Messages(1).
        Using objDialogs As New cDialogs("Yes", "Yes")
            Dim frmMenu As MainMenu = pvteLogOnManager(objDialogs)
            pvteTransfers(frmMenu, szButton)
            Dim frm As BinTransfer = TestSetup.Control(Of BinTransfer)(frmMenu, "mfrmBinTransfers")
            Assert.True(frm IsNot Nothing AndAlso frm.Visible, objDialogs.Text)
            ' FLD rows go to tblBinTransfer and NSS rows to tblNssBinTransfer; each accepted bin
            ' adds one row.
            Dim szTable As String = If(szType = "FLD", "tblBinTransfer", "tblNssBinTransfer")

            ' New on a docket with bins asks, then deletes them.
            TestSetup.Control(Of TextBox)(frm, "txtDocketNumber").Text = "777"
            pvteKey(frm, "txtBinNumber", szBin1)
            Assert.Equal(1, TestSetup.CountRows(szTable))
            ' New on a docket that holds a bin asks first; with the Yes answer that row is
            ' deleted.
            TestSetup.Control(Of Button)(frm, "btnNew").PerformClick()
            Application.DoEvents()
            Assert.Equal(0, TestSetup.CountRows(szTable))

            ' Each theory row sends its own docket, padded to eight digits in the HDR: 778 becomes
            ' 00000778.
            Dim szDocket As String = If(szType = "FLD", "778", "779")
            TestSetup.Control(Of TextBox)(frm, "txtDocketNumber").Text = szDocket
            pvteKey(frm, "txtBinNumber", szBin1)
            pvteKey(frm, "txtBinNumber", szBin2)
            TestSetup.Control(Of Button)(frm, "btnSend").PerformClick()
            Application.DoEvents()
            ' The send empties the local table; the dialog text is shown if it does not.
            Assert.True(TestSetup.CountRows(szTable) = 0, objDialogs.Text)
            ' The last row of UploadedFiles is taken as this send's file.
            Dim szFile As String = pvteUploadedFiles().Last()
            Dim szFrom As String = If(szType = "FLD", "SIT1", "PHA1")
            Dim szTo As String = If(szType = "FLD", "SIT2", "PHB2")
            ' EndsWith skips the name and "|" at the front: the content is an HDR line of docket,
            ' today's date as yyyyMMdd, from site, to site and type joined by ChrW(166), then one
            ' ITM line per bin in scan order, each ending with LF.
            Assert.EndsWith(String.Join(ChrW(166), "HDR", "00000" & szDocket, Now.ToString("yyyyMMdd"), szFrom, szTo, szType) & vbLf &
                "ITM" & ChrW(166) & szBin1 & vbLf & "ITM" & ChrW(166) & szBin2 & vbLf, szFile)
            Assert.Equal("KIWI2", BeginEnd.gszDatabaseConnection)
            Assert.Equal(2, objDialogs.Messages.Count)
            ' The question breaks its line with Chr(13) alone.
            Assert.Equal("Docket: " & szDocket & " sent to Kiwi Plus." & Chr(13) & "Do you wish to do another Bin transfer?", objDialogs.Messages(1))

            ' Gone out of coverage, the form opens again on the sites that the online open kept.
            frm.CloseForm()
            Environment.SetEnvironmentVariable("IXNOLOR_RF_ADAPTER", "none")
            objDialogs.Messages.Clear()
            pvteTransfers(frmMenu, szButton)
            frm = TestSetup.Control(Of BinTransfer)(frmMenu, "mfrmBinTransfers")
            Assert.True(frm.Visible, objDialogs.Text)
            ' Offline, the From list holds exactly as many items as the local sites table (FLD) or
            ' packhouses table (NSS) has rows.
            Assert.Equal(TestSetup.CountRows(If(szType = "FLD", "tblBinSites", "tblBinPackhouses")), TestSetup.Control(Of ComboBox)(frm, "cmbFrom").Items.Count)
        End Using
    End Sub

    ''' <summary>
    ''' Settings > Bin Receipt Settings > Yard: types the fields and saves.
    ''' </summary>
    Private Shared Function pvteSaveYardSettings(ByVal frmMenu As MainMenu, ByVal szAimTime As String) As BinReceiptSettings
        ' MenuItem20 opens the Yard settings and MenuItem21 the NSS ones, as the reload test below
        ' uses them.
        TestSetup.Control(Of MenuItem)(frmMenu, "MenuItem20").PerformClick()
        Application.DoEvents()
        ' Takes the open BinReceiptSettings form that the click showed.
        Dim frm As BinReceiptSettings = TestSetup.OpenForm(Of BinReceiptSettings)()
        TestSetup.Control(Of TextBox)(frm, "txtYardTruckCo").Text = "TC02"
        TestSetup.Control(Of TextBox)(frm, "txtYardPickCo").Text = "PG02"
        TestSetup.Control(Of TextBox)(frm, "txtYardBinType").Text = "HLF"
        TestSetup.Control(Of TextBox)(frm, "txtYardTargetLocation").Text = "PAD2"
        TestSetup.Control(Of TextBox)(frm, "txtYardAimTime").Text = szAimTime
        TestSetup.Control(Of TextBox)(frm, "txtYardDocketNoPrefix").Text = "D"
        TestSetup.Control(Of TextBox)(frm, "txtYardTruckCoPrefix").Text = "T"
        TestSetup.Control(Of TextBox)(frm, "txtYardPickGangPrefix").Text = "G"
        TestSetup.Control(Of TextBox)(frm, "txtYardBinLocationPrefix").Text = "L"
        ' Batch mode is turned on, the mode the offline receipts tests below log on into.
        TestSetup.Control(Of CheckBox)(frm, "chkYardUseInBatchMode").Checked = True
        ' With a numeric aim time the save hides the form; with "five" it stays open and no file
        ' is written, as the two settings tests check.
        TestSetup.Control(Of Button)(frm, "btnSave").PerformClick()
        Application.DoEvents()
        Return frm
    End Function

    Private Shared Sub pvteScan(ByVal frm As GarnevikBinReceipts, ByVal szScan As String)
        ' The private field mszScan is set by reflection and pvteUpdateUi is run with the form as
        ' sender, so a scan reaches the form without going through the reader.
        GetType(GarnevikBinReceipts).GetField("mszScan", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).SetValue(frm, szScan)
        TestSetup.Invoke(frm, "pvteUpdateUi", frm, EventArgs.Empty)
        Application.DoEvents()
    End Sub

    <Theory>
    <InlineData("Yard")>
    <InlineData("NSS")>
    Public Sub BinReceiptSettingsAreSavedAndReloaded(ByVal szMode As String)
        Using objDialogs As New cDialogs()
            Dim frmMenu As MainMenu = pvteLogOnManager(objDialogs)
            Dim frm As BinReceiptSettings
            If szMode = "Yard" Then
                frm = pvteSaveYardSettings(frmMenu, "5")
            Else
                TestSetup.Control(Of MenuItem)(frmMenu, "MenuItem21").PerformClick()
                Application.DoEvents()
                frm = TestSetup.OpenForm(Of BinReceiptSettings)()
                TestSetup.Control(Of TextBox)(frm, "txtNSSTruckCo").Text = "TC02"
                TestSetup.Control(Of TextBox)(frm, "txtNSSTruckCoPrefix").Text = "T"
                TestSetup.Control(Of Button)(frm, "btnSave").PerformClick()
                Application.DoEvents()
            End If
            ' A save hides the form rather than closing it: the menu item shows the same instance
            ' again, with the saved values reloaded.
            Assert.False(frm.Visible)
            TestSetup.Control(Of MenuItem)(frmMenu, If(szMode = "Yard", "MenuItem20", "MenuItem21")).PerformClick()
            Application.DoEvents()
            Assert.True(frm.Visible)
            ' Control names are built from the mode: txtYardTruckCo or txtNSSTruckCo.
            Assert.Equal("TC02", TestSetup.Control(Of TextBox)(frm, "txt" & szMode & "TruckCo").Text)
            Assert.Equal("T", TestSetup.Control(Of TextBox)(frm, "txt" & szMode & "TruckCoPrefix").Text)
            ' Yard writes BinReceiptSettings.config and NSS writes NSSBinReceiptSettings.config,
            ' both in /Application/KiwiRf.
            Assert.True(System.IO.File.Exists("/Application/KiwiRf/" & If(szMode = "Yard", "", "NSS") & "BinReceiptSettings.config"))
            Assert.Equal("", objDialogs.Text)
        End Using
    End Sub

    <Fact>
    Public Sub BinReceiptSettingsWithAnAimTimeThatIsNoNumberAreNotSaved()
        Using objDialogs As New cDialogs()
            Dim frm As BinReceiptSettings = pvteSaveYardSettings(pvteLogOnManager(objDialogs), "five")
            ' The form stays open, no file is written and the message quotes the value that is no
            ' number.
            Assert.True(frm.Visible)
            Assert.False(System.IO.File.Exists("/Application/KiwiRf/BinReceiptSettings.config"))
            Assert.Contains("five", objDialogs.Text)
        End Using
    End Sub

    ''' <summary>
    ''' The saved Yard settings give the receipts screen its defaults and prefixes; prefixed scans
    ''' are checked against the masterdata, online from the service and offline (batch mode) from
    ''' the local tables that the online open kept.
    ''' </summary>
    <Theory>
    <InlineData(True)>
    <InlineData(False)>
    Public Sub YardReceiptsTakeTheSettingsAndCheckPrefixedScans(ByVal bOnline As Boolean)
        Using objDialogs As New cDialogs("Yes", "No")
            Dim frmMenu As MainMenu = pvteLogOnManager(objDialogs)
            pvteSaveYardSettings(frmMenu, "0")
            pvteTransfers(frmMenu, "btnBinReciepts")
            Dim frm As GarnevikBinReceipts = CType(TestSetup.Control(Of Form)(frmMenu, "mfrmBinReciepts"), GarnevikBinReceipts)
            ' Offline variant: the form is closed, MenuItem10 leads back to the Logon form,
            ' coverage is dropped and the user logs on again, so the checks below use the local
            ' tables kept by the online open.
            If Not bOnline Then
                frm.Close()
                TestSetup.Control(Of MenuItem)(frmMenu, "MenuItem10").PerformClick()
                Application.DoEvents()
                Environment.SetEnvironmentVariable("IXNOLOR_RF_ADAPTER", "none")
                frmMenu = TestSetup.LogOn(TestSetup.OpenForm(Of Logon)(), "manager", "", 0)
                objDialogs.Messages.Clear()
                pvteTransfers(frmMenu, "btnBinReciepts")
                frm = CType(TestSetup.Control(Of Form)(frmMenu, "mfrmBinReciepts"), GarnevikBinReceipts)
            End If
            Assert.True(frm IsNot Nothing AndAlso frm.Visible, objDialogs.Text)
            ' TC02 and PAD2 are the saved defaults, replacing the TC01 the form opened with before
            ' the settings.
            Assert.Equal("TC02", TestSetup.Control(Of TextBox)(frm, "txtTruckCo").Text)
            Assert.Equal("PAD2", TestSetup.Control(Of TextBox)(frm, "txtBinLocation").Text)

            ' The prefixes saved above choose the field: TTC01 gives truck company TC01, G a pick
            ' company, L a location and D a docket, whose 1234567 is padded to 01234567.
            pvteScan(frm, "TTC01")
            pvteScan(frm, "GPG01")
            pvteScan(frm, "LPAD1")
            pvteScan(frm, "D1234567")
            Assert.Equal("TC01", TestSetup.Control(Of TextBox)(frm, "txtTruckCo").Text)
            Assert.Equal("PG01", TestSetup.Control(Of TextBox)(frm, "txtPickCo").Text)
            Assert.Equal("PAD1", TestSetup.Control(Of TextBox)(frm, "txtBinLocation").Text)
            Assert.Equal("01234567", TestSetup.Control(Of TextBox)(frm, "txtDocketNumber").Text)
            Assert.Equal("", objDialogs.Text)

            ' TC09, PG09 and PAD are not in the masterdata: each gives its own message, joined in
            ' Text with " | ", and the truck company keeps TC01.
            pvteScan(frm, "TTC09")
            pvteScan(frm, "GPG09")
            pvteScan(frm, "LPAD")
            Assert.Equal("The Truck Company you have scanned is not valid. | The Pick Company you have scanned is not valid. | The Target Location you have scanned is not valid.", objDialogs.Text)
            Assert.Equal("TC01", TestSetup.Control(Of TextBox)(frm, "txtTruckCo").Text)

            ' Leaving the pick date's boxes while the date does not exist yet (31 of April).
            TestSetup.Control(Of TextBox)(frm, "txtBinPickedDateDay").Text = "31"
            TestSetup.Control(Of TextBox)(frm, "txtBinPickedDateMonth").Text = "4"
            TestSetup.Control(Of TextBox)(frm, "txtBinPickedDateYear").Text = "2026"
            ' The Validated handlers of day and month are run directly; the form must still be
            ' open after both.
            TestSetup.Invoke(frm, "txtBinPickedDateDay_Validated", Nothing, EventArgs.Empty)
            TestSetup.Invoke(frm, "txtBinPickedDateMonth_Validated", Nothing, EventArgs.Empty)
            Assert.True(frm.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub MelnotiaReceiptsOfflineRefuseWithTheirOwnMessage()
        ' A new device whose logon cancels the LocateWebService form whenever it appears, so the
        ' program goes on without the service.
        TestSetup.NewDevice("", False)
        Using objDialogs As New cDialogs()
            objDialogs.OnForm(Of LocateWebService)(Sub(frmLocate) TestSetup.Control(Of Button)(frmLocate, "cmdCancel").PerformClick())
            Dim frmMenu As MainMenu = TestSetup.LogOn(TestSetup.StartProgram(), "batch", "", 0)
            pvteTransfers(frmMenu, "btnBinReciepts")
            Assert.Equal("Please go back into RF range and get Masterdata.", objDialogs.Text)
            Dim frm As MelnotiaBinReceipts = CType(TestSetup.Control(Of Form)(frmMenu, "mfrmBinReciepts"), MelnotiaBinReceipts)
            ' After the refusal the form either was never created or is already disposed.
            Assert.True(frm Is Nothing OrElse frm.IsDisposed)
        End Using
    End Sub

    <Fact>
    Public Sub RecreateGarnevikBinReceiptBinsEmptiesTheTable()
        Using objDialogs As New cDialogs()
            Dim frmMenu As MainMenu = pvteLogOnManager(objDialogs)
            Dim cmd As System.Data.SqlServerCe.SqlCeCommand = BeginEnd.gcnn.CreateCommand()
            ' A row naming only docket and bin, put in before the table is recreated.
            cmd.CommandText = "INSERT INTO tblGarnevikBinReceiptsBin (fldDocketID, fldBinNumber) VALUES (1, '0042000001')"
            cmd.ExecuteNonQuery()
            ' MenuItem14 recreates the table, which is empty afterwards.
            TestSetup.Control(Of MenuItem)(frmMenu, "MenuItem14").PerformClick()
            Application.DoEvents()
            Assert.Equal(0, TestSetup.CountRows("tblGarnevikBinReceiptsBin"))
            cmd = BeginEnd.gcnn.CreateCommand()
            ' The recreated table takes fldBinType and fldBinPickDate, so an insert naming them
            ' succeeds.
            cmd.CommandText = "INSERT INTO tblGarnevikBinReceiptsBin (fldDocketID, fldBinNumber, fldBinType, fldBinPickDate) VALUES (1, '0042000001', 'STD', '')"
            cmd.ExecuteNonQuery()
            Assert.Equal(1, TestSetup.CountRows("tblGarnevikBinReceiptsBin"))
            Assert.Equal("", objDialogs.Text)
        End Using
    End Sub

    <Fact>
    Public Sub YardReceiptsInBatchModeWithoutMasterdataRefuseAndClose()
        TestSetup.NewDevice("", False)
        Using objDialogs As New cDialogs()
            objDialogs.OnForm(Of LocateWebService)(Sub(frmLocate) TestSetup.Control(Of Button)(frmLocate, "cmdCancel").PerformClick())
            Dim frmMenu As MainMenu = TestSetup.LogOn(TestSetup.StartProgram(), "batch", "", 0)
            ' Batch mode is saved first, then the user logs off and on again before opening the
            ' receipts screen.
            pvteSaveYardSettings(frmMenu, "0")
            TestSetup.Control(Of MenuItem)(frmMenu, "MenuItem10").PerformClick()
            Application.DoEvents()
            frmMenu = TestSetup.LogOn(TestSetup.OpenForm(Of Logon)(), "batch", "", 0)
            objDialogs.Messages.Clear()
            pvteTransfers(frmMenu, "btnBinReciepts")
            Dim frm As GarnevikBinReceipts = CType(TestSetup.Control(Of Form)(frmMenu, "mfrmBinReciepts"), GarnevikBinReceipts)
            Assert.True(frm Is Nothing OrElse frm.IsDisposed)
            ' Each missing masterdata table is listed on its own line, every one ending with
            ' vbNewLine, in this order.
            Assert.Equal("You do not have all required Masterdata. Missing :" & vbNewLine & "BinLocations" & vbNewLine &
                "PickCo" & vbNewLine & "TruckCo" & vbNewLine & "BinTypes" & vbNewLine, objDialogs.Text)
        End Using
    End Sub

End Class

Imports System.Data
Imports System.IO
Imports System.Threading
Imports System.Windows.Forms
Imports IxnoLor
Imports Xunit

''' <summary>
''' The online start against the stand-in KiwiPpcRf server: locating the web service, logon and
''' the rack-row download, log off and the idle timeout, Application Settings, About and the
''' Utilities' Test Email.
''' </summary>
Public Class OnlineTests
    Implements IClassFixture(Of cServerFixture)

    ''' <summary>
    ''' The logon refusal text, checked word for word by the wrong-password test.
    ''' </summary>
    Private Const INVALID_LOGON As String = "Invalid logon, please check your Username/Password and Database connection."
    ''' <summary>
    ''' xUnit gives the same server fixture to every test of this class.
    ''' </summary>
    Private ReadOnly mobjServer As cServerFixture

    Public Sub New(ByVal objServer As cServerFixture)
        mobjServer = objServer
    End Sub

    <Fact>
    Public Sub LocateConnectKeepsTheDialogOnAWrongAddressAndSavesTheRightOne()
        ' Set inside the form callback and read once StartProgram has returned.
        Dim bStayedOpen As Boolean
        ' A new device has no web service address, so the program opens LocateWebService at start.
        TestSetup.NewDevice("", True)
        Using objDialogs As New cDialogs()
            ' The clicks run after the dialogs' handler has returned, so that the error form they
            ' open is answered.
            objDialogs.OnForm(Of LocateWebService)(
                Sub(frm) frm.BeginInvoke(New MethodInvoker(
                    Sub()
                        ' The address is entered in three parts. The first is the host and port
                        ' from the server's Url, the second is the folder, and the third is the
                        ' service file, wrong on the first try.
                        TestSetup.Control(Of TextBox)(frm, "txtWebserviceUrl1").Text = New Uri(mobjServer.Url).Authority
                        TestSetup.Control(Of TextBox)(frm, "txtWebserviceUrl2").Text = "KiwiPpcRfServer"
                        TestSetup.Control(Of TextBox)(frm, "txtWebserviceUrl3").Text = "NoSuchServer.asmx"
                        TestSetup.Control(Of Button)(frm, "cmdSave").PerformClick()
                        ' A save with the wrong service file must leave the form open for another
                        ' try.
                        bStayedOpen = frm.Visible
                        TestSetup.Control(Of TextBox)(frm, "txtWebserviceUrl3").Text = "KiwiPpcRfServer.asmx"
                        TestSetup.Control(Of Button)(frm, "cmdSave").PerformClick()
                    End Sub)))
            Dim frmLogon As Logon = TestSetup.StartProgram()

            Assert.True(bStayedOpen)
            ' Only one dialog was shown, the error from the wrong address.
            Assert.Equal(1, objDialogs.Messages.Count)
            ' The three parts are saved as one address equal to the server's full Url.
            Assert.Equal(mobjServer.Url, New cSettings(RadSqlHelper.GetPermanentMemoryPath()).WebserviceUrl)
            Assert.Equal(2, TestSetup.Control(Of ListBox)(frmLogon, "lstConnections").Items.Count)
            ' The database list comes from the server: two entries, stored with their codes and
            ' descriptions.
            Assert.Equal(1, TestSetup.CountRows("tblKiwiDatabase WHERE fldCode = 'KIWI2' AND fldDescription = 'Kiwi Coolstore Two'"))
        End Using
    End Sub

    ' A device that first worked disconnected keeps only the server's databases once online.
    <Fact>
    Public Sub OnlineDatabaseListReplacesTheLocalOne()
        TestSetup.NewDevice("", True)
        Using objDialogs As New cDialogs()
            ' Cancelling the locate form leaves the device offline, with only the local Batch
            ' database.
            objDialogs.OnForm(Of LocateWebService)(Sub(frm) TestSetup.Control(Of Button)(frm, "cmdCancel").PerformClick())
            TestSetup.StartProgram()
        End Using
        Assert.Equal(1, TestSetup.CountRows("tblKiwiDatabase WHERE fldCode = 'Batch'"))
        ' The forms are closed and the address is saved, so the next start goes online.
        TestSetup.CloseAllForms()
        Dim objSettings As New cSettings(RadSqlHelper.GetPermanentMemoryPath())
        objSettings.WebserviceUrl = mobjServer.Url
        objSettings.SaveSettings(RadSqlHelper.GetPermanentMemoryPath())

        Dim frmLogon As Logon = TestSetup.StartProgram()

        Assert.Equal(2, TestSetup.Control(Of ListBox)(frmLogon, "lstConnections").Items.Count)
        ' Going online replaces the list: Batch is gone and only the server's two databases
        ' remain.
        Assert.Equal(0, TestSetup.CountRows("tblKiwiDatabase WHERE fldCode = 'Batch'"))
        Assert.Equal(2, TestSetup.CountRows("tblKiwiDatabase WHERE fldCode IN ('KIWI1', 'KIWI2')"))
    End Sub

    ' Two users with different rights on the two databases (KIWI1 is client Melnotia, KIWI2
    ' Garnevik); neither the site change nor the new locations are taken.
    <Theory>
    <InlineData("manager", "kiwi123", 0, 261119, True)>
    <InlineData("checker", "check9", 1, 9, False)>
    Public Sub OnlineLogonGivesTheUsersRightsAndTheDatabasesClient(ByVal szUser As String, ByVal szPassword As String, ByVal nDatabase As Integer, ByVal nSecurity As Integer, ByVal bMelnotia As Boolean)
        ' The two No answers refuse both the site change and the location download.
        Dim frmMenu As MainMenu = pvteLogOn(szUser, szPassword, nDatabase, "No", "No")

        Assert.NotNull(frmMenu)
        ' gnSecurity takes the rights value the server gives this user.
        Assert.Equal(nSecurity, BeginEnd.gnSecurity)
        Assert.Equal(bMelnotia, BeginEnd.gobjSetting.IsMelnoTia)
        Assert.Equal(bMelnotia, BeginEnd.gobjSetting.IsMelnoTiaMarshallRoad)
        Assert.Equal(Not bMelnotia, BeginEnd.gobjSetting.IsGarnevik)
        Assert.True(TestSetup.Control(Of Button)(frmMenu, "cmdPalletEnquiry").Enabled)
        ' Repack On is enabled only when the security value is 261119, which is manager's value
        ' here.
        Assert.Equal(nSecurity = 261119, TestSetup.Control(Of Button)(frmMenu, "cmdRepackOn").Enabled)
        Assert.Equal(bMelnotia, TestSetup.Control(Of Button)(frmMenu, "btnRFIDLocations").Enabled)
        Assert.Equal(2, TestSetup.CountRows("tblKiwiDatabase"))
        Assert.Equal(1, TestSetup.CountRows("tblKiwiUser WHERE fldUserName = '" & szUser & "'"))
        ' No stored user row holds the password as it was typed.
        Assert.Equal(0, TestSetup.CountRows("tblKiwiUser WHERE fldPassword = '" & szPassword & "'"))
        ' tblRow stays empty because the location download was refused.
        Assert.Equal(0, TestSetup.CountRows("tblRow"))
        TestSetup.Control(Of MenuItem)(frmMenu, "MenuItem10").PerformClick()

        ' The next start offers the database logged on to last.
        TestSetup.CloseAllForms()
        ' A fresh start preselects the database used last: index 0 for manager and 1 for checker.
        Assert.Equal(nDatabase, TestSetup.Control(Of ListBox)(TestSetup.StartProgram(), "lstConnections").SelectedIndex)
    End Sub

    <Fact>
    Public Sub OnlineLogonWithAWrongPasswordIsRefused()
        Using objDialogs As New cDialogs()
            ' The password is one character short of manager's.
            Dim frmMenu As MainMenu = TestSetup.LogOnOnline(mobjServer.Url, "manager", "kiwi12", 0)

            Assert.Null(frmMenu)
            Assert.Equal(INVALID_LOGON, objDialogs.Text)
            ' A refused logon stores no user on the device.
            Assert.Equal(0, TestSetup.CountRows("tblKiwiUser"))
        End Using
    End Sub

    ' KIWI2 has location version 2 and three rack rows; the device starts at version 0.
    <Theory>
    <InlineData("Yes", 3, "2")>
    <InlineData("No", 0, "0")>
    Public Sub NewLocationsOfferedAtLogonAreDownloadedIntoTblRowWhenTaken(ByVal szAnswer As String, ByVal nRows As Integer, ByVal szVersion As String)
        ' The first Yes accepts the site change, and szAnswer decides the location download.
        Using objDialogs As New cDialogs("Yes", szAnswer)
            Dim frmMenu As MainMenu = TestSetup.LogOnOnline(mobjServer.Url, "checker", "check9", 1)

            Assert.NotNull(frmMenu)
            ' Both questions are logged in the order they were asked, joined by " | ".
            Assert.Equal("The device has moved from NONE to SGAR02, is this correct? | " &
                         "New Locations are available to download. Current version is 0, new version is 2. Download now?", objDialogs.Text)
            Assert.Equal(nRows, TestSetup.CountRows("tblRow"))
            ' Each downloaded row is C01, C02 or C03, with a maximum position of 10. Answering No
            ' adds nothing and leaves the version at 0.
            Assert.Equal(nRows, TestSetup.CountRows("tblRow WHERE fldRow IN ('C01', 'C02', 'C03') AND fldMaxPosition = 10"))
            Assert.Equal(szVersion, BeginEnd.gszLocationVersion)
        End Using
    End Sub

    ' Log Off from the menu, and the idle timer's tick, both log the user off at the server.
    <Theory>
    <InlineData(True)>
    <InlineData(False)>
    Public Sub LogOffAndIdleTimeoutEndTheSessionAtTheServer(ByVal bFromMenu As Boolean)
        Dim frmMenu As MainMenu = pvteLogOn("manager", "kiwi123", 0, "No", "No")
        ' The server must hold at least one open session for manager before the log off.
        Assert.NotEqual(0, pvteOpenSessions("manager"))

        Using objDialogs As New cDialogs()
            If bFromMenu Then
                TestSetup.Control(Of MenuItem)(frmMenu, "MenuItem10").PerformClick()
            Else
                ' The tick handler is called directly instead of waiting for the idle timeout to
                ' run out.
                TestSetup.Invoke(frmMenu, "tmrUserTimeOut_Tick", frmMenu, EventArgs.Empty)
            End If
            Application.DoEvents()

            Assert.False(frmMenu.Visible)
            Assert.True(TestSetup.OpenForm(Of Logon)().Visible)
            Assert.Equal("", BeginEnd.gszUserName)
            ' Either way, the server shows no open manager session, the Logon form is back and the
            ' user name is cleared.
            Assert.Equal(0, pvteOpenSessions("manager"))
            Assert.Equal("", objDialogs.Text)
        End Using
    End Sub

    <Fact>
    Public Sub ApplicationSettingsRequireTheWebserviceAndSaveRebuildsProxyAndIdleTimer()
        Dim frmMenu As MainMenu = pvteLogOn("checker", "check9", 1, "No", "No")
        TestSetup.Control(Of MenuItem)(frmMenu, "MenuItem3").PerformClick()
        Dim frmSettings As ApplicationSettings = TestSetup.OpenForm(Of ApplicationSettings)()
        Assert.Equal(mobjServer.Url, TestSetup.Control(Of TextBox)(frmSettings, "txtWebservice").Text)
        ' The web service timeout is shown in seconds.
        Assert.Equal("30", TestSetup.Control(Of TextBox)(frmSettings, "txtWebserviceTimeOut").Text)

        Using objDialogs As New cDialogs()
            TestSetup.Control(Of TextBox)(frmSettings, "txtWebservice").Text = ""
            ' The test moves past the first page with btnNext1. With the address empty, the save
            ' is refused with a message and the form stays open.
            TestSetup.Control(Of Button)(frmSettings, "btnNext1").PerformClick()
            TestSetup.Control(Of Button)(frmSettings, "btnSave").PerformClick()
            Assert.Equal("Webservice is required.", objDialogs.Text)
            Assert.True(frmSettings.Visible)

            TestSetup.Control(Of TextBox)(frmSettings, "txtWebservice").Text = mobjServer.Url
            ' The timeout is typed in seconds: 45 is saved, and also set on the web proxy, as
            ' 45000 milliseconds.
            TestSetup.Control(Of TextBox)(frmSettings, "txtWebserviceTimeOut").Text = "45"
            TestSetup.Control(Of CheckBox)(frmSettings, "chkUserTimeout").Checked = True
            TestSetup.Control(Of TextBox)(frmSettings, "txtUserTimeoutMins").Text = "1"
            TestSetup.Control(Of Button)(frmSettings, "btnSave").PerformClick()
            Application.DoEvents()
        End Using

        Dim objSaved As New cSettings(RadSqlHelper.GetPermanentMemoryPath())
        Assert.False(frmSettings.Visible)
        Assert.Equal(45000, objSaved.WebserviceTimeOut)
        ' UserTimeout is stored as the text "True".
        Assert.Equal("True", objSaved.UserTimeout)
        Assert.Equal(1, objSaved.UserTimeoutTime)
        Assert.Equal(45000, BeginEnd.gwebKiwi.Timeout)
        ' Saving rebuilds the menu's idle timer from the one-minute setting, and the test expects
        ' an interval of 100000.
        Assert.Equal(100000, TestSetup.Control(Of System.Windows.Forms.Timer)(frmMenu, "tmrUserTimeOut").Interval)
        Assert.True(frmMenu.Visible)
    End Sub

    <Fact>
    Public Sub AboutShowsTheServersVersionsAndTheDeviceAndReleaseNotesReturnToIt()
        Dim frmMenu As MainMenu = pvteLogOn("checker", "check9", 1, "Yes", "Yes")
        TestSetup.Control(Of MenuItem)(frmMenu, "MenuItem9").PerformClick()
        Dim frmAbout As About = TestSetup.OpenForm(Of About)()
        ' About fetches the server's versions in the background and shows "Querying Server" until
        ' they arrive. This loop pumps messages so the answers can reach the form, for up to ten
        ' seconds in 20 ms steps.
        Dim datUntil As Date = Date.Now.AddSeconds(10)
        Do While (frmAbout.WebServerVersion = "Querying Server" OrElse frmAbout.KiwiDllVersion = "Querying Server") AndAlso Date.Now < datUntil
            Application.DoEvents()
            Thread.Sleep(20)
        Loop

        Assert.Equal("1.4.0.0", frmAbout.WebServerVersion)
        Assert.Equal("2.1.0.0", frmAbout.KiwiDllVersion)
        Assert.Equal(SplashScreen.ApplicationVersion, frmAbout.RfVersion)
        Assert.Equal("Connected", TestSetup.Control(Of Label)(frmAbout, "lblRfSend").Text)
        Assert.Equal("SGAR02", TestSetup.Control(Of Label)(frmAbout, "lblSystemID").Text)
        Assert.Equal("2", TestSetup.Control(Of Label)(frmAbout, "lblLocationVersion").Text)
        Assert.Equal(mobjServer.Url, TestSetup.Control(Of TextBox)(frmAbout, "txtWebService").Text)

        TestSetup.Control(Of Button)(frmAbout, "btnReleaseNotes").PerformClick()
        Dim frmNotes As ReleaseNotes = TestSetup.OpenForm(Of ReleaseNotes)()
        ' Release Notes hides About while it is shown, and its Close button shows About again.
        Assert.False(frmAbout.Visible)
        Assert.NotEqual(0, TestSetup.Control(Of ListBox)(frmNotes, "lst").Items.Count)
        TestSetup.Control(Of Button)(frmNotes, "btnClose").PerformClick()
        Assert.True(frmAbout.Visible)
    End Sub

    <Fact>
    Public Sub TestEmailIsRecordedByTheServerAndPlaySoundRaisesNoError()
        Dim frmMenu As MainMenu = pvteLogOn("checker", "check9", 1, "No", "No")
        ' The server writes each email it is asked to send as a tab-separated line in this log in
        ' its work folder.
        Dim szLog As String = Path.Combine(mobjServer.WorkFolder, "EmailErrorToVelleviks.log")

        Using objDialogs As New cDialogs()
            TestSetup.Control(Of MenuItem)(frmMenu, "MenuItem15").PerformClick()
            Assert.Equal("Message successfully sent to Torvovia KiwiRF support team.", objDialogs.Text)
            ' The test email's line holds the user name and the TEST EMAIL marker, each between
            ' tabs.
            Assert.Contains(vbTab & "checker" & vbTab & "<< TEST EMAIL >>" & vbTab, File.ReadAllText(szLog))

            TestSetup.Control(Of MenuItem)(frmMenu, "MenuItem19").PerformClick()
            ' The only dialog is the email confirmation, so Play Sound added none.
            Assert.Equal(1, objDialogs.Messages.Count)
        End Using
    End Sub

    ' Starts a fresh device that knows the stand-in's address and logs on, answering the site
    ' change and new-locations questions with szAnswers.
    Private Function pvteLogOn(ByVal szUser As String, ByVal szPassword As String, ByVal nDatabase As Integer, ParamArray szAnswers() As String) As MainMenu
        ' The Using block ends as the menu is returned, so the scripted answers are scoped to this
        ' logon.
        Using objDialogs As New cDialogs(szAnswers)
            Return TestSetup.LogOnOnline(mobjServer.Url, szUser, szPassword, nDatabase)
        End Using
    End Function

    ' The user's sessions that the stand-in has not yet seen logged off.
    Private Function pvteOpenSessions(ByVal szUser As String) As Integer
        Dim dst As New DataSet()
        dst.ReadXml(Path.Combine(mobjServer.WorkFolder, "KiwiPpcRfServerData.xml"), XmlReadMode.ReadSchema)
        ' Counts the user's sessions in the server's saved data whose LoggedOff is empty; zero
        ' means every session has been logged off.
        Return dst.Tables("Sessions").Select("UserName = '" & szUser & "' AND LoggedOff IS NULL").Length
    End Function

End Class

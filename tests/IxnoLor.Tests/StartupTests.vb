Imports System.IO
Imports System.Windows.Forms
Imports IxnoLor
Imports Xunit

''' <summary>
''' Start-up from SplashScreen with no web service, to Logon and MainMenu in batch mode.
''' </summary>
Public Class StartupTests

    <Fact>
    Public Sub FirstRunWorkDisconnectedCreatesDatabaseSettingsAndBatchUser()
        ' Every test in this class opens with this same NewDevice call before StartProgram, so
        ' each asserts against what its own start-up produced.
        TestSetup.NewDevice("", False)
        Dim frmLogon As Logon
        Using objDialogs As New cDialogs()
            ' The handler must be registered before StartProgram, since LocateWebService appears
            ' during it; pressing Cancel there is what sends start-up down the no-web-service
            ' path.
            objDialogs.OnForm(Of LocateWebService)(Sub(frm) TestSetup.Control(Of Button)(frm, "cmdCancel").PerformClick())
            frmLogon = TestSetup.StartProgram()
        End Using

        Assert.NotNull(frmLogon)
        Assert.True(File.Exists(Path.Combine(RadSqlHelper.GetCurrentPath(), "KiwiRF.sdf")))
        Assert.True(File.Exists("/Application/KiwiRf/KiwiPPC2000RD.config"))
        ' Each row count must be exactly 1, so a start-up that inserted the batch database or the
        ' batch user twice would fail here.
        Assert.Equal(1, TestSetup.CountRows("tblKiwiDatabase WHERE fldCode = 'Batch'"))
        Assert.Equal(1, TestSetup.CountRows("tblKiwiUser WHERE fldUserName = 'batch'"))
        Assert.Equal("Batch Mode", TestSetup.Control(Of ListBox)(frmLogon, "lstConnections").Text)
    End Sub

    <Fact>
    Public Sub OfflineLogonGivesLocationsOnlyAndLogOffReturnsToLogon()
        TestSetup.NewDevice("", False)
        Using objDialogs As New cDialogs()
            objDialogs.OnForm(Of LocateWebService)(Sub(frm) TestSetup.Control(Of Button)(frm, "cmdCancel").PerformClick())
            Dim frmMenu As MainMenu = TestSetup.LogOn(TestSetup.StartProgram(), "batch", "", 0)

            Assert.NotNull(frmMenu)
            ' Batch logon ends at SEC_LOCATION security, which is why Locations is enabled and
            ' Pallet Enquiry is not.
            Assert.Equal(BeginEnd.SEC_LOCATION, BeginEnd.gnSecurity)
            Assert.True(TestSetup.Control(Of Button)(frmMenu, "cmdLocations").Enabled)
            Assert.False(TestSetup.Control(Of Button)(frmMenu, "cmdPalletEnquiry").Enabled)
            ' A new cSettings reads the last user name back from permanent memory, so this checks
            ' what was stored rather than what the form holds.
            Assert.Equal("batch", New cSettings(RadSqlHelper.GetPermanentMemoryPath()).LogonLastUserName)

            ' MenuItem10 logs off; after it the menu is hidden and Logon is the visible form.
            TestSetup.Control(Of MenuItem)(frmMenu, "MenuItem10").PerformClick()
            Application.DoEvents()
            Assert.False(frmMenu.Visible)
            Assert.True(TestSetup.OpenForm(Of Logon)().Visible)
            Assert.Equal("", objDialogs.Text)
        End Using
    End Sub

    <Fact>
    Public Sub LogonWithNoNameIsRefused()
        TestSetup.NewDevice("", False)
        Using objDialogs As New cDialogs()
            objDialogs.OnForm(Of LocateWebService)(Sub(frm) TestSetup.Control(Of Button)(frm, "cmdCancel").PerformClick())
            Dim frmMenu As MainMenu = TestSetup.LogOn(TestSetup.StartProgram(), "", "", 0)

            Assert.Null(frmMenu)
            Assert.Equal("Please enter a Logon Name.", objDialogs.Text)
        End Using
    End Sub

End Class

Imports System.Data
Imports System.Windows.Forms
Imports IxnoLor
Imports Xunit

''' <summary>
''' Pallet Enquiry (PalletEnquiry, CV30PalletEnquiry with its Last 10 tab, WinCEPalletEnquiry, and
''' from Repack On/Off's "Pallet Enq") and Enquiry Lite (GarnevikPalletEnquiry), online against
''' the stand-in server.
''' </summary>
Public Class PalletEnquiryTests
    Implements IClassFixture(Of cServerFixture)

    Private ReadOnly mobjServer As cServerFixture

    Public Sub New(ByVal objServer As cServerFixture)
        mobjServer = objServer
    End Sub

    ' Logs on online (the logon's questions answered with their first button) and returns MainMenu.
    Private Function pvteLogOn(ByVal szUser As String, ByVal szPassword As String, ByVal nDatabase As Integer) As MainMenu
        Return TestSetup.LogOnOnline(mobjServer.Url, szUser, szPassword, nDatabase)
    End Function

    ' Logs on with pvteLogOn and forgets the logon's questions.
    Private Function pvteLogOn(ByVal objDialogs As cDialogs, ByVal szUser As String, ByVal szPassword As String, ByVal nDatabase As Integer) As MainMenu
        Dim frmMenu As MainMenu = pvteLogOn(szUser, szPassword, nDatabase)
        objDialogs.Messages.Clear()
        Return frmMenu
    End Function

    Private Shared Sub pvteEnter(ByVal frm As PalletEnquiry, ByVal szPallet As String)
        TestSetup.Control(Of TextBox)(frm, "txtPallet").Text = szPallet
        TestSetup.Invoke(frm, "txtPallet_KeyPress", frm, New KeyPressEventArgs(ChrW(13)))
    End Sub

    ' The service's Pallet table for pallet 00031002 with a null temppc.
    Private Shared Function pvteNullTemppc() As DataTable
        Dim tbl As New DataTable("Pallet")
        tbl.Columns.Add("pallet")
        tbl.Columns.Add("temppc")
        tbl.Rows.Add("00031002", DBNull.Value)
        Return tbl
    End Function

    <Fact>
    Public Sub EnquiryShowsPalletGrowerLinesHoldsAndTemps()
        Using objDialogs As New cDialogs()
            Dim frmMenu As MainMenu = pvteLogOn(objDialogs, "checker", "check9", 0)
            TestSetup.Control(Of Button)(frmMenu, "cmdPalletEnquiry").PerformClick()
            Dim frm As PalletEnquiry = TestSetup.OpenForm(Of PalletEnquiry)()

            pvteEnter(frm, "31001")
            Assert.Equal("00031001", TestSetup.Control(Of TextBox)(frm, "txtPallet").Text)
            Assert.Equal("A03", TestSetup.Control(Of Label)(frm, "lblRow").Text)
            Assert.Equal("90", TestSetup.Control(Of Label)(frm, "lblInstorePacks").Text)
            Assert.Equal("MKT-JP", TestSetup.Control(Of TextBox)(frm, "txtMarketHolds").Text)
            Assert.Equal("manager", TestSetup.Control(Of Label)(frm, "lblmatInd").Text)
            Assert.Equal(2, CType(TestSetup.Control(Of DataGrid)(frm, "grdTemps").DataSource, DataTable).Rows.Count)

            TestSetup.Control(Of TabControl)(frm, "tabPallet").SelectedIndex = 1
            Application.DoEvents()
            Dim grd As DataGrid = TestSetup.Control(Of DataGrid)(frm, "grdGrowerLines")
            grd.CurrentRowIndex = 1
            TestSetup.Invoke(frm, "grdGrowerLines_Click", grd, EventArgs.Empty)
            Assert.Equal("MA02", TestSetup.Control(Of Label)(frm, "lblGLMatArea").Text)
            Assert.Equal("", objDialogs.Text)
        End Using
    End Sub

    ' A pallet the server does not know: its message, and nothing of the pallet before is left.
    <Fact>
    Public Sub UnknownPalletShowsTheServersMessageAndClearsTheScreen()
        Using objDialogs As New cDialogs()
            Dim frmMenu As MainMenu = pvteLogOn(objDialogs, "checker", "check9", 0)
            TestSetup.Control(Of Button)(frmMenu, "cmdPalletEnquiry").PerformClick()
            Dim frm As PalletEnquiry = TestSetup.OpenForm(Of PalletEnquiry)()
            pvteEnter(frm, "00031002")
            TestSetup.Invoke(frm, "grdGrowerLines_Click", frm, EventArgs.Empty)
            Assert.Equal("HH", TestSetup.Control(Of TextBox)(frm, "txtInternalHolds").Text)

            TestSetup.Invoke(frm, "pvtePopulatePallet", pvteNullTemppc())
            Assert.Equal("", TestSetup.Control(Of TextBox)(frm, "txtInternalHolds").Text)
            objDialogs.Messages.Clear()

            pvteEnter(frm, "99999999")
            Assert.Equal("Pallet '99999999' is not known to the server.", objDialogs.Text)
            For Each szName As String In New String() {"lblRow", "lblVariety", "lblmatInd", "lblGLMatArea", "lblGLProtocol"}
                Assert.Equal("", TestSetup.Control(Of Label)(frm, szName).Text)
            Next
            Assert.Equal("", TestSetup.Control(Of TextBox)(frm, "txtInternalHolds").Text)
        End Using
    End Sub

    ' CV30 (and VC5090) host names: the CV30 form, its Last 10 tab, and its own message.
    <Fact>
    Public Sub CV30EnquiryShowsLastTenMovementsAndItsOwnMessage()
        Using objDialogs As New cDialogs()
            Dim frmMenu As MainMenu = pvteLogOn(objDialogs, "checker", "check9", 0)
            BeginEnd.gobjSetting.IsCV30 = True
            TestSetup.Control(Of Button)(frmMenu, "cmdPalletEnquiry").PerformClick()
            Dim frm As CV30PalletEnquiry = TestSetup.OpenForm(Of CV30PalletEnquiry)()
            Dim txt As TextBox = TestSetup.Control(Of TextBox)(frm, "txtPallet")

            txt.Text = "31001"
            TestSetup.Invoke(frm, "txtPallet_KeyDown", txt, New KeyEventArgs(Keys.Enter))
            Assert.Equal("A03", TestSetup.Control(Of Label)(frm, "lblRow").Text)
            TestSetup.Control(Of TabControl)(frm, "tabPallet").SelectedIndex = 2
            Dim tbl As DataTable = CType(TestSetup.Control(Of DataGrid)(frm, "datLastTransactions").DataSource, DataTable)
            Assert.Equal(New String() {"A03", "A01"}, tbl.Rows.Cast(Of DataRow)().Select(Function(r) CStr(r("row"))).ToArray())
            Assert.Equal("checker", tbl.Rows(1)("username"))

            ' A pallet row with a null in a required column leaves nothing of the pallet before.
            TestSetup.Invoke(frm, "pvtePopulatePallet", pvteNullTemppc())
            Assert.Equal("", TestSetup.Control(Of Label)(frm, "lblRow").Text)
            objDialogs.Messages.Clear()

            txt.Text = "99999999"
            TestSetup.Invoke(frm, "txtPallet_KeyDown", txt, New KeyEventArgs(Keys.Enter))
            Assert.Equal("Unable to retrieve pallet '99999999' details. Please enter a valid pallet.", objDialogs.Text)
            Assert.Equal("", TestSetup.Control(Of Label)(frm, "lblRow").Text)
            Assert.Null(TestSetup.Control(Of DataGrid)(frm, "grdGrowerLines").DataSource)

            ' A pallet with no movements shows none of the previous pallet's.
            TestSetup.Control(Of TabControl)(frm, "tabPallet").SelectedIndex = 0
            txt.Text = "00033001"
            TestSetup.Invoke(frm, "txtPallet_KeyDown", txt, New KeyEventArgs(Keys.Enter))
            TestSetup.Control(Of TabControl)(frm, "tabPallet").SelectedIndex = 2
            Assert.Null(TestSetup.Control(Of DataGrid)(frm, "datLastTransactions").DataSource)

            ' On a CV31 the hidden form, opened again, keeps the size of its first CV31 open.
            BeginEnd.gobjSetting.IsCV31 = True
            Dim nHeights As New List(Of Integer)
            For nOpen As Integer = 1 To 2
                frm.Close()
                TestSetup.Control(Of Button)(frmMenu, "cmdPalletEnquiry").PerformClick()
                nHeights.Add(TestSetup.Control(Of TabControl)(frm, "tabPallet").Height)
            Next
            Assert.Equal(nHeights(0), nHeights(1))
        End Using
    End Sub

    ' Repack On/Off's "Pallet Enq" opens the enquiry (the WinCE one on Windows CE) with the
    ' repack's pallet; closing it brings the repack form back, with the user timeout on, and on a
    ' CV31 the enquiry opened again keeps its size.
    <Theory>
    <InlineData("cmdRepackOn", GetType(RepackReplace), False)>
    <InlineData("cmdRepackOn", GetType(RepackReplace), True)>
    <InlineData("cmdRepackOff", GetType(RepackDelete), True)>
    Public Sub RepackPalletEnqShowsThePalletAndReturnsToRepack(ByVal szButton As String, ByVal objRepackType As Type, ByVal bWinCE As Boolean)
        Using objDialogs As New cDialogs()
            Dim frmMenu As MainMenu = pvteLogOn(objDialogs, "manager", "kiwi123", 0)
            BeginEnd.gobjSetting.IsWinCE = bWinCE
            BeginEnd.gobjSetting.IsCV31 = bWinCE
            BeginEnd.gobjSetting.UserTimeout = "True"
            TestSetup.Control(Of Button)(frmMenu, szButton).PerformClick()
            Dim frmRepack As Form = Application.OpenForms.Cast(Of Form)().Last(Function(f) f.GetType() Is objRepackType)
            TestSetup.Control(Of TextBox)(frmRepack, "txtPalletNumber").Text = "31002"
            TestSetup.Control(Of Button)(frmRepack, "btnPalletEnquiry").PerformClick()

            Dim objEnquiryType As Type = If(bWinCE, GetType(WinCEPalletEnquiry), GetType(PalletEnquiry))
            Dim frm As Form = Application.OpenForms.Cast(Of Form)().Last(Function(f) f.GetType() Is objEnquiryType)
            Assert.False(frmRepack.Visible)
            Assert.Equal("B02", TestSetup.Control(Of Label)(frm, "lblRow").Text)
            If bWinCE Then
                ' A pallet row with a null in a required column leaves nothing of the pallet before.
                TestSetup.Invoke(frm, "pvtePopulatePallet", pvteNullTemppc())
                Assert.Equal("", TestSetup.Control(Of Label)(frm, "lblRow").Text)
                objDialogs.Messages.Clear()
            End If

            frm.Close()
            Assert.False(frm.Visible)
            Assert.True(frmRepack.Visible)
            Assert.Equal("", objDialogs.Text)

            Dim nHeight As Integer = TestSetup.Control(Of TabControl)(frm, "tabPallet").Height
            TestSetup.Control(Of Button)(frmRepack, "btnPalletEnquiry").PerformClick()
            Assert.Equal(nHeight, TestSetup.Control(Of TabControl)(frm, "tabPallet").Height)
        End Using
    End Sub

    ' Enquiry Lite: a 20-character entry gives characters 13-20; a pallet the server does not
    ' know gives the server's message.
    <Fact>
    Public Sub EnquiryLiteShowsPriorityVarietyAndMaturity()
        Using objDialogs As New cDialogs()
            Dim frmMenu As MainMenu = pvteLogOn(objDialogs, "checker", "check9", 1)
            TestSetup.Control(Of TabControl)(frmMenu, "tabRF").SelectedIndex = 1
            TestSetup.Control(Of Button)(frmMenu, "btnEnquiryLite").PerformClick()
            Dim frm As GarnevikPalletEnquiry = TestSetup.OpenForm(Of GarnevikPalletEnquiry)()
            Dim txt As TextBox = TestSetup.Control(Of TextBox)(frm, "txtPalletScan")

            txt.Text = "00194212345600032002"
            TestSetup.Invoke(frm, "txtPalletScan_KeyDown", txt, New KeyEventArgs(Keys.Enter))
            Assert.Equal("00032002", txt.Text)
            Assert.Equal(New String() {"2", "HW", "M2"}, New String() {TestSetup.Control(Of Label)(frm, "lblLOPriority").Text, _
                TestSetup.Control(Of Label)(frm, "lblVariety").Text, TestSetup.Control(Of Label)(frm, "lblMaturityIndicator").Text})

            txt.Text = "31001"
            TestSetup.Invoke(frm, "txtPalletScan_KeyDown", txt, New KeyEventArgs(Keys.Enter))
            Assert.Equal("Pallet '31001' is not known to the server.", objDialogs.Text)
        End Using
    End Sub

End Class

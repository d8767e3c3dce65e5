Imports System.Windows.Forms
Imports IxnoLor
Imports Xunit

''' <summary>
''' Messages (Other > Messages, bit 2048, online): UserMessages, MessageDisplay, PalletList and the
''' new-message notice, against the stand-in server's messages of manager (1001 MSG, 1002 INS,
''' 1003 PLO with pallets 12345/12346, 1004 PCT, 1005 INS acknowledged).
''' </summary>
Public Class MessageTests
    Implements IClassFixture(Of cServerFixture)

    ''' <summary>
    ''' The notice shown when a logon finds new messages; the first test expects it as the last
    ''' dialog of the logon.
    ''' </summary>
    Private Const NEW_MESSAGE As String = "New Message(s) have arrived."
    ''' <summary>
    ''' xUnit gives the same server fixture to every test of this class.
    ''' </summary>
    Private ReadOnly mobjServer As cServerFixture

    Public Sub New(ByVal objServer As cServerFixture)
        mobjServer = objServer
    End Sub

    <Fact>
    Public Sub MessagesButtonListsMessagesAndAckRemovesTheMsg()
        Using objDialogs As New cDialogs()
            Dim frmMenu As MainMenu = pvteLogOn()
            Try
                ' The log is cleared after the notice check, so the final check sees only dialogs
                ' raised later.
                Assert.Equal(NEW_MESSAGE, objDialogs.Messages.Last())
                objDialogs.Messages.Clear()
                Dim frmMessages As UserMessages = pvteOpenMessages(frmMenu)
                ' All five of manager's messages are listed, including the acknowledged 1005.
                Assert.Equal(5, CType(TestSetup.Control(Of DataGrid)(frmMessages, "grd").DataSource, DataTable).Rows.Count)

                Dim frmDisplay As MessageDisplay = pvteOpenRow(Of MessageDisplay)(frmMessages, "1001")
                Assert.Equal("Room A door 2 is out of order. Use door 1 until further notice.", TestSetup.Control(Of TextBox)(frmDisplay, "txtDisplay").Text)
                TestSetup.Control(Of Button)(frmDisplay, "btnAck").PerformClick()

                Dim tbl As DataTable = CType(TestSetup.Control(Of DataGrid)(frmMessages, "grd").DataSource, DataTable)
                ' Acknowledging removes the message from the grid's table straight away, before
                ' any refresh.
                Assert.Equal(0, tbl.Select("ID = '1001'").Length)
                ' The server now leaves it out of the full list too.
                TestSetup.Control(Of Button)(frmMessages, "btnRefreshMessages").PerformClick()
                tbl = CType(TestSetup.Control(Of DataGrid)(frmMessages, "grd").DataSource, DataTable)
                Assert.Equal(New String() {"1002", "1003", "1004", "1005"}, tbl.Rows.Cast(Of DataRow)().Select(Function(r) CStr(r("ID"))).ToArray())
                Assert.Equal("", objDialogs.Text)
            Finally
                ' Logging off in Finally frees the listener even when a check fails, so the next
                ' test can log on.
                pvteLogOff(frmMenu)
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub PalletListTapCompletesPalletAndKeepsAcknowledgementForTheDatabase()
        Using objDialogs As New cDialogs()
            Dim frmMenu As MainMenu = pvteLogOn()
            Try
                Dim frmList As PalletList = pvteOpenRow(Of PalletList)(pvteOpenMessages(frmMenu), "1003")
                objDialogs.Messages.Clear()
                Dim grd As DataGrid = TestSetup.Control(Of DataGrid)(frmList, "grd")
                ' The list's first row holds pallet 12345 in column 0 and A in column 1.
                Assert.Equal("12345", CStr(grd.Item(0, 0)))
                Assert.Equal("A", CStr(grd.Item(0, 1)))

                ' Two taps on row 0 complete 12345, which leaves only 12346 on the list.
                pvteTapTwice(frmList, grd, 0)

                Assert.Equal(New String() {"12346"}, CType(grd.DataSource, DataTable).Rows.Cast(Of DataRow)().Select(Function(r) CStr(r("pallet"))).ToArray())
                ' The completion is also kept locally as an acknowledgement tied to KIWI1, and the
                ' topmost acknowledgement has a positive record ID.
                Assert.Equal(1, TestSetup.CountRows("tblPalletAcknowledgement WHERE fldPalletNumber = '12345' AND fldDatabase = 'KIWI1'"))
                Dim szError As String = ""
                Assert.True(cLocation.GetTopMostPalletAcknowledgementRecordID(BeginEnd.gcnn, szError) > 0)
                Assert.Equal("", objDialogs.Text)
            Finally
                pvteLogOff(frmMenu)
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' A scan of a pallet on the list completes it and opens the list's task form; a scan that is
    ''' not 20 characters, or of a pallet not on the list, is refused.
    ''' </summary>
    <Theory>
    <InlineData("00000000000000012346", "", True)>
    <InlineData("12346", "Invalid Pallet Number, must be 20 characters.", False)>
    <InlineData("00000000000000099999", "Pallet 99999 is not on this Pallet List or has alreadly been Actioned.", False)>
    Public Sub PalletListScan(ByVal szScan As String, ByVal szMessage As String, ByVal bOpensTaskForm As Boolean)
        Using objDialogs As New cDialogs()
            Dim frmMenu As MainMenu = pvteLogOn()
            Try
                Dim frmList As PalletList = pvteOpenRow(Of PalletList)(pvteOpenMessages(frmMenu), "1003")
                objDialogs.Messages.Clear()

                ' The scan goes through the list form's own scan handler, as scanner input would.
                TestSetup.Invoke(frmList, "pvteProcessScan", szScan)
                Application.DoEvents()

                Assert.Equal(szMessage, objDialogs.Text)
                Assert.Equal(bOpensTaskForm, TestSetup.OpenForm(Of Location)() IsNot Nothing)
                ' A completed pallet leaves one row on the list, while a refused scan leaves both
                ' rows.
                Assert.Equal(If(bOpensTaskForm, 1, 2), CType(TestSetup.Control(Of DataGrid)(frmList, "grd").DataSource, DataTable).Rows.Count)
            Finally
                pvteLogOff(frmMenu)
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub AcknowledgingAMessageTheServerDoesNotKnowShowsItsError()
        Using objDialogs As New cDialogs()
            Dim frmMenu As MainMenu = pvteLogOn()
            Try
                Dim frmMessages As UserMessages = pvteOpenMessages(frmMenu)
                objDialogs.Messages.Clear()

                ' The acknowledgement handler is called directly with an ID that manager does not
                ' have, so the server's refusal comes back.
                TestSetup.Invoke(frmMessages, "mfrmMessageDisplay_UserHasAcknowledged", "9999")

                ' The error shown is the handler's name and a colon, followed by the server's
                ' text.
                Assert.Equal("btnMessageComplete_Click :Message '9999' is not one of manager's messages.", objDialogs.Text)
            Finally
                pvteLogOff(frmMenu)
            End Try
        End Using
    End Sub

    ' --- helpers ---

    Private Function pvteLogOn() As MainMenu
        ' If the logon fails, LogOnOnline returns Nothing, and the test stops here.
        Dim frmMenu As MainMenu = TestSetup.LogOnOnline(mobjServer.Url, "manager", "kiwi123", 0)
        Assert.NotNull(frmMenu)
        Return frmMenu
    End Function

    ' Log Off stops the UDP 997 listener, so that the next logon can listen again.
    Private Shared Sub pvteLogOff(ByVal frmMenu As MainMenu)
        TestSetup.Control(Of MenuItem)(frmMenu, "MenuItem10").PerformClick()
        Application.DoEvents()
    End Sub

    Private Shared Function pvteOpenMessages(ByVal frmMenu As MainMenu) As UserMessages
        ' A control on a tab page that is not selected is not visible, and PerformClick would then
        ' do nothing, so TabPage5 is selected first.
        TestSetup.Control(Of TabControl)(frmMenu, "tabRF").SelectedTab = TestSetup.Control(Of TabPage)(frmMenu, "TabPage5")
        TestSetup.Control(Of Button)(frmMenu, "btnMessages").PerformClick()
        Application.DoEvents()
        Dim frmMessages As UserMessages = TestSetup.OpenForm(Of UserMessages)()
        Assert.True(frmMessages.Visible)
        Return frmMessages
    End Function

    ' A second tap on the message's row opens it.
    Private Shared Function pvteOpenRow(Of T As Form)(ByVal frmMessages As UserMessages, ByVal szID As String) As T
        Dim grd As DataGrid = TestSetup.Control(Of DataGrid)(frmMessages, "grd")
        Dim tbl As DataTable = CType(grd.DataSource, DataTable)
        ' The row is found by its ID, and its index in the bound table is used as the grid row to
        ' tap.
        pvteTapTwice(frmMessages, grd, tbl.Rows.IndexOf(tbl.Select("ID = '" & szID & "'")(0)))
        ' T is the form that message opens, for example MessageDisplay for 1001 and PalletList for
        ' 1003.
        Dim frm As T = TestSetup.OpenForm(Of T)()
        Assert.True(frm.Visible)
        Return frm
    End Function

    Private Shared Sub pvteTapTwice(ByVal frm As Form, ByVal grd As DataGrid, ByVal nRow As Integer)
        ' The click handler is called directly with the grid as sender, as two taps would call it;
        ' DoEvents then lets any form it opens show.
        grd.CurrentRowIndex = nRow
        TestSetup.Invoke(frm, "grd_Click", grd, EventArgs.Empty)
        TestSetup.Invoke(frm, "grd_Click", grd, EventArgs.Empty)
        Application.DoEvents()
    End Sub

End Class

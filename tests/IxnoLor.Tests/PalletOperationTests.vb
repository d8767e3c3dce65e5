Imports System.Windows.Forms
Imports IxnoLor
Imports Xunit

''' <summary>
''' The pallet operations, online against the stand-in server as manager on KIWI1 (Melnotia):
''' Pallet Transfer, Repack On, Repack Off, Change Pallet Pack Type, Apply HJ Hold, XSense RFID.
''' The server's data (KiwiPpcRfServerData.PalletOps.xml) lasts for the class, so each test works
''' on pallets and references of its own.
''' </summary>
Public Class PalletOperationTests
    Implements IClassFixture(Of cServerFixture)

    ''' <summary>
    ''' xUnit builds one fixture for the whole class and passes it to every test instance, so each
    ''' test's logon goes to the same server at its Url.
    ''' </summary>
    Private ReadOnly mobjServer As cServerFixture

    Public Sub New(ByVal objServer As cServerFixture)
        mobjServer = objServer
    End Sub

    ' Starts the program in coverage, logs on as manager to KIWI1, and clicks the MainMenu button.
    Private Function pvteOpen(Of T As Form)(ByVal szButton As String) As T
        ' Declared outside the Using so the menu outlives the dialog answers, which cover only the
        ' logon.
        Dim frmMenu As MainMenu
        ' Keeping these answers to the logon alone means each test opens its own cDialogs with
        ' answers for the form it tests.
        Using objDialogs As New cDialogs("Yes", "Yes")  ' the site change and the locations download
            frmMenu = TestSetup.LogOnOnline(mobjServer.Url, "manager", "kiwi123", 0)
        End Using
        ' If the logon gave no menu, the test stops here with a plain failure instead of a null
        ' reference further on.
        Assert.NotNull(frmMenu)
        Dim btn As Button = TestSetup.Control(Of Button)(frmMenu, szButton)
        ' PerformClick does nothing on a disabled button, so this names the button rather than
        ' letting the test fail later on a form that never opened.
        Assert.True(btn.Enabled, szButton & " is not enabled")
        ' The buttons sit on tab pages of a TabControl, and the cast fails for a button placed
        ' anywhere else. PerformClick only clicks a control that can be selected, and a button on
        ' an unselected page is not visible, so its page is brought to the front first.
        Dim tab As TabPage = CType(btn.Parent, TabPage)
        CType(tab.Parent, TabControl).SelectedTab = tab
        btn.PerformClick()
        ' Lets the window messages queued by the click run, so the new form is shown before it is
        ' looked up.
        Application.DoEvents()
        Return TestSetup.OpenForm(Of T)()
    End Function

    ''' <summary>
    ''' Sets the text and calls the box's KeyDown handler by name, as if Enter were pressed; the
    ''' handler must be named after the text box with _KeyDown, and the form is passed as sender.
    ''' </summary>
    Private Shared Sub pvteEnter(ByVal frm As Form, ByVal szTextBox As String, ByVal szText As String)
        TestSetup.Control(Of TextBox)(frm, szTextBox).Text = szText
        TestSetup.Invoke(frm, szTextBox & "_KeyDown", frm, New KeyEventArgs(Keys.Enter))
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' The same as pvteEnter for forms that read Enter in KeyPress; ChrW(13) is the carriage return
    ''' that Enter types.
    ''' </summary>
    Private Shared Sub pvteEnterKeyPress(ByVal frm As Form, ByVal szTextBox As String, ByVal szText As String)
        TestSetup.Control(Of TextBox)(frm, szTextBox).Text = szText
        TestSetup.Invoke(frm, szTextBox & "_KeyPress", frm, New KeyPressEventArgs(ChrW(13)))
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Reads Text through Control, so the same helper serves labels, text boxes and any other
    ''' control.
    ''' </summary>
    Private Shared Function pvteText(ByVal frm As Form, ByVal szControl As String) As String
        Return TestSetup.Control(Of Control)(frm, szControl).Text
    End Function

    <Fact>
    Public Sub PalletTransferAddsAndRemovesPalletsAndClosesToHidden()
        ' Opened before the Using, so the logon's questions are answered apart from the single Yes
        ' that the removal below needs.
        Dim frm As Transfers = pvteOpen(Of Transfers)("cmdCoolstoreTransfer")
        Assert.True(frm.Visible)
        Using objDialogs As New cDialogs("Yes")

            pvteEnter(frm, "txtTransferRef", "T7001")
            Assert.Equal("KIWI ONE", pvteText(frm, "txtSource"))
            Assert.Equal("KIWI TWO", pvteText(frm, "txtDestination"))
            Assert.Equal("2025-W16", pvteText(frm, "txtIsoDate"))
            ' No pallets are counted until pallet numbers are entered against the reference.
            Assert.Equal("0", pvteText(frm, "lblTotalPalletCount"))

            pvteEnter(frm, "txtPalletNumber", "00071001")
            pvteEnter(frm, "txtPalletNumber", "00071004")
            Assert.Equal("2", pvteText(frm, "lblTotalPalletCount"))

            Dim grd As DataGrid = TestSetup.Control(Of DataGrid)(frm, "grdPallets")
            ' Row 0 holds 00071001, the first pallet entered, so removing it leaves 00071004 in
            ' row 0 and the count goes from 2 to 1.
            grd.CurrentRowIndex = 0
            TestSetup.Control(Of Button)(frm, "btnRemove").PerformClick()
            Application.DoEvents()
            Assert.Equal("1", pvteText(frm, "lblTotalPalletCount"))
            Assert.Equal("00071004", CStr(grd.Item(0, 0)))
            ' The removal asks first, and the Yes queued above lets it go ahead.
            Assert.Equal("Are you sure you wish to delete this Pallet?", objDialogs.Text)

            ' Closing hides the form, which MainMenu keeps and opens again, fresh.
            frm.Close()
            Application.DoEvents()
            Assert.False(frm.Visible)
            ' The local menu is not kept here, so the open MainMenu is found again to click its
            ' button.
            TestSetup.Control(Of Button)(TestSetup.OpenForm(Of MainMenu)(), "cmdCoolstoreTransfer").PerformClick()
            Application.DoEvents()
            ' Assert.Same shows that the click showed the same hidden instance again instead of
            ' building a new one, and the empty source shows that it was reset.
            Assert.Same(frm, TestSetup.OpenForm(Of Transfers)())
            Assert.True(frm.Visible)
            Assert.Equal("", pvteText(frm, "txtSource"))
        End Using
    End Sub

    ' An unknown reference; on the External reference T7002 (its one pallet listed) a pallet
    ' number that is not 8 characters and a pallet already on a transfer.
    <Theory>
    <InlineData("T7999", False, "", "Transfer Reference T7999 (INT) was not found.", "0")>
    <InlineData("T7002", True, "0007100", "Please enter a valid Pallet Number", "1")>
    <InlineData("T7002", True, "00071003", "Pallet 00071003 is already on transfer T7002 (EKP).", "1")>
    Public Sub PalletTransferRefusesWhatItCannotAdd(ByVal szRef As String, ByVal bExternal As Boolean, ByVal szPallet As String, ByVal szMessage As String, ByVal szCount As String)
        Dim frm As Transfers = pvteOpen(Of Transfers)("cmdCoolstoreTransfer")
        Using objDialogs As New cDialogs()
            ' Set before the reference is entered; the expected messages show INT when it is False
            ' and EKP when it is True.
            TestSetup.Control(Of RadioButton)(frm, "radExternal").Checked = bExternal
            pvteEnter(frm, "txtTransferRef", szRef)
            ' An empty pallet skips this step, so the first case checks only the reference's
            ' message.
            If szPallet.Length > 0 Then pvteEnter(frm, "txtPalletNumber", szPallet)
            Assert.Equal(szMessage, objDialogs.Text)
            ' For T7002 the count stays at 1, its one listed pallet, after the refused pallet.
            Assert.Equal(szCount, pvteText(frm, "lblTotalPalletCount"))
        End Using
    End Sub

    <Fact>
    Public Sub RepackOnAddsPacksToThePallet()
        Dim frm As RepackReplace = pvteOpen(Of RepackReplace)("cmdRepackOn")
        Using objDialogs As New cDialogs()
            pvteEnterKeyPress(frm, "txtPalletNumber", "00071001")
            ' The five labels are joined with single spaces, so one comparison checks the pallet's
            ' details in order.
            Assert.Equal("T0071001 TE 33 TE33 ZIL", String.Join(" ", {"lblTempPc", "lblPackType", "lblSize", "lblPackCode", "lblMarketer"}.Select(Function(n) pvteText(frm, n))))
            ' The count is read first because the server's data lasts for the class, so only the
            ' change is checked.
            Dim nCount As Integer = CInt(pvteText(frm, "lblRemovedCount"))

            pvteEnterKeyPress(frm, "txtPackID", "9421000710010000000000000000091")
            pvteEnterKeyPress(frm, "txtPackID", "9421000710010000000000000000092")
            ' Two pack IDs of 31 characters each raise the count by 2 and the sequence to 2.
            Assert.Equal((nCount + 2).ToString(), pvteText(frm, "lblRemovedCount"))
            Assert.Equal("2", pvteText(frm, "lblSequence"))
            ' Shows the last 14 characters of the second pack ID: 9421000710010000000000000000092
            ' ends in 00000000000092.
            Assert.Equal("00000000000092", pvteText(frm, "lblLastRemoved"))
            ' The pack box is emptied after each scan, ready for the next one.
            Assert.Equal("", pvteText(frm, "txtPackID"))
            Assert.Equal("", objDialogs.Text)
        End Using
    End Sub

    <Fact>
    Public Sub RepackOffRemovesAPackOnlyOnce()
        Dim frm As RepackDelete = pvteOpen(Of RepackDelete)("cmdRepackOff")
        Using objDialogs As New cDialogs()
            pvteEnterKeyPress(frm, "txtPalletNumber", "00071001")
            ' The starting count depends on what earlier tests did to this pallet, so it is read
            ' rather than fixed.
            Dim nCount As Integer = CInt(pvteText(frm, "lblRemovedCount"))

            pvteEnterKeyPress(frm, "txtPackID", "9421000710010000000000000000001")
            ' Removing one pack lowers the count by one and sets the sequence to 1.
            Assert.Equal((nCount - 1).ToString(), pvteText(frm, "lblRemovedCount"))
            Assert.Equal("1", pvteText(frm, "lblSequence"))
            Assert.Equal("00000000000001", pvteText(frm, "lblLastRemoved"))
            Assert.Equal("", objDialogs.Text)

            ' Scanning the same pack again is refused, and the count and sequence stay where the
            ' first removal left them.
            pvteEnterKeyPress(frm, "txtPackID", "9421000710010000000000000000001")
            Assert.Equal("Pack 9421000710010000000000000000001 is not on pallet 00071001.", objDialogs.Text)
            Assert.Equal((nCount - 1).ToString(), pvteText(frm, "lblRemovedCount"))
            Assert.Equal("1", pvteText(frm, "lblSequence"))
        End Using
    End Sub

    ' The checks before and at the server: a short pallet, an unknown pallet, a short pack ID, and
    ' a pack before its pallet.
    <Theory>
    <InlineData("0007100", "", "Please enter a valid pallet number.")>
    <InlineData("00099999", "", "Pallet 00099999 was not found.")>
    <InlineData("00071001", "94210007100100000", "Invalid PackID, should be 31 characters long.")>
    <InlineData("", "9421000710010000000000000000093", "Please enter the Pallet you wish to add packs to.")>
    Public Sub RepackOnRefusesWhatItCannotUse(ByVal szPallet As String, ByVal szPackID As String, ByVal szMessage As String)
        Dim frm As RepackReplace = pvteOpen(Of RepackReplace)("cmdRepackOn")
        Using objDialogs As New cDialogs()
            ' An empty value skips its step, so the last case scans a pack with no pallet entered.
            If szPallet.Length > 0 Then pvteEnterKeyPress(frm, "txtPalletNumber", szPallet)
            If szPackID.Length > 0 Then pvteEnterKeyPress(frm, "txtPackID", szPackID)
            Assert.Equal(szMessage, objDialogs.Text)
            ' A sequence of 0 shows that no pack was added in any case.
            Assert.Equal("0", pvteText(frm, "lblSequence"))
        End Using
    End Sub

    <Fact>
    Public Sub ChangePalletPackTypeSavesTheChosenPackType()
        Dim frm As ChangePalletPackType = pvteOpen(Of ChangePalletPackType)("cmdChangePalletPackType")
        Using objDialogs As New cDialogs()
            pvteEnter(frm, "txtPallet", "00071004")
            Assert.Equal("TE", pvteText(frm, "lblCurrentPackType"))
            Assert.Equal("96", pvteText(frm, "lblCurrentPackCount"))
            Dim lst As ListBox = TestSetup.Control(Of ListBox)(frm, "lst")
            ' The list offers only pack types other than the pallet's current TE.
            Assert.Equal({"BP - 120 Packs - M7102", "MP - 140 Packs - M7104"}, lst.Items.Cast(Of Object)().Select(Function(o) o.ToString()).ToArray())

            lst.SelectedIndex = 1
            Assert.Equal("Change from TE to MP", pvteText(frm, "lblResult"))
            ' The difference is the chosen type's count less the current one: 140 - 96 = +44.
            Assert.Equal("Pack Quantity Difference : +44", pvteText(frm, "lblResultPacks"))
            TestSetup.Control(Of Button)(frm, "btnSavePallet").PerformClick()
            Application.DoEvents()
            Assert.Equal("Pallet 00071004 PackType successfully changed from TE to MP", objDialogs.Text)
            ' Saving disables the button, so the same change cannot be saved twice.
            Assert.False(TestSetup.Control(Of Button)(frm, "btnSavePallet").Enabled)

            ' Entering the pallet again reads it back from the server: MP with 140 packs, and TE
            ' now in the list in place of MP.
            pvteEnter(frm, "txtPallet", "00071004")
            Assert.Equal("MP", pvteText(frm, "lblCurrentPackType"))
            Assert.Equal("140", pvteText(frm, "lblCurrentPackCount"))
            Assert.Equal({"TE - 96 Packs - M7101", "BP - 120 Packs - M7102"}, lst.Items.Cast(Of Object)().Select(Function(o) o.ToString()).ToArray())
        End Using
    End Sub

    ' A typed pallet that is not 8 digits, a pallet the server does not know, and a pallet with no
    ' other pack type for its variety and size.
    <Theory>
    <InlineData("0007100A", "Please enter a valid 8 digit Pallet Number.")>
    <InlineData("00099999", "Pallet 00099999 was not found.")>
    <InlineData("00071003", "No valid Pack Type(s) are available to change this Pallets Pack Type to.")>
    Public Sub ChangePalletPackTypeRefusesAPalletItCannotChange(ByVal szPallet As String, ByVal szMessage As String)
        Dim frm As ChangePalletPackType = pvteOpen(Of ChangePalletPackType)("cmdChangePalletPackType")
        Using objDialogs As New cDialogs()
            pvteEnter(frm, "txtPallet", szPallet)
            Assert.Equal(szMessage, objDialogs.Text)
            ' After a refusal the list, the current pack type and the save button are all left
            ' empty or off.
            Assert.Equal(0, TestSetup.Control(Of ListBox)(frm, "lst").Items.Count)
            Assert.Equal("", pvteText(frm, "lblCurrentPackType"))
            Assert.False(TestSetup.Control(Of Button)(frm, "btnSavePallet").Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub ApplyHJHoldListsHeldPalletsAndAsksOnAWarning()
        Dim frm As ApplyHJHold = pvteOpen(Of ApplyHJHold)("btnApplyHJHold")
        ' The answers go to the three questions in the order they come: Yes to apply 00071002
        ' again, OK to the already-scanned message, and No to applying 00071001 again after Clear.
        Using objDialogs As New cDialogs("Yes", "OK", "No")
            Dim lst As ListBox = TestSetup.Control(Of ListBox)(frm, "lst")
            pvteEnter(frm, "txtPalletNumber", "00071001")
            ' 00071001 has no hold yet, so it is added without a question.
            Assert.Equal("", objDialogs.Text)
            pvteEnter(frm, "txtPalletNumber", "00071002")
            Assert.Equal("Pallet 00071002 is already on an HJ hold (manager, 14/04/2025 10:00). Apply it again?", objDialogs.Text)
            pvteEnter(frm, "txtPalletNumber", "00071001")
            ' Only the end of the message is fixed, so EndsWith is used.
            Assert.EndsWith("This pallet has already been scanned.", objDialogs.Text)
            ' The list shows each pallet without its leading zeros, as 00071001 becomes 71001, and
            ' the rescan added nothing.
            Assert.Equal({"71001", "71002"}, lst.Items.Cast(Of String)().ToArray())
            Assert.Equal("2", pvteText(frm, "lblCurrentPalletCount"))

            ' Applied again (Yes), so the pallet now asks again, and No leaves it out.
            TestSetup.Control(Of Button)(frm, "btnClear").PerformClick()
            Assert.Equal(0, lst.Items.Count)
            pvteEnter(frm, "txtPalletNumber", "00071001")
            ' The message ends with the time of the hold applied earlier in this test, so only its
            ' start is compared; Messages.Last is the question that the No answers.
            Assert.StartsWith("Pallet 00071001 is already on an HJ hold (manager, ", objDialogs.Messages.Last())
            Assert.Equal(0, lst.Items.Count)
        End Using
    End Sub

    <Fact>
    Public Sub ApplyHJHoldRefusesAnUnknownPallet()
        Dim frm As ApplyHJHold = pvteOpen(Of ApplyHJHold)("btnApplyHJHold")
        Using objDialogs As New cDialogs()
            pvteEnter(frm, "txtPalletNumber", "00099999")
            ' The server's message is compared whole, with the text before it.
            Assert.Equal("DealWithScan :Pallet 00099999 was not found.", objDialogs.Text)
            Assert.Equal(0, TestSetup.Control(Of ListBox)(frm, "lst").Items.Count)
        End Using
    End Sub

    <Fact>
    Public Sub XSenseRFIDAttachesATagAndAsksBeforeMovingOne()
        ' The menu button named Button1 opens this form.
        Dim frm As XSenseRFID = pvteOpen(Of XSenseRFID)("Button1")
        Using objDialogs As New cDialogs("Yes")
            Dim btnSend As Button = TestSetup.Control(Of Button)(frm, "btnSend")
            pvteEnter(frm, "txtXSenseTag", "XS71000005")
            ' Send stays off with only a tag, and turns on once a pallet is entered as well.
            Assert.False(btnSend.Enabled)
            pvteEnter(frm, "txtPalletNumber", "00071005")
            Assert.True(btnSend.Enabled)
            btnSend.PerformClick()
            Assert.Equal("", objDialogs.Text)
            ' A send with no question empties both boxes and turns Send off again.
            Assert.Equal("", pvteText(frm, "txtXSenseTag") & pvteText(frm, "txtPalletNumber"))
            Assert.False(btnSend.Enabled)

            pvteEnter(frm, "txtXSenseTag", "XS71000002")
            pvteEnter(frm, "txtPalletNumber", "00071005")
            btnSend.PerformClick()
            ' The tag is already on another pallet and this pallet has its own tag, so both are
            ' named before the question that the queued Yes answers.
            Assert.Equal("Tag XS71000002 is attached to pallet 00071002." & vbCrLf & "Pallet 00071005 has tag XS71000005." & vbCrLf & _
                         "Attach tag XS71000002 to pallet 00071005?", objDialogs.Text)
            Assert.Equal("", pvteText(frm, "txtXSenseTag"))
        End Using
    End Sub

    ' A scan of the wrong length is refused on the device; an unknown pallet by the server.
    <Theory>
    <InlineData("XS7100", "Please scan either a valid Pallet or XSense Tag.")>
    <InlineData("00099999", "Pallet 00099999 was not found.")>
    Public Sub XSenseRFIDRefusesWhatItCannotAttach(ByVal szPallet As String, ByVal szMessage As String)
        Dim frm As XSenseRFID = pvteOpen(Of XSenseRFID)("Button1")
        Using objDialogs As New cDialogs()
            pvteEnter(frm, "txtXSenseTag", "XS71000009")
            pvteEnter(frm, "txtPalletNumber", szPallet)
            Dim btnSend As Button = TestSetup.Control(Of Button)(frm, "btnSend")
            ' Clicked only when the pallet step left Send on, so a scan refused on entry is not
            ' followed by a send.
            If btnSend.Enabled Then btnSend.PerformClick()
            Assert.Equal(szMessage, objDialogs.Text)
            ' The tag is kept after either refusal, so only the pallet needs entering again.
            Assert.Equal("XS71000009", pvteText(frm, "txtXSenseTag"))
        End Using
    End Sub

End Class

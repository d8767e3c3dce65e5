Imports System.Data
Imports System.IO
Imports System.Windows.Forms
Imports IxnoLor
Imports Xunit

''' <summary>
''' Condition Check (General > Condition Check) against the stand-in server: a source pallet, its
''' defects, the QC PIN, a donor pallet where the server asks for one, and the check sent.
''' </summary>
Public Class ConditionCheckTests
    Implements IClassFixture(Of cServerFixture)

    ''' <summary>
    ''' xUnit builds one cServerFixture for the whole class and hands it to each test. Server data
    ''' such as CCKResults and the record of when a grower line was last checked therefore builds up
    ''' from test to test. Tests compare against a count taken at their start, not against fixed
    ''' totals.
    ''' </summary>
    Private ReadOnly mobjServer As cServerFixture

    Public Sub New(ByVal objServer As cServerFixture)
        mobjServer = objServer
    End Sub

    <Fact>
    Public Sub PassWithAPunctureTakesADonorAndSendsTheCheck()
        ' Each test logs on again and gets a fresh form, so tab and field state start over while
        ' the server's state does not.
        Dim frm As ConditionChecking = OpenConditionCheck()
        ' cDialogs records every message box raised inside its scope. The expected strings show
        ' that Text joins them with " | ".
        Using objDialogs As New cDialogs()
            ScanSource(frm, "00033001")
            Assert.Equal("33 1 HW CO 2025-W16 TE", TestSetup.Control(Of Label)(frm, "lblSourcePalletInfo").Text)
            TestSetup.Control(Of Button)(frm, "btnSourceNext").PerformClick()
            ' A scan on the Defects tab is ignored.
            TestSetup.Invoke(frm, "ProcessScan", "00033002")
            ' Index 1 is the Defects tab. It still being selected shows the scan was not taken as
            ' a new source pallet.
            Assert.Equal(1, TestSetup.Control(Of TabControl)(frm, "TabControl1").SelectedIndex)
            AddDefect(frm, "Puncture", "2")
            TestSetup.Control(Of Button)(frm, "btnDefectNext").PerformClick()
            ' The answers must be queued before the click, because the QC PIN prompt is modal and
            ' opens inside the click.
            AnswerPins(objDialogs, "4321")
            TestSetup.Control(Of Button)(frm, "btnPass").PerformClick()
            ' Index 3 is the donor tab. The form goes there only because the server asks for a
            ' donor for this pallet with a puncture.
            Assert.Equal(3, TestSetup.Control(Of TabControl)(frm, "TabControl1").SelectedIndex)

            TestSetup.Control(Of TextBox)(frm, "txtDonorPallet").Text = "00033003"
            ' The private KeyDown handler is called by name with Enter, as a scanner's terminating
            ' key would do; the sender is not used.
            TestSetup.Invoke(frm, "txtDonorPallet_KeyDown", Nothing, New KeyEventArgs(Keys.Enter))
            TestSetup.Control(Of Button)(frm, "btnConfirm").PerformClick()

            ' Sample 10 comes from the first entry of cmbPackRunQty, which is left at its default
            ' here.
            Assert.Equal("Condition check saved: pallet 00033001 passed, sample 10, 1 defect(s), donor 00033003.", objDialogs.Text)
            Assert.Equal("New", TestSetup.Control(Of Button)(frm, "btnConfirm").Text)
            ' The fields follow ResultText's order. The leading reference is empty because
            ' UseCckReferenceNo is not set, and the defect is kept as code=quantity.
            Assert.Equal(",4321,00033001,G1101,PR501,MA11,00033003,G1101,PR499,MA11,P,10,PU=2", ResultText(LastResult()))
        End Using
    End Sub

    <Fact>
    Public Sub PassWithoutDefectsThenPassWithADefectNeedingNoDonorSendsBoth()
        Dim frm As ConditionChecking = OpenConditionCheck()
        Using objDialogs As New cDialogs()
            ScanSource(frm, "00033002")
            TestSetup.Control(Of Button)(frm, "btnSourceNext").PerformClick()
            TestSetup.Control(Of Button)(frm, "btnDefectNext").PerformClick()
            AnswerPins(objDialogs, "9876")
            TestSetup.Control(Of Button)(frm, "btnPass").PerformClick()
            ' With no donor the four donor fields are DBNull, and ResultText turns each into an
            ' empty string, giving the run of commas.
            Assert.Equal(",9876,00033002,G1201,PR601,MA21,,,,,P,10,", ResultText(LastResult()))

            ' The same grower line again: it was checked a moment ago, and the user goes on.
            TestSetup.Control(Of Button)(frm, "btnSourceNext").PerformClick()
            AddDefect(frm, "Soft bruise", "3")
            TestSetup.Control(Of Button)(frm, "btnDefectNext").PerformClick()
            AnswerPins(objDialogs, "9876")
            TestSetup.Control(Of Button)(frm, "btnPass").PerformClick()

            Assert.Equal(",9876,00033002,G1201,PR601,MA21,,,,,P,10,SB=3", ResultText(LastResult()))
            ' Three messages are expected: the first save, the recent-check question for the same
            ' grower line, and the second save.
            Assert.Equal(3, objDialogs.Messages.Count)
            Assert.StartsWith("This Grower Line was Condition Checked less than 3 days ago, continue?", objDialogs.Messages(1))
            Assert.Equal("Condition check saved: pallet 00033002 passed, sample 10, 1 defect(s).", objDialogs.Messages(2))
            ' After a pass that needs no donor, the form goes back to the source tab, ready for
            ' the next pallet.
            Assert.Equal(0, TestSetup.Control(Of TabControl)(frm, "TabControl1").SelectedIndex)
        End Using
    End Sub

    ''' <summary>
    ''' "1111|4321" gives one wrong PIN and then a valid one, so the error appears once before the
    ''' save. "" splits into a single empty answer, which AnswerPins turns into Cancel, so nothing
    ''' is shown and nothing is kept.
    ''' </summary>
    <Theory>
    <InlineData("1111|4321", "The PIN Number entered is invalid!" & vbCrLf & "Please enter a valid PIN Number. | Condition check saved: pallet 00033001 failed, sample 20, 1 defect(s).")>
    <InlineData("", "")>
    Public Sub FailAsksForAQCPinUntilOneIsValidOrTheUserCancels(ByVal szPins As String, ByVal szMessages As String)
        Dim frm As ConditionChecking = OpenConditionCheck()
        ' The count is taken first because other tests in the class may already have added rows.
        Dim nResults As Integer = ResultCount()
        Using objDialogs As New cDialogs()
            ScanSource(frm, "00033001")
            ' Index 1 selects a sample of 20, as the expected save message shows.
            TestSetup.Control(Of ComboBox)(frm, "cmbPackRunQty").SelectedIndex = 1
            TestSetup.Control(Of Button)(frm, "btnSourceNext").PerformClick()
            AddDefect(frm, "Scarring", "4")
            TestSetup.Control(Of Button)(frm, "btnDefectNext").PerformClick()
            AnswerPins(objDialogs, szPins.Split("|"c))
            TestSetup.Control(Of Button)(frm, "btnFail").PerformClick()

            ' (Other tests may have checked this grower line a moment ago.)
            Assert.Equal(szMessages, String.Join(" | ", objDialogs.Messages.Where(Function(m) Not m.StartsWith("This Grower Line"))))
            ' A row is expected only when a save message is expected, that is, not when the user
            ' cancels.
            Assert.Equal(nResults + If(szMessages.Length > 0, 1, 0), ResultCount())
        End Using
    End Sub

    ''' <summary>
    ''' "0" has no quantity. "8" plus the 3 already added makes 11, which is over the sample of 10.
    ''' "1" re-adds the same defect, and that message's wording is copied exactly from the form.
    ''' </summary>
    <Theory>
    <InlineData("0", "Defect must have a quantity.")>
    <InlineData("8", "This Defect Quantity will exceed the Sample Quantity.")>
    <InlineData("1", "Soft bruise has alreadly been added to the list of current Defects.")>
    Public Sub ADefectNeedsAQuantityWithinTheSampleAndIsAddedOnce(ByVal szQty As String, ByVal szMessage As String)
        Dim frm As ConditionChecking = OpenConditionCheck()
        Using objDialogs As New cDialogs()
            ScanSource(frm, "00033002")
            TestSetup.Control(Of Button)(frm, "btnSourceNext").PerformClick()
            AddDefect(frm, "Soft bruise", "3")
            AddDefect(frm, If(szQty = "1", "Soft bruise", "Scarring"), szQty)

            Assert.Equal(szMessage, objDialogs.Text)
            ' Each refusal leaves only the first defect in the grid.
            Assert.Equal(1, CType(TestSetup.Control(Of DataGrid)(frm, "datDefects").DataSource, DataTable).Rows.Count)
        End Using
    End Sub

    <Theory>
    <InlineData("123", "Pallet Number must be either 20 or 8 characters in length.")>
    <InlineData("0003100A", "Pallet Number must be numeric.")>
    <InlineData("00039999", "Pallet 00039999 not found.")>
    Public Sub ASourcePalletMustBeEightDigitsKnownToTheServer(ByVal szPallet As String, ByVal szMessage As String)
        Dim frm As ConditionChecking = OpenConditionCheck()
        Using objDialogs As New cDialogs()
            ScanSource(frm, szPallet)

            Assert.Equal(szMessage, objDialogs.Text)
            ' Next stays disabled after any refused source scan, so the defects tab cannot be
            ' reached.
            Assert.False(TestSetup.Control(Of Button)(frm, "btnSourceNext").Enabled)
        End Using
    End Sub

    <Theory>
    <InlineData("00033001", "Donor Pallet cannot be the same as the Source Pallet.")>
    <InlineData("00033004", "The Donor pallet Class, Variety, Size and Grow Method are NOT the same as the Source pallet ones!")>
    Public Sub ADonorMustDifferFromTheSourceAndMatchItsFruit(ByVal szDonor As String, ByVal szMessage As String)
        Dim frm As ConditionChecking = OpenConditionCheck()
        ' No row may be added, since the confirm is refused before anything is sent.
        Dim nResults As Integer = ResultCount()
        Using objDialogs As New cDialogs()
            ScanSource(frm, "00033001")
            TestSetup.Control(Of Button)(frm, "btnSourceNext").PerformClick()
            AddDefect(frm, "Stem end rot", "1")
            TestSetup.Control(Of Button)(frm, "btnDefectNext").PerformClick()
            AnswerPins(objDialogs, "4321")
            TestSetup.Control(Of Button)(frm, "btnPass").PerformClick()
            TestSetup.Control(Of TextBox)(frm, "txtDonorPallet").Text = szDonor
            TestSetup.Invoke(frm, "txtDonorPallet_KeyDown", Nothing, New KeyEventArgs(Keys.Enter))
            TestSetup.Control(Of Button)(frm, "btnConfirm").PerformClick()

            Assert.Equal(szMessage, objDialogs.Text)
            Assert.Equal(nResults, ResultCount())
        End Using
    End Sub

    <Fact>
    Public Sub CancellingTheReferenceNumberClosesTheFormAndItOpensAgain()
        ' The form from a normal open is closed so that the later OpenForm checks see only a form
        ' this test opens.
        OpenConditionCheck().Close()
        Dim frmMenu As MainMenu = TestSetup.OpenForm(Of MainMenu)()
        ' With this setting the menu asks for a reference number before the form opens.
        BeginEnd.gobjSetting.UseCckReferenceNo = True
        Using objDialogs As New cDialogs()
            ' "12" is too short, "12 34" contains a space, and "" cancels, which leaves the form
            ' unopened.
            AnswerReferences(objDialogs, "12", "12 34", "")
            TestSetup.Control(Of Button)(frmMenu, "btnConditionChecking").PerformClick()
            ' DoEvents lets pending window messages run so that the form's open and close settle
            ' before the check.
            Application.DoEvents()
            Assert.Null(TestSetup.OpenForm(Of ConditionChecking)())
            Assert.Equal("The Reference No. has to be between 4 and 6 digits | The Reference No. contains a space, please re-enter the correct Reference No.", objDialogs.Text)

            AnswerReferences(objDialogs, "R1234")
            TestSetup.Control(Of Button)(frmMenu, "btnConditionChecking").PerformClick()
            Application.DoEvents()
            Dim frm As ConditionChecking = TestSetup.OpenForm(Of ConditionChecking)()
            Assert.Equal("R1234", TestSetup.Control(Of Label)(frm, "lblRefNo01").Text)
            ' Only the two messages from the first round are counted; a valid reference adds none.
            Assert.Equal(2, objDialogs.Messages.Count)
        End Using
    End Sub

    ' Opens Condition Check from a new device logged on as manager, on database KIWI1.
    ' (The first logon of a device tells that it moved to the database's site.)
    Private Function OpenConditionCheck() As ConditionChecking
        ' Dialogs raised by the logon are caught here, so each test's own cDialogs starts empty.
        Using objDialogs As New cDialogs()
            Dim frmMenu As MainMenu = TestSetup.LogOnOnline(mobjServer.Url, "manager", "kiwi123", 0)
            TestSetup.Control(Of Button)(frmMenu, "btnConditionChecking").PerformClick()
            Application.DoEvents()
        End Using
        ' OpenForm returns the open form of that type, or Nothing when none is open, as the
        ' reference-number test asserts.
        Return TestSetup.OpenForm(Of ConditionChecking)()
    End Function

    Private Shared Sub ScanSource(ByVal frm As ConditionChecking, ByVal szPallet As String)
        TestSetup.Control(Of TextBox)(frm, "txtSourcePallet").Text = szPallet
        TestSetup.Invoke(frm, "txtSourcePallet_KeyDown", Nothing, New KeyEventArgs(Keys.Enter))
    End Sub

    Private Shared Sub AddDefect(ByVal frm As ConditionChecking, ByVal szDefect As String, ByVal szQty As String)
        Dim cmb As ComboBox = TestSetup.Control(Of ComboBox)(frm, "cmbDefects")
        ' FindStringExact returns -1 for an unknown name, which leaves no defect selected.
        cmb.SelectedIndex = cmb.FindStringExact(szDefect)
        TestSetup.Control(Of TextBox)(frm, "txtDefectQuantity").Text = szQty
        TestSetup.Control(Of Button)(frm, "btnAddDefect").PerformClick()
    End Sub

    ' Types the given reference numbers, one prompt after the other ("" cancels).
    Private Shared Sub AnswerReferences(ByVal objDialogs As cDialogs, ParamArray szReferences() As String)
        ' The reference prompt is the same NewInputBox as the PIN prompt, so the PIN answering is
        ' reused.
        AnswerPins(objDialogs, szReferences)
    End Sub

    ' Types the given PINs, one prompt after the other, into the QC PIN prompts.
    Private Shared Sub AnswerPins(ByVal objDialogs As cDialogs, ParamArray szPins() As String)
        ' This ends the recursion. Once the answers run out no handler is queued, so a further
        ' prompt is not answered by this helper.
        If szPins.Length = 0 Then Return
        objDialogs.OnForm(Of NewInputBox)(
            Sub(frm)
                TestSetup.Control(Of TextBox)(frm, "txtInput").Text = szPins(0)
                ' The next answer is queued before OK or Cancel is clicked, because the click can
                ' raise the next prompt, after an invalid PIN for example, while this handler is
                ' still running.
                AnswerPins(objDialogs, szPins.Skip(1).ToArray())
                ' An empty answer clicks Cancel instead of OK; that is how "" stands for
                ' cancelling.
                TestSetup.Control(Of Button)(frm, If(szPins(0).Length > 0, "btnOk", "btnCancel")).PerformClick()
            End Sub)
    End Sub

    ' The condition checks the server kept (none before the server's first change).
    Private Function Results() As DataTable
        Dim dst As New DataSet()
        Dim szFile As String = Path.Combine(mobjServer.WorkFolder, "KiwiPpcRfServerData.xml")
        ' The server writes this file only once it first changes its data. Until then an empty
        ' table gives a count of 0.
        If Not File.Exists(szFile) Then Return New DataTable()
        ' ReadSchema keeps the column types stored in the file.
        dst.ReadXml(szFile, XmlReadMode.ReadSchema)
        Return dst.Tables("CCKResults")
    End Function

    Private Function ResultCount() As Integer
        Return Results().Rows.Count
    End Function

    Private Function LastResult() As DataRow
        Dim tbl As DataTable = Results()
        ' This relies on the newest check being written as the last row.
        Return tbl.Rows(tbl.Rows.Count - 1)
    End Function

    ' A kept check as the fields of szCCKDetails.
    Private Shared Function ResultText(ByVal odtr As DataRow) As String
        ' String.Join over Objects calls ToString on each value, so DBNull fields come out as
        ' empty strings between the commas.
        Return String.Join(",", {odtr("ReferenceNo"), odtr("QCPin"), odtr("SourcePallet"), odtr("SourceGrower"), odtr("SourcePackrun"),
            odtr("SourceMatArea"), odtr("DonorPallet"), odtr("DonorGrower"), odtr("DonorPackrun"), odtr("DonorMatArea"),
            odtr("PassFail"), odtr("SampleQty"), odtr("Defects")})
    End Function

End Class

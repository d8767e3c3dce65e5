' Builds the text lines of a docket export and drives keyboard entry on the docket form's tabs.
' The export helpers write a header, bin and footer line. Each line starts with a tag (HDR, ITM or
' ZZZ), separates fields with Chr(166) and ends with Chr(10), except the footer, which has no line
' end. pvteGetDockets loads cGarnevikBinReceipt objects from tblGarnevikBinReceipts, and
' pvteCreateHeader reads those objects. The field handlers share the form-wide flag
' mbClearTextBox. A KeyDown handler sets it on an unexpected key, and the next TextChanged that
' sees it shows a message, clears the flag and empties its box. The Down arrow stores the box in
' mobjSender and calls pvteLoadListbox, and Enter moves focus to the next field.
Partial Public Class GarnevikBinReceipts
    Inherits System.Windows.Forms.Form

#Region " Database Access "

    ''' <summary>
    ''' Appends one ITM line per bin row stored for the docket and returns True after the last row.
    ''' nRecordCount is only incremented, never reset, so the caller must set its starting value; a
    ''' caller can also total bins across several dockets this way. A SqlCeException fills
    ''' szErrorMessage and the function ends without a Return, so it yields False. Other exception
    ''' types propagate, though Finally still runs.
    ''' </summary>
    Private Function pvteCreateBin(ByVal lDocketID As Long, _
                                    ByRef strBuilder As System.Text.StringBuilder, _
                                    ByRef nRecordCount As Integer, _
                                    ByRef szErrorMessage As String) As Boolean

        ' The command and reader are declared outside the Try so the Finally block can reach them
        ' on every exit path.
        Dim objCmd As SqlServerCe.SqlCeCommand = Nothing
        Dim objRead As SqlServerCe.SqlCeDataReader = Nothing
        Try
            Dim szReadSQL As String = ""
            Dim szString As String = ""
            Dim dtPickDate As String = ""
            Dim objE As Exception
            szReadSQL = "SELECT fldBinNumber, fldBinType, fldBinPickDate from tblGarnevikBinReceiptsBin " & _
                        "WHERE fldDocketID = @DocketID"

            objCmd = gcnn.CreateCommand
            objCmd.CommandText = szReadSQL
            objCmd.CommandType = CommandType.Text
            ' The docket ID is bound as a parameter rather than concatenated into the SQL text.
            objCmd.Parameters.Add(New SqlServerCe.SqlCeParameter("@DocketID", lDocketID))
            objRead = objCmd.ExecuteReader
            While objRead.Read
                Try
                    ' CDate throws on DBNull or an unparsable value, and the inner Catch turns
                    ' that into an empty date field so one bad row does not abort the export. A
                    ' valid date becomes 8 digits, year then month then day.
                    dtPickDate = CDate(objRead("fldBinPickDate")).ToString("yyyyMMdd")
                Catch objE
                    'Catch Invalid Format or NULL Date
                    dtPickDate = ""
                End Try

                ' With bin number 1234, type A and no pick date, this builds "ITM", 1234, A and an
                ' empty field joined by Chr(166), then a Chr(10).
                szString = "ITM" & Chr(166) & objRead("fldBinNumber") & _
                            Chr(166) & objRead("fldBinType") & _
                            Chr(166) & dtPickDate & _
                            Chr(10)
                strBuilder.Append(szString)
                nRecordCount += 1
            End While
            Return True
        Catch ex As SqlServerCe.SqlCeException
            ' No Return follows, so the function's default value False reaches the caller.
            szErrorMessage = "pvteCreateBin :" & ex.Message

        Finally

            'Explitely Clean any Database Resources
            If Not objCmd Is Nothing Then
                objCmd.Dispose()
                objCmd = Nothing
            End If

            ' The reader is closed and disposed only while it is still open, and the local
            ' reference is dropped in every case.
            If Not objRead Is Nothing Then
                If Not objRead.IsClosed Then
                    objRead.Close()
                    objRead.Dispose()
                End If
                objRead = Nothing
            End If

        End Try

    End Function

    ''' <summary>
    ''' Appends the footer: ZZZ, the bin count passed in, and the quantity returned by
    ''' GetDocketNumberBinCount. If that lookup fails, the error goes to the application handler,
    ''' nBinQuan stays 0 and the footer is still written. For example, 12 bins with a failed lookup
    ''' give ZZZ, 12 and 0. The function then returns True. Only a SqlCeException makes it return
    ''' False.
    ''' </summary>
    Private Function pvteCreateFooter(ByRef obj As cGarnevikBinReceipt, ByRef strBuilder As System.Text.StringBuilder, _
                                        ByVal nBinCount As Integer, ByRef szErrorMessage As String) As Boolean
        Dim nBinQuan As Integer = 0
        Try
            If Not GetDocketNumberBinCount(CStr(obj.DocketID), nBinQuan, szErrorMessage) Then
                cErrorHandler.ApplicationErrorHandler("GarnevikBinReceipts", "pvteCreateFooter", szErrorMessage, True)
            End If
            ' Unlike the header and bin lines, no Chr(10) is appended, so nothing after this text
            ' starts on a new line.
            strBuilder.Append("ZZZ" & Chr(166) & nBinCount.ToString & Chr(166) & nBinQuan.ToString)
            Return True
        Catch ex As SqlServerCe.SqlCeException
            szErrorMessage = "pvteCreateFooter :" & ex.Message

        Finally

        End Try

    End Function

    ''' <summary>
    ''' Reads every row of tblGarnevikBinReceipts, with no filter, into a new cGarnevikBinReceipt
    ''' and adds it to colDockets. Existing items in the collection are kept. CStr, CLng or CBool on
    ''' a DBNull column throws InvalidCastException, which the SqlCeException handler does not
    ''' catch, so it propagates after Finally cleans up.
    ''' </summary>
    Private Function pvteGetDockets(ByRef colDockets As Collection, _
                                    ByRef szErrorMessage As String) As Boolean

        Dim objCmd As SqlServerCe.SqlCeCommand = Nothing
        Dim objRead As SqlServerCe.SqlCeDataReader = Nothing
        Try
            Dim objGarnevikBRDocket As cGarnevikBinReceipt
            Dim szReadSQL As String = ""

            szReadSQL = "SELECT * from tblGarnevikBinReceipts"

            objCmd = gcnn.CreateCommand
            objCmd.CommandText = szReadSQL
            objCmd.CommandType = CommandType.Text
            objRead = objCmd.ExecuteReader
            While objRead.Read
                objGarnevikBRDocket = New cGarnevikBinReceipt
                With objGarnevikBRDocket
                    .DocketID = objRead("fldGarnevikBinReceiptsID")
                    .DocketNumber = CStr(objRead("fldDocketNumber"))
                    .Yard = CStr(objRead("fldYard"))
                    .ExpectedQuantity = CLng(objRead("fldExpectedQuantity"))
                    .PickDate = ConvertDate(CStr(objRead("fldPickDate")))
                    .ReceivedDate = ConvertDate(CStr(objRead("fldRecievedDate")))
                    ' ReceiptTime is derived from ReceivedDate's time part as a long time string.
                    ' pvteCreateHeader later parses it back with CDate.
                    .ReceiptTime = CDate(.ReceivedDate).ToLongTimeString
                    .TargetLocation = CStr(objRead("fldTargetLocation"))
                    .TruckingCompany = CStr(objRead("fldTruckingCompany"))
                    .PickingContractor = CStr(objRead("fldPickingContractor"))
                    .LastLoad = CBool(objRead("fldLastLoad"))
                    .TruckNo = CStr(objRead("fldTruckNumber"))
                End With
                colDockets.Add(objGarnevikBRDocket)
                ' This drops only the local reference; the collection still holds the object.
                objGarnevikBRDocket = Nothing
            End While
            Return True
        Catch ex As SqlServerCe.SqlCeException
            szErrorMessage = "pvteGetDockets :" & ex.Message

        Finally

            'Explitely Clean any Database Resources
            If Not objCmd Is Nothing Then
                objCmd.Dispose()
                objCmd = Nothing
            End If

            If Not objRead Is Nothing Then
                If Not objRead.IsClosed Then
                    objRead.Close()
                    objRead.Dispose()
                End If
                objRead = Nothing
            End If

        End Try

    End Function

    ''' <summary>
    ''' Writes the HDR line in a fixed field order: yard, docket number, expected quantity, pick
    ''' date, received date, receipt time, target location, trucking company, picking contractor,
    ''' last-load flag and truck number. Any exception, such as a CDate failure or a Nothing string,
    ''' is caught, fills szErrorMessage and makes the function return False. Text already appended
    ''' to strBuilder before the failure stays there.
    ''' </summary>
    Private Function pvteCreateHeader(ByRef obj As cGarnevikBinReceipt, ByRef strBuilder As System.Text.StringBuilder, _
                                      ByRef szErrorMessage As String) As Boolean
        Try
            strBuilder.Append("HDR" & Chr(166))
            strBuilder.Append(obj.Yard & Chr(166))
            ' Left-pads the docket number with zeros to 8 characters: "1234" becomes "00001234".
            ' Longer values are not truncated.
            strBuilder.Append(obj.DocketNumber.PadLeft(8, "0") & Chr(166))
            strBuilder.Append(obj.ExpectedQuantity.ToString & Chr(166))
            ' When bin pick dates are in use, the header's pick-date field stays empty but keeps
            ' its separator; each ITM line from pvteCreateBin carries its own bin pick date.
            If mobjGarnevikBinReceiptSettings.UseBinPickDate Then
                strBuilder.Append("" & Chr(166))
            Else
                strBuilder.Append(CDate(obj.PickDate).ToString("yyyyMMdd") & Chr(166))
            End If

            strBuilder.Append(CDate(obj.ReceivedDate).ToString("yyyyMMdd") & Chr(166))
            ' Only the time part of the parsed string is used, formatted as 24-hour HHmmss.
            strBuilder.Append(CDate(obj.ReceiptTime).ToString("HHmmss") & Chr(166))
            strBuilder.Append(obj.TargetLocation & Chr(166))
            ' Right-pads with spaces to fixed widths (4 for the trucking company, 6 for the
            ' contractor): "AB" becomes "AB" plus two spaces. Longer values are written whole.
            strBuilder.Append(obj.TruckingCompany.PadRight(4, " ") & Chr(166))
            strBuilder.Append(obj.PickingContractor.PadRight(6, " ") & Chr(166))
            ' The last-load flag is written as 1 or 0.
            strBuilder.Append(IIf(obj.LastLoad, 1, 0) & Chr(166))
            ' The truck number is trimmed and is the last field, so no separator follows it before
            ' the line end.
            strBuilder.Append(obj.TruckNo.Trim)
            strBuilder.Append(Chr(10))
            Return True
        Catch ex As Exception
            szErrorMessage = "pvteCreateHeader:" & ex.Message

        Finally
        End Try

    End Function

#End Region

    ''' <summary>
    ''' Each tab page's Paint handler records that page's zero-based index (0 to 3) in
    ''' mlTruckDocketTabPage whenever the page repaints.
    ''' </summary>
    Private Sub TabPage1_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles TabPage1.Paint
        mlTruckDocketTabPage = 0
    End Sub

    Private Sub TabPage2_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles TabPage2.Paint
        mlTruckDocketTabPage = 1
    End Sub

    Private Sub TabPage3_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles TabPage3.Paint
        mlTruckDocketTabPage = 2
    End Sub

    Private Sub TabPage4_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles TabPage4.Paint
        mlTruckDocketTabPage = 3
    End Sub

    Private Sub btnNewTruck_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNewTruck.Click
        pvteResetTab1()
    End Sub

    ''' <summary>
    ''' Shared by the four docket-number boxes. The box is cleared only when the last key was not
    ''' scanned and a KeyDown handler flagged it. The flag is reset before the text is set to "", so
    ''' the TextChanged raised by that assignment finds it False and does nothing.
    ''' </summary>
    Private Sub txtDocketNumber_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDocketNumber.TextChanged, txtTab2DocketNumber.TextChanged, txtTab3DocketNumber.TextChanged, txtTab4DocketNumber.TextChanged
        If Not mbValidScannedDocketNo Then
            If mbClearTextBox Then
                MsgBox("Docket Number must be numeric.")
                mbClearTextBox = False
                CType(sender, TextBox).Text = ""
                CType(sender, TextBox).Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' KeyValue 134 matches a case with no action, so it neither pads nor flags the box. Digit keys
    ''' 48 to 57 and Enter are accepted. Keypad digits have other key values, so they fall to Case
    ''' Else, like every other key, and set mbClearTextBox. The TextChanged that follows then clears
    ''' the box.
    ''' </summary>
    Private Sub txtTab2DocketNumber_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtTab2DocketNumber.KeyDown
        mbValidScannedDocketNo = False
        Select Case e.KeyValue
            Case 134
            Case 0
                Exit Sub
            Case 48 To 57, Keys.Enter
                If e.KeyCode = Keys.Enter Then
                    Dim szDocketNo As String
                    Dim szPadString As String
                    ' Pads the typed number with zeros to 8 digits: "1234" gives nCount 4 and
                    ' "00001234". At 8 or more characters nCount is 0 or less, the loop does not
                    ' run, and szPadString stays Nothing, which concatenates as an empty string.
                    Dim nCount As Integer = 8 - Len(txtTab2DocketNumber.Text)
                    For i As Integer = 1 To nCount
                        szPadString &= "0"
                    Next
                    szDocketNo = szPadString & txtTab2DocketNumber.Text
                    ' This assignment raises TextChanged, but the Enter path leaves mbClearTextBox
                    ' unset, so the padded value is kept.
                    Me.txtTab2DocketNumber.Text = szDocketNo
                    txtTab2TruckCo.Focus()
                    txtTab2TruckCo.SelectAll()
                End If
            Case Else
                mbClearTextBox = True
        End Select
    End Sub

    ''' <summary>
    ''' Same digit filtering and zero-padding as the tab 2 handler, applied to the tab 3 box, with
    ''' focus then moving to its truck company box.
    ''' </summary>
    Private Sub txtTab3DocketNumber_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtTab3DocketNumber.KeyDown
        mbValidScannedDocketNo = False
        Select Case e.KeyValue
            Case 134
            Case 0
                Exit Sub
            Case 48 To 57, Keys.Enter
                If e.KeyCode = Keys.Enter Then
                    Dim szDocketNo As String
                    Dim szPadString As String
                    Dim nCount As Integer = 8 - Len(txtTab3DocketNumber.Text)
                    For i As Integer = 1 To nCount
                        szPadString &= "0"
                    Next
                    szDocketNo = szPadString & txtTab3DocketNumber.Text
                    Me.txtTab3DocketNumber.Text = szDocketNo
                    txtTab3TruckCo.Focus()
                    txtTab3TruckCo.SelectAll()
                End If
            Case Else
                mbClearTextBox = True
        End Select
    End Sub

    ''' <summary>
    ''' Same digit filtering and zero-padding as the tab 2 handler, applied to the tab 4 box, with
    ''' focus then moving to its truck company box.
    ''' </summary>
    Private Sub txtTab4DocketNumber_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtTab4DocketNumber.KeyDown
        mbValidScannedDocketNo = False
        Select Case e.KeyValue
            Case 134
            Case 0
                Exit Sub
            Case 48 To 57, Keys.Enter
                If e.KeyCode = Keys.Enter Then
                    Dim szDocketNo As String
                    Dim szPadString As String
                    Dim nCount As Integer = 8 - Len(txtTab4DocketNumber.Text)
                    For i As Integer = 1 To nCount
                        szPadString &= "0"
                    Next
                    szDocketNo = szPadString & txtTab4DocketNumber.Text
                    Me.txtTab4DocketNumber.Text = szDocketNo
                    txtTab4TruckCo.Focus()
                    txtTab4TruckCo.SelectAll()
                End If
            Case Else
                mbClearTextBox = True
        End Select
    End Sub

    ''' <summary>
    ''' Only Down and Enter are accepted here; any other key sets mbClearTextBox, so typed text is
    ''' rejected by the TextChanged handler. Each keypress first clears mbValidScannedTruckCo.
    ''' </summary>
    Private Sub txtTruckCo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtTruckCo.KeyDown
        mbValidScannedTruckCo = False
        Select Case e.KeyValue
            Case 134
            Case 0
                Exit Sub
            Case Keys.Down, Keys.Enter
                If e.KeyCode = Keys.Down Then
                    'Enable and Load DropDownListBox
                    mobjSender = sender
                    pvteLoadListbox("TruckCo")
                End If
                If e.KeyCode = Keys.Enter Then
                    ' With the UseTruckNo setting on, Enter leads to the truck-number box (without
                    ' selecting its text); otherwise it skips straight to the picking contractor.
                    If mobjGarnevikBinReceiptSettings.UseTruckNo Then
                        Me.txtTruckNo.Focus()
                    Else
                        Me.txtPickCo.Focus()
                        Me.txtPickCo.SelectAll()
                    End If
                End If
            Case Else
                mbClearTextBox = True
        End Select
    End Sub

    ''' <summary>
    ''' Shared by the four truck company boxes. It uses the same reset-flag-then-clear order as the
    ''' docket handler, so clearing the text does not repeat the message.
    ''' </summary>
    Private Sub txtTruckCo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTruckCo.TextChanged, txtTab2TruckCo.TextChanged, txtTab3TruckCo.TextChanged, txtTab4TruckCo.TextChanged
        If Not mbValidScannedTruckCo Then
            If mbClearTextBox Then
                MsgBox("Please either press the Down Arrow to make your selection or Enter to confirm selection.")
                mbClearTextBox = False
                CType(sender, TextBox).Text = ""
                CType(sender, TextBox).Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' The tab 2 variant always moves to its picking-contractor box on Enter, whatever the
    ''' UseTruckNo setting.
    ''' </summary>
    Private Sub txtTab2TruckCo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtTab2TruckCo.KeyDown
        mbValidScannedTruckCo = False
        Select Case e.KeyValue
            Case 134
            Case 0
                Exit Sub
            Case Keys.Down, Keys.Enter
                If e.KeyCode = Keys.Down Then
                    'Enable and Load DropDownListBox
                    mobjSender = sender
                    pvteLoadListbox("TruckCo")
                End If
                If e.KeyCode = Keys.Enter Then
                    Me.txtTab2PickCo.Focus()
                    Me.txtTab2PickCo.SelectAll()
                End If
            Case Else
                mbClearTextBox = True
        End Select
    End Sub

    ''' <summary>
    ''' Same as the tab 2 truck company handler, for tab 3.
    ''' </summary>
    Private Sub txtTab3TruckCo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtTab3TruckCo.KeyDown
        mbValidScannedTruckCo = False
        Select Case e.KeyValue
            Case 134
            Case 0
                Exit Sub
            Case Keys.Down, Keys.Enter
                If e.KeyCode = Keys.Down Then
                    'Enable and Load DropDownListBox
                    mobjSender = sender
                    pvteLoadListbox("TruckCo")
                End If
                If e.KeyCode = Keys.Enter Then
                    Me.txtTab3PickCo.Focus()
                    Me.txtTab3PickCo.SelectAll()
                End If
            Case Else
                mbClearTextBox = True
        End Select
    End Sub

    ''' <summary>
    ''' Same as the tab 2 truck company handler, for tab 4.
    ''' </summary>
    Private Sub txtTab4TruckCo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtTab4TruckCo.KeyDown
        mbValidScannedTruckCo = False
        Select Case e.KeyValue
            Case 134
            Case 0
                Exit Sub
            Case Keys.Down, Keys.Enter
                If e.KeyCode = Keys.Down Then
                    'Enable and Load DropDownListBox
                    mobjSender = sender
                    pvteLoadListbox("TruckCo")
                End If
                If e.KeyCode = Keys.Enter Then
                    Me.txtTab4PickCo.Focus()
                    Me.txtTab4PickCo.SelectAll()
                End If
            Case Else
                mbClearTextBox = True
        End Select
    End Sub

    ''' <summary>
    ''' When the fruit-temperature setting is on, txtPickCo holds a temperature. Values from 10
    ''' through 28 inclusive pass and move focus to the bin location: 10 and 28 pass, 9 and 29 do
    ''' not. IsNumeric guards CInt, which rounds decimals: "27.6" becomes 28 and passes. A failed
    ''' check returns focus to the box with its text selected.
    ''' </summary>
    Private Sub CheckFruitTemp()
        If IsNumeric(txtPickCo.Text) Then
            If CInt(txtPickCo.Text) >= 10 And CInt(txtPickCo.Text) <= 28 Then
                txtBinLocation.Focus()
                txtBinLocation.SelectAll()
            Else
                MsgBox("Please enter a Temperature value between 10 and 28", MsgBoxStyle.Information, "Fruit Temperature")
                txtPickCo.Focus()
                txtPickCo.SelectAll()
            End If
        Else
            MsgBox("Please enter a Temperature value between 10 and 28", MsgBoxStyle.Information, "Fruit Temperature")
            txtPickCo.Focus()
            txtPickCo.SelectAll()
        End If
    End Sub

    ''' <summary>
    ''' Validated fires after focus has left the box, so a failed temperature check pulls focus back
    ''' to it.
    ''' </summary>
    Private Sub txtPickCo_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPickCo.Validated
        If mobjGarnevikBinReceiptSettings.UseFruitTemp Then
            CheckFruitTemp()
        End If
    End Sub

    ''' <summary>
    ''' With fruit temperature off, the box is list-only, like the other contractor boxes. With it
    ''' on, typed text is kept so a temperature can be entered.
    ''' </summary>
    Private Sub txtPickCo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPickCo.TextChanged
        If Not mobjGarnevikBinReceiptSettings.UseFruitTemp Then
            If mbClearTextBox Then
                MsgBox("Please either press the Down Arrow to make your selection or Enter to confirm selection.")
                mbClearTextBox = False
                Me.txtPickCo.Text = ""
                txtPickCo.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Unlike the truck company handlers, this does not reset any scanned flag. Enter moves to the
    ''' tab's bin location.
    ''' </summary>
    Private Sub txtTab2PickCo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtTab2PickCo.KeyDown
        Select Case e.KeyValue
            Case 134
            Case 0
                Exit Sub
            Case Keys.Down, Keys.Enter
                If e.KeyCode = Keys.Down Then
                    'Enable and Load DropDownListBox
                    mobjSender = sender
                    pvteLoadListbox("PickCo")
                End If
                If e.KeyCode = Keys.Enter Then
                    Me.txtTab2BinLocation.Focus()
                    Me.txtTab2BinLocation.SelectAll()
                End If
            Case Else
                mbClearTextBox = True
        End Select
    End Sub

    ''' <summary>
    ''' There is no scanned-value check here, so any pending mbClearTextBox clears the box. Because
    ''' the flag is shared, one set by another box's KeyDown is consumed by whichever flagged
    ''' TextChanged fires next.
    ''' </summary>
    Private Sub txtTab2PickCo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTab2PickCo.TextChanged
        If mbClearTextBox Then
            MsgBox("Please either press the Down Arrow to make your selection or Enter to confirm selection.")
            mbClearTextBox = False
            Me.txtTab2PickCo.Text = ""
            Me.txtTab2PickCo.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Same as the tab 2 picking-contractor handler, for tab 3.
    ''' </summary>
    Private Sub txtTab3PickCo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtTab3PickCo.KeyDown
        Select Case e.KeyValue
            Case 134
            Case 0
                Exit Sub
            Case Keys.Down, Keys.Enter
                If e.KeyCode = Keys.Down Then
                    'Enable and Load DropDownListBox
                    mobjSender = sender
                    pvteLoadListbox("PickCo")
                End If
                If e.KeyCode = Keys.Enter Then
                    Me.txtTab3BinLocation.Focus()
                    Me.txtTab3BinLocation.SelectAll()
                End If
            Case Else
                mbClearTextBox = True
        End Select
    End Sub

    ''' <summary>
    ''' Same clear-on-flag behaviour as the tab 2 picking-contractor box.
    ''' </summary>
    Private Sub txtTab3PickCo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTab3PickCo.TextChanged
        If mbClearTextBox Then
            MsgBox("Please either press the Down Arrow to make your selection or Enter to confirm selection.")
            mbClearTextBox = False
            Me.txtTab3PickCo.Text = ""
            Me.txtTab3PickCo.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Same as the tab 2 picking-contractor handler, for tab 4.
    ''' </summary>
    Private Sub txtTab4PickCo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtTab4PickCo.KeyDown
        Select Case e.KeyValue
            Case 134
            Case 0
                Exit Sub
            Case Keys.Down, Keys.Enter
                If e.KeyCode = Keys.Down Then
                    'Enable and Load DropDownListBox
                    mobjSender = sender
                    pvteLoadListbox("PickCo")
                End If
                If e.KeyCode = Keys.Enter Then
                    Me.txtTab4BinLocation.Focus()
                    Me.txtTab4BinLocation.SelectAll()
                End If
            Case Else
                mbClearTextBox = True
        End Select
    End Sub

    ''' <summary>
    ''' Same clear-on-flag behaviour as the tab 2 picking-contractor box.
    ''' </summary>
    Private Sub txtTab4PickCo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTab4PickCo.TextChanged
        If mbClearTextBox Then
            MsgBox("Please either press the Down Arrow to make your selection or Enter to confirm selection.")
            mbClearTextBox = False
            Me.txtTab4PickCo.Text = ""
            Me.txtTab4PickCo.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Clears the first tab's bin location when a key handler has flagged an unexpected key,
    ''' resetting the flag first so the clear does not repeat the message.
    ''' </summary>
    Private Sub txtBinLocation_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBinLocation.TextChanged
        If mbClearTextBox Then
            MsgBox("Please either press the Down Arrow to make your selection or Enter to confirm selection.")
            mbClearTextBox = False
            Me.txtBinLocation.Text = ""
            Me.txtBinLocation.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Down loads the "BinLocations" list for this box. Enter moves focus to the day part of the
    ''' tab's picked date.
    ''' </summary>
    Private Sub txtTab2BinLocation_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtTab2BinLocation.KeyDown
        Select Case e.KeyValue
            Case 134
            Case 0
                Exit Sub
            Case Keys.Down, Keys.Enter
                If e.KeyCode = Keys.Down Then
                    'Enable and Load DropDownListBox
                    mobjSender = sender
                    pvteLoadListbox("BinLocations")
                End If
                If e.KeyCode = Keys.Enter Then
                    Me.txtTab2DatePickedDay.Focus()
                    Me.txtTab2DatePickedDay.SelectAll()
                End If
            Case Else
                mbClearTextBox = True
        End Select
    End Sub

    ''' <summary>
    ''' Clears the tab 2 bin location on a pending flag, in the same order as the other boxes.
    ''' </summary>
    Private Sub txtTab2BinLocation_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtTab2BinLocation.TextChanged
        If mbClearTextBox Then
            MsgBox("Please either press the Down Arrow to make your selection or Enter to confirm selection.")
            mbClearTextBox = False
            Me.txtTab2BinLocation.Text = ""
            Me.txtTab2BinLocation.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Same as the tab 2 bin-location handler, for tab 3.
    ''' </summary>
    Private Sub txtTab3BinLocation_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtTab3BinLocation.KeyDown
        Select Case e.KeyValue
            Case 134
            Case 0
                Exit Sub
            Case Keys.Down, Keys.Enter
                If e.KeyCode = Keys.Down Then
                    'Enable and Load DropDownListBox
                    mobjSender = sender
                    pvteLoadListbox("BinLocations")
                End If
                If e.KeyCode = Keys.Enter Then
                    Me.txtTab3DatePickedDay.Focus()
                    Me.txtTab3DatePickedDay.SelectAll()
                End If
            Case Else
                mbClearTextBox = True
        End Select
    End Sub

    ''' <summary>
    ''' Clears the tab 3 bin location on a pending flag, in the same order as the other boxes.
    ''' </summary>
    Private Sub txtTab3BinLocation_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtTab3BinLocation.TextChanged
        If mbClearTextBox Then
            MsgBox("Please either press the Down Arrow to make your selection or Enter to confirm selection.")
            mbClearTextBox = False
            Me.txtTab3BinLocation.Text = ""
            Me.txtTab3BinLocation.Focus()
        End If
    End Sub
End Class

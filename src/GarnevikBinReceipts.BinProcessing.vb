' Handles bin scans on a receipts form that keeps up to four live truck dockets, one per tab page,
' and writes dockets and bins to SQL Server CE tables. A scan goes through pvteProcessBin: it
' checks the bin is not already recorded, validates the docket fields of the current tab, and
' either creates a docket, holds a "NEW" placeholder until the user fills in a free tab, or
' appends the bin to a matching docket. State shared across calls is mcolTruckDockets (keyed by
' docket number or "NEW"), mlTruckDocketTabPage, BinsScanned and mszCurrent9000SeriesYard.
' pvteResetTab1 clears all of it. Every query runs on the shared gcnn connection.
Imports System.Data.SqlServerCe
Imports Symbol.Barcode
Imports IxnoLor.CurrentConfig
Imports IxnoLor.cErrorHandler
Imports IxnoLor.RadSqlHelper
Imports IxnoLor.BeginEnd
Imports System.Data
Imports System.Windows.Forms
Partial Public Class GarnevikBinReceipts
  Inherits System.Windows.Forms.Form
#Region "Decalarations"



#End Region
  ''' <summary>
  ''' Returns True when the scan was handled, including cases where it only prompted the user to fix
  ''' the form or fill in a new tab, so the caller should show szErrorMessage only on False. Control
  ''' jumps by label: a valid new docket goes to NewDocket, which saves the docket and then jumps
  ''' back to Start to record the bin against it.
  ''' </summary>
  Private Function pvteProcessBin(ByVal szBinData As String, ByRef szErrorMessage As String) As Boolean
    Dim objBin As New cGarnevikBinReceipt
    Dim bBinAddflag As Boolean
    Dim bYardExists As Boolean
    Dim bFirstTab As Boolean
    Dim bSecondTab As Boolean
    Dim bThirdTab As Boolean
    Dim bFourthTab As Boolean
    Dim txtTruckDocketNumber As TextBox
    Dim tabDocket As TabPage
    Dim tabAction As TabPage
    Dim tabComplete As TabPage
    Dim szNewTab As String
    Dim objNewDocket As cGarnevikBinReceipt
    Dim objYardDocket As cGarnevikBinReceipt
    Dim objGarnevikBinReceipt As cGarnevikBinReceipt
    Dim objTemp As cGarnevikBinReceipt
    Dim szTempScan As String = ""
    Dim szTempActual As String = ""
    Dim szActionTab As String = ""
    Try

      ' A numeric prefix of 9000 or more replaces the first four characters with a yard the user
      ' types. For example, prefix 9012 with yard "AB12" gives "AB12" plus characters 5 to 10. The
      ' original prefix is kept in szTempScan so pvteSaveBin can store it. A non-numeric prefix
      ' throws here and ends in the Catch.
      If CType(Mid(szBinData, 1, 4), Double) >= 9000 Then
        Cursor.Current = Cursors.Default
        Dim szYard As String = InputBox("Please enter the Yard", "Enter 9000 Series Yard", mszCurrent9000SeriesYard)
        ' Fewer than four characters rejects the scan. The entered yard is remembered as the next
        ' prompt's default.
        If Len(szYard) < 4 Then
          szErrorMessage = "Please enter a 4 character Yard."
          Return False
        End If
        szTempScan = Mid(szBinData, 1, 4)
        szBinData = szYard + Mid(szBinData, 5, 6)
        mszCurrent9000SeriesYard = szYard
        Cursor.Current = Cursors.WaitCursor
      End If
      ' The duplicate check runs on mszScan, not on the yard-adjusted szBinData. A False result
      ' covers both an existing bin and a database error, and the message is already set in either
      ' case.
      If pvteDoesThisBinExist(mszScan, szErrorMessage) = False Then
        Return False
      End If
      txtScanBin.Text = mszScan.ToString
      ' The first scan of a session, with no dockets held, must pass form validation and then
      ' falls through to NewDocket. An invalid form keeps focus on the offending text box that
      ' pvteFormIsValid hands back.
      If BinsScanned = 0 And mcolTruckDockets.Count = 0 Then
        If pvteFormIsValid(txtTruckDocketNumber, szErrorMessage) Then

        Else
          MsgBox(szErrorMessage, MsgBoxStyle.Exclamation, "Invalid Docket Information")
          txtTruckDocketNumber.Focus()
          txtTruckDocketNumber.SelectAll()
          Return True
        End If
      Else
        ' A placeholder with DocketID -1 means an earlier scan asked for new docket details. Once
        ' the form is valid, the placeholder is dropped and this scan creates the real docket.
        For Each objNewDocket In mcolTruckDockets
          If objNewDocket.DocketID = -1 Then
            If pvteFormIsValid(txtTruckDocketNumber, szErrorMessage) Then
              mcolTruckDockets.Remove("NEW")
              GoTo NewDocket
            Else
              MsgBox(szErrorMessage, MsgBoxStyle.Exclamation, "Invalid Docket Information")
              txtTruckDocketNumber.Focus()
              txtTruckDocketNumber.SelectAll()
              Return True
            End If
          End If
        Next
        For Each objYardDocket In mcolTruckDockets
          If objYardDocket.Yard = Mid(szBinData, 1, 4) Then
            bYardExists = True
          End If
        Next
        ' A yard with no live docket needs a new tab. With four dockets already held, the scan is
        ' refused.
        If bYardExists = False Then
          If mcolTruckDockets.Count = 4 Then
            szErrorMessage = "Only 4 live Dockets can exist simultaneously."
            Return False
          Else
            For Each objGarnevikBinReceipt In mcolTruckDockets
              Select Case objGarnevikBinReceipt.TabPageName
                Case "TabPage1"
                  bFirstTab = True
                Case "TabPage2"
                  bSecondTab = True
                Case "TabPage3"
                  bThirdTab = True
                Case "TabPage4"
                  bFourthTab = True
              End Select
            Next
            ' Picks the lowest-numbered free tab, checking in order. Tabs 1 and 3 in use gives
            ' TabPage2. Tabs 1, 2 and 4 in use gives TabPage3.
            If bFirstTab = True Then
              If bSecondTab = True Then
                If bThirdTab = True Then
                  szNewTab = "TabPage4"
                Else
                  szNewTab = "TabPage3"
                End If
              Else
                szNewTab = "TabPage2"
              End If
            Else
              szNewTab = "TabPage1"
            End If
            Beep()
            MsgBox("Please enter new Docket information and Re-Scan the Bin", MsgBoxStyle.Information, "New Docket")
            Select Case szNewTab
              Case "TabPage1"
                TabPage1.Enabled = True
                tabTruckDockets.SelectedIndex = 0
                txtDocketNumber.Focus()
              Case "TabPage2"
                TabPage2.Enabled = True
                tabTruckDockets.SelectedIndex = 1
                txtTab2DocketNumber.Focus()
              Case "TabPage3"
                TabPage3.Enabled = True
                tabTruckDockets.SelectedIndex = 2
                txtTab3DocketNumber.Focus()
              Case "TabPage4"
                TabPage4.Enabled = True
                tabTruckDockets.SelectedIndex = 3
                txtTab4DocketNumber.Focus()
            End Select
            ' Parks a placeholder under the key "NEW" and returns without saving. The user must
            ' fill in the enabled tab and scan the bin again.
            txtScanBin.Text = ""
            objBin.DocketID = -1
            mcolTruckDockets.Add(objBin, "NEW")
            Return True
          End If

        Else
          ' Each docket whose yard matches the scan gets its count raised, and its tab is selected
          ' and relabelled "DocketNumber - count". mlTruckDocketTabPage then points at that tab,
          ' and the Complete check below relies on it.
          For Each objTemp In mcolTruckDockets
            If objTemp.Yard = Mid(mszScan, 1, 4) Or objTemp.Yard = Mid(szBinData, 1, 4) Then
              objTemp.CurrentCount += 1
              tabTruckDockets.SelectedIndex = objTemp.TruckDocketTab
              mlTruckDocketTabPage = objTemp.TruckDocketTab
              szActionTab = objTemp.DocketNumber & " - " & objTemp.CurrentCount
              Select Case objTemp.TruckDocketTab
                Case 0
                  tabAction = TabPage1
                Case 1
                  tabAction = TabPage2
                Case 2
                  tabAction = TabPage3
                Case 3
                  tabAction = TabPage4
              End Select
              tabAction.Text = szActionTab
            End If
          Next
Start:
          ' The bin is saved against each held docket whose number equals the DocketNumber
          ' property. A failed save returns False with the message pvteSaveBin set.
          For Each objGarnevikBinReceipt In mcolTruckDockets
            If objGarnevikBinReceipt.DocketNumber = DocketNumber Then

              If pvteSaveBin(mszScan, objGarnevikBinReceipt.DocketID, szTempScan, szErrorMessage) Then

              Else
                Return False
              End If


              szTempActual = "Bin " & mszScan & " appended to Docket " & _
                              objGarnevikBinReceipt.DocketNumber & " at " & Now & "."
              If mobjGarnevikBinReceiptSettings.EnableLogging Then
                WriteToLog("GarnevikBins", szTempActual, True)
              End If
              objBin.CurrentCount += 1

              ' When the docket's count reaches its expected quantity, the tab at
              ' mlTruckDocketTabPage is relabelled "Complete".
              If objGarnevikBinReceipt.CurrentCount = objGarnevikBinReceipt.ExpectedQuantity Then
                Select Case mlTruckDocketTabPage
                  Case 0
                    tabComplete = TabPage1
                  Case 1
                    tabComplete = TabPage2
                  Case 2
                    tabComplete = TabPage3
                  Case 3
                    tabComplete = TabPage4
                End Select
                tabComplete.Text = "Complete"
              End If
            End If
          Next
          BinsScanned += 1
          Return True
        End If
      End If
NewDocket:
      ' A False from pvteDoesThisDocketExist leads to the append question. Answering No ends the
      ' scan with nothing saved, and Yes passes bBinAddflag to SaveDocket.
      If pvteDoesThisDocketExist(DocketNumber, szErrorMessage) = False Then
        If MsgBox("This Docket alreadly exists, append bins to this Docket?", MsgBoxStyle.YesNo, "Append Bins To Docket") = MsgBoxResult.No Then
          Return True
        Else
          bBinAddflag = True
        End If
      End If
      ' Fills the new docket from the form properties and from the current tab index, so
      ' mlTruckDocketTabPage must already point at the tab being used.
      objBin.DocketNumber = DocketNumber
      objBin.Yard = Mid(szBinData, 1, 4)
      objBin.ExpectedQuantity = ExpectedQuantity
      objBin.PickDate = DatePicked
      objBin.ReceivedDate = DateRecieved
      objBin.TargetLocation = BinLocation
      objBin.TruckingCompany = TruckCo
      objBin.PickingContractor = PickCo
      objBin.LastLoad = LastLoad
      objBin.TruckDocketTab = mlTruckDocketTabPage
      objBin.TruckNo = TruckNo
      Select Case mlTruckDocketTabPage
        Case 0
          objBin.TabPageName = "TabPage1"
        Case 1
          objBin.TabPageName = "TabPage2"
        Case 2
          objBin.TabPageName = "TabPage3"
        Case 3
          objBin.TabPageName = "TabPage4"
      End Select
      If objBin.SaveDocket(szBinData, bBinAddflag, mobjGarnevikBinReceiptSettings.EnableLogging, szErrorMessage) Then

      Else
        Return False
      End If
      ' Adds this docket's expected quantity to the running total in txtScannedExpectedQuantity,
      ' so that box must hold a number. pvteResetTab1 sets it to "0".
      txtScannedExpectedQuantity.Text = objBin.ExpectedQuantity + CType(txtScannedExpectedQuantity.Text, Long)
      Select Case mlTruckDocketTabPage
        Case 0
          tabDocket = TabPage1
        Case 1
          tabDocket = TabPage2
        Case 2
          tabDocket = TabPage3
        Case 3
          tabDocket = TabPage4
      End Select
      tabDocket.Text = DocketNumber + " - 1"
      ' The docket is keyed by its number before the jump to Start, where the DocketNumber match
      ' finds it and records the bin.
      mcolTruckDockets.Add(objBin, objBin.DocketNumber)
      GoTo Start
    Catch ex As Exception
      szErrorMessage += ex.Message
      Return False
    Finally
      GC.Collect()
    End Try
  End Function
  Private Sub pvteResetTab1()
    Try
      ' Walks indexes 0 to 3, setting mlTruckDocketTabPage before clearing DocketNumber,
      ' ExpectedQuantity and LastLoad, then sets the index back to 0 further down.
      For X As Long = 0 To 3
        mlTruckDocketTabPage = X
        Me.DocketNumber = ""
        Me.ExpectedQuantity = 0
        Me.LastLoad = False
      Next
      mszCurrent9000SeriesYard = ""
      TabPage1.Text = ""
      TabPage2.Text = ""
      TabPage3.Text = ""
      TabPage4.Text = ""
      ' TabPage1 stays enabled, and the other three tabs are disabled until a new docket needs
      ' one.
      TabPage2.Enabled = False
      TabPage3.Enabled = False
      TabPage4.Enabled = False
RemoveDockets:
      ' Removes item 1 of the 1-based collection and restarts the loop, so Count is read again
      ' each time. With 3 dockets this runs three times, and it stops when the loop becomes 1 To
      ' 0. Exceptions in this method are silently ignored.
      For intLoop As Integer = 1 To mcolTruckDockets.Count
        mcolTruckDockets.Remove(intLoop)
        GoTo RemoveDockets
      Next
      Me.BinsExpected = 0L
      Me.BinsScanned = 0L
      txtScanBin.Text = ""
      txtExpectedQuantity.Text = ""
      txtScannedExpectedQuantity.Text = "0"
      TruckNo = ""
      mlTruckDocketTabPage = 0
      tabTruckDockets.SelectedIndex = 0
    Catch ex As Exception

    End Try
  End Sub
  ''' <summary>
  ''' Empties the bin-list tab. pvteGetDocketList adds to the combo without clearing it, so this
  ''' should run first.
  ''' </summary>
  Private Sub pvteResetTab2()
    cmbBinListDockets.Items.Clear()
    grdBinList.DataSource = Nothing
    grdBinList.Refresh()
    txtBinListBinCount.Text = ""
  End Sub
  ''' <summary>
  ''' Returns True only when no bin row matches. A matching row returns False with the owning docket
  ''' number in the message. A SqlCeException also returns False, through Exit Function, carrying
  ''' that exception's message. Other exception types are not caught here.
  ''' </summary>
  Private Function pvteDoesThisBinExist(ByVal szBinNumber As String, ByRef szErrorMessage As String) As Boolean
    Dim sqlCmd As SqlCeCommand
    Dim myReader As SqlCeDataReader
    Dim sql As String
    Try
      sql = "SELECT tblGarnevikBinReceipts.fldDocketNumber FROM tblGarnevikBinReceipts INNER JOIN tblGarnevikBinReceiptsBin ON tblGarnevikBinReceipts.fldGarnevikBinReceiptsID =tblGarnevikBinReceiptsBin.fldDocketID WHERE tblGarnevikBinReceiptsBin.fldBinNumber =@BinNumber"
      sqlCmd = gcnn.CreateCommand()
      sqlCmd.CommandText = sql
      sqlCmd.CommandType = CommandType.Text
      sqlCmd.Parameters.Add(New SqlCeParameter("@BinNumber", "" & szBinNumber))
      myReader = sqlCmd.ExecuteReader
      While myReader.Read()
        szErrorMessage = "This bin, " + szBinNumber + " alreadly exists on Docket " & myReader("fldDocketNumber") & "."
        Return False
      End While
      Return True
    Catch ex As SqlCeException
      Dim msgErr As SqlCeException = CType(ex, SqlCeException)
      szErrorMessage = msgErr.Message
      Exit Function
    Finally
      ' The reader is closed and disposed only when it is still open. The command is always
      ' disposed.
      If Not sqlCmd Is Nothing Then
        sqlCmd.Dispose()
      End If
      sqlCmd = Nothing
      If Not myReader Is Nothing Then
        If myReader.IsClosed = False Then
          myReader.Close()
          myReader.Dispose()
        End If
      End If
      myReader = Nothing
    End Try
  End Function
  ''' <summary>
  ''' Returns True when the docket number is unused. A match returns False without setting
  ''' szErrorMessage. A SqlCeException also returns False, but with the message set.
  ''' </summary>
  Private Function pvteDoesThisDocketExist(ByVal szDocketNumber As String, ByRef szErrorMessage As String) As Boolean
    Dim sqlCmd As SqlCeCommand
    Dim myReader As SqlCeDataReader
    Dim sql As String
    Try
      sql = "SELECT fldDocketNumber FROM tblGarnevikBinReceipts WHERE fldDocketNumber =@DocketNumber"
      sqlCmd = gcnn.CreateCommand()
      sqlCmd.CommandText = sql
      sqlCmd.CommandType = CommandType.Text
      sqlCmd.Parameters.Add(New SqlCeParameter("@DocketNumber", "" & szDocketNumber))
      myReader = sqlCmd.ExecuteReader
      While myReader.Read()
        Return False
      End While
      Return True
    Catch ex As SqlCeException
      Dim msgErr As SqlCeException = CType(ex, SqlCeException)
      szErrorMessage = msgErr.Message
      Exit Function
    Finally
      If Not sqlCmd Is Nothing Then
        sqlCmd.Dispose()
      End If
      sqlCmd = Nothing
      If Not myReader Is Nothing Then
        If myReader.IsClosed = False Then
          myReader.Close()
          myReader.Dispose()
        End If
      End If
      myReader = Nothing
    End Try
  End Function
  ''' <summary>
  ''' Hands back the checked text box through ctrl so the caller can focus it. A failure leaves ctrl
  ''' on the box that failed, and success leaves it on the expected-quantity box of the current tab.
  ''' </summary>
  Private Function pvteFormIsValid(ByRef ctrl As TextBox, ByRef szErrorMessage As String) As Boolean
    Select Case mlTruckDocketTabPage
      Case 0
        ctrl = txtDocketNumber
      Case 1
        ctrl = txtTab2DocketNumber
      Case 2
        ctrl = txtTab3DocketNumber
      Case 3
        ctrl = txtTab4DocketNumber
    End Select
    If Len(ctrl.Text) = 0 Then
      szErrorMessage = "Please enter a Docket Number."
      txtScanBin.Text = ""
      Return False
    End If
    Select Case mlTruckDocketTabPage
      Case 0
        ctrl = txtExpectedQuantity
      Case 1
        ctrl = txtTab2ExpectedQuantity
      Case 2
        ctrl = txtTab3ExpectedQuantity
      Case 3
        ctrl = txtTab4ExpectedQuantity
    End Select
    ' An empty or zero quantity is refused, and both clear the scan box. Text that cannot convert
    ' to Long throws to the caller.
    If Len(ctrl.Text) = 0 Then
      szErrorMessage = "Please enter an Expected Quantity."
      txtScanBin.Text = ""
      Return False
    Else
      If CType(ctrl.Text, Long) = 0 Then
        szErrorMessage = "Please enter an Expected Quantity greater than 0."
        txtScanBin.Text = ""
        Return False
      End If
    End If
    Return True
  End Function
  ''' <summary>
  ''' Inserts one bin row for lDocketID and then raises that docket's counter in tblSystem. A failed
  ''' counter update is reported through ApplicationErrorHandler but still returns True. Only the
  ''' insert or an earlier step can make this return False.
  ''' </summary>
  Private Function pvteSaveBin(ByVal szBinData As String, ByRef lDocketID As Long, ByVal sz9000Series As String, ByRef szErrorMessage As String) As Boolean
    Dim sqlCmd As SqlCeCommand
    Dim szDatePicked As String = ""
    Try

      'Get pick date
      If sz9000Series = "" Then
        ' An empty prefix becomes 0, so the 9000-series rewrite below is skipped for ordinary
        ' bins.
        sz9000Series = 0
      End If
      ' When bin pick dates are enabled, the date is built from the three year, month and day
      ' boxes. Bad input shows a message and stores the text "Invalid Date." as the pick date
      ' instead of stopping the insert.
      If mobjGarnevikBinReceiptSettings.UseBinPickDate Then
        Try
          Me.mdteBinDatePicked = New DateTime(CType(Me.txtBinPickedDateYear.Text, Integer), CType(txtBinPickedDateMonth.Text, Integer), CType(txtBinPickedDateDay.Text, Integer))
          szDatePicked = CStr(Me.BinDatePicked)
        Catch ex As Exception
          MsgBox("Invalid Date.")
          szDatePicked = "Invalid Date."
        End Try
      End If
      Dim szRemainder As String
      ' Restores the original 9000-series prefix in front of characters 5 to 10. For example,
      ' "9012" with "12345678901" is stored as "9012567890".
      If CType(sz9000Series, Long) >= 9000 Then
        szRemainder = Mid(szBinData, 5, 6)
        szBinData = sz9000Series + szRemainder
      End If
      sqlCmd = gcnn.CreateCommand()
      sqlCmd.CommandText = "INSERT INTO tblGarnevikBinReceiptsBin (fldDocketID, fldBinNumber, fldBinType, fldBinPickDate) VALUES (@DocketID, @BinNumber, @BinType, @BinPickDate)"
      sqlCmd.Parameters.Add(New SqlCeParameter("@DocketID", lDocketID))
      sqlCmd.Parameters.Add(New SqlCeParameter("@BinNumber", "" & szBinData))
      sqlCmd.Parameters.Add(New SqlCeParameter("@BinType", "" & Me.BinType))
      sqlCmd.Parameters.Add(New SqlCeParameter("@BinPickDate", "" & szDatePicked))
      sqlCmd.ExecuteNonQuery()
      If UpdateDocketNumberBinCount(lDocketID, szErrorMessage) Then

      Else
        cErrorHandler.ApplicationErrorHandler("GarnevikBinReceipts", "pvteSaveBin", szErrorMessage, True)
      End If
      Return True
    Catch ex As SqlCeException
      Dim msgErr As SqlCeException = CType(ex, SqlCeException)
      GetSqlError(msgErr, szErrorMessage)
      Exit Function
    Catch ex As Exception
      szErrorMessage = ex.Message
      Exit Function
    Finally
      If Not sqlCmd Is Nothing Then
        sqlCmd.Dispose()
      End If
      sqlCmd = Nothing
      GC.Collect()
    End Try
  End Function
  ''' <summary>
  ''' Keeps a per-docket bin counter in tblSystem, keyed by the docket ID as text. A missing row is
  ''' inserted with '1', and an existing value n is rewritten as n+1, so 4 becomes 5.
  ''' </summary>
  Private Function UpdateDocketNumberBinCount(ByVal szDocketID As String, _
                                        ByRef szErrorMessage As String) As Boolean
    Dim nBinCount As Integer = 0
    Dim sqlCmd As SqlCeCommand
    Dim myReader As SqlCeDataReader
    Try
      sqlCmd = gcnn.CreateCommand()
      sqlCmd.CommandText = "SELECT fldKeyValue FROM tblSystem WHERE fldKeyName = @KeyName"
      sqlCmd.CommandType = CommandType.Text
      sqlCmd.Parameters.Add(New SqlCeParameter("@KeyName", "" & szDocketID))
      myReader = sqlCmd.ExecuteReader
      ' If several rows share the key, the last value read wins.
      While myReader.Read()
        nBinCount = myReader("fldKeyValue")
      End While
      ' A stored value below zero matches neither case, so the SELECT text is executed again and
      ' nothing changes.
      Select Case nBinCount
        Case 0
          sqlCmd.CommandText = "INSERT INTO tblSystem (fldKeyName, fldKeyValue) VALUES (@KeyName,'1')"
        Case Is > 0
          sqlCmd.CommandText = "UPDATE tblSystem SET fldKeyValue ='" + CType((nBinCount + 1), String) + "'WHERE fldKeyName =@KeyName"
      End Select
      sqlCmd.ExecuteNonQuery()
      Return True
    Catch ex As Exception
      szErrorMessage = "UpdateDocketNumberBinCount :" + ex.Message
      Exit Function
    Finally
      If Not sqlCmd Is Nothing Then
        sqlCmd.Dispose()
      End If
      sqlCmd = Nothing
      If Not myReader Is Nothing Then
        If myReader.IsClosed = False Then
          myReader.Close()
          myReader.Dispose()
        End If
      End If
      myReader = Nothing
    End Try
  End Function
  ''' <summary>
  ''' Reads the counter into nBinCount. When no row exists, nBinCount keeps the caller's value and
  ''' the function still returns True.
  ''' </summary>
  Private Function GetDocketNumberBinCount(ByVal szDocketID As String, _
                                       ByRef nBinCount As Integer, _
                                       ByRef szErrorMessage As String) As Boolean
    Dim sqlCmd As SqlCeCommand
    Dim myReader As SqlCeDataReader
    Try
      sqlCmd = gcnn.CreateCommand()
      sqlCmd.CommandText = "SELECT fldKeyValue FROM tblSystem WHERE fldKeyName = @KeyName"
      sqlCmd.CommandType = CommandType.Text
      sqlCmd.Parameters.Add(New SqlCeParameter("@KeyName", "" & szDocketID))
      myReader = sqlCmd.ExecuteReader
      While myReader.Read()
        nBinCount = CType(myReader("fldKeyValue"), Integer)
      End While
      Return True
    Catch ex As Exception
      szErrorMessage = "GetDocketNumberBinCount :" + ex.Message
      Exit Function
    Finally
      If Not sqlCmd Is Nothing Then
        sqlCmd.Dispose()
      End If
      sqlCmd = Nothing
      If Not myReader Is Nothing Then
        If myReader.IsClosed = False Then
          myReader.Close()
          myReader.Dispose()
        End If
      End If
      myReader = Nothing
    End Try
  End Function
  ''' <summary>
  ''' Deletes the counter row for the docket ID. Deleting a key that is absent still returns True.
  ''' </summary>
  Private Function DeleteDocketNumberBinCount(ByVal szDocketID As String, _
                                      ByRef szErrorMessage As String) As Boolean
    Dim nBinCount As Integer = 0
    Dim sqlCmd As SqlCeCommand
    Dim myReader As SqlCeDataReader
    Try
      sqlCmd = gcnn.CreateCommand()
      sqlCmd.CommandText = "DELETE FROM tblSystem WHERE fldKeyName = @KeyName"
      sqlCmd.CommandType = CommandType.Text
      sqlCmd.Parameters.Add(New SqlCeParameter("@KeyName", "" & szDocketID))
      sqlCmd.ExecuteNonQuery()
      Return True
    Catch ex As Exception
      szErrorMessage = "DeleteDocketNumberBinCount :" + ex.Message
      Exit Function
    Finally
      If Not sqlCmd Is Nothing Then
        sqlCmd.Dispose()
      End If
      sqlCmd = Nothing
      If Not myReader Is Nothing Then
        If myReader.IsClosed = False Then
          myReader.Close()
          myReader.Dispose()
        End If
      End If
      myReader = Nothing
    End Try
  End Function
  ''' <summary>
  ''' Adds one cGarnevikBinReceipt to the combo for each stored docket, carrying only its ID and
  ''' number, and selects the first if any were added. Only a SqlCeException is caught, and it
  ''' returns False.
  ''' </summary>
  Private Function pvteGetDocketList(ByRef szErrorMessage As String) As Boolean
    Dim sqlCmd As SqlCeCommand
    Dim myReader As SqlCeDataReader
    Dim sql As String
    Try
      Dim mobjDocket As cGarnevikBinReceipt
      sql = "SELECT fldGarnevikBinReceiptsID ,fldDocketNumber from tblGarnevikBinReceipts"
      sqlCmd = gcnn.CreateCommand()
      sqlCmd.CommandText = sql
      sqlCmd.CommandType = CommandType.Text
      myReader = sqlCmd.ExecuteReader
      While myReader.Read()
        mobjDocket = New cGarnevikBinReceipt
        mobjDocket.DocketID = myReader("fldGarnevikBinReceiptsID")
        mobjDocket.DocketNumber = myReader("fldDocketNumber")
        cmbBinListDockets.Items.Add(mobjDocket)
      End While
      If cmbBinListDockets.Items.Count > 0 Then
        cmbBinListDockets.SelectedIndex = 0
      End If
      Return True
    Catch ex As SqlCeException
      Dim msgErr As SqlCeException = CType(ex, SqlCeException)
      szErrorMessage = msgErr.Message
      Exit Function
    Finally
      If Not sqlCmd Is Nothing Then
        sqlCmd.Dispose()
      End If
      sqlCmd = Nothing
      If Not myReader Is Nothing Then
        If myReader.IsClosed = False Then
          myReader.Close()
          myReader.Dispose()
        End If
      End If
      myReader = Nothing
    End Try
  End Function

  ''' <summary>
  ''' The form's load event does nothing except call OpenForm.
  ''' </summary>
  Private Sub GarnevikBinReceipts_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    OpenForm()
  End Sub
End Class

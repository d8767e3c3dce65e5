' Runs a handheld form that receives bins against a docket. OpenForm loads four lookup lists
' (truck company, bin location, bin type, NSS type) from the gwebKiwi service when connected,
' replacing the local SQL CE copies, or from those copies when offline, then applies saved
' settings and attaches scanner handlers. Each scan passes through the shared mszScan field to
' pvteUpdateUi, which either fills a lookup field from a prefixed scan or, for a 10-character bin
' number, calls ProcessScan to store the docket once and then each bin in tblNSSDocket and
' tblNSSBin. Tab 1 lists and deletes stored dockets and bins, tab 2 turns every stored docket into
' a text file sent through gwebKiwi.SendFile and then purges both tables, and tab 3 is the lookup
' picker opened by the Down-arrow handlers. A DocketID of -1 means the current docket has not been
' looked up or saved yet, and CloseForm must detach the scanner handlers that OpenForm attached.
Option Explicit On 
Imports System
Imports Microsoft.VisualBasic

Partial Public Class NSSBinReciept
  'Form is used to recieve Garnevik bins and send to Kiwiplus

  '////////// Public //////////
#Region "Public methods"
  ''' <summary>
  ''' Must run before the form is used, because it fills mdstMasterdata, mobjNSSBinReceiptSettings
  ''' and the scanner hooks that the other handlers rely on. Each failure shows a message and exits
  ''' before Me.Show, so the form stays hidden.
  ''' </summary>
  Public Sub OpenForm(ByRef tmr As Timer)
    Dim szErrorMessage As String = ""
    Try
      ' Kept so that ResetUserTimeout can restart this same timer.
      mtmrUserTimeout = tmr

      Cursor.Current = Cursors.WaitCursor()

      ' pvteUpdateUi reads the scan prefixes from this object, so it must exist before
      ' SetupScanner attaches the handlers below.
      mobjNSSBinReceiptSettings = New NSSBinReceiptSettings()
      Dim szSettingsFilePath As String = GetPermanentMemoryPath()

      'Instantiate the dataset and DECLARE and Dimension a string to hold a message
      mdstMasterdata = New DataSet

      'New Docket
      NewDocket()
      If Not OnOpenFormCheck(20) Then
      End If

      'Decide what to do with the masterdata
      'This event is fired before login, so some if the properties we need have not yet been set.
      'These are gwin, glWorkstationID and gdatLogin, gszuserID
      If gobjRFConnection.IsConnected Then
        ' Online path: the local lookup tables are emptied first so the rows saved below replace
        ' the previous copy instead of adding to it. A failure here aborts before anything is
        ' fetched.
        If Not PurgeAllMasterdata(szErrorMessage) Then
          MsgBox("PurgeAllMasterdata :" + szErrorMessage)
          Exit Sub
        Else
          'Get the masterdata from KiwiPlus
          If Not gwebKiwi.GetMasterdata(gszUserName, gszDatabaseConnection, mdstMasterdata, localhost1.eSite.eGarnevik, szErrorMessage) Then
            MsgBox("gwebKiwi.GetMasterdata :" + szErrorMessage)
            Exit Sub
          Else
            'Remove the PickCo table from the dataset as we don't want to store it
            If mdstMasterdata.Tables.Contains("PickCo") Then
              ' Dropped so that SaveMasterDataToSQLCE, which writes every remaining table to a
              ' local table named "tbl" plus the table name, does not try to write it.
              mdstMasterdata.Tables.Remove("PickCo")
            End If
            ' For example, a table named "TruckCo" is written to tblTruckCo, so every table the
            ' service returns must have a matching local table with fldDescription.
            If Not SaveMasterDataToSQLCE(mdstMasterdata, gcnn, szErrorMessage) Then
              MsgBox("SaveMasterDataToSQLCE :" + szErrorMessage)
              Exit Sub
            End If
          End If
        End If
      Else
        ' Offline path: rebuilds the same four tables from the copies stored the last time the
        ' form opened while connected.
        If Not GetMasterdataFromSQLCE(mdstMasterdata, gcnn, szErrorMessage) Then
          MsgBox("GetMasterdataFromSQLCE :" + szErrorMessage)
          Exit Sub
        End If
      End If
      ' The Set methods below default each field to the first row of its table. A table that
      ' exists but has no rows makes Rows(0) throw, and that exception lands in the Catch below.
      If mdstMasterdata.Tables.Count > 0 Then
        'Decide which masterdata to show
        szErrorMessage = ""
        SetTruckCompany(szErrorMessage)
        SetBinType(szErrorMessage)
        SetTargetLocation(szErrorMessage)
        SetNSSType(szErrorMessage)
        If szErrorMessage.Length > 0 Then
          MsgBox(szErrorMessage)
          Exit Sub
        End If
      Else
        ApplicationErrorHandler("NSS Bin Receipts", "OpenForm", "No masterdata can be set.", True)
        Exit Sub
      End If

      ' OpenRecord returning True with "FileNotFound" means no settings have been saved yet, so
      ' the first-row defaults stay. When OpenRecord returns False, the error is reported but the
      ' With block below still copies what the settings object holds.
      If Not mobjNSSBinReceiptSettings.OpenRecord(szSettingsFilePath, szErrorMessage) Then
        ApplicationErrorHandler("NSSBinReceipts", "mobjGarnevikBinReceiptSettings.OpenRecord", szErrorMessage, True)
      ElseIf szErrorMessage = "FileNotFound" Then
        ' the file does not exist yet - just accept the defaults
        GoTo SetupScanning
      End If
      'Show the stored settings.
      With mobjNSSBinReceiptSettings
        ' The stored settings override the first-row defaults set above.
        Me.TruckCo = .TruckCo
        Me.NSSType = .NSSType
        Me.BinType = .BinType
        Me.TargetLocation = .TargetLocation
      End With 'mobjGarnevikBinReceiptSettings

SetupScanning:
      ' Attaching the handlers last means no scan can be handled before the masterdata and
      ' settings are in place.
      SetupScanner()


      txtDocketNumber.Focus()

      ' Kept in myMainMenu so that TabControl1_SelectedIndexChanged can restore the menu on tab 0
      ' after tabs 1 to 3 remove it.
      myMainMenu = New System.Windows.Forms.MainMenu
      Me.Menu = myMainMenu

      Me.Show()
    Catch ex As Exception
      MsgBox("OpenForm :" + ex.Message)
      Exit Sub
    Finally
      ' Runs on every exit path, including the Exit Sub branches inside the Try.
      Cursor.Current = Cursors.Default()
    End Try
  End Sub
#End Region

  '////////// Properties //////////
#Region "Properties"
  ' Private properties
  Private Property DocketNumber() As String
    Get
      Return txtDocketNumber.Text
    End Get
    Set(ByVal Value As String)
      txtDocketNumber.Text = Value
    End Set
  End Property
  ''' <summary>
  ''' String view of mlDocketID. The setter converts with CInt, so it accepts only integer text,
  ''' such as "-1" from NewDocket or the fldNSSDocketID that GetDocketID reads.
  ''' </summary>
  Private Property DocketID() As String
    Get
      Return CStr(mlDocketID)
    End Get
    Set(ByVal Value As String)
      mlDocketID = CInt(Value)
    End Set
  End Property
  Private Property TruckCo() As String
    Get
      Return txtTruckCo.Text
    End Get
    Set(ByVal Value As String)
      txtTruckCo.Text = Value
    End Set
  End Property
  Private Property TargetLocation() As String
    Get
      Return txtBinLocation.Text
    End Get
    Set(ByVal Value As String)
      txtBinLocation.Text = Value
    End Set
  End Property
  Private Property NSSType() As String
    Get
      Return txtNSSType.Text
    End Get
    Set(ByVal Value As String)
      txtNSSType.Text = Value
    End Set
  End Property
  Private Property RecievedDate() As String
    Get
      Return txtDateRecieved.Text
    End Get
    Set(ByVal Value As String)
      txtDateRecieved.Text = Value
    End Set
  End Property
  Private Property ExpectedQuantity() As String
    Get
      Return txtExpectedQuantity.Text
    End Get
    Set(ByVal Value As String)
      txtExpectedQuantity.Text = Value
    End Set
  End Property
  Private Property BinType() As String
    Get
      Return txtBinType.Text
    End Get
    Set(ByVal Value As String)
      txtBinType.Text = Value
    End Set
  End Property
  Private Property BinNumber() As String
    Get
      Return txtBinNumber.Text
    End Get
    Set(ByVal Value As String)
      txtBinNumber.Text = Value
    End Set
  End Property
  ''' <summary>
  ''' Name of the masterdata table whose list tab 3 is showing. btnSelect_Click uses it to pick the
  ''' field that receives the choice, then clears it.
  ''' </summary>
  Private Property MasterdataTableSelection() As String
    Get
      Return mszMasterdataTableSelection
    End Get
    Set(ByVal Value As String)
      mszMasterdataTableSelection = Value
    End Set
  End Property

#End Region 'Properties to hold/maniuplate object data

  '////////// Attributes //////////
#Region "Module Variables"
  Private mtmrUserTimeout As Timer
  ''' <summary>
  ''' Latest raw scan. pvteProcessScan writes it; pvteUpdateUi and ProcessScan read it.
  ''' </summary>
  Private mszScan As String = ""
  ''' <summary>
  ''' Holds the lookup tables keyed TruckCo, BinLocations, BinTypes and NSSType. Column 1 of each
  ''' row holds the text that the code splits on " - ".
  ''' </summary>
  Private mdstMasterdata As DataSet
  ''' <summary>
  ''' The TextBox whose Down key opened the picker; btnSelect_Click returns focus to it.
  ''' </summary>
  Private mobjSender As Object
  Private mszMasterdataTableSelection As String
  Private mlCurrentDocketID As Integer
  ''' <summary>
  ''' Backing field of DocketID. -1 means the current docket has not been looked up or saved yet.
  ''' </summary>
  Private mlDocketID As Integer
  Private myMainMenu As System.Windows.Forms.MainMenu
  Private mobjNSSBinReceiptSettings As NSSBinReceiptSettings
#End Region 'Attributes

  '////////// Enumerations //////////
#Region "Enumberations"
  ''' <summary>
  ''' GetMasterdataFromSQLCE loops from 0 up to eNSSTypes and maps each value to a local table. A
  ''' new table therefore needs a member inside that range and a matching Case there.
  ''' </summary>
  Private Enum eMasterdataTables
    eBinLocations = 0
    eTruckCo = 1
    eBinTypes = 2
    eNSSTypes = 3
  End Enum
#End Region 'Enumerations

  '////////// Private //////////
#Region "Private Methods"

#Region "Masterdata"
  ''' <summary>
  ''' Binds column 1 of the chosen table to the list on tab 3 and records the table name, so
  ''' btnSelect_Click knows which field to fill. Switching to tab 3 also removes the menu through
  ''' TabControl1_SelectedIndexChanged.
  ''' </summary>
  Private Sub pvteLoadListbox(ByVal szTable As String)
    ' the selection of a combo box value is a 2 stage process - load up the list box
    ' then let the users choose from that listbox
    With lstMasterdata
      .DataSource = mdstMasterdata.Tables(szTable)
      .DisplayMember = mdstMasterdata.Tables(szTable).Columns(1).ColumnName
      ' Preselecting the first row lets Select work without the user moving the highlight.
      .SelectedIndex = 0
    End With 'lstMasterdata

    MasterdataTableSelection = szTable
    TabControl1.SelectedIndex = 3
    lstMasterdata.Focus()
  End Sub

  ''' <summary>
  ''' Takes the text before " - " in column 1 of the selected row, so "T07 - Night run" gives "T07".
  ''' It writes that text to the field named by MasterdataTableSelection, then returns to tab 0 and
  ''' reselects the originating TextBox.
  ''' </summary>
  Private Sub btnSelect_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSelect.Click
    Dim szData As String
    Dim szValue() As String
    szValue = Split(CStr(CType(lstMasterdata.SelectedValue, DataRowView).Row(1)), " - ")
    szData = szValue(0)

    ' The Case strings are the table names the KeyDown handlers pass to pvteLoadListbox. A name
    ' with no matching Case changes no field.
    Select Case MasterdataTableSelection
      Case "TruckCo"
        TruckCo = szData
      Case "BinLocations"
        TargetLocation = szData
      Case "BinTypes"
        BinType = szData
      Case "NSSType"
        NSSType = szData
    End Select

    TabControl1.SelectedIndex = 0
    MasterdataTableSelection = ""
    ' mobjSender was set by the Down-key handler that opened the picker.
    CType(mobjSender, TextBox).Focus()
    CType(mobjSender, TextBox).SelectAll()
  End Sub

  ''' <summary>
  ''' Defaults TruckCo to the text before " - " in the first TruckCo row. It uses = rather than +=,
  ''' so it starts the message that the next three Set methods extend.
  ''' </summary>
  Private Sub SetTruckCompany(ByRef szMessage As String)
    'TruckCo
    If mdstMasterdata.Tables.Contains("TruckCo") Then
      Dim szValue() As String = Split(CStr(mdstMasterdata.Tables("TruckCo").Rows(0)(1)), " - ")
      TruckCo = szValue(0)
    Else
      szMessage = "No Truck Company masterdata is batched." + vbCrLf
    End If
  End Sub
  ''' <summary>
  ''' Same pattern for BinTypes. It appends its message, so several missing tables are reported
  ''' together.
  ''' </summary>
  Private Sub SetBinType(ByRef szMessage As String)
    'Bin Type
    If mdstMasterdata.Tables.Contains("BinTypes") Then
      Dim szValue() As String = Split(CStr(mdstMasterdata.Tables("BinTypes").Rows(0)(1)), " - ")
      BinType = szValue(0)
    Else
      szMessage += "No Bin Type masterdata is batched." + vbCrLf
    End If
  End Sub
  ''' <summary>
  ''' Same pattern for BinLocations, filling the target location field.
  ''' </summary>
  Private Sub SetTargetLocation(ByRef szMessage As String)
    'Target/Balance Location
    If mdstMasterdata.Tables.Contains("BinLocations") Then
      Dim szValue() As String = Split(CStr(mdstMasterdata.Tables("BinLocations").Rows(0)(1)), " - ")
      TargetLocation = szValue(0)
    Else
      szMessage += "No Target Location masterdata is batched." + vbCrLf
    End If
  End Sub
  ''' <summary>
  ''' Same pattern for the NSSType table.
  ''' </summary>
  Private Sub SetNSSType(ByRef szMessage As String)
    'NSS Type
    If mdstMasterdata.Tables.Contains("NSSType") Then
      Dim szValue() As String = Split(CStr(mdstMasterdata.Tables("NSSType").Rows(0)(1)), " - ")
      NSSType = szValue(0)
    Else
      szMessage += "No NSS Types masterdata is batched." + vbCrLf
    End If
  End Sub

  ''' <summary>
  ''' Reads tblBinLocations, tblTruckCo, tblBinTypes and tblNSSType in enum order and adds each one
  ''' to dst without its "tbl" prefix. For example, tblBinLocations becomes BinLocations, which
  ''' matches the names the online path uses. Any failure returns False with the exception text, and
  ''' tables already added stay in dst.
  ''' </summary>
  Private Function GetMasterdataFromSQLCE(ByRef dst As DataSet, ByRef cnn As SqlServerCe.SqlCeConnection, ByRef szErrorMessage As String) As Boolean
    ' use this function to retrieve the masterdata from SQLCE
    ' use another function to put it away
    Dim szTableName As String
    Dim SqlCeDataAdapter1 As New SqlServerCe.SqlCeDataAdapter()
    Dim cmd As SqlServerCe.SqlCeCommand
    Try
      ' dst.Tables.Add throws on a duplicate table name, so the caller must pass a DataSet without
      ' these tables. OpenForm creates a new one each time.
      For GetMasterdataDetail As Integer = 0 To eMasterdataTables.eNSSTypes
        Dim dtbMasterdata As New DataTable()
        Select Case GetMasterdataDetail
          Case eMasterdataTables.eBinLocations
            szTableName = "tblBinLocations"
          Case eMasterdataTables.eTruckCo
            szTableName = "tblTruckCo"
          Case eMasterdataTables.eBinTypes
            szTableName = "tblBinTypes"
          Case eMasterdataTables.eNSSTypes
            szTableName = "tblNSSType"
        End Select
        ' Replace removes every "tbl" in the name; each of the four fixed names contains it once,
        ' at the start.
        dtbMasterdata.TableName = Replace(szTableName, "tbl", "")

        cmd = cnn.CreateCommand
        cmd.CommandText = "SELECT * FROM " + szTableName
        SqlCeDataAdapter1.SelectCommand = cmd

        'retrieve a DataTable into our DataSet. 
        SqlCeDataAdapter1.Fill(dtbMasterdata)

        dst.Tables.Add(dtbMasterdata)

      Next

      Return True
    Catch ex As Exception
      szErrorMessage = ex.Message
    Finally
      If SqlCeDataAdapter1 IsNot Nothing Then
        SqlCeDataAdapter1.Dispose()
      End If
      SqlCeDataAdapter1 = Nothing
      If cmd IsNot Nothing Then
        cmd.Dispose()
      End If
      cmd = Nothing
    End Try
  End Function

  ''' <summary>
  ''' Writes column 1 of every row of every table in dst to "tbl" plus the table name. A failed row
  ''' is reported through ApplicationErrorHandler and the loop continues, so True only means no
  ''' exception escaped, not that every row was stored.
  ''' </summary>
  Private Function SaveMasterDataToSQLCE(ByRef dst As DataSet, ByRef cnn As SqlServerCe.SqlCeConnection, ByRef szErrorMessage As String) As Boolean
    ' use this function to put the masterdata from the dataset into SQLCE
    Dim drRow As DataRow
    Dim dtb As New DataTable

    Try
      For Each dtb In dst.Tables
        Dim dt As New DataTable
        Dim szTableName As String = "tbl" + dtb.TableName
        For Each drRow In dtb.Rows
          If pvteSaveMasterdataRecord(cnn, szTableName, CStr(drRow(1)), szErrorMessage) = False Then
            ApplicationErrorHandler("GarnevikBinReceipt", "pvteSaveMasterdataRecord", szErrorMessage, True)
          End If
        Next
      Next
      Return True
    Catch ex As Exception
      szErrorMessage = ex.Message
    Finally
    End Try
  End Function

  ''' <summary>
  ''' Inserts one description. Single quotes are stripped so the SQL literal stays closed, so "Jo's
  ''' bay" is stored as "Jos bay". SqlCeException messages are formatted through GetSqlError; other
  ''' exceptions use their plain message.
  ''' </summary>
  Private Function pvteSaveMasterdataRecord(ByRef cnn As SqlServerCe.SqlCeConnection, ByVal szTableName As String, ByVal szValue As String, ByRef szErrorMessage As String) As Boolean
    ' use this function to put the masterdata from the dataset into SQLCE
    Dim cmd As SqlServerCe.SqlCeCommand
    Try
      cmd = cnn.CreateCommand()
      cmd.CommandText = "INSERT INTO " + szTableName + " (fldDescription) VALUES ('" + Replace(szValue, "'", "") + "')"

      cmd.ExecuteNonQuery()
      Return True
    Catch ex As SqlServerCe.SqlCeException
      GetSqlError(ex, szErrorMessage)
    Catch ex As Exception
      szErrorMessage = ex.Message
    Finally
      If cmd IsNot Nothing Then
        cmd.Dispose()
      End If
      cmd = Nothing
    End Try
  End Function
#End Region

#Region "Processing"
  ''' <summary>
  ''' Clears the docket fields for a new receipt. DocketID -1 makes the next bin scan look up or
  ''' create the docket. RecievedDate is fixed here to the current time and later stored with the
  ''' docket. The lookup fields are left as they are, so consecutive dockets reuse them.
  ''' </summary>
  Private Sub NewDocket()
    Try

      TabControl1.SelectedIndex = 0
      Me.DocketNumber = ""
      Me.DocketID = CStr(-1)
      Me.RecievedDate = Now.ToString()
      Me.ExpectedQuantity = ""
      Me.BinNumber = ""
      lstCurrentYards.Items.Clear()
      mlCurrentDocketID = 0
      ' Both counters start at "0". ProcessScan treats "0" in txtScannedExpectedQuantity as "not
      ' yet shown", and it increments txtBinsScanned with CInt.
      txtBinsScanned.Text = "0"
      txtScannedExpectedQuantity.Text = "0"

    Catch ex As Exception
      MsgBox("NewDocket :" + ex.Message)
      Exit Sub
    End Try

  End Sub

  ' (20131007 - R128):
  Private Sub ResetUserTimeout()
    ' Switching Enabled off and on restarts the timer's interval, which delays the timeout.
    ' Nothing happens when the UserTimeout setting is off.
    If CBool(gobjSetting.UserTimeout) = True Then
      mtmrUserTimeout.Enabled = False
      mtmrUserTimeout.Enabled = True
    End If
  End Sub

  ''' <summary>
  ''' Empties the four local lookup tables before a new download. Only SqlCeException is caught
  ''' here; any other exception reaches OpenForm's handler.
  ''' </summary>
  Private Function PurgeAllMasterdata(ByRef szErrorMessage As String) As Boolean
    Dim cmd As SqlServerCe.SqlCeCommand

    Try

      cmd = gcnn.CreateCommand()
      cmd.CommandText = "DELETE FROM tblBinLocations"
      cmd.ExecuteNonQuery()
      cmd.Dispose()

      cmd = gcnn.CreateCommand()
      cmd.CommandText = "DELETE FROM tblTruckCo"
      cmd.ExecuteNonQuery()
      cmd.Dispose()

      cmd = gcnn.CreateCommand()
      cmd.CommandText = "DELETE FROM tblBinTypes"
      cmd.ExecuteNonQuery()
      cmd.Dispose()


      cmd = gcnn.CreateCommand()
      cmd.CommandText = "DELETE FROM tblNSSType"
      cmd.ExecuteNonQuery()

      Return True

    Catch ex As SqlServerCe.SqlCeException
      szErrorMessage = ex.Message
    Finally
      If cmd IsNot Nothing Then
        cmd.Dispose()
      End If
      cmd = Nothing
    End Try
  End Function

#End Region

  ''' <summary>
  ''' Handlers are removed before hiding so scans stop reaching this form. OpenForm attaches them
  ''' again on the next open.
  ''' </summary>
  Private Sub CloseForm()

    UnSetupScanner()
    GC.Collect()

    Me.Hide()
  End Sub

#Region "Scanning"
  ''' <summary>
  ''' AddHandler does not check for an existing subscription, so OpenForm and CloseForm must stay
  ''' paired, or each scan is handled once per extra subscription.
  ''' </summary>
  Private Sub SetupScanner()
    ' Instantiate the scanners so we can get values back from them
    If Not BeginEnd.gobjScanner1 Is Nothing Then
      AddHandler BeginEnd.gobjScanner1.OnScan, AddressOf pvteProcessScan
    End If
    If Not BeginEnd.gobjScanner2 Is Nothing Then
      AddHandler BeginEnd.gobjScanner2.OnScan, AddressOf pvteProcessScan
    End If
  End Sub
  Private Sub UnSetupScanner()
    ' Destroy the scanner object so that 
    ' we don't end up with more objects than
    ' scanners. This occurs if the user scans a 
    ' second time while we are still processing
    If Not BeginEnd.gobjScanner1 Is Nothing Then
      RemoveHandler BeginEnd.gobjScanner1.OnScan, AddressOf pvteProcessScan
    End If
    If Not BeginEnd.gobjScanner2 Is Nothing Then
      RemoveHandler BeginEnd.gobjScanner2.OnScan, AddressOf pvteProcessScan
    End If
  End Sub
  ''' <summary>
  ''' Handler for the scanners' OnScan event. The scan is parked in mszScan, and Me.Invoke runs
  ''' pvteUpdateUi on the thread that owns the form and waits for it to finish.
  ''' </summary>
  Private Sub pvteProcessScan(ByVal szScan As String)
    If Me.Visible Then
      ' setup the scanned value
      mszScan = szScan
      Me.Invoke(New EventHandler(AddressOf pvteUpdateUi))
    Else
      ' we are getting scans after the ui has been closed, probably because
      ' we still have a couple of events hanging around. So just tell them they
      ' are no longer scanning us and then don't do anything else
      Try
        ' Errors while detaching are swallowed; the scan is discarded either way.
        UnSetupScanner()
      Catch ex As Exception
      End Try
    End If
  End Sub
  ''' <summary>
  ''' Routes a scan by its first character. If that character equals one of the three prefixes from
  ''' the settings, the rest of the scan is validated against that lookup table and fills the field.
  ''' Otherwise a 10-character scan is treated as a bin, and anything else is rejected. For example,
  ''' with a TruckCoPrefix of "T", scan "TA12" checks "A12" in TruckCo.
  ''' </summary>
  Private Sub pvteUpdateUi(ByVal sender As Object, ByVal e As EventArgs)
    Dim szErrorMessage As String = ""
    Dim szPrefix As String = ""

    Try
      If Not OnOpenFormCheck(20) Then
      End If

      szPrefix = Mid(mszScan, 1, 1)

      ' Select Case True takes the first Case that is true, so the prefix tests win over the
      ' length test. A 10-character bin number that starts with a prefix character is handled as a
      ' lookup scan.
      Select Case True
        Case szPrefix = mobjNSSBinReceiptSettings.TruckCoPrefix
          ' Truck Company Prefix
          If Not IsScannedDataValid("TruckCo", mszScan.Substring(1), szErrorMessage) Then
            MsgBox(szErrorMessage)
            Exit Sub
          Else
            TruckCo = mszScan.Substring(1)
          End If

        Case szPrefix = mobjNSSBinReceiptSettings.BinLocationPrefix
          ' Target Location Prefix
          If Not IsScannedDataValid("BinLocations", mszScan.Substring(1), szErrorMessage) Then
            MsgBox(szErrorMessage)
            Exit Sub
          Else
            TargetLocation = mszScan.Substring(1)
          End If

        Case szPrefix = mobjNSSBinReceiptSettings.NSSTypePrefix
          ' NSS Type Prefix
          If Not IsScannedDataValid("NSSType", mszScan.Substring(1), szErrorMessage) Then
            MsgBox(szErrorMessage)
            Exit Sub
          Else
            NSSType = mszScan.Substring(1)
          End If

        ' Bin numbers are recognised by length alone; ProcessScan later takes the first four
        ' characters as the yard.
        Case mszScan.Length = 10
          ' This is a bin number
          If Not ProcessScan(szErrorMessage) Then
            MsgBox(szErrorMessage)
          End If

        Case Else
          MsgBox("Unknown Scan Value :" + mszScan.ToString)
          Exit Sub
      End Select

    Catch ex As Exception
      MsgBox("pvteUpdateUi :" + ex.Message)
      Exit Sub
    Finally
      Cursor.Current = Cursors.Default()
    End Try
  End Sub

#End Region

#Region "Scan Processing"
  ''' <summary>
  ''' A scan is valid when it equals the text before " - " in column 1 of any row (the service's
  ''' "value", fldDescription when read back offline). For example, a row "AB12 - North" accepts
  ''' "AB12", and a row without " - " must match in full. A
  ''' missing table makes the loop throw, so False comes back with the exception text instead of the
  ''' not-valid message.
  ''' </summary>
  Private Function IsScannedDataValid(ByRef szTablename As String, ByVal szData As String, ByRef szErrorMessage As String) As Boolean
    Dim blnIsScannedDataValid As Boolean = False
    Dim szValue() As String
    Dim drRow As DataRow
    Try
      ' Preset so that a loop finishing without a match returns False with this text.
      szErrorMessage = "The " + szTablename + " you have scanned is not valid."

      For Each drRow In mdstMasterdata.Tables(szTablename).Rows
        szValue = Split(CStr(drRow(1)), " - ")
        If szValue(0) = szData Then
          blnIsScannedDataValid = True
          Exit For
        End If

      Next 'drRow
      Return blnIsScannedDataValid
    Catch ex As Exception
      szErrorMessage = ex.Message
    End Try
  End Function

  ''' <summary>
  ''' Stores the bin in mszScan against the current docket, in this order: validate the header
  ''' fields, ask for a yard when needed, find or create the docket on the first bin, reject a bin
  ''' already stored on any docket, save, then update the yard list and the count. It returns False
  ''' with szErrorMessage set for validation, lookup and docket-save failures, which pvteUpdateUi
  ''' shows. Unexpected exceptions are shown here and also yield False.
  ''' </summary>
  Private Function ProcessScan(ByRef szErrorMessage As String) As Boolean
    Dim lYard As String = ""
    Dim blnDocketExists As Boolean = False
    Dim blnBinExists As Boolean = False
    Dim blnAdd As Boolean = True
    Dim sz9000Series As String = ""

    Try
      'Show the bin number on the sreen
      BinNumber = mszScan

      'Get yard for bin
      lYard = Mid(mszScan, 1, 4)

      'If no expected quantity has been shown yet, show the one that was entered
      If txtScannedExpectedQuantity.Text = "0" Then
        ' Copies the entered expected quantity when the first bin of a docket is scanned.
        txtScannedExpectedQuantity.Text = ExpectedQuantity
      End If

      ' Validation runs after the bin number is shown, so even a rejected scan appears on screen.
      If Not FormIsValid(szErrorMessage) Then
        Return False
      End If

      'Yards of the 9000 series must be entered by the user
      If CInt(lYard) >= 9000 Then
        sz9000Series = InputBox("Please enter the Yard", "Enter 9000 Series Yard")
      End If

      'First time thru we need to check if Docket exists
      If CDbl(Me.DocketID) = -1 Then
        ' Returns True when no docket has this number, and False when one does or the query fails.
        ' szErrorMessage arrives empty from pvteUpdateUi, so an empty message means "found".
        ' Answering No returns True without saving anything, leaving DocketID at -1, so the next
        ' scan asks again.
        If Not pvteDoesThisDocketExist(DocketNumber, szErrorMessage) Then
          If szErrorMessage.Length > 0 Then
            ' The search failed so error.
            Return False
          ElseIf MsgBox("This Docket Number alreadly exists, append bins to this docket?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
            'Return True- user does not want to append the bin to the existing docket
            Return True
          Else
            'Retrieve the existing DocketID so the new bin can be added this docket
            If Not GetDocketID(DocketNumber, szErrorMessage) Then
              ' On Yes, GetDocketID loads the existing docket's ID into DocketID, so SaveBin adds
              ' this bin to that docket.
              MsgBox("GetDocketID :" + szErrorMessage)
            End If
          End If
        Else
          'The docket does not exist yet, so it needs to be saved.
          blnDocketExists = True
        End If
      End If

      ' Now check if the bin has already been scanned against a docket, return false if the bin has been scanned against any docket. As
      ' the scanned bin ID is not stored, this includes other docket numbers.
      If Not pvteDoesThisBinExist(mszScan, szErrorMessage) Then
        ' pvteDoesThisBinExist returns False when the bin is stored on any docket, with that
        ' docket number in the message, or when the query fails. Either way the scan stops here.
        If szErrorMessage.Length > 0 Then
          ' The search failed so error.
          Return False
        End If
      Else
        ' The bin has not been scanned yet, so it needs to be saved
        blnBinExists = True
      End If

      ' Save the Docket
      If blnDocketExists = True Then
        ' blnDocketExists is True only when no docket was found, so it marks a docket to insert.
        ' SaveDocket also reads the new ID back into DocketID, which SaveBin needs next.
        If Not SaveDocket(szErrorMessage) Then
          szErrorMessage = "SaveDocket :" + szErrorMessage
          Return False
        End If
      End If

      ' Save The Bin
      If blnBinExists = True Then
        ' A failed bin insert is reported here, but processing continues, so the yard list and the
        ' count below still change.
        If Not SaveBin(sz9000Series, szErrorMessage) Then
          MsgBox("SaveBin :" + szErrorMessage)
        End If
      End If

      ' Keep track on how many bins have been scanned on this dociet and show the current yards being scanned against that docket
      Dim objYard As Object
      ' Each yard appears once in the list, compared as text.
      For Each objYard In lstCurrentYards.Items
        If CStr(objYard) = lYard Then
          blnAdd = False
          Exit For
        End If
      Next objYard
      If blnAdd Then
        lstCurrentYards.Items.Add(lYard)
      End If

      ' Count of scans accepted for this docket; NewDocket resets it.
      txtBinsScanned.Text = CStr(CInt(txtBinsScanned.Text) + 1)

      ProcessScan = True

    Catch ex As Exception
      MsgBox("ProcessScan :" + ex.Message)
      Exit Function
    End Try
  End Function

#End Region

#Region "Bin List"
  'Purpose of this procedure is to retrieve docket datatable from the datbase and perform the necessary formatting.
  Private Function GetDocketList(ByRef szErrorMessage As String) As Boolean
    ' Combo items are cGarnevikBinReceipt objects, so the selected entry carries its DocketID.
    ' Setting index 0 raises SelectedIndexChanged, which loads that docket's bins.
    Dim cmd As SqlServerCe.SqlCeCommand
    Dim drDockets As SqlServerCe.SqlCeDataReader
    Try
      'Clear the combobox
      Me.cmbBinListDockets.Items.Clear()
      Dim commSQL As String
      Dim objGarnevikBinReceipt As cGarnevikBinReceipt
      commSQL = "SELECT fldNSSDocketID, fldDocketNumber from tblNSSDocket"
      cmd = gcnn.CreateCommand()
      cmd.CommandText = commSQL
      cmd.CommandType = CommandType.Text
      drDockets = cmd.ExecuteReader()
      'fill the combobox with all dockets
      Do While drDockets.Read()
        objGarnevikBinReceipt = New cGarnevikBinReceipt()
        objGarnevikBinReceipt.DocketID = CInt(drDockets("fldNSSDocketID"))
        objGarnevikBinReceipt.DocketNumber = CStr(drDockets("fldDocketNumber"))
        Me.cmbBinListDockets.Items.Add(objGarnevikBinReceipt)

      Loop
      If Me.cmbBinListDockets.Items.Count > 0 Then
        Me.cmbBinListDockets.SelectedIndex = 0
      End If

      ' These lines run after the SelectedIndexChanged handler fired by the line above, so they
      ' override the delete-docket state that handler set.
      btnBinListDelete.Enabled = (Me.cmbBinListDockets.Items.Count > 0)
      btnBinListDeleteDocket.Enabled = (Me.cmbBinListDockets.Items.Count > 0)
      btnBinListProcessDockets.Enabled = (cmbBinListDockets.Items.Count > 0)


      GetDocketList = True
    Catch ex As SqlServerCe.SqlCeException
      szErrorMessage = ex.Message
    Finally
      If cmd IsNot Nothing Then
        cmd.Dispose()
      End If
      cmd = Nothing
      If drDockets IsNot Nothing AndAlso drDockets.IsClosed = False Then
        drDockets.Close()
        drDockets.Dispose()
      End If
      drDockets = Nothing
    End Try
  End Function

  Private Sub cmbBinListDockets_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbBinListDockets.SelectedIndexChanged
    Dim szErrorMessage As String
    If Not GetBinListByDocketNumber(CType(Me.cmbBinListDockets.SelectedItem, cGarnevikBinReceipt).DocketID, szErrorMessage) Then
    End If
  End Sub

  ''' <summary>
  ''' If the user confirms and the delete fails, the error is shown. Otherwise, including when the
  ''' user declines, an empty grid leads to an offer to delete the docket. Declining that offer
  ''' while dockets are still listed disables docket deletion and enables processing.
  ''' </summary>
  Private Sub btnBinListDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBinListDelete.Click
    Dim lastBinVisible As Boolean
    Dim szErrorMessage As String
    If MsgBox("Are you sure you want to delete this bin?", MsgBoxStyle.YesNo, "Delete Bin") = MsgBoxResult.Yes AndAlso Not DeleteBin(szErrorMessage) Then
      MsgBox(szErrorMessage, 16, "Delete Bin")
    ElseIf grdBinList.VisibleRowCount = 0 Then
      If MsgBox("This Docket contains no bins, do you wish to delete it?", MsgBoxStyle.YesNo, "Delete Docket") = MsgBoxResult.Yes Then
        If Not DeleteDocket(szErrorMessage) Then
          ApplicationErrorHandler("GarnevikBinReceipts", "pvteDeleteDocket", szErrorMessage, True)
        End If
      Else
        If Me.cmbBinListDockets.Items.Count > 0 Then
          lastBinVisible = True
        End If

        btnBinListDeleteDocket.Enabled = Not (lastBinVisible)
        btnBinListProcessDockets.Enabled = lastBinVisible

      End If
    End If
  End Sub

  ''' <summary>
  ''' Deletes the bin in the grid's current row; column 0 is fldNSSBinID, as selected by
  ''' GetBinListByDocketNumber. It then removes the matching row from the bound table and refreshes
  ''' the count and the buttons.
  ''' </summary>
  Private Function DeleteBin(ByRef szErrorMessage As String) As Boolean
    Dim cmd As SqlServerCe.SqlCeCommand
    Dim drwRow As DataRow
    Dim Idx As Integer = grdBinList.CurrentRowIndex
    Dim dtbBinList As New DataTable
    Dim binNo As Long

    Try
      dtbBinList = New DataTable
      dtbBinList = CType(grdBinList.DataSource, DataTable)

      binNo = CLng(CStr(dtbBinList.Rows(Idx)(0)))

      cmd = gcnn.CreateCommand()
      cmd.CommandText = "DELETE FROM tblNSSBin WHERE fldNSSBinID =" & binNo
      cmd.ExecuteNonQuery()

      For Each drwRow In dtbBinList.Rows
        If drwRow(0) = binNo.ToString Then
          dtbBinList.Rows.Remove(drwRow)
          Exit For
        End If
      Next
      Me.grdBinList.DataSource = dtbBinList
      grdBinList.Refresh()
      txtBinListBinCount.Text = CStr(grdBinList.VisibleRowCount)

      If grdBinList.VisibleRowCount > 0 Then
        btnBinListDelete.Enabled = True
        btnBinListProcessDockets.Enabled = True
      Else
        btnBinListDelete.Enabled = False
        btnBinListProcessDockets.Enabled = False
      End If

      Return True
    Catch ex As SqlServerCe.SqlCeException
      GetSqlError(ex, szErrorMessage)
    Catch ex As Exception
      szErrorMessage = ex.Message
    Finally
      If cmd IsNot Nothing Then
        cmd.Dispose()
      End If
      cmd = Nothing
    End Try
  End Function
  ''' <summary>
  ''' Deletes only the tblNSSDocket row of the selected combo entry. GetBinListByDocketNumber
  ''' enables the delete-docket button only when the docket shows no bins. The combo is then
  ''' reloaded.
  ''' </summary>
  Private Function DeleteDocket(ByRef szErrorMessage As String) As Boolean
    Dim cmd As SqlServerCe.SqlCeCommand
    Try
      Dim binNo As Long = CType(cmbBinListDockets.SelectedItem, cGarnevikBinReceipt).DocketID
      cmd = gcnn.CreateCommand()
      cmd.CommandText = "DELETE FROM tblNSSDocket WHERE fldNSSDocketID =" & binNo
      cmd.ExecuteNonQuery()

      ' Now refresh the list of docket numbers
      If Not GetDocketList(szErrorMessage) Then
        MsgBox("DeleteDocket :" + szErrorMessage)
      End If


      If cmbBinListDockets.Items.Count > 0 Then
        cmbBinListDockets.SelectedIndex = 0
      Else
        btnBinListDeleteDocket.Enabled = False
      End If


      Return True

    Catch ex As SqlServerCe.SqlCeException
      GetSqlError(ex, szErrorMessage)
    Catch ex As Exception
      szErrorMessage = ex.Message
    Finally
      If cmd IsNot Nothing Then
        cmd.Dispose()
      End If
      cmd = Nothing
    End Try

  End Function

  ''' <summary>
  ''' Loads one docket's bins into grdBinList. Column order matters, because DeleteBin reads column
  ''' 0 as the bin ID. The two delete buttons are toggled so only one of them is enabled.
  ''' </summary>
  Private Function GetBinListByDocketNumber(ByVal lDocketID As Long, ByRef szErrorMessage As String) As Boolean
    Dim cmd As SqlServerCe.SqlCeCommand
    Dim adpDocketsToDeliver As New SqlServerCe.SqlCeDataAdapter()
    Dim tblDocketsToDeliver As New DataTable
    Try
      cmd = gcnn.CreateCommand()

      'retrieve a DataTable into our DataSet. 

      cmd.CommandText = "SELECT fldNSSBinID, fldBinNumber , fldBinType  FROM tblNSSBin WHERE fldNSSDocketID =" & lDocketID
      adpDocketsToDeliver.SelectCommand = cmd
      adpDocketsToDeliver.Fill(tblDocketsToDeliver)

      FormatGrid(tblDocketsToDeliver, grdBinList)
      grdBinList.DataSource = tblDocketsToDeliver
      txtBinListBinCount.Text = tblDocketsToDeliver.Rows.Count.ToString
      ' Make sure btnBinListDeleteDocket is not enabled if the grid is populated with bins.
      If grdBinList.VisibleRowCount > 0 Then
        btnBinListDelete.Enabled = True
        btnBinListDeleteDocket.Enabled = False
      Else
        btnBinListDelete.Enabled = False
        btnBinListDeleteDocket.Enabled = True
      End If

      Return True
    Catch ex As Exception
      szErrorMessage = ex.Message
    Finally
      If adpDocketsToDeliver IsNot Nothing Then
        adpDocketsToDeliver.Dispose()
      End If
      adpDocketsToDeliver = Nothing
      If cmd IsNot Nothing Then
        cmd.Dispose()
      End If
      cmd = Nothing
    End Try
  End Function

#End Region

#Region "Commit Records"
  ''' <summary>
  ''' Checks the docket number, then that the expected quantity is present and numeric, stopping at
  ''' the first problem. For an empty docket number the message is set and the function runs to its
  ''' end, returning the default False. SaveDocket relies on the numeric check, because it places
  ''' ExpectedQuantity directly into its SQL.
  ''' </summary>
  Private Function FormIsValid(ByRef szErrorMessage As String) As Boolean
    'Check that ExpectedQuantity is numeric.

    If Me.DocketNumber.Length <= 0 Then
      szErrorMessage = "Please enter a Docket Number."
    ElseIf Me.ExpectedQuantity.Length <= 0 Then
      szErrorMessage = "Please enter an Expected Quantity."
      Return False
    ElseIf Not IsNumeric(Me.ExpectedQuantity) Then
      szErrorMessage = "Expected Quantity must be Numeric."
      Return False
    Else
      Return True
    End If

  End Function

  ''' <summary>
  ''' Inserts the current header fields as a new docket, then looks the row up by docket number to
  ''' load its generated ID into DocketID for SaveBin. RecievedDate is embedded in quotes as the
  ''' text Now.ToString() produced in NewDocket.
  ''' </summary>
  Public Function SaveDocket(ByRef szErrorMessage As String) As Boolean
    Dim cmd As SqlServerCe.SqlCeCommand
    Try
      cmd = gcnn.CreateCommand()
      cmd.CommandText = "INSERT INTO tblNSSDocket (fldDocketNumber, fldExpectedQuantity, fldRecievedDate, fldTargetLocation, fldTruckingCompany, fldNSSType) " & _
                        "VALUES (@DocketNumber," + ExpectedQuantity + ",'" + RecievedDate + "',@TargetLocation,@TruckCo,@NSSType)"
      cmd.Parameters.Add(New SqlServerCe.SqlCeParameter("@DocketNumber", DocketNumber))
      cmd.Parameters.Add(New SqlServerCe.SqlCeParameter("@TargetLocation", TargetLocation))
      cmd.Parameters.Add(New SqlServerCe.SqlCeParameter("@TruckCo", TruckCo))
      cmd.Parameters.Add(New SqlServerCe.SqlCeParameter("@NSSType", NSSType))
      cmd.ExecuteNonQuery()

      'We now need to set the docket id

      If Not GetDocketID(DocketNumber, szErrorMessage) Then
        Return False
      Else
        Return True
      End If


    Catch ex As SqlServerCe.SqlCeException
      GetSqlError(ex, szErrorMessage)
    Catch ex As Exception
      szErrorMessage = ex.Message
    Finally
      If cmd IsNot Nothing Then
        cmd.Dispose()
      End If
      cmd = Nothing
    End Try
  End Function

  ''' <summary>
  ''' Loads fldNSSDocketID for the docket number into DocketID. With several matches, the last row
  ''' read wins; with none, DocketID is left unchanged and True is still returned.
  ''' </summary>
  Private Function GetDocketID(ByVal szDocketNumber As String, ByRef szErrorMessage As String) As Boolean
    Dim cmd As SqlServerCe.SqlCeCommand
    Dim drReader As SqlServerCe.SqlCeDataReader
    Try
      Dim commSQL As String
      commSQL = "SELECT fldNSSDocketID FROM tblNSSDocket WHERE fldDocketNumber = @DocketNumber"

      cmd = gcnn.CreateCommand()
      cmd.CommandText = commSQL
      cmd.CommandType = CommandType.Text
      cmd.Parameters.Add(New SqlServerCe.SqlCeParameter("@DocketNumber", szDocketNumber))
      drReader = cmd.ExecuteReader()
      While drReader.Read()
        Me.DocketID = CStr(drReader("fldNSSDocketID"))
      End While

      Return True

    Catch ex As SqlServerCe.SqlCeException
      szErrorMessage = ex.Message
    Finally
      If cmd IsNot Nothing Then
        cmd.Dispose()
      End If
      cmd = Nothing
      If drReader IsNot Nothing AndAlso drReader.IsClosed = False Then
        drReader.Close()
        drReader.Dispose()
      End If
      drReader = Nothing
    End Try
  End Function

  ''' <summary>
  ''' Inserts the scanned bin under DocketID, which must already hold a saved docket's ID because it
  ''' is written straight into the SQL. The yard is the typed 9000-series value when one was
  ''' entered, otherwise the first four characters of the bin number.
  ''' </summary>
  Private Function SaveBin(ByVal sz9000Series As String, ByRef szErrorMessage As String) As Boolean
    Dim cmd As SqlServerCe.SqlCeCommand
    Dim drBin As SqlServerCe.SqlCeDataReader
    Dim szYard As String = ""
    Dim szBinType As String = ""
    Dim szBinNumber As String = ""
    Try

      ' If we have already asked for yard then pass this throught
      If sz9000Series.Length > 0 Then
        szYard = sz9000Series
      Else
        szYard = Mid(Me.BinNumber, 1, 4)
      End If

      cmd = gcnn.CreateCommand()
      cmd.CommandText = "INSERT INTO tblNSSBin (fldNSSDocketID, fldBinNumber, fldBinType, fldYard) " & _
                        "VALUES (" + Me.DocketID + ",@BinNumber,@BinType,@Yard)"
      cmd.Parameters.Add(New SqlServerCe.SqlCeParameter("@BinNumber", Me.BinNumber))
      cmd.Parameters.Add(New SqlServerCe.SqlCeParameter("@BinType", Me.BinType))
      cmd.Parameters.Add(New SqlServerCe.SqlCeParameter("@Yard", szYard))
      cmd.ExecuteNonQuery()

      Return True
    Catch ex As SqlServerCe.SqlCeException
      GetSqlError(ex, szErrorMessage)
    Catch ex As Exception
      szErrorMessage = ex.Message
    Finally
      If cmd IsNot Nothing Then
        cmd.Dispose()
      End If
      cmd = Nothing
      If drBin IsNot Nothing AndAlso drBin.IsClosed = False Then
        drBin.Close()
        drBin.Dispose()
      End If
      drBin = Nothing
    End Try
  End Function

  ''' <summary>
  ''' Joins bins to dockets so the message can name the docket that already holds this bin number.
  ''' It returns on the first match, and True only when no stored bin has this number.
  ''' </summary>
  Private Function pvteDoesThisBinExist(ByVal szBinNumber As String, ByRef szErrorMessage As String) As Boolean
    Dim cmd As SqlServerCe.SqlCeCommand
    Dim drBin As SqlServerCe.SqlCeDataReader
    Try
      Dim commSQL As String
      commSQL = "SELECT tblNSSDocket.fldDocketNumber FROM tblNSSDocket INNER JOIN tblNSSBin ON tblNSSDocket.fldNSSDocketID = tblNSSBin.fldNSSDocketID WHERE tblNSSBin.fldBinNumber = @BinNumber"

      cmd = gcnn.CreateCommand()
      cmd.CommandText = commSQL
      cmd.CommandType = CommandType.Text
      cmd.Parameters.Add(New SqlServerCe.SqlCeParameter("@BinNumber", szBinNumber))
      drBin = cmd.ExecuteReader()
      ' Does this bin exist ?
      While drBin.Read()
        szErrorMessage = "This bin, " + szBinNumber + " alreadly exists on Docket " + drBin("fldDocketNumber") + "."
        Return False
      End While
      Return True
    Catch ex As SqlServerCe.SqlCeException
      szErrorMessage = ex.Message
    Finally
      If cmd IsNot Nothing Then
        cmd.Dispose()
      End If
      cmd = Nothing
      If drBin IsNot Nothing AndAlso drBin.IsClosed = False Then
        drBin.Close()
        drBin.Dispose()
      End If
      drBin = Nothing
    End Try
  End Function

  ''' <summary>
  ''' Returns True when no tblNSSDocket row has this number, and False on the first match without
  ''' touching szErrorMessage. On a query error it returns False with the message set.
  ''' </summary>
  Private Function pvteDoesThisDocketExist(ByVal szDocketNumber As String, ByRef szErrorMessage As String) As Boolean
    Dim cmd As SqlServerCe.SqlCeCommand
    Dim drDocket As SqlServerCe.SqlCeDataReader
    Try
      Dim commSQL As String
      commSQL = "SELECT fldDocketNumber FROM tblNSSDocket WHERE fldDocketNumber = @DocketNumber"

      cmd = gcnn.CreateCommand()

      cmd.CommandText = commSQL
      cmd.CommandType = CommandType.Text
      cmd.Parameters.Add(New SqlServerCe.SqlCeParameter("@DocketNumber", szDocketNumber))
      drDocket = cmd.ExecuteReader()
      ' Does this Docket exist ?
      While drDocket.Read()
        Return False
      End While
      Return True
    Catch ex As SqlServerCe.SqlCeException
      szErrorMessage = ex.Message
    Finally
      If cmd IsNot Nothing Then
        cmd.Dispose()
      End If
      cmd = Nothing
      If drDocket IsNot Nothing AndAlso drDocket.IsClosed = False Then
        drDocket.Close()
        drDocket.Dispose()
      End If
      drDocket = Nothing
    End Try
  End Function

#End Region

#Region "Process"
  'Purpose of this procedure is to retrieve docket datatable from the datbase and perform the necessary formatting.
  Private Function GetBatchedDockets(ByRef szErrorMessage As String) As Boolean
    ' (20131007 - R123) Get a list of the batched dockets
    Dim cmd As SqlServerCe.SqlCeCommand
    Dim adpGetBatchedDockets As New SqlServerCe.SqlCeDataAdapter()
    Dim tblBatchedDockets As New DataTable
    Try
      ' Lists each docket number with its bin count. The inner join leaves out dockets without
      ' bins, and grouping by number merges dockets that share a number, so the rows can differ
      ' from the dockets GetDockets will send.
      cmd = gcnn.CreateCommand()

      ' Retrieve a DataTable into our DataSet. 
      cmd.CommandText = "SELECT tblNSSDocket.fldDocketNumber, COUNT(tblNSSBin.fldNSSBinID) " & _
                        "FROM tblNSSDocket INNER JOIN tblNSSBin ON tblNSSDocket.fldNSSDocketID = tblNSSBin.fldNSSDocketID " & _
                        "GROUP BY tblNSSDocket.fldDocketNumber"
      adpGetBatchedDockets.SelectCommand = cmd
      adpGetBatchedDockets.Fill(tblBatchedDockets)

      FormatBatchedDocketsGrid(tblBatchedDockets, grdBatchedDockets)

      ' txtBatchedDockets, set from this row count, is counted down by ConvertBatchedDataToFile as
      ' each docket is sent.
      grdBatchedDockets.DataSource = tblBatchedDockets

      'Show number of Dockets to deliver
      txtBatchedDockets.Text = CStr(tblBatchedDockets.Rows.Count)

      Return True
    Catch ex As SqlServerCe.SqlCeException
      GetSqlError(ex, szErrorMessage)
    Catch ex As Exception
      szErrorMessage = ex.Message
    Finally
      If adpGetBatchedDockets IsNot Nothing Then
        adpGetBatchedDockets.Dispose()
      End If
      adpGetBatchedDockets = Nothing
      If cmd IsNot Nothing Then
        cmd.Dispose()
      End If
      cmd = Nothing
    End Try
  End Function

  ''' <summary>
  ''' Builds a table style with one text column per DataTable column, each about half the grid wide,
  ''' so the layout expects two columns. For example, a grid 240 wide gives columns 110 wide.
  ''' </summary>
  Private Sub FormatBatchedDocketsGrid(ByVal dt As DataTable, ByVal grd As DataGrid)
    'the number of physical columns will be same as the dataset.table.column count.
    'the datagrid will map the dataset column names to columns
    Dim dgTable As New DataGridTableStyle
    With dgTable
      .MappingName = dt.TableName
    End With
    For Each dc As DataColumn In dt.Columns
      'declare the column as textbox
      Dim dgColumn As New DataGridTextBoxColumn
      With dgColumn
        ' Mid from position 4 drops the first three characters of the header, so "fldDocketNumber"
        ' becomes "DocketNumber".
        .MappingName = dc.Caption
        ' Get rid of the fld from the column header
        .HeaderText = Mid(dc.Caption, 4)
        ' Width should be approximately half the width of the grid  Added 10 into the width to overcome white space
        ' between the two columns.
        .Width = CInt(grd.Width / 2) - 10
        ' The count column has no name of its own
        If dc.Caption = "Column1" Then
          .HeaderText = "Bin Count"
        End If
      End With
      'add this column to the style
      dgTable.GridColumnStyles.Add(dgColumn)

    Next
    'after adding columns to the style, add the style to the data grid.
    grd.TableStyles.Add(dgTable)
  End Sub
#End Region ' Process Batched Dockets

  Private Sub btnBinList_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBinList.Click
    TabControl1.SelectedIndex = 1
  End Sub

  Private Sub btnBinListBack_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBinListBack.Click
    TabControl1.SelectedIndex = 0
  End Sub

  Private Sub btnBinListProcessDockets_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBinListProcessDockets.Click
    ' Processing sends files, so the tab opens only when Atomic.CF.Network.Connected is true.
    If Atomic.CF.Network.Connected Then
      TabControl1.SelectedIndex = 2
    Else
      MsgBox("Please  move back into RF range.", vbExclamation, "Outside RF Range.")
    End If


  End Sub

  ''' <summary>
  ''' Shared by both new-docket buttons.
  ''' </summary>
  Private Sub btnNew_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnNew.Click, btnNewTruck.Click
    NewDocket()
  End Sub
  ''' <summary>
  ''' Closing only detaches the scanners and hides the form; the field values remain until the next
  ''' OpenForm reloads them.
  ''' </summary>
  Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnScreen1Close.Click, Button1.Click
    CloseForm()
  End Sub

  'These events trap the enter key and move on to the next field
  Private Sub txtDocketNumber_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtDocketNumber.KeyDown
    ' Enter moves through Docket, TruckCo, BinLocation, NSSType, ExpectedQuantity, BinType and
    ' back to Docket. Down on the four lookup fields opens the picker.
    If e.KeyCode = Keys.Down Or e.KeyCode = Keys.Enter Then
      If e.KeyCode = Keys.Enter Then
        ' move on to the truck company
        txtTruckCo.Focus()
        txtTruckCo.SelectAll()
      End If
    End If
  End Sub
  Private Sub txtTruckCo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtTruckCo.KeyDown
    If e.KeyCode = Keys.Down Or e.KeyCode = Keys.Enter Then
      If e.KeyCode = Keys.Down Then
        mobjSender = sender
        pvteLoadListbox("TruckCo")
      End If

      If e.KeyCode = Keys.Enter Then
        ' move on to the bin location
        txtBinLocation.Focus()
        txtBinLocation.SelectAll()
      End If
    End If
  End Sub

  Private Sub txtBinLocation_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtBinLocation.KeyDown
    If e.KeyCode = Keys.Down Or e.KeyCode = Keys.Enter Then
      If e.KeyCode = Keys.Down Then
        mobjSender = sender
        pvteLoadListbox("BinLocations")
      End If

      If e.KeyCode = Keys.Enter Then
        ' move on to the nss type
        txtNSSType.Focus()
        txtNSSType.SelectAll()
      End If
    End If
  End Sub

  ''' <summary>
  ''' Sends each stored docket as one file: a header line from CreateHeader, one line per bin from
  ''' CreateBin, then gwebKiwi.SendFile. Any failure returns False at once. PurgeAllDockets runs
  ''' only after every docket is sent, so dockets sent before a failure remain in the local tables.
  ''' </summary>
  Private Function ConvertBatchedDataToFile(ByRef szErrorMessage As String) As Boolean
    Dim sOutput As System.Text.StringBuilder
    Dim colDockets As Collection
    Try
      colDockets = New Collection()

      Const strFileHeader As String = "ski"

      Cursor.Current = Cursors.WaitCursor()

      ' Change to Garnevik type fileformat

      'Get the dockets to be processed.
      lblProcessDockets.Text = "Getting Dockets...."
      If Not GetDockets(colDockets, szErrorMessage) Then
        Return False
      End If

      'For each dockets get the bins.
      Dim objGarnevikBinReceipt As cGarnevikBinReceipt
      Dim sFileName As String
      Dim szUpdateText As String

      For Each objGarnevikBinReceipt In colDockets
        ' The file name is "ski", the docket's Yard, the docket number left-padded with zeros to
        ' 12 characters, the received date and time as yyyyMMddHHmmss, and ".bns". For example,
        ' docket "4512" contributes "000000004512". CDate parses the stored text using the
        ' device's current culture.
        sFileName = strFileHeader + objGarnevikBinReceipt.Yard + objGarnevikBinReceipt.DocketNumber.PadLeft(12, "0"c) + CDate(objGarnevikBinReceipt.ReceivedDate).ToString("yyyyMMddHHmmss") + ".bns"

        'create the file
        lblProcessDockets.Text = "Creating File " + sFileName + "...."
        lblProcessDockets.Update()

        sOutput = New System.Text.StringBuilder

        If Not CreateHeader(objGarnevikBinReceipt, sOutput, szErrorMessage) Then
          Return False
        End If
        'crate all the bins records
        If Not CreateBin(objGarnevikBinReceipt.DocketID, sOutput, szErrorMessage) Then
          Return False
        End If

        lblProcessDockets.Text = "Sending file to KiwiPlus..."
        lblProcessDockets.Update()

        'Send file to Kiwiplus
        If Not BeginEnd.gwebKiwi.SendFile(sFileName, gszDatabaseConnection, sOutput.ToString, localhost1.eFileType.eBinReciept, szErrorMessage) Then
          Return False
        End If

        'Build the update text
        szUpdateText = "Docket " + objGarnevikBinReceipt.DocketNumber + " sent to Kiwiplus." + Chr(13)
        szUpdateText += "Docket Information: " + sOutput.ToString
        sOutput = sOutput.Remove(0, sOutput.Length)

        'Update the number batched dockets textbox
        txtBatchedDockets.Text = CStr(CInt(txtBatchedDockets.Text) - 1)

      Next objGarnevikBinReceipt

      'Purge SQLCE Data
      lblProcessDockets.Text = "Purging Data...."
      lblProcessDockets.Update()
      ' Empties both docket and bin tables; the grid is cleared only when that succeeds.
      If Not PurgeAllDockets(szErrorMessage) Then
        Return False
      Else
        grdBatchedDockets.DataSource = Nothing
        lblProcessDockets.Text = (colDockets.Count.ToString + " Dockets successfully processed.")
        lblProcessDockets.Update()
      End If

      ConvertBatchedDataToFile = True
    Catch ex As System.IO.IOException
      szErrorMessage = ex.Message
    Catch ex As Exception
      szErrorMessage = ex.Message
    Finally
      colDockets = Nothing
      sOutput = Nothing
      Cursor.Current = Cursors.Default()
    End Try
  End Function

  ''' <summary>
  ''' Appends one HDR line: nine fields, each followed by Chr(166), then a line feed. Padding only
  ''' lengthens values: docket "4512" becomes "00004512", truck "AB" becomes "AB" plus two spaces,
  ''' and longer values pass unchanged. The date and time fields both come from the stored received
  ''' date.
  ''' </summary>
  Private Function CreateHeader(ByRef obj As cGarnevikBinReceipt, ByRef strBuilder As System.Text.StringBuilder, ByRef szErrorMessage As String) As Boolean
    'Header

    Try
      strBuilder.Append("HDR" + Chr(166))                 ' <1>  Stores Item type and Deliminator
      strBuilder.Append(obj.DocketNumber.PadLeft(8, "0"c) + Chr(166))   ' <2>  Docket Number
      strBuilder.Append(obj.ExpectedQuantity.ToString + Chr(166))       ' <3>  Expected Quantity
      strBuilder.Append(CDate(obj.ReceivedDate).ToString("yyyyMMdd") + Chr(166))  ' <4>  Receipt Date
      strBuilder.Append(CDate(obj.ReceiptTime).ToString("HHmmss") + Chr(166))     ' <5>  Receipt Time
      strBuilder.Append(obj.TargetLocation + Chr(166))                  ' <6>  Target Location
      strBuilder.Append(obj.TruckingCompany.PadRight(4, " "c) + Chr(166))   ' <7>  Truck ID
      strBuilder.Append("0" + Chr(166))                                 ' <8>   StockCode
      strBuilder.Append(obj.NSSType + Chr(166))                         ' <9>  NSS type
      strBuilder.Append(ControlChars.Lf)

      CreateHeader = True
    Catch ex As Exception
      szErrorMessage = "CreateHeader:" + ex.Message
    End Try
  End Function

  ''' <summary>
  ''' Appends one ITM line per tblNSSBin row of the docket, in reader order. A docket with no bins
  ''' contributes only its header.
  ''' </summary>
  Private Function CreateBin(ByVal lDocketID As Long, ByRef strBuilder As System.Text.StringBuilder, ByRef szErrorMessage As String) As Boolean
    Dim cmd As SqlServerCe.SqlCeCommand
    Dim drBin As SqlServerCe.SqlCeDataReader
    Try

      'Read every record from the tblNSSBin table for this docket
      Dim commSQL As String
      Dim strMessage As String

      commSQL = "SELECT * FROM tblNSSBin WHERE fldNSSDocketID =" + CStr(lDocketID)

      cmd = gcnn.CreateCommand()
      cmd.CommandText = commSQL
      cmd.CommandType = CommandType.Text
      drBin = cmd.ExecuteReader()

      While drBin.Read()
        ' ITM<166><Bin Number><166><Bin Type><166><Yard><166>
        strMessage = "ITM" & Chr(166) & drBin("fldBinNumber") & Chr(166) & drBin("fldBinType") & Chr(166) & drBin("fldYard") & Chr(166) & ControlChars.Lf

        strBuilder.Append(strMessage)

      End While


      CreateBin = True
    Catch ex As SqlServerCe.SqlCeException
      szErrorMessage = "pvteCreateBin :" + ex.Message
    Finally
      If cmd IsNot Nothing Then
        cmd.Dispose()
      End If
      cmd = Nothing
      If drBin IsNot Nothing AndAlso drBin.IsClosed = False Then
        drBin.Close()
        drBin.Dispose()
      End If
      drBin = Nothing
    End Try


  End Function
  ''' <summary>
  ''' Deletes every docket, then every bin; called only after all files have been sent.
  ''' </summary>
  Private Function PurgeAllDockets(ByRef szErrorMessage As String) As Boolean
    Dim cmd As SqlServerCe.SqlCeCommand

    Try

      cmd = gcnn.CreateCommand()
      cmd.CommandText = "DELETE FROM tblNSSDocket"
      cmd.ExecuteNonQuery()
      cmd.Dispose()

      cmd = gcnn.CreateCommand()
      cmd.CommandText = "DELETE FROM tblNSSBin"
      cmd.ExecuteNonQuery()

      Return True
    Catch ex As SqlServerCe.SqlCeException
      szErrorMessage = ex.Message
    Catch ex As Exception
      szErrorMessage = ex.Message
    Finally
      If cmd IsNot Nothing Then
        cmd.Dispose()
      End If
      cmd = Nothing
    End Try
  End Function
  ''' <summary>
  ''' Reads every stored docket into cGarnevikBinReceipt objects. ReceiptTime is derived by parsing
  ''' fldRecievedDate with CDate, so that text must parse in the current culture. Only
  ''' SqlCeException is caught here, so a failed conversion reaches the caller's handler.
  ''' </summary>
  Private Function GetDockets(ByRef colDockets As Collection, ByRef szErrorMessage As String) As Boolean
    Dim cmd As SqlServerCe.SqlCeCommand
    Dim drDockets As SqlServerCe.SqlCeDataReader
    Try

      Dim commSQL As String

      commSQL = "SELECT * from tblNSSDocket"

      cmd = gcnn.CreateCommand()
      cmd.CommandText = commSQL
      cmd.CommandType = CommandType.Text

      drDockets = cmd.ExecuteReader()

      Dim objGarnevikBinReceipt As cGarnevikBinReceipt


      'fill the collection with all dockets
      Do While drDockets.Read()
        objGarnevikBinReceipt = New cGarnevikBinReceipt()
        objGarnevikBinReceipt.DocketID = CInt(drDockets("fldNSSDocketID"))
        objGarnevikBinReceipt.DocketNumber = CStr(drDockets("fldDocketNumber"))
        objGarnevikBinReceipt.ExpectedQuantity = CLng(drDockets("fldExpectedQuantity"))
        objGarnevikBinReceipt.ReceivedDate = CStr(drDockets("fldRecievedDate"))
        objGarnevikBinReceipt.ReceiptTime = CDate(objGarnevikBinReceipt.ReceivedDate).ToLongTimeString
        objGarnevikBinReceipt.TargetLocation = CStr(drDockets("fldTargetLocation"))
        objGarnevikBinReceipt.TruckingCompany = CStr(drDockets("fldTruckingCompany"))
        objGarnevikBinReceipt.NSSType = CStr(drDockets("fldNSSType"))
        colDockets.Add(objGarnevikBinReceipt)

        objGarnevikBinReceipt = Nothing
      Loop

      Return True
    Catch ex As SqlServerCe.SqlCeException
      szErrorMessage = "pvteGetDockets :" + ex.Message
    Finally
      If cmd IsNot Nothing Then
        cmd.Dispose()
      End If
      cmd = Nothing
      If drDockets IsNot Nothing AndAlso drDockets.IsClosed = False Then
        drDockets.Close()
        drDockets.Dispose()
      End If
      drDockets = Nothing
    End Try
  End Function

  Private Sub btnConvertToFile_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnConvertToFile.Click
    Dim szErrorMessage As String
    ' The message comes from whichever step of ConvertBatchedDataToFile stopped the run.
    If Not ConvertBatchedDataToFile(szErrorMessage) Then
      MsgBox(szErrorMessage, 16, "Convert Dockets to File")
    End If
  End Sub

  ''' <summary>
  ''' The menu shows only on tab 0. Tabs 1 and 2 reload their data every time they open, so they
  ''' reflect the latest saves and deletions.
  ''' </summary>
  Private Sub TabControl1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
    Dim szErrorMessage As String = ""
    Select Case TabControl1.SelectedIndex
      Case 0 ' new
        If Menu Is Nothing Then
          Menu = myMainMenu
        End If
      Case 1 ' view
        ' get the list of dockets
        Me.Menu = Nothing
        If Not GetDocketList(szErrorMessage) Then
          MsgBox("GetDocketList" + szErrorMessage)
        End If
      Case 2 ' Process
        ' load the data grid of batched dockets
        Me.Menu = Nothing
        If Not GetBatchedDockets(szErrorMessage) Then
          MsgBox("GetBatchedDockets :" + szErrorMessage)
        End If
      Case 3 ' select tab
        Me.Menu = Nothing
    End Select
  End Sub

  Private Sub txtNSSType_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtNSSType.KeyDown
    If e.KeyCode = Keys.Down Or e.KeyCode = Keys.Enter Then
      If e.KeyCode = Keys.Down Then
        mobjSender = sender
        pvteLoadListbox("NSSType")
      End If

      If e.KeyCode = Keys.Enter Then
        ' move on to the expected quantity
        txtExpectedQuantity.Focus()
        txtExpectedQuantity.SelectAll()
      End If
    End If
  End Sub

  Private Sub txtBinType_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtBinType.KeyDown
    If e.KeyCode = Keys.Down Or e.KeyCode = Keys.Enter Then
      If e.KeyCode = Keys.Down Then
        mobjSender = sender
        pvteLoadListbox("BinTypes")
      End If

      If e.KeyCode = Keys.Enter Then
        ' move on to the docket number
        txtDocketNumber.Focus()
        txtDocketNumber.SelectAll()
      End If
    End If
  End Sub

  ''' <summary>
  ''' Handles Enter only, because expected quantity has no picker.
  ''' </summary>
  Private Sub txtExpectedQuantity_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtExpectedQuantity.KeyDown
    If e.KeyCode = Keys.Enter Then
      ' move on to the bin type
      txtBinType.Focus()
      txtBinType.SelectAll()
    End If
  End Sub

#End Region

End Class

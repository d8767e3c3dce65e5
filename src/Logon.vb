Partial Public Class Logon

    ''' <summary>
    ''' Only the designer-generated controls are built here; the list binding, remembered values and
    ''' device-specific layout are applied later by OpenForm, which must be called before the form
    ''' is usable.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Private mGetDatabaseNameListAsyncResult As IAsyncResult

    Private mbExitApplication As Boolean
    Private mdstDatabaseList As DataSet
    Private myMainMenu As Windows.Forms.MainMenu

    Public Event CloseApplicaton()

    ''' <summary>
    ''' While True, lstConnections_SelectedIndexChanged returns at once, so binding and preselecting
    ''' a database during OpenForm does not toggle the logon field visibility.
    ''' </summary>
    Private mbFormIsLoading As Boolean = False

    ''' <summary>
    ''' Binds the database list, restores the last user and database, applies the layout for the
    ''' current device type, then shows the form. The list must be populated before
    ''' DatabaseConnection is set, because that setter searches the bound items.
    ''' </summary>
    Public Sub OpenForm()
        mbFormIsLoading = True
        If Not OnOpenFormCheck(20) Then
        End If

        pvtePopulateDatabaseConnections()
        Me.LogonName = gobjSetting.LogonLastUserName
        Me.DatabaseConnection = gobjSetting.LogonLastDatabaseConnection


        ' The global user and connection are cleared so that nothing from a previous session is
        ' left until pvteProcessLogon sets them again after a successful logon.
        gszUserName = ""
        gszDatabaseConnection = ""

        ' The first database is taken only when the remembered one is not in the list.
        If lstConnections.Items.Count > 0 AndAlso lstConnections.SelectedIndex < 0 Then
            ' The DatabaseConnection setter leaves SelectedIndex at -1 when the remembered code is
            ' not found. For example, with three databases and no match, the first row is selected
            ' so that FormIsValid does not reject the form for lack of a selection.
            lstConnections.SelectedIndex = 0
        End If

        If gobjSetting.IsCV30 Then
            Call CV30Logon()

        End If
        If gobjSetting.IsCV31 Then
            PictureBox1.Visible = False
            Call ResizeScreenForCV31(Me, True, 0, 0, False)
        End If

        If gobjSetting.IsWinCE Then
            ' The WinCE layout puts the rows 24 pixels apart at 32, 56 and 80, and places the list
            ' at 96, directly under the database label.
            Label1.Location = New Point(Label1.Location.X, 32)
            txtLogon.Location = New Point(txtLogon.Location.X, 32)
            Label2.Location = New Point(Label2.Location.X, 56)
            txtPassword.Location = New Point(txtPassword.Location.X, 56)
            lblDatabaseConnection.Location = New Point(lblDatabaseConnection.Location.X, 80)
            lstConnections.Location = New Point(lstConnections.Location.X, 96)

        End If

        ' Devices other than VC5090 get an empty main menu attached to the form. The VC5090 branch
        ' instead enlarges the buttons.
        If gobjSetting.IsVC5090 Then
            Call VC5090Logon()
        Else
            myMainMenu = New Windows.Forms.MainMenu
            Me.Menu = myMainMenu
        End If

        ' Focus goes to the name box when no remembered user was restored, and otherwise to the
        ' password box, so a returning user only types a password.
        If Me.txtLogon.Text.Length = 0 Then
            Me.txtLogon.Focus()
        Else
            Me.txtPassword.Focus()
        End If

        Me.Text = GetFormText()
        Me.Show()
        mbFormIsLoading = False

    End Sub
    ''' <summary>
    ''' The list is widened and the two buttons are enlarged with a bold font, placed side by side
    ''' at y 180. The logon button covers x 8 to 116, and the exit button starts at 125, leaving a 9
    ''' pixel gap.
    ''' </summary>
    Private Sub VC5090Logon()
        lstConnections.Size = New System.Drawing.Size(224, 93)
        cmdLogon.Size = New System.Drawing.Size(108, 48)
        cmdLogon.Font = New Drawing.Font("Microsoft Sans Serif", 10, FontStyle.Bold)

        cmdLogon.Location = New System.Drawing.Point(8, 180)

        cmdExit.Size = New System.Drawing.Size(108, 48)
        cmdExit.Font = New Drawing.Font("Microsoft Sans Serif", 10, FontStyle.Bold)
        cmdExit.Location = New System.Drawing.Point(125, 180)

    End Sub
    ''' <summary>
    ''' Sets a fixed layout for a 328 by 216 form. Labels sit at x 48 and the text boxes at x 112,
    ''' on rows 24 pixels apart (6 and 30). The list and buttons are stacked below them, and the
    ''' picture box and progress bar go at the bottom.
    ''' </summary>
    Private Sub CV30Logon()
        Dim thePoint As Point
        Dim theSize As New Size(328, 216)

        Size = theSize


        thePoint = New Point(48, 6)
        Label1.Location = thePoint

        thePoint = New Point(112, 6)

        theSize = New Size(160, 20)

        txtLogon.Location = thePoint
        txtLogon.Size = theSize


        thePoint = New Point(48, 30)
        Label2.Location = thePoint

        thePoint = New Point(112, 30)

        theSize = New Size(160, 20)

        txtPassword.Location = thePoint
        txtPassword.Size = theSize

        thePoint = New Point(48, 54)
        theSize = New Size(224, 16)

        lblDatabaseConnection.Location = thePoint
        lblDatabaseConnection.Size = theSize

        thePoint = New Point(48, 70)
        theSize = New Size(224, 54)

        lstConnections.Location = thePoint
        lstConnections.Size = theSize

        thePoint = New Point(48, 126)
        theSize = New Size(104, 24)

        cmdLogon.Location = thePoint
        cmdLogon.Size = theSize

        thePoint = New Point(168, 126)
        theSize = New Size(104, 24)

        cmdExit.Location = thePoint
        cmdExit.Size = theSize

        thePoint = New Point(40, 152)
        theSize = New Size(240, 40)

        PictureBox1.Location = thePoint
        PictureBox1.Size = theSize

        cmdLogon.Text = "Login"
        cmdExit.Text = "Exit"

        thePoint = New Point(48, 192)
        prgLocations.Location = thePoint

    End Sub
    ''' <summary>
    ''' The checks run in a fixed order: the connection-name prefix test first, then an empty logon
    ''' name, then no selected database. The first failure fills szErrormessage and returns False,
    ''' and the caller shows that message.
    ''' </summary>
    Public Function FormIsValid(ByRef szErrormessage As String) As Boolean
        'check a last of the form elements and verify that they constain a proper entry

        If UCase(Mid(Me.lstConnections.Text, 1, 5)) = "DALVATRO" Then
            Return True
        End If

        If Len(Me.LogonName) <= 0 Then
            szErrormessage = "Please enter a Logon Name."
            Return False
        End If

        If lstConnections.SelectedIndex <= -1 Then
            szErrormessage = "Please select the Database you want to connect to."
            Return False
        End If

        Return True
    End Function
    ''' <summary>
    ''' Settings are saved before the close event is raised. A failed save is only reported, and the
    ''' event is still raised.
    ''' </summary>
    Public Sub CloseForm()
        If Not gobjSetting.SaveSettings(GetPermanentMemoryPath) Then
            MsgBox("Failed to save your current settings.", MsgBoxStyle.Exclamation, "Kiwi RF")
        End If

        RaiseEvent CloseApplicaton()
    End Sub

    Private Sub cmdLogon_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdLogon.Click
        Call pvteProcessLogon()
    End Sub
    ''' <summary>
    ''' The form is validated first, then the logon is attempted, and only on success are the
    ''' settings and globals updated and the main menu opened. Failures from validation show a
    ''' message box, while failures from the logon itself go to ApplicationErrorHandler.
    ''' </summary>
    Private Sub pvteProcessLogon()
        Dim szErrormessage As String
        Dim lmnu As MainMenu

        If Not FormIsValid(szErrormessage) Then
            MsgBox(szErrormessage, MsgBoxStyle.Exclamation, "Kiwi RF")

        ElseIf Not pvteProcessLogon(LogonName, Password, DatabaseConnection, szErrormessage) Then
            ApplicationErrorHandler("Logon", "pvteProcessLogon", szErrormessage, True)
        Else

            ' The settings file is rewritten only when the user or database differs from the
            ' remembered pair, so repeated logons with the same pair do not trigger a save.
            If (LogonName <> gobjSetting.LogonLastUserName) Or _
                (DatabaseConnection <> gobjSetting.LogonLastDatabaseConnection) Then
                gobjSetting.LogonLastUserName = LogonName
                gobjSetting.LogonLastDatabaseConnection = DatabaseConnection
                If Not gobjSetting.SaveSettings(GetPermanentMemoryPath) Then
                    MsgBox("Failed to save your current settings.", MsgBoxStyle.Exclamation, "Kiwi RF")
                End If
            End If
            ' The list position is turned into a class number capped at 2. Index 0 gives 1, index
            ' 1 gives 2, and index 4 gives 5, which is then cut back to 2.
            gobjSetting.DatabaseClass = lstConnections.SelectedIndex + 1
            If gobjSetting.DatabaseClass > 2 Then
                gobjSetting.DatabaseClass = 2

            End If

            gszDatabaseConnection = DatabaseConnection
            gszUserName = LogonName
            ' The password box is cleared before the main menu opens, so the form does not keep
            ' the typed password if it is shown again.
            Password = ""

            lmnu = New MainMenu
            lmnu.OpenForm()

        End If

    End Sub

    Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        Call CloseForm()
    End Sub

    Public Property LogonName() As String
        Get
            Return txtLogon.Text
        End Get
        Set(ByVal Value As String)
            txtLogon.Text = Value
        End Set
    End Property

    Public Property Password() As String
        Get
            Return txtPassword.Text
        End Get
        Set(ByVal Value As String)
            txtPassword.Text = Value
        End Set
    End Property

    ''' <summary>
    ''' The getter returns the first column of the selected row of the bound Connections table. When
    ''' nothing is selected, Exit Property returns Nothing for this String.
    ''' </summary>
    Public Property DatabaseConnection() As String
        Get
            Dim drvItem As DataRowView
            Dim drw As DataRow

            With Me.lstConnections
                If .SelectedIndex < 0 Then Exit Property
                drvItem = .SelectedItem
                drw = drvItem.Row

                Return drw.Item(0)
            End With

        End Get
        Set(ByVal Value As String)
            Dim intIndex As Integer
            Dim drvItem As DataRowView
            Dim drw As DataRow

            ' The selection is cleared first, so an unmatched value leaves no database selected
            ' rather than keeping the previous one.
            Me.lstConnections.SelectedIndex = -1

            ' The search is linear and stops at the first row whose first column equals the value,
            ' so with duplicate codes the earliest row wins.
            For intIndex = 0 To Me.lstConnections.Items.Count - 1
                drvItem = Me.lstConnections.Items(intIndex)
                drw = drvItem.Row
                If CStr(drw.Item(0)) = Value Then
                    Me.lstConnections.SelectedIndex = intIndex
                    Exit For
                End If
            Next
        End Set
    End Property

    Public ReadOnly Property ExitApplication() As Boolean
        Get
            Return mbExitApplication
        End Get
    End Property

    ''' <summary>
    ''' Reads two keys from the local system table into the ByRef arguments. Each reader loop keeps
    ''' overwriting its value, so with rows ordered by fldKeyID ascending, the row with the highest
    ''' fldKeyID wins. A key with no rows leaves its argument unchanged.
    ''' </summary>
    Private Function GetValuesFromSystemTable(ByRef szSystemID As String, ByRef szLocationVersion As String, ByRef szErrorMessage As String) As Boolean
        Dim lngCount As Long
        Dim szSql As String
        Dim ocmdRow As SqlServerCe.SqlCeCommand

        Dim odtrRow As SqlServerCe.SqlCeDataReader

        Try
            szSql = "SELECT fldKeyValue FROM tblSystem WHERE fldKeyName ='SystemID'" & _
                " Order By fldKeyID ASC"
            ocmdRow = gcnn.CreateCommand
            ocmdRow.CommandText = szSql
            ocmdRow.CommandType = CommandType.Text

            odtrRow = ocmdRow.ExecuteReader()

            While odtrRow.Read
                szSystemID = odtrRow("fldKeyValue")
            End While

            szSql = "SELECT fldKeyValue FROM tblSystem WHERE fldKeyName ='LocationVersion'" & _
                " Order By fldKeyID ASC"

            ocmdRow = gcnn.CreateCommand
            ocmdRow.CommandText = szSql
            ocmdRow.CommandType = CommandType.Text

            odtrRow = ocmdRow.ExecuteReader()

            While odtrRow.Read
                szLocationVersion = odtrRow("fldKeyValue")
            End While

            ' A SqlCeException falls through to the end of the function, which then returns False
            ' with the exception text in szErrorMessage.
            Return True

        Catch odbEx As SqlServerCe.SqlCeException
            szErrorMessage = odbEx.Message
        Finally

            If Not ocmdRow Is Nothing Then
                ocmdRow.Dispose()
            End If

            ocmdRow = Nothing

            If Not odtrRow Is Nothing Then

                If Not odtrRow.IsClosed Then
                    odtrRow.Close()
                    odtrRow.Dispose()
                End If
            End If

            odtrRow = Nothing

        End Try

    End Function

    ''' <summary>
    ''' Performs the full logon. It authenticates through the web service when connected and sets
    ''' gnSecurity, then refreshes the client flags, warns about storage, and finally writes the
    ''' database and user records into the local store. Any exception is turned into a False result
    ''' with a prefixed message, and the cursor is restored in Finally on every path.
    ''' </summary>
    Private Function pvteProcessLogon(ByVal szLogonName As String, ByVal szPassword As String, ByVal szConnection As String, ByRef szErrormessage As String) As Boolean
        Dim lngSpace As ULong
        Dim lngHeap As Long
        Dim lngMainMemory As Long
        Dim lngTotalMemory As ULong
        Dim lngThreshold As ULong
        Dim szError As String
        Dim bFreespace As Boolean

        Dim ousr As KiwiUser
        Dim odb As KiwiDatabase
        Dim nSecurity As Integer
        Dim szClientNames As String

        Try
            Dim nLevel As Integer
            Dim szLocationDetails As String
            Dim szLocationVersion As String
            Dim szSystemID As String


            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

            ' IsAvo is decided here from the same five-character prefix test used by FormIsValid.
            ' It selects between the web-service logon and a fixed security level, and it controls
            ' whether local records are written later.
            If UCase(Mid(Me.lstConnections.Text, 1, 5)) = "DALVATRO" Then
                gobjSetting.IsAvo = True
            Else
                gobjSetting.IsAvo = False
            End If

            If gobjRFConnection.IsConnected Then
                nLevel = 0
                gbUseZILFirstPallet = gobjSetting.IgnoreDatabase
                WriteToLog("Logon", String.Format("gbUseZILFirstPallet={0}", gbUseZILFirstPallet), False)

                Try

                    ' RFID logon applies only to CV30 or CV31 devices with RFID enabled. After it
                    ' succeeds, the RFID details must also be saved to the device, or the logon
                    ' fails.
                    If (gobjSetting.IsCV30 Or gobjSetting.IsCV31) And gobjSetting.IsRFID = True Then
                        If Not gwebKiwi.ProcessRFIDLogon(szLogonName, szPassword, szConnection, nLevel, szErrormessage, gobjSetting.DeviceIPAddress) Then
                            ' A failed call that left no message gets a generic one, so the caller
                            ' never shows an empty error.
                            If szErrormessage Is Nothing Then
                                szErrormessage = "Invalid logon, please check your Username/Password and Database connection."
                            End If
                            Return False
                        End If

                        If SaveRFIDDetailsToDevice(szLogonName, RFIDModes.Logon.ToString, szErrormessage) = False Then
                            Return False
                        End If

                    Else

                        If gobjSetting.IsAvo = True Then

                            nLevel = 256

                        Else
                            If Not gwebKiwi.ProcessLogon(szLogonName, szPassword, szConnection, nLevel, szLocationDetails, gobjSetting.DeviceIPAddress, gbUseZILFirstPallet, szErrormessage) Then

                                If szErrormessage Is Nothing Then
                                    szErrormessage = "Invalid logon, please check your Username/Password and Database connection."
                                End If

                                Return False
                            End If
                            ' Any exception in this block is swallowed. For example, when
                            ' szLocationDetails has no comma, indexing (1) throws, and szSystemID
                            ' and szLocationVersion are left unset before CompareVersions.
                            Try
                                If gobjSetting.IsAvo = False Then
                                    ' When the local system table cannot be read, the stored
                                    ' values fall back to "NONE" and "0". With the stored version
                                    ' at 0, any served location version above 0 will offer a
                                    ' download.
                                    If GetValuesFromSystemTable(gszSystemID, gszLocationVersion, szErrormessage) = False Then
                                        ApplicationErrorHandler("Logon", "GetValuesFromSystemTable", szErrormessage, True)
                                        gszSystemID = "NONE"
                                        gszLocationVersion = "0"
                                    End If

                                    ' The served details are split on commas: "SYS1,7" gives
                                    ' system ID "SYS1" and location version "7".
                                    szSystemID = szLocationDetails.Split(",")(0)
                                    szLocationVersion = szLocationDetails.Split(",")(1)
                                End If

                            Catch ex As Exception

                            End Try

                            If Not CompareVersions(szLogonName, szConnection, szSystemID, szLocationVersion, szErrormessage) Then
                                ApplicationErrorHandler("Logon", "CompareVersion", szErrormessage, True)
                                Return False

                            End If

                            gobjSetting.LogonLastPassword = Password


                        End If

                    End If

                    ' The level reported by the logon becomes the global security level. If an
                    ' exception escapes the inner block, the level is set to 8 after the message
                    ' is shown, and the logon is not failed.
                    gnSecurity = nLevel

                Catch ex As Exception
                    'userlevel of 0 is an invalid logon
                    'if the webservice is not found, then a NULL value is returned for the userlevel
                    MsgBox(ex.Message)
                    gnSecurity = 8
                End Try

                gobjSetting.IsMelnoTia = False
                ' The second client flag is only queried when the first GetClient call succeeds.
                ' Each failed call forces its flag to False, so a web-service error never leaves a
                ' stale True.
                If Not gwebKiwi.GetClient(szLogonName, szConnection, "Melnotia", gobjSetting.IsMelnoTia, szErrormessage) Then

                    gobjSetting.IsMelnoTia = False

                Else

                    If Not gwebKiwi.GetClient(szLogonName, szConnection, "MELNOTIAMARSHALL", gobjSetting.IsMelnoTiaMarshallRoad, szErrormessage) Then
                        gobjSetting.IsMelnoTiaMarshallRoad = False
                    End If
                End If

                If Not gwebKiwi.GetClient(szLogonName, szConnection, "Garnevik", gobjSetting.IsGarnevik, szErrormessage) Then

                    gobjSetting.IsGarnevik = False

                End If

            Else
                ' When there is no RF connection, the web logon is skipped entirely and the
                ' security level is set to 8.
                gnSecurity = 8
            End If


            Dim szMemoryWarning As String

            szMemoryWarning = ""
            ' A failure to read the free space is reported but does not stop the logon.
            If Not GetFreeSpace(lngTotalMemory, lngThreshold, lngSpace, bFreespace, szErrormessage) Then
                ApplicationErrorHandler("Logon", "pvteProcessLogon", szErrormessage, True)
            Else
                If bFreespace Then

                    Dim lngFreeSpace As Long = lngTotalMemory
                    ' There are two warning levels. A value of 50 gives the critical message, 500
                    ' gives the low message, and 1000 or more gives no warning.
                    If lngFreeSpace < 100 Then
                        szMemoryWarning = "Permanent Storage Memory is critically low, Database MUST be moved to RAM."
                    ElseIf lngFreeSpace < 1000 Then
                        szMemoryWarning = "Permanent Storage Memory is getting low."
                    End If

                    If szMemoryWarning.Length > 0 Then
                        MsgBox(szMemoryWarning)
                    End If
                End If
            End If


            ' The database record is opened first because the user record is keyed by its
            ' DatabaseID. The user's name, password and database are then saved locally, and a
            ' failure at either step fails the logon.
            If gobjSetting.IsAvo = False Then
                odb = New KiwiDatabase
                With odb
                    If Not .OpenRecord(gcnn, szConnection, szErrormessage) Then
                        Return False
                    End If
                End With


                ousr = New KiwiUser
                With ousr
                    If Not .OpenRecord(gcnn, szLogonName, szPassword, odb.DatabaseID, szErrormessage) Then
                        Return False
                    End If
                    .Username = szLogonName
                    .Password = szPassword
                    .DatabaseID = odb.DatabaseID

                    If Not .SaveRecord(gcnn, szErrormessage) Then Return False
                End With
            End If


            Return True
        Catch ex As Exception
            szErrormessage = "Logon.pvteProcessLogon:" & ex.Message
        Finally
            System.Windows.Forms.Cursor.Current = Cursors.Default

        End Try

    End Function
    ''' <summary>
    ''' Compares the served system ID and location version with the stored globals, asking the user
    ''' before acting on either. A confirmed site change saves the new ID and resets the stored
    ''' version to 0. This forces the version check that follows to offer a download whenever the
    ''' served version is above 0. An exception shows a message and returns False.
    ''' </summary>
    Private Function CompareVersions(ByVal szUserName As String, ByVal szDatabase As String, ByRef szSystemID As String, ByRef szLocationVersion As String, ByRef szErrorMessage As String) As Boolean
        Dim lngRowCount As Integer

        Try
            ' Only characters 2 to 4 are compared. "S001A" and "S002A" give "001" and "002" and
            ' prompt for a site change, while "S001A" and "T001B" both give "001" and do not.
            If Microsoft.VisualBasic.Mid(gszSystemID, 2, 3) <> Microsoft.VisualBasic.Mid(szSystemID, 2, 3) Then
                If MsgBox("The device has moved from " & gszSystemID & " to " & szSystemID & ", is this correct?", _
                    MsgBoxStyle.YesNo, _
                    "Site Change") = MsgBoxResult.Yes Then

                    If Not SaveSystemSetting("SystemID", szSystemID, szErrorMessage) Then
                        Return False
                    Else
                        gszSystemID = szSystemID
                        gszLocationVersion = 0
                    End If
                End If
            End If

            ' Both versions are compared as integers. Served "5" against stored "3" prompts for a
            ' download, while served "3" against stored "3" does nothing.
            If CInt(szLocationVersion) > CInt(gszLocationVersion) Then
                If MsgBox("New Locations are available to download. Current version is " & gszLocationVersion & _
                     ", new version is " & szLocationVersion & ". Download now?", _
                     MsgBoxStyle.YesNo, _
                      "Download New locations") = MsgBoxResult.Yes Then

                    If Not RetrieveLocations(szUserName, szDatabase, lngRowCount, prgLocations, szErrorMessage) Then
                        Return False
                    End If
                    ' The new version is saved only after the locations have been imported, so a
                    ' failed download leaves the old version stored and the prompt appears again
                    ' at the next logon.
                    If Not SaveSystemSetting("LocationVersion", szLocationVersion, szErrorMessage) Then
                        Return False
                    Else
                        gszLocationVersion = szLocationVersion
                    End If
                End If
            End If

            Return True
        Catch ex As Exception
            MsgBox("CompareVersions :" & ex.Message)
        End Try
    End Function
    ''' <summary>
    ''' Downloads the location rows before purging the local table, so a failed download keeps the
    ''' existing rows. If the import fails after the purge, the local rows are already gone. The
    ''' progress bar is sized to the row count and is hidden again in Finally.
    ''' </summary>
    Public Function RetrieveLocations(ByVal szUser As String, ByVal szDatabase As String, ByRef nNumberofRows As Integer, ByRef prgProgress As ProgressBar, ByRef szErrorMessage As String) As Boolean
        Dim odst As DataSet
        Try
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
            prgProgress.Visible = True

            prgProgress.Value = 0

            odst = New DataSet

            If Not gwebKiwi.GetLocations(szUser, szDatabase, odst, szErrorMessage) Then
                Return False
            End If

            If Not Row.PurgeRows(gcnn, szErrorMessage) Then
                Return False
            End If

            nNumberofRows = odst.Tables(0).Rows.Count
            prgProgress.Maximum = nNumberofRows

            If Not Row.ImportRowDataset(gcnn, odst, prgProgress, szErrorMessage) Then
                Return False
            End If

            Return True

        Catch ex As Exception
            ApplicationErrorHandler("Settings", "RetrieveLocations", ex.Message, True)

        Finally
            System.Windows.Forms.Cursor.Current = Cursors.Default
            prgProgress.Visible = False
        End Try
    End Function
    ''' <summary>
    ''' When connected, the server list is used to refresh the local database table. If the web call
    ''' throws, the local table is used instead. When offline with no local databases, the user is
    ''' offered batch mode, which creates a local database and user before the list is reread.
    ''' </summary>
    Private Function pvtePopulateDatabaseConnections() As Boolean
        Dim dst As DataSet
        Dim szErrormessage As String

        Try
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
            mdstDatabaseList = New DataSet

            If gobjRFConnection.IsConnected Then
                Try
                    If Not gwebKiwi.GetDatabaseNameList(dst, szErrormessage) Then

                        ApplicationErrorHandler("pvtePopulateDatabaseConnections", "GetDatabaseNameList", szErrormessage, True)
                        ' Leaving here returns False without binding the list, so OpenForm
                        ' continues with an empty database list.
                        Exit Function
                    Else
                        pvteUpdateKiwiDatabases(dst)
                    End If
                Catch ex As Exception
                    dst = KiwiDatabase.GetKiwiDatabaseList(gcnn)

                End Try

            Else
                'Look for existing lednames
                dst = KiwiDatabase.GetKiwiDatabaseList(gcnn)

                If dst.Tables(0).Rows.Count < 1 Then
                    Dim intResult As MsgBoxResult
                    intResult = MsgBox("Unable to retrieve Kiwi Database settings from RF Server. Do you want to work in batch mode?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Kiwi RF")
                    If intResult = MsgBoxResult.Yes Then
                        If Not CreateBatchDatabaseAndUser(szErrormessage) Then
                            ApplicationErrorHandler("Logon", "pvtePopulateDatabaseConnections", szErrormessage, True)
                            Return False
                        End If
                        dst = KiwiDatabase.GetKiwiDatabaseList(gcnn)

                    End If
                End If
            End If

            Call pvtePopulateListboxDatabaseConnections(dst)

        Catch ex As Exception
            ApplicationErrorHandler("Logon", "pvtePopulateDatabaseConnections", ex.Message, True)

        Finally
            System.Windows.Forms.Cursor.Current = Cursors.Default
        End Try

    End Function

    ''' <summary>
    ''' Rows 0 and 1 get light blue and light green backgrounds, and every other row is white. The
    ''' text is drawn in bold, offset 2 pixels from the left edge.
    ''' </summary>
    Private Sub lst_DrawItem(ByVal sender As Object, ByVal e As OpenNETCF.Windows.Forms.DrawItemEventArgs) Handles lst.DrawItem
        Dim c As Color

        Select Case e.Index
            Case 0
                c = Color.LightBlue
            Case 1
                c = Color.LightGreen
            Case Else
                c = Color.White
        End Select

        e.DrawBackground(c)
        Dim myFont As New Drawing.Font(Me.Font.Name, Me.Font.Size, FontStyle.Bold)
        e.Graphics.DrawString(lst.Items(e.Index).ToString, myFont, New SolidBrush(Color.Black), e.Bounds.X + 2, e.Bounds.Y)

    End Sub

    ''' <summary>
    ''' Synchronises the local database table with the served Connections rows. Every row is first
    ''' marked inactive, then each served code is opened, updated and marked active, and any row
    ''' still inactive is deleted. Any failure, including an exception, returns False.
    ''' </summary>
    Private Function pvteUpdateKiwiDatabases(ByRef dst As DataSet) As Boolean
        Dim ocmdRow As SqlServerCe.SqlCeCommand
        Dim szSql As String
        Dim odtr As DataRow
        Dim szErrormessage As String
        Dim odb As KiwiDatabase
        Try
            szSql = "UPDATE tblKiwiDatabase SET fldActive = 0"
            ocmdRow = gcnn.CreateCommand
            ocmdRow.CommandText = szSql
            ocmdRow.ExecuteNonQuery()

            If dst.Tables.Count > 0 Then

                For Each odtr In dst.Tables("Connections").Rows
                    odb = New KiwiDatabase
                    If Not odb.OpenRecord(gcnn, odtr.Item("Code"), szErrormessage) Then
                        ApplicationErrorHandler("Logon", "pvteUpdateKiwiDatabase", szErrormessage, True)

                        Return False
                    End If

                    odb.Code = CType(odtr.Item("Code"), String)
                    odb.Description = CType(odtr.Item("Description"), String)
                    odb.Active = True

                    If Not odb.SaveRecord(gcnn, szErrormessage) Then
                        ' A save error whose message starts with 25501 ends the method with True.
                        ' The remaining served rows are then not processed and the delete of
                        ' inactive rows is not run.
                        If Mid(szErrormessage, 1, 5).ToString = "25501" Then
                            Return True
                        Else
                            ApplicationErrorHandler("Logon", "pvteUpdateKiwiDatabase", szErrormessage, True)

                            Return False
                        End If

                    End If

                Next
            End If

            szSql = "DELETE tblKiwiDatabase WHERE fldActive = 0"
            ocmdRow.CommandText = szSql
            ocmdRow.ExecuteNonQuery()
            ocmdRow.Dispose()

            Return True

        Catch ex As Exception
            ApplicationErrorHandler("Logon", "pvteUpdateKiwiDatabases", ex.Message, True)

        End Try
    End Function
    ''' <summary>
    ''' Escape closes the form and F1 runs the logon. The Boolean results are converted to Integer,
    ''' and the only caller, lstConnections_KeyDown, ignores the returned value.
    ''' </summary>
    Private Function pvteKeyPreview(ByVal KeyCode As Keys) As Integer

        Select Case KeyCode
            Case Keys.Escape

                Call CloseForm()


            Case Keys.F1

                pvteProcessLogon()
                Return True

            Case Else
                Return False
        End Select
    End Function


    ''' <summary>
    ''' The Code column is the value and the Description column is shown. The DatabaseConnection
    ''' property reads the first column of the same rows.
    ''' </summary>
    Private Sub pvtePopulateListboxDatabaseConnections(ByRef dst As DataSet)
        With Me.lstConnections
            .DataSource = dst.Tables("Connections")
            .ValueMember = "Code"
            .DisplayMember = "Description"
            .Update()
        End With
    End Sub
    Private Sub PopulateListboxDatabaseConnections(ByRef dst As DataSet)
        With Me.lst
            .DataSource = dst.Tables("Connections")
            .DisplayMember = "Description"
            .Update()
        End With
    End Sub

    Private Sub txtLogon_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtLogon.KeyPress

        ' Two character codes are deliberately passed over with no action. Enter moves to the
        ' password box with its text selected, so retyping replaces it.
        Dim keyascii As Integer = AscW(e.KeyChar)
        If keyascii = 134 Then
        ElseIf keyascii = 0 Then
        ElseIf keyascii = Keys.Enter Then
            Me.txtPassword.SelectAll()
            Me.txtPassword.Focus()
        End If


    End Sub

    Private Sub txtPassword_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPassword.KeyPress
        Try
            Dim keyascii As Integer = AscW(e.KeyChar)
            If keyascii = 134 Then
            ElseIf keyascii = 0 Then

            ElseIf keyascii = Keys.Enter Then
                ' Enter submits only when a database is selected, since the DatabaseConnection
                ' getter returns Nothing when there is no selection.
                If Me.DatabaseConnection Is Nothing Then
                    Exit Sub
                End If
                If Me.LogonName Is Nothing Then
                    Exit Sub
                End If

                Me.pvteProcessLogon()
            End If
        Catch ex As Exception
            ApplicationErrorHandler("Logon", "txtPassword_KeyDown", ex.Message, True)

        End Try
    End Sub

    Private Sub lstConnections_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lstConnections.KeyDown
        pvteKeyPreview(e.KeyCode)

    End Sub

    ''' <summary>
    ''' Each time the form is reactivated with a name already entered, the password text is selected
    ''' so the next keystrokes replace it.
    ''' </summary>
    Private Sub Logon_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        If Me.LogonName.Length > 0 Then
            Me.txtPassword.SelectAll()
            Me.txtPassword.Focus()
        End If

    End Sub

    ''' <summary>
    ''' The prefix test decides whether the name and password labels and boxes are visible, and it
    ''' is rechecked on every selection change after loading.
    ''' </summary>
    Private Sub lstConnections_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstConnections.SelectedIndexChanged
        If mbFormIsLoading = True Then Exit Sub
        Dim blnShow As Boolean = True
        If UCase(Mid(Me.lstConnections.Text, 1, 5)) = "DALVATRO" Then
            blnShow = False
        End If
        Me.Label1.Visible = blnShow
        Me.Label2.Visible = blnShow
        Me.txtLogon.Visible = blnShow
        Me.txtPassword.Visible = blnShow
    End Sub

    Private Sub lst_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lst.Click
        Dim g As Graphics
        Dim item As OpenNETCF.Windows.Forms.ListItem

        Try
            g = Me.lst.CreateGraphics
            item = lst.Items(lst.SelectedIndex)
        Catch ex As Exception

        End Try
    End Sub


End Class

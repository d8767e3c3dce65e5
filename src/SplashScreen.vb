' Startup form for a handheld client that shows version details and an animated progress bar while
' it prepares the application, then hands control to the logon form. The Load handler builds the
' global settings and sets device flags from the host name. It then runs the startup sequence:
' pick the database location, connect to it and check its structure, start the scanners and web
' service, and open Logon. The splash form is hidden rather than closed, because it is the form
' passed to Application.Run. When Logon raises its close event, the shared resources are released
' and the splash form closes, which ends the application.
Imports System.Data.SqlServerCe

Partial Public Class SplashScreen

    ''' <summary>
    ''' Stays True until the Logon form has been opened and the splash form hidden at the end of
    ''' pvteBeginEnd.
    ''' </summary>
    Private mbLoading As Boolean = True
    Private mobjHHpScanControl As Object
    ''' <summary>
    ''' Declared WithEvents so that Logon's CloseApplicaton event can drive the application's
    ''' shutdown.
    ''' </summary>
    Private WithEvents mobjLogon As Logon

    Public Shared Sub Main()
        Application.Run(New SplashScreen)
    End Sub

    Public Sub New()

        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Publishes this instance through a global so that other code can reach the splash form
        ' while startup is running.
        gobjSplash = Me

    End Sub

    ''' <summary>
    ''' Reads only the first element, which must convert to a String or CType throws; any other
    ''' elements are ignored.
    ''' </summary>
    Public Sub UpdateProgress(ByVal obj As Object())
        lblStatus.Text = CType(obj(0), String)
    End Sub
    ''' <summary>
    ''' Makes the bar cycle through 1 to 20: at 20 it is reset to 0 and then incremented to 1. At
    ''' the 500 ms interval set in pvteOpenForm, one full sweep takes about 10 seconds.
    ''' </summary>
    Private Sub tmrLoading_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrLoading.Tick
        If ProgressBar1.Value = 20 Then
            ProgressBar1.Value = 0
        End If
        ProgressBar1.Value = ProgressBar1.Value + 1
    End Sub
    ''' <summary>
    ''' Tests the newest platform first, and the first match wins. If no test matches, it returns an
    ''' empty string.
    ''' </summary>
    Private ReadOnly Property OSVersion() As String
        Get
            Dim sOSVersion As String = ""

            If Utils.IsWindowsMobile6() Then
                sOSVersion = "Windows Mobile 6"
            ElseIf Utils.IsWindowsMobile50() Then
                sOSVersion = "Windows Mobile 5.0"
            ElseIf Utils.IsWindowsMobile2003SE() Then
                sOSVersion = "Windows Mobile 2003 SE"
            ElseIf Utils.IsWindowsMobile2003() Then
                sOSVersion = "Windows Mobile 2003"
            ElseIf Utils.IsWindowsCE50() Then
                sOSVersion = "Windows CE 5.0"
            End If

            Return sOSVersion

        End Get
    End Property
    Private ReadOnly Property CompactFrameworkVersion() As String
        Get
            Dim sVersionNumber As String
            sVersionNumber = System.Environment.Version.ToString

            Return sVersionNumber
        End Get
    End Property
    ''' <summary>
    ''' Loads ApplicationInformation.xml from the application folder and returns the inner XML of
    ''' its applicationinfo/version element. Any failure, such as a missing file or missing element,
    ''' shows a message box and returns "Unknown" instead of throwing.
    ''' </summary>
    Public Shared ReadOnly Property ApplicationVersion() As String
        Get
            Dim oDoc As Xml.XmlDocument
            Dim oNode As Xml.XmlNode

            Try
                oDoc = New Xml.XmlDocument
                oDoc.Load(GetCurrentPath() & "\ApplicationInformation.xml")
                oNode = CType(oDoc, Xml.XmlNode).Item("applicationinfo").Item("version")
                Return oNode.InnerXml
            Catch ex As Exception
                MsgBox(ex.Message & "" & GetCurrentPath() & "\ApplicationInformation.xml", MsgBoxStyle.Exclamation, "Kiwi RF")
                Return "Unknown"
            Finally
                oDoc = Nothing
            End Try
        End Get
    End Property
    ''' <summary>
    ''' Must run after the device checks in the Load handler, since the timer starts the bar
    ''' animation that runs during the blocking startup work.
    ''' </summary>
    Private Sub pvteOpenForm()
        lblVersion.Text = ApplicationVersion
        lblOsVersion.Text = OSVersion
        lblCompactFrameworkVersion.Text = CompactFrameworkVersion
        ProgressBar1.Minimum = 0
        ProgressBar1.Maximum = 20
        ProgressBar1.Value = 1
        tmrLoading.Interval = 500
        tmrLoading.Enabled = True
    End Sub
    Private Property Status() As String
        Get
            Return lblStatus.Text
        End Get
        Set(ByVal Value As String)
            lblStatus.Text = Value
        End Set
    End Property
    Private Sub SplashScreen_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load

        Dim sHostameName As String = ""

        ' The settings object has to exist before anything else here, because the device flags
        ' below and all of pvteBeginEnd read or write it.
        gobjSetting = New cSettings(GetPermanentMemoryPath)

        sHostameName = System.Net.Dns.GetHostName()
        gobjSetting.IsCV30 = False
        gobjSetting.IsVC5090 = False
        gobjSetting.IsWinCE = False

        ' Mid is 1-based, so Mid(s, 4, 4) tests characters 4 to 7; for example, a host name
        ' "ABCCV30X" matches through the third test. The "FC" test has no ToUpper, so it is
        ' case-sensitive. Only the first matching branch sets a flag. The Windows CE check is
        ' reached only when no host-name prefix matches.
        If Mid(sHostameName, 1, 4).ToUpper = "CV30" Or Mid(sHostameName, 1, 2) = "FC" Or Mid(sHostameName, 4, 4).ToUpper = "CV30" Then
            gobjSetting.IsCV30 = True
            CV30SplashScreen()
        ElseIf Mid(sHostameName, 1, 6).ToUpper = "VC5090" Then
            gobjSetting.IsVC5090 = True
        ElseIf Mid(sHostameName, 1, 4).ToUpper = "CV31" Or Mid(sHostameName, 4, 4).ToUpper = "CV31" Then
            gobjSetting.IsCV31 = True
            ResizeScreenForCV31(Me, True, 0, 0, False)
        ElseIf OSVersion = "Windows CE 5.0" Then
            gobjSetting.IsWinCE = True
        End If

        pvteOpenForm()

        ' Runs the whole startup sequence inside the Load handler, before the form has been shown
        ' for the first time.
        pvteBeginEnd()

    End Sub
    ''' <summary>
    ''' Lays the form out at 328x216 with captions at x=60 and values at x=132, and places the
    ''' status label and progress bar below them.
    ''' </summary>
    Private Sub CV30SplashScreen()
        Dim oSize As System.Drawing.Size = New System.Drawing.Size(328, 216)
        Dim oPoint As System.Drawing.Point

        Me.Size = oSize

        'Relocate label width
        oPoint = New System.Drawing.Point(60, 4)
        Me.PictureBox1.Location = oPoint

        oPoint = New System.Drawing.Point(108, 4)
        Me.lblApplicationName.Location = oPoint

        oPoint = New System.Drawing.Point(60, 40)
        Me.lblVersionCaption.Location = oPoint

        oPoint = New System.Drawing.Point(132, 40)
        Me.lblVersion.Location = oPoint

        oPoint = New System.Drawing.Point(60, 64)
        Me.Label2.Location = oPoint

        oPoint = New System.Drawing.Point(132, 64)
        Me.lblCompactFrameworkVersion.Location = oPoint

        oPoint = New System.Drawing.Point(60, 96)
        Me.Label3.Location = oPoint

        oPoint = New System.Drawing.Point(132, 96)
        Me.lblOsVersion.Location = oPoint


        oSize = New System.Drawing.Size(204, 16)
        oPoint = New System.Drawing.Point(60, 144)
        Me.lblStatus.Size = oSize
        Me.lblStatus.Location = oPoint

        oPoint = New System.Drawing.Point(60, 160)
        Me.ProgressBar1.Location = oPoint


    End Sub
    ''' <summary>
    ''' Refresh and DoEvents let the status label repaint and the timer tick between the blocking
    ''' startup steps, which run on the UI thread.
    ''' </summary>
    Private Sub pvteUpdateProgressAndLog(ByVal szStatus As String, ByVal bUseLogging As Boolean)
        cErrorHandler.WriteToLog("BeginEnd", szStatus, False)
        Me.Status = szStatus
        Me.Refresh()
        Application.DoEvents()
    End Sub
    ''' <summary>
    ''' Opens the database in the application folder and closes the global connection gcnn before
    ''' compacting, so that the file is not held open while CompactDb runs.
    ''' </summary>
    Private Function pvteCompactDatabase(ByRef szErrorMessage As String) As Boolean
        Dim szConn As String
        Dim szPath As String
        Dim e As SqlServerCe.SqlCeException


        szPath = GetCurrentPath()
        szConn = szPath & "\KiwiRF.sdf"
        Try
            OpenDatabase(szConn, szErrorMessage)
        Catch e
            If e.NativeError = 25017 Then
                Debugger.Break()
            End If
        End Try
        CloseDatabase(gcnn)
        CompactDb(szPath, szConn)

    End Function
    Private Sub pvteBeginEnd()
        Dim szDatabasePath As String
        Dim szErrorMessage As String

        Try
            pvteUpdateProgressAndLog("Checking Pocket PC Date Time", True)

            pvteUpdateProgressAndLog("Connecting To Database", True)

            ' On the VC5090 flag, the database always lives in the application folder, and the
            ' persistent-storage choice is skipped.
            If gobjSetting.IsVC5090 = True Then
                szDatabasePath = GetCurrentPath()
            ElseIf DetermineDatabasePath(szDatabasePath, szErrorMessage) = False Then
                MsgBox(szErrorMessage)
                Exit Sub
            End If
            If ConnectToDatabase(szDatabasePath, szErrorMessage) = False Then
                cErrorHandler.ApplicationErrorHandler("Begin", "Main", szErrorMessage, True)
                Exit Sub
            End If

            pvteUpdateProgressAndLog("Checking Database Structure", True)
            If DatabaseCheckStructure(gcnn, szErrorMessage) = False Then
                cErrorHandler.ApplicationErrorHandler("Begin", "Main", szErrorMessage, True)
                Exit Sub
            End If

            gszUserName = ""
            gnSecurity = 0
            gobjEvents = New cObjectEvents()
            pvteUpdateProgressAndLog("Setting Up Hardware Drivers", True)
            SetupScanners()

            SetupAutoRf()

            pvteUpdateProgressAndLog("Checking RF Settings", True)
            ' An empty web service URL triggers CheckWebServiceAddress. If no address is found,
            ' the application exits; if one is found, the updated settings are saved to permanent
            ' memory before SetupWebService uses them.
            If gobjSetting.WebserviceUrl.Length <= 0 Then
                cErrorHandler.WriteToLog("BeginEnd", "WebService not set", False)
                If CheckWebServiceAddress() = False Then
                    cErrorHandler.WriteToLog("BeginEnd", "WebService not found exiting Applciation", False)
                    MsgBox("Without a connection to the Webservice, Kiwi RF is unable to validate transactions Track and Trace Transactions.", MsgBoxStyle.Exclamation, "Kiwi RF")
                    Application.Exit()
                    Exit Sub
                Else
                    gobjSetting.SaveSettings(GetPermanentMemoryPath)
                End If
            End If

            SetupWebService()

            pvteUpdateProgressAndLog("Connecting to RF Server", True)
            mobjLogon = New Logon
            mobjLogon.OpenForm()
            ' Hiding instead of closing keeps the Application.Run message loop alive while Logon
            ' is shown.
            Me.Hide()
            mbLoading = False
        Catch ex As Exception
            cErrorHandler.ApplicationErrorHandler("SplashScreen", "pvteBeginEnd", ex.Message, True)
        End Try
    End Sub
    ''' <summary>
    ''' Returns True with szPath set on success. On an exception, it fills szErrorMessage and falls
    ''' through to the default False. Select Case True takes the first case whose condition is true.
    ''' "And" evaluates both sides, so File.Exists is always called.
    ''' </summary>
    Public Shared Function DetermineDatabasePath(ByRef szPath As String, ByRef szErrorMessage As String) As Boolean
        Try
            Select Case True
                Case gobjSetting.UsersChoiceForPersistentStorageForDatabase = "No" And System.IO.File.Exists(GetCurrentPath() & "\KiwiRF.sdf")
                    szPath = GetCurrentPath()
                Case gobjSetting.UsersChoiceForPersistentStorageForDatabase = "Yes" And System.IO.File.Exists(GetPermanentMemoryPath() & "\KiwiRF.sdf")
                    szPath = GetPermanentMemoryPath()
                ' Reached when the saved choice does not match where the file exists, for example
                ' choice "Yes" with the file only in the application folder. In that case the user
                ' is offered a move to persistent storage.
                Case Else
                    If System.IO.File.Exists(GetCurrentPath() & "\KiwiRF.sdf") Then
                        If MsgBox("Do you wish to move the current Database to Persistent Storage?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                            Try
                                ' The copy comes before the delete, so a failed copy leaves the
                                ' original in place and the catch falls back to the application
                                ' folder. File.Copy without overwrite throws if the destination
                                ' file already exists.
                                System.IO.File.Copy(GetCurrentPath() & "\KiwiRF.sdf", GetPermanentMemoryPath() & "\KiwiRF.sdf")
                                System.IO.File.Delete(GetCurrentPath() & "\KiwiRF.sdf")
                                szPath = GetPermanentMemoryPath()
                                gobjSetting.UsersChoiceForPersistentStorageForDatabase = "Yes"
                            Catch Cause As System.Exception
                                MsgBox(Cause.Message)
                                gobjSetting.UsersChoiceForPersistentStorageForDatabase = "No"
                                szPath = GetCurrentPath()
                            End Try
                        Else
                            gobjSetting.UsersChoiceForPersistentStorageForDatabase = "No"
                            szPath = GetCurrentPath()
                        End If
                    ElseIf System.IO.File.Exists(GetPermanentMemoryPath() & "\KiwiRF.sdf") Then
                        szPath = GetPermanentMemoryPath()
                        gobjSetting.UsersChoiceForPersistentStorageForDatabase = "Yes"
                    Else
                        szPath = GetCurrentPath()
                        gobjSetting.UsersChoiceForPersistentStorageForDatabase = "No"
                    End If
                    ' Only this branch changes the saved choice, so it is the only one that needs
                    ' to persist the settings.
                    gobjSetting.SaveSettings(GetPermanentMemoryPath)
            End Select

            Return True
        Catch ex As SqlServerCe.SqlCeException
            szErrorMessage = "BeginEnd.DetermineDatabasePath: "
            GetSqlError(CType(ex, SqlServerCe.SqlCeException), szErrorMessage)
        Catch ex As Exception
            szErrorMessage = "BeginEnd.DetermineDatabasePath: " & ex.Message
        End Try


    End Function
    ''' <summary>
    ''' Releases resources roughly in reverse order of startup: the Logon form, timer, auto RF,
    ''' scanners and then the database connection. Closing this form, the one given to
    ''' Application.Run, ends the message loop and the application.
    ''' </summary>
    Private Sub pvteCloseApplication(ByVal sender As Object, ByVal e As EventArgs)
        cErrorHandler.WriteToLog("SplashScreen", "pvteCloseApplication", False)
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        If Not mobjLogon Is Nothing Then
            mobjLogon.Dispose()
            mobjLogon = Nothing
        End If

        UnSetupTimer()
        RemoveAutoRF()
        RemoveScanners()
        CloseDatabase(gcnn)

        System.GC.Collect()

        Me.Close()
    End Sub
    ''' <summary>
    ''' Each scanner is disposed only if it was created, and it is cleared afterward so that a
    ''' second call does nothing.
    ''' </summary>
    Private Sub RemoveScanners()
        If Not gobjScanner1 Is Nothing Then
            gobjScanner1.Dispose()
            gobjScanner1 = Nothing
        End If

        If Not gobjScanner2 Is Nothing Then
            gobjScanner2.Dispose()
            gobjScanner2 = Nothing
        End If
    End Sub
    ''' <summary>
    ''' Matches the EventHandler-style signature of pvteCloseApplication by passing Nothing for both
    ''' arguments.
    ''' </summary>
    Private Sub mobjLogon_Closing() Handles mobjLogon.CloseApplicaton
        pvteCloseApplication(Nothing, Nothing)
    End Sub

End Class

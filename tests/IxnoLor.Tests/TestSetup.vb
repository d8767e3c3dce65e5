Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports IxnoLor

<Assembly: Xunit.CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Puts the handheld in a known state before a test: a fresh database and settings, RF coverage
''' on or off, and no forms left open; starts the program as SplashScreen.Main does.
''' </summary>
Public Module TestSetup

    ''' <summary>
    ''' Forgets the device's database and settings. An empty szUrl leaves the web service address
    ''' unset (the first run). bInCoverage False takes the device out of RF coverage.
    ''' </summary>
    Public Sub NewDevice(ByVal szUrl As String, ByVal bInCoverage As Boolean)
        CloseAllForms()
        Environment.SetEnvironmentVariable("IXNOLOR_RF_ADAPTER", If(bInCoverage, Nothing, "none"))
        If BeginEnd.gcnn IsNot Nothing Then RadSqlHelper.CloseDatabase(BeginEnd.gcnn)
        Directory.CreateDirectory("/Application")
        If Directory.Exists("/Application/KiwiRf") Then Directory.Delete("/Application/KiwiRf", True)
        File.Delete(Path.Combine(RadSqlHelper.GetCurrentPath(), "KiwiRF.sdf"))
        Dim objSettings As New cSettings(RadSqlHelper.GetPermanentMemoryPath())
        objSettings.UsersChoiceForPersistentStorageForDatabase = "No"
        If szUrl.Length > 0 Then objSettings.WebserviceUrl = szUrl
        objSettings.SaveSettings(RadSqlHelper.GetPermanentMemoryPath())
    End Sub

    ''' <summary>
    ''' Starts the program from its splash screen and returns the Logon form it opens.
    ''' </summary>
    Public Function StartProgram() As Logon
        Dim frmSplash As New SplashScreen()
        frmSplash.Show()
        Application.DoEvents()
        Return OpenForm(Of Logon)()
    End Function

    ''' <summary>
    ''' Logs on through the Logon form's own controls, and returns the MainMenu it opens (Nothing
    ''' when the logon failed).
    ''' </summary>
    Public Function LogOn(ByVal frmLogon As Logon, ByVal szUser As String, ByVal szPassword As String, ByVal nDatabase As Integer) As MainMenu
        Control(Of TextBox)(frmLogon, "txtLogon").Text = szUser
        Control(Of TextBox)(frmLogon, "txtPassword").Text = szPassword
        Control(Of ListBox)(frmLogon, "lstConnections").SelectedIndex = nDatabase
        Control(Of Button)(frmLogon, "cmdLogon").PerformClick()
        Application.DoEvents()
        Return OpenForm(Of MainMenu)()
    End Function

    ''' <summary>
    ''' A new device that knows the web service at szUrl and is in RF coverage, logged on.
    ''' </summary>
    Public Function LogOnOnline(ByVal szUrl As String, ByVal szUser As String, ByVal szPassword As String, ByVal nDatabase As Integer) As MainMenu
        NewDevice(szUrl, True)
        Return LogOn(StartProgram(), szUser, szPassword, nDatabase)
    End Function

    Public Function OpenForm(Of T As Form)() As T
        Return Application.OpenForms.Cast(Of Form)().OfType(Of T)().LastOrDefault()
    End Function

    Public Sub CloseAllForms()
        For Each frm As Form In Application.OpenForms.Cast(Of Form)().ToList()
            frm.Dispose()
        Next
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' A form's control (or any other member) by the name its Designer file gives it.
    ''' </summary>
    Public Function Control(Of T)(ByVal objOwner As Object, ByVal szName As String) As T
        Const FLAGS As BindingFlags = BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic
        Dim objType As Type = objOwner.GetType()
        Do While objType IsNot Nothing
            Dim objProperty As PropertyInfo = objType.GetProperty(szName, FLAGS Or BindingFlags.DeclaredOnly)
            If objProperty IsNot Nothing Then Return CType(objProperty.GetValue(objOwner, Nothing), T)
            Dim objField As FieldInfo = objType.GetField(szName, FLAGS Or BindingFlags.DeclaredOnly)
            If objField IsNot Nothing Then Return CType(objField.GetValue(objOwner), T)
            objType = objType.BaseType
        Loop
        Throw New ArgumentException("No member " & szName & " on " & objOwner.GetType().Name)
    End Function

    ''' <summary>
    ''' Runs a private method of the program's object, as its own event handlers do.
    ''' </summary>
    Public Function Invoke(ByVal objOwner As Object, ByVal szName As String, ParamArray objArgs() As Object) As Object
        Dim objMethod As MethodInfo = objOwner.GetType().GetMethods(BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic) _
            .First(Function(m) m.Name = szName AndAlso m.GetParameters().Length = objArgs.Length)
        Return objMethod.Invoke(objOwner, objArgs)
    End Function

    ''' <summary>
    ''' Number of rows of a local table.
    ''' </summary>
    Public Function CountRows(ByVal szTable As String) As Integer
        Dim cmd As System.Data.SqlServerCe.SqlCeCommand = BeginEnd.gcnn.CreateCommand()
        cmd.CommandText = "SELECT COUNT(*) FROM " & szTable
        Return CInt(cmd.ExecuteScalar())
    End Function

End Module

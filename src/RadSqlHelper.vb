' Static helpers for the Windows CE client's local SQL Server Compact store and screen layout. The
' code finds a persistent storage folder, creates or opens KiwiRF.sdf there, and keeps the open
' connection in BeginEnd.gcnn, which SaveSystemSetting and CreateBatchDatabaseAndUser then use.
' DatabaseCheckStructure lists the tables that exist and calls the matching Create method for each
' one that is missing, seeding tblSystem when it creates it. Other members read a prefix file,
' write a login marker file, query free space, play an alert sound, scale forms and grids to the
' screen, and rebuild a Messages table from a pipe-delimited reply fetched through
' BeginEnd.gwebKiwi. Most members report failure by returning False and putting text in a ByRef
' szErrorMessage rather than throwing.
Imports System.Data
Imports System.Data.SqlServerCe
Imports System.Reflection
Imports system.Drawing
Imports system.Windows.Forms
Imports System.IO
Imports System.Runtime.InteropServices
Imports Microsoft.WindowsCE.Forms
Imports OpenNETCF.WinAPI
Imports OpenNETCF.Windows.Forms
Imports OpenNETCF.Drawing
Imports OpenNETCF.Net
Imports OpenNETCF
Imports Symbol


Public Class RadSqlHelper
    Private mszApplicationDataPath As String
    ''' <summary>
    ''' Win32 free-space query from coredll. The three ByRef outputs follow the native order:
    ''' caller-available bytes, total bytes, total free bytes. SetLastError lets GetFreeSpace read
    ''' the failure code through Marshal.GetLastWin32Error.
    ''' </summary>
    <DllImportAttribute("coredll.dll", CharSet:=CharSet.Auto, SetLastError:=True)> _
    Private Shared Function GetDiskFreeSpaceEx(ByVal lpDirectoryName As String, ByRef lpFreeBytesAvailable As ULong, ByRef lpTotalNumberOfBytes As ULong, ByRef lpTotalNumberOfFreeBytes As ULong) As Boolean
    End Function
    ''' <summary>
    ''' Fills dat from LocationPrefixes.txt in the folder chosen by GetPermanentMemoryPath. The
    ''' columns are added unconditionally, so a table that already has a Prefix column throws, and
    ''' the result is False with ":" plus the message. A missing file is not an error: the table
    ''' gets its two columns, no rows, and True.
    ''' </summary>
    Public Shared Function LoadLocationPrefixes(ByRef dat As DataTable, ByRef szErrorMessage As String) As Boolean
        Dim fs As System.IO.StreamReader
        Dim fil As System.IO.FileInfo
        Dim thisLine As String()
        Dim newRow As DataRow
        Dim szAppPath As String = System.io.Path.GetDirectoryName( _
           System.Reflection.Assembly.GetExecutingAssembly().Location)
        Dim szfilename As String = "\LocationPrefixes.txt"
        Try
            dat.Columns.Add(New DataColumn("Prefix"))
            dat.Columns.Add(New DataColumn("Description"))
            szAppPath = GetPermanentMemoryPath()
            fil = New System.IO.FileInfo(szAppPath & szfilename)
            If fil.Exists Then
                fs = fil.OpenText()
                ' Each ReadLine replaces thisLine, so the rows come from the file's last line,
                ' split into comma-separated items.
                Do While fs.Peek() >= 0
                    thisLine = Split(fs.ReadLine, ",")
                Loop
                Dim value As String
                For Each value In thisLine
                    newRow = dat.NewRow
                    ' Each item is split on " - ". For example, "A1 - Aisle One" gives Prefix "A1"
                    ' and Description "Aisle One", and "A1 - Aisle - One" keeps only "Aisle" as
                    ' Description. An item without " - " has no element 1, and the resulting
                    ' exception ends loading with False, keeping the rows already added.
                    newRow.Item("Prefix") = Split(value, " - ")(0)
                    newRow.Item("Description") = Split(value, " - ")(1)
                    dat.Rows.Add(newRow)
                Next
            End If
            Return True
        Catch ex As Exception
            szErrorMessage = ":" & ex.Message
        Finally
            ' The reader exists only when the file was found and opened, so the close is guarded.
            If Not fs Is Nothing Then
                fs.Close()
                fil = Nothing

            End If
        End Try
    End Function
    ''' <summary>
    ''' Plays decode.wav from the program folder at full volume and then puts the previous volume
    ''' back. Any failure is shown in a message box instead of being returned.
    ''' </summary>
    Public Shared Sub PlayErrorSound()
        Dim S As New OpenNETCF.WinAPI.Core()
        Dim Flag As New Core.SoundFlags
        Try
            Dim previousVolume As UInt32 = S.GetVolume()
            ' &HFFFFFFFFL is the Long 4294967295, which Convert.ToUInt32 turns into
            ' UInt32.MaxValue. If PlaySound throws, the restore on the next line is skipped and
            ' the volume stays at that value.
            S.SetVolume(Convert.ToUInt32(&HFFFFFFFFL))
            S.PlaySound(RadSqlHelper.GetCurrentPath & "\decode.wav", IntPtr.Zero, Flag)
            S.SetVolume(previousVolume)
        Catch ex As Exception
            MsgBox("MenuItem19_Click :" & ex.Message())
        Finally
            S = Nothing
            Flag = Nothing
        End Try
    End Sub
    ''' <summary>
    ''' Returns the storage figures for the volume that holds the KiwiRf folder. The signature lists
    ''' TotalNumberOfFreeBytes before TotalNumberOfBytes, while the native call takes them the other
    ''' way round, so positional callers must match this method's order. Exceptions yield False with
    ''' the message.
    ''' </summary>
    Public Shared Function GetFreeSpace(ByRef FreeBytesAvailable As ULong, ByRef TotalNumberOfFreeBytes As ULong, ByRef TotalNumberOfBytes As ULong, ByRef bDatabaseExists As Boolean, ByRef szErrorMessage As String) As Boolean
        Dim result As Boolean = False
        Dim szPath As String = ""
        Try
            szPath = GetPermanentMemoryPath()
            ' bDatabaseExists is only ever set True here; a missing file leaves whatever value the
            ' caller passed in.
            If System.IO.File.Exists(szPath & "\KiwiRF.sdf") Then
                bDatabaseExists = True
            End If
            ' Strips the application subfolder so the query targets the storage root, e.g.
            ' "\IPSM\KiwiRf" becomes "\IPSM". Replace compares case-sensitively by default, which
            ' matches the exact casing GetPermanentMemoryPath returns.
            szPath = Replace(szPath, "\KiwiRf", "")
            result = GetDiskFreeSpaceEx(szPath, FreeBytesAvailable, TotalNumberOfBytes, TotalNumberOfFreeBytes)
            If Not result Then
                szErrorMessage = "GetDiskFreeSpaceEx failed: " & Marshal.GetLastWin32Error().ToString()
            End If
            Return result
        Catch ex As Exception
            szErrorMessage = ex.Message()
        End Try
    End Function

    ''' <summary>
    ''' Builds the form caption: the device IP plus the version on CV30 or VC5090 hardware,
    ''' otherwise the version alone.
    ''' </summary>
    Public Shared Function GetFormText() As String
        Dim SzText As String
        Dim szIPAddress As String = BeginEnd.gobjSetting.DeviceIPAddress
        Dim szVersion As String = SplashScreen.ApplicationVersion
        If BeginEnd.gobjSetting.IsCV30 = True Or BeginEnd.gobjSetting.IsVC5090 = True Then
            SzText = BeginEnd.gobjSetting.DeviceIPAddress & " - Ver." & SplashScreen.ApplicationVersion
        Else
            SzText = "Ver." & SplashScreen.ApplicationVersion
        End If
        Return SzText
    End Function
    ''' <summary>
    ''' Ensures KiwiRF.sdf exists in the folder szPath, creating it if absent, then opens it into
    ''' BeginEnd.gcnn through OpenDatabase. On either failure the function exits with the default
    ''' False, and szErrorMessage holds the text set by the callee.
    ''' </summary>
    Public Shared Function ConnectToDatabase(ByVal szPath As String, ByRef szErrorMessage As String) As Boolean
        Try
            ' From here on szPath is the full file path, so CreateDatabase and OpenDatabase both
            ' receive a file path, not a folder.
            szPath = szPath & "\KiwiRF.sdf"
            If Not System.IO.File.Exists(szPath) Then
                cErrorHandler.WriteToLog("BeginEnd.pvteConnectToDatabase", "Database doesn't exist '" & szPath & "'", False)
                If Not CreateDatabase(szPath, szErrorMessage) Then
                    Exit Function
                End If
            End If
            If Not OpenDatabase(szPath, szErrorMessage) Then
                Exit Function
            End If
            Return True
        Catch ex As SqlCeException
            szErrorMessage = "Begin.End.pvteConnectToDatabase:"
            GetSqlError(ex, szErrorMessage)
        Catch ex As Exception
            szErrorMessage = "BeginEnd.pvteConnectToDatabase:" & ex.Message
        End Try
    End Function
    ''' <summary>
    ''' Appends one row to tblSystem. It inserts even if the key name already exists, so the table
    ''' can hold several rows per key, each with its own timestamp.
    ''' </summary>
    Public Shared Function SaveSystemSetting(ByVal szKeyName As String, ByVal szKeyValue As String, ByRef szErrorMessage As String) As Boolean
        Dim comm As SqlCeCommand
        Dim rdr As SqlCeDataReader
        Dim szSql As String = ""
        Try
            ' Uses the shared connection, so OpenDatabase must have succeeded first and tblSystem
            ' must exist (CreateSystemTable).
            comm = BeginEnd.gcnn.CreateCommand()
            comm.CommandText = "INSERT INTO tblSystem (fldKeyName, fldKeyValue, fldKeyDateTime) VALUES (@KeyName, @KeyValue, @KeyDateTime)"
            ' If() turns a Nothing argument into an empty string, so no parameter is ever passed
            ' as null.
            comm.Parameters.Add(New SqlCeParameter("@KeyName", If(szKeyName, "")))
            comm.Parameters.Add(New SqlCeParameter("@KeyValue", If(szKeyValue, "")))
            ' The timestamp is stored as culture-formatted text, not a date type. Key and value
            ' must fit the nvarchar(25) columns that CreateSystemTable defines.
            comm.Parameters.Add(New SqlCeParameter("@KeyDateTime", Now.ToString()))
            comm.ExecuteNonQuery()
            Return True
        Catch ex As SqlCeException
            GetSqlError(ex, szErrorMessage)
        Catch ex As Exception
            szErrorMessage = ex.Message()
        Finally
            If Not comm Is Nothing Then
                comm.Dispose()
            End If
            comm = Nothing
            If Not rdr Is Nothing Then
                If Not rdr.IsClosed Then
                    rdr.Close()
                    rdr.Dispose()
                End If
            End If
            rdr = Nothing
        End Try
    End Function
    ''' <summary>
    ''' Creates the "Batch" database record and a "batch" user linked to it, both on BeginEnd.gcnn.
    ''' The first failing save or open returns False with the callee's message. Exceptions are not
    ''' caught here.
    ''' </summary>
    Public Shared Function CreateBatchDatabaseAndUser(ByRef szErrorMessage As String) As Boolean
        Dim objDatabase As New KiwiDatabase
        objDatabase.Code = "Batch"
        objDatabase.Description = "Batch Mode"
        objDatabase.Active = True
        If Not objDatabase.SaveRecord(BeginEnd.gcnn, szErrorMessage) Then
            Return False
        End If
        ' The record is reopened by its code before the user is built, and objDatabase.DatabaseID
        ' is read only after this step, so the order must be kept.
        If Not objDatabase.OpenRecord(BeginEnd.gcnn, "Batch", szErrorMessage) Then
            Return False
        End If
        Dim objUser As New KiwiUser
        objUser.DatabaseID = objDatabase.DatabaseID
        objUser.Username = "batch"

        objUser.Username = "batch"
        If Not objUser.SaveRecord(BeginEnd.gcnn, szErrorMessage) Then
            Return False
        End If
        objUser = Nothing
        objDatabase = Nothing
        Return True
    End Function
    ''' <summary>
    ''' Records the current user and mode in RFIDInformation.txt, replacing any earlier content. In
    ''' "logout" mode the file is only deleted, and nothing is written.
    ''' </summary>
    Public Shared Function SaveRFIDDetailsToDevice(ByVal szUser As String, ByVal szMode As String, ByRef szErrorMessage As String) As Boolean
        Dim appendDirectory As Boolean
        Dim szAppPath As String = System.io.Path.GetDirectoryName( _
       System.Reflection.Assembly.GetExecutingAssembly().Location)
        Dim szfilename As String = "\RFIDInformation.txt"
        Dim fil As System.IO.FileInfo
        Try
            Try
                szAppPath = GetPermanentMemoryPath()
                ' When no storage folder is found, the root is used. "\" is then trimmed to "",
                ' giving the file "\RFIDInformation.txt".
                If szAppPath = Nothing Then
                    szAppPath = "\"
                End If
                ' The trailing separator is removed because szfilename already starts with a
                ' backslash.
                If szAppPath.EndsWith("\") Then
                    szAppPath = szAppPath.Substring(0, szAppPath.Length - 1)
                End If
                fil = New System.IO.FileInfo(szAppPath & szfilename)
                ' FileInfo.Delete does not throw when the file is absent, so the first run passes
                ' through.
                fil.Delete()
                If szMode = "logout" Then
                    GoTo SaveDone

                End If
            Catch ex As Exception
                appendDirectory = False
            End Try
            'Whilst tryin to figure out how windows delete works
            Dim szLine As String = szUser & "," & szMode
            ' appendDirectory is False unless changed, so StreamWriter overwrites the file. The
            ' content is a single line "user,mode".
            Dim w As New StreamWriter(szAppPath & szfilename, appendDirectory)
            w.WriteLine(szLine)
            w.Flush()
            w.Close()
SaveDone:
            Return True
        Catch ex As Exception
            szErrorMessage = "SaveRFIDDetailsToDevice :" & ex.Message
        End Try
    End Function
    ''' <summary>
    ''' Returns the folder of the running assembly, without a trailing backslash.
    ''' </summary>
    Public Shared Function GetCurrentPath() As String
        Dim szAppPath As String = System.io.Path.GetDirectoryName( _
        System.Reflection.Assembly.GetExecutingAssembly().Location)
        Return szAppPath
    End Function
    ''' <summary>
    ''' Prefers "\IPSM\AutoInstall\" (with a trailing backslash) when it exists. Otherwise it falls
    ''' back to GetCurrentPath, which has no trailing backslash, so callers get either form.
    ''' </summary>
    Public Shared Function GetAutoInstallPath() As String
        Try
            If Directory.Exists("\IPSM\AutoInstall") Then
                Return "\IPSM\AutoInstall\"
            End If

        Catch ex As Exception

        End Try
        Return GetCurrentPath()


    End Function
    ''' <summary>
    ''' Probes "\IPSM", then "\Flash File Store", then "\Application". It returns the first one that
    ''' exists, with a KiwiRf subfolder created under it, and the result has no trailing backslash.
    ''' When none exists, or each attempt throws, the function returns Nothing, which callers such
    ''' as SaveRFIDDetailsToDevice check for.
    ''' </summary>
    Public Shared Function GetPermanentMemoryPath() As String
        Try
            If Directory.Exists("\IPSM") Then
                Dim di As New DirectoryInfo("\IPSM")
                ' CreateSubdirectory succeeds when the folder already exists, so this runs on
                ' every call. An exception moves the probe on to the next candidate root.
                di.CreateSubdirectory("KiwiRf")
                Return "\IPSM\KiwiRf"
            End If

        Catch ex As Exception

        End Try
        Try
            If Directory.Exists("\Flash File Store") Then
                Dim di As New DirectoryInfo("\Flash File Store")
                di.CreateSubdirectory("KiwiRf")
                Return "\Flash File Store\KiwiRf"
            End If

        Catch ex As Exception

        End Try
        Try
            If Directory.Exists("\Application") Then
                Dim di As New DirectoryInfo("\Application")
                di.CreateSubdirectory("KiwiRf")
                Return "\Application\KiwiRf"
            End If

        Catch ex As Exception

        End Try

    End Function
    ''' <summary>
    ''' Opens szPath, a full .sdf path, and stores the connection in the shared BeginEnd.gcnn,
    ''' replacing the reference held there. Errors return False with a prefixed message, and SQL
    ''' errors are expanded by GetSqlError.
    ''' </summary>
    Public Shared Function OpenDatabase(ByVal szPath As String, ByRef szErrorMessage As String) As Boolean
        Try
            Dim ConnString As String = "Data Source = " & szPath
            BeginEnd.gcnn = New SqlCeConnection(ConnString)
            BeginEnd.gcnn.Open()
            Return True
        Catch ex As SqlCeException
            szErrorMessage = "Begin.End.pvteConnectToDatabase:"
            GetSqlError(ex, szErrorMessage)
            Return False
        Catch ex As Exception
            szErrorMessage = "Begin.End.pvteConnectToDatabase:" & ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Closes and disposes cnn only when it is open, and returns True only then. A closed or
    ''' Nothing connection returns the default False and is not disposed.
    ''' </summary>
    Public Shared Function CloseDatabase(ByRef cnn As SqlCeConnection) As Boolean

        If Not cnn Is Nothing Then
            If cnn.State = ConnectionState.Open Then
                cnn.Close()
                cnn.Dispose()
                Return True
            End If
        End If

    End Function
    ''' <summary>
    ''' Compacts the database at filePath by writing temp000.sdf in the folder szPath, deleting the
    ''' original and renaming the copy into its place. Failures are shown in message boxes and
    ''' return False.
    ''' </summary>
    Public Shared Function CompactDb(ByVal szPath As String, ByVal filePath As String) As Boolean
        If Not File.Exists(filePath) Then
            MsgBox("Source database does not exist = " & filePath, MsgBoxStyle.Critical)
            Return False
        End If


        Dim Engine As SqlCeEngine

        Try

            Engine = New SqlCeEngine("Data Source=" + filePath)
            ' The compacted copy is a new file in szPath. The original is touched only after this
            ' succeeds.
            Engine.Compact("Data Source=" & szPath & "\temp000.sdf")
            ' Between this delete and the move, the data exists only as temp000.sdf. If the move
            ' fails, the copy is left under that name and the original is gone.
            File.Delete(filePath)
            File.Move(szPath & "\temp000.sdf", filePath)

        Catch ex As Exception

            MsgBox("Could not compact the database at " + filePath, MsgBoxStyle.Critical)
            Return False

        Finally

            Engine.Dispose()

        End Try

        Return True
    End Function
    ''' <summary>
    ''' The argument is a file path, despite its name; the connection string is built here with the
    ''' "Datasource" keyword. The call fails when the file already exists. SQL errors are listed as
    ''' index, native code and message after a fixed prefix.
    ''' </summary>
    Public Shared Function CreateDatabase(ByVal szConnectionString As String, ByRef szErrormessage As String) As Boolean
        Try

            szConnectionString = "Datasource = " & szConnectionString
            Dim Engine As New SqlCeEngine(szConnectionString)
            Engine.CreateDatabase()
            Return True
        Catch ex As SqlCeException
            szErrormessage = "RadSqlhelper.CreateDatabase:"
            Dim i As Integer
            For i = 0 To ex.Errors.Count - 1
                szErrormessage = szErrormessage & " " & i.ToString & " " & CStr(ex.Errors(i).NativeError) & " " & ex.Errors(i).Message
            Next
        Catch ex As Exception
            szErrormessage = "RadSqlhelper.CreateDatabase:" & ex.Message()
        End Try

    End Function
    ''' <summary>
    ''' Appends, and does not replace: each SqlCeError adds native code, message and source,
    ''' followed by CRLF, after whatever prefix the caller already put in szErrorMessage.
    ''' </summary>
    Public Shared Sub GetSqlError(ByVal ex As SqlCeException, ByRef szErrorMessage As String)
        For Each Err As SqlCeError In ex.Errors
            szErrorMessage = szErrorMessage & Err.NativeError.ToString & " " & Err.Message & " " & Err.Source & Chr(13) & Chr(10)
        Next
    End Sub
    ''' <summary>
    ''' Returns the row count of tblLocation. Any error yields 0, the same as an empty table. The
    ''' error text goes into the local szSql and is not returned.
    ''' </summary>
    Public Shared Function GetLocationRecordCount(ByRef cnn As SqlCeConnection) As Integer
        Dim szSql As String
        Dim result As Integer
        Dim comm As SqlCeCommand
        Dim rdr As SqlCeDataReader

        Try
            szSql = "SELECT COUNT(fldLocationID) as fldCount from tblLocation"
            comm = cnn.CreateCommand
            comm.CommandText = szSql
            rdr = comm.ExecuteReader

            While rdr.Read()
                result = rdr("fldCount")
                ' COUNT returns a single row, so the first Read supplies the value. Exit Try skips
                ' the Close below, and the Finally block closes the reader instead.
                Exit Try
            End While
            rdr.Close()
        Catch ex As SqlCeException
            GetSqlError(ex, szSql)
        Catch ex As Exception
            szSql = "RadSqlhelper.GetLocationRecordCount:" & ex.Message()
        Finally
            comm.Dispose()
            comm = Nothing
            If Not rdr Is Nothing AndAlso Not rdr.IsClosed Then
                rdr.Close()
                rdr.Dispose()
            End If
            rdr = Nothing

        End Try
        Return result
    End Function
    ''' <summary>
    ''' Same pattern as GetLocationRecordCount, for tblPalletAcknowledgement: errors yield 0 and are
    ''' not reported to the caller.
    ''' </summary>
    Public Shared Function GetPalletAcknowledgementRecordCount(ByRef cnn As SqlCeConnection) As Integer
        Dim szSql As String
        Dim result As Integer
        Dim comm As SqlCeCommand
        Dim rdr As SqlCeDataReader

        Try
            szSql = "SELECT COUNT(fldPalletAcknowledgementID) as IDCount from tblPalletAcknowledgement"
            comm = cnn.CreateCommand
            comm.CommandText = szSql
            rdr = comm.ExecuteReader
            While rdr.Read()
                result = rdr("IDCount")
                Exit Try
            End While
            rdr.Close()
        Catch ex As SqlCeException
            GetSqlError(ex, szSql)
        Catch ex As Exception
            szSql = "RadSqlhelper.GetLocationRecordCount:" & ex.Message()
        Finally
            comm.Dispose()
            comm = Nothing
            If Not rdr Is Nothing AndAlso Not rdr.IsClosed Then
                rdr.Close()
                rdr.Dispose()
            End If
            rdr = Nothing

        End Try
        Return result
    End Function
    ''' <summary>
    ''' Brings the schema up to date by creating each table that does not exist yet, in a fixed
    ''' order. The first creation that fails returns False with that method's message. Existing
    ''' tables are never altered.
    ''' </summary>
    Public Shared Function DatabaseCheckStructure(ByRef cnn As SqlCeConnection, ByRef szErrorMessage As String) As Boolean
        Dim szSql As String
        Dim comm As SqlCeCommand
        Dim rdr As SqlCeDataReader
        Dim t As ArrayList
        Try

            ' The list is created before the query, so if reading the schema fails, every table
            ' counts as missing and creation is attempted for all of them.
            t = New ArrayList
            szSql = "SELECT * from Information_Schema.tables"
            comm = cnn.CreateCommand
            comm.CommandText = szSql
            rdr = comm.ExecuteReader

            While rdr.Read()
                szErrorMessage = rdr(1).ToString()
                ' Columns are read by position from Information_Schema.tables: index 2 is taken as
                ' the table name and index 3 as its type, so system tables are left out.
                If rdr(3) <> "SYSTEM TABLE" Then
                    t.Add(rdr(2).ToString())
                End If
            End While
        Catch ex As SqlCeException
            szErrorMessage = "RadSqlhelper.DatabaseCheckStructure:"
            Dim i As Integer
            For i = 0 To ex.Errors.Count - 1
                szErrorMessage = szErrorMessage & " " & i.ToString & " " & CStr(ex.Errors(i).NativeError) & " " & ex.Errors(i).Message
            Next

        Catch ex As Exception
            szErrorMessage = "RadSqlhelper.DatabaseCheckStructure:" & ex.Message()

        Finally
            If Not rdr Is Nothing Then
                If Not rdr.IsClosed Then
                    rdr.Close()
                    rdr.Dispose()
                End If
            End If
            comm = Nothing
            rdr = Nothing
        End Try
        Try
            ' ArrayList.Contains compares strings exactly, so each name here must match the stored
            ' casing; e.g. "tblNssBinTransfer" and "tblNSSBin" differ in case on purpose.
            If Not t.Contains("tblLocation") Then
                If Not cLocation.CreateLocationTable(cnn, szErrorMessage) Then Return False
            End If
            If Not t.Contains("tblKiwiDatabase") Then
                If Not KiwiDatabase.CreateKiwiDatabaseTable(cnn, szErrorMessage) Then Return False
            End If
            If Not t.Contains("tblKiwiUser") Then
                If Not KiwiUser.CreateKiwiUserTable(cnn, szErrorMessage) Then Return False
            End If
            If Not t.Contains("tblRow") Then
                If Not Row.CreateRowsTable(cnn, szErrorMessage) Then Return False
            End If
            If Not t.Contains("tblBinLocations") Then
                If Not CreateBinLocationsTable(cnn, szErrorMessage) Then Return False
            End If
            If Not t.Contains("tblPickCo") Then
                If Not CreatePickCoTable(cnn, szErrorMessage) Then Return False
            End If
            If Not t.Contains("tblTruckCo") Then
                If Not CreateTruckCoTable(cnn, szErrorMessage) Then Return False
            End If
            If Not t.Contains("tblBinTypes") Then
                If Not CreateBinTypes(cnn, szErrorMessage) Then Return False
            End If
            If Not t.Contains("tblVariety") Then
                If Not CreateVariety(cnn, szErrorMessage) Then Return False
            End If
            If Not t.Contains("tblGrowMethod") Then
                If Not CreateGrowMethod(cnn, szErrorMessage) Then Return False
            End If
            If Not t.Contains("tblGarnevikBinReceipts") Then
                If Not CreateGarnevikBinReceiptsTable(cnn, szErrorMessage) Then Return False
            End If
            If Not t.Contains("tblGarnevikBinReceiptsBin") Then
                If Not CreateGarnevikBinReceiptsBinTable(cnn, szErrorMessage) Then Return False
            End If
            If Not t.Contains("tblBinSites") Then
                If Not CreateBinSitesTable(cnn, szErrorMessage) Then Return False
            End If
            If Not t.Contains("tblBinPackhouses") Then
                If Not CreateBinPackhousesTable(cnn, szErrorMessage) Then Return False
            End If
            ' The seed rows "SystemID"="NONE" and "LocationVersion"="0" are written only when
            ' tblSystem is first created. SaveSystemSetting writes through BeginEnd.gcnn, not cnn,
            ' so the seeds reach the new table only when the two are the same connection.
            If Not t.Contains("tblSystem") Then
                If Not CreateSystemTable(cnn, szErrorMessage) Then Return False
                If Not RadSqlHelper.SaveSystemSetting("SystemID", "NONE", szErrorMessage) Then Return False
                If Not RadSqlHelper.SaveSystemSetting("LocationVersion", "0", szErrorMessage) Then Return False

            End If
            If Not t.Contains("tblNSSDocket") Then
                If Not CreateNSSDocketTable(cnn, szErrorMessage) Then Return False
            End If
            If Not t.Contains("tblNSSBin") Then
                If Not CreateNSSBinTable(cnn, szErrorMessage) Then Return False
            End If
            If Not t.Contains("tblNSSType") Then
                If Not CreateNSSTypeTable(cnn, szErrorMessage) Then Return False
            End If
            If Not t.Contains("tblBinTransfer") Then
                If Not CreateBinTransferTable(cnn, szErrorMessage) Then Return False
            End If
            If Not t.Contains("tblNssBinTransfer") Then
                If Not CreateNssBinTransferTable(cnn, szErrorMessage) Then Return False
            End If
            If Not t.Contains("tblPalletAcknowledgement") Then
                If Not CreatePalletAcknowledgementTable(cnn, szErrorMessage) Then Return False
            End If
            If Not t.Contains("tblContainerTruck") Then
                If Not CreateContainerTruckTable(cnn, szErrorMessage) Then Return False
            End If
            If Not t.Contains("tblTemperatureHeader") Then
                If Not CreateTemperatureHeaderTable(cnn, szErrorMessage) Then Return False
            End If
            If Not t.Contains("tblTemperatureHeaderAirTemp") Then
                If Not CreateTemperatureHeaderAirTempTable(cnn, szErrorMessage) Then Return False
            End If
            If Not t.Contains("tblTemperatureLine") Then
                If Not CreateTemperatureLineTable(cnn, szErrorMessage) Then Return False
            End If
            If Not t.Contains("tblTemperatureRoom") Then
                If Not CreateTemperatureRoomTable(cnn, szErrorMessage) Then Return False
            End If

            ' An exception in this block leaves through the Catch and returns the default False.
            If Not t.Contains("tblMelnoTiaTemperature") Then
                If Not cLocation.CreateMelnoTiaTemperature(cnn, szErrorMessage) Then Return False
            End If
        Catch ex As Exception
            szErrorMessage = "RadSqlhelper.DatabaseCheckStructure:" & ex.Message()

        Finally
            t = Nothing
        End Try
        Return True


    End Function
    ''' <summary>
    ''' Each Create method runs one CREATE TABLE on cnn and returns True, or returns the default
    ''' False with the error text. They run only when DatabaseCheckStructure finds the table
    ''' missing, so calling one on an existing table fails. Every IDENTITY(0,1) key starts at 0, not
    ''' 1.
    ''' </summary>
    Public Shared Function CreateBinLocationsTable(ByRef cnn As SqlCeConnection, ByRef szErrorMessage As String) As Boolean
        Dim comm As SqlCeCommand
        Try

            comm = cnn.CreateCommand
            comm.CommandText = "CREATE TABLE tblBinLocations(fldBinLocationID int IDENTITY(0,1) PRIMARY KEY, " & _
                 " fldDescription nvarchar(100))"
            comm.ExecuteNonQuery()
            Return True
        Catch ex As SqlCeException
            GetSqlError(ex, szErrorMessage)
        Catch ex As Exception
            szErrorMessage = "RadSqlHelper.CreateBinLocationsTable:" & ex.Message()
        Finally
            If Not comm Is Nothing Then
                comm.Dispose()
            End If
            comm = Nothing
        End Try
    End Function
    ''' <summary>
    ''' Lookup table of bin site descriptions, in the same ID plus fldDescription shape as
    ''' tblBinLocations.
    ''' </summary>
    Public Shared Function CreateBinSitesTable(ByRef cnn As SqlCeConnection, ByRef szErrorMessage As String) As Boolean
        Dim comm As SqlCeCommand
        Try

            comm = cnn.CreateCommand
            comm.CommandText = "CREATE TABLE tblBinSites(fldBinSiteID int IDENTITY(0,1) PRIMARY KEY, " & _
                 " fldDescription nvarchar(100))"
            comm.ExecuteNonQuery()
            Return True
        Catch ex As SqlCeException
            GetSqlError(ex, szErrorMessage)
        Catch ex As Exception
            szErrorMessage = "RadSqlHelper.CreateBinSitesTable:" & ex.Message()
        Finally
            If Not comm Is Nothing Then
                comm.Dispose()
            End If
            comm = Nothing
        End Try
    End Function
    ''' <summary>
    ''' Lookup table of bin packhouse descriptions, in the ID plus fldDescription shape.
    ''' </summary>
    Public Shared Function CreateBinPackhousesTable(ByRef cnn As SqlCeConnection, ByRef szErrorMessage As String) As Boolean
        Dim comm As SqlCeCommand
        Try

            comm = cnn.CreateCommand
            comm.CommandText = "CREATE TABLE tblBinPackhouses(fldBinPackhouseID int IDENTITY(0,1) PRIMARY KEY, " & _
                 " fldDescription nvarchar(100))"
            comm.ExecuteNonQuery()
            Return True
        Catch ex As SqlCeException
            GetSqlError(ex, szErrorMessage)
        Catch ex As Exception
            szErrorMessage = "RadSqlHelper.CreateBinPackhousesTable:" & ex.Message()
        Finally
            If Not comm Is Nothing Then
                comm.Dispose()
            End If
            comm = Nothing
        End Try
    End Function
    ''' <summary>
    ''' Lookup table of picking contractor descriptions, in the ID plus fldDescription shape.
    ''' </summary>
    Public Shared Function CreatePickCoTable(ByRef cnn As SqlCeConnection, ByRef szErrorMessage As String) As Boolean
        Dim comm As SqlCeCommand
        Try

            comm = cnn.CreateCommand
            comm.CommandText = "CREATE TABLE tblPickCo(fldPickCoID int IDENTITY(0,1) PRIMARY KEY, " & _
                 " fldDescription nvarchar(100))"
            comm.ExecuteNonQuery()
            Return True
        Catch ex As SqlCeException
            GetSqlError(ex, szErrorMessage)
        Catch ex As Exception
            szErrorMessage = "RadSqlHelper.CreatePickCoTable:" & ex.Message()
        Finally
            If Not comm Is Nothing Then
                comm.Dispose()
            End If
            comm = Nothing
        End Try
    End Function
    ''' <summary>
    ''' Lookup table of trucking company descriptions, in the ID plus fldDescription shape.
    ''' </summary>
    Public Shared Function CreateTruckCoTable(ByRef cnn As SqlCeConnection, ByRef szErrorMessage As String) As Boolean
        Dim comm As SqlCeCommand
        Try

            comm = cnn.CreateCommand
            comm.CommandText = "CREATE TABLE tblTruckCo(fldTruckCoID int IDENTITY(0,1) PRIMARY KEY, " & _
                 " fldDescription nvarchar(100))"
            comm.ExecuteNonQuery()
            Return True
        Catch ex As SqlCeException
            GetSqlError(ex, szErrorMessage)
        Catch ex As Exception
            szErrorMessage = "RadSqlHelper.CreateTruckCoTable:" & ex.Message()
        Finally
            If Not comm Is Nothing Then
                comm.Dispose()
            End If
            comm = Nothing
        End Try
    End Function
    ''' <summary>
    ''' Temperature session header: room, user and comment. The date and time are kept as nvarchar
    ''' text, like all date columns in these tables.
    ''' </summary>
    Public Shared Function CreateTemperatureHeaderTable(ByRef cnn As SqlCeConnection, ByRef szErrorMessage As String) As Boolean
        Dim comm As SqlCeCommand
        Try

            comm = cnn.CreateCommand
            comm.CommandText = "CREATE TABLE tblTemperatureHeader(fldTemperatureHeaderID int IDENTITY(0,1) PRIMARY KEY, " & _
                 " fldRoom nvarchar(10), fldUser nvarchar(30), fldComment nvarchar(255), fldDateTime nvarchar(100))"
            comm.ExecuteNonQuery()
            Return True
        Catch ex As SqlCeException
            GetSqlError(ex, szErrorMessage)
        Catch ex As Exception
            szErrorMessage = "RadSqlHelper.CreateTruckCoTable:" & ex.Message()
        Finally
            If Not comm Is Nothing Then
                comm.Dispose()
            End If
            comm = Nothing
        End Try
    End Function
    ''' <summary>
    ''' Air temperature samples per room. The sample number is limited to two characters, and
    ''' temperatures are stored as text.
    ''' </summary>
    Public Shared Function CreateTemperatureHeaderAirTempTable(ByRef cnn As SqlCeConnection, ByRef szErrorMessage As String) As Boolean
        Dim comm As SqlCeCommand
        Try

            comm = cnn.CreateCommand
            comm.CommandText = "CREATE TABLE tblTemperatureHeaderAirTemp(fldTemperatureHeaderAirTempID int IDENTITY(0,1) PRIMARY KEY, " & _
                 " fldSampleNo nvarchar(2), fldTemperature nvarchar(10), fldRoom nvarchar(10) )"
            comm.ExecuteNonQuery()
            Return True
        Catch ex As SqlCeException
            GetSqlError(ex, szErrorMessage)
        Catch ex As Exception
            szErrorMessage = "RadSqlHelper.CreateTruckCoTable:" & ex.Message()
        Finally
            If Not comm Is Nothing Then
                comm.Dispose()
            End If
            comm = Nothing
        End Try
    End Function
    ''' <summary>
    ''' One temperature reading per pallet position (room, row, column and a one-character height),
    ''' with external and internal temperatures stored as text of up to six characters.
    ''' </summary>
    Public Shared Function CreateTemperatureLineTable(ByRef cnn As SqlCeConnection, ByRef szErrorMessage As String) As Boolean
        Dim comm As SqlCeCommand
        Try

            comm = cnn.CreateCommand
            comm.CommandText = "CREATE TABLE tblTemperatureLine(fldTemperatureLineID int IDENTITY(0,1) PRIMARY KEY, " & _
                 " fldPallet nvarchar(8), fldRoom nvarchar(10), fldRow nvarchar(10), fldColumn nvarchar(3), fldHeight nvarchar(1), " & _
                 "fldDateTime nvarchar(100),  fldExternalTemp nvarchar(6), fldInternalTemp nvarchar(6))"
            comm.ExecuteNonQuery()
            Return True
        Catch ex As SqlCeException
            GetSqlError(ex, szErrorMessage)
        Catch ex As Exception
            szErrorMessage = "RadSqlHelper.CreateTruckCoTable:" & ex.Message()
        Finally
            If Not comm Is Nothing Then
                comm.Dispose()
            End If
            comm = Nothing
        End Try
    End Function
    ''' <summary>
    ''' Lookup table of temperature room names, with descriptions of up to 20 characters.
    ''' </summary>
    Public Shared Function CreateTemperatureRoomTable(ByRef cnn As SqlCeConnection, ByRef szErrorMessage As String) As Boolean
        Dim comm As SqlCeCommand
        Try

            comm = cnn.CreateCommand
            comm.CommandText = "CREATE TABLE tblTemperatureRoom(fldTemperatureRoomID int IDENTITY(0,1) PRIMARY KEY, " & _
                 " fldDescription nvarchar(20))"
            comm.ExecuteNonQuery()
            Return True
        Catch ex As SqlCeException
            GetSqlError(ex, szErrorMessage)
        Catch ex As Exception
            szErrorMessage = "RadSqlHelper.CreateTruckCoTable:" & ex.Message()
        Finally
            If Not comm Is Nothing Then
                comm.Dispose()
            End If
            comm = Nothing
        End Try
    End Function
    ''' <summary>
    ''' Lookup table of bin type descriptions.
    ''' </summary>
    Public Shared Function CreateBinTypes(ByRef cnn As SqlCeConnection, ByRef szErrorMessage As String) As Boolean
        Dim comm As SqlCeCommand
        Try

            comm = cnn.CreateCommand
            comm.CommandText = "CREATE TABLE tblBinTypes(fldBinTypesID int IDENTITY(0,1) PRIMARY KEY, " & _
                 " fldDescription nvarchar(100))"
            comm.ExecuteNonQuery()
            Return True
        Catch ex As SqlCeException
            GetSqlError(ex, szErrorMessage)
        Catch ex As Exception
            szErrorMessage = "RadSqlHelper.CreateBinTypes:" & ex.Message()
        Finally
            If Not comm Is Nothing Then
                comm.Dispose()
            End If
            comm = Nothing
        End Try
    End Function
    ''' <summary>
    ''' Variety codes: the description column holds at most two characters, unlike the 100-character
    ''' lookups.
    ''' </summary>
    Public Shared Function CreateVariety(ByRef cnn As SqlCeConnection, ByRef szErrorMessage As String) As Boolean
        Dim comm As SqlCeCommand
        Try

            comm = cnn.CreateCommand
            comm.CommandText = "CREATE TABLE tblVariety(fldVarietyID int IDENTITY(0,1) PRIMARY KEY, " & _
                 " fldDescription nvarchar(2))"
            comm.ExecuteNonQuery()
            Return True
        Catch ex As SqlCeException
            GetSqlError(ex, szErrorMessage)
        Catch ex As Exception
            szErrorMessage = "RadSqlHelper.CreateVariety:" & ex.Message()
        Finally
            If Not comm Is Nothing Then
                comm.Dispose()
            End If
            comm = Nothing
        End Try
    End Function
    ''' <summary>
    ''' Grow method codes, also limited to two-character descriptions.
    ''' </summary>
    Public Shared Function CreateGrowMethod(ByRef cnn As SqlCeConnection, ByRef szErrorMessage As String) As Boolean
        Dim comm As SqlCeCommand
        Try

            comm = cnn.CreateCommand
            comm.CommandText = "CREATE TABLE tblGrowMethod(fldGrowMethodID int IDENTITY(0,1) PRIMARY KEY, " & _
                 " fldDescription nvarchar(2))"
            comm.ExecuteNonQuery()
            Return True
        Catch ex As SqlCeException
            GetSqlError(ex, szErrorMessage)
        Catch ex As Exception
            szErrorMessage = "RadSqlHelper.CreateGrowMethod:" & ex.Message()
        Finally
            If Not comm Is Nothing Then
                comm.Dispose()
            End If
            comm = Nothing
        End Try
    End Function
    ''' <summary>
    ''' Bin receipt docket header. fldLastLoad is a bit flag, and pick and received dates are stored
    ''' as 30-character text.
    ''' </summary>
    Public Shared Function CreateGarnevikBinReceiptsTable(ByRef cnn As SqlCeConnection, ByRef szErrorMessage As String) As Boolean
        Dim comm As SqlCeCommand
        Try

            comm = cnn.CreateCommand
            comm.CommandText = "CREATE TABLE tblGarnevikBinReceipts(fldGarnevikBinReceiptsID int IDENTITY(0,1) PRIMARY KEY, " & _
                 " fldDocketNumber nvarchar(9), fldYard nvarchar(4), fldExpectedQuantity int, fldPickDate nvarchar(30), " & _
                 " fldRecievedDate nvarchar(30), fldTargetLocation nvarchar(20), " & _
                                " fldTruckingCompany nvarchar(20), fldPickingContractor nvarchar(20), fldLastLoad bit, fldTruckNumber nvarchar(6))"
            comm.ExecuteNonQuery()
            Return True
        Catch ex As SqlCeException
            GetSqlError(ex, szErrorMessage)
        Catch ex As Exception
            szErrorMessage = "RadSqlHelper.CreateGarnevikBinReceiptsTable:" & ex.Message()
        Finally
            If Not comm Is Nothing Then
                comm.Dispose()
            End If
            comm = Nothing
        End Try
    End Function
    ''' <summary>
    ''' Bins on a receipt docket. fldDocketID is a plain int with no declared foreign key, so links
    ''' to tblGarnevikBinReceipts are kept only by the code that writes the rows.
    ''' </summary>
    Public Shared Function CreateGarnevikBinReceiptsBinTable(ByRef cnn As SqlCeConnection, ByRef szErrorMessage As String) As Boolean
        Dim comm As SqlCeCommand
        Try

            comm = cnn.CreateCommand
            comm.CommandText = "CREATE TABLE tblGarnevikBinReceiptsBin(fldGarnevikBinReceiptsBinID int IDENTITY(0,1) PRIMARY KEY, fldDocketID int," & _
                 "fldBinNumber nvarchar(10), fldBinType nvarchar(20), fldBinPickDate nvarchar(30))"
            comm.ExecuteNonQuery()
            Return True
        Catch ex As SqlCeException
            GetSqlError(ex, szErrorMessage)
        Catch ex As Exception
            szErrorMessage = "RadSqlHelper.CreateGarnevikBinReceiptsTable:" & ex.Message()
        Finally
            If Not comm Is Nothing Then
                comm.Dispose()
            End If
            comm = Nothing
        End Try
    End Function
    ''' <summary>
    ''' Key/value settings store written by SaveSystemSetting. Names and values are limited to 25
    ''' characters, and the timestamp to 30.
    ''' </summary>
    Public Shared Function CreateSystemTable(ByRef cnn As SqlCeConnection, ByRef szErrorMessage As String) As Boolean
        Dim comm As SqlCeCommand
        Try

            comm = cnn.CreateCommand
            comm.CommandText = "CREATE TABLE tblSystem(fldKeyID int IDENTITY(0,1) PRIMARY KEY, " & _
                  " fldKeyName nvarchar(25) , fldKeyValue nvarchar(25) , fldKeyDateTime nvarchar(30))"
            comm.ExecuteNonQuery()
            Return True
        Catch ex As SqlCeException
            GetSqlError(ex, szErrorMessage)
        Catch ex As Exception
            szErrorMessage = "RadSqlHelper.CreatePickCoTable:" & ex.Message()
        Finally
            If Not comm Is Nothing Then
                comm.Dispose()
            End If
            comm = Nothing
        End Try
    End Function
    ''' <summary>
    ''' Docket header keyed by docket number, with a bit flag for the last load and the type kept as
    ''' text.
    ''' </summary>
    Public Shared Function CreateNSSDocketTable(ByRef cnn As SqlCeConnection, ByRef szErrorMessage As String) As Boolean
        Dim comm As SqlCeCommand
        Try

            comm = cnn.CreateCommand
            comm.CommandText = "CREATE TABLE tblNSSDocket(fldNSSDocketID int IDENTITY(0,1) PRIMARY KEY, " & _
                 " fldDocketNumber nvarchar(9), fldExpectedQuantity int, " & _
                 " fldRecievedDate nvarchar(30), fldTargetLocation nvarchar(20), " & _
                                " fldTruckingCompany nvarchar(20), fldLastLoad bit, fldNSSType nvarchar(10))"
            comm.ExecuteNonQuery()
            Return True
        Catch ex As SqlCeException
            GetSqlError(ex, szErrorMessage)
        Catch ex As Exception
            szErrorMessage = "RadSqlHelper.CreateGarnevikBinReceiptsTable:" & ex.Message()
        Finally
            If Not comm Is Nothing Then
                comm.Dispose()
            End If
            comm = Nothing
        End Try
    End Function
    ''' <summary>
    ''' Builds one table style for dt and replaces every style on grd with it. The grid must be
    ''' bound to a table whose TableName matches, or the style is not applied.
    ''' </summary>
    Public Shared Sub FormatGrid(ByVal dt As DataTable, ByVal grd As DataGrid)
        Dim gridStyle As New DataGridTableStyle()
        gridStyle.MappingName = dt.TableName
        Dim col As DataColumn
        For Each col In dt.Columns
            Dim column0 As DataGridTextBoxColumn = New DataGridTextBoxColumn
            With column0
                ' The column is mapped by Caption, which equals ColumnName unless a caption was
                ' set explicitly.
                .MappingName = col.Caption
                ' Mid from position 4 drops a three-letter prefix, e.g. "fldDescription" is shown
                ' as "Description".
                .HeaderText = Mid(col.Caption, 4)
                ' Columns whose caption ends in "ID" get width 0, so keys stay in the data but are
                ' hidden.
                If Right(col.Caption, 2) = "ID" Then
                    .Width = 0
                Else
                    ' Visible columns take half the grid less 10 pixels, e.g. a 240-wide grid
                    ' gives 120 - 10 = 110.
                    .Width = (grd.Width / 2) - 10
                End If

            End With

            gridStyle.GridColumnStyles.Add(column0)
        Next
        grd.TableStyles.Clear()
        grd.TableStyles.Add(gridStyle)
    End Sub
    ''' <summary>
    ''' Like FormatGrid, but it keeps full captions as headers and adds the style without clearing
    ''' the grid's existing styles.
    ''' </summary>
    Public Shared Sub FormatAGrid(ByVal dt As DataTable, ByVal grd As DataGrid)
        Dim gridStyle As New DataGridTableStyle()
        gridStyle.MappingName = dt.TableName
        Dim col As DataColumn
        For Each col In dt.Columns
            Dim column0 As New DataGridTextBoxColumn
            With column0
                .MappingName = col.Caption
                .HeaderText = col.Caption

                Dim bExternalOrInternalTemp As Boolean = True
                ' Comparing True to the condition makes this branch run only for headers
                ' "Internal" or "External": on a 240-wide grid these get 60 - 10 = 50 pixels, and
                ' other columns get 110.
                If bExternalOrInternalTemp = ((.HeaderText = "Internal") Or (.HeaderText = "External")) Then
                    .Width = (grd.Width / 4) - 10
                Else
                    .Width = (grd.Width / 2) - 10
                End If
            End With

            gridStyle.GridColumnStyles.Add(column0)
        Next
        grd.TableStyles.Add(gridStyle)
    End Sub
    ''' <summary>
    ''' Bins belonging to a docket. fldNSSDocketID is a plain int, with no declared relation to
    ''' tblNSSDocket.
    ''' </summary>
    Public Shared Function CreateNSSBinTable(ByRef cnn As SqlCeConnection, ByRef szErrorMessage As String) As Boolean
        Dim comm As SqlCeCommand
        Try

            comm = cnn.CreateCommand
            comm.CommandText = "CREATE TABLE tblNSSBin(fldNSSBinID int IDENTITY(0,1) PRIMARY KEY, fldNSSDocketID int," & _
                 "fldBinNumber nvarchar(10), fldBinType nvarchar(20), fldYard nvarchar(10))"
            comm.ExecuteNonQuery()
            Return True
        Catch ex As SqlCeException
            GetSqlError(ex, szErrorMessage)
        Catch ex As Exception
            szErrorMessage = "RadSqlHelper.CreateNSSBinTable:" & ex.Message()
        Finally
            If Not comm Is Nothing Then
                comm.Dispose()
            End If
            comm = Nothing
        End Try
    End Function
    ''' <summary>
    ''' Lookup table of type descriptions.
    ''' </summary>
    Public Shared Function CreateNSSTypeTable(ByRef cnn As SqlCeConnection, ByRef szErrorMessage As String) As Boolean
        Dim comm As SqlCeCommand
        Try

            comm = cnn.CreateCommand
            comm.CommandText = "CREATE TABLE tblNSSType(fldNSSTypeID int IDENTITY(0,1) PRIMARY KEY, " & _
                 " fldDescription nvarchar(100))"
            comm.ExecuteNonQuery()
            Return True
        Catch ex As SqlCeException
            GetSqlError(ex, szErrorMessage)
        Catch ex As Exception
            szErrorMessage = "RadSqlHelper.CreateNSSTypeTable:" & ex.Message()
        Finally
            If Not comm Is Nothing Then
                comm.Dispose()
            End If
            comm = Nothing
        End Try
    End Function
    ''' <summary>
    ''' Pallet numbers of up to 10 characters, paired with a database name of up to 255 characters.
    ''' GetPalletAcknowledgementRecordCount counts this table.
    ''' </summary>
    Public Shared Function CreatePalletAcknowledgementTable(ByRef cnn As SqlCeConnection, ByRef szErrorMessage As String) As Boolean
        Dim comm As SqlCeCommand
        Try

            comm = cnn.CreateCommand
            comm.CommandText = "CREATE TABLE tblPalletAcknowledgement(fldPalletAcknowledgementID int IDENTITY(0,1) PRIMARY KEY, " & _
                 " fldPalletNumber nvarchar(10), fldDatabase nvarchar(255))"
            comm.ExecuteNonQuery()
            Return True
        Catch ex As SqlCeException
            GetSqlError(ex, szErrorMessage)
        Catch ex As Exception
            szErrorMessage = "RadSqlHelper.CreateMessageAcknowledgementTable:" & ex.Message()
        Finally
            If Not comm Is Nothing Then
                comm.Dispose()
            End If
            comm = Nothing
        End Try
    End Function
    ''' <summary>
    ''' Container trucks: company code, company number of up to 4 characters, and a description.
    ''' </summary>
    Public Shared Function CreateContainerTruckTable(ByRef cnn As SqlCeConnection, ByRef szErrorMessage As String) As Boolean
        Dim comm As SqlCeCommand
        Try

            comm = cnn.CreateCommand
            comm.CommandText = "CREATE TABLE tblContainerTruck(fldContainerTruckID int IDENTITY(0,1) PRIMARY KEY, " & _
                 " fldTruckCo nvarchar(10) ," & _
                  "fldCompanyNumber nvarchar(4) ," & _
                  "fldDescription nvarchar(100))"
            comm.ExecuteNonQuery()
            Return True
        Catch ex As SqlCeException
            GetSqlError(ex, szErrorMessage)
        Catch ex As Exception
            szErrorMessage = "RadSqlHelper.CreateMessageAcknowledgementTable:" & ex.Message()
        Finally
            If Not comm Is Nothing Then
                comm.Dispose()
            End If
            comm = Nothing
        End Try
    End Function
    ''' <summary>
    ''' Bin movements between sites for a docket. The bin type is limited to three characters.
    ''' </summary>
    Public Shared Function CreateBinTransferTable(ByRef cnn As SqlCeConnection, ByRef szErrorMessage As String) As Boolean
        Dim comm As SqlCeCommand
        Try

            comm = cnn.CreateCommand
            comm.CommandText = "CREATE TABLE tblBinTransfer(fldBinTransferID int IDENTITY(0,1) PRIMARY KEY, " & _
                 " fldDocketNumber nvarchar(9), fldSiteFrom nvarchar(50), " & _
                 " fldSiteTo nvarchar(50), fldBinNumber nvarchar(10), fldBinType nvarchar(3) )"
            comm.ExecuteNonQuery()
            Return True
        Catch ex As SqlCeException
            GetSqlError(ex, szErrorMessage)
        Catch ex As Exception
            szErrorMessage = "RadSqlHelper.CreateBinTransferTable:" & ex.Message()
        Finally
            If Not comm Is Nothing Then
                comm.Dispose()
            End If
            comm = Nothing
        End Try
    End Function
    ''' <summary>
    ''' The same column layout as tblBinTransfer, kept in a separate table.
    ''' </summary>
    Public Shared Function CreateNssBinTransferTable(ByRef cnn As SqlCeConnection, ByRef szErrorMessage As String) As Boolean
        Dim comm As SqlCeCommand
        Try

            comm = cnn.CreateCommand
            comm.CommandText = "CREATE TABLE tblNssBinTransfer(fldNssBinTransferID int IDENTITY(0,1) PRIMARY KEY, " & _
                 " fldDocketNumber nvarchar(9), fldSiteFrom nvarchar(50), " & _
                 " fldSiteTo nvarchar(50), fldBinNumber nvarchar(10), fldBinType nvarchar(3) )"
            comm.ExecuteNonQuery()
            Return True
        Catch ex As SqlCeException
            GetSqlError(ex, szErrorMessage)
        Catch ex As Exception
            szErrorMessage = "RadSqlHelper.CreateNssBinTransferTable:" & ex.Message()
        Finally
            If Not comm Is Nothing Then
                comm.Dispose()
            End If
            comm = Nothing
        End Try
    End Function
    ''' <summary>
    ''' Drops the named table on cnn, returning True on success. On failure it returns the default
    ''' False with the error text.
    ''' </summary>
    Public Shared Function DropTable(ByRef cnn As SqlCeConnection, ByVal szTable As String, ByRef szErrorMessage As String) As Boolean
        Dim comm As SqlCeCommand
        Try

            comm = cnn.CreateCommand
            ' szTable is placed into the SQL text as given, so it must be a bare table name valid
            ' in SQL Server Compact.
            comm.CommandText = "DROP TABLE " & szTable
            comm.ExecuteNonQuery()
            Return True
        Catch ex As SqlCeException
            GetSqlError(ex, szErrorMessage)
        Catch ex As Exception
            szErrorMessage = ex.Message()
        Finally
            If Not comm Is Nothing Then
                comm.Dispose()
            End If
            comm = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Maximizes frm and, by default, moves each top-level control 25 pixels down. Child controls
    ''' move with their parents, and no sizes change.
    ''' </summary>
    Public Shared Sub ResizeScreenForWinCE(ByRef frm As Form, Optional ByVal bShiftDown As Boolean = True)
        frm.WindowState = FormWindowState.Maximized
        For Each ctl As Control In frm.Controls
            If bShiftDown Then
                ctl.Location = New Point(ctl.Location.X, ctl.Location.Y + 25)
            End If
        Next

    End Sub
    ''' <summary>
    ''' Maximizes frm and, by default, moves each top-level control 20 pixels down before scaling it
    ''' with ResizeControl. Because the shift comes first, it is scaled too: with RY = 2 the 20
    ''' pixels become 40.
    ''' </summary>
    Public Shared Sub ResizeScreenForCV31(ByRef frm As Form, Optional ByVal bShiftDown As Boolean = True, Optional ByVal w As Integer = 0, Optional ByVal h As Integer = 0, Optional ByVal bScaleDownFont As Boolean = False)
        frm.WindowState = FormWindowState.Maximized
        For Each ctl As Control In frm.Controls
            If bShiftDown Then
                ctl.Location = New Point(ctl.Location.X, ctl.Location.Y + 20)
            End If
            ResizeControl(ctl, w, h, bScaleDownFont)
        Next
    End Sub
    ''' <summary>
    ''' Scales the position, size and font of ctl from the design size to the primary screen's
    ''' working area, then recurses into its children with the same ratios. Each child's coordinates
    ''' are relative to its parent, so the scaling stays consistent down the tree.
    ''' </summary>
    Private Shared Sub ResizeControl(ByRef ctl As Control, ByVal w As Integer, ByVal h As Integer, ByVal bScaleDownFont As Boolean)

        'get the screen size to scale to
        Dim screenHeight As Integer = System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Height
        Dim screenWidth As Integer = System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Width

        'get the design time size - i.e. the size your form
        'elements were designed to fit within
        Dim designHeight As Integer = 320
        Dim designWidth As Integer = 246
        Dim nTempWidth As Integer = screenWidth
        Dim nTempHeight As Integer = screenHeight

        ' By default font sizes are multiplied by RX and then halved. Passing a design width w
        ' sets the ratio to 1, so fonts scale by RX alone.
        Dim nFontRatio As Integer = 2
        Dim nFontSizeScaledown As Integer = 0

        ' bScaleDownFont takes one more point off the scaled size.
        If bScaleDownFont Then nFontSizeScaledown = 1
        If w > 0 Then
            designWidth = w
            nFontRatio = 1
        End If
        If h > 0 Then
            designHeight = h
        End If
        'calculate the scale ratios
        Dim RX As Double = nTempWidth / designWidth
        ' Worked example: a 480-wide working area and the default design width of 246 give RX ≈
        ' 1.951. A 9-point font then becomes 9 × 1.951 / 2 ≈ 8.78, which rounds to 9, or 8 with
        ' bScaleDownFont.
        Dim RY As Double = nTempHeight / designHeight

        'clip the main control to the screen size
        ' (prevents scrolling)
        With ctl
            ' The original size is capped at the screen size before it is multiplied, so a control
            ' larger than the screen is first cut to the screen and then scaled.
            Dim clippedHeight As Integer = Math.Min(.Height, screenHeight)
            Dim clippedWidth As Integer = Math.Min(.Width, screenWidth)

            'scale the main control
            If .GetType.GetProperty("Top").CanRead Then .Top *= RY
            ' The compound assignment converts the Double product back to an Integer pixel value
            ' by rounding.
            If .GetType.GetProperty("Left").CanRead Then .Left *= RX
            If .GetType.GetProperty("Width").CanRead Then .Width = clippedWidth * RX
            If .GetType.GetProperty("Height").CanRead Then .Height = clippedHeight * RY
            ' The font is rebuilt in Microsoft Sans Serif, keeping only Bold; any other style
            ' becomes Regular. A size that rounds to zero or less makes the Font constructor
            ' throw, and the empty Catch then leaves the old font in place.
            Try
                'scale the font
                If ctl.Font.Style = System.Drawing.FontStyle.Bold Then
                    ctl.Font = New System.Drawing.Font("Microsoft Sans Serif", Convert.ToInt32(ctl.Font.Size * RX / nFontRatio - nFontSizeScaledown), System.Drawing.FontStyle.Bold)
                Else
                    ctl.Font = New System.Drawing.Font("Microsoft Sans Serif", Convert.ToInt32(ctl.Font.Size * RX / nFontRatio - nFontSizeScaledown), System.Drawing.FontStyle.Regular)
                End If
            Catch ex As Exception

            End Try

            'recurse into child controls
            Dim c As Control
            ' The recursion uses the same w, h and font options, so every nested control is scaled
            ' with the same ratios.
            For Each c In .Controls
                ResizeControl(c, w, h, bScaleDownFont)
            Next
        End With
    End Sub
    ''' <summary>
    ''' Rebuilds dat's "Messages" table from the reply of BeginEnd.gwebKiwi.GetAllMessagesForAUser.
    ''' It returns True when the service call fails, when the reply is empty, or after a full
    ''' rebuild. An early Exit Try falls through to the default False.
    ''' mdateTimeOfLastMessagesReceived is advanced only after a rebuild that keeps at least as many
    ''' rows as before.
    ''' </summary>
    Public Shared Function GetUsersMessagesFromKiwiPlus(ByRef dat As DataSet, ByRef mdateTimeOfLastMessagesReceived As DateTime, ByRef bNewMessage As Boolean, ByRef szErrorMessage As String) As Boolean
        Try
            ' Without an RF connection the method exits the Try and returns the default False,
            ' leaving dat untouched.
            If Not BeginEnd.gobjRFConnection.IsConnected Then
                Exit Try
            End If
            Dim szMessageDetails As String
            Dim ids As Microsoft.VisualBasic.Collection
            Dim table As DataTable
            Dim strarray() As String
            Dim strarray2() As String
            Dim newRow As DataRow
            Dim bAdd As Boolean
            If Not BeginEnd.gwebKiwi.GetAllMessagesForAUser(BeginEnd.gszUserName, BeginEnd.gszDatabaseConnection, mdateTimeOfLastMessagesReceived, szMessageDetails, szErrorMessage) Then
                Return True
            End If
            If szMessageDetails.Length <= 0 Then
                Return True
            End If

            ' The reply is split on "|". Element 3 is checked as a status word first; if it is not
            ' one, records are read from element 3 onward.
            strarray = Split(szMessageDetails, "|")

            ' A reply with fewer than four "|"-separated parts makes this index throw. The Catch
            ' then reports it through cErrorHandler, and the method returns False.
            Dim szError As String = strarray(3)
            If szError = "CURRENT" Then
                Exit Try
            ElseIf szError = "NONE" Then
                ' With status "NONE", any existing table is replaced by an empty one with the same
                ' seven columns, and the method returns False without changing the timestamp.
                If dat.Tables.Contains("Messages") Then
                    dat.Tables.Remove("Messages")
                End If

                table = New DataTable("Messages")
                table.Columns.Add("ID")
                table.Columns.Add("Type")
                table.Columns.Add("Sender")
                table.Columns.Add("Time")
                table.Columns.Add("Ack")
                table.Columns.Add("Message")
                table.Columns.Add("IsNew")
                dat.Tables.Add(table)
                Exit Try

            ElseIf szError = "Unable to Open RFMsg" Then
                Exit Try
            Else
                ' The IDs already shown are collected before the table is dropped, so the rebuild
                ' can mark which messages are new.
                ids = New Microsoft.VisualBasic.Collection()
                If dat.Tables.Contains("Messages") Then
                    For Each ro As DataRow In dat.Tables("Messages").Rows
                        ids.Add(ro("ID"))
                    Next
                    dat.Tables.Remove("Messages")
                End If

                table = New DataTable("Messages")
                table.Columns.Add("ID")
                table.Columns.Add("Type")
                table.Columns.Add("Sender")
                table.Columns.Add("Time")
                table.Columns.Add("Ack")
                table.Columns.Add("Message")
                table.Columns.Add("IsNew")
                dat.Tables.Add(table)
                Dim i As Integer
                ' Each record is split on ",". Field 0 is the type, 1 the ID, 3 the time, 4 the
                ' acknowledgement time, 5 the text and 6 the sender. Records whose type is not in
                ' the list below are skipped by Continue For.
                For i = 3 To strarray.GetUpperBound(0)
                    bAdd = True
                    Dim szAck As String = ""
                    strarray2 = Split(strarray(i), ",")
                    Dim szType As String = strarray2(0)
                    If szType = "MSG" Then
                    ElseIf szType = "PLO" Then
                    ElseIf szType = "PLA" Then
                    ElseIf szType = "PCC" Then
                    ElseIf szType = "PLO" Then
                    ElseIf szType = "PCT" Then
                    ElseIf szType = "POV" Then
                    ElseIf szType = "INS" Then
                        'do nothing
                    Else
                        Continue For
                    End If
                    newRow = dat.Tables("Messages").NewRow
                    newRow.Item("ID") = strarray2(1)
                    newRow.Item("Type") = strarray2(0)
                    newRow.Item("Message") = strarray2(5)
                    newRow.Item("Time") = strarray2(3)
                    newRow.Item("Sender") = strarray2(6)

                    ' An acknowledgement time other than the literal "01/01/2000 12:00:00 AM"
                    ' counts as acknowledged. For example, "MSG,17,x,10:00,01/01/2000 12:00:00
                    ' AM,Hello,Bob" gives ID "17", Ack "" and Sender "Bob".
                    If strarray2(4) <> "01/01/2000 12:00:00 AM" Then
                        szAck = "Y"
                    End If
                    newRow.Item("Ack") = szAck

                    ' A row gets IsNew "Y" only when it is unacknowledged and its ID was not in
                    ' the previous table. In the example above, ID "17" is new unless an earlier
                    ' rebuild already listed it.
                    If szAck = "" Then
                        Dim obj As Object
                        For Each obj In ids
                            Dim sz As String = obj
                            If sz = strarray2(1) Then
                                bAdd = False
                                Exit For
                            End If

                        Next
                    Else
                        bAdd = False
                    End If
                    If bAdd Then
                        newRow.Item("IsNew") = "Y"
                    Else
                        newRow.Item("IsNew") = ""
                    End If
                    dat.Tables("Messages").Rows.Add(newRow)
                Next
                ' Set whenever this branch runs, even if no row ends up marked new.
                bNewMessage = True
                ' If fewer rows come back than were shown before, the timestamp is left unchanged
                ' and the method returns False.
                If ids.Count > dat.Tables("Messages").Rows.Count Then
                    Exit Try
                End If
                mdateTimeOfLastMessagesReceived = Now
            End If
            Return True
        Catch ex As Exception
            ' Network failures matching these two messages are ignored silently; any other
            ' exception is passed to cErrorHandler. Either way the method returns the default
            ' False.
            Dim szmessage As String = ex.Message
            If szmessage = "Could not establish connection to network." Then
            ElseIf szmessage = "The remote name could not be resolved" Then
                'Do Nothing
            Else
                cErrorHandler.ApplicationErrorHandler("RadSQLHelper", "GetUsersMessagesFromKiwiPlus", ex.Message, True)
            End If
        End Try
    End Function

End Class

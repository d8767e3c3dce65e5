' Replacement for SQL Server CE's System.Data.SqlServerCe (SqlCeConnection), handing the work on
' to SQLite through Mono.Data.Sqlite.
Namespace System.Data.SqlServerCe

    ''' <summary>
    ''' One open SQLite connection. Commands made by CreateCommand run under this connection's lock,
    ''' because the program shares one connection with a timer thread.
    ''' </summary>
    Public Class SqlCeConnection
        Implements IDisposable

        Private ReadOnly mszConnectionString As String
        Private mcnnSqlite As SqliteConnection
        Friend ReadOnly mobjLock As New Object

        Public Sub New(ByVal szConnectionString As String)
            mszConnectionString = szConnectionString
        End Sub

        Public ReadOnly Property State As ConnectionState
            Get
                If mcnnSqlite Is Nothing Then Return ConnectionState.Closed
                Return ConnectionState.Open
            End Get
        End Property

        ''' <summary>Opens the file read-write; a missing file fails and is not created.</summary>
        Public Sub Open()
            Dim cnnNew As SqliteConnection = Nothing
            Try
                cnnNew = OpenSqlite(mszConnectionString)
            Catch ex As Exception
                Throw SqlCeException.FromException(ex)
            End Try
            mcnnSqlite = cnnNew
        End Sub

        Public Sub Close()
            SyncLock mobjLock
                If mcnnSqlite IsNot Nothing Then
                    mcnnSqlite.Dispose()
                    mcnnSqlite = Nothing
                End If
            End SyncLock
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Close()
        End Sub

        Public Function CreateCommand() As SqlCeCommand
            Return New SqlCeCommand(Me)
        End Function

        Friend ReadOnly Property SqliteConnection As SqliteConnection
            Get
                Return mcnnSqlite
            End Get
        End Property

        ''' <summary>
        ''' Opens an existing SQLite file named by a SQL CE connection string. No pooling; SQLite's
        ''' default rollback journal (DELETE) keeps the database in the one file the program copies.
        ''' </summary>
        Friend Shared Function OpenSqlite(ByVal szConnectionString As String) As SqliteConnection
            Dim cnnSqlite As New SqliteConnection("Data Source=" & GetDataSourcePath(szConnectionString) & ";FailIfMissing=True;Pooling=False")
            Try
                cnnSqlite.Open()
            Catch
                cnnSqlite.Dispose()
                Throw
            End Try
            Return cnnSqlite
        End Function

        ''' <summary>
        ''' The file path of "Data Source = x", "DataSource=x" or "Datasource = x" (key case and spaces
        ''' ignored). The path is resolved as the program's own File calls resolve it under
        ''' MONO_IOMAP=all: a leading "file:" is dropped and backslashes become slashes.
        ''' </summary>
        Friend Shared Function GetDataSourcePath(ByVal szConnectionString As String) As String
            For Each szPart As String In (szConnectionString & "").Split(";"c)
                Dim nEquals As Integer = szPart.IndexOf("="c)
                If nEquals > 0 AndAlso String.Equals(szPart.Substring(0, nEquals).Replace(" ", ""), "datasource", StringComparison.OrdinalIgnoreCase) Then
                    Dim szPath As String = szPart.Substring(nEquals + 1).Trim()
                    If szPath.StartsWith("file:", StringComparison.OrdinalIgnoreCase) Then szPath = szPath.Substring(5)
                    Return szPath.Replace("\"c, "/"c)
                End If
            Next
            Throw New SqlCeException("The connection string names no Data Source: " & szConnectionString, SqlCeException.INVALID_PATH)
        End Function

    End Class

End Namespace

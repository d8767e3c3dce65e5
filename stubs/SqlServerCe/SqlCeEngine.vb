' Replacement for SQL Server CE's System.Data.SqlServerCe (SqlCeEngine), handing the work on to
' SQLite through Mono.Data.Sqlite.
Namespace System.Data.SqlServerCe

    ''' <summary>Creates a database file, or writes a compacted copy of one.</summary>
    Public Class SqlCeEngine
        Implements IDisposable

        Private ReadOnly mszConnectionString As String

        Public Sub New(ByVal szConnectionString As String)
            mszConnectionString = szConnectionString
        End Sub

        ''' <summary>Creates an empty database file; fails when the file already exists.</summary>
        Public Sub CreateDatabase()
            Dim szPath As String = SqlCeConnection.GetDataSourcePath(mszConnectionString)
            If File.Exists(szPath) Then
                Throw New SqlCeException("The database file already exists: " & szPath, SqlCeException.FILE_EXISTS)
            End If
            Try
                SqliteConnection.CreateFile(szPath)
            Catch ex As Exception
                Throw SqlCeException.FromException(ex)
            End Try
        End Sub

        ''' <summary>
        ''' Writes a compacted copy of this engine's database to the file named by
        ''' szDestConnectionString (VACUUM INTO). The destination must not exist yet.
        ''' </summary>
        Public Sub Compact(ByVal szDestConnectionString As String)
            Dim szDest As String = SqlCeConnection.GetDataSourcePath(szDestConnectionString)
            If File.Exists(szDest) Then
                Throw New SqlCeException("The database file already exists: " & szDest, SqlCeException.FILE_EXISTS)
            End If
            Try
                Using cnnSource As SqliteConnection = SqlCeConnection.OpenSqlite(mszConnectionString)
                    Using cmdVacuum As SqliteCommand = cnnSource.CreateCommand()
                        cmdVacuum.CommandText = "VACUUM INTO '" & szDest.Replace("'", "''") & "'"
                        cmdVacuum.ExecuteNonQuery()
                    End Using
                End Using
            Catch ex As Exception
                Throw SqlCeException.FromException(ex)
            End Try
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub

    End Class

End Namespace

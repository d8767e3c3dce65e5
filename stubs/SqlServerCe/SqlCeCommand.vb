' Replacement for SQL Server CE's System.Data.SqlServerCe (SqlCeCommand, SqlCeParameter,
' SqlCeParameterCollection), handing the work on to SQLite through Mono.Data.Sqlite.
Namespace System.Data.SqlServerCe

    ''' <summary>
    ''' A statement on a SqlCeConnection. Each execution translates the SQL CE text (SqlCeDialect),
    ''' runs it on a fresh SQLite command and finishes it before returning, so the SQL CE habits of
    ''' the program work: CommandText reassigned or the command run again while its reader is open,
    ''' the command disposed before its reader, readers never closed.
    ''' </summary>
    Public Class SqlCeCommand
        Implements IDisposable

        Private ReadOnly mcnnConnection As SqlCeConnection
        Private ReadOnly mcolParameters As New SqlCeParameterCollection
        Private mszCommandText As String = ""
        Private mrdrLast As SqlCeDataReader

        Friend Sub New(ByVal cnnConnection As SqlCeConnection)
            mcnnConnection = cnnConnection
        End Sub

        ''' <summary>Setting the text silently closes the reader this command returned last.</summary>
        Public Property CommandText As String
            Get
                Return mszCommandText
            End Get
            Set(ByVal value As String)
                pvteCloseLastReader()
                mszCommandText = value
            End Set
        End Property

        ''' <summary>Only CommandType.Text is used; the value is kept and otherwise ignored.</summary>
        Public Property CommandType As CommandType = CommandType.Text

        Public ReadOnly Property Parameters As SqlCeParameterCollection
            Get
                Return mcolParameters
            End Get
        End Property

        Public Function ExecuteNonQuery() As Integer
            Return CInt(pvteExecute(False))
        End Function

        Public Function ExecuteReader() As SqlCeDataReader
            mrdrLast = DirectCast(pvteExecute(True), SqlCeDataReader)
            Return mrdrLast
        End Function

        Public Function ExecuteReader(ByVal eBehavior As CommandBehavior) As SqlCeDataReader
            Return ExecuteReader()
        End Function

        ''' <summary>The first column of the first row, or Nothing when there is no row.</summary>
        Public Function ExecuteScalar() As Object
            Dim rdrResult As SqlCeDataReader = DirectCast(pvteExecute(True), SqlCeDataReader)
            If rdrResult.Read() AndAlso rdrResult.FieldCount > 0 Then Return rdrResult(0)
            Return Nothing
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub

        Private Sub pvteCloseLastReader()
            If mrdrLast IsNot Nothing Then
                mrdrLast.Close()
                mrdrLast = Nothing
            End If
        End Sub

        ''' <summary>
        ''' Runs the statement under the connection's lock. Returns the number of rows changed, or,
        ''' with bRead, a reader holding the whole result. Every failure leaves as SqlCeException.
        ''' </summary>
        Private Function pvteExecute(ByVal bRead As Boolean) As Object
            pvteCloseLastReader()
            Try
                SyncLock mcnnConnection.mobjLock
                    If mcnnConnection.SqliteConnection Is Nothing Then
                        Throw New SqlCeException("The connection is not open.", SqlCeException.OTHER)
                    End If
                    Using cmdSqlite As SqliteCommand = mcnnConnection.SqliteConnection.CreateCommand()
                        cmdSqlite.CommandText = SqlCeDialect.Translate(mszCommandText)
                        For Each prmParameter As SqlCeParameter In mcolParameters.Items
                            Dim prmSqlite As New SqliteParameter()
                            prmSqlite.ParameterName = prmParameter.ParameterName
                            prmSqlite.Value = If(prmParameter.Value, DBNull.Value)
                            cmdSqlite.Parameters.Add(prmSqlite)
                        Next
                        If Not bRead Then Return cmdSqlite.ExecuteNonQuery()
                        Using rdrSqlite As SqliteDataReader = cmdSqlite.ExecuteReader()
                            Return New SqlCeDataReader(rdrSqlite)
                        End Using
                    End Using
                End SyncLock
            Catch ex As Exception
                Throw SqlCeException.FromException(ex)
            End Try
        End Function

    End Class

    ''' <summary>A named value ("@Name") bound to the command's SQL; Nothing binds as NULL.</summary>
    Public Class SqlCeParameter

        Public Sub New()
        End Sub

        Public Sub New(ByVal szParameterName As String, ByVal objValue As Object)
            ParameterName = szParameterName
            Value = objValue
        End Sub

        Public Property ParameterName As String
        Public Property Value As Object

    End Class

    Public Class SqlCeParameterCollection

        Friend ReadOnly Items As New List(Of SqlCeParameter)

        Public Function Add(ByVal prmParameter As SqlCeParameter) As SqlCeParameter
            Items.Add(prmParameter)
            Return prmParameter
        End Function

        Public Function AddWithValue(ByVal szParameterName As String, ByVal objValue As Object) As SqlCeParameter
            Return Add(New SqlCeParameter(szParameterName, objValue))
        End Function

    End Class

End Namespace

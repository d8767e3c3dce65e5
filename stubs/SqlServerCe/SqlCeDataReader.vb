' Replacement for SQL Server CE's System.Data.SqlServerCe (SqlCeDataReader), handing the work on
' to SQLite through Mono.Data.Sqlite.
Namespace System.Data.SqlServerCe

    ''' <summary>
    ''' A forward-only result. The rows are read from SQLite when the command runs, so this reader
    ''' holds no SQLite statement: leaving it open, or disposing its command first, costs nothing.
    ''' Values come back as Mono.Data.Sqlite types them by declared column type (int Int32, bit
    ''' Boolean, datetime DateTime, nvarchar/nText String, NULL DBNull), except that Int64 (the
    ''' identity columns and COUNT) becomes Int32, as SQL CE returns it.
    ''' </summary>
    Public Class SqlCeDataReader
        Implements IDisposable

        Private ReadOnly maszNames() As String
        Private ReadOnly matypTypes() As Type
        Private ReadOnly mcolOrdinals As New Dictionary(Of String, Integer)(StringComparer.OrdinalIgnoreCase)
        Private ReadOnly mcolRows As New List(Of Object())
        Private mnRow As Integer = -1
        Private mbClosed As Boolean

        Friend Sub New(ByVal rdrSqlite As SqliteDataReader)
            Dim nFields As Integer = rdrSqlite.FieldCount
            ReDim maszNames(nFields - 1)
            ReDim matypTypes(nFields - 1)
            For nField As Integer = 0 To nFields - 1
                maszNames(nField) = rdrSqlite.GetName(nField)
                matypTypes(nField) = rdrSqlite.GetFieldType(nField)
                If Not mcolOrdinals.ContainsKey(maszNames(nField)) Then mcolOrdinals.Add(maszNames(nField), nField)
            Next
            While rdrSqlite.Read()
                Dim aobjValues(nFields - 1) As Object
                rdrSqlite.GetValues(aobjValues)
                mcolRows.Add(aobjValues)
            End While
            For nField As Integer = 0 To nFields - 1
                ' An expression column over no typed column is typed by its first value.
                If matypTypes(nField) Is GetType(Object) Then
                    For Each aobjValues As Object() In mcolRows
                        If Not TypeOf aobjValues(nField) Is DBNull Then
                            matypTypes(nField) = aobjValues(nField).GetType()
                            Exit For
                        End If
                    Next
                End If
                If matypTypes(nField) Is GetType(Long) Then
                    matypTypes(nField) = GetType(Integer)
                    For Each aobjValues As Object() In mcolRows
                        If TypeOf aobjValues(nField) Is Long Then aobjValues(nField) = CInt(aobjValues(nField))
                    Next
                End If
            Next
        End Sub

        Public Function Read() As Boolean
            If mbClosed Then Throw New InvalidOperationException("Invalid attempt to Read when the reader is closed.")
            If mnRow < mcolRows.Count Then mnRow += 1
            Return mnRow < mcolRows.Count
        End Function

        ''' <summary>The column value by ordinal; NULL is DBNull.Value.</summary>
        Default Public ReadOnly Property Item(ByVal nOrdinal As Integer) As Object
            Get
                If mbClosed OrElse mnRow < 0 OrElse mnRow >= mcolRows.Count Then
                    Throw New InvalidOperationException("No data exists for the row/column.")
                End If
                Return mcolRows(mnRow)(nOrdinal)
            End Get
        End Property

        ''' <summary>The column value by name, ignoring case.</summary>
        Default Public ReadOnly Property Item(ByVal szName As String) As Object
            Get
                Dim nOrdinal As Integer
                If Not mcolOrdinals.TryGetValue(szName, nOrdinal) Then Throw New IndexOutOfRangeException(szName)
                Return Item(nOrdinal)
            End Get
        End Property

        Public ReadOnly Property IsClosed As Boolean
            Get
                Return mbClosed
            End Get
        End Property

        Public Sub Close()
            mbClosed = True
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Close()
        End Sub

        Friend ReadOnly Property FieldCount As Integer
            Get
                Return maszNames.Length
            End Get
        End Property

        ''' <summary>
        ''' The column name for a DataTable: "" for an unaliased expression such as COUNT(x), which
        ''' SQL CE leaves unnamed (the adapter then calls it Column1).
        ''' </summary>
        Friend Function GetName(ByVal nOrdinal As Integer) As String
            If maszNames(nOrdinal).Contains("(") Then Return ""
            Return maszNames(nOrdinal)
        End Function

        Friend Function GetFieldType(ByVal nOrdinal As Integer) As Type
            Return matypTypes(nOrdinal)
        End Function

        Friend Function GetRowValues() As Object()
            Return mcolRows(mnRow)
        End Function

    End Class

End Namespace

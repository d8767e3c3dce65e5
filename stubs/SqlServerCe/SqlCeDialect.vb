' Replacement for SQL Server CE's System.Data.SqlServerCe, handing the work on to SQLite through
' Mono.Data.Sqlite: this part translates the SQL CE dialect the program writes into SQLite's.
Namespace System.Data.SqlServerCe

    ''' <summary>
    ''' Rewrites, at execute time, the SQL CE forms in the program's statements that SQLite refuses
    ''' or reads differently. Everything else the program writes (@name parameters, nvarchar(n),
    ''' nText, int, bit, datetime, INNER JOIN, GROUP BY, COUNT, DROP TABLE) runs unchanged; the
    ''' declared type names are kept because Mono.Data.Sqlite chooses .NET types from them.
    ''' </summary>
    Friend NotInheritable Class SqlCeDialect

        Private Const OPTIONS As RegexOptions = RegexOptions.IgnoreCase Or RegexOptions.CultureInvariant

        ' "DELETE tbl ..." and "INSERT tbl (...)": the optional FROM / INTO of SQL CE.
        Private Shared ReadOnly mrgxDeleteNoFrom As New Regex("^\s*DELETE\s+(?!FROM\b)", OPTIONS)
        Private Shared ReadOnly mrgxInsertNoInto As New Regex("^\s*INSERT\s+(?!INTO\b)", OPTIONS)

        ' INFORMATION_SCHEMA.TABLES becomes a view of sqlite_master with the SQL CE column order
        ' (TABLE_CATALOG, TABLE_SCHEMA, TABLE_NAME, TABLE_TYPE) and SQLite's own tables left out.
        Private Shared ReadOnly mrgxSchemaTables As New Regex("\bINFORMATION_SCHEMA\s*\.\s*TABLES\b", OPTIONS)
        Private Const SCHEMA_TABLES As String =
            "(SELECT NULL AS TABLE_CATALOG, NULL AS TABLE_SCHEMA, name AS TABLE_NAME, 'TABLE' AS TABLE_TYPE " &
            "FROM sqlite_master WHERE type = 'table' AND name NOT LIKE 'sqlite\_%' ESCAPE '\')"

        ' In CREATE TABLE only: "int IDENTITY(s,i) PRIMARY KEY" must become SQLite's rowid alias to
        ' number rows (SQLite takes the original as a type name and leaves every ID NULL);
        ' AUTOINCREMENT never reuses an ID after a delete, as an identity does. SQLite starts at 1
        ' whatever the seed. Text columns get COLLATE NOCASE, because SQL CE compares text without
        ' regard to case.
        Private Shared ReadOnly mrgxCreateTable As New Regex("^\s*CREATE\s+TABLE\b", OPTIONS)
        Private Shared ReadOnly mrgxIdentity As New Regex("\bint\s+IDENTITY\s*\(\s*-?\d+\s*,\s*-?\d+\s*\)\s*PRIMARY\s+KEY\b", OPTIONS)
        Private Shared ReadOnly mrgxTextType As New Regex("\b(nvarchar\s*\(\s*\d+\s*\)|ntext)(?!\w)", OPTIONS)

        Private Sub New()
        End Sub

        Friend Shared Function Translate(ByVal szSql As String) As String
            szSql = If(szSql, "")
            If mrgxCreateTable.IsMatch(szSql) Then
                szSql = mrgxIdentity.Replace(szSql, "INTEGER PRIMARY KEY AUTOINCREMENT")
                Return mrgxTextType.Replace(szSql, "$1 COLLATE NOCASE")
            End If
            szSql = mrgxDeleteNoFrom.Replace(szSql, "DELETE FROM ")
            szSql = mrgxInsertNoInto.Replace(szSql, "INSERT INTO ")
            Return mrgxSchemaTables.Replace(szSql, SCHEMA_TABLES)
        End Function

    End Class

End Namespace

' Replacement for SQL Server CE's System.Data.SqlServerCe (SqlCeDataAdapter), handing the work on
' to SQLite through Mono.Data.Sqlite.
Namespace System.Data.SqlServerCe

    ''' <summary>
    ''' Fills a DataTable from its SelectCommand the way a DbDataAdapter does with its defaults:
    ''' columns are added by name and reader type, an unnamed column is "Column1", "Column2" ...,
    ''' rows are appended unchanged (accepted), and the table keeps the name the caller gave it.
    ''' </summary>
    Public Class SqlCeDataAdapter
        Implements IDisposable

        Public Sub New()
        End Sub

        Public Sub New(ByVal cmdSelect As SqlCeCommand)
            SelectCommand = cmdSelect
        End Sub

        Public Sub New(ByVal szSelectText As String, ByVal cnnConnection As SqlCeConnection)
            SelectCommand = cnnConnection.CreateCommand()
            SelectCommand.CommandText = szSelectText
        End Sub

        Public Property SelectCommand As SqlCeCommand

        ''' <summary>Fills the table named "Table", made if missing, even when no row comes back.</summary>
        Public Function Fill(ByVal dstDataSet As DataSet) As Integer
            If Not dstDataSet.Tables.Contains("Table") Then dstDataSet.Tables.Add("Table")
            Return Fill(dstDataSet.Tables("Table"))
        End Function

        Public Function Fill(ByVal tblTable As DataTable) As Integer
            Dim rdrResult As SqlCeDataReader = SelectCommand.ExecuteReader()
            Dim anColumns(rdrResult.FieldCount - 1) As Integer
            Dim colNames As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
            For nField As Integer = 0 To rdrResult.FieldCount - 1
                Dim szName As String = rdrResult.GetName(nField)
                If szName = "" OrElse colNames.Contains(szName) Then
                    Dim szBase As String = If(szName = "", "Column", szName)
                    Dim nSuffix As Integer = 1
                    Do While colNames.Contains(szBase & nSuffix)
                        nSuffix += 1
                    Loop
                    szName = szBase & nSuffix
                End If
                colNames.Add(szName)
                If Not tblTable.Columns.Contains(szName) Then tblTable.Columns.Add(szName, rdrResult.GetFieldType(nField))
                anColumns(nField) = tblTable.Columns(szName).Ordinal
            Next
            Dim nRows As Integer = 0
            tblTable.BeginLoadData()
            While rdrResult.Read()
                Dim aobjValues() As Object = rdrResult.GetRowValues()
                Dim drwRow As DataRow = tblTable.NewRow()
                For nField As Integer = 0 To aobjValues.Length - 1
                    drwRow(anColumns(nField)) = aobjValues(nField)
                Next
                tblTable.Rows.Add(drwRow)
                drwRow.AcceptChanges()
                nRows += 1
            End While
            tblTable.EndLoadData()
            rdrResult.Close()
            Return nRows
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub

    End Class

End Namespace

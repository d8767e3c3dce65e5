' Replacement for SQL Server CE's System.Data.SqlServerCe (SqlCeException, SqlCeErrorCollection,
' SqlCeError), handing the work on to SQLite through Mono.Data.Sqlite: SQLite's failures are
' reported here with SQL CE native error numbers.
Namespace System.Data.SqlServerCe

    ''' <summary>The only exception the replacement lets out; it carries one SqlCeError.</summary>
    Public Class SqlCeException
        Inherits Exception

        ' SQL CE native error numbers given to SQLite's failures.
        Friend Const BAD_PARSE As Integer = 25501
        Friend Const BAD_COLUMN_NAME As Integer = 25503
        Friend Const INVALID_DATABASE As Integer = 25011
        Friend Const DATABASE_CORRUPTED As Integer = 25017
        Friend Const INVALID_PATH As Integer = 25009
        Friend Const FILE_NOT_FOUND As Integer = 25046
        Friend Const FILE_EXISTS As Integer = 25114
        Friend Const OTHER As Integer = 25000

        Private ReadOnly mcolErrors As SqlCeErrorCollection

        Friend Sub New(ByVal szMessage As String, ByVal nNativeError As Integer, Optional ByVal exInner As Exception = Nothing)
            MyBase.New(szMessage, exInner)
            ' The collection always holds just this one error, built from the exception's own
            ' message and number; SQL Server Compact's own exceptions can carry several errors.
            mcolErrors = New SqlCeErrorCollection(New SqlCeError(szMessage, nNativeError))
        End Sub

        Public ReadOnly Property Errors As SqlCeErrorCollection
            Get
                Return mcolErrors
            End Get
        End Property

        Public ReadOnly Property NativeError As Integer
            Get
                Return mcolErrors(0).NativeError
            End Get
        End Property

        ''' <summary>
        ''' Wraps any failure from SQLite or the runtime. SQLite's own message is its last line
        ''' (Mono.Data.Sqlite puts "SQLite error" before it).
        ''' </summary>
        Friend Shared Function FromException(ByVal ex As Exception) As SqlCeException
            If TypeOf ex Is SqlCeException Then Return DirectCast(ex, SqlCeException)
            Dim aszLines() As String = ex.Message.Split(New Char() {ControlChars.Cr, ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
            Dim szMessage As String = If(aszLines.Length = 0, ex.GetType().Name, aszLines(aszLines.Length - 1).Trim())
            Dim szLower As String = szMessage.ToLowerInvariant()
            Dim nNativeError As Integer = OTHER
            If szLower.Contains("syntax error") OrElse szLower.Contains("incomplete input") OrElse szLower.Contains("unrecognized token") Then
                nNativeError = BAD_PARSE
            ElseIf szLower.Contains("no such column") OrElse szLower.Contains("has no column named") Then
                nNativeError = BAD_COLUMN_NAME
            ElseIf szLower.Contains("not a database") Then
                nNativeError = INVALID_DATABASE
            ElseIf szLower.Contains("malformed") Then
                nNativeError = DATABASE_CORRUPTED
            ElseIf szLower.Contains("unable to open") Then
                nNativeError = FILE_NOT_FOUND
            End If
            Return New SqlCeException(szMessage, nNativeError, ex)
        End Function

    End Class

    Public Class SqlCeErrorCollection
        Implements IEnumerable

        Private ReadOnly maerrErrors() As SqlCeError

        Friend Sub New(ByVal ParamArray aerrErrors() As SqlCeError)
            maerrErrors = aerrErrors
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return maerrErrors.Length
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal nIndex As Integer) As SqlCeError
            Get
                Return maerrErrors(nIndex)
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return maerrErrors.GetEnumerator()
        End Function

    End Class

    Public Class SqlCeError

        Private ReadOnly mszMessage As String
        Private ReadOnly mnNativeError As Integer

        Friend Sub New(ByVal szMessage As String, ByVal nNativeError As Integer)
            mszMessage = szMessage
            mnNativeError = nNativeError
        End Sub

        Public ReadOnly Property Message As String
            Get
                Return mszMessage
            End Get
        End Property

        Public ReadOnly Property NativeError As Integer
            Get
                Return mnNativeError
            End Get
        End Property

        Public ReadOnly Property Source As String
            Get
                ' A fixed text here, while in SQL Server Compact the Source property names the
                ' provider that raised the error.
                Return "SQL Server Compact replacement (SQLite)"
            End Get
        End Property

    End Class

End Namespace

' Holds one storage row as a Row object mapped to the tblRow table of a SQL Server Compact
' database, plus a small form that lists rows. CreateRowsTable must run before any save, import or
' open. ImportRowDataset turns each DataSet row into a new Row and inserts it through SaveRecord.
' The two OpenRecord overloads build a query and pass it to pvteOpenRecord, which loads the first
' match into the fields. Every database method returns success as a Boolean and puts error text in
' its ByRef message argument instead of throwing.
Imports System.Data.SqlServerCe
Imports IxnoLor.RadSqlHelper

Public Class RowEnquiry

    Private mtmrUserTimeout As Timer
    Private mszRow As String

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' Records the row-query mode for the current user through SaveRFIDDetailsToDevice before
    ''' showing anything. If that fails, the message is shown and the form stays hidden.
    ''' </summary>
    Public Sub OpenForm(ByVal szRow As String, ByVal tmr As Timer)
        Dim szErrorMessage As String

        mtmrUserTimeout = tmr
        mszRow = szRow
        If Not SaveRFIDDetailsToDevice(gszUserName, RFIDModes.RowQuery.ToString(), szErrorMessage) Then
            MsgBox(szErrorMessage)
            Return
        End If

        If gobjSetting.IsCV30 Then Call CV30RowQuery()

        Me.Show()
    End Sub

    ''' <summary>
    ''' Enlarges the row list and moves the close button to (232, 184) when the CV30 setting is on.
    ''' </summary>
    Private Sub CV30RowQuery()
        Dim ptButton As New System.Drawing.Point
        Me.lstRows.Size = New System.Drawing.Size(304, 105)
        ptButton.X = 232
        ptButton.Y = 184
        Me.btnClose.Location = ptButton
    End Sub

    ''' <summary>
    ''' Hides rather than disposes, so a later OpenForm call can show the same form again.
    ''' </summary>
    Public Sub CloseForm()
        Me.Hide()
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Call CloseForm()
    End Sub

End Class

''' <summary>
''' In-memory copy of one tblRow record. RowID 0 marks an object not yet stored, because the table's
''' IDENTITY column starts at 1.
''' </summary>
Public Class Row

#Region "Variables"

    ''' <summary>
    ''' Zero until loaded by OpenRecord. SaveRecord chooses UPDATE or INSERT from it and does not
    ''' set it after an insert.
    ''' </summary>
    Private mnRowID As Integer
    Private mszRow As String ' Row name
    ''' <summary>
    ''' ToString reads 1 to 3 as how many level names to show, counting from the bottom. Any other
    ''' value shows none.
    ''' </summary>
    Private mnUseLevel As Integer
    Private mszLevelTop As String
    Private mszLevelMiddle As String
    Private mszLevelBottom As String
    Private mnUsePosition As Integer
    Private mnMaxPosition As Integer

#End Region

#Region "Constructor"

    Public Sub New()

    End Sub


#End Region

#Region "Interface"

    ''' <summary>
    ''' Builds a display label from the name, position range and levels. For example, name A,
    ''' MaxPosition 4, UseLevel 2, bottom 1 and middle 2 give "A C(1 to 4)H(1,2)". With MaxPosition
    ''' 0 and UseLevel 0 the result is "A C(N/A)  H(N/A) ".
    ''' </summary>
    Public Overrides Function ToString() As String
        Dim szLevels As String
        Dim szPosition As String
        If Me.mnMaxPosition > 0 Then
            szPosition = " C(1 to " & Me.mnMaxPosition.ToString & ")"
        Else
            szPosition = " C(N/A) "
        End If
        Select Case Me.mnUseLevel
            Case 1
                szLevels = "H(" & mszLevelBottom & ")"
            Case 2
                szLevels = "H(" & mszLevelBottom & "," & mszLevelMiddle & ")"
            Case 3
                szLevels = "H(" & mszLevelBottom & "," & mszLevelMiddle & "," & mszLevelTop & ")"
            Case Else
                szLevels = " H(N/A) "
        End Select
        Return mszRow & szPosition & szLevels
    End Function

    Property RowName() As String
        Get
            Return mszRow
        End Get
        Set(ByVal Value As String)
            mszRow = Value
        End Set
    End Property

    Property MaxPosition() As Integer
        Get
            Return mnMaxPosition
        End Get
        Set(ByVal Value As Integer)
            mnMaxPosition = Value
        End Set
    End Property

    Property UsePosition() As Integer
        Get
            Return mnUsePosition
        End Get
        Set(ByVal Value As Integer)
            mnUsePosition = Value
        End Set
    End Property

    Property LevelBottom() As String
        Get
            Return mszLevelBottom
        End Get
        Set(ByVal Value As String)
            mszLevelBottom = Value
        End Set
    End Property

    Property LevelMiddle() As String
        Get
            Return mszLevelMiddle
        End Get
        Set(ByVal Value As String)
            mszLevelMiddle = Value
        End Set
    End Property

    Property LevelTop() As String
        Get
            Return mszLevelTop
        End Get
        Set(ByVal Value As String)
            mszLevelTop = Value
        End Set
    End Property

    Property RowID() As Integer
        Get
            Return mnRowID
        End Get
        Set(ByVal Value As Integer)
            mnRowID = Value
        End Set
    End Property

    Property UseLevel() As Integer
        Get
            Return mnUseLevel
        End Get
        Set(ByVal Value As Integer)
            mnUseLevel = Value
        End Set
    End Property

    ''' <summary>
    ''' Returns True for every record. SaveRecord calls it before building any SQL and returns False
    ''' if it ever fails.
    ''' </summary>
    Function RecordIsValid(ByRef szErrorMessage) As Boolean
        RecordIsValid = True
    End Function

    ''' <summary>
    ''' Writes the object to tblRow as one SQL statement and returns True only if the command ran. A
    ''' RowID above zero updates that record; zero or less inserts a new one. As a result, saving
    ''' the same unsaved object twice inserts two rows.
    ''' </summary>
    Function SaveRecord(ByRef cnn As SqlCeConnection, ByRef szErrorMessage As String) As Boolean
        Dim szSQL As System.Text.StringBuilder
        Dim cmdSql As SqlCeCommand
        Dim blnOk As Boolean

        If Not Me.RecordIsValid(szErrorMessage) Then Return False

        Try
            If Me.mnRowID > 0 Then
                szSQL = New System.Text.StringBuilder
                szSQL.Append("UPDATE tblRow ")
                ' Text is embedded as a literal with each single quote doubled, so a value such as
                ' Bay's is stored as written instead of ending the literal early.
                szSQL.Append("SET fldRow= '" & Replace(Me.mszRow, "'", "''") & "',")
                szSQL.Append("fldUseLevel= " & Me.UseLevel & ",")
                szSQL.Append("fldLevelTop= '" & Replace(Me.mszLevelTop, "'", "''") & "',")
                szSQL.Append("fldLevelMiddle= '" & Replace(Me.mszLevelMiddle, "'", "''") & "',")
                szSQL.Append("fldLevelBottom= '" & Replace(Me.mszLevelBottom, "'", "''") & "',")
                szSQL.Append("fldUsePosition = " & Me.UsePosition.ToString & ",")
                szSQL.Append("fldMaxPosition = " & Me.MaxPosition.ToString)
                szSQL.Append(" WHERE fldRowID = " & Me.mnRowID.ToString)
            Else
                szSQL = New System.Text.StringBuilder
                szSQL.Append("INSERT INTO tblRow ")
                szSQL.Append("(fldRow,fldUseLevel,fldLevelTop,fldLevelMiddle,fldLevelBottom,fldUsePosition,fldMaxPosition)")
                szSQL.Append(" VALUES ")
                szSQL.Append(" (")
                szSQL.Append("'" & Replace(mszRow, "'", "''") & "',")
                szSQL.Append(UseLevel & ",")
                szSQL.Append("'" & Replace(Me.mszLevelTop, "'", "''") & "',")
                szSQL.Append("'" & Replace(Me.mszLevelMiddle, "'", "''") & "',")
                szSQL.Append("'" & Replace(Me.mszLevelBottom, "'", "''") & "',")
                szSQL.Append(Me.UsePosition & ",")
                szSQL.Append(Me.MaxPosition)
                szSQL.Append(")")
            End If
            ' The command runs on the caller's connection, which must already be open. The Finally
            ' block disposes it whether or not it ran.
            cmdSql = cnn.CreateCommand
            cmdSql.CommandText = szSQL.ToString
            cmdSql.CommandType = CommandType.Text
            cmdSql.ExecuteNonQuery()
            blnOk = True
        Catch ex As SqlCeException
            ' SQL Compact errors are turned into text by GetSqlError. Any other exception gets the
            ' method name as a prefix.
            GetSqlError(ex, szErrorMessage)
        Catch ex As Exception
            szErrorMessage = "Row.SaveRecord:" & ex.Message
        Finally
            szSQL = Nothing
            If Not cmdSql Is Nothing Then cmdSql.Dispose()
            cmdSql = Nothing
        End Try

        Return blnOk
    End Function

    ''' <summary>
    ''' Imports every row of the first table in dstRow, which needs columns named row, uselevel,
    ''' leveltop, levelmiddle, levelbottom, useposition and maxposition. Each new Row has RowID 0,
    ''' so SaveRecord always inserts. No transaction is used: the import stops at the first failing
    ''' row, and rows already inserted stay.
    ''' </summary>
    Public Shared Function ImportRowDataset(ByRef cnn As SqlCeConnection, ByVal dstRow As DataSet, ByRef prg As ProgressBar, ByRef szErrorMessage As String) As Boolean
        Dim row As DataRow
        Dim objNewRow As Row

        Try
            For Each row In dstRow.Tables(0).Rows
                objNewRow = New Row
                ' CStr and CInt throw on DBNull or unconvertible values, and the Catch below turns
                ' that into a message.
                objNewRow.RowName = CStr(row.Item("row"))
                objNewRow.UseLevel = CInt(row.Item("uselevel"))
                objNewRow.LevelTop = CStr(row.Item("leveltop"))
                objNewRow.LevelMiddle = CStr(row.Item("levelmiddle"))
                objNewRow.LevelBottom = CStr(row.Item("levelbottom"))
                objNewRow.UsePosition = CInt(row.Item("useposition"))
                objNewRow.MaxPosition = CInt(row.Item("maxposition"))
                If Not objNewRow.SaveRecord(cnn, szErrorMessage) Then Return False
                ' The progress bar, if given, moves one step per saved row, so its Maximum should
                ' cover the row count.
                If Not prg Is Nothing Then prg.Value = prg.Value + 1
            Next
            Return True
        Catch ex As Exception
            ' After an exception the function ends without a Return, so it yields the Boolean
            ' default, False.
            szErrorMessage = "Row.ImportRowDataset:" & ex.Message
        End Try

    End Function

    ''' <summary>
    ''' Removes every record but keeps the table. It returns True whenever the statement ran, even
    ''' if the table was already empty.
    ''' </summary>
    Public Shared Function PurgeRows(ByRef cnn As SqlCeConnection, ByRef szErrorMessage As String) As Boolean
        Dim szSQL As String
        Dim cmdSql As SqlCeCommand
        Dim blnOk As Boolean

        Try
            szSQL = "DELETE tblRow"
            cmdSql = cnn.CreateCommand
            cmdSql.CommandText = szSQL
            cmdSql.CommandType = CommandType.Text
            cmdSql.ExecuteNonQuery()
            blnOk = True
        Catch ex As SqlCeException
            GetSqlError(ex, szErrorMessage)
        Catch ex As Exception
            szErrorMessage = "Row.Delete:" & ex.Message
        Finally
            If Not cmdSql Is Nothing Then cmdSql.Dispose()
            cmdSql = Nothing
        End Try

        Return blnOk
    End Function

    ''' <summary>
    ''' Deletes the record matching this object's RowID. An unsaved object with RowID 0 matches
    ''' nothing, yet the call still returns True.
    ''' </summary>
    Function Delete(ByRef cnn As SqlCeConnection, ByRef szErrorMessage As String) As Boolean
        Dim szSQL As String
        Dim cmdSql As SqlCeCommand
        Dim blnOk As Boolean

        Try
            szSQL = "DELETE tblRow WHERE fldRowID = " & Me.mnRowID
            cmdSql = cnn.CreateCommand
            cmdSql.CommandText = szSQL
            cmdSql.CommandType = CommandType.Text
            cmdSql.ExecuteNonQuery()
            blnOk = True
        Catch ex As SqlCeException
            GetSqlError(ex, szErrorMessage)
        Catch ex As Exception
            szErrorMessage = "Row.Delete:" & ex.Message
        Finally
            If Not cmdSql Is Nothing Then cmdSql.Dispose()
            cmdSql = Nothing
        End Try

        Return blnOk
    End Function

    ''' <summary>
    ''' Runs szSQL and copies the first returned record into the fields. If nothing matches, the
    ''' fields keep their earlier values and the result is still True, so the return value alone
    ''' cannot tell a miss from a hit. A DBNull column fails its conversion and is reported through
    ''' the general Catch.
    ''' </summary>
    Private Function pvteOpenRecord(ByRef cnn As SqlCeConnection, ByVal szSQL As String, ByRef szErrorMessage As String) As Boolean
        Dim cmdSql As SqlCeCommand
        Dim rdr As SqlCeDataReader
        Dim blnOk As Boolean
        Try
            cmdSql = cnn.CreateCommand
            cmdSql.CommandType = CommandType.Text
            cmdSql.CommandText = szSQL
            rdr = cmdSql.ExecuteReader(CommandBehavior.Default)
            If rdr.Read Then
                mnRowID = rdr.Item("fldRowID")
                mszRow = rdr.Item("fldRow")
                mnUseLevel = rdr.Item("fldUseLevel")
                mszLevelTop = rdr.Item("fldLevelTop")
                mszLevelMiddle = rdr.Item("fldLevelMiddle")
                mszLevelBottom = rdr.Item("fldLevelBottom")
                mnUsePosition = rdr.Item("fldUsePosition")
                mnMaxPosition = rdr.Item("fldMaxPosition")
            End If
            blnOk = True
        Catch ex As SqlCeException
            GetSqlError(ex, szErrorMessage)
        Catch ex As Exception
            szErrorMessage = "Row.OpenRecord:" & ex.Message
        Finally
            If Not rdr Is Nothing Then
                If Not rdr.IsClosed Then
                    rdr.Close()
                    rdr.Dispose()
                End If
            End If
            rdr = Nothing
            If Not cmdSql Is Nothing Then cmdSql.Dispose()
            cmdSql = Nothing
        End Try

        Return blnOk

    End Function

    ''' <summary>
    ''' Looks the record up by name, with quotes doubled as in SaveRecord. Without ORDER BY, if
    ''' several rows share a name, which one is loaded is not fixed.
    ''' </summary>
    Function OpenRecord(ByRef cnn As SqlCeConnection, ByVal szRow As String, ByRef szErrorMessage As String) As Boolean
        Dim szSQL As System.Text.StringBuilder
        Dim blnOk As Boolean

        szSQL = New System.Text.StringBuilder
        szSQL.Append("SELECT * FROM tblRow WHERE fldRow = '" & Replace(szRow, "'", "''") & "'")
        blnOk = Me.pvteOpenRecord(cnn, szSQL.ToString, szErrorMessage)

        Return blnOk
    End Function

    Function OpenRecord(ByRef cnn As SqlCeConnection, ByVal nId As Integer, ByRef szErrorMessage As String) As Boolean
        Dim szSQL As System.Text.StringBuilder
        Dim blnOk As Boolean

        szSQL = New System.Text.StringBuilder
        szSQL.Append("SELECT * FROM tblRow WHERE fldRowID = " & nId)
        blnOk = Me.pvteOpenRecord(cnn, szSQL.ToString, szErrorMessage)

        Return blnOk
    End Function

    ''' <summary>
    ''' Creates tblRow. Run it once before any other database method of Row.
    ''' </summary>
    Public Shared Function CreateRowsTable(ByRef cnn As SqlCeConnection, ByRef szErrorMessage As String) As Boolean
        Dim cmdSql As SqlCeCommand
        Dim blnOk As Boolean

        Try
            cmdSql = cnn.CreateCommand
            ' IDENTITY(1,1) gives the first record ID 1. Level names hold up to 5 characters and
            ' row names up to 64. This fails if the table already exists.
            cmdSql.CommandText = "CREATE TABLE tblRow(fldRowID int IDENTITY(1,1) PRIMARY KEY, " & _
                                        " fldRow nvarchar(64), " & _
                                        "fldUseLevel int, " & _
                                        "fldLevelTop nvarchar(5), " & _
                                        "fldLevelMiddle nvarchar(5), " & _
                                        "fldLevelBottom nvarchar(5), " & _
                                        "fldUsePosition int, " & _
                                        "fldMaxPosition int " & _
                                    ")"
            cmdSql.ExecuteNonQuery()
            blnOk = True
        Catch ex As SqlCeException
            GetSqlError(ex, szErrorMessage)
        Catch ex As Exception
            szErrorMessage = "Row.CreateRowsTable:" & ex.Message
        Finally
            If Not cmdSql Is Nothing Then cmdSql.Dispose()
            cmdSql = Nothing
        End Try
        Return blnOk
    End Function

#End Region

End Class

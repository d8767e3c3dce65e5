Imports System.Data.SqlServerCe
Imports System.Text
Public Class KiwiDatabase
    Private mnDatabaseId As Integer
    Private mszCode As String
    Private mszDescription As String
    Private mbActive As Boolean

#Region "TableProperties"
    Property DatabaseID() As Integer
        Get
            Return mnDatabaseId
        End Get
        Set(ByVal value As Integer)
            mnDatabaseId = value
        End Set
    End Property
    Property Code() As String
        Get
            Return mszCode
        End Get
        Set(ByVal value As String)
            mszCode = value
        End Set
    End Property
    Property Description() As String
        Get
            Return mszDescription
        End Get
        Set(ByVal value As String)
            mszDescription = value
        End Set
    End Property
    Property Active() As Boolean
        Get
            Return mbActive
        End Get
        Set(ByVal value As Boolean)
            mbActive = value
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Returns every row's code and description, aliased to Code and Description. Only
    ''' SqlCeException is caught: its text goes through RadSqlHelper.GetSqlError to cErrorHandler,
    ''' and the DataSet is still returned in whatever state the failed fill left it. Other
    ''' exceptions reach the caller once the adapter is disposed.
    ''' </summary>
    Public Shared Function GetKiwiDatabaseList(ByRef cnn As SqlCeConnection) As DataSet
        Dim da As SqlCeDataAdapter
        Dim dsKiwiDatabase As DataSet
        Dim szError As String
        Try
            dsKiwiDatabase = New DataSet
            Dim szSQL As String = "SELECT fldCode as Code, fldDescription as Description FROM tblKiwiDatabase"

            da = New SqlCeDataAdapter(szSQL, cnn)

            da.Fill(dsKiwiDatabase)
            ' Fill names its first table Table, so renaming makes it available under Connections
            ' instead.
            dsKiwiDatabase.Tables(0).TableName = "Connections"
        Catch e As SqlCeException
            Call RadSqlHelper.GetSqlError(e, szError)
            Call cErrorHandler.ApplicationErrorHandler("KiwiDatabase", "GetKiwiDatabaseList", szError, True)
        Finally
            If da IsNot Nothing Then da.Dispose()
            da = Nothing
        End Try

        Return dsKiwiDatabase
    End Function
    ''' <summary>
    ''' The identity starts at 1, which is why SaveRecord can treat an ID of 0 as unsaved. Running
    ''' this when the table already exists ends in the SqlCeException branch and returns False.
    ''' </summary>
    Public Shared Function CreateKiwiDatabaseTable(ByRef cnn As SqlCeConnection, ByRef szErrorMessage As String) As Boolean
        Dim cmd As SqlCeCommand
        Try
            cmd = cnn.CreateCommand()
            cmd.CommandText = "CREATE TABLE tblKiwiDatabase(fldDatabaseID int IDENTITY(1,1) PRIMARY KEY, fldCode nvarchar(255), fldDescription nvarchar(255), fldActive bit )"
            cmd.ExecuteNonQuery()
            Return True
        Catch e As SqlCeException
            Call RadSqlHelper.GetSqlError(e, szErrorMessage)
            Return False
        Catch ex As Exception
            szErrorMessage = "KiwiDatabase.CreateKiwiDatabaseTable:" & ex.Message
            Return False
        Finally
            If cmd IsNot Nothing Then cmd.Dispose()
            cmd = Nothing
        End Try


    End Function
    ''' <summary>
    ''' Deletes the row whose ID this object holds, so OpenRecord or DatabaseID must set it first.
    ''' True only means the statement ran. An object still at ID 0 matches no row, because
    ''' identities start at 1, and still returns True.
    ''' </summary>
    Public Function Delete(ByRef cnn As SqlCeConnection, ByRef szErrorMessage As String) As Boolean

        Dim cmd As SqlCeCommand
        Try
            Dim szSql As String = "DELETE tblKiwiDatabase WHERE fldDatabaseID = " & CStr(Me.mnDatabaseId)

            cmd = cnn.CreateCommand()
            cmd.CommandText = szSql
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
            Return True
        Catch e As SqlCeException
            Call RadSqlHelper.GetSqlError(e, szErrorMessage)
            Return False
        Catch ex As Exception
            szErrorMessage = "KiwiDatabase.Delete:" & ex.Message
            Return False
        Finally
            If cmd IsNot Nothing Then cmd.Dispose()
            cmd = Nothing
        End Try
    End Function
    ''' <summary>
    ''' Shared by both OpenRecord overloads. It runs the given SELECT with any parameters and copies
    ''' the first row into the fields. When nothing matches, the fields keep their previous values
    ''' and the result is still True, so True does not prove a row was found.
    ''' </summary>
    Private Function pvteOpenRecord(ByRef cnn As SqlCeConnection, ByVal szSQL As String, ByRef szErrorMessage As String, _
        ByVal ParamArray params() As SqlCeParameter) As Boolean
        Dim cmd As SqlCeCommand
        Dim dr As SqlCeDataReader
        Try
            cmd = cnn.CreateCommand()
            cmd.CommandType = CommandType.Text
            cmd.CommandText = szSQL
            ' With no ParamArray arguments, params is an empty array and the loop does nothing.
            For Each prm As SqlCeParameter In params
                cmd.Parameters.Add(prm)
            Next
            dr = cmd.ExecuteReader()

            ' Only the first row is read; further rows sharing a code are ignored.
            If dr.Read() Then
                mnDatabaseId = dr("fldDatabaseID")
                mszCode = dr("fldCode")
                mszDescription = dr("fldDescription")
                ' A null flag is read as active, so rows stored without fldActive count as active.
                If IsDBNull(dr("fldActive")) Then
                    mbActive = True
                Else
                    mbActive = dr("fldActive")
                End If
            End If

            Return True
        Catch e As SqlCeException
            Call RadSqlHelper.GetSqlError(e, szErrorMessage)
            Return False
        Catch ex As Exception
            szErrorMessage = "KiwiDatabase.OpenRecord:" & ex.Message
            Return False
        Finally
            ' The reader is Nothing if ExecuteReader failed; otherwise it is closed before its
            ' command is disposed.
            If dr IsNot Nothing AndAlso Not dr.IsClosed Then
                dr.Close()
                dr.Dispose()
            End If
            dr = Nothing

            If cmd IsNot Nothing Then cmd.Dispose()
            cmd = Nothing
        End Try
    End Function

    Public Function OpenRecord(ByRef cnn As SqlCeConnection, ByVal nId As Integer, ByRef szErrorMessage As String) As Boolean
        Dim szSQL As String

        szSQL = "SELECT * FROM tblKiwiDatabase " & _
        "WHERE fldDatabaseID = " & nId.ToString

        OpenRecord = pvteOpenRecord(cnn, szSQL, szErrorMessage)

    End Function
    ''' <summary>
    ''' Appending an empty string turns a Nothing code into an empty string, so the parameter always
    ''' carries a string.
    ''' </summary>
    Public Function OpenRecord(ByRef cnn As SqlCeConnection, ByVal szCode As String, ByRef szErrorMessage As String) As Boolean
        Dim szSQL As String

        szSQL = "SELECT * FROM tblKiwiDatabase " & _
        "WHERE fldCode = @Code"

        OpenRecord = pvteOpenRecord(cnn, szSQL, szErrorMessage, New SqlCeParameter("@Code", szCode & ""))

    End Function

    ''' <summary>
    ''' Chooses UPDATE when mnDatabaseId is above 0 and INSERT otherwise. An object at ID 5 updates
    ''' WHERE fldDatabaseID = 5, while a new object at 0 inserts. The new identity is not read back,
    ''' so the ID stays 0 and another SaveRecord on the same object inserts again.
    ''' </summary>
    Public Function SaveRecord(ByRef cnn As SqlCeConnection, ByRef szErrorMessage As String) As Boolean
        Dim cmd As SqlCeCommand
        Dim szSQL As StringBuilder
        Try
            If mnDatabaseId > 0 Then
                szSQL = New StringBuilder

                szSQL.Append("UPDATE tblKiwiDatabase ")
                szSQL.Append("SET fldCode=@Code")
                szSQL.Append(",fldDescription = @Description")
                ' CType of a Boolean to Integer gives -1 for True and 0 for False, so the text
                ' reads fldActive = -1 or fldActive = 0.
                szSQL.Append(",fldActive = " & CType(Me.mbActive, Integer).ToString)
                szSQL.Append(" WHERE fldDatabaseID = " & Me.mnDatabaseId.ToString)
            Else
                szSQL = New StringBuilder
                szSQL.Append("INSERT tblKiwiDatabase ")
                szSQL.Append("(fldCode,fldDescription,fldActive)")
                szSQL.Append(" VALUES ")
                szSQL.Append(" (")
                szSQL.Append("@Code,")
                szSQL.Append("@Description,")
                szSQL.Append(CStr(CType(Me.mbActive, Integer)))
                szSQL.Append(")")

            End If
            cmd = cnn.CreateCommand()
            cmd.CommandText = szSQL.ToString
            cmd.CommandType = CommandType.Text
            ' Both branches name the same two parameters, so they are added once after the text is
            ' built. Nothing values are sent as empty strings.
            cmd.Parameters.Add(New SqlCeParameter("@Code", Me.mszCode & ""))
            cmd.Parameters.Add(New SqlCeParameter("@Description", Me.mszDescription & ""))
            cmd.ExecuteNonQuery()
            Return True

        Catch e As SqlCeException
            Call RadSqlHelper.GetSqlError(e, szErrorMessage)
            Return False
        Catch ex As Exception
            szErrorMessage = "KiwiDatabase.SaveRecord:" & ex.Message
            Return False
        Finally
            szSQL = Nothing
            If cmd IsNot Nothing Then cmd.Dispose()
            cmd = Nothing
        End Try
    End Function

End Class

Imports System.Data.SqlServerCe
Imports System.Text
Public Class KiwiUser

    ''' <summary>
    ''' Starts at -1 because the user table's identity begins at 0, making 0 a real ID; SaveRecord
    ''' inserts only while this is negative.
    ''' </summary>
    Private mnUserID As Integer = -1
    Private mnDatabaseId As Integer
    Private mszUsername As String
    ''' <summary>
    ''' After OpenRecord this holds the stored hash, not clear text. SaveRecord hashes whatever is
    ''' here, so it must hold the clear password before saving, or the stored value becomes a hash
    ''' of a hash.
    ''' </summary>
    Private mszPassword As String

#Region "TableProperties"
    Property UserID() As Integer
        Get
            Return mnUserID
        End Get
        Set(ByVal value As Integer)
            mnUserID = value
        End Set
    End Property
    Property DatabaseID() As Integer
        Get
            Return mnDatabaseId
        End Get
        Set(ByVal value As Integer)
            mnDatabaseId = value
        End Set
    End Property
    Property Username() As String
        Get
            Return mszUsername
        End Get
        Set(ByVal value As String)
            mszUsername = value
        End Set
    End Property

    Property Password() As String
        Get
            Return mszPassword
        End Get
        Set(ByVal value As String)
            mszPassword = value
        End Set
    End Property
#End Region

    ''' <summary>
    ''' The identity starts at 0, which ties in with the -1 default of mnUserID. Each row links to a
    ''' database through fldDatabaseID.
    ''' </summary>
    Public Shared Function CreateKiwiUserTable(ByRef cnn As SqlCeConnection, ByRef szErrorMessage As String) As Boolean
        Dim cmd As SqlCeCommand
        Try
            cmd = cnn.CreateCommand()
            cmd.CommandText = "CREATE TABLE tblKiwiUser(fldUserID int IDENTITY(0,1) PRIMARY KEY, " & _
            " fldDatabaseID int, fldUsername nvarchar(255), fldPassword nvarchar(255) )"

            cmd.ExecuteNonQuery()
            Return True
        Catch e As SqlCeException
            Call RadSqlHelper.GetSqlError(e, szErrorMessage)
            Return False
        Catch ex As Exception
            szErrorMessage = "cLocation.CreateKiwiDatabaseTable:" & ex.Message
            Return False
        Finally
            If cmd IsNot Nothing Then cmd.Dispose()
            cmd = Nothing
        End Try


    End Function

    ''' <summary>
    ''' Deletes by the current mnUserID. An object never loaded is still at -1, matches no row and
    ''' returns True.
    ''' </summary>
    Public Function Delete(ByRef cnn As SqlCeConnection, ByRef szErrorMessage As String) As Boolean

        Dim cmd As SqlCeCommand
        Try
            Dim szSql As String = "DELETE tblKiwiUser WHERE fldUserID = " & CStr(Me.mnUserID)

            cmd = cnn.CreateCommand()
            cmd.CommandText = szSql
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
            Return True
        Catch e As SqlCeException
            Call RadSqlHelper.GetSqlError(e, szErrorMessage)
            Return False
        Catch ex As Exception
            szErrorMessage = "KiwiUser.Delete:" & ex.Message
            Return False
        Finally
            If cmd IsNot Nothing Then cmd.Dispose()
            cmd = Nothing
        End Try
    End Function
    ''' <summary>
    ''' Runs the SELECT with the given parameters and copies the first row. True means the query
    ''' ran, not that a user was found. A failed logon therefore leaves mnUserID at its old value,
    ''' which is -1 on a fresh object.
    ''' </summary>
    Private Function pvteOpenRecord(ByRef cnn As SqlCeConnection, ByVal szSQL As String, ByRef szErrorMessage As String, _
        ByVal ParamArray params() As SqlCeParameter) As Boolean
        Dim cmd As SqlCeCommand
        Dim dr As SqlCeDataReader
        Try
            cmd = cnn.CreateCommand()
            cmd.CommandType = CommandType.Text
            cmd.CommandText = szSQL
            For Each prm As SqlCeParameter In params
                cmd.Parameters.Add(prm)
            Next
            dr = cmd.ExecuteReader()

            ' The stored Base64 hash lands in mszPassword, so the clear text is no longer held
            ' after a load.
            If dr.Read() Then
                mnUserID = dr("fldUserID")
                mnDatabaseId = dr("fldDatabaseID")
                mszUsername = dr("fldUsername")
                mszPassword = dr("fldPassword")
            End If

            Return True
        Catch e As SqlCeException
            Call RadSqlHelper.GetSqlError(e, szErrorMessage)
            Return False
        Catch ex As Exception
            szErrorMessage = "KiwiUser.OpenRecord:" & ex.Message
            Return False
        Finally
            If dr IsNot Nothing AndAlso Not dr.IsClosed Then
                dr.Close()
                dr.Dispose()
            End If
            dr = Nothing

            If cmd IsNot Nothing Then cmd.Dispose()
            cmd = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Looks a user up at logon. The clear password is hashed with the logon name exactly as
    ''' SaveRecord hashed it, so the comparison is hash to hash. No match still returns True, so
    ''' success is seen by checking UserID afterwards.
    ''' </summary>
    Public Function OpenRecord(ByRef cnn As SqlCeConnection, ByVal szLogonName As String, ByVal szPassword As String, _
        ByVal nDatabaseID As Integer, ByRef szErrorMessage As String) As Boolean
        Dim szSQL As New StringBuilder

        szSQL.Append("SELECT * FROM tblKiwiUser " & _
        "WHERE fldUsername = @Username AND fldPassword = @Password" & _
        " AND fldDatabaseID = " & nDatabaseID.ToString)
        ' Name and password travel as parameters; the database ID is a number placed in the SQL
        ' text.
        OpenRecord = pvteOpenRecord(cnn, szSQL.ToString, szErrorMessage, _
            New SqlCeParameter("@Username", szLogonName & ""), _
            New SqlCeParameter("@Password", pvteHashPassword(szLogonName, szPassword)))
    End Function
    Public Function OpenRecord(ByRef cnn As SqlCeConnection, ByVal nId As Integer, ByRef szErrorMessage As String) As Boolean
        Dim szSQL As New StringBuilder

        szSQL.Append("SELECT * FROM tblKiwiUser " & _
        "WHERE fldUserID = " & CStr(nId))

        OpenRecord = pvteOpenRecord(cnn, szSQL.ToString, szErrorMessage)

    End Function

    ''' <summary>
    ''' Chooses UPDATE when mnUserID is 0 or more and INSERT otherwise. A fresh object at -1
    ''' inserts, while the first stored user, ID 0, is updated. The new ID is not read back, so a
    ''' second save on the same object inserts again.
    ''' </summary>
    Public Function SaveRecord(ByRef cnn As SqlCeConnection, ByRef szErrorMessage As String) As Boolean
        Dim cmd As SqlCeCommand
        Dim szSQL As StringBuilder
        Try
            If mnUserID >= 0 Then
                szSQL = New StringBuilder

                szSQL.Append("UPDATE tblKiwiUser ")
                szSQL.Append("SET fldDatabaseID= " & Me.mnDatabaseId.ToString)
                szSQL.Append(",fldUsername = @Username")
                szSQL.Append(",fldPassword = @Password")
                szSQL.Append(" WHERE fldUserID = " & mnUserID.ToString)
            Else
                szSQL = New StringBuilder

                szSQL.Append("INSERT INTO tblKiwiUser ")
                szSQL.Append("(fldDatabaseID,fldUsername,fldPassword)")
                szSQL.Append(" VALUES ")
                szSQL.Append(" (")
                szSQL.Append(mnDatabaseId.ToString & ",")
                szSQL.Append("@Username,")
                szSQL.Append("@Password")
                szSQL.Append(")")

            End If

            cmd = cnn.CreateCommand()
            cmd.CommandText = szSQL.ToString
            cmd.CommandType = CommandType.Text
            cmd.Parameters.Add(New SqlCeParameter("@Username", Me.mszUsername & ""))
            ' Hashing happens on every save and is keyed to the current user name. Renaming a user
            ' therefore also needs the clear password in Password, or logons under the new name
            ' will not match.
            cmd.Parameters.Add(New SqlCeParameter("@Password", pvteHashPassword(Me.mszUsername, Me.mszPassword)))
            cmd.ExecuteNonQuery()
            Return True

        Catch e As SqlCeException
            Call RadSqlHelper.GetSqlError(e, szErrorMessage)
            Return False
        Catch ex As Exception
            szErrorMessage = "KiwiUser.SaveRecord:" & ex.Message
            Return False
        Finally
            szSQL = Nothing
            If cmd IsNot Nothing Then cmd.Dispose()
            cmd = Nothing
        End Try
    End Function

    ''' <summary>
    ''' The password is kept and compared only as a PBKDF2 hash salted with the user name, so the
    ''' local database never holds it in clear text.
    ''' </summary>
    Private Shared Function pvteHashPassword(ByVal szUsername As String, ByVal szPassword As String) As String
        Using objSha As System.Security.Cryptography.SHA256 = System.Security.Cryptography.SHA256.Create()
            ' The salt is the SHA-256 of the UTF-8 user name, so a given name always yields the
            ' same 32-byte salt. That lets a logon recompute the stored value without a separately
            ' stored salt.
            Dim bytSalt() As Byte = objSha.ComputeHash(Encoding.UTF8.GetBytes(szUsername & ""))
            ' Changing the iteration count, the salt or the output length would make every stored
            ' password stop matching.
            Using objHash As New System.Security.Cryptography.Rfc2898DeriveBytes(szPassword & "", bytSalt, 10000)
                ' 32 derived bytes encode to 44 Base64 characters, well within the nvarchar(255)
                ' column.
                Return Convert.ToBase64String(objHash.GetBytes(32))
            End Using
        End Using
    End Function

End Class

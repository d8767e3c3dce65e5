' Keeps location scans in a local SQL Server CE table, tblLocation, and moves them to a server one
' at a time. A cLocation instance holds one row's fields. OpenRecord loads those fields through
' pvteOpenRecord, SaveRecord inserts them as a new row and Delete removes the row by its loaded
' ID. SendLocationToRF drives the outgoing queue: GetTopMostRecordID picks the lowest queued ID,
' that record is opened and passed to cRFSend.SendLocation, and the row is deleted only when that
' call allows it. Shared helpers also create the tables and copy every queued row into a
' DataTable; all SQL is built as text, with single quotes in string values doubled.
Imports System.Data.Common
Imports System.Data.SqlServerCe
Imports System.Text
Public Class cLocation

    ''' <summary>
    ''' Identity key of the loaded row. Only pvteOpenRecord sets it, to 0 when no row matched, and
    ''' Delete uses it. No property exposes it, and SaveRecord does not read the new identity back,
    ''' so an object built with the field constructor keeps 0 here.
    ''' </summary>
    Private mnLocationID As Integer
    Private mszStore As String
    Private mszRoom As String
    Private mszRow As String
    Private mszColumn As String
    Private mszHeight As String
    Private mszItem As String
    Private mdDateTime As Date
    Private mszDatabase As String
    Private mszUserName As String

    Public Sub New()
    End Sub


    ''' <summary>
    ''' Fills every field except mnLocationID, which stays 0, so SaveRecord can insert the values as
    ''' a new row.
    ''' </summary>
    Public Sub New(ByVal szStore As String, _
             ByVal szRoom As String, _
             ByVal szRow As String, _
             ByVal szColumn As String, _
             ByVal szHeight As String, _
             ByVal szItem As String, _
             ByVal dDateTime As Date, _
             ByVal szUserName As String, _
             ByVal szDatabase As String)

        mszStore = szStore
        mszRoom = szRoom
        mszRow = szRow
        mszColumn = szColumn
        mszHeight = szHeight
        mszItem = szItem
        mdDateTime = dDateTime
        mszUserName = szUserName
        mszDatabase = szDatabase
    End Sub

    ''' <summary>
    ''' Returns the smallest fldLocationID, which under the table's IDENTITY(1,1) key is the
    ''' earliest inserted row still queued. Identities start at 1, so 0 means there is no row; nID
    ''' also stays 0 on an empty result or a null value.
    ''' </summary>
    Public Shared Function GetTopMostRecordID(ByRef cnn As SqlCeConnection, _
                    ByRef szErrorMessage As String) As Integer
        Dim rdr As SqlCeDataReader
        Dim nID As Integer
        Dim szSQL As String
        Dim cndb As SqlCeCommand
        Try
            ' This also sets a global flag as a side effect, so other code reading
            ' gbUseZILFirstPallet sees the setting as of this call.
            gbUseZILFirstPallet = gobjSetting.IgnoreDatabase
            ' When gobjSetting.IgnoreDatabase is True, the whole queue is considered. Otherwise
            ' only rows whose fldDatabase equals gszDatabaseConnection count, with quotes doubled
            ' so that a value A'B is matched as 'A''B'.
            If gbUseZILFirstPallet = True Then
                szSQL = "SELECT fldLocationID FROM tblLocation " & _
                                    "ORDER BY fldLocationID"
            Else
                szSQL = "SELECT fldLocationID FROM tblLocation " & _
                                        "WHERE fldDatabase = '" & Replace(gszDatabaseConnection, "'", "''") & "' " & _
                                        "ORDER BY fldLocationID"
            End If

            cndb = cnn.CreateCommand
            cndb.CommandText = szSQL
            cndb.CommandType = CommandType.Text

            rdr = cndb.ExecuteReader
            ' Only the first row is read, and ORDER BY puts the lowest ID first; for example, rows
            ' 7, 9 and 12 give 7.
            If rdr.Read Then
                If IsDBNull(rdr.Item(0)) Then
                Else
                    nID = rdr.Item(0)
                End If
            End If
        Catch ex As Exception
            ' Every failure is reported as 0, with the error text placed in szErrorMessage.
            nID = 0
            szErrorMessage = ex.Message
        Finally
            If Not rdr Is Nothing Then
                If rdr.IsClosed = False Then
                    rdr.Close()
                    rdr.Dispose()
                End If
            End If
            rdr = Nothing
            If Not cndb Is Nothing Then cndb.Dispose()
        End Try
        Return nID
    End Function

    ''' <summary>
    ''' Sends the top-most pending tblLocation record through cRFSend.SendLocation and deletes it
    ''' when the server took it; bSent tells the caller that a record went. Callers loop, one
    ''' record per call. The forms' status square hears Sent, Skip or ErrorHasOccured (with the
    ''' server's text).
    ''' </summary>
    Public Shared Function SendLocationToRF(ByRef cnn As SqlCeConnection, _
                    ByRef bSent As Boolean, _
                    ByRef szErrorMessage As String) As Boolean
        Dim nID As Integer
        Dim objLocation As cLocation
        Dim bOkToDelete As Boolean = False
        Dim bSkipSend As Boolean = False

        bSent = False
        ' A failed lookup also comes back as 0, so the call then returns True with nothing sent
        ' and the error text in szErrorMessage.
        nID = GetTopMostRecordID(cnn, szErrorMessage)
        If nID = 0 Then Return True

        objLocation = New cLocation
        ' Returning False before the send leaves the row in the table, so the next call picks the
        ' same ID again.
        If Not objLocation.OpenRecord(cnn, nID, szErrorMessage) Then Return False
        ' A False return from SendLocation ends the call and keeps the row. bSkipSend is checked
        ' before bOkToDelete, so a row that is both skipped and allowed to be deleted is kept.
        If Not cRFSend.SendLocation(objLocation, szErrorMessage, bOkToDelete, bSkipSend) Then Return False
        ' On a skip or a refusal the row stays queued and bSent stays False. GetTopMostRecordID
        ' picks the lowest ID, so this same row comes up first on the next call.
        If bSkipSend Then
            gobjEvents.SendMessage(cObjectEvents.eMessageClass.RFSend, cObjectEvents.eMessageType.Skip, Nothing)
        ElseIf bOkToDelete Then
            ' The row is deleted only after the server accepted it. If the delete fails, the
            ' function returns False and the row remains first in the queue.
            If Not objLocation.Delete(cnn, szErrorMessage) Then Return False
            bSent = True
            gobjEvents.SendMessage(cObjectEvents.eMessageClass.RFSend, cObjectEvents.eMessageType.Sent, Nothing)
        Else
            gobjEvents.SendMessage(cObjectEvents.eMessageClass.RFSend, cObjectEvents.eMessageType.ErrorHasOccured, szErrorMessage)
        End If
        Return True
    End Function

    ''' <summary>
    ''' Copies every tblLocation row into a new DataTable that replaces whatever dat referred to.
    ''' Rows come in ID order, with no fldDatabase or IgnoreDatabase filter. An empty table still
    ''' returns True, giving ten columns and no rows.
    ''' </summary>
    Public Shared Function GetBatchedLocations(ByRef cnn As SqlCeConnection, _
               ByRef dat As DataTable, _
               ByRef szErrorMessage As String) As Boolean
        Dim rdr As SqlCeDataReader
        Dim szSQL As String
        Dim bOK As Boolean
        Dim cndb As SqlCeCommand

        bOK = False
        Try
            dat = New DataTable
            Dim col As DataColumn
            ' Columns are created without a type, so they are String columns. Reader values,
            ' including the datetime, become text when assigned, and nulls stay DBNull.
            col = New DataColumn("ID")
            dat.Columns.Add(col)

            col = New DataColumn("Store")
            dat.Columns.Add(col)

            col = New DataColumn("Room")
            dat.Columns.Add(col)

            col = New DataColumn("Row")
            dat.Columns.Add(col)

            col = New DataColumn("Col")
            dat.Columns.Add(col)

            col = New DataColumn("Hei")
            dat.Columns.Add(col)

            col = New DataColumn("Item")
            dat.Columns.Add(col)

            col = New DataColumn("DateTime")
            dat.Columns.Add(col)

            col = New DataColumn("Username")
            dat.Columns.Add(col)

            col = New DataColumn("Database")
            dat.Columns.Add(col)

            szSQL = "SELECT * FROM tblLocation " & _
                                    "ORDER BY fldLocationID"

            cndb = cnn.CreateCommand
            cndb.CommandText = szSQL
            cndb.CommandType = CommandType.Text

            rdr = cndb.ExecuteReader
            Dim dr As DataRow
            Do While rdr.Read
                dr = dat.NewRow
                ' Source columns are read by name, so the copy does not depend on the column order
                ' that SELECT * returns.
                dr.Item("ID") = rdr.Item("fldLocationID")
                dr.Item("Store") = rdr.Item("fldStore")
                dr.Item("Room") = rdr.Item("fldRoom")
                dr.Item("Row") = rdr.Item("fldRow")
                dr.Item("Col") = rdr.Item("fldColumn")
                dr.Item("Hei") = rdr.Item("fldHeight")
                dr.Item("Item") = rdr.Item("fldItem")
                dr.Item("DateTime") = rdr.Item("fldDateTime")
                dr.Item("Username") = rdr.Item("fldUsername")
                dr.Item("Database") = rdr.Item("fldDatabase")
                dat.Rows.Add(dr)
            Loop
            bOK = True
        Catch ex As Exception
            szErrorMessage = ex.Message
        Finally
            If Not rdr Is Nothing Then
                If rdr.IsClosed = False Then
                    rdr.Close()
                    rdr.Dispose()
                End If
            End If
            rdr = Nothing
            If Not cndb Is Nothing Then cndb.Dispose()
        End Try
        Return bOK
    End Function

    ''' <summary>
    ''' Performs the same lowest-ID lookup as GetTopMostRecordID, but on tblPalletAcknowledgement.
    ''' It always filters by gszDatabaseConnection and leaves gbUseZILFirstPallet untouched. A
    ''' result of 0 means no row or an error, with the error text in szErrorMessage.
    ''' </summary>
    Public Shared Function GetTopMostPalletAcknowledgementRecordID(ByRef cnn As SqlCeConnection, _
                       ByRef szErrorMessage As String) As Integer

        Dim rdr As SqlCeDataReader
        Dim nID As Integer
        Dim szSQL As String
        Dim cndb As SqlCeCommand
        Try
            szSQL = "SELECT fldPalletAcknowledgementID FROM tblPalletAcknowledgement " & _
                                         "WHERE fldDatabase = '" & Replace(gszDatabaseConnection, "'", "''") & "' " & _
                                         "ORDER BY fldPalletAcknowledgementID"

            cndb = cnn.CreateCommand
            cndb.CommandText = szSQL
            cndb.CommandType = CommandType.Text

            rdr = cndb.ExecuteReader
            If rdr.Read Then
                If IsDBNull(rdr.Item(0)) Then
                Else
                    nID = rdr.Item(0)
                End If
            End If
        Catch ex As Exception
            nID = 0
            szErrorMessage = ex.Message
        Finally
            If Not rdr Is Nothing Then
                If rdr.IsClosed = False Then
                    rdr.Close()
                    rdr.Dispose()
                End If
            End If
            rdr = Nothing
            If Not cndb Is Nothing Then cndb.Dispose()
        End Try
        Return nID

    End Function

    Public Shared Function SendPalletAcknowledgementToRF( _
                                ByRef cnn As SqlCeConnection, _
                                ByRef szErrorMessage As String) As Boolean
        Dim nID As Integer
        Dim szNo As String
        szNo = ""
        nID = 0

        Try
            nID = GetTopMostPalletAcknowledgementRecordID(cnn, szErrorMessage)
            SendPalletAcknowledgementToRF = True
        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' Creates the location queue table; its IDENTITY(1,1) key is what lets 0 serve as the
    ''' no-record value in this class. Any failure, such as the table already existing, leaves the
    ''' default False. The message goes into szErrorMessage, through RadSqlHelper.GetSqlError for
    ''' SQL CE errors.
    ''' </summary>
    Public Shared Function CreateLocationTable(ByRef cnn As SqlCeConnection, _
                                            ByRef szErrorMessage As String) As Boolean
        Dim cmd As SqlCeCommand

        Try
            cmd = cnn.CreateCommand
            ' fldDatabase is the one bounded nvarchar column, and GetTopMostRecordID compares it
            ' with '='. The other text columns are nText.
            cmd.CommandText = "CREATE TABLE tblLocation(" & _
  "fldLocationID int IDENTITY(1,1) PRIMARY KEY, " & _
  " fldStore nText, " & _
  "fldRoom nText, " & _
  "fldRow nText, " & _
  "fldColumn nText," & _
   "fldHeight nText," & _
   "fldItem nText," & _
  "fldDateTime datetime," & _
    "fldUserName nText," & _
  "fldDatabase nvarchar(255))"
            cmd.ExecuteNonQuery()
            CreateLocationTable = True

        Catch SqlCeExcept As SqlCeException
            RadSqlHelper.GetSqlError(SqlCeExcept, szErrorMessage)
        Catch ex As Exception
            szErrorMessage = "cLocation.CreateLocationTable:" & ex.Message
        Finally
            cmd = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Creates tblMelnoTiaTemperature, which nothing else in this class reads or writes. Unlike
    ''' tblLocation, it stores fldDateTime as nText and has no fldDatabase column. Errors are
    ''' reported as in CreateLocationTable.
    ''' </summary>
    Public Shared Function CreateMelnoTiaTemperature(ByRef cnn As SqlCeConnection, _
                                           ByRef szErrorMessage As String) As Boolean
        Dim cmd As SqlCeCommand

        Try
            cmd = cnn.CreateCommand
            cmd.CommandText = "CREATE TABLE tblMelnoTiaTemperature(" & _
  "fldTemperatureID int IDENTITY(1,1) PRIMARY KEY, " & _
  "fldRow nText, " & _
  "fldColumn nText," & _
   "fldHeight nText," & _
   "fldTemp nText," & _
   "fldItem nText," & _
   "fldDateTime nText," & _
    "fldUserName nText" & _
 ")"
            cmd.ExecuteNonQuery()
            CreateMelnoTiaTemperature = True

        Catch SqlCeExcept As SqlCeException
            RadSqlHelper.GetSqlError(SqlCeExcept, szErrorMessage)
        Catch ex As Exception
            szErrorMessage = "cLocation.CreateMelnoTiaTemperature:" & ex.Message
        Finally
            cmd = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Removes the row whose key is in mnLocationID, so the object must first be loaded by
    ''' OpenRecord. While mnLocationID is still 0 the statement matches no row and the function
    ''' still returns True.
    ''' </summary>
    Public Function Delete(ByRef cnn As SqlCeConnection, _
                                ByRef szErrorMessage As String) As Boolean

        Dim cmd As SqlCeCommand

        Try
            Dim szSQL As String
            szSQL = "DELETE tblLocation " & _
                                "WHERE fldLocationID = " & mnLocationID.ToString
            cmd = cnn.CreateCommand
            cmd.CommandText = szSQL
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
            Delete = True
        Catch SqlCeExcept As SqlCeException
            RadSqlHelper.GetSqlError(SqlCeExcept, szErrorMessage)
        Catch ex As Exception
            szErrorMessage = "cLocation.Delete:" & ex.Message
        Finally
            If Not cmd Is Nothing Then
                cmd.Dispose()
                cmd = Nothing
            End If
        End Try
    End Function

    ''' <summary>
    ''' Loader shared by both OpenRecord overloads. It runs the given SELECT and copies only the
    ''' first returned row into the fields. Null text becomes an empty string and a null fldDateTime
    ''' becomes the current time, so a loaded object never holds DBNull. Errors leave the default
    ''' False, with the message in szErrorMessage.
    ''' </summary>
    Private Function pvteOpenRecord(ByRef cnn As SqlCeConnection, _
            ByVal szSQL As String, _
            ByRef szErrorMessage As String) As Boolean
        Dim cmd As SqlCeCommand
        Dim rdr As SqlCeDataReader
        Try
            cmd = cnn.CreateCommand
            cmd.CommandType = CommandType.Text
            cmd.CommandText = szSQL
            rdr = cmd.ExecuteReader(CommandBehavior.Default)
            ' If no row matches, the ID is cleared and the function returns False.
            If rdr.Read Then
                ' fldLocationID is the primary key, so it is read without a null check.
                mnLocationID = rdr.Item("fldLocationID")

                If Not IsDBNull(rdr.Item("fldStore")) Then
                    mszStore = rdr.Item("fldStore")
                Else
                    mszStore = ""
                End If

                If Not IsDBNull(rdr.Item("fldRoom")) Then
                    mszRoom = rdr.Item("fldRoom")
                Else
                    mszRoom = ""
                End If

                If Not IsDBNull(rdr.Item("fldRow")) Then
                    mszRow = rdr.Item("fldRow")
                Else
                    mszRow = ""
                End If

                If Not IsDBNull(rdr.Item("fldColumn")) Then
                    mszColumn = rdr.Item("fldColumn")
                Else
                    mszColumn = ""
                End If

                If Not IsDBNull(rdr.Item("fldHeight")) Then
                    mszHeight = rdr.Item("fldHeight")
                Else
                    mszHeight = ""
                End If

                If Not IsDBNull(rdr.Item("fldItem")) Then
                    mszItem = rdr.Item("fldItem")
                Else
                    mszItem = ""
                End If

                If Not IsDBNull(rdr.Item("fldDateTime")) Then
                    mdDateTime = rdr.Item("fldDateTime")
                Else
                    ' A missing scan time is replaced by the load time, and a later SaveRecord
                    ' would store that time.
                    mdDateTime = Now()
                End If

                If Not IsDBNull(rdr.Item("fldUserName")) Then
                    mszUserName = rdr.Item("fldUserName")
                Else
                    mszUserName = ""
                End If


                If Not IsDBNull(rdr.Item("fldDatabase")) Then
                    mszDatabase = rdr.Item("fldDatabase")
                Else
                    mszDatabase = ""
                End If

                pvteOpenRecord = True
            Else
                mnLocationID = 0
                szErrorMessage = "cLocation.pvteOpenRecord: record not found"
            End If
            rdr.Close()
        Catch SqlCeExcept As SqlCeException
            RadSqlHelper.GetSqlError(SqlCeExcept, szErrorMessage)
        Catch ex As Exception
            szErrorMessage = "cLocation.pvteOpenRecord:" & ex.Message
        Finally
            If Not cmd Is Nothing Then cmd.Dispose()
            cmd = Nothing
            If Not rdr Is Nothing Then rdr.Dispose()
            rdr = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Loads a row by its key. The integer goes straight into the SQL, so 42 gives WHERE
    ''' fldLocationID = 42.
    ''' </summary>
    Public Function OpenRecord(ByRef cnn As SqlCeConnection, _
       ByVal nId As Integer, _
       ByRef szErrorMessage As String) As Boolean
        Try
            Dim szSQL As String
            szSQL = "SELECT * FROM tblLocation " & _
                                "WHERE fldLocationID = " & nId.ToString
            OpenRecord = pvteOpenRecord(cnn, szSQL, szErrorMessage)
        Catch ex As Exception
            szErrorMessage = "OpenRecord :" & ex.Message
        End Try
    End Function

    ''' <summary>
    ''' Loads a row by fldItem, the value exposed as PalletNumber, with quotes doubled. The query
    ''' has no ORDER BY, so when several rows share the item, the first one the reader returns wins.
    ''' This overload has no Try of its own and relies on the handlers in pvteOpenRecord.
    ''' </summary>
    Public Function OpenRecord(ByRef cnn As SqlCeConnection, _
                            ByVal szCode As String, _
                            ByRef szErrorMessage As String) As Boolean
        Dim szSQL As String
        szSQL = "SELECT * FROM tblLocation " & _
                            "WHERE fldItem = '" & Replace(szCode, "'", "''") & "'"
        OpenRecord = pvteOpenRecord(cnn, szSQL, szErrorMessage)
    End Function

    ''' <summary>
    ''' Inserts the current fields as a new row; fldLocationID is filled by the identity column.
    ''' Every string field has its quotes doubled, so O'Neil is written as 'O''Neil'.
    ''' </summary>
    Public Function SaveRecord(ByRef cnn As SqlCeConnection, _
                                            ByRef szErrorMessage As String) As Boolean
        Dim cmd As SqlCeCommand
        Try
            Dim sb As StringBuilder = New StringBuilder
            sb.Append("INSERT INTO tblLocation ")
            sb.Append("(fldStore,fldRoom,fldRow,fldColumn,fldHeight,fldItem,fldDateTime,fldUserName,fldDatabase)")
            sb.Append(" VALUES ")
            sb.Append(" ('")
            sb.Append(Replace(mszStore, "'", "''") & "','")
            sb.Append(Replace(mszRoom, "'", "''") & "','")
            sb.Append(Replace(mszRow, "'", "''") & "','")
            sb.Append(Replace(mszColumn, "'", "''") & "','")
            sb.Append(Replace(mszHeight, "'", "''") & "','")
            sb.Append(Replace(mszItem, "'", "''") & "','")
            ' The time is written as yyyy-MM-dd HH:mm:ss in 24-hour form, so 14:07:09.750 is
            ' stored as 14:07:09 and the milliseconds are lost.
            sb.Append(mdDateTime.ToString("yyyy-MM-dd") & " " & mdDateTime.ToString("HH:mm:ss") & "','")
            sb.Append(Replace(mszUserName, "'", "''") & "','")
            sb.Append(Replace(mszDatabase, "'", "''") & "'")
            sb.Append(")")
            cmd = cnn.CreateCommand
            cmd.CommandText = sb.ToString
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
            SaveRecord = True
        Catch SqlCeExcept As SqlCeException
            RadSqlHelper.GetSqlError(SqlCeExcept, szErrorMessage)
        Catch ex As Exception
            szErrorMessage = "cLocation.SaveRecord:" & ex.Message
        Finally
            If Not cmd Is Nothing Then
                cmd.Dispose()
            End If
            cmd = Nothing
        End Try
    End Function

#Region "Properties"

    Public Property LocationStore() As String
        Get
            LocationStore = mszStore
        End Get
        Set(ByVal Value As String)
            mszStore = Value
        End Set
    End Property

    Public Property LocationRoom() As String
        Get
            LocationRoom = mszRoom
        End Get
        Set(ByVal Value As String)
            mszRoom = Value
        End Set
    End Property

    Public Property LocationRow() As String
        Get
            LocationRow = mszRow
        End Get
        Set(ByVal Value As String)
            mszRow = Value
        End Set
    End Property

    Public Property LocationColumn() As String
        Get
            LocationColumn = mszColumn
        End Get
        Set(ByVal Value As String)
            mszColumn = Value
        End Set
    End Property

    Public Property LocationHeight() As String
        Get
            LocationHeight = mszHeight
        End Get
        Set(ByVal Value As String)
            mszHeight = Value
        End Set
    End Property


    Public Property LocationDateTime() As Date
        Get
            LocationDateTime = mdDateTime
        End Get
        Set(ByVal Value As Date)
            mdDateTime = Value
        End Set
    End Property

    ''' <summary>
    ''' Exposes the item field, fldItem, under this name; the string overload of OpenRecord searches
    ''' on the same value.
    ''' </summary>
    Public Property PalletNumber() As String
        Get
            PalletNumber = mszItem
        End Get
        Set(ByVal Value As String)
            mszItem = Value
        End Set
    End Property

    Public Property UserName() As String
        Get
            UserName = mszUserName
        End Get
        Set(ByVal Value As String)
            mszUserName = Value
        End Set
    End Property

    ''' <summary>
    ''' Holds the value stored in fldDatabase. GetTopMostRecordID compares it with
    ''' gszDatabaseConnection unless IgnoreDatabase is set.
    ''' </summary>
    Public Property Database() As String
        Get
            Database = mszDatabase
        End Get
        Set(ByVal Value As String)
            mszDatabase = Value
        End Set
    End Property

#End Region


End Class

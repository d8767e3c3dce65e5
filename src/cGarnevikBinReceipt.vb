' Holds one docket's header values and writes them to SQL Server CE through the shared connection
' gcnn, building each statement as text with quotes doubled by pvteSqlText. The caller decides
' through bDocketExists whether SaveDocket inserts or validates; nothing here checks for the row
' first. Every failure comes back as a False result with szErrorMessage filled, since SaveDocket
' catches all exceptions and the helpers catch SQL errors. The inserted fldYard is the first four
' characters of the bin data, whereas the existing-docket check compares against the Yard
' property.
Imports System.Data.SqlServerCe

''' <summary>
''' One docket row in tblGarnevikBinReceipts. SaveDocket either inserts it or checks a bin against
''' it, then reloads DocketID from the table.
''' </summary>
Public Class cGarnevikBinReceipt

    ''' <summary>
    ''' Filled from fldGarnevikBinReceiptsID by GetDocketID; SaveDocket's SQL never reads it.
    ''' </summary>
    Private mnDocketID As Integer
    Private mszDocketNumber As String
    Private mszYard As String
    Private mlExpectedQuantity As Long
    ''' <summary>
    ''' Must be text that CDate can parse whenever SaveDocket inserts a new docket, because the log
    ''' summary converts it.
    ''' </summary>
    Private mszPickDate As String
    Private mszReceivedDate As String
    Private mszReceiptTime As String
    Private mszTargetLocation As String
    Private mszTruckingCompany As String
    Private mszPickingContractor As String
    Private mbLastLoad As Boolean
    Private mlTruckDocketTab As Long
    Private mlCurrentCount As Long
    Private mszTabPageName As String
    Private mszTruckNo As String
    Private mszNSSType As String

    ''' <summary>
    ''' Makes the object show as its docket number wherever it is turned into text.
    ''' </summary>
    Public Overrides Function ToString() As String
        ToString = Me.DocketNumber
    End Function


#Region "Properties"
    Public Property DocketID() As Integer
        Get
            Return mnDocketID
        End Get
        Set(ByVal Value As Integer)
            mnDocketID = Value
        End Set
    End Property

    Public Property DocketNumber() As String
        Get
            Return mszDocketNumber
        End Get
        Set(ByVal Value As String)
            mszDocketNumber = Value
        End Set
    End Property

    Public Property Yard() As String
        Get
            Return mszYard
        End Get
        Set(ByVal Value As String)
            mszYard = Value
        End Set
    End Property

    Public Property ExpectedQuantity() As Long
        Get
            Return mlExpectedQuantity
        End Get
        Set(ByVal Value As Long)
            mlExpectedQuantity = Value
        End Set
    End Property

    Public Property PickDate() As String
        Get
            Return mszPickDate
        End Get
        Set(ByVal Value As String)
            mszPickDate = Value
        End Set
    End Property

    Public Property ReceivedDate() As String
        Get
            Return mszReceivedDate
        End Get
        Set(ByVal Value As String)
            mszReceivedDate = Value
        End Set
    End Property

    Public Property ReceiptTime() As String
        Get
            Return mszReceiptTime
        End Get
        Set(ByVal Value As String)
            mszReceiptTime = Value
        End Set
    End Property

    Public Property TargetLocation() As String
        Get
            Return mszTargetLocation
        End Get
        Set(ByVal Value As String)
            mszTargetLocation = Value
        End Set
    End Property

    Public Property TruckingCompany() As String
        Get
            Return mszTruckingCompany
        End Get
        Set(ByVal Value As String)
            mszTruckingCompany = Value
        End Set
    End Property

    Public Property TruckNo() As String
        Get
            Return mszTruckNo
        End Get
        Set(ByVal Value As String)
            mszTruckNo = Value
        End Set
    End Property

    Public Property PickingContractor() As String
        Get
            Return mszPickingContractor
        End Get
        Set(ByVal Value As String)
            mszPickingContractor = Value
        End Set
    End Property

    Public Property LastLoad() As Boolean
        Get
            Return mbLastLoad
        End Get
        Set(ByVal Value As Boolean)
            mbLastLoad = Value
        End Set
    End Property

    Public Property TruckDocketTab() As Long
        Get
            Return mlTruckDocketTab
        End Get
        Set(ByVal Value As Long)
            mlTruckDocketTab = Value
        End Set
    End Property

    Public Property CurrentCount() As Long
        Get
            Return mlCurrentCount
        End Get
        Set(ByVal Value As Long)
            mlCurrentCount = Value
        End Set
    End Property

    Public Property TabPageName() As String
        Get
            Return mszTabPageName
        End Get
        Set(ByVal Value As String)
            mszTabPageName = Value
        End Set
    End Property

    Public Property NSSType() As String
        Get
            Return mszNSSType
        End Get
        Set(ByVal Value As String)
            mszNSSType = Value
        End Set
    End Property


#End Region

    ''' <summary>
    ''' Returns True only when the chosen step and the DocketID lookup both succeed. The caller must
    ''' set DocketNumber first and, for a new docket, the other header properties; for an insert,
    ''' szBinData must carry the yard in its first four characters.
    ''' </summary>
    Public Function SaveDocket(ByVal szBinData As String, ByVal bDocketExists As Boolean, ByVal bEnableLogging As Boolean, ByRef szErrorMessage As String) As Boolean

        Dim lclCmd As SqlCeCommand
        Dim szLogMessage As String

        Try

            If bDocketExists = False Then

                'create a new Garnevik docket
                lclCmd = gcnn.CreateCommand
                ' Strings are wrapped in quotes after pvteSqlText, ExpectedQuantity goes in as a
                ' bare number and LastLoad as 1 or 0. Example: a DocketNumber of AB'12 is written
                ' as 'AB''12'.
                lclCmd.CommandText = "INSERT INTO tblGarnevikBinReceipts " & _
                           "(fldDocketNumber, fldYard, fldExpectedQuantity, fldPickDate, fldRecievedDate, fldTargetLocation, fldTruckingCompany, fldPickingContractor, fldLastLoad, fldTruckNumber) " & _
                           "VALUES ('" & pvteSqlText(DocketNumber) & "','" & pvteSqlText(Mid$(szBinData, 1, 4)) & "'," & ExpectedQuantity & ",'" & pvteSqlText(PickDate) & _
                           "','" & pvteSqlText(ReceivedDate) & "','" & pvteSqlText(TargetLocation) & "','" & pvteSqlText(TruckingCompany) & "','" & pvteSqlText(PickingContractor) & "'," & _
                           IIf(LastLoad, 1, 0) & ",'" & pvteSqlText(TruckNo) & "')"

                szLogMessage = "Docket " & DocketNumber & " created."
                szLogMessage = szLogMessage & "Truck Co: " & TruckingCompany & ", "
                szLogMessage = szLogMessage & "Pick Co: " & PickingContractor & ", "
                szLogMessage = szLogMessage & "Received Date: " & ReceivedDate & ", "
                ' CDate throws on an unparseable PickDate; because this runs before
                ' ExecuteNonQuery, such a docket is never inserted and the general catch returns
                ' the message.
                szLogMessage = szLogMessage & "Pick Date: " & CDate(PickDate).ToShortDateString & ", "
                szLogMessage = szLogMessage & "Expected Qty: " & ExpectedQuantity & ", "
                szLogMessage = szLogMessage & "Yard: " & Yard & ", "
                szLogMessage = szLogMessage & "Target Location: " & TargetLocation & ", "
                szLogMessage = szLogMessage & "Last Load: " & LastLoad & ", "
                szLogMessage = szLogMessage & "Truck Number: " & TruckNo & "."

                lclCmd.ExecuteNonQuery()

            Else
                'docket exists

                If pvteGetYardForDocket(DocketNumber, szErrorMessage) = False Then
                    ' A yard mismatch stops before the ID lookup, so DocketID keeps whatever value
                    ' it had.
                    Return False
                End If

                ' Mid$ takes up to nine characters; shorter bin data is used whole without error.
                szLogMessage = "Bin " & Mid$(szBinData, 1, 9) & " appended to cached Docket " & DocketNumber & "."

            End If

            ' Runs on both paths so that DocketID matches the table after a successful save,
            ' including for a row just inserted.
            If GetDocketID(DocketNumber, szErrorMessage) = False Then
                Return False
            End If

            ' Logging happens only after the row and ID are settled, so failed saves write nothing
            ' here.
            If bEnableLogging = True Then
                cErrorHandler.WriteToLog("GarnevikBins", szLogMessage, True)
            End If


            Return True

        Catch SQLex As SqlCeException
            ' Neither catch returns explicitly, so the function ends with its default False.
            RadSqlHelper.GetSqlError(SQLex, szErrorMessage)
        Catch ex As Exception
            szErrorMessage = ex.Message
        Finally

            ' lclCmd is Nothing here when the existing-docket path ran, since only the insert path
            ' creates a command.
            If Not lclCmd Is Nothing Then
                lclCmd.Dispose()
            End If

            lclCmd = Nothing

        End Try

    End Function

    ''' <summary>
    ''' Reads every row with the given docket number into DocketID. With several matches the last
    ''' one read wins; with none, DocketID keeps its old value and the function still returns True.
    ''' Only SqlCeException is caught here; anything else propagates to SaveDocket's general catch
    ''' after the Finally block disposes the reader and command.
    ''' </summary>
    Private Function GetDocketID(ByVal szDocketNumber As String, ByRef szErrorMessage As String) As Boolean
        Dim lclCmd As SqlCeCommand
        Dim lclRdr As SqlCeDataReader
        Dim szSQL As String

        Try
            szSQL = "SELECT fldGarnevikBinReceiptsID FROM tblGarnevikBinReceipts WHERE fldDocketNumber ='" & pvteSqlText(szDocketNumber) & "'"
            lclCmd = gcnn.CreateCommand
            lclCmd.CommandText = szSQL
            lclCmd.CommandType = CommandType.Text
            lclRdr = lclCmd.ExecuteReader

            While lclRdr.Read
                Me.DocketID = lclRdr("fldGarnevikBinReceiptsID")
            End While

            Return True

        Catch SQLex As SqlCeException
            szErrorMessage = SQLex.Message
        Finally

            ' The reader is Nothing if ExecuteReader threw, hence the check.
            If Not lclRdr Is Nothing Then
                lclRdr.Dispose()
            End If

            If Not lclCmd Is Nothing Then
                lclCmd.Dispose()
            End If

            lclCmd = Nothing
        End Try

    End Function

    ''' <summary>
    ''' Returns False with a user-facing message on the first stored fldYard that differs from Yard,
    ''' and True when all rows match or no row exists for the docket. Example: a stored yard of 0101
    ''' against a Yard of 0202 yields "Docket ... has a Yard of 0101, Bin has a Yard of 0202, it
    ''' cannot be added to this Docket."
    ''' </summary>
    Private Function pvteGetYardForDocket(ByVal szDocketNumber As String, ByRef szErrorMessage As String) As Boolean
        Dim lclCmd As SqlCeCommand
        Dim lclRdr As SqlCeDataReader
        Dim szSQL As String

        Try
            szSQL = "SELECT tblGarnevikBinReceipts.fldYard FROM tblGarnevikBinReceipts WHERE tblGarnevikBinReceipts.fldDocketNumber ='" & pvteSqlText(szDocketNumber) & "'"
            lclCmd = gcnn.CreateCommand
            lclCmd.CommandText = szSQL
            lclCmd.CommandType = CommandType.Text
            lclRdr = lclCmd.ExecuteReader

            While lclRdr.Read
                ' The empty Then branch means a matching row simply moves on to the next.
                If lclRdr("fldYard") = Me.Yard Then

                Else

                    szErrorMessage = "Docket " & szDocketNumber & " has a Yard of " & lclRdr("fldYard") & ", Bin has a Yard of " & Me.Yard & ", it cannot be added to this Docket."
                    ' Returning inside the loop still runs the Finally block, so the reader and
                    ' command are disposed.
                    Return False

                End If
            End While

            Return True

        Catch SQLex As SqlCeException
            szErrorMessage = SQLex.Message
        Finally

            If Not lclRdr Is Nothing Then
                lclRdr.Dispose()
            End If

            If Not lclCmd Is Nothing Then
                lclCmd.Dispose()
            End If

            lclCmd = Nothing
        End Try

    End Function

    'doubles single quotes so a value stays inside its SQL string literal
    Private Function pvteSqlText(ByVal szValue As String) As String
        Return Replace(szValue, "'", "''")
    End Function


End Class

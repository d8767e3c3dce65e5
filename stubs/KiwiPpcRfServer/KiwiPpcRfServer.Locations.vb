' Stands in for the real KiwiPpcRf server: the methods of the Locations jobs (cRFSend.vb through
' cLocation.SendLocationToRF, and CoolstoreLoadPlan.vb): a pallet's move to a new location, kept
' in the pallet's own Pallets row (Room, Row, Level = height, Position = column), and the
' coolstore load plan of the rows a pallet may go to (room priorities in RoomLoadPriority).
Imports System.Data
Imports System.Web.Services
Imports System.Web.Services.Protocols

Partial Public Class KiwiPpcRfServer

    ' The item (8-digit pallet, or a 20-character label whose characters 13-20 are the pallet) is
    ' moved to room/row/column/height of the database, checked against its Rows: the room must
    ' have rows, a given row must be one of the room's, a column at most MaxPosition, a height one
    ' of the row's levels. Out: szStore as sent. False (pallet kept on the device) otherwise.
    <WebMethod(), System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf/ProcessLocation", RequestNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", ResponseNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
    Public Function ProcessLocation(ByVal szUser As String, ByVal szDatabase As String, ByVal szPalletNumber As String, ByRef szStore As String, ByVal szRoom As String, ByVal szRow As String, ByVal szColumn As String, ByVal szHeight As String, ByVal dLocationDateTime As Date, ByVal szTransactionType As String, ByRef szErrorMessage As String) As Boolean
        Dim szRoomCode As String = pvteText(szRoom)
        Dim szRowCode As String = pvteText(szRow)
        Dim szColumnCode As String = pvteText(szColumn)
        Dim szHeightCode As String = pvteText(szHeight)
        szStore = pvteText(szStore)
        szErrorMessage = ""

        SyncLock cServerData.SyncRoot
            Dim odtrDatabase As DataRow = pvteDatabase(szDatabase, szErrorMessage)
            If odtrDatabase Is Nothing Then Return False
            Dim odtrPallet As DataRow = pvteFindPallet(odtrDatabase, szPalletNumber)
            If odtrPallet Is Nothing Then
                szErrorMessage = "Pallet '" & pvteText(szPalletNumber) & "' is not known to the server."
                Return False
            End If

            Dim odtrRow As DataRow = Nothing
            Dim szRoomFound As String = Nothing
            For Each odtr As DataRow In pvteDatabaseRows(odtrDatabase, "Rows")
                If String.Equals(pvteColumn(odtr, "Room"), szRoomCode, StringComparison.OrdinalIgnoreCase) Then
                    szRoomFound = pvteColumn(odtr, "Room")
                    If String.Equals(pvteColumn(odtr, "Row"), szRowCode, StringComparison.OrdinalIgnoreCase) Then odtrRow = odtr
                End If
            Next
            If szRoomFound Is Nothing Then
                szErrorMessage = "Room '" & szRoomCode & "' is not known to the server."
                Return False
            End If
            If szRowCode.Length > 0 AndAlso odtrRow Is Nothing Then
                szErrorMessage = "Row '" & szRowCode & "' is not in room '" & szRoomCode & "'."
                Return False
            End If
            If odtrRow IsNot Nothing AndAlso szColumnCode.Length > 0 AndAlso _
               (Not IsNumeric(szColumnCode) OrElse Val(szColumnCode) < 1 OrElse Val(szColumnCode) > CInt(odtrRow("MaxPosition"))) Then
                szErrorMessage = "Column '" & szColumnCode & "' is not in row '" & szRowCode & "' (1 to " & CStr(odtrRow("MaxPosition")) & ")."
                Return False
            End If
            If odtrRow IsNot Nothing AndAlso szHeightCode.Length > 0 AndAlso _
               Array.IndexOf(pvteLevels(odtrRow), szHeightCode.ToUpperInvariant()) < 0 Then
                szErrorMessage = "Height '" & szHeightCode & "' is not a level of row '" & szRowCode & "'."
                Return False
            End If

            odtrPallet("Room") = szRoomFound
            odtrPallet("Row") = If(odtrRow Is Nothing, "", pvteColumn(odtrRow, "Row"))
            odtrPallet("Level") = szHeightCode.ToUpperInvariant()
            odtrPallet("Position") = szColumnCode
            ' The move, for the pallet's last transactions (GetLastTenTransactions).
            Dim tblMoves As DataTable = cServerData.Data.Tables("PalletMovements")
            If tblMoves IsNot Nothing Then
                Dim odtrMove As DataRow = tblMoves.NewRow()
                odtrMove("Database") = odtrPallet("Database")
                odtrMove("Pallet") = odtrPallet("Pallet")
                odtrMove("Room") = odtrPallet("Room")
                odtrMove("Row") = odtrPallet("Row")
                odtrMove("Level") = odtrPallet("Level")
                odtrMove("Position") = szColumnCode
                odtrMove("Moved") = dLocationDateTime
                odtrMove("UserName") = szUser
                odtrMove("Mode") = "RF"
                tblMoves.Rows.Add(odtrMove)
            End If
            cServerData.Save()
        End SyncLock

        Return True
    End Function

    ' szFilters = "<pallet>[,VARIETY][,SIZE][,PACKTYPE][,DRYMATTR][,PALLETBASE]". One row per rack
    ' row of the database with free places (UseLevel x MaxPosition less the pallets in it), other
    ' than rows holding a pallet that differs from this one in a checked Variety, Size or Pack
    ' type (DRYMATTR and PALLETBASE are not kept here): csroom, row, locavailable, mixedpallets
    ' (pallets that differ in any of the three), roomloadpriority = the room's RoomLoadPriority
    ' ("2" open where none is set), or "1" preferred where the row holds only matching pallets.
    <WebMethod(), System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf/GetCoolstoreLoadPlanData", RequestNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", ResponseNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
    Public Function GetCoolstoreLoadPlanData(ByVal szUser As String, ByVal szDatabase As String, ByRef dst As System.Data.DataSet, ByVal szFilters As String, ByRef szErrorMessage As String) As Boolean
        Dim dstPlan As New DataSet()
        Dim tbl As DataTable = dstPlan.Tables.Add("LoadPlan")
        tbl.Columns.Add("csroom", GetType(String))
        tbl.Columns.Add("row", GetType(String))
        tbl.Columns.Add("locavailable", GetType(Integer))
        tbl.Columns.Add("mixedpallets", GetType(Integer))
        tbl.Columns.Add("roomloadpriority", GetType(String))
        dstPlan.AcceptChanges()
        dst = dstPlan
        szErrorMessage = ""

        Dim szFields() As String = pvteText(szFilters).ToUpperInvariant().Split(","c)
        Dim szChecked As New List(Of String)
        For Each szField As String In szFields
            Select Case szField.Trim()
                Case "VARIETY" : szChecked.Add("Variety")
                Case "SIZE" : szChecked.Add("Size")
                Case "PACKTYPE" : szChecked.Add("PackType")
            End Select
        Next

        SyncLock cServerData.SyncRoot
            Dim odtrDatabase As DataRow = pvteDatabase(szDatabase, szErrorMessage)
            If odtrDatabase Is Nothing Then Return False
            Dim odtrPallet As DataRow = pvteFindPallet(odtrDatabase, szFields(0))
            If odtrPallet Is Nothing Then
                szErrorMessage = "Pallet '" & szFields(0).Trim() & "' is not known to the server."
                Return False
            End If

            For Each odtrRow As DataRow In pvteDatabaseRows(odtrDatabase, "Rows")
                Dim nPallets As Integer = 0
                Dim nMixed As Integer = 0
                Dim bExcluded As Boolean = False
                For Each odtr As DataRow In pvteDatabaseRows(odtrDatabase, "Pallets")
                    If odtr Is odtrPallet OrElse _
                       Not String.Equals(pvteColumn(odtr, "Room"), pvteColumn(odtrRow, "Room"), StringComparison.OrdinalIgnoreCase) OrElse _
                       Not String.Equals(pvteColumn(odtr, "Row"), pvteColumn(odtrRow, "Row"), StringComparison.OrdinalIgnoreCase) Then Continue For
                    nPallets += 1
                    If Not pvteSameFruit(odtr, odtrPallet, New String() {"Variety", "Size", "PackType"}) Then nMixed += 1
                    If Not pvteSameFruit(odtr, odtrPallet, szChecked.ToArray()) Then bExcluded = True
                Next
                Dim nFree As Integer = CInt(odtrRow("UseLevel")) * CInt(odtrRow("MaxPosition")) - nPallets
                If bExcluded OrElse nFree <= 0 Then Continue For

                Dim szPriority As String = "2"
                For Each odtr As DataRow In pvteDatabaseRows(odtrDatabase, "RoomLoadPriority")
                    If String.Equals(pvteColumn(odtr, "Room"), pvteColumn(odtrRow, "Room"), StringComparison.OrdinalIgnoreCase) Then szPriority = pvteColumn(odtr, "Priority")
                Next
                If szPriority <> "3" AndAlso nPallets > 0 AndAlso nMixed = 0 Then szPriority = "1"
                tbl.Rows.Add(CStr(odtrRow("Room")), CStr(odtrRow("Row")), nFree, nMixed, szPriority)
            Next
        End SyncLock

        dstPlan.AcceptChanges()
        Return True
    End Function

    ' The Pallets row of the database for an 8-digit pallet or a 20-character label, or Nothing.
    Private Shared Function pvteFindPallet(ByVal odtrDatabase As DataRow, ByVal szItem As String) As DataRow
        Dim szPallet As String = pvteText(szItem)
        If szPallet.Length = 20 Then szPallet = szPallet.Substring(12, 8)
        For Each odtr As DataRow In pvteDatabaseRows(odtrDatabase, "Pallets")
            If String.Equals(pvteColumn(odtr, "Pallet"), szPallet, StringComparison.OrdinalIgnoreCase) Then Return odtr
        Next
        Return Nothing
    End Function

    Private Shared Function pvteLevels(ByVal odtrRow As DataRow) As String()
        Dim colLevels As New List(Of String)
        For Each szColumn As String In New String() {"LevelTop", "LevelMiddle", "LevelBottom"}
            If pvteColumn(odtrRow, szColumn).Length > 0 Then colLevels.Add(pvteColumn(odtrRow, szColumn).ToUpperInvariant())
        Next
        Return colLevels.ToArray()
    End Function

    Private Shared Function pvteSameFruit(ByVal odtrA As DataRow, ByVal odtrB As DataRow, ByVal szColumns() As String) As Boolean
        For Each szColumn As String In szColumns
            If Not String.Equals(pvteColumn(odtrA, szColumn), pvteColumn(odtrB, szColumn), StringComparison.OrdinalIgnoreCase) Then Return False
        Next
        Return True
    End Function

End Class

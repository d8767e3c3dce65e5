' Stands in for the real KiwiPpcRf server: the methods of the RFID Locations / Marshalling form
' (RFIDLocations*.vb): the rooms of the forklift display and the room and row queries, computed
' from the rack rows (Rows) and where the pallets are (Pallets), with each pallet's order
' (RFIDPalletOrders). The server time, the error e-mail and the message acknowledgement that the
' form also calls are in KiwiPpcRfServer.Server.vb and KiwiPpcRfServer.Messages.vb.
Imports System.Collections.Generic
Imports System.Data
Imports System.Globalization
Imports System.Web.Services
Imports System.Web.Services.Protocols

Partial Public Class KiwiPpcRfServer

    ' szRooms = the rooms of the database's rack rows, in the order of the data, joined by ",".
    <WebMethod(), System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf/GetRFIDRooms", RequestNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", ResponseNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
    Public Function GetRFIDRooms(ByVal szUser As String, ByVal szDatabase As String, ByRef szRooms As String, ByRef szErrorMessage As String) As Boolean
        Dim colRooms As New List(Of String)

        szRooms = ""
        szErrorMessage = ""
        SyncLock cServerData.SyncRoot
            Dim odtrDatabase As DataRow = pvteDatabase(szDatabase, szErrorMessage)
            If odtrDatabase Is Nothing Then Return False
            For Each odtr As DataRow In pvteDatabaseRows(odtrDatabase, "Rows")
                If Not colRooms.Contains(CStr(odtr("Room"))) Then colRooms.Add(CStr(odtr("Room")))
            Next
        End SyncLock

        szRooms = String.Join(",", colRooms.ToArray())
        Return True
    End Function

    ' In: szRooms = a room name. Out: szRooms = "ROOMQUERY|<room>|<server time>|" followed by one
    ' record per rack row of the room and order of the pallets in it, "order,row,qty" (row = room
    ' and row code, the key GetRowQueryData takes; a row without pallets gives ",row,0"), joined
    ' by "|". False for a room the database does not have.
    <WebMethod(), System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf/GetRoomQueryData", RequestNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", ResponseNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
    Public Function GetRoomQueryData(ByVal szUser As String, ByVal szDatabase As String, ByRef szRooms As String, ByRef szErrorMessage As String) As Boolean
        Dim szRoom As String = pvteText(szRooms)
        Dim colRecords As New List(Of String)

        szRooms = ""
        szErrorMessage = ""
        SyncLock cServerData.SyncRoot
            Dim odtrDatabase As DataRow = pvteDatabase(szDatabase, szErrorMessage)
            If odtrDatabase Is Nothing Then Return False
            For Each odtrRow As DataRow In pvteDatabaseRows(odtrDatabase, "Rows")
                If Not String.Equals(CStr(odtrRow("Room")), szRoom, StringComparison.OrdinalIgnoreCase) Then Continue For
                Dim szRowKey As String = CStr(odtrRow("Room")) & CStr(odtrRow("Row"))
                Dim colOrders As New List(Of String)
                Dim colQuantities As New List(Of Integer)
                For Each odtrPallet As DataRow In pvtePalletsInRow(odtrDatabase, odtrRow)
                    Dim szOrder As String = pvteOrderOf(odtrDatabase, CStr(odtrPallet("Pallet")))
                    Dim nIndex As Integer = colOrders.IndexOf(szOrder)
                    If nIndex < 0 Then
                        colOrders.Add(szOrder)
                        colQuantities.Add(1)
                    Else
                        colQuantities(nIndex) += 1
                    End If
                Next
                If colOrders.Count = 0 Then colRecords.Add("," & szRowKey & ",0")
                For nIndex As Integer = 0 To colOrders.Count - 1
                    colRecords.Add(colOrders(nIndex) & "," & szRowKey & "," & colQuantities(nIndex).ToString())
                Next
            Next
            If colRecords.Count = 0 Then
                szErrorMessage = "Room '" & szRoom & "' is not a room of " & CStr(odtrDatabase("Code")) & "."
                Return False
            End If
        End SyncLock

        szRooms = pvteQueryHeader("ROOMQUERY", szRoom) & String.Join("|", colRecords.ToArray())
        Return True
    End Function

    ' In: szRooms = a row key (room and row code, as GetRoomQueryData gives it). Out: szRooms =
    ' "ROWQUERY|<row>|<server time>|" followed by one record per pallet in the row, by position
    ' and level, "position,level,pallet,order", joined by "|" (nothing after the header when the
    ' row is empty). False for a row the database does not have.
    <WebMethod(), System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf/GetRowQueryData", RequestNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", ResponseNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
    Public Function GetRowQueryData(ByVal szUser As String, ByVal szDatabase As String, ByRef szRooms As String, ByRef szErrorMessage As String) As Boolean
        Dim szRowKey As String = pvteText(szRooms)
        Dim colPallets As New List(Of DataRow)
        Dim colRecords As New List(Of String)

        szRooms = ""
        szErrorMessage = ""
        SyncLock cServerData.SyncRoot
            Dim odtrDatabase As DataRow = pvteDatabase(szDatabase, szErrorMessage)
            If odtrDatabase Is Nothing Then Return False
            Dim odtrFound As DataRow = Nothing
            For Each odtrRow As DataRow In pvteDatabaseRows(odtrDatabase, "Rows")
                If String.Equals(CStr(odtrRow("Room")) & CStr(odtrRow("Row")), szRowKey, StringComparison.OrdinalIgnoreCase) Then
                    odtrFound = odtrRow
                    Exit For
                End If
            Next
            If odtrFound Is Nothing Then
                szErrorMessage = "Row '" & szRowKey & "' is not a row of " & CStr(odtrDatabase("Code")) & "."
                Return False
            End If
            colPallets.AddRange(pvtePalletsInRow(odtrDatabase, odtrFound))
            colPallets.Sort(Function(a, b)
                                Dim nPosition As Integer = pvteNumber(a("Position")).CompareTo(pvteNumber(b("Position")))
                                If nPosition <> 0 Then Return nPosition
                                Return String.CompareOrdinal(CStr(a("Level")), CStr(b("Level")))
                            End Function)
            For Each odtrPallet As DataRow In colPallets
                colRecords.Add(String.Join(",", New String() {CStr(odtrPallet("Position")), CStr(odtrPallet("Level")), _
                    CStr(odtrPallet("Pallet")), pvteOrderOf(odtrDatabase, CStr(odtrPallet("Pallet")))}))
            Next
        End SyncLock

        szRooms = pvteQueryHeader("ROWQUERY", szRowKey) & String.Join("|", colRecords.ToArray())
        Return True
    End Function

    Private Shared Function pvteQueryHeader(ByVal szKind As String, ByVal szKey As String) As String
        Return szKind & "|" & szKey & "|" & DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture) & "|"
    End Function

    ' The Pallets of the database that are in that rack row.
    Private Shared Function pvtePalletsInRow(ByVal odtrDatabase As DataRow, ByVal odtrRow As DataRow) As List(Of DataRow)
        Dim colPallets As New List(Of DataRow)
        For Each odtr As DataRow In pvteDatabaseRows(odtrDatabase, "Pallets")
            If String.Equals(CStr(odtr("Room")), CStr(odtrRow("Room")), StringComparison.OrdinalIgnoreCase) AndAlso _
               String.Equals(CStr(odtr("Row")), CStr(odtrRow("Row")), StringComparison.OrdinalIgnoreCase) Then
                colPallets.Add(odtr)
            End If
        Next
        Return colPallets
    End Function

    ' The order the pallet is allocated to (RFIDPalletOrders), or "".
    Private Shared Function pvteOrderOf(ByVal odtrDatabase As DataRow, ByVal szPallet As String) As String
        For Each odtr As DataRow In pvteDatabaseRows(odtrDatabase, "RFIDPalletOrders")
            If CStr(odtr("Pallet")) = szPallet Then
                Return CStr(odtr("OrderNo")).Replace(",", "").Replace("|", "")
            End If
        Next
        Return ""
    End Function

    Private Shared Function pvteNumber(ByVal objValue As Object) As Integer
        Dim nValue As Integer
        Integer.TryParse(CStr(objValue), nValue)
        Return nValue
    End Function

End Class

' Stands in for the real KiwiPpcRf server: the user messages that MainMenu fetches when the user
' has security bit 2048 (RadSqlHelper.GetUsersMessagesFromKiwiPlus), their acknowledgement
' (UserMessages, RFIDLocations) and the pallets of the pallet-list messages (PalletList).
Imports System.Collections.Generic
Imports System.Data
Imports System.Globalization
Imports System.Web.Services
Imports System.Web.Services.Protocols

Partial Public Class KiwiPpcRfServer

    ' What the program takes as "not acknowledged" in field 4 of a message record.
    Private Const NOT_ACKNOWLEDGED As String = "01/01/2000 12:00:00 AM"

    ' szMessages = "MESSAGES|<user>|<server time>|" followed by
    '   NONE     when the user has no messages,
    '   CURRENT  when none changed after datDateTime (the time of the device's last fetch),
    '   else every message of the user, records joined by "|", each
    '   "type,ID,,time,acknowledged,text,sender" (acknowledged = NOT_ACKNOWLEDGED when not yet).
    ' A MSG that has been acknowledged is no longer the user's (the program drops it on Ack).
    <WebMethod(), System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf/GetAllMessagesForAUser", RequestNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", ResponseNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
    Public Function GetAllMessagesForAUser(ByVal szUser As String, ByVal szDatabase As String, ByVal datDateTime As Date, ByRef szMessages As String, ByRef szErrorMessage As String) As Boolean
        Dim szHeader As String
        Dim colRecords As New List(Of String)
        Dim bChanged As Boolean = False
        Dim datSince As Date = datDateTime

        szMessages = ""
        szErrorMessage = ""
        If datSince.Kind <> DateTimeKind.Unspecified Then
            datSince = DateTime.SpecifyKind(datSince.ToLocalTime(), DateTimeKind.Unspecified)
        End If

        SyncLock cServerData.SyncRoot
            Dim odtrUser As DataRow = pvteFindUser(szUser)
            If odtrUser Is Nothing Then
                szErrorMessage = "User '" & pvteText(szUser) & "' is not known to the server."
                Return False
            End If
            szHeader = "MESSAGES|" & CStr(odtrUser("UserName")) & "|" & _
                DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture) & "|"

            For Each odtr As DataRow In cServerData.Data.Tables("Messages").Rows
                If Not String.Equals(CStr(odtr("UserName")), CStr(odtrUser("UserName")), StringComparison.OrdinalIgnoreCase) Then
                    Continue For
                End If
                If CStr(odtr("Type")) = "MSG" AndAlso Not odtr.IsNull("Acknowledged") Then Continue For
                If CDate(odtr("Modified")) > datSince Then bChanged = True

                Dim szAcknowledged As String = NOT_ACKNOWLEDGED
                If Not odtr.IsNull("Acknowledged") Then
                    szAcknowledged = CDate(odtr("Acknowledged")).ToString("MM/dd/yyyy hh:mm:ss tt", CultureInfo.InvariantCulture)
                End If
                colRecords.Add(String.Join(",", New String() { _
                    pvteField(odtr("Type")), pvteField(odtr("ID")), "", _
                    CDate(odtr("Sent")).ToString("dd/MM/yyyy HH:mm", CultureInfo.InvariantCulture), _
                    szAcknowledged, pvteField(odtr("Text")), pvteField(odtr("Sender"))}))
            Next
        End SyncLock

        If colRecords.Count = 0 Then
            szMessages = szHeader & "NONE"
        ElseIf Not bChanged Then
            szMessages = szHeader & "CURRENT"
        Else
            szMessages = szHeader & String.Join("|", colRecords.ToArray())
        End If
        Return True
    End Function

    ' Acknowledged = datDateTime (the device's time of the Ack) on the user's message szID. It is
    ' not a change for GetAllMessagesForAUser: the device has already marked it. False when the
    ' user or the message is unknown, or the message is another user's.
    <WebMethod(), System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf/AcknowledgeMessage", RequestNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", ResponseNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
    Public Function AcknowledgeMessage(ByVal szUser As String, ByVal szDatabase As String, ByVal szID As String, ByVal datDateTime As Date, ByRef szErrorMessage As String) As Boolean
        Dim datAcknowledged As Date = datDateTime

        szErrorMessage = ""
        If datAcknowledged.Kind <> DateTimeKind.Unspecified Then
            datAcknowledged = DateTime.SpecifyKind(datAcknowledged.ToLocalTime(), DateTimeKind.Unspecified)
        End If

        SyncLock cServerData.SyncRoot
            Dim odtrMessage As DataRow = pvteFindMessage(szUser, szID, szErrorMessage)
            If odtrMessage Is Nothing Then Return False
            odtrMessage("Acknowledged") = datAcknowledged
            cServerData.Save()
        End SyncLock
        Return True
    End Function

    ' Table "PalletList" of the user's message szMessageID, one row per pallet: pallet (no leading
    ' zeros, as the program compares it), csroom, row, level, position (where the pallet is now,
    ' from Pallets of the database; "" when it is not there), Completed ("" or "Y").
    <WebMethod(), System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf/GetPalletList", RequestNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", ResponseNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
    Public Function GetPalletList(ByVal szUser As String, ByVal szDatabase As String, ByRef dst As System.Data.DataSet, ByVal szMessageID As String, ByRef szErrorMessage As String) As Boolean
        Dim dstList As New DataSet()
        Dim tbl As DataTable = dstList.Tables.Add("PalletList")
        For Each szColumn As String In New String() {"pallet", "csroom", "row", "level", "position", "Completed"}
            tbl.Columns.Add(szColumn, GetType(String))
        Next
        dstList.AcceptChanges()
        dst = dstList
        szErrorMessage = ""

        SyncLock cServerData.SyncRoot
            If pvteFindMessage(szUser, szMessageID, szErrorMessage) Is Nothing Then Return False
            For Each odtr As DataRow In cServerData.Data.Tables("PalletListPallets").Rows
                If CStr(odtr("MessageID")) <> pvteText(szMessageID) Then Continue For
                Dim szPallet As String = pvteField(odtr("Pallet"))
                Dim szLocation() As String = {"", "", "", ""}
                For Each odtrPallet As DataRow In cServerData.Data.Tables("Pallets").Rows
                    If CStr(odtrPallet("Pallet")) = szPallet AndAlso _
                       String.Equals(CStr(odtrPallet("Database")), pvteText(szDatabase), StringComparison.OrdinalIgnoreCase) Then
                        szLocation = New String() {pvteField(odtrPallet("Room")), pvteField(odtrPallet("Row")), _
                            pvteField(odtrPallet("Level")), pvteField(odtrPallet("Position"))}
                        Exit For
                    End If
                Next
                tbl.Rows.Add(szPallet.TrimStart("0"c), szLocation(0), szLocation(1), szLocation(2), szLocation(3), pvteField(odtr("Completed")))
            Next
        End SyncLock

        dstList.AcceptChanges()
        Return True
    End Function

    ' The Messages row szID of the user, or Nothing with szErrorMessage saying why.
    Private Shared Function pvteFindMessage(ByVal szUser As String, ByVal szID As String, ByRef szErrorMessage As String) As DataRow
        Dim odtrUser As DataRow = pvteFindUser(szUser)
        If odtrUser Is Nothing Then
            szErrorMessage = "User '" & pvteText(szUser) & "' is not known to the server."
            Return Nothing
        End If
        For Each odtr As DataRow In cServerData.Data.Tables("Messages").Rows
            If CStr(odtr("ID")) = pvteText(szID) AndAlso _
               String.Equals(CStr(odtr("UserName")), CStr(odtrUser("UserName")), StringComparison.OrdinalIgnoreCase) Then
                Return odtr
            End If
        Next
        szErrorMessage = "Message '" & pvteText(szID) & "' is not one of " & CStr(odtrUser("UserName")) & "'s messages."
        Return Nothing
    End Function

    ' A field of a message record may hold neither "," nor "|".
    Private Shared Function pvteField(ByVal objValue As Object) As String
        If objValue Is Nothing OrElse IsDBNull(objValue) Then Return ""
        Return CStr(objValue).Replace(",", ";").Replace("|", "/")
    End Function

End Class

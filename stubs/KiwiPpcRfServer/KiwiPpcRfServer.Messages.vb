' Stands in for the real KiwiPpcRf server: the user messages that MainMenu fetches when the user
' has security bit 2048 (RadSqlHelper.GetUsersMessagesFromKiwiPlus).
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

    ' A field of a message record may hold neither "," nor "|".
    Private Shared Function pvteField(ByVal objValue As Object) As String
        If objValue Is Nothing OrElse IsDBNull(objValue) Then Return ""
        Return CStr(objValue).Replace(",", ";").Replace("|", "/")
    End Function

End Class

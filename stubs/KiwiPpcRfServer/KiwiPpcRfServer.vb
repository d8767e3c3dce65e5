' Stands in for the real KiwiPpcRf server (the warehouse's web service that the handheld program
' calls through src/localhost1, class KiwiPpcRf). This is the service class; its web methods are
' split by job group into KiwiPpcRfServer.<Group>.vb. Each web method carries the same
' SoapDocumentMethod attribute, parameter names, types, order and ByRef as the proxy's, so that
' ASP.NET writes and reads exactly the messages the program sends and expects.
' Rules of the contract: output strings are "" rather than Nothing,
' DataSets are sent after AcceptChanges, business errors are False + szErrorMessage, not faults.
Imports System.Data
Imports System.Web.Services
Imports System.Web.Services.Protocols

<WebService([Namespace]:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf"), _
 WebServiceBinding(Name:="KiwiPpcRfSoap", [Namespace]:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf")> _
Partial Public Class KiwiPpcRfServer
    Inherits System.Web.Services.WebService

    ' --- helpers shared by the method groups; call them inside SyncLock cServerData.SyncRoot ---

    Private Shared Function pvteText(ByVal szValue As String) As String
        If szValue Is Nothing Then Return ""
        Return szValue.Trim()
    End Function

    ' The Users row of a user name (names are matched without regard to case), or Nothing.
    Private Shared Function pvteFindUser(ByVal szUser As String) As DataRow
        Dim szName As String = pvteText(szUser)
        For Each odtr As DataRow In cServerData.Data.Tables("Users").Rows
            If String.Equals(CStr(odtr("UserName")), szName, StringComparison.OrdinalIgnoreCase) Then
                Return odtr
            End If
        Next
        Return Nothing
    End Function

    ' The rows of a table (with a Database column) that belong to the database.
    Private Shared Function pvteDatabaseRows(ByVal odtrDatabase As DataRow, ByVal szTable As String) As List(Of DataRow)
        Dim colRows As New List(Of DataRow)
        If Not cServerData.Data.Tables.Contains(szTable) Then Return colRows
        For Each odtr As DataRow In cServerData.Data.Tables(szTable).Rows
            If String.Equals(CStr(odtr("Database")), CStr(odtrDatabase("Code")), StringComparison.OrdinalIgnoreCase) Then colRows.Add(odtr)
        Next
        Return colRows
    End Function

    ' The database belongs to the client (DatabaseClients; any case).
    Private Shared Function pvteIsClient(ByVal szCode As String, ByVal szClient As String) As Boolean
        For Each odtr As DataRow In cServerData.Data.Tables("DatabaseClients").Rows
            If String.Equals(CStr(odtr("Database")), szCode, StringComparison.OrdinalIgnoreCase) AndAlso _
               String.Equals(CStr(odtr("Client")), szClient, StringComparison.OrdinalIgnoreCase) Then Return True
        Next
        Return False
    End Function

    ' The Databases row of a database Code, or Nothing with the message for an unknown database.
    Private Shared Function pvteDatabase(ByVal szDatabase As String, ByRef szErrorMessage As String) As DataRow
        Dim szCode As String = pvteText(szDatabase)
        For Each odtr As DataRow In cServerData.Data.Tables("Databases").Rows
            If String.Equals(CStr(odtr("Code")), szCode, StringComparison.OrdinalIgnoreCase) Then Return odtr
        Next
        szErrorMessage = "Database '" & szCode & "' is not known to the server."
        Return Nothing
    End Function

    ' A column of a row as text; "" for no row, no such column or a null. Shared by the job groups.
    Private Shared Function pvteColumn(ByVal odtr As DataRow, ByVal szColumn As String) As String
        If odtr Is Nothing OrElse Not odtr.Table.Columns.Contains(szColumn) OrElse odtr.IsNull(szColumn) Then Return ""
        Return Convert.ToString(odtr(szColumn), System.Globalization.CultureInfo.InvariantCulture)
    End Function

End Class

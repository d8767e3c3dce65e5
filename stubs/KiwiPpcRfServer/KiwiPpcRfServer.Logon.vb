' Stands in for the real KiwiPpcRf server: the methods of the start, logon and logoff jobs
' (Logon.vb, LocateWebService.vb, BeginEnd.vb, MainMenu.vb): the database list, logon with the
' user's security bits and location details, the client flags, the rack rows, logoff.
Imports System.Data
Imports System.Web.Services
Imports System.Web.Services.Protocols

Partial Public Class KiwiPpcRfServer

    ' Table "Connections" (Code, Description), one row per database in the order of the data:
    ' the program takes row 0 as database class 1 and the others as class 2.
    <WebMethod(), System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf/GetDatabaseNameList", RequestNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", ResponseNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
    Public Function GetDatabaseNameList(ByRef dstDatabaseList As System.Data.DataSet, ByRef szErrorMessage As String) As Boolean
        Dim dst As New DataSet()
        Dim tbl As DataTable = dst.Tables.Add("Connections")
        tbl.Columns.Add("Code", GetType(String))
        tbl.Columns.Add("Description", GetType(String))

        SyncLock cServerData.SyncRoot
            For Each odtr As DataRow In cServerData.Data.Tables("Databases").Rows
                tbl.Rows.Add(CStr(odtr("Code")), CStr(odtr("Description")))
            Next
        End SyncLock

        dst.AcceptChanges()
        dstDatabaseList = dst
        szErrorMessage = ""
        Return True
    End Function

    ' User name (any case) and password (exact) checked against Users; the database must exist.
    ' Out: nSecurity = the user's security bits; szVersion = "<SystemID>,<LocationVersion>" of the
    ' database; bUseZIPFirstPallet = as sent. The logon is recorded in Sessions.
    <WebMethod(), System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf/ProcessLogon", RequestNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", ResponseNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
    Public Function ProcessLogon(ByVal szUser As String, ByVal szPassword As String, ByVal szDatabase As String, ByRef nSecurity As Integer, ByRef szVersion As String, ByVal szIPAddress As String, ByRef bUseZIPFirstPallet As Boolean, ByRef szErrorMessage As String) As Boolean
        nSecurity = 0
        szVersion = ""
        szErrorMessage = ""

        SyncLock cServerData.SyncRoot
            Dim odtrDatabase As DataRow = pvteDatabase(szDatabase, szErrorMessage)
            If odtrDatabase Is Nothing Then Return False

            Dim odtrUser As DataRow = pvteFindUser(szUser)
            If odtrUser Is Nothing OrElse Not String.Equals(CStr(odtrUser("Password")), If(szPassword, ""), StringComparison.Ordinal) Then
                szErrorMessage = "Invalid logon, please check your Username/Password and Database connection."
                Return False
            End If

            nSecurity = CInt(odtrUser("Security"))
            szVersion = CStr(odtrDatabase("SystemID")) & "," & CInt(odtrDatabase("LocationVersion")).ToString()

            cServerData.Data.Tables("Sessions").Rows.Add(CStr(odtrUser("UserName")), CStr(odtrDatabase("Code")), _
                pvteText(szIPAddress), DateTime.SpecifyKind(DateTime.Now, DateTimeKind.Unspecified), DBNull.Value)
            cServerData.Save()
        End SyncLock

        Return True
    End Function

    ' bIsClient = the database belongs to that client (DatabaseClients; any case). True unless the
    ' database is unknown (the program then takes the flag as False). Never a fault.
    <WebMethod(), System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf/GetClient", RequestNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", ResponseNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
    Public Function GetClient(ByVal szUser As String, ByVal szDatabase As String, ByVal szClient As String, ByRef bIsClient As Boolean, ByRef szErrorMessage As String) As Boolean
        bIsClient = False
        szErrorMessage = ""

        SyncLock cServerData.SyncRoot
            Dim odtrDatabase As DataRow = pvteDatabase(szDatabase, szErrorMessage)
            If odtrDatabase Is Nothing Then Return False

            bIsClient = pvteIsClient(CStr(odtrDatabase("Code")), pvteText(szClient))
        End SyncLock

        Return True
    End Function

    ' The rack rows of the database, one table: row (= room & row code), uselevel, leveltop,
    ' levelmiddle, levelbottom, useposition, maxposition.
    <WebMethod(), System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf/GetLocations", RequestNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", ResponseNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
    Public Function GetLocations(ByVal szUser As String, ByVal szDatabase As String, ByRef dstLocations As System.Data.DataSet, ByRef szErrorMessage As String) As Boolean
        Dim dst As New DataSet()
        Dim tbl As DataTable = dst.Tables.Add("Rows")
        tbl.Columns.Add("row", GetType(String))
        tbl.Columns.Add("uselevel", GetType(Integer))
        tbl.Columns.Add("leveltop", GetType(String))
        tbl.Columns.Add("levelmiddle", GetType(String))
        tbl.Columns.Add("levelbottom", GetType(String))
        tbl.Columns.Add("useposition", GetType(Integer))
        tbl.Columns.Add("maxposition", GetType(Integer))
        dst.AcceptChanges()
        dstLocations = dst
        szErrorMessage = ""

        SyncLock cServerData.SyncRoot
            Dim odtrDatabase As DataRow = pvteDatabase(szDatabase, szErrorMessage)
            If odtrDatabase Is Nothing Then Return False

            For Each odtr As DataRow In pvteDatabaseRows(odtrDatabase, "Rows")
                tbl.Rows.Add(CStr(odtr("Room")) & CStr(odtr("Row")), CInt(odtr("UseLevel")), _
                    CStr(odtr("LevelTop")), CStr(odtr("LevelMiddle")), CStr(odtr("LevelBottom")), _
                    CInt(odtr("UsePosition")), CInt(odtr("MaxPosition")))
            Next
        End SyncLock

        dst.AcceptChanges()
        Return True
    End Function

    ' Ends the user's open sessions on the database (LoggedOff = now). False for an unknown user.
    <WebMethod(), System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf/ProcessLogout", RequestNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", ResponseNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
    Public Function ProcessLogout(ByVal szUser As String, ByVal szDatabase As String, ByRef szErrorMessage As String) As Boolean
        szErrorMessage = ""

        SyncLock cServerData.SyncRoot
            Dim odtrUser As DataRow = pvteFindUser(szUser)
            If odtrUser Is Nothing Then
                szErrorMessage = "User '" & pvteText(szUser) & "' is not known to the server."
                Return False
            End If

            Dim bChanged As Boolean = False
            For Each odtr As DataRow In cServerData.Data.Tables("Sessions").Rows
                If String.Equals(CStr(odtr("UserName")), CStr(odtrUser("UserName")), StringComparison.OrdinalIgnoreCase) AndAlso _
                   String.Equals(CStr(odtr("Database")), pvteText(szDatabase), StringComparison.OrdinalIgnoreCase) AndAlso _
                   odtr.IsNull("LoggedOff") Then
                    odtr("LoggedOff") = DateTime.SpecifyKind(DateTime.Now, DateTimeKind.Unspecified)
                    bChanged = True
                End If
            Next
            If bChanged Then cServerData.Save()
        End SyncLock

        Return True
    End Function

End Class

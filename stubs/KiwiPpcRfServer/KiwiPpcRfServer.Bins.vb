' Stands in for the real KiwiPpcRf server: the methods of the bin jobs (GarnevikBinReceipts,
' NSSBinReciept, BinTransfer): the masterdata lists of a site, and the upload of a bin file.
Imports System.Data
Imports System.Web.Services
Imports System.Web.Services.Protocols

' The proxy's enums (src/localhost1/Reference.vb), written on the wire by member name.
<System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf")> _
Public Enum eSite
    eMelnotia
    eGarnevik
    eGalratro
    eBinSites
    eItaly
    eBinPackhouses
    ePelraLin
    eContainer
End Enum

<System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf")> _
Public Enum eFileType
    eBinReciept
    eLocation
    ePelraLin
End Enum

Partial Public Class KiwiPpcRfServer

    ' One table per TableName of the site's Masterdata rows (in the order of the data), with the
    ' columns code and value ("CODE - description"; a bin site's value starts with its 4-character
    ' code). False when the database is unknown or the site has no masterdata.
    <WebMethod(), System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf/GetMasterdata", RequestNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", ResponseNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
    Public Function GetMasterdata(ByVal szUser As String, ByVal szDatabase As String, ByRef dstDataset As System.Data.DataSet, ByVal nSite As eSite, ByRef szErrorMessage As String) As Boolean
        Dim dst As New DataSet()
        dstDataset = dst
        szErrorMessage = ""

        SyncLock cServerData.SyncRoot
            Dim odtrDatabase As DataRow = pvteDatabase(szDatabase, szErrorMessage)
            If odtrDatabase Is Nothing Then Return False

            For Each odtr As DataRow In cServerData.Data.Tables("Masterdata").Rows
                ' A row that names a database belongs to that database only.
                If CStr(odtr("Site")) = nSite.ToString() AndAlso _
                   (Not odtr.Table.Columns.Contains("Database") OrElse IsDBNull(odtr("Database")) OrElse CStr(odtr("Database")) = CStr(odtrDatabase("Code"))) Then
                    Dim szTable As String = CStr(odtr("TableName"))
                    If Not dst.Tables.Contains(szTable) Then
                        Dim tbl As DataTable = dst.Tables.Add(szTable)
                        tbl.Columns.Add("code", GetType(String))
                        tbl.Columns.Add("value", GetType(String))
                    End If
                    Dim odtrNew As DataRow = dst.Tables(szTable).Rows.Add(CStr(odtr("Code")), CStr(odtr("Value")))
                    ' A third column where the list has one (the container trucks' company number).
                    If odtr.Table.Columns.Contains("Number") AndAlso Not IsDBNull(odtr("Number")) Then
                        If Not dst.Tables(szTable).Columns.Contains("Number") Then dst.Tables(szTable).Columns.Add("Number", GetType(String))
                        odtrNew("Number") = CStr(odtr("Number"))
                    End If
                End If
            Next
        End SyncLock

        dst.AcceptChanges()
        If dst.Tables.Count = 0 Then
            szErrorMessage = "There is no masterdata for " & nSite.ToString() & "."
            Return False
        End If
        Return True
    End Function

    ' szUser carries the file's name (the program passes it there). The file is kept in
    ' UploadedFiles with its database, type and text; szDatabase goes back unchanged. False for an
    ' unknown database, an empty name or text, or a name already received.
    <WebMethod(), System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf/SendFile", RequestNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", ResponseNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
    Public Function SendFile(ByVal szUser As String, ByRef szDatabase As String, ByVal szFile As String, ByVal eFileType As eFileType, ByRef szErrorMessage As String) As Boolean
        Dim szName As String = pvteText(szUser)
        If szDatabase Is Nothing Then szDatabase = ""
        szErrorMessage = ""

        SyncLock cServerData.SyncRoot
            Dim odtrDatabase As DataRow = pvteDatabase(szDatabase, szErrorMessage)
            If odtrDatabase Is Nothing Then Return False
            If szName.Length = 0 OrElse String.IsNullOrEmpty(szFile) Then
                szErrorMessage = "The file has no name or no content."
                Return False
            End If

            Dim tblFiles As DataTable = cServerData.Data.Tables("UploadedFiles")
            For Each odtr As DataRow In tblFiles.Rows
                If String.Equals(CStr(odtr("Name")), szName, StringComparison.OrdinalIgnoreCase) Then
                    szErrorMessage = "The file " & szName & " has already been received."
                    Return False
                End If
            Next

            tblFiles.Rows.Add(szName, CStr(odtrDatabase("Code")), eFileType.ToString(), szFile, _
                DateTime.SpecifyKind(DateTime.Now, DateTimeKind.Unspecified))
            cServerData.Save()
        End SyncLock

        Return True
    End Function

End Class

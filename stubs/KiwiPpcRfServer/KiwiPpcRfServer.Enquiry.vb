' Stands in for the real KiwiPpcRf server: the methods of the Pallet Enquiry jobs (PalletEnquiry.vb,
' CV30PalletEnquiry.vb, WinCEPalletEnquiry.vb and the Last 10 tab) and of Enquiry Lite
' (GarnevikPalletEnquiry.vb). Their data: Pallets, PalletEnquiry, PalletGrowers, PalletTemps and
' PalletMovements (KiwiPpcRfServerData.Enquiry.xml).
Imports System.Data
Imports System.Globalization
Imports System.Web.Services
Imports System.Web.Services.Protocols

Partial Public Class KiwiPpcRfServer

    ' The pallet's details in three tables:
    '   Pallet  (one row, strings): pallet, temppc, material, packtype, size, class, variety,
    '           growmethod, brand, holdblock, holdmarket, holdint, packiso, packedpacks,
    '           cooledpacks, instorepacks, eanpacks, row (room & row), level, position, drymattr,
    '           condindr, storechar, lo_preload, lo_delreq, ok_untiliso, cc_pf, repackstatus,
    '           isseeka ("true" when the database is client Garnevik), lo_priority, maturity,
    '           LastRFUser (user of the newest RF movement), LO_Reference, LO_PreallocOrder;
    '   Growers (the grower lines): grower, packs, lo_priority, drymattr, storechar, matarea,
    '           maturity, protocol, ok_untiliso, packiso;
    '   Temps   (only when the pallet has readings, newest first): datetime, probe, temp.
    ' False for an unknown database or pallet.
    <WebMethod(), System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf/ProcessPalletEnquiry", RequestNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", ResponseNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
    Public Function ProcessPalletEnquiry(ByVal szUser As String, ByVal szDatabase As String, ByVal szPalletNumber As String, ByRef dstPallet As System.Data.DataSet, ByRef szErrorMessage As String, ByVal bSpeedTestTimeLog As Boolean) As Boolean
        Dim dst As New DataSet("Data")
        Dim szColumns() As String = {"pallet", "temppc", "material", "packtype", "size", "class", "variety", _
            "growmethod", "brand", "holdblock", "holdmarket", "holdint", "packiso", "packedpacks", "cooledpacks", _
            "instorepacks", "eanpacks", "row", "level", "position", "drymattr", "condindr", "storechar", _
            "lo_preload", "lo_delreq", "ok_untiliso", "cc_pf", "repackstatus", "isseeka", "lo_priority", _
            "maturity", "LastRFUser", "LO_Reference", "LO_PreallocOrder"}
        Dim tblPallet As DataTable = dst.Tables.Add("Pallet")
        For Each szColumn As String In szColumns
            tblPallet.Columns.Add(szColumn, GetType(String))
        Next
        Dim tblGrowers As DataTable = dst.Tables.Add("Growers")
        For Each szColumn As String In New String() {"grower", "packs", "lo_priority", "drymattr", "storechar", "matarea", "maturity", "protocol", "ok_untiliso", "packiso"}
            tblGrowers.Columns.Add(szColumn, GetType(String))
        Next
        dst.AcceptChanges()
        dstPallet = dst
        szErrorMessage = ""

        SyncLock cServerData.SyncRoot
            Dim odtrPallet As DataRow = pvteEnquiryFindPallet(szDatabase, szPalletNumber, szErrorMessage)
            If odtrPallet Is Nothing Then Return False
            Dim szCode As String = CStr(odtrPallet("Database"))
            Dim szPallet As String = CStr(odtrPallet("Pallet"))
            Dim odtrDetails As DataRow = pvteEnquiryRows("PalletEnquiry", szCode, szPallet).FirstOrDefault()

            Dim szLastRFUser As String = ""
            For Each odtr As DataRow In pvteEnquiryMovements(szCode, szPallet)
                If String.Equals(pvteColumn(odtr, "Mode"), "RF", StringComparison.OrdinalIgnoreCase) Then
                    szLastRFUser = pvteColumn(odtr, "UserName")
                    Exit For
                End If
            Next

            tblPallet.Rows.Add(szPallet, pvteColumn(odtrPallet, "TempPC"), pvteColumn(odtrPallet, "Material"), _
                pvteColumn(odtrPallet, "PackType"), pvteColumn(odtrPallet, "Size"), pvteColumn(odtrPallet, "Class"), _
                pvteColumn(odtrPallet, "Variety"), pvteColumn(odtrPallet, "GrowMethod"), pvteColumn(odtrPallet, "Brand"), _
                pvteColumn(odtrDetails, "HoldBlock"), pvteColumn(odtrDetails, "HoldMarket"), pvteColumn(odtrDetails, "HoldInt"), _
                pvteColumn(odtrPallet, "PackIso"), pvteColumn(odtrPallet, "PackCount"), pvteColumn(odtrDetails, "CooledPacks"), _
                pvteColumn(odtrDetails, "InstorePacks"), pvteColumn(odtrDetails, "EanPacks"), _
                pvteColumn(odtrPallet, "Room") & pvteColumn(odtrPallet, "Row"), pvteColumn(odtrPallet, "Level"), _
                pvteColumn(odtrPallet, "Position"), pvteColumn(odtrDetails, "DryMatter"), pvteColumn(odtrDetails, "CondIndr"), _
                pvteColumn(odtrDetails, "StoreChar"), pvteColumn(odtrDetails, "LOPreload"), pvteColumn(odtrDetails, "LODelReq"), _
                pvteColumn(odtrDetails, "OkUntilIso"), pvteColumn(odtrDetails, "CCPF"), pvteColumn(odtrDetails, "RepackStatus"), _
                If(pvteIsClient(szCode, "Garnevik"), "true", "false"), pvteColumn(odtrDetails, "LOPriority"), _
                pvteColumn(odtrDetails, "Maturity"), szLastRFUser, pvteColumn(odtrDetails, "LOReference"), _
                pvteColumn(odtrDetails, "LOPreallocOrder"))

            For Each odtr As DataRow In pvteEnquiryRows("PalletGrowers", szCode, szPallet)
                tblGrowers.Rows.Add(pvteColumn(odtr, "Grower"), pvteColumn(odtr, "Packs"), pvteColumn(odtr, "LOPriority"), _
                    pvteColumn(odtr, "DryMatter"), pvteColumn(odtr, "StoreChar"), pvteColumn(odtr, "MatArea"), _
                    pvteColumn(odtr, "Maturity"), pvteColumn(odtr, "Protocol"), pvteColumn(odtr, "OkUntilIso"), _
                    pvteColumn(odtr, "PackIso"))
            Next

            Dim colTemps As List(Of DataRow) = pvteEnquiryRows("PalletTemps", szCode, szPallet) _
                .OrderByDescending(Function(odtr) CDate(odtr("Taken"))).ToList()
            If colTemps.Count > 0 Then
                Dim tblTemps As DataTable = dst.Tables.Add("Temps")
                tblTemps.Columns.Add("datetime", GetType(String))
                tblTemps.Columns.Add("probe", GetType(String))
                tblTemps.Columns.Add("temp", GetType(String))
                For Each odtr As DataRow In colTemps
                    tblTemps.Rows.Add(pvteEnquiryDate(odtr("Taken")), pvteColumn(odtr, "Probe"), _
                        CDec(odtr("Temp")).ToString("0.0", CultureInfo.InvariantCulture))
                Next
            End If
        End SyncLock

        dst.AcceptChanges()
        Return True
    End Function

    ' Bare. Table LastTenTransactions: the pallet's ten newest movements, newest first: row (room &
    ' row), level, position, datetime ("dd/MM/yyyy HH:mm"), username, mode. False for an unknown
    ' database or pallet.
    <WebMethod(), System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf/GetLastTenTransactions", RequestNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", ResponseNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Bare)> _
    Public Function GetLastTenTransactions(ByVal szUser As String, ByVal szDatabase As String, ByVal szPalletNumber As String, ByRef dat As System.Data.DataSet, ByRef szErrorMessage As String) As Boolean
        Dim dst As New DataSet()
        Dim tbl As DataTable = dst.Tables.Add("LastTenTransactions")
        For Each szColumn As String In New String() {"row", "level", "position", "datetime", "username", "mode"}
            tbl.Columns.Add(szColumn, GetType(String))
        Next
        dst.AcceptChanges()
        dat = dst
        szErrorMessage = ""

        SyncLock cServerData.SyncRoot
            Dim odtrPallet As DataRow = pvteEnquiryFindPallet(szDatabase, szPalletNumber, szErrorMessage)
            If odtrPallet Is Nothing Then Return False
            For Each odtr As DataRow In pvteEnquiryMovements(CStr(odtrPallet("Database")), CStr(odtrPallet("Pallet"))).Take(10)
                tbl.Rows.Add(pvteColumn(odtr, "Room") & pvteColumn(odtr, "Row"), pvteColumn(odtr, "Level"), _
                    pvteColumn(odtr, "Position"), pvteEnquiryDate(odtr("Moved")), pvteColumn(odtr, "UserName"), _
                    pvteColumn(odtr, "Mode"))
            Next
        End SyncLock

        dst.AcceptChanges()
        Return True
    End Function

    ' In: szPalletData = the pallet. Out: szPalletData = "pallet|packtype|size|LOPriority,Variety,
    ' Maturity". False for an unknown database or pallet.
    <WebMethod(), System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf/GetGarnevikPalletEnquiryData", RequestNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", ResponseNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
    Public Function GetGarnevikPalletEnquiryData(ByVal szUser As String, ByVal szDatabase As String, ByRef szPalletData As String, ByRef szErrorMessage As String) As Boolean
        Dim szPallet As String = szPalletData
        szPalletData = ""
        szErrorMessage = ""

        SyncLock cServerData.SyncRoot
            Dim odtrPallet As DataRow = pvteEnquiryFindPallet(szDatabase, szPallet, szErrorMessage)
            If odtrPallet Is Nothing Then Return False
            Dim odtrDetails As DataRow = pvteEnquiryRows("PalletEnquiry", CStr(odtrPallet("Database")), CStr(odtrPallet("Pallet"))).FirstOrDefault()
            szPalletData = CStr(odtrPallet("Pallet")) & "|" & pvteColumn(odtrPallet, "PackType") & "|" & _
                pvteColumn(odtrPallet, "Size") & "|" & pvteColumn(odtrDetails, "LOPriority") & "," & _
                pvteColumn(odtrPallet, "Variety") & "," & pvteColumn(odtrDetails, "Maturity")
        End SyncLock

        Return True
    End Function

    ' --- helpers of this group; call them inside SyncLock cServerData.SyncRoot ---

    ' The Pallets row of a pallet of the database, or Nothing with the reason in szErrorMessage.
    ' A 20-character scan gives its last 8 characters; shorter numbers are padded with zeros to 8.
    Private Shared Function pvteEnquiryFindPallet(ByVal szDatabase As String, ByVal szPalletNumber As String, ByRef szErrorMessage As String) As DataRow
        Dim odtrDatabase As DataRow = pvteDatabase(szDatabase, szErrorMessage)
        If odtrDatabase Is Nothing Then Return Nothing
        Dim szPallet As String = pvteText(szPalletNumber)
        If szPallet.Length = 20 Then szPallet = szPallet.Substring(12)
        If szPallet.Length > 0 AndAlso szPallet.Length < 8 AndAlso szPallet.All(AddressOf Char.IsDigit) Then szPallet = szPallet.PadLeft(8, "0"c)
        Dim odtrPallet As DataRow = pvteEnquiryRows("Pallets", CStr(odtrDatabase("Code")), szPallet).FirstOrDefault()
        If odtrPallet Is Nothing Then
            szErrorMessage = "Pallet '" & pvteText(szPalletNumber) & "' is not known to the server."
        End If
        Return odtrPallet
    End Function

    ' The rows of a table for one pallet of one database.
    Private Shared Function pvteEnquiryRows(ByVal szTable As String, ByVal szCode As String, ByVal szPallet As String) As IEnumerable(Of DataRow)
        If Not cServerData.Data.Tables.Contains(szTable) Then Return New DataRow() {}
        Return cServerData.Data.Tables(szTable).Rows.Cast(Of DataRow)().Where(Function(odtr) _
            String.Equals(pvteColumn(odtr, "Database"), szCode, StringComparison.OrdinalIgnoreCase) AndAlso _
            pvteColumn(odtr, "Pallet") = szPallet)
    End Function

    ' The pallet's movements, newest first.
    Private Shared Function pvteEnquiryMovements(ByVal szCode As String, ByVal szPallet As String) As IEnumerable(Of DataRow)
        Return pvteEnquiryRows("PalletMovements", szCode, szPallet).OrderByDescending(Function(odtr) CDate(odtr("Moved")))
    End Function

    Private Shared Function pvteEnquiryDate(ByVal objValue As Object) As String
        Return CDate(objValue).ToString("dd/MM/yyyy HH:mm", CultureInfo.InvariantCulture)
    End Function

End Class

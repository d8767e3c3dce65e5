' Stands in for the real KiwiPpcRf server: the methods of the Condition Check job
' (ConditionChecking.vb): the defect, QC PIN, sample size and market lists, the pallet and its
' grower lines, whether a sample needs a donor pallet, and the condition check sent.
' Data: KiwiPpcRfServerData.ConditionCheck.xml (CCKDefects, CCKSampleSizes, CCKQCPins, CCKMarkets,
' CCKGrowerLines, CCKResults) and the Pallets of the server's data.
Imports System.Collections.Generic
Imports System.Data
Imports System.Globalization
Imports System.Web.Services
Imports System.Web.Services.Protocols

Partial Public Class KiwiPpcRfServer

    ' szDefects = "DEFECTS:<count, 8 digits>|" (17 characters, skipped by the program) followed by
    ' "code=description|..." of the database class's defects.
    <WebMethod(), System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf/GetDefectsList", RequestNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", ResponseNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
    Public Function GetDefectsList(ByVal szUser As String, ByRef szDefects As String, ByVal nDatabaseClass As Integer, ByRef szErrorMessage As String) As Boolean
        Dim colDefects As New List(Of String)
        szDefects = ""
        szErrorMessage = ""

        SyncLock cServerData.SyncRoot
            If pvteFindUser(szUser) Is Nothing Then
                szErrorMessage = "User '" & pvteText(szUser) & "' is not known to the server."
                Return False
            End If
            For Each odtr As DataRow In cServerData.Data.Tables("CCKDefects").Rows
                If CInt(odtr("DatabaseClass")) = nDatabaseClass Then
                    colDefects.Add(CStr(odtr("Code")) & "=" & CStr(odtr("Description")))
                End If
            Next
        End SyncLock

        szDefects = "DEFECTS:" & colDefects.Count.ToString("00000000") & "|" & String.Join("|", colDefects.ToArray())
        Return True
    End Function

    ' szQCPins = "QCPINS:<count, 8 digits>|" (16 characters, skipped by the program) followed by
    ' the PINs joined by "|".
    <WebMethod(), System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf/GetQCPinsList", RequestNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", ResponseNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
    Public Function GetQCPinsList(ByVal szUser As String, ByRef szQCPins As String, ByRef szErrorMessage As String) As Boolean
        szQCPins = ""
        szErrorMessage = ""

        SyncLock cServerData.SyncRoot
            If pvteFindUser(szUser) Is Nothing Then
                szErrorMessage = "User '" & pvteText(szUser) & "' is not known to the server."
                Return False
            End If
            Dim colPins As List(Of String) = pvteQCPins()
            szQCPins = "QCPINS:" & colPins.Count.ToString("00000000") & "|" & String.Join("|", colPins.ToArray())
        End SyncLock

        Return True
    End Function

    ' szSampleSizes = the database class's sample sizes joined by "|".
    <WebMethod(), System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf/GetSampleSizeList", RequestNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", ResponseNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
    Public Function GetSampleSizeList(ByVal nDatabaseClass As Integer, ByRef szSampleSizes As String, ByRef szErrorMessage As String) As Boolean
        Dim colSizes As New List(Of String)
        szSampleSizes = ""
        szErrorMessage = ""

        SyncLock cServerData.SyncRoot
            For Each odtr As DataRow In cServerData.Data.Tables("CCKSampleSizes").Rows
                If CInt(odtr("DatabaseClass")) = nDatabaseClass Then colSizes.Add(CStr(odtr("SampleSize")))
            Next
        End SyncLock

        If colSizes.Count = 0 Then
            szErrorMessage = "No sample sizes are set up for database class " & nDatabaseClass.ToString() & "."
            Return False
        End If
        szSampleSizes = String.Join("|", colSizes.ToArray())
        Return True
    End Function

    ' Table "Markets", column "area": the database's markets.
    <WebMethod(), System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf/GetConditionCheckMarkets", RequestNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", ResponseNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
    Public Function GetConditionCheckMarkets(ByVal szUser As String, ByVal szDatabase As String, ByRef dst As System.Data.DataSet, ByRef szErrorMessage As String) As Boolean
        Dim dstMarkets As New DataSet("Markets")
        Dim tbl As DataTable = dstMarkets.Tables.Add("Markets")
        tbl.Columns.Add("area", GetType(String))
        dstMarkets.AcceptChanges()
        dst = dstMarkets
        szErrorMessage = ""

        SyncLock cServerData.SyncRoot
            Dim odtrDatabase As DataRow = pvteDatabase(szDatabase, szErrorMessage)
            If odtrDatabase Is Nothing Then Return False
            For Each odtr As DataRow In pvteDatabaseRows(odtrDatabase, "CCKMarkets")
                tbl.Rows.Add(CStr(odtr("Area")))
            Next
        End SyncLock

        dstMarkets.AcceptChanges()
        Return True
    End Function

    ' szPalletNumber = "<pallet>|<market>|<source pallet>" (the source only for a donor lookup).
    ' Out: table "Growers" of the pallet's grower lines (column 0 the grower line, then pallet,
    ' grower, packrun, matarea, Packs, PackISO, RepackStatus, LastCCKDate) and szPalletInfo
    ' "SS C VV GG <pack ISO> <pack type>" (size, class, variety, grow method at fixed places).
    ' The market, when given, must be one of the database's; a donor must not be its source.
    <WebMethod(), System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf/GetConditionCheckPallet", RequestNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", ResponseNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
    Public Function GetConditionCheckPallet(ByVal szUser As String, ByVal szDatabase As String, ByVal szPalletNumber As String, ByRef dstPalletAndGrowerLines As System.Data.DataSet, ByRef szPalletInfo As String, ByRef szErrorMessage As String) As Boolean
        Dim dst As New DataSet()
        Dim tbl As DataTable = dst.Tables.Add("Growers")
        tbl.Columns.Add("growerline", GetType(String))
        tbl.Columns.Add("pallet", GetType(String))
        tbl.Columns.Add("grower", GetType(String))
        tbl.Columns.Add("packrun", GetType(String))
        tbl.Columns.Add("matarea", GetType(String))
        tbl.Columns.Add("Packs", GetType(Integer))
        tbl.Columns.Add("PackISO", GetType(String))
        tbl.Columns.Add("RepackStatus", GetType(String))
        tbl.Columns.Add("LastCCKDate", GetType(Date)).DateTimeMode = DataSetDateTime.Unspecified
        dst.AcceptChanges()
        dstPalletAndGrowerLines = dst
        szPalletInfo = ""
        szErrorMessage = ""

        Dim szParts() As String = (If(szPalletNumber, "") & "||").Split("|"c)
        Dim szPallet As String = szParts(0).Trim()
        Dim szMarket As String = szParts(1).Trim()
        Dim szSource As String = szParts(2).Trim()

        SyncLock cServerData.SyncRoot
            Dim odtrDatabase As DataRow = pvteDatabase(szDatabase, szErrorMessage)
            If odtrDatabase Is Nothing Then Return False
            Dim szCode As String = CStr(odtrDatabase("Code"))

            If szMarket.Length > 0 Then
                Dim bKnown As Boolean = False
                For Each odtr As DataRow In cServerData.Data.Tables("CCKMarkets").Rows
                    If String.Equals(CStr(odtr("Database")), szCode, StringComparison.OrdinalIgnoreCase) AndAlso _
                       String.Equals(CStr(odtr("Area")), szMarket, StringComparison.OrdinalIgnoreCase) Then bKnown = True
                Next
                If Not bKnown Then
                    szErrorMessage = "Market '" & szMarket & "' is not a condition check market."
                    Return False
                End If
            End If

            If szSource.Length > 0 AndAlso szSource = szPallet Then
                szErrorMessage = "Donor Pallet " & szPallet & " is the Source Pallet."
                Return False
            End If

            Dim odtrPallet As DataRow = Nothing
            For Each odtr As DataRow In cServerData.Data.Tables("Pallets").Rows
                If String.Equals(CStr(odtr("Database")), szCode, StringComparison.OrdinalIgnoreCase) AndAlso CStr(odtr("Pallet")) = szPallet Then
                    odtrPallet = odtr
                    Exit For
                End If
            Next
            If odtrPallet Is Nothing Then
                szErrorMessage = "Pallet " & szPallet & " not found."
                Return False
            End If

            For Each odtr As DataRow In cServerData.Data.Tables("CCKGrowerLines").Rows
                If String.Equals(CStr(odtr("Database")), szCode, StringComparison.OrdinalIgnoreCase) AndAlso CStr(odtr("Pallet")) = szPallet Then
                    tbl.Rows.Add(CStr(odtr("GrowerLine")), szPallet, CStr(odtr("Grower")), CStr(odtr("Packrun")), _
                        CStr(odtr("MatArea")), CInt(odtr("Packs")), CStr(odtr("PackISO")), CStr(odtr("RepackStatus")), _
                        odtr("LastCCKDate"))
                End If
            Next
            If tbl.Rows.Count = 0 Then
                szErrorMessage = "Pallet " & szPallet & " has no grower lines to check."
                Return False
            End If

            szPalletInfo = String.Format(CultureInfo.InvariantCulture, "{0,2} {1,1} {2,-2} {3,-2} {4} {5}", _
                pvteFixed(odtrPallet("Size"), 2), pvteFixed(odtrPallet("Class"), 1), pvteFixed(odtrPallet("Variety"), 2), _
                pvteFixed(odtrPallet("GrowMethod"), 2), pvteText(CStr(odtrPallet("PackIso"))), pvteText(CStr(odtrPallet("PackType"))))
        End SyncLock

        dst.AcceptChanges()
        Return True
    End Function

    ' szDefects = "code=qty,code=qty": bNeedDonor when any of the codes is a NeedsDonor defect of
    ' the database class. False for an unknown code or a quantity that is not a whole number.
    <WebMethod(), System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf/DoINeedADonorPallet", RequestNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", ResponseNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
    Public Function DoINeedADonorPallet(ByVal szDefects As String, ByRef bNeedDonor As Boolean, ByVal nDatabaseClass As Integer, ByRef szErrorMessage As String) As Boolean
        bNeedDonor = False
        szErrorMessage = ""

        SyncLock cServerData.SyncRoot
            For Each szPair As String In pvteText(szDefects).Split(","c)
                Dim szCodeQty() As String = szPair.Split("="c)
                Dim nQty As Integer
                If szCodeQty.Length <> 2 OrElse Not Integer.TryParse(szCodeQty(1), nQty) Then
                    szErrorMessage = "Defect '" & szPair & "' is not code=quantity."
                    Return False
                End If
                Dim odtrDefect As DataRow = pvteFindDefect(szCodeQty(0), nDatabaseClass)
                If odtrDefect Is Nothing Then
                    szErrorMessage = "Defect code '" & szCodeQty(0) & "' is not known."
                    Return False
                End If
                If CBool(odtrDefect("NeedsDonor")) AndAlso nQty > 0 Then bNeedDonor = True
            Next
        End SyncLock

        Return True
    End Function

    ' szCCKDetails = "ref,PIN,srcPallet,srcGrower,srcPackrun,srcMatarea,donorPallet,donorGrower,
    ' donorPackrun,donorMatarea,P|F,sampleQty[,code=qty,...]". The PIN must be a QC PIN and the
    ' source grower line must exist; the check is kept in CCKResults and the grower line's
    ' LastCCKDate set to now. szMessageToUser (in: "user|device IP|host|GUID") = what was saved.
    <WebMethod(), System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf/SendCCKDetails", RequestNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", ResponseNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
    Public Function SendCCKDetails(ByVal szUser As String, ByVal szCCKDetails As String, ByVal nDatabaseClass As Integer, ByRef szMessageToUser As String, ByRef szErrorMessage As String, ByVal bAutoExtend As Boolean) As Boolean
        Dim szMessageData As String = pvteText(szMessageToUser)
        szMessageToUser = ""
        szErrorMessage = ""

        Dim szFields() As String = If(szCCKDetails, "").Split(","c)
        Dim nSampleQty As Integer
        If szFields.Length < 12 OrElse Not Integer.TryParse(szFields(11), nSampleQty) Then
            szErrorMessage = "Condition check details are incomplete."
            Return False
        End If
        For i As Integer = 0 To szFields.Length - 1
            szFields(i) = szFields(i).Trim()
        Next
        Dim szPassFail As String = szFields(10)
        If szPassFail <> "P" AndAlso szPassFail <> "F" Then
            szErrorMessage = "Condition check result '" & szPassFail & "' is neither P nor F."
            Return False
        End If
        Dim nDefects As Integer = szFields.Length - 12
        Dim szDefects As String = String.Join(",", szFields, 12, nDefects)

        SyncLock cServerData.SyncRoot
            Dim odtrUser As DataRow = pvteFindUser(szUser)
            If odtrUser Is Nothing Then
                szErrorMessage = "User '" & pvteText(szUser) & "' is not known to the server."
                Return False
            End If
            If Not pvteQCPins().Contains(szFields(1)) Then
                szErrorMessage = "QC PIN '" & szFields(1) & "' is not valid."
                Return False
            End If
            For Each szPair As String In szFields.Skip(12)
                If pvteFindDefect(szPair.Split("="c)(0), nDatabaseClass) Is Nothing Then
                    szErrorMessage = "Defect code '" & szPair.Split("="c)(0) & "' is not known."
                    Return False
                End If
            Next

            Dim odtrLine As DataRow = Nothing
            For Each odtr As DataRow In cServerData.Data.Tables("CCKGrowerLines").Rows
                If pvteDatabaseClass(CStr(odtr("Database"))) = nDatabaseClass AndAlso CStr(odtr("Pallet")) = szFields(2) AndAlso _
                   CStr(odtr("Grower")) = szFields(3) AndAlso CStr(odtr("Packrun")) = szFields(4) Then
                    odtrLine = odtr
                    Exit For
                End If
            Next
            If odtrLine Is Nothing Then
                szErrorMessage = "Grower line " & szFields(3) & " " & szFields(4) & " of pallet " & szFields(2) & " not found."
                Return False
            End If

            Dim datNow As Date = DateTime.SpecifyKind(DateTime.Now, DateTimeKind.Unspecified)
            odtrLine("LastCCKDate") = datNow
            cServerData.Data.Tables("CCKResults").Rows.Add(nDatabaseClass, CStr(odtrUser("UserName")), szFields(0), szFields(1), _
                szFields(2), szFields(3), szFields(4), szFields(5), szFields(6), szFields(7), szFields(8), szFields(9), _
                szPassFail, nSampleQty, szDefects, szMessageData, bAutoExtend, datNow)
            cServerData.Save()
        End SyncLock

        szMessageToUser = "Condition check saved: pallet " & szFields(2) & " " & If(szPassFail = "P", "passed", "failed") & _
            ", sample " & nSampleQty.ToString() & ", " & nDefects.ToString() & " defect(s)" & _
            If(szFields(6).Length > 0, ", donor " & szFields(6), "") & "."
        Return True
    End Function

    ' The QC PINs (call inside SyncLock).
    Private Shared Function pvteQCPins() As List(Of String)
        Dim colPins As New List(Of String)
        For Each odtr As DataRow In cServerData.Data.Tables("CCKQCPins").Rows
            colPins.Add(CStr(odtr("Pin")))
        Next
        Return colPins
    End Function

    ' The CCKDefects row of a code in a database class, or Nothing (call inside SyncLock).
    Private Shared Function pvteFindDefect(ByVal szCode As String, ByVal nDatabaseClass As Integer) As DataRow
        For Each odtr As DataRow In cServerData.Data.Tables("CCKDefects").Rows
            If CInt(odtr("DatabaseClass")) = nDatabaseClass AndAlso CStr(odtr("Code")) = pvteText(szCode) Then Return odtr
        Next
        Return Nothing
    End Function

    ' The program's database class of a database: 1 for the first of Databases, 2 for the others.
    Private Shared Function pvteDatabaseClass(ByVal szDatabase As String) As Integer
        Dim tbl As DataTable = cServerData.Data.Tables("Databases")
        If tbl.Rows.Count > 0 AndAlso String.Equals(CStr(tbl.Rows(0)("Code")), szDatabase, StringComparison.OrdinalIgnoreCase) Then Return 1
        Return 2
    End Function

    ' A value cut or padded to a fixed width, so that the program finds it at its place.
    Private Shared Function pvteFixed(ByVal objValue As Object, ByVal nWidth As Integer) As String
        Dim szValue As String = If(IsDBNull(objValue), "", CStr(objValue).Trim())
        If szValue.Length > nWidth Then szValue = szValue.Substring(0, nWidth)
        Return szValue
    End Function

End Class

' Stands in for the real KiwiPpcRf server: the methods of the pallet operations (Transfers.vb,
' RepackReplace.vb, RepackDelete.vb, ChangePalletPackType.vb, ApplyHJHold.vb, XSenseRFID.vb):
' coolstore transfer references and their pallets, packs added to and taken off a pallet, the
' pallet's pack type, the HJ (hot job) hold and the XSense temperature tag of a pallet.
' Pallets are the rows of Pallets; the rest is in the tables of KiwiPpcRfServerData.PalletOps.xml.
Imports System.Collections.Generic
Imports System.Data
Imports System.Globalization
Imports System.Web.Services
Imports System.Web.Services.Protocols

''' <summary>
''' Keeps all state in memory in the tables of cServerData, and every method works on them only
''' while holding cServerData.SyncRoot; the pvteOps helpers assume that lock is already held. Each
''' Get method builds its output DataSet and sets dst and szErrorMessage before taking the lock, so
''' a failed lookup still returns the empty tables together with a message. Rows are matched with
''' pvteOpsSame, which treats Nothing or DBNull as empty text, trims both values and ignores case.
''' Pallet text is first turned into the kept 8-digit number: a 20-character scan keeps only its
''' last 8 characters, and "1234" becomes "00001234". ApplyHJHold and SendXSenseDataToKiwi can
''' return True with a question in szErrorMessage and change nothing, so the caller repeats the call
''' with the other flag to apply the change, and every change is written with cServerData.Save
''' before the lock is released.
''' </summary>
<System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf")> _
Public Enum eTransferRefPalletAction
    eAddPallet
    eRemovePallet
    ePelraLin
End Enum

Partial Public Class KiwiPpcRfServer

    ' --- Pallet Transfer (Transfers.vb) ---

    ' szTransferRefData = "<ref>,<type>" (type INT or EKP). Table "TransferRef": site,
    ' othercoolstore, iso. False when the database or the reference is unknown.
    <WebMethod(), System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf/GetTransferRef", RequestNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", ResponseNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
    Public Function GetTransferRef(ByVal szUser As String, ByVal szDatabase As String, ByVal szTransferRefData As String, ByRef dst As System.Data.DataSet, ByRef szErrorMessage As String) As Boolean
        Dim dstOut As New DataSet()
        Dim tbl As DataTable = dstOut.Tables.Add("TransferRef")
        tbl.Columns.Add("site", GetType(String))
        tbl.Columns.Add("othercoolstore", GetType(String))
        tbl.Columns.Add("iso", GetType(String))
        dstOut.AcceptChanges()
        dst = dstOut
        szErrorMessage = ""

        SyncLock cServerData.SyncRoot
            Dim odtrRef As DataRow = pvteOpsFindTransferRef(szDatabase, szTransferRefData, szErrorMessage)
            If odtrRef Is Nothing Then Return False
            tbl.Rows.Add(CStr(odtrRef("Site")), CStr(odtrRef("OtherCoolstore")), CStr(odtrRef("Iso")))
        End SyncLock

        dstOut.AcceptChanges()
        Return True
    End Function

    ' szTransferRefData = "<ref>,<type>[,<pallet>]" (a pallet is ignored). Table
    ' "TransferRefPalletList": pallet, added (HH:mm), in the order they were added.
    <WebMethod(), System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf/GetTransferRefPalletList", RequestNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", ResponseNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
    Public Function GetTransferRefPalletList(ByVal szUser As String, ByVal szDatabase As String, ByVal szTransferRefData As String, ByRef dst As System.Data.DataSet, ByRef szErrorMessage As String) As Boolean
        Dim dstOut As New DataSet()
        Dim tbl As DataTable = dstOut.Tables.Add("TransferRefPalletList")
        tbl.Columns.Add("pallet", GetType(String))
        tbl.Columns.Add("added", GetType(String))
        dstOut.AcceptChanges()
        dst = dstOut
        szErrorMessage = ""

        SyncLock cServerData.SyncRoot
            Dim odtrRef As DataRow = pvteOpsFindTransferRef(szDatabase, szTransferRefData, szErrorMessage)
            If odtrRef Is Nothing Then Return False
            For Each odtr As DataRow In pvteOpsTransferPallets(odtrRef)
                tbl.Rows.Add(CStr(odtr("Pallet")), CDate(odtr("Added")).ToString("HH:mm", CultureInfo.InvariantCulture))
            Next
        End SyncLock

        dstOut.AcceptChanges()
        Return True
    End Function

    ' szTransferRefData = "<ref>,<type>,<pallet>". eAddPallet: the pallet must be a pallet of the
    ' database and on no transfer yet. eRemovePallet: the pallet must be on this transfer.
    <WebMethod(), System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf/TransferRefPalletAction", RequestNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", ResponseNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
    Public Function TransferRefPalletAction(ByVal szUser As String, ByVal szDatabase As String, ByVal nTransferRefPalletAction As eTransferRefPalletAction, ByVal szTransferRefData As String, ByRef szErrorMessage As String) As Boolean
        szErrorMessage = ""
        Dim szFields() As String = pvteText(szTransferRefData).Split(","c)
        Dim szPallet As String = pvteOpsPalletNumber(If(szFields.Length > 2, szFields(2), ""))

        SyncLock cServerData.SyncRoot
            Dim odtrRef As DataRow = pvteOpsFindTransferRef(szDatabase, szTransferRefData, szErrorMessage)
            If odtrRef Is Nothing Then Return False
            Dim tblPallets As DataTable = cServerData.Data.Tables("TransferRefPallets")

            Select Case nTransferRefPalletAction
                Case eTransferRefPalletAction.eAddPallet
                    If pvteOpsFindPallet(szDatabase, szPallet) Is Nothing Then
                        szErrorMessage = "Pallet " & szPallet & " was not found."
                        Return False
                    End If
                    For Each odtr As DataRow In tblPallets.Rows
                        If pvteOpsSame(odtr("Database"), odtrRef("Database")) AndAlso pvteOpsSame(odtr("Pallet"), szPallet) Then
                            szErrorMessage = "Pallet " & szPallet & " is already on transfer " & CStr(odtr("TransferRef")) & " (" & CStr(odtr("Type")) & ")."
                            Return False
                        End If
                    Next
                    pvteOpsAddRow("TransferRefPallets", "Database,TransferRef,Type,Pallet,Added,UserName", CStr(odtrRef("Database")), _
                        CStr(odtrRef("TransferRef")), CStr(odtrRef("Type")), szPallet, DateTime.SpecifyKind(DateTime.Now, DateTimeKind.Unspecified), pvteText(szUser))

                Case eTransferRefPalletAction.eRemovePallet
                    Dim odtrFound As DataRow = Nothing
                    For Each odtr As DataRow In pvteOpsTransferPallets(odtrRef)
                        If pvteOpsSame(odtr("Pallet"), szPallet) Then odtrFound = odtr
                    Next
                    If odtrFound Is Nothing Then
                        szErrorMessage = "Pallet " & szPallet & " is not on transfer " & CStr(odtrRef("TransferRef")) & "."
                        Return False
                    End If
                    odtrFound.Delete()

                Case Else
                    szErrorMessage = "Action " & nTransferRefPalletAction.ToString() & " is not used for coolstore transfers."
                    Return False
            End Select
            cServerData.Save()
        End SyncLock

        Return True
    End Function

    ' --- Repack On / Repack Off (RepackReplace.vb, RepackDelete.vb) ---

    ' Table "RepackPallet": KiwiPallet (8 digits), TempPallet, PackType, PackSize, PackCode (the
    ' pack code of the pallet's material), Marketer and IsZIL (from the pallet's brand), PackCount.
    <WebMethod(), System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf/GetRepackPallet", RequestNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", ResponseNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
    Public Function GetRepackPallet(ByVal szUser As String, ByVal szDatabase As String, ByVal szPalletNumber As String, ByRef dst As System.Data.DataSet, ByRef szErrorMessage As String) As Boolean
        Dim dstOut As New DataSet()
        Dim tbl As DataTable = dstOut.Tables.Add("RepackPallet")
        For Each szColumn As String In New String() {"KiwiPallet", "TempPallet", "PackType", "PackSize", "PackCode", "Marketer"}
            tbl.Columns.Add(szColumn, GetType(String))
        Next
        tbl.Columns.Add("PackCount", GetType(Integer))
        tbl.Columns.Add("IsZIL", GetType(Boolean))
        dstOut.AcceptChanges()
        dst = dstOut
        szErrorMessage = ""

        SyncLock cServerData.SyncRoot
            Dim odtrPallet As DataRow = pvteOpsPallet(szDatabase, szPalletNumber, szErrorMessage)
            If odtrPallet Is Nothing Then Return False

            Dim szPackCode As String = ""
            Dim odtrMaterial As DataRow = pvteOpsFindMaterial(odtrPallet("Database"), odtrPallet("Material"))
            If odtrMaterial IsNot Nothing Then szPackCode = CStr(odtrMaterial("PackCode"))
            Dim szMarketer As String = pvteOpsField(odtrPallet("Brand"))
            Dim bIsZIL As Boolean = False
            For Each odtr As DataRow In cServerData.Data.Tables("Marketers").Rows
                If pvteOpsSame(odtr("Brand"), odtrPallet("Brand")) Then
                    szMarketer = CStr(odtr("Marketer"))
                    bIsZIL = CBool(odtr("IsZIL"))
                End If
            Next
            tbl.Rows.Add(CStr(odtrPallet("Pallet")), pvteOpsField(odtrPallet("TempPC")), pvteOpsField(odtrPallet("PackType")), _
                pvteOpsField(odtrPallet("Size")), szPackCode, szMarketer, pvteOpsPackCount(odtrPallet), bIsZIL)
        End SyncLock

        dstOut.AcceptChanges()
        Return True
    End Function

    ' Repack Off: takes the pack off the pallet. Out: lPackQuantity = the pallet's new pack count,
    ' lSequence = the sequence sent plus one.
    <WebMethod(), System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf/ProcessRepackDelete", RequestNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", ResponseNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
    Public Function ProcessRepackDelete(ByVal szUser As String, ByVal szDatabase As String, ByVal szPackID As String, ByVal szPalletNumber As String, ByVal szTempPC As String, ByRef lPackQuantity As Long, ByRef lSequence As Long, ByRef szErrorMessage As String) As Boolean
        Return pvteOpsRepack(False, szUser, szDatabase, szPackID, szPalletNumber, szTempPC, lPackQuantity, lSequence, szErrorMessage)
    End Function

    ' Repack On: puts the pack on the pallet (off the pallet it was on, if any). Out as above.
    <WebMethod(), System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf/ProcessRepackReplace", RequestNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", ResponseNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
    Public Function ProcessRepackReplace(ByVal szUser As String, ByVal szDatabase As String, ByVal szPackID As String, ByVal szPalletNumber As String, ByVal szTempPC As String, ByRef lPackQuantity As Long, ByRef lSequence As Long, ByRef szErrorMessage As String) As Boolean
        Return pvteOpsRepack(True, szUser, szDatabase, szPackID, szPalletNumber, szTempPC, lPackQuantity, lSequence, szErrorMessage)
    End Function

    ' --- Change Pallet Pack Type (ChangePalletPackType.vb) ---

    ' Table "TempPC" (PackType, PackQuantity of the pallet) and table "PackTypes" (packtype, packs,
    ' material): the materials of the database for the pallet's variety and size with another
    ' pack type.
    <WebMethod(), System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf/GetPalletPackTypes", RequestNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", ResponseNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
    Public Function GetPalletPackTypes(ByVal szUser As String, ByVal szDatabase As String, ByVal szPalletNumber As String, ByRef dst As System.Data.DataSet, ByRef szErrorMessage As String) As Boolean
        Dim dstOut As New DataSet("Data")
        Dim tblCurrent As DataTable = dstOut.Tables.Add("TempPC")
        tblCurrent.Columns.Add("PackType", GetType(String))
        tblCurrent.Columns.Add("PackQuantity", GetType(Integer))
        Dim tblTypes As DataTable = dstOut.Tables.Add("PackTypes")
        tblTypes.Columns.Add("packtype", GetType(String))
        tblTypes.Columns.Add("packs", GetType(Integer))
        tblTypes.Columns.Add("material", GetType(String))
        dstOut.AcceptChanges()
        dst = dstOut
        szErrorMessage = ""

        SyncLock cServerData.SyncRoot
            Dim odtrPallet As DataRow = pvteOpsPallet(szDatabase, szPalletNumber, szErrorMessage)
            If odtrPallet Is Nothing Then Return False
            tblCurrent.Rows.Add(pvteOpsField(odtrPallet("PackType")), pvteOpsPackCount(odtrPallet))
            For Each odtr As DataRow In pvteOpsOtherPackTypes(odtrPallet)
                tblTypes.Rows.Add(CStr(odtr("PackType")), CInt(odtr("Packs")), CStr(odtr("Material")))
            Next
        End SyncLock

        dstOut.AcceptChanges()
        Return True
    End Function

    ' szPalletData = "<pallet>,<packtype>,<material>": the material must be one that
    ' GetPalletPackTypes offers for the pallet; the pallet takes its pack type, material and packs.
    <WebMethod(), System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf/ChangePalletPackType", RequestNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", ResponseNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
    Public Function ChangePalletPackType(ByVal szUser As String, ByVal szDatabase As String, ByVal szPalletData As String, ByRef szErrorMessage As String) As Boolean
        szErrorMessage = ""
        Dim szFields() As String = pvteText(szPalletData).Split(","c)
        If szFields.Length <> 3 Then
            szErrorMessage = "Pallet data '" & pvteText(szPalletData) & "' should be pallet,packtype,material."
            Return False
        End If

        SyncLock cServerData.SyncRoot
            Dim odtrPallet As DataRow = pvteOpsPallet(szDatabase, szFields(0), szErrorMessage)
            If odtrPallet Is Nothing Then Return False
            For Each odtr As DataRow In pvteOpsOtherPackTypes(odtrPallet)
                If pvteOpsSame(odtr("PackType"), szFields(1)) AndAlso pvteOpsSame(odtr("Material"), szFields(2)) Then
                    odtrPallet("PackType") = CStr(odtr("PackType"))
                    odtrPallet("Material") = CStr(odtr("Material"))
                    odtrPallet("PackCount") = CInt(odtr("Packs"))
                    cServerData.Save()
                    Return True
                End If
            Next
            szErrorMessage = "Pack type " & szFields(1).Trim() & " (" & szFields(2).Trim() & ") is not allowed for pallet " & CStr(odtrPallet("Pallet")) & "."
        End SyncLock
        Return False
    End Function

    ' --- Apply HJ Hold (ApplyHJHold.vb) ---

    ' Puts the pallet on the HJ hold (PalletHolds). With bSkipValidation False, a pallet already
    ' on the HJ hold gives True and a warning, and nothing changes; with True the hold is applied
    ' again (by this user, now).
    <WebMethod(), System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf/ApplyHJHold", RequestNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", ResponseNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
    Public Function ApplyHJHold(ByVal szUser As String, ByVal szDatabase As String, ByVal szPalletNumber As String, ByRef bSkipValidation As Boolean, ByRef szErrorMessage As String) As Boolean
        szErrorMessage = ""

        SyncLock cServerData.SyncRoot
            Dim odtrPallet As DataRow = pvteOpsPallet(szDatabase, szPalletNumber, szErrorMessage)
            If odtrPallet Is Nothing Then Return False

            Dim odtrHold As DataRow = Nothing
            For Each odtr As DataRow In cServerData.Data.Tables("PalletHolds").Rows
                If pvteOpsSame(odtr("Database"), odtrPallet("Database")) AndAlso pvteOpsSame(odtr("Pallet"), odtrPallet("Pallet")) AndAlso _
                   pvteOpsSame(odtr("HoldType"), "HJ") Then odtrHold = odtr
            Next
            If odtrHold IsNot Nothing AndAlso Not bSkipValidation Then
                szErrorMessage = "Pallet " & CStr(odtrPallet("Pallet")) & " is already on an HJ hold (" & CStr(odtrHold("UserName")) & _
                    ", " & CDate(odtrHold("Applied")).ToString("d/MM/yyyy HH:mm", CultureInfo.InvariantCulture) & "). Apply it again?"
                Return True
            End If
            If odtrHold Is Nothing Then
                odtrHold = pvteOpsAddRow("PalletHolds", "Database,Pallet,HoldType", CStr(odtrPallet("Database")), CStr(odtrPallet("Pallet")), "HJ")
            End If
            odtrHold("UserName") = pvteText(szUser)
            odtrHold("Applied") = DateTime.SpecifyKind(DateTime.Now, DateTimeKind.Unspecified)
            cServerData.Save()
        End SyncLock

        Return True
    End Function

    ' --- XSense RFID (XSenseRFID.vb) ---

    ' Attaches the tag to the pallet (XSenseTags). With bValidate True, a tag on another pallet or
    ' a pallet with another tag gives True and a warning ("$" = new line), and nothing changes;
    ' with False the tag's and the pallet's earlier attachments are ended. szXSenseTag comes back
    ' as it is kept (trimmed, upper case).
    <WebMethod(), System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf/SendXSenseDataToKiwi", RequestNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", ResponseNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
    Public Function SendXSenseDataToKiwi(ByRef szXSenseTag As String, ByVal szPallet As String, ByVal bValidate As Boolean, ByVal szDatabase As String, ByVal szUser As String, ByRef szErrorMessage As String) As Boolean
        szErrorMessage = ""
        szXSenseTag = pvteText(szXSenseTag).ToUpperInvariant()
        If szXSenseTag.Length <> 10 Then
            szErrorMessage = "XSense tag '" & szXSenseTag & "' is not valid:$a tag has 10 characters."
            Return False
        End If

        SyncLock cServerData.SyncRoot
            Dim odtrPallet As DataRow = pvteOpsPallet(szDatabase, szPallet, szErrorMessage)
            If odtrPallet Is Nothing Then Return False
            Dim szPalletNumber As String = CStr(odtrPallet("Pallet"))

            Dim colOld As New List(Of DataRow)
            Dim szWarning As String = ""
            For Each odtr As DataRow In cServerData.Data.Tables("XSenseTags").Rows
                If Not pvteOpsSame(odtr("Database"), odtrPallet("Database")) Then Continue For
                Dim bSameTag As Boolean = pvteOpsSame(odtr("Tag"), szXSenseTag)
                Dim bSamePallet As Boolean = pvteOpsSame(odtr("Pallet"), szPalletNumber)
                If bSameTag AndAlso bSamePallet Then
                    If bValidate Then szWarning &= "Tag " & szXSenseTag & " is already attached to pallet " & szPalletNumber & ".$"
                    colOld.Add(odtr)
                ElseIf bSameTag Then
                    szWarning &= "Tag " & szXSenseTag & " is attached to pallet " & CStr(odtr("Pallet")) & ".$"
                    colOld.Add(odtr)
                ElseIf bSamePallet Then
                    szWarning &= "Pallet " & szPalletNumber & " has tag " & CStr(odtr("Tag")) & ".$"
                    colOld.Add(odtr)
                End If
            Next
            If bValidate AndAlso szWarning.Length > 0 Then
                szErrorMessage = szWarning & "Attach tag " & szXSenseTag & " to pallet " & szPalletNumber & "?"
                Return True
            End If

            For Each odtr As DataRow In colOld
                odtr.Delete()
            Next
            pvteOpsAddRow("XSenseTags", "Database,Tag,Pallet,UserName,Attached", CStr(odtrPallet("Database")), szXSenseTag, szPalletNumber, _
                pvteText(szUser), DateTime.SpecifyKind(DateTime.Now, DateTimeKind.Unspecified))
            cServerData.Save()
        End SyncLock

        Return True
    End Function

    ' --- helpers of the pallet operations; call them inside SyncLock cServerData.SyncRoot ---

    ' A pallet as the program sends it (8 digits, a 20-character scan, leading zeros stripped, a
    ' 10-digit scan) as the 8-digit number the server keeps; other text trimmed as it is.
    Private Shared Function pvteOpsPalletNumber(ByVal szPallet As String) As String
        Dim szText As String = pvteText(szPallet)
        If szText.Length = 20 Then szText = szText.Substring(12)
        Dim lNumber As Long
        If szText.Length > 0 AndAlso szText.Length <= 10 AndAlso Long.TryParse(szText, NumberStyles.None, CultureInfo.InvariantCulture, lNumber) _
           AndAlso lNumber <= 99999999 Then
            Return lNumber.ToString("00000000", CultureInfo.InvariantCulture)
        End If
        Return szText
    End Function

    ' Adds a row to a table of the data, its values given by column name (tables of the same name
    ' in other groups' files may add columns of their own).
    Private Shared Function pvteOpsAddRow(ByVal szTable As String, ByVal szColumns As String, ByVal ParamArray objValues() As Object) As DataRow
        Dim tbl As DataTable = cServerData.Data.Tables(szTable)
        Dim odtr As DataRow = tbl.NewRow()
        Dim szNames() As String = szColumns.Split(","c)
        For nIndex As Integer = 0 To szNames.Length - 1
            odtr(szNames(nIndex)) = objValues(nIndex)
        Next
        tbl.Rows.Add(odtr)
        Return odtr
    End Function

    Private Shared Function pvteOpsSame(ByVal objValue As Object, ByVal objOther As Object) As Boolean
        Return String.Equals(pvteOpsField(objValue), pvteOpsField(objOther), StringComparison.OrdinalIgnoreCase)
    End Function

    Private Shared Function pvteOpsField(ByVal objValue As Object) As String
        If objValue Is Nothing OrElse IsDBNull(objValue) Then Return ""
        Return CStr(objValue).Trim()
    End Function

    Private Shared Function pvteOpsPackCount(ByVal odtrPallet As DataRow) As Integer
        If odtrPallet.IsNull("PackCount") Then Return 0
        Return CInt(odtrPallet("PackCount"))
    End Function

    ' The Pallets row of the pallet in the database, or Nothing.
    Private Shared Function pvteOpsFindPallet(ByVal szDatabase As String, ByVal szPallet As String) As DataRow
        Dim szNumber As String = pvteOpsPalletNumber(szPallet)
        For Each odtr As DataRow In cServerData.Data.Tables("Pallets").Rows
            If pvteOpsSame(odtr("Database"), szDatabase) AndAlso pvteOpsSame(odtr("Pallet"), szNumber) Then Return odtr
        Next
        Return Nothing
    End Function

    ' As pvteOpsFindPallet, with the message for an unknown database or pallet.
    Private Shared Function pvteOpsPallet(ByVal szDatabase As String, ByVal szPallet As String, ByRef szErrorMessage As String) As DataRow
        If pvteDatabase(szDatabase, szErrorMessage) Is Nothing Then Return Nothing
        Dim odtrPallet As DataRow = pvteOpsFindPallet(szDatabase, szPallet)
        If odtrPallet Is Nothing Then szErrorMessage = "Pallet " & pvteOpsPalletNumber(szPallet) & " was not found."
        Return odtrPallet
    End Function

    ' The TransferRefs row of "<ref>,<type>[,...]" in the database, or Nothing with the message.
    Private Shared Function pvteOpsFindTransferRef(ByVal szDatabase As String, ByVal szTransferRefData As String, ByRef szErrorMessage As String) As DataRow
        If pvteDatabase(szDatabase, szErrorMessage) Is Nothing Then Return Nothing
        Dim szFields() As String = pvteText(szTransferRefData).Split(","c)
        Dim szRef As String = szFields(0).Trim()
        Dim szType As String = If(szFields.Length > 1, szFields(1).Trim(), "")
        For Each odtr As DataRow In cServerData.Data.Tables("TransferRefs").Rows
            If pvteOpsSame(odtr("Database"), szDatabase) AndAlso pvteOpsSame(odtr("TransferRef"), szRef) AndAlso pvteOpsSame(odtr("Type"), szType) Then
                Return odtr
            End If
        Next
        szErrorMessage = "Transfer Reference " & szRef & " (" & szType & ") was not found."
        Return Nothing
    End Function

    Private Shared Function pvteOpsTransferPallets(ByVal odtrRef As DataRow) As List(Of DataRow)
        Dim colRows As New List(Of DataRow)
        For Each odtr As DataRow In cServerData.Data.Tables("TransferRefPallets").Rows
            If odtr.RowState <> DataRowState.Deleted AndAlso pvteOpsSame(odtr("Database"), odtrRef("Database")) AndAlso _
               pvteOpsSame(odtr("TransferRef"), odtrRef("TransferRef")) AndAlso pvteOpsSame(odtr("Type"), odtrRef("Type")) Then
                colRows.Add(odtr)
            End If
        Next
        Return colRows
    End Function

    Private Shared Function pvteOpsFindMaterial(ByVal objDatabase As Object, ByVal objMaterial As Object) As DataRow
        For Each odtr As DataRow In cServerData.Data.Tables("PackMaterials").Rows
            If pvteOpsSame(odtr("Database"), objDatabase) AndAlso pvteOpsSame(odtr("Material"), objMaterial) Then Return odtr
        Next
        Return Nothing
    End Function

    ' The PackMaterials rows of the pallet's database, variety and size with another pack type.
    Private Shared Function pvteOpsOtherPackTypes(ByVal odtrPallet As DataRow) As List(Of DataRow)
        Dim colRows As New List(Of DataRow)
        For Each odtr As DataRow In cServerData.Data.Tables("PackMaterials").Rows
            If pvteOpsSame(odtr("Database"), odtrPallet("Database")) AndAlso pvteOpsSame(odtr("Variety"), odtrPallet("Variety")) AndAlso _
               pvteOpsSame(odtr("Size"), odtrPallet("Size")) AndAlso Not pvteOpsSame(odtr("PackType"), odtrPallet("PackType")) Then
                colRows.Add(odtr)
            End If
        Next
        Return colRows
    End Function

    ' Repack On (bAdd) or Off. The pallet and its TempPC must match; a pack ID has 18 or more
    ' characters. On: the pack must not be on this pallet already; off: it must be on it. Each
    ' change is kept in RepackLog.
    Private Shared Function pvteOpsRepack(ByVal bAdd As Boolean, ByVal szUser As String, ByVal szDatabase As String, ByVal szPackID As String, ByVal szPalletNumber As String, ByVal szTempPC As String, ByRef lPackQuantity As Long, ByRef lSequence As Long, ByRef szErrorMessage As String) As Boolean
        szErrorMessage = ""
        Dim szPack As String = pvteText(szPackID)
        If szPack.Length < 18 Then
            szErrorMessage = "Invalid PackID '" & szPack & "'."
            Return False
        End If

        SyncLock cServerData.SyncRoot
            Dim odtrPallet As DataRow = pvteOpsPallet(szDatabase, szPalletNumber, szErrorMessage)
            If odtrPallet Is Nothing Then Return False
            If Not pvteOpsSame(odtrPallet("TempPC"), szTempPC) Then
                szErrorMessage = "Pallet " & CStr(odtrPallet("Pallet")) & " is Temp PC " & pvteOpsField(odtrPallet("TempPC")) & ", not " & pvteText(szTempPC) & "."
                Return False
            End If

            Dim odtrPack As DataRow = Nothing
            For Each odtr As DataRow In cServerData.Data.Tables("Packs").Rows
                If pvteOpsSame(odtr("Database"), odtrPallet("Database")) AndAlso pvteOpsSame(odtr("PackID"), szPack) Then odtrPack = odtr
            Next
            Dim bOnThisPallet As Boolean = odtrPack IsNot Nothing AndAlso pvteOpsSame(odtrPack("Pallet"), odtrPallet("Pallet"))

            If bAdd Then
                If bOnThisPallet Then
                    szErrorMessage = "Pack " & szPack & " is already on pallet " & CStr(odtrPallet("Pallet")) & "."
                    Return False
                End If
                If odtrPack IsNot Nothing Then
                    ' The pack leaves the pallet it was on.
                    Dim odtrOther As DataRow = pvteOpsFindPallet(CStr(odtrPack("Database")), CStr(odtrPack("Pallet")))
                    If odtrOther IsNot Nothing Then odtrOther("PackCount") = Math.Max(0, pvteOpsPackCount(odtrOther) - 1)
                    odtrPack("Pallet") = CStr(odtrPallet("Pallet"))
                Else
                    pvteOpsAddRow("Packs", "Database,PackID,Pallet", CStr(odtrPallet("Database")), szPack, CStr(odtrPallet("Pallet")))
                End If
                odtrPallet("PackCount") = pvteOpsPackCount(odtrPallet) + 1
            Else
                If Not bOnThisPallet Then
                    szErrorMessage = "Pack " & szPack & " is not on pallet " & CStr(odtrPallet("Pallet")) & "."
                    Return False
                End If
                odtrPack.Delete()
                odtrPallet("PackCount") = Math.Max(0, pvteOpsPackCount(odtrPallet) - 1)
            End If

            lPackQuantity = pvteOpsPackCount(odtrPallet)
            lSequence = lSequence + 1
            pvteOpsAddRow("RepackLog", "Database,Pallet,PackID,Action,Sequence,UserName,Processed", CStr(odtrPallet("Database")), _
                CStr(odtrPallet("Pallet")), szPack, If(bAdd, "ON", "OFF"), lSequence, pvteText(szUser), DateTime.SpecifyKind(DateTime.Now, DateTimeKind.Unspecified))
            cServerData.Save()
        End SyncLock

        Return True
    End Function

End Class

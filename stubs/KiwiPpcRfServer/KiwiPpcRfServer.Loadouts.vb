' Stands in for the real KiwiPpcRf server: the methods of the Loadouts jobs (MelnoTiaLoadouts.vb,
' LoadoutValidation.vb, OrderValidation.vb, Container.vb): despatch envelopes and the pallets
' loaded onto them, the orders (delivery requests) they load against, the order summary, the
' container loadout note. The truck companies of the Loadout Note come from GetMasterdata
' (KiwiPpcRfServer.Bins.vb) for eContainer.
' Data (KiwiPpcRfServerData.Loadouts.xml): Envelopes, EnvelopePallets (the pallets on each
' envelope; Validated = checked by Envelope validation), OrderLines (pack, size, class, brand and
' the pallets required), OrderPallets (the pallets allocated to each order), Masterdata (one row
' per list item: Database, Site = the eSite name, TableName, Code, Value, Number), ContainerLoadouts
' (the notes received). Pallet numbers are kept as 8 digits; the pallets are those of Pallets.
Imports System.Collections.Generic
Imports System.Data
Imports System.Globalization
Imports System.Web.Services
Imports System.Web.Services.Protocols

Partial Public Class KiwiPpcRfServer

    ' The numbered questions of AddPalletToEnvelope. A question is asked only when its number is
    ' above the validation level sent (the number of the question last answered Yes).
    Private Const QUESTION_ON_OTHER_ENVELOPE As Integer = 1
    Private Const QUESTION_NOT_ALLOCATED As Integer = 2

    ' Tables "Envelope" (row 0: Envelope, DelReq, DespatchIsoDate, Shipment, ShipmentName,
    ' DestinationPort, Truck, ContID, Errors) and "Pallets" (pallet, row, level, position, packtype,
    ' validated, isnotok). isnotok = the pallet is not allocated to the envelope's order; with
    ' bFullPalletCheck, Errors lists those pallets joined by "$", else "". A scanned envelope
    ' (longer than 6) is read from characters 8 to 13.
    <WebMethod(), System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf/GetEnvelope", RequestNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", ResponseNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
    Public Function GetEnvelope(ByVal szUser As String, ByVal szDatabase As String, ByVal szEnvelope As String, ByRef dstEnvelope As System.Data.DataSet, ByVal bFullPalletCheck As Boolean, ByRef szErrorMessage As String) As Boolean
        dstEnvelope = pvteEmptyDataSet()
        szErrorMessage = ""

        SyncLock cServerData.SyncRoot
            Dim odtrEnvelope As DataRow = Nothing
            If Not pvteFindEnvelope(szDatabase, szEnvelope, odtrEnvelope, szErrorMessage) Then Return False

            Dim tblPallets As DataTable = pvteEnvelopePallets(odtrEnvelope)
            Dim colErrors As New List(Of String)
            If bFullPalletCheck Then
                For Each odtr As DataRow In tblPallets.Rows
                    If CBool(odtr("isnotok")) Then
                        colErrors.Add("Pallet " & CStr(odtr("pallet")) & " is not allocated to order " & CStr(odtrEnvelope("DelReq")) & ".")
                    End If
                Next
            End If

            Dim dst As New DataSet()
            Dim tbl As DataTable = dst.Tables.Add("Envelope")
            For Each szColumn As String In New String() {"Envelope", "DelReq", "DespatchIsoDate", "Shipment", "ShipmentName", "DestinationPort", "Truck", "ContID", "Errors"}
                tbl.Columns.Add(szColumn, GetType(String))
            Next
            tbl.Rows.Add(pvteColumn(odtrEnvelope, "Envelope"), pvteColumn(odtrEnvelope, "DelReq"), _
                pvteColumn(odtrEnvelope, "DespatchIsoDate"), pvteColumn(odtrEnvelope, "Shipment"), _
                pvteColumn(odtrEnvelope, "ShipmentName"), pvteColumn(odtrEnvelope, "DestinationPort"), _
                pvteColumn(odtrEnvelope, "Truck"), pvteColumn(odtrEnvelope, "ContID"), String.Join("$", colErrors.ToArray()))
            dst.Tables.Add(tblPallets)
            dst.AcceptChanges()
            dstEnvelope = dst
        End SyncLock

        Return True
    End Function

    ' Loads a pallet onto the envelope. A pallet not known, or already on this envelope, gives
    ' table "Errors" (Question, QuestionNumber 0). Question 1: the pallet is on another envelope
    ' (Yes moves it); question 2: it is not allocated to the envelope's order (Yes loads it). When
    ' loaded: table "Pallets" of the envelope, as GetEnvelope's. szStatus = "Question", "Error"
    ' or "Loaded".
    <WebMethod(), System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf/AddPalletToEnvelope", RequestNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", ResponseNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
    Public Function AddPalletToEnvelope(ByVal szUser As String, ByVal szDatabase As String, ByVal szEnvelope As String, ByVal szDeliveryRequest As String, ByVal szPalletNumber As String, ByRef szStatus As String, ByVal nValidationLevel As Integer, ByRef dstMessages As System.Data.DataSet, ByRef szErrorMessage As String) As Boolean
        dstMessages = pvteEmptyDataSet()
        szStatus = ""
        szErrorMessage = ""

        SyncLock cServerData.SyncRoot
            Dim odtrEnvelope As DataRow = Nothing
            If Not pvteFindEnvelope(szDatabase, szEnvelope, odtrEnvelope, szErrorMessage) Then Return False

            Dim szDatabaseCode As String = CStr(odtrEnvelope("Database"))
            Dim szEnvelopeNo As String = CStr(odtrEnvelope("Envelope"))
            Dim szOrder As String = CStr(odtrEnvelope("DelReq"))
            Dim szPallet As String = pvtePalletKey(szPalletNumber)
            Dim odtrOnEnvelope As DataRow = pvteFindEnvelopePallet(szDatabaseCode, "", szPallet)

            If pvteFindPallet(szDatabaseCode, szPallet) Is Nothing Then
                dstMessages = pvteQuestion("Pallet " & szPallet & " is not known.", 0)
            ElseIf odtrOnEnvelope IsNot Nothing AndAlso String.Equals(CStr(odtrOnEnvelope("Envelope")), szEnvelopeNo, StringComparison.OrdinalIgnoreCase) Then
                dstMessages = pvteQuestion("Pallet " & szPallet & " is already on envelope " & szEnvelopeNo & ".", 0)
            ElseIf odtrOnEnvelope IsNot Nothing AndAlso nValidationLevel < QUESTION_ON_OTHER_ENVELOPE Then
                dstMessages = pvteQuestion("Pallet " & szPallet & " is on envelope " & CStr(odtrOnEnvelope("Envelope")) & ". Move it to envelope " & szEnvelopeNo & "?", QUESTION_ON_OTHER_ENVELOPE)
            ElseIf Not pvteIsAllocated(szDatabaseCode, szOrder, szPallet) AndAlso nValidationLevel < QUESTION_NOT_ALLOCATED Then
                dstMessages = pvteQuestion("Pallet " & szPallet & " is not allocated to order " & szOrder & ". Load it anyway?", QUESTION_NOT_ALLOCATED)
            Else
                If odtrOnEnvelope IsNot Nothing Then odtrOnEnvelope.Delete()
                cServerData.Data.Tables("EnvelopePallets").Rows.Add(szDatabaseCode, szEnvelopeNo, szPallet, False, pvteText(szUser), _
                    DateTime.SpecifyKind(DateTime.Now, DateTimeKind.Unspecified))
                cServerData.Save()

                Dim dst As New DataSet()
                dst.Tables.Add(pvteEnvelopePallets(odtrEnvelope))
                dst.AcceptChanges()
                dstMessages = dst
                szStatus = "Loaded"
                Return True
            End If
        End SyncLock

        szStatus = If(CInt(dstMessages.Tables(0).Rows(0)("QuestionNumber")) = 0, "Error", "Question")
        Return True
    End Function

    ' Takes the pallet off the envelope; dstMessages = table "Pallets" of the envelope. False when
    ' the pallet is not on it.
    <WebMethod(), System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf/RemovePalletFromEnvelope", RequestNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", ResponseNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
    Public Function RemovePalletFromEnvelope(ByVal szUser As String, ByVal szDatabase As String, ByVal szEnvelope As String, ByVal szDeliveryRequest As String, ByVal szPalletNumber As String, ByRef dstMessages As System.Data.DataSet, ByRef szErrorMessage As String) As Boolean
        dstMessages = pvteEmptyDataSet()
        szErrorMessage = ""

        SyncLock cServerData.SyncRoot
            Dim odtrEnvelope As DataRow = Nothing
            If Not pvteFindEnvelope(szDatabase, szEnvelope, odtrEnvelope, szErrorMessage) Then Return False

            Dim szPallet As String = pvtePalletKey(szPalletNumber)
            Dim odtrOnEnvelope As DataRow = pvteFindEnvelopePallet(CStr(odtrEnvelope("Database")), CStr(odtrEnvelope("Envelope")), szPallet)
            If odtrOnEnvelope Is Nothing Then
                szErrorMessage = "Pallet " & szPallet & " is not on envelope " & CStr(odtrEnvelope("Envelope")) & "."
                Return False
            End If
            odtrOnEnvelope.Delete()
            cServerData.Save()

            Dim dst As New DataSet()
            dst.Tables.Add(pvteEnvelopePallets(odtrEnvelope))
            dst.AcceptChanges()
            dstMessages = dst
        End SyncLock

        Return True
    End Function

    ' Table "OrderSummary", one row per order line: pack, size, class, brand, req (pallets
    ' required), alloc (pallets of that line allocated to the order), togo (req - loaded, not below
    ' 0), loaded (pallets of that line on the order's envelopes, or on szEnvelope only when given).
    <WebMethod(), System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf/GetOrderSummary", RequestNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", ResponseNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
    Public Function GetOrderSummary(ByVal szUser As String, ByVal szDatabase As String, ByVal szOrder As String, ByRef dstOrderDetails As System.Data.DataSet, ByVal szEnvelope As String, ByRef szErrormessage As String) As Boolean
        dstOrderDetails = pvteEmptyDataSet()
        szErrormessage = ""

        SyncLock cServerData.SyncRoot
            Dim odtrDatabase As DataRow = pvteDatabase(szDatabase, szErrormessage)
            If odtrDatabase Is Nothing Then Return False
            Dim szDatabaseCode As String = CStr(odtrDatabase("Code"))
            Dim szOrderNo As String = pvteText(szOrder)
            Dim szEnvelopeNo As String = pvteEnvelopeKey(szEnvelope)

            Dim dst As New DataSet()
            Dim tbl As DataTable = dst.Tables.Add("OrderSummary")
            For Each szColumn As String In New String() {"pack", "size", "class", "brand"}
                tbl.Columns.Add(szColumn, GetType(String))
            Next
            For Each szColumn As String In New String() {"req", "alloc", "togo", "loaded"}
                tbl.Columns.Add(szColumn, GetType(Integer))
            Next

            ' The pallets loaded against the order: those on its envelopes (or on szEnvelope).
            Dim colLoaded As New List(Of String)
            For Each odtrEnvelope As DataRow In cServerData.Data.Tables("Envelopes").Rows
                If pvteSame(odtrEnvelope("Database"), szDatabaseCode) AndAlso pvteSame(odtrEnvelope("DelReq"), szOrderNo) AndAlso _
                   (szEnvelopeNo.Length = 0 OrElse pvteSame(odtrEnvelope("Envelope"), szEnvelopeNo)) Then
                    For Each odtr As DataRow In cServerData.Data.Tables("EnvelopePallets").Rows
                        If pvteSame(odtr("Database"), szDatabaseCode) AndAlso pvteSame(odtr("Envelope"), odtrEnvelope("Envelope")) Then
                            colLoaded.Add(CStr(odtr("Pallet")))
                        End If
                    Next
                End If
            Next
            Dim colAllocated As New List(Of String)
            For Each odtr As DataRow In cServerData.Data.Tables("OrderPallets").Rows
                If pvteSame(odtr("Database"), szDatabaseCode) AndAlso pvteSame(odtr("DelReq"), szOrderNo) Then
                    colAllocated.Add(CStr(odtr("Pallet")))
                End If
            Next

            For Each odtrLine As DataRow In cServerData.Data.Tables("OrderLines").Rows
                If Not (pvteSame(odtrLine("Database"), szDatabaseCode) AndAlso pvteSame(odtrLine("DelReq"), szOrderNo)) Then Continue For
                Dim nAlloc As Integer = pvteCountMatching(szDatabaseCode, colAllocated, odtrLine)
                Dim nLoaded As Integer = pvteCountMatching(szDatabaseCode, colLoaded, odtrLine)
                Dim nReq As Integer = CInt(odtrLine("Req"))
                tbl.Rows.Add(pvteColumn(odtrLine, "PackType"), pvteColumn(odtrLine, "Size"), pvteColumn(odtrLine, "Class"), _
                    pvteColumn(odtrLine, "Brand"), nReq, nAlloc, Math.Max(nReq - nLoaded, 0), nLoaded)
            Next

            If tbl.Rows.Count = 0 Then
                szErrormessage = "Order " & szOrderNo & " is not known."
                Return False
            End If
            dst.AcceptChanges()
            dstOrderDetails = dst
        End SyncLock

        Return True
    End Function

    ' Envelope validation: records that the pallet on the envelope was checked onto the truck
    ' (EnvelopePallets.Validated). False when the pallet is not on the envelope.
    <WebMethod(), System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf/SendEnvelopePalletDetails", RequestNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", ResponseNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
    Public Function SendEnvelopePalletDetails(ByVal szUser As String, ByVal szDatabase As String, ByVal szEnvelopeNumber As String, ByRef szPalletNumber As String, ByRef szErrorMessage As String) As Boolean
        szPalletNumber = pvteText(szPalletNumber)
        szErrorMessage = ""

        SyncLock cServerData.SyncRoot
            Dim odtrEnvelope As DataRow = Nothing
            If Not pvteFindEnvelope(szDatabase, szEnvelopeNumber, odtrEnvelope, szErrorMessage) Then Return False

            Dim szPallet As String = pvtePalletKey(szPalletNumber)
            Dim odtrOnEnvelope As DataRow = pvteFindEnvelopePallet(CStr(odtrEnvelope("Database")), CStr(odtrEnvelope("Envelope")), szPallet)
            If odtrOnEnvelope Is Nothing Then
                szErrorMessage = "Pallet " & szPallet & " is not on envelope " & CStr(odtrEnvelope("Envelope")) & "."
                Return False
            End If
            odtrOnEnvelope("Validated") = True
            cServerData.Save()
        End SyncLock

        Return True
    End Function

    ' Table "OrderPallets": pallet (8 digits), packtype, size, the pallets allocated to the order.
    ' False for an order with neither lines nor pallets.
    <WebMethod(), System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf/GetOrder", RequestNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", ResponseNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
    Public Function GetOrder(ByVal szUser As String, ByVal szDatabase As String, ByVal szOrder As String, ByRef dstOrder As System.Data.DataSet, ByRef szErrorMessage As String) As Boolean
        dstOrder = pvteEmptyDataSet()
        szErrorMessage = ""

        SyncLock cServerData.SyncRoot
            Dim odtrDatabase As DataRow = pvteDatabase(szDatabase, szErrorMessage)
            If odtrDatabase Is Nothing Then Return False
            Dim szDatabaseCode As String = CStr(odtrDatabase("Code"))
            Dim szOrderNo As String = pvteText(szOrder)

            Dim bKnown As Boolean = False
            For Each odtr As DataRow In cServerData.Data.Tables("OrderLines").Rows
                If pvteSame(odtr("Database"), szDatabaseCode) AndAlso pvteSame(odtr("DelReq"), szOrderNo) Then bKnown = True
            Next

            Dim dst As New DataSet()
            Dim tbl As DataTable = dst.Tables.Add("OrderPallets")
            tbl.Columns.Add("pallet", GetType(String))
            tbl.Columns.Add("packtype", GetType(String))
            tbl.Columns.Add("size", GetType(String))
            For Each odtr As DataRow In cServerData.Data.Tables("OrderPallets").Rows
                If pvteSame(odtr("Database"), szDatabaseCode) AndAlso pvteSame(odtr("DelReq"), szOrderNo) Then
                    Dim odtrPallet As DataRow = pvteFindPallet(szDatabaseCode, CStr(odtr("Pallet")))
                    tbl.Rows.Add(CStr(odtr("Pallet")), pvteColumn(odtrPallet, "PackType"), pvteColumn(odtrPallet, "Size"))
                    bKnown = True
                End If
            Next
            If Not bKnown Then
                szErrorMessage = "Order " & szOrderNo & " is not known."
                Return False
            End If
            dst.AcceptChanges()
            dstOrder = dst
        End SyncLock

        Return True
    End Function

        ' The loadout note: szLOData = "envelope,truckCo,truckNo,containerNo,sealNo,dd-MM-yyyy
    ' HH:mm:ss,loadoutTemp,tempRecorder"; img = the signatures (tables Driver, Prepared, PIPS of
    ' StartX, StartY, EndX, EndY). Kept in ContainerLoadouts with each signature as
    ' "x1 y1 x2 y2;...". False for an unknown envelope or truck company, a malformed szLOData or no
    ' driver's signature.
    <WebMethod(), System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf/SendContainerLoadoutDataToKiwi", RequestNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", ResponseNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
    Public Function SendContainerLoadoutDataToKiwi(ByVal szEnvelope As String, ByVal img As System.Data.DataSet, ByVal width As Integer, ByVal height As Integer, ByVal szDatabase As String, ByVal szUser As String, ByRef szLOData As String, ByRef szErrorMessage As String) As Boolean
        szLOData = pvteText(szLOData)
        szErrorMessage = ""

        Dim szFields() As String = szLOData.Split(","c)
        If szFields.Length <> 8 Then
            szErrorMessage = "The loadout data has " & szFields.Length.ToString() & " fields, 8 are expected."
            Return False
        End If
        Dim szDriver As String = pvteSignature(img, "Driver")
        If szDriver.Length = 0 Then
            szErrorMessage = "The driver's signature is missing."
            Return False
        End If
        Dim datLoadout As Date
        If Not Date.TryParseExact(szFields(5), "dd-MM-yyyy HH:mm:ss", CultureInfo.InvariantCulture, DateTimeStyles.None, datLoadout) Then
            szErrorMessage = "The loadout time '" & szFields(5) & "' is not dd-MM-yyyy HH:mm:ss."
            Return False
        End If

        SyncLock cServerData.SyncRoot
            Dim odtrEnvelope As DataRow = Nothing
            If Not pvteFindEnvelope(szDatabase, szEnvelope, odtrEnvelope, szErrorMessage) Then Return False
            Dim szDatabaseCode As String = CStr(odtrEnvelope("Database"))

            Dim bTruckCoKnown As Boolean = False
            For Each odtr As DataRow In cServerData.Data.Tables("Masterdata").Rows
                If pvteSame(odtr("Database"), szDatabaseCode) AndAlso pvteSame(odtr("Site"), eSite.eContainer.ToString()) AndAlso _
                   pvteSame(odtr("Code"), szFields(1)) Then bTruckCoKnown = True
            Next
            If Not bTruckCoKnown Then
                szErrorMessage = "Truck company '" & szFields(1).Trim() & "' is not known."
                Return False
            End If

            cServerData.Data.Tables("ContainerLoadouts").Rows.Add(szDatabaseCode, CStr(odtrEnvelope("Envelope")), _
                szFields(1).Trim(), szFields(2).Trim(), szFields(3).Trim(), szFields(4).Trim(), datLoadout, _
                szFields(6).Trim(), szFields(7).Trim(), width, height, szDriver, pvteSignature(img, "Prepared"), _
                pvteSignature(img, "PIPS"), pvteText(szUser), DateTime.SpecifyKind(DateTime.Now, DateTimeKind.Unspecified))
            cServerData.Save()
        End SyncLock

        Return True
    End Function

    ' --- helpers of the Loadouts group; call them inside SyncLock cServerData.SyncRoot ---

    ' A DataSet with no tables, for the outputs of a call that fails.
    Private Shared Function pvteEmptyDataSet() As DataSet
        Dim dst As New DataSet()
        dst.AcceptChanges()
        Return dst
    End Function

    ' The envelope number: a scanned envelope (longer than 6) carries it in characters 8 to 13.
    Private Shared Function pvteEnvelopeKey(ByVal szEnvelope As String) As String
        Dim szText As String = pvteText(szEnvelope)
        If szText.Length > 6 Then szText = Mid(szText, 8, 6).Trim()
        Return szText
    End Function

    ' The pallet number as 8 digits: a 20-character scan by its last 8, a shorter number padded.
    Private Shared Function pvtePalletKey(ByVal szPalletNumber As String) As String
        Dim szText As String = pvteText(szPalletNumber)
        If szText.Length = 20 Then szText = szText.Substring(12)
        If szText.Length < 8 AndAlso szText.Length > 0 AndAlso IsNumeric(szText) Then szText = szText.PadLeft(8, "0"c)
        Return szText
    End Function

    Private Shared Function pvteSame(ByVal objValue As Object, ByVal objOther As Object) As Boolean
        If IsDBNull(objValue) OrElse IsDBNull(objOther) Then Return False
        Return String.Equals(CStr(objValue).Trim(), CStr(objOther).Trim(), StringComparison.OrdinalIgnoreCase)
    End Function

    ' The Envelopes row of the database and envelope, or False with the reason.
    Private Shared Function pvteFindEnvelope(ByVal szDatabase As String, ByVal szEnvelope As String, ByRef odtrEnvelope As DataRow, ByRef szErrorMessage As String) As Boolean
        Dim odtrDatabase As DataRow = pvteDatabase(szDatabase, szErrorMessage)
        If odtrDatabase Is Nothing Then Return False
        Dim szEnvelopeNo As String = pvteEnvelopeKey(szEnvelope)
        For Each odtr As DataRow In cServerData.Data.Tables("Envelopes").Rows
            If pvteSame(odtr("Database"), odtrDatabase("Code")) AndAlso pvteSame(odtr("Envelope"), szEnvelopeNo) Then
                odtrEnvelope = odtr
                Return True
            End If
        Next
        szErrorMessage = "Envelope '" & szEnvelopeNo & "' is not known."
        Return False
    End Function

    Private Shared Function pvteFindPallet(ByVal szDatabaseCode As String, ByVal szPallet As String) As DataRow
        For Each odtr As DataRow In cServerData.Data.Tables("Pallets").Rows
            If pvteSame(odtr("Database"), szDatabaseCode) AndAlso pvteSame(odtr("Pallet"), szPallet) Then Return odtr
        Next
        Return Nothing
    End Function

    ' The EnvelopePallets row of the pallet: on the given envelope, or on any ("").
    Private Shared Function pvteFindEnvelopePallet(ByVal szDatabaseCode As String, ByVal szEnvelopeNo As String, ByVal szPallet As String) As DataRow
        For Each odtr As DataRow In cServerData.Data.Tables("EnvelopePallets").Rows
            If odtr.RowState = DataRowState.Deleted Then Continue For
            If pvteSame(odtr("Database"), szDatabaseCode) AndAlso pvteSame(odtr("Pallet"), szPallet) AndAlso _
               (szEnvelopeNo.Length = 0 OrElse pvteSame(odtr("Envelope"), szEnvelopeNo)) Then Return odtr
        Next
        Return Nothing
    End Function

    Private Shared Function pvteIsAllocated(ByVal szDatabaseCode As String, ByVal szOrder As String, ByVal szPallet As String) As Boolean
        For Each odtr As DataRow In cServerData.Data.Tables("OrderPallets").Rows
            If pvteSame(odtr("Database"), szDatabaseCode) AndAlso pvteSame(odtr("DelReq"), szOrder) AndAlso pvteSame(odtr("Pallet"), szPallet) Then Return True
        Next
        Return False
    End Function

    ' How many of the pallets have the order line's pack type, size, class and brand.
    Private Shared Function pvteCountMatching(ByVal szDatabaseCode As String, ByVal colPallets As List(Of String), ByVal odtrLine As DataRow) As Integer
        Dim nCount As Integer = 0
        For Each szPallet As String In colPallets
            Dim odtrPallet As DataRow = pvteFindPallet(szDatabaseCode, szPallet)
            If odtrPallet IsNot Nothing AndAlso pvteSame(odtrPallet("PackType"), odtrLine("PackType")) AndAlso _
               pvteSame(odtrPallet("Size"), odtrLine("Size")) AndAlso pvteSame(odtrPallet("Class"), odtrLine("Class")) AndAlso _
               pvteSame(odtrPallet("Brand"), odtrLine("Brand")) Then nCount += 1
        Next
        Return nCount
    End Function

    ' Table "Pallets" of the envelope: pallet, row (room and row), level, position, packtype,
    ' validated, isnotok (not allocated to the envelope's order).
    Private Shared Function pvteEnvelopePallets(ByVal odtrEnvelope As DataRow) As DataTable
        Dim tbl As New DataTable("Pallets")
        For Each szColumn As String In New String() {"pallet", "row", "level", "position", "packtype"}
            tbl.Columns.Add(szColumn, GetType(String))
        Next
        tbl.Columns.Add("validated", GetType(Boolean))
        tbl.Columns.Add("isnotok", GetType(Boolean))

        Dim szDatabaseCode As String = CStr(odtrEnvelope("Database"))
        For Each odtr As DataRow In cServerData.Data.Tables("EnvelopePallets").Rows
            If odtr.RowState = DataRowState.Deleted Then Continue For
            If Not (pvteSame(odtr("Database"), szDatabaseCode) AndAlso pvteSame(odtr("Envelope"), odtrEnvelope("Envelope"))) Then Continue For
            Dim szPallet As String = CStr(odtr("Pallet"))
            Dim odtrPallet As DataRow = pvteFindPallet(szDatabaseCode, szPallet)
            tbl.Rows.Add(szPallet, pvteColumn(odtrPallet, "Room") & pvteColumn(odtrPallet, "Row"), pvteColumn(odtrPallet, "Level"), _
                pvteColumn(odtrPallet, "Position"), pvteColumn(odtrPallet, "PackType"), CBool(odtr("Validated")), _
                Not pvteIsAllocated(szDatabaseCode, CStr(odtrEnvelope("DelReq")), szPallet))
        Next
        Return tbl
    End Function

    ' Table "Errors", row 0: Question, QuestionNumber (0 = an error, no question).
    Private Shared Function pvteQuestion(ByVal szQuestion As String, ByVal nQuestionNumber As Integer) As DataSet
        Dim dst As New DataSet()
        Dim tbl As DataTable = dst.Tables.Add("Errors")
        tbl.Columns.Add("Question", GetType(String))
        tbl.Columns.Add("QuestionNumber", GetType(Integer))
        tbl.Rows.Add(szQuestion, nQuestionNumber)
        dst.AcceptChanges()
        Return dst
    End Function

    ' The line segments of one signature table as "x1 y1 x2 y2;...", "" when there are none.
    Private Shared Function pvteSignature(ByVal img As DataSet, ByVal szTable As String) As String
        If img Is Nothing OrElse Not img.Tables.Contains(szTable) Then Return ""
        Dim colLines As New List(Of String)
        For Each odtr As DataRow In img.Tables(szTable).Rows
            colLines.Add(pvteColumn(odtr, "StartX") & " " & pvteColumn(odtr, "StartY") & " " & pvteColumn(odtr, "EndX") & " " & pvteColumn(odtr, "EndY"))
        Next
        Return String.Join(";", colLines.ToArray())
    End Function

End Class

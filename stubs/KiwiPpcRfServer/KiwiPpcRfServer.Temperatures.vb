' Stands in for the real KiwiPpcRf server: the methods of the temperature jobs: Precool Temp
' (PrecoolTempRecord.vb: the precoolers, their start and finish samples), Temp. Recording
' (TempRecord.vb: a pallet's location and its temperature reading) and Temp Record
' (TemperatureRecording.vb: the temperature rooms and the room surveys sent).
' Data: KiwiPpcRfServerData.Temperatures.xml (PreCoolers, PrecoolSamples, TemperatureRooms,
' TemperatureReadings, TemperatureSurveys, TemperatureSurveyLines, PalletConditions) and the
' Pallets and Rows of the server's data.
Imports System.Collections.Generic
Imports System.Data
Imports System.Globalization
Imports System.Web.Services
Imports System.Web.Services.Protocols

Partial Public Class KiwiPpcRfServer

    ' DateTimeStarted of a precooler that has no start session.
    Private Const PRECOOLER_UNSTARTED As String = "2099-01-01 12:00:00"
    Private Const NO_SAMPLES As String = "No Temperature Samples have been entered for this PreCooler at this Date/Time."

    ' szData = "row,col,hei,iso,packtype,size,variety,holds,maturity,coolminutes": row = room and
    ' row code, col = position, hei = level; holds joined by ";". The pallet number may come
    ' without its leading zeros.
    <WebMethod(), System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf/GetPalletLocation", RequestNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", ResponseNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
    Public Function GetPalletLocation(ByVal szPallet As String, ByRef szData As String, ByVal szUser As String, ByVal szDatabase As String, ByRef szErrorMessage As String) As Boolean
        szData = ""
        szErrorMessage = ""
        SyncLock cServerData.SyncRoot
            Dim odtrPallet As DataRow = Nothing
            If Not pvteFindTemperaturePallet(szDatabase, szPallet, odtrPallet, szErrorMessage) Then Return False
            Dim odtrCondition As DataRow = pvteFindPalletCondition(CStr(odtrPallet("Database")), CStr(odtrPallet("Pallet")))
            szData = String.Join(",", New String() { _
                pvteValue(odtrPallet("Room")) & pvteValue(odtrPallet("Row")), pvteValue(odtrPallet("Position")), pvteValue(odtrPallet("Level")), _
                pvteValue(odtrPallet("PackIso")), pvteValue(odtrPallet("PackType")), pvteValue(odtrPallet("Size")), pvteValue(odtrPallet("Variety")), _
                If(odtrCondition Is Nothing, "", pvteValue(odtrCondition("Holds"))), _
                If(odtrCondition Is Nothing, "", pvteValue(odtrCondition("Maturity"))), _
                If(odtrCondition Is Nothing, "0", pvteValue(odtrCondition("CoolAreaMinutes")))})
        End SyncLock
        Return True
    End Function

    ' Keeps a pallet's temperature reading (-100 to 100) in TemperatureReadings. With
    ' bCheckLocation, a row/col/hei that differs from the pallet's place moves the pallet there
    ' (the row must be one of the database's rows). szVariety and szTemp go back as sent.
    <WebMethod(), System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf/SaveMelnoTiaTemperature", RequestNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", ResponseNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
    Public Function SaveMelnoTiaTemperature(ByVal szPallet As String, ByVal szRow As String, ByVal szCol As String, ByVal szHei As String, ByVal szISODate As String, ByVal szPackType As String, ByVal szSize As String, ByRef szVariety As String, ByVal szHolds As String, ByRef szTemp As String, ByVal szCoolAreaMinutes As String, ByVal szUser As String, ByVal szDatabase As String, ByVal szDevice As String, ByVal szMaturity As String, ByVal bCheckLocation As Boolean, ByRef szErrorMessage As String) As Boolean
        szVariety = pvteText(szVariety)
        szTemp = pvteText(szTemp)
        szErrorMessage = ""
        Dim decTemp As Decimal
        If Not Decimal.TryParse(szTemp, NumberStyles.Number, CultureInfo.InvariantCulture, decTemp) OrElse decTemp < -100 OrElse decTemp > 100 Then
            szErrorMessage = "Temperature '" & szTemp & "' is not between -100 and 100."
            Return False
        End If

        SyncLock cServerData.SyncRoot
            Dim odtrPallet As DataRow = Nothing
            If Not pvteFindTemperaturePallet(szDatabase, szPallet, odtrPallet, szErrorMessage) Then Return False
            If pvteFindUser(szUser) Is Nothing Then
                szErrorMessage = "User '" & pvteText(szUser) & "' is not known to the server."
                Return False
            End If
            If bCheckLocation AndAlso (pvteText(szRow) <> pvteValue(odtrPallet("Room")) & pvteValue(odtrPallet("Row")) OrElse _
                pvteText(szCol) <> pvteValue(odtrPallet("Position")) OrElse pvteText(szHei) <> pvteValue(odtrPallet("Level"))) Then
                Dim odtrRow As DataRow = Nothing
                For Each odtr As DataRow In cServerData.Data.Tables("Rows").Rows
                    If String.Equals(CStr(odtr("Database")), CStr(odtrPallet("Database")), StringComparison.OrdinalIgnoreCase) AndAlso _
                       String.Equals(CStr(odtr("Room")) & CStr(odtr("Row")), pvteText(szRow), StringComparison.OrdinalIgnoreCase) Then odtrRow = odtr
                Next
                If odtrRow Is Nothing Then
                    szErrorMessage = "Row '" & pvteText(szRow) & "' is not known."
                    Return False
                End If
                odtrPallet("Room") = odtrRow("Room")
                odtrPallet("Row") = odtrRow("Row")
                odtrPallet("Position") = pvteText(szCol)
                odtrPallet("Level") = pvteText(szHei)
            End If
            cServerData.Data.Tables("TemperatureReadings").Rows.Add(CStr(odtrPallet("Database")), CStr(odtrPallet("Pallet")), _
                pvteText(szRow), pvteText(szCol), pvteText(szHei), decTemp, pvteText(szISODate), pvteText(szPackType), pvteText(szSize), _
                szVariety, pvteText(szHolds), pvteText(szMaturity), pvteText(szCoolAreaMinutes), pvteText(szUser), pvteText(szDevice), _
                DateTime.SpecifyKind(DateTime.Now, DateTimeKind.Unspecified))
            cServerData.Save()
        End SyncLock
        Return True
    End Function

    ' One table "TemperatureRoom" (column 0 the room name) of the database's temperature rooms, or
    ' of the one room szCSRoom names.
    <WebMethod(), System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf/GetTemperatureRooms", RequestNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", ResponseNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
    Public Function GetTemperatureRooms(ByVal szCSRoom As String, ByRef dst As System.Data.DataSet, ByVal szDatabase As String, ByVal szUser As String, ByRef szErrorMessage As String) As Boolean
        Dim dstRooms As New DataSet("Rooms")
        Dim tbl As DataTable = dstRooms.Tables.Add("TemperatureRoom")
        tbl.Columns.Add("Room", GetType(String))
        dstRooms.AcceptChanges()
        dst = dstRooms
        szErrorMessage = ""

        SyncLock cServerData.SyncRoot
            Dim odtrDatabase As DataRow = pvteDatabase(szDatabase, szErrorMessage)
            If odtrDatabase Is Nothing Then Return False
            For Each odtr As DataRow In pvteDatabaseRows(odtrDatabase, "TemperatureRooms")
                If pvteText(szCSRoom).Length = 0 OrElse String.Equals(CStr(odtr("Room")), pvteText(szCSRoom), StringComparison.OrdinalIgnoreCase) Then
                    tbl.Rows.Add(CStr(odtr("Room")))
                End If
            Next
        End SyncLock

        dstRooms.AcceptChanges()
        Return True
    End Function

    ' szTempData = "room,dd/MM/yyyy hh:mm:ss tt,user,comment||air,air,...||pallet,ext,int,row,col,hei,
    ' dd/MM/yyyy hh:mm:ss tt|..." (air " " when none): one room survey, kept in TemperatureSurveys
    ' and its pallets in TemperatureSurveyLines. The room must be a temperature room of the
    ' database and every temperature a number. szTempData goes back as sent.
    <WebMethod(), System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf/SendTemperatureDataToKiwi", RequestNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", ResponseNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
    Public Function SendTemperatureDataToKiwi(ByRef szTempData As String, ByVal szDatabase As String, ByVal szUser As String, ByRef szErrorMessage As String) As Boolean
        szTempData = If(szTempData, "")
        szErrorMessage = ""
        Dim szParts() As String = szTempData.Split(New String() {"||"}, StringSplitOptions.None)
        If szParts.Length <> 3 Then
            szErrorMessage = "Temperature data must have a header, air temperatures and pallets."
            Return False
        End If
        Dim szHeader() As String = szParts(0).Split(New Char() {","c}, 4)
        Dim datSurveyed As Date
        If szHeader.Length < 3 OrElse Not pvteParseTemperatureTime(szHeader(1), datSurveyed) Then
            szErrorMessage = "Temperature header '" & szParts(0) & "' is not room,date,user,comment."
            Return False
        End If
        Dim colAir As New List(Of String)
        For Each szAir As String In szParts(1).Split(","c)
            If szAir.Trim().Length = 0 Then Continue For
            If Not pvteIsNumber(szAir) Then
                szErrorMessage = "Air temperature '" & szAir & "' is not a number."
                Return False
            End If
            colAir.Add(szAir.Trim())
        Next

        SyncLock cServerData.SyncRoot
            Dim odtrDatabase As DataRow = pvteDatabase(szDatabase, szErrorMessage)
            If odtrDatabase Is Nothing Then Return False
            Dim szCode As String = CStr(odtrDatabase("Code"))
            Dim szRoom As String = szHeader(0).Trim()
            Dim bKnown As Boolean = False
            For Each odtr As DataRow In cServerData.Data.Tables("TemperatureRooms").Rows
                If String.Equals(CStr(odtr("Database")), szCode, StringComparison.OrdinalIgnoreCase) AndAlso CStr(odtr("Room")) = szRoom Then bKnown = True
            Next
            If Not bKnown Then
                szErrorMessage = "Room '" & szRoom & "' is not a temperature room."
                Return False
            End If

            Dim tblLines As DataTable = cServerData.Data.Tables("TemperatureSurveyLines")
            Dim colLines As New List(Of Object())
            For Each szLine As String In szParts(2).Split("|"c)
                If szLine.Trim().Length = 0 Then Continue For
                Dim szFields() As String = szLine.Split(","c)
                Dim datRecorded As Date
                If szFields.Length <> 7 OrElse Not pvteIsNumber(szFields(1)) OrElse _
                   (szFields(2).Trim().Length > 0 AndAlso Not pvteIsNumber(szFields(2))) OrElse Not pvteParseTemperatureTime(szFields(6), datRecorded) Then
                    szErrorMessage = "Pallet line '" & szLine & "' is not pallet,external,internal,row,col,hei,date."
                    Return False
                End If
                colLines.Add(New Object() {szCode, szRoom, datSurveyed, szFields(0).Trim(), szFields(1).Trim(), szFields(2).Trim(), _
                    szFields(3).Trim(), szFields(4).Trim(), szFields(5).Trim(), datRecorded})
            Next

            cServerData.Data.Tables("TemperatureSurveys").Rows.Add(szCode, szRoom, datSurveyed, szHeader(2).Trim(), _
                If(szHeader.Length > 3, szHeader(3), ""), String.Join(",", colAir.ToArray()), pvteText(szUser), _
                DateTime.SpecifyKind(DateTime.Now, DateTimeKind.Unspecified))
            For Each objLine As Object() In colLines
                tblLines.Rows.Add(objLine)
            Next
            cServerData.Save()
        End SyncLock
        Return True
    End Function

    ' Table "PreCoolers": Name, ExpectedQuantity, UserName, DateTimeStarted (text; PRECOOLER_UNSTARTED
    ' when not started), PalletCount (samples of the current session), PressureReading.
    <WebMethod(), System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf/GetRFIDPreCoolers", RequestNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", ResponseNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
    Public Function GetRFIDPreCoolers(ByRef dst As System.Data.DataSet, ByRef szErrorMessage As String) As Boolean
        Dim dstPreCoolers As New DataSet("Data")
        Dim tbl As DataTable = dstPreCoolers.Tables.Add("PreCoolers")
        tbl.Columns.Add("Name", GetType(String))
        tbl.Columns.Add("ExpectedQuantity", GetType(Integer))
        tbl.Columns.Add("UserName", GetType(String))
        tbl.Columns.Add("DateTimeStarted", GetType(String))
        tbl.Columns.Add("PalletCount", GetType(Integer))
        tbl.Columns.Add("PressureReading", GetType(Decimal))
        szErrorMessage = ""

        SyncLock cServerData.SyncRoot
            For Each odtr As DataRow In cServerData.Data.Tables("PreCoolers").Rows
                tbl.Rows.Add(CStr(odtr("Name")), CInt(odtr("ExpectedQuantity")), pvteValue(odtr("UserName")), CStr(odtr("DateTimeStarted")), _
                    pvteSessionSamples(CStr(odtr("Name")), CStr(odtr("DateTimeStarted"))).Count, CDec(odtr("PressureReading")))
            Next
        End SyncLock

        dstPreCoolers.AcceptChanges()
        dst = dstPreCoolers
        Return True
    End Function

    ' Starts (or, with PRECOOLER_UNSTARTED, ends) a precooler's session: ExpectedQuantity, UserName,
    ' DateTimeStarted (szDateTime as sent) and PressureReading. A start needs an unstarted
    ' precooler and an expected quantity above 0.
    <WebMethod(), System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf/UpdateRFIDPrecooler", RequestNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", ResponseNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
    Public Function UpdateRFIDPrecooler(ByVal szPrecooler As String, ByRef nExpectedQuantity As Integer, ByVal szUser As String, ByVal dDateTime As Date, ByVal szDateTime As String, ByVal szPressureReading As Decimal, ByRef szErrorMessage As String) As Boolean
        szErrorMessage = ""
        SyncLock cServerData.SyncRoot
            Dim odtrPreCooler As DataRow = pvteFindPreCooler(szPrecooler, szErrorMessage)
            If odtrPreCooler Is Nothing Then Return False
            Dim szStarted As String = pvteText(szDateTime)
            If szStarted <> PRECOOLER_UNSTARTED Then
                Dim datStarted As Date
                If Not Date.TryParseExact(szStarted, "yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture, DateTimeStyles.None, datStarted) Then
                    szErrorMessage = "Start time '" & szStarted & "' is not yyyy-MM-dd HH:mm:ss."
                    Return False
                End If
                If CStr(odtrPreCooler("DateTimeStarted")) <> PRECOOLER_UNSTARTED Then
                    szErrorMessage = "PreCooler " & CStr(odtrPreCooler("Name")) & " was already started on " & CStr(odtrPreCooler("DateTimeStarted")) & "."
                    Return False
                End If
                If nExpectedQuantity <= 0 Then
                    szErrorMessage = "The Expected Quantity must be more than 0."
                    Return False
                End If
            End If
            odtrPreCooler("ExpectedQuantity") = nExpectedQuantity
            odtrPreCooler("UserName") = pvteText(szUser)
            odtrPreCooler("DateTimeStarted") = szStarted
            odtrPreCooler("PressureReading") = szPressureReading
            cServerData.Save()
        End SyncLock
        Return True
    End Function

    ' Table "FinishPallets" (all text: PreCoolTemperatureID, Pallet, StartTemperature,
    ' FinishTemperatureOuter, FinishTemperatureInner, Position, PressureReading; the finish
    ' temperatures "" until entered) of the session szDateTime of the precooler, and an empty
    ' "StartPallets". No samples: False with NO_SAMPLES.
    <WebMethod(), System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf/GetPalletsForStartedPreCooler", RequestNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", ResponseNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
    Public Function GetPalletsForStartedPreCooler(ByRef dst As System.Data.DataSet, ByVal szPreCooler As String, ByVal szDateTime As String, ByRef szErrorMessage As String) As Boolean
        Dim dstPallets As DataSet = pvtePrecoolPalletTables()
        Dim tbl As DataTable = dstPallets.Tables("FinishPallets")
        dst = dstPallets
        szErrorMessage = ""

        SyncLock cServerData.SyncRoot
            If pvteFindPreCooler(szPreCooler, szErrorMessage) Is Nothing Then Return False
            For Each odtr As DataRow In pvteSessionSamples(pvteText(szPreCooler), pvteText(szDateTime))
                tbl.Rows.Add(CInt(odtr("ID")).ToString(), CStr(odtr("Pallet")), pvteValue(odtr("StartTemperature")), _
                    pvteValue(odtr("FinishTemperatureOuter")), pvteValue(odtr("FinishTemperatureInner")), pvteValue(odtr("Position")), _
                    CDec(odtr("PressureReading")).ToString(CultureInfo.InvariantCulture))
            Next
        End SyncLock

        dstPallets.AcceptChanges()
        If tbl.Rows.Count = 0 Then
            szErrorMessage = NO_SAMPLES
            Return False
        End If
        Return True
    End Function

    ' Keeps one start sample per row of "StartPallets" (a new ID each; finish temperatures ""),
    ' for a started precooler whose session is the rows' SampleStartDateTime; a pallet already
    ' sampled in the session is replaced. Every start temperature must be a number.
    <WebMethod(), System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf/SaveRFIDTemperatureSamples", RequestNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", ResponseNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
    Public Function SaveRFIDTemperatureSamples(ByRef dst As System.Data.DataSet, ByVal szUsername As String, ByVal szDatabase As String, ByRef szErrorMessage As String) As Boolean
        szErrorMessage = ""
        If dst Is Nothing OrElse Not dst.Tables.Contains("StartPallets") OrElse dst.Tables("StartPallets").Rows.Count = 0 Then
            szErrorMessage = "There are no Start Samples to save."
            Return False
        End If

        SyncLock cServerData.SyncRoot
            If pvteDatabase(szDatabase, szErrorMessage) Is Nothing Then Return False
            For Each odtr As DataRow In dst.Tables("StartPallets").Rows
                Dim odtrPreCooler As DataRow = pvteFindPreCooler(pvteValue(odtr("PreCooler")), szErrorMessage)
                If odtrPreCooler Is Nothing Then Return False
                If CStr(odtrPreCooler("DateTimeStarted")) <> pvteValue(odtr("SampleStartDateTime")) Then
                    szErrorMessage = "PreCooler " & CStr(odtrPreCooler("Name")) & " was not started at " & pvteValue(odtr("SampleStartDateTime")) & "."
                    Return False
                End If
                If Not pvteIsNumber(pvteValue(odtr("StartTemperature"))) OrElse pvteValue(odtr("StartTemperature")) = "-1" Then
                    szErrorMessage = "Pallet " & pvteValue(odtr("Pallet")) & " has no Start Temperature."
                    Return False
                End If
            Next

            Dim tblSamples As DataTable = cServerData.Data.Tables("PrecoolSamples")
            For Each odtr As DataRow In dst.Tables("StartPallets").Rows
                For Each odtrOld As DataRow In pvteSessionSamples(pvteValue(odtr("PreCooler")), pvteValue(odtr("SampleStartDateTime")))
                    If CStr(odtrOld("Pallet")) = pvteValue(odtr("Pallet")) Then tblSamples.Rows.Remove(odtrOld)
                Next
                Dim nID As Integer = 1
                For Each odtrSample As DataRow In tblSamples.Rows
                    nID = Math.Max(nID, CInt(odtrSample("ID")) + 1)
                Next
                tblSamples.Rows.Add(nID, pvteValue(odtr("PreCooler")), pvteValue(odtr("SampleStartDateTime")), pvteValue(odtr("Pallet")), _
                    pvteValue(odtr("Row")), pvteValue(odtr("Col")), pvteValue(odtr("Hei")), pvteValue(odtr("IsoDate")), pvteValue(odtr("PackType")), _
                    pvteValue(odtr("Size")), pvteValue(odtr("Variety")), pvteValue(odtr("Maturity")), pvteValue(odtr("Holds")), pvteText(szUsername), _
                    pvteValue(odtr("Device")), pvteText(szDatabase), pvteValue(odtr("StartTemperature")), "", "", pvteValue(odtr("Position")), _
                    PRECOOLER_UNSTARTED, CDec(0))
            Next
            cServerData.Save()
        End SyncLock

        dst.AcceptChanges()
        Return True
    End Function

    ' Writes the finish temperatures (outer a number; inner a number or ""), the pressure and the
    ' finish time dDateTime of each row of "FinishPallets" into its sample (by PreCoolTemperatureID).
    <WebMethod(), System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf/UpdateRFIDStartTemperatures", RequestNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", ResponseNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
    Public Function UpdateRFIDStartTemperatures(ByRef dst As System.Data.DataSet, ByVal dDateTime As Date, ByRef szErrorMessage As String) As Boolean
        szErrorMessage = ""
        If dst Is Nothing OrElse Not dst.Tables.Contains("FinishPallets") OrElse dst.Tables("FinishPallets").Rows.Count = 0 Then
            szErrorMessage = "There are no Finish Samples to save."
            Return False
        End If
        Dim datFinished As Date = dDateTime
        If datFinished.Kind <> DateTimeKind.Unspecified Then datFinished = DateTime.SpecifyKind(datFinished.ToLocalTime(), DateTimeKind.Unspecified)

        SyncLock cServerData.SyncRoot
            Dim colUpdates As New List(Of KeyValuePair(Of DataRow, DataRow))
            For Each odtr As DataRow In dst.Tables("FinishPallets").Rows
                Dim odtrSample As DataRow = Nothing
                For Each odtrFind As DataRow In cServerData.Data.Tables("PrecoolSamples").Rows
                    If CInt(odtrFind("ID")).ToString() = pvteValue(odtr("PreCoolTemperatureID")) Then odtrSample = odtrFind
                Next
                If odtrSample Is Nothing Then
                    szErrorMessage = "Temperature sample " & pvteValue(odtr("PreCoolTemperatureID")) & " not found."
                    Return False
                End If
                Dim szInner As String = pvteValue(odtr("FinishTemperatureInner"))
                If Not pvteIsNumber(pvteValue(odtr("FinishTemperatureOuter"))) OrElse (szInner.Length > 0 AndAlso Not pvteIsNumber(szInner)) OrElse _
                   Not pvteIsNumber(pvteValue(odtr("PressureReading"))) Then
                    szErrorMessage = "Pallet " & pvteValue(odtr("Pallet")) & " has no valid Finish Temperature or Pressure Reading."
                    Return False
                End If
                colUpdates.Add(New KeyValuePair(Of DataRow, DataRow)(odtrSample, odtr))
            Next
            For Each objUpdate As KeyValuePair(Of DataRow, DataRow) In colUpdates
                objUpdate.Key("FinishTemperatureOuter") = pvteValue(objUpdate.Value("FinishTemperatureOuter"))
                objUpdate.Key("FinishTemperatureInner") = pvteValue(objUpdate.Value("FinishTemperatureInner"))
                objUpdate.Key("PressureReading") = Decimal.Parse(pvteValue(objUpdate.Value("PressureReading")), NumberStyles.Number, CultureInfo.InvariantCulture)
                objUpdate.Key("SampleFinishDateTime") = datFinished.ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture)
            Next
            cServerData.Save()
        End SyncLock

        dst.AcceptChanges()
        Return True
    End Function

    ' Deletes the samples of the precooler's current session and sets it back to unstarted.
    <WebMethod(), System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf/ResetPreCooler", RequestNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", ResponseNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
    Public Function ResetPreCooler(ByVal szRoom As String, ByRef szErrorMessage As String) As Boolean
        szErrorMessage = ""
        SyncLock cServerData.SyncRoot
            Dim odtrPreCooler As DataRow = pvteFindPreCooler(szRoom, szErrorMessage)
            If odtrPreCooler Is Nothing Then Return False
            For Each odtr As DataRow In pvteSessionSamples(CStr(odtrPreCooler("Name")), CStr(odtrPreCooler("DateTimeStarted")))
                cServerData.Data.Tables("PrecoolSamples").Rows.Remove(odtr)
            Next
            odtrPreCooler("ExpectedQuantity") = 0
            odtrPreCooler("UserName") = ""
            odtrPreCooler("DateTimeStarted") = PRECOOLER_UNSTARTED
            odtrPreCooler("PressureReading") = 0D
            cServerData.Save()
        End SyncLock
        Return True
    End Function

    ' --- helpers of the temperature methods (call them inside SyncLock cServerData.SyncRoot) ---

    ' The Pallets row of a pallet number (leading zeros may be missing) in the database.
    Private Shared Function pvteFindTemperaturePallet(ByVal szDatabase As String, ByVal szPallet As String, ByRef odtrPallet As DataRow, ByRef szErrorMessage As String) As Boolean
        Dim odtrDatabase As DataRow = pvteDatabase(szDatabase, szErrorMessage)
        If odtrDatabase Is Nothing Then Return False
        Dim szKey As String = pvteText(szPallet)
        If szKey.Length < 8 AndAlso szKey.Length > 0 AndAlso szKey.All(AddressOf Char.IsDigit) Then szKey = szKey.PadLeft(8, "0"c)
        For Each odtr As DataRow In pvteDatabaseRows(odtrDatabase, "Pallets")
            If CStr(odtr("Pallet")) = szKey Then
                odtrPallet = odtr
                Return True
            End If
        Next
        szErrorMessage = "Pallet " & pvteText(szPallet) & " not found."
        Return False
    End Function

    Private Shared Function pvteFindPalletCondition(ByVal szDatabase As String, ByVal szPallet As String) As DataRow
        For Each odtr As DataRow In cServerData.Data.Tables("PalletConditions").Rows
            If CStr(odtr("Database")) = szDatabase AndAlso CStr(odtr("Pallet")) = szPallet Then Return odtr
        Next
        Return Nothing
    End Function

    Private Shared Function pvteFindPreCooler(ByVal szName As String, ByRef szErrorMessage As String) As DataRow
        For Each odtr As DataRow In cServerData.Data.Tables("PreCoolers").Rows
            If String.Equals(CStr(odtr("Name")), pvteText(szName), StringComparison.OrdinalIgnoreCase) Then Return odtr
        Next
        szErrorMessage = "PreCooler '" & pvteText(szName) & "' is not known."
        Return Nothing
    End Function

    ' The samples of a precooler's session (its DateTimeStarted); none for an unstarted one.
    Private Shared Function pvteSessionSamples(ByVal szPreCooler As String, ByVal szSession As String) As List(Of DataRow)
        Dim colSamples As New List(Of DataRow)
        If szSession = PRECOOLER_UNSTARTED Then Return colSamples
        For Each odtr As DataRow In cServerData.Data.Tables("PrecoolSamples").Rows
            If String.Equals(CStr(odtr("PreCooler")), szPreCooler, StringComparison.OrdinalIgnoreCase) AndAlso CStr(odtr("Session")) = szSession Then colSamples.Add(odtr)
        Next
        Return colSamples
    End Function

    ' The empty StartPallets and FinishPallets tables of the precooler exchanges (all text).
    Private Shared Function pvtePrecoolPalletTables() As DataSet
        Dim dst As New DataSet("Data")
        Dim tblStart As DataTable = dst.Tables.Add("StartPallets")
        For Each szColumn As String In New String() {"PreCooler", "Pallet", "Row", "Col", "Hei", "IsoDate", "PackType", "Size", "Variety", "Maturity", _
            "Holds", "UserName", "Device", "StartTemperature", "FinishTemperatureOuter", "FinishTemperatureInner", "SampleStartDateTime", _
            "SampleFinishDateTime", "Position"}
            tblStart.Columns.Add(szColumn, GetType(String))
        Next
        Dim tblFinish As DataTable = dst.Tables.Add("FinishPallets")
        For Each szColumn As String In New String() {"PreCoolTemperatureID", "Pallet", "StartTemperature", "FinishTemperatureOuter", _
            "FinishTemperatureInner", "Position", "PressureReading"}
            tblFinish.Columns.Add(szColumn, GetType(String))
        Next
        dst.AcceptChanges()
        Return dst
    End Function

    Private Shared Function pvteValue(ByVal objValue As Object) As String
        If objValue Is Nothing OrElse IsDBNull(objValue) Then Return ""
        Return Convert.ToString(objValue, CultureInfo.InvariantCulture).Trim()
    End Function

    Private Shared Function pvteIsNumber(ByVal szValue As String) As Boolean
        Dim dec As Decimal
        Return Decimal.TryParse(pvteText(szValue), NumberStyles.Number, CultureInfo.InvariantCulture, dec)
    End Function

    ' The program's "dd/MM/yyyy hh:mm:ss tt" times.
    Private Shared Function pvteParseTemperatureTime(ByVal szValue As String, ByRef datValue As Date) As Boolean
        Return Date.TryParseExact(pvteText(szValue), "dd/MM/yyyy hh:mm:ss tt", CultureInfo.InvariantCulture, DateTimeStyles.None, datValue)
    End Function

End Class

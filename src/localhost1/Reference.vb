' SOAP client proxy for the pallet server. Each operation has a blocking method that packs its
' arguments, ByRef ones included, into an object array in signature order and passes it to Invoke.
' The results array holds the Boolean return at index 0, then the ByRef values in declared order.
' Each Begin/End pair splits the same exchange: Begin sends through BeginInvoke, and End must get
' that call's IAsyncResult to unpack the results the same way. The enums and classes mirror server
' types in the same XML namespace.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Data
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace localhost1
    
    Partial Public Class KiwiPpcRf
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' The action URI and both namespaces must match the server's binding. Bare style puts each
        ''' parameter directly in the SOAP body with no wrapper element named after the method, so
        ''' parameter names and order are the wire contract.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf/GetLastTenTransactions", RequestNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", ResponseNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Bare)>  _
        Public Function GetLastTenTransactions(ByVal szUser As String, ByVal szDatabase As String, ByVal szPalletNumber As String, ByRef dat As System.Data.DataSet, ByRef szErrorMessage As String) As Boolean
            ' Invoke finds this method's serialization mapping by the name string and assigns
            ' array entries to parameters by position. dat and szErrorMessage are sent in the
            ' request and also come back, at results(1) and results(2).
            Dim results() As Object = Me.Invoke("GetLastTenTransactions", New Object() {szUser, szDatabase, szPalletNumber, dat, szErrorMessage})
            ' CType of Nothing gives Nothing, so a response without a data set leaves dat as
            ' Nothing rather than an empty DataSet.
            dat = CType(results(1),System.Data.DataSet)
            szErrorMessage = CType(results(2),String)
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' dat and szErrorMessage are ByVal here because outputs only arrive through
        ''' EndGetLastTenTransactions. callback runs when the call completes, and asyncState is
        ''' handed back on the IAsyncResult.
        ''' </summary>
        Public Function BeginGetLastTenTransactions(ByVal szUser As String, ByVal szDatabase As String, ByVal szPalletNumber As String, ByVal dat As System.Data.DataSet, ByVal szErrorMessage As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("GetLastTenTransactions", New Object() {szUser, szDatabase, szPalletNumber, dat, szErrorMessage}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' EndInvoke waits for the response if it has not yet arrived and rethrows any fault or
        ''' transport error. Passing an IAsyncResult from a different Begin call mismatches the
        ''' result layout.
        ''' </summary>
        Public Function EndGetLastTenTransactions(ByVal asyncResult As System.IAsyncResult, ByRef dat As System.Data.DataSet, ByRef szErrorMessage As String) As Boolean
            Dim results() As Object = Me.EndInvoke(asyncResult)
            dat = CType(results(1),System.Data.DataSet)
            szErrorMessage = CType(results(2),String)
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' eKPIType is serialized by member name, so the MelnoTiaKPI names must match the server's.
        ''' The dates and filters are sent as raw strings, and nothing here checks their format.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf/GetMelnoTiaKPI", RequestNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", ResponseNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Bare)>  _
        Public Function GetMelnoTiaKPI(ByVal eKPIType As MelnoTiaKPI, ByVal szStartDate As String, ByVal szEndDate As String, ByVal szFilters As String, ByRef szReturn As String, ByRef szErrorMessage As String) As Boolean
            ' results(1) is szReturn and results(2) is szErrorMessage, following their declared
            ' order.
            Dim results() As Object = Me.Invoke("GetMelnoTiaKPI", New Object() {eKPIType, szStartDate, szEndDate, szFilters, szReturn, szErrorMessage})
            szReturn = CType(results(1),String)
            szErrorMessage = CType(results(2),String)
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Same request as GetMelnoTiaKPI, but szReturn and szErrorMessage only travel outward.
        ''' Their values come back through EndGetMelnoTiaKPI.
        ''' </summary>
        Public Function BeginGetMelnoTiaKPI(ByVal eKPIType As MelnoTiaKPI, ByVal szStartDate As String, ByVal szEndDate As String, ByVal szFilters As String, ByVal szReturn As String, ByVal szErrorMessage As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("GetMelnoTiaKPI", New Object() {eKPIType, szStartDate, szEndDate, szFilters, szReturn, szErrorMessage}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Unpacks in the same order as GetMelnoTiaKPI, with index 0 as the success flag.
        ''' </summary>
        Public Function EndGetMelnoTiaKPI(ByVal asyncResult As System.IAsyncResult, ByRef szReturn As String, ByRef szErrorMessage As String) As Boolean
            Dim results() As Object = Me.EndInvoke(asyncResult)
            szReturn = CType(results(1),String)
            szErrorMessage = CType(results(2),String)
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Sends fourteen values describing a tag read and its position. szErrorMessage is the only
        ''' ByRef parameter, so the results array has just two entries.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf/ProcessRFIDPallet", RequestNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", ResponseNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Bare)>  _
        Public Function ProcessRFIDPallet(ByVal szIPAddress As String, ByVal szRoom As String, ByVal szRow As String, ByVal szColumn As String, ByVal nLevel As Integer, ByVal szTagData As String, ByVal nQ As Integer, ByVal nQ1 As Integer, ByVal dX As Double, ByVal dY As Double, ByVal nHeading As Integer, ByVal szEventType As String, ByVal datDateTimeRecieved As Date, ByVal nSybaseProcessingError As Integer, ByRef szErrorMessage As String) As Boolean
            ' The array must list every parameter, including szErrorMessage, in exactly the
            ' signature's order. Reordering the parameters without updating this array sends
            ' values under the wrong elements.
            Dim results() As Object = Me.Invoke("ProcessRFIDPallet", New Object() {szIPAddress, szRoom, szRow, szColumn, nLevel, szTagData, nQ, nQ1, dX, dY, nHeading, szEventType, datDateTimeRecieved, nSybaseProcessingError, szErrorMessage})
            szErrorMessage = CType(results(1),String)
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' The argument array is identical to ProcessRFIDPallet's. Only the error text comes back,
        ''' through EndProcessRFIDPallet.
        ''' </summary>
        Public Function BeginProcessRFIDPallet(ByVal szIPAddress As String, ByVal szRoom As String, ByVal szRow As String, ByVal szColumn As String, ByVal nLevel As Integer, ByVal szTagData As String, ByVal nQ As Integer, ByVal nQ1 As Integer, ByVal dX As Double, ByVal dY As Double, ByVal nHeading As Integer, ByVal szEventType As String, ByVal datDateTimeRecieved As Date, ByVal nSybaseProcessingError As Integer, ByVal szErrorMessage As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("ProcessRFIDPallet", New Object() {szIPAddress, szRoom, szRow, szColumn, nLevel, szTagData, nQ, nQ1, dX, dY, nHeading, szEventType, datDateTimeRecieved, nSybaseProcessingError, szErrorMessage}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' results(1) is the error text and results(0) is the success flag.
        ''' </summary>
        Public Function EndProcessRFIDPallet(ByVal asyncResult As System.IAsyncResult, ByRef szErrorMessage As String) As Boolean
            Dim results() As Object = Me.EndInvoke(asyncResult)
            szErrorMessage = CType(results(1),String)
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Extends ProcessRFIDPallet with dst, bReturnPalletList and szUsername. The two ByRef
        ''' parameters sit in the middle of the list, and their positions set the result layout.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf/ProcessRFIDPalletNew", RequestNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", ResponseNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Bare)>  _
        Public Function ProcessRFIDPalletNew(ByVal szIPAddress As String, ByVal szRoom As String, ByVal szRow As String, ByVal szColumn As String, ByVal nLevel As Integer, ByVal szTagData As String, ByVal nQ As Integer, ByVal nQ1 As Integer, ByVal dX As Double, ByVal dY As Double, ByVal nHeading As Integer, ByVal szEventType As String, ByVal datDateTimeRecieved As Date, ByVal nSybaseProcessingError As Integer, ByRef szErrorMessage As String, ByRef dst As System.Data.DataSet, ByVal bReturnPalletList As Boolean, ByVal szUsername As String) As Boolean
            ' szErrorMessage is declared before dst, so the error text comes back at results(1)
            ' and the data set at results(2). This is the reverse of GetLastTenTransactions, where
            ' the data set is at index 1.
            Dim results() As Object = Me.Invoke("ProcessRFIDPalletNew", New Object() {szIPAddress, szRoom, szRow, szColumn, nLevel, szTagData, nQ, nQ1, dX, dY, nHeading, szEventType, datDateTimeRecieved, nSybaseProcessingError, szErrorMessage, dst, bReturnPalletList, szUsername})
            szErrorMessage = CType(results(1),String)
            ' dst is replaced by whatever the server returns. The object passed in is only sent,
            ' never filled in place.
            dst = CType(results(2),System.Data.DataSet)
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' dst is sent as a request value. The data set the server returns is obtained only from
        ''' EndProcessRFIDPalletNew.
        ''' </summary>
        Public Function BeginProcessRFIDPalletNew(ByVal szIPAddress As String, ByVal szRoom As String, ByVal szRow As String, ByVal szColumn As String, ByVal nLevel As Integer, ByVal szTagData As String, ByVal nQ As Integer, ByVal nQ1 As Integer, ByVal dX As Double, ByVal dY As Double, ByVal nHeading As Integer, ByVal szEventType As String, ByVal datDateTimeRecieved As Date, ByVal nSybaseProcessingError As Integer, ByVal szErrorMessage As String, ByVal dst As System.Data.DataSet, ByVal bReturnPalletList As Boolean, ByVal szUsername As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("ProcessRFIDPalletNew", New Object() {szIPAddress, szRoom, szRow, szColumn, nLevel, szTagData, nQ, nQ1, dX, dY, nHeading, szEventType, datDateTimeRecieved, nSybaseProcessingError, szErrorMessage, dst, bReturnPalletList, szUsername}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Parameter order mirrors the blocking method: error text first, then the data set.
        ''' </summary>
        Public Function EndProcessRFIDPalletNew(ByVal asyncResult As System.IAsyncResult, ByRef szErrorMessage As String, ByRef dst As System.Data.DataSet) As Boolean
            Dim results() As Object = Me.EndInvoke(asyncResult)
            szErrorMessage = CType(results(1),String)
            dst = CType(results(2),System.Data.DataSet)
            Return CType(results(0),Boolean)
        End Function
    End Class
    
    ''' <summary>
    ''' XmlSerializer writes enum members by name, not number. Renaming a member breaks the exchange
    ''' even when its position stays the same.
    ''' </summary>
    <System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf")>  _
    Public Enum eReceiptType
        
        eReceiptIn
        
        eReceiptOut
    End Enum
    
    ''' <summary>
    ''' The member names are the values on the wire, so they must keep the server's exact spelling.
    ''' </summary>
    <System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf")>  _
    Public Enum eFileType
        
        eBinReciept
        
        eLocation
        
        ePelraLin
    End Enum
    
    ''' <summary>
    ''' These names must match the server's enumeration. ePelraLin here is a separate value from the
    ''' same-named members of the other enums.
    ''' </summary>
    <System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf")>  _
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
    
    <System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf")>  _
    Public Enum MelnoTiaKPI
        
        TotalRecordedMovements
        
        MovementsForDriver
        
        PalletsPacked
        
        PalletsLoaded
        
        UnknownLocations
        
        ManualLocationsExcludingTopBottomFix
        
        PickUpFixes
        
        PalletsInSamePreciseLocation
        
        UnknownDrivers
        
        NumberOfRetriesInExceptionHandler
        
        PalletsInWarmLocation
    End Enum
    
    ''' <summary>
    ''' Its ePelraLin is distinct from the same-named members of eFileType and eSite.
    ''' </summary>
    <System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf")>  _
    Public Enum eTransferRefPalletAction
        
        eAddPallet
        
        eRemovePallet
        
        ePelraLin
    End Enum
    
    ''' <summary>
    ''' Serialized as the literal member names HH and HF.
    ''' </summary>
    <System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf")>  _
    Public Enum InternalHoldType
        
        HH
        
        HF
    End Enum
    
    ''' <summary>
    ''' Code inside localhost1 that names TimeZone resolves to this memberless class rather than
    ''' System.TimeZone, despite Imports System.
    ''' </summary>
    <System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf")>  _
    Public MustInherit Class TimeZone
    End Class
    
End Namespace

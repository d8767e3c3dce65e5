' Client-side proxy methods for a SOAP web service that cover logon and logout, user messages,
' client lookup, version and connection checks, pallet repacks, site lists and temperature rooms.
' Most operations appear three times: a blocking call through Invoke, a Begin method that starts
' the same request through BeginInvoke, and an End method that collects that request's reply
' through EndInvoke. Each method packs its arguments into an Object array in signature order. The
' reply comes back as an array in which slot 0 holds the operation's return value and the later
' slots hold the ByRef outputs in signature order. A Begin call must be finished by the End method
' of the same operation, so that its reply array is read with the matching layout, and Option
' Strict Off lets CType convert these untyped slots at run time.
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
        ''' Collects the reply of an ApplyInternalHold request started through BeginInvoke, and
        ''' EndInvoke waits if that reply has not arrived yet. The reply holds the Boolean result in
        ''' slot 0 and the error text in slot 1, so szErrorMessage is filled before the result is
        ''' returned.
        ''' </summary>
        Public Function EndApplyInternalHold(ByVal asyncResult As System.IAsyncResult, ByRef szErrorMessage As String) As Boolean
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' CType of a Nothing slot gives Nothing for a String and False for a Boolean, so an
            ' absent value never raises an error here.
            szErrorMessage = CType(results(1),String)
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' The first argument is the SOAPAction value, and the two namespaces must match what the
        ''' service publishes. With Wrapped style the arguments become child elements of one element
        ''' named after the operation, and Literal use serializes them by plain schema rules rather
        ''' than by SOAP encoding.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf/GetClient", RequestNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", ResponseNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function GetClient(ByVal szUser As String, ByVal szDatabase As String, ByVal szClient As String, ByRef bIsClient As Boolean, ByRef szErrorMessage As String) As Boolean
            ' bIsClient and szErrorMessage are ByRef, so their current values go out in the
            ' request too. If Invoke throws on a SOAP fault or a transport error, the assignments
            ' below never run and both keep the caller's values.
            Dim results() As Object = Me.Invoke("GetClient", New Object() {szUser, szDatabase, szClient, bIsClient, szErrorMessage})
            ' Reply layout: results(0) is the Boolean result, results(1) is bIsClient and
            ' results(2) is szErrorMessage. The ByVal inputs szUser, szDatabase and szClient have
            ' no reply slots.
            bIsClient = CType(results(1),Boolean)
            szErrorMessage = CType(results(2),String)
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Starts GetClient without waiting. bIsClient and szErrorMessage are ByVal here because
        ''' their reply values come back only through EndGetClient. The returned IAsyncResult, the
        ''' same one the callback receives, is what must be handed to EndGetClient.
        ''' </summary>
        Public Function BeginGetClient(ByVal szUser As String, ByVal szDatabase As String, ByVal szClient As String, ByVal bIsClient As Boolean, ByVal szErrorMessage As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("GetClient", New Object() {szUser, szDatabase, szClient, bIsClient, szErrorMessage}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Reads the same three-slot layout as GetClient, so it must only be given an IAsyncResult
        ''' from BeginGetClient.
        ''' </summary>
        Public Function EndGetClient(ByVal asyncResult As System.IAsyncResult, ByRef bIsClient As Boolean, ByRef szErrorMessage As String) As Boolean
            Dim results() As Object = Me.EndInvoke(asyncResult)
            bIsClient = CType(results(1),Boolean)
            szErrorMessage = CType(results(2),String)
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' szIPAddress comes after the ByRef outputs in this signature, yet as a ByVal input it
        ''' gets no reply slot.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf/ProcessRFIDLogon", RequestNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", ResponseNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function ProcessRFIDLogon(ByVal szUser As String, ByVal szPassword As String, ByVal szDatabase As String, ByRef nSecurity As Integer, ByRef szErrorMessage As String, ByVal szIPAddress As String) As Boolean
            ' All six arguments are sent, including the incoming value of nSecurity, but only the
            ' value from the reply reaches the caller.
            Dim results() As Object = Me.Invoke("ProcessRFIDLogon", New Object() {szUser, szPassword, szDatabase, nSecurity, szErrorMessage, szIPAddress})
            ' Worked layout: six arguments go out and three slots come back. results(0) is the
            ' Boolean, results(1) is nSecurity and results(2) is szErrorMessage, because the
            ' trailing szIPAddress is ByVal.
            nSecurity = CType(results(1),Integer)
            szErrorMessage = CType(results(2),String)
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Sends the same request as ProcessRFIDLogon with nSecurity passed ByVal. The security
        ''' value the service returns is available only from EndProcessRFIDLogon.
        ''' </summary>
        Public Function BeginProcessRFIDLogon(ByVal szUser As String, ByVal szPassword As String, ByVal szDatabase As String, ByVal nSecurity As Integer, ByVal szErrorMessage As String, ByVal szIPAddress As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("ProcessRFIDLogon", New Object() {szUser, szPassword, szDatabase, nSecurity, szErrorMessage, szIPAddress}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Reads the reply of BeginProcessRFIDLogon: the Integer security value from slot 1 and the
        ''' error text from slot 2.
        ''' </summary>
        Public Function EndProcessRFIDLogon(ByVal asyncResult As System.IAsyncResult, ByRef nSecurity As Integer, ByRef szErrorMessage As String) As Boolean
            Dim results() As Object = Me.EndInvoke(asyncResult)
            nSecurity = CType(results(1),Integer)
            szErrorMessage = CType(results(2),String)
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Only szErrorMessage is ByRef, so the reply has two slots: the Boolean and the error
        ''' text.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf/RefreshUserDetails", RequestNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", ResponseNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function RefreshUserDetails(ByVal szUser As String, ByVal szDatabase As String, ByVal szIPAddress As String, ByRef szErrorMessage As String) As Boolean
            ' szIPAddress is sent third, after szUser and szDatabase, following the signature
            ' order.
            Dim results() As Object = Me.Invoke("RefreshUserDetails", New Object() {szUser, szDatabase, szIPAddress, szErrorMessage})
            szErrorMessage = CType(results(1),String)
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' szErrorMessage is sent with its current value, and the reply text is returned only by
        ''' EndRefreshUserDetails.
        ''' </summary>
        Public Function BeginRefreshUserDetails(ByVal szUser As String, ByVal szDatabase As String, ByVal szIPAddress As String, ByVal szErrorMessage As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("RefreshUserDetails", New Object() {szUser, szDatabase, szIPAddress, szErrorMessage}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Must be given the IAsyncResult from BeginRefreshUserDetails, since it assumes the
        ''' two-slot reply.
        ''' </summary>
        Public Function EndRefreshUserDetails(ByVal asyncResult As System.IAsyncResult, ByRef szErrorMessage As String) As Boolean
            Dim results() As Object = Me.EndInvoke(asyncResult)
            szErrorMessage = CType(results(1),String)
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' szCloseType is passed through as text without any check here, so whatever string the
        ''' caller gives reaches the service unchanged.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf/ProcessRFIDLogout", RequestNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", ResponseNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function ProcessRFIDLogout(ByVal szUser As String, ByVal szIPAddress As String, ByVal szCloseType As String, ByRef szErrorMessage As String) As Boolean
            ' The request order is szUser, szIPAddress, szCloseType, szErrorMessage. No database
            ' argument is sent, unlike most operations here.
            Dim results() As Object = Me.Invoke("ProcessRFIDLogout", New Object() {szUser, szIPAddress, szCloseType, szErrorMessage})
            szErrorMessage = CType(results(1),String)
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' The asynchronous form of ProcessRFIDLogout, with szErrorMessage sent ByVal. Its reply
        ''' text is collected by EndProcessRFIDLogout.
        ''' </summary>
        Public Function BeginProcessRFIDLogout(ByVal szUser As String, ByVal szIPAddress As String, ByVal szCloseType As String, ByVal szErrorMessage As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("ProcessRFIDLogout", New Object() {szUser, szIPAddress, szCloseType, szErrorMessage}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Reads the Boolean from slot 0 and the error text from slot 1.
        ''' </summary>
        Public Function EndProcessRFIDLogout(ByVal asyncResult As System.IAsyncResult, ByRef szErrorMessage As String) As Boolean
            Dim results() As Object = Me.EndInvoke(asyncResult)
            szErrorMessage = CType(results(1),String)
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' The messages come back as one string in szMessages rather than as a structured list.
        ''' datDateTime is sent as a Date, which the serializer writes as an XML dateTime value.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf/GetAllMessagesForAUser", RequestNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", ResponseNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function GetAllMessagesForAUser(ByVal szUser As String, ByVal szDatabase As String, ByVal datDateTime As Date, ByRef szMessages As String, ByRef szErrorMessage As String) As Boolean
            ' The incoming values of szMessages and szErrorMessage are included in the request,
            ' then replaced from the reply.
            Dim results() As Object = Me.Invoke("GetAllMessagesForAUser", New Object() {szUser, szDatabase, datDateTime, szMessages, szErrorMessage})
            ' Slot 1 is szMessages and slot 2 is szErrorMessage, following the order of the ByRef
            ' parameters in the signature.
            szMessages = CType(results(1),String)
            szErrorMessage = CType(results(2),String)
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' szMessages and szErrorMessage are passed ByVal, so their reply values are available only
        ''' from EndGetAllMessagesForAUser.
        ''' </summary>
        Public Function BeginGetAllMessagesForAUser(ByVal szUser As String, ByVal szDatabase As String, ByVal datDateTime As Date, ByVal szMessages As String, ByVal szErrorMessage As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("GetAllMessagesForAUser", New Object() {szUser, szDatabase, datDateTime, szMessages, szErrorMessage}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Uses the same three-slot layout as GetAllMessagesForAUser: Boolean, messages, then error
        ''' text.
        ''' </summary>
        Public Function EndGetAllMessagesForAUser(ByVal asyncResult As System.IAsyncResult, ByRef szMessages As String, ByRef szErrorMessage As String) As Boolean
            Dim results() As Object = Me.EndInvoke(asyncResult)
            szMessages = CType(results(1),String)
            szErrorMessage = CType(results(2),String)
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' szID and datDateTime are sent as given, and the only output besides the Boolean is
        ''' szErrorMessage.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf/AcknowledgeMessage", RequestNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", ResponseNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function AcknowledgeMessage(ByVal szUser As String, ByVal szDatabase As String, ByVal szID As String, ByVal datDateTime As Date, ByRef szErrorMessage As String) As Boolean
            ' Five arguments go out in signature order, and the reply is just {Boolean, String}.
            Dim results() As Object = Me.Invoke("AcknowledgeMessage", New Object() {szUser, szDatabase, szID, datDateTime, szErrorMessage})
            szErrorMessage = CType(results(1),String)
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' The asynchronous form of AcknowledgeMessage. Pair it only with EndAcknowledgeMessage.
        ''' </summary>
        Public Function BeginAcknowledgeMessage(ByVal szUser As String, ByVal szDatabase As String, ByVal szID As String, ByVal datDateTime As Date, ByVal szErrorMessage As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("AcknowledgeMessage", New Object() {szUser, szDatabase, szID, datDateTime, szErrorMessage}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Reads the error text from slot 1 and the acknowledgement result from slot 0.
        ''' </summary>
        Public Function EndAcknowledgeMessage(ByVal asyncResult As System.IAsyncResult, ByRef szErrorMessage As String) As Boolean
            Dim results() As Object = Me.EndInvoke(asyncResult)
            szErrorMessage = CType(results(1),String)
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Operations with no parameters hand back their value as the function result rather than
        ''' through ByRef arguments.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf/GetWebserviceVersion", RequestNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", ResponseNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function GetWebserviceVersion() As String
            ' New Object(-1) {} is a zero-length array, because VB array bounds give the upper
            ' index. Invoke sends an empty wrapper element, and slot 0 of the reply holds the
            ' version string.
            Dim results() As Object = Me.Invoke("GetWebserviceVersion", New Object(-1) {})
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Uses the same empty argument array as the blocking call. EndGetWebserviceVersion reads
        ''' slot 0 of the reply.
        ''' </summary>
        Public Function BeginGetWebserviceVersion(ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("GetWebserviceVersion", New Object(-1) {}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' The reply has one slot, the version text.
        ''' </summary>
        Public Function EndGetWebserviceVersion(ByVal asyncResult As System.IAsyncResult) As String
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Has the same shape as GetWebserviceVersion: no inputs and one String result in slot 0.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf/GetKiwiDllVersion", RequestNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", ResponseNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function GetKiwiDllVersion() As String
            Dim results() As Object = Me.Invoke("GetKiwiDllVersion", New Object(-1) {})
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Starts GetKiwiDllVersion with no arguments. The text comes back through
        ''' EndGetKiwiDllVersion.
        ''' </summary>
        Public Function BeginGetKiwiDllVersion(ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("GetKiwiDllVersion", New Object(-1) {}, callback, asyncState)
        End Function
        
        Public Function EndGetKiwiDllVersion(ByVal asyncResult As System.IAsyncResult) As String
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Returns text rather than a Boolean. A transport failure or SOAP fault surfaces as an
        ''' exception from Invoke, not as a particular return value.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf/TestConnection", RequestNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", ResponseNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function TestConnection() As String
            Dim results() As Object = Me.Invoke("TestConnection", New Object(-1) {})
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' The asynchronous form of TestConnection. An exception raised by the request is rethrown
        ''' when EndTestConnection calls EndInvoke.
        ''' </summary>
        Public Function BeginTestConnection(ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("TestConnection", New Object(-1) {}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Returns slot 0 of the reply as the connection result text.
        ''' </summary>
        Public Function EndTestConnection(ByVal asyncResult As System.IAsyncResult) As String
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' dst is a DataSet passed ByRef, so the caller's DataSet is serialized into the request
        ''' and the variable is then pointed at the DataSet deserialized from the reply. Other
        ''' references to the old DataSet do not see the returned data.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf/GetRepackPallet", RequestNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", ResponseNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function GetRepackPallet(ByVal szUser As String, ByVal szDatabase As String, ByVal szPalletNumber As String, ByRef dst As System.Data.DataSet, ByRef szErrorMessage As String) As Boolean
            Dim results() As Object = Me.Invoke("GetRepackPallet", New Object() {szUser, szDatabase, szPalletNumber, dst, szErrorMessage})
            ' Slot 1 is the returned DataSet and slot 2 is the error text.
            dst = CType(results(1),System.Data.DataSet)
            szErrorMessage = CType(results(2),String)
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' dst and szErrorMessage are passed ByVal here, and their reply values are delivered by
        ''' EndGetRepackPallet.
        ''' </summary>
        Public Function BeginGetRepackPallet(ByVal szUser As String, ByVal szDatabase As String, ByVal szPalletNumber As String, ByVal dst As System.Data.DataSet, ByVal szErrorMessage As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("GetRepackPallet", New Object() {szUser, szDatabase, szPalletNumber, dst, szErrorMessage}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Replaces dst with the reply's DataSet from slot 1 and then reads the error text from
        ''' slot 2.
        ''' </summary>
        Public Function EndGetRepackPallet(ByVal asyncResult As System.IAsyncResult, ByRef dst As System.Data.DataSet, ByRef szErrorMessage As String) As Boolean
            Dim results() As Object = Me.EndInvoke(asyncResult)
            dst = CType(results(1),System.Data.DataSet)
            szErrorMessage = CType(results(2),String)
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' lPackQuantity and lSequence are 64-bit Long values that are both sent and returned.
        ''' szPackID, szPalletNumber and szTempPC are inputs only.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf/ProcessRepackDelete", RequestNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", ResponseNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function ProcessRepackDelete(ByVal szUser As String, ByVal szDatabase As String, ByVal szPackID As String, ByVal szPalletNumber As String, ByVal szTempPC As String, ByRef lPackQuantity As Long, ByRef lSequence As Long, ByRef szErrorMessage As String) As Boolean
            Dim results() As Object = Me.Invoke("ProcessRepackDelete", New Object() {szUser, szDatabase, szPackID, szPalletNumber, szTempPC, lPackQuantity, lSequence, szErrorMessage})
            ' Reply layout with three outputs: results(0) is the Boolean, results(1) is
            ' lPackQuantity, results(2) is lSequence and results(3) is szErrorMessage. Both
            ' numbers are Long, so reading them in the wrong order would swap quantity and
            ' sequence without any conversion error.
            lPackQuantity = CType(results(1),Long)
            lSequence = CType(results(2),Long)
            szErrorMessage = CType(results(3),String)
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Sends the same eight values as ProcessRepackDelete, with the Long values passed ByVal.
        ''' Their updated values come back only through EndProcessRepackDelete.
        ''' </summary>
        Public Function BeginProcessRepackDelete(ByVal szUser As String, ByVal szDatabase As String, ByVal szPackID As String, ByVal szPalletNumber As String, ByVal szTempPC As String, ByVal lPackQuantity As Long, ByVal lSequence As Long, ByVal szErrorMessage As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("ProcessRepackDelete", New Object() {szUser, szDatabase, szPackID, szPalletNumber, szTempPC, lPackQuantity, lSequence, szErrorMessage}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Uses the same four-slot layout as ProcessRepackDelete, and the quantity must be read
        ''' before the sequence.
        ''' </summary>
        Public Function EndProcessRepackDelete(ByVal asyncResult As System.IAsyncResult, ByRef lPackQuantity As Long, ByRef lSequence As Long, ByRef szErrorMessage As String) As Boolean
            Dim results() As Object = Me.EndInvoke(asyncResult)
            lPackQuantity = CType(results(1),Long)
            lSequence = CType(results(2),Long)
            szErrorMessage = CType(results(3),String)
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Has the same parameter list and reply layout as ProcessRepackDelete, and only the SOAP
        ''' action and the operation name differ. A Begin call of one must not be finished with the
        ''' End method of the other.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf/ProcessRepackReplace", RequestNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", ResponseNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function ProcessRepackReplace(ByVal szUser As String, ByVal szDatabase As String, ByVal szPackID As String, ByVal szPalletNumber As String, ByVal szTempPC As String, ByRef lPackQuantity As Long, ByRef lSequence As Long, ByRef szErrorMessage As String) As Boolean
            ' The incoming lPackQuantity and lSequence are sent with the request, and the reply
            ' then overwrites both.
            Dim results() As Object = Me.Invoke("ProcessRepackReplace", New Object() {szUser, szDatabase, szPackID, szPalletNumber, szTempPC, lPackQuantity, lSequence, szErrorMessage})
            ' Slot 1 is the pack quantity, slot 2 is the sequence and slot 3 is the error text,
            ' following the ByRef order.
            lPackQuantity = CType(results(1),Long)
            lSequence = CType(results(2),Long)
            szErrorMessage = CType(results(3),String)
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' The asynchronous form of ProcessRepackReplace, taking the Long values ByVal.
        ''' </summary>
        Public Function BeginProcessRepackReplace(ByVal szUser As String, ByVal szDatabase As String, ByVal szPackID As String, ByVal szPalletNumber As String, ByVal szTempPC As String, ByVal lPackQuantity As Long, ByVal lSequence As Long, ByVal szErrorMessage As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("ProcessRepackReplace", New Object() {szUser, szDatabase, szPackID, szPalletNumber, szTempPC, lPackQuantity, lSequence, szErrorMessage}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Reads the reply of BeginProcessRepackReplace with the same slot order as the blocking
        ''' call.
        ''' </summary>
        Public Function EndProcessRepackReplace(ByVal asyncResult As System.IAsyncResult, ByRef lPackQuantity As Long, ByRef lSequence As Long, ByRef szErrorMessage As String) As Boolean
            Dim results() As Object = Me.EndInvoke(asyncResult)
            lPackQuantity = CType(results(1),Long)
            lSequence = CType(results(2),Long)
            szErrorMessage = CType(results(3),String)
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' szSites comes first and is ByVal, so it is sent but never updated. The reply carries
        ''' only the Boolean and szErrorMessage.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf/GetMultiSites", RequestNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", ResponseNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function GetMultiSites(ByVal szSites As String, ByVal szDatabase As String, ByVal szUser As String, ByRef szErrorMessage As String) As Boolean
            ' The request order is szSites, szDatabase, szUser, szErrorMessage, which differs from
            ' the user-first order of most operations here.
            Dim results() As Object = Me.Invoke("GetMultiSites", New Object() {szSites, szDatabase, szUser, szErrorMessage})
            szErrorMessage = CType(results(1),String)
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Starts GetMultiSites, and EndGetMultiSites returns its result and error text.
        ''' </summary>
        Public Function BeginGetMultiSites(ByVal szSites As String, ByVal szDatabase As String, ByVal szUser As String, ByVal szErrorMessage As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("GetMultiSites", New Object() {szSites, szDatabase, szUser, szErrorMessage}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Reads the two-slot reply: the Boolean in slot 0 and the error text in slot 1.
        ''' </summary>
        Public Function EndGetMultiSites(ByVal asyncResult As System.IAsyncResult, ByRef szErrorMessage As String) As Boolean
            Dim results() As Object = Me.EndInvoke(asyncResult)
            szErrorMessage = CType(results(1),String)
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' dst sits second in the signature, between inputs, but as the first ByRef argument it
        ''' still takes reply slot 1.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf/GetTemperatureRooms", RequestNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", ResponseNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function GetTemperatureRooms(ByVal szCSRoom As String, ByRef dst As System.Data.DataSet, ByVal szDatabase As String, ByVal szUser As String, ByRef szErrorMessage As String) As Boolean
            ' The request order follows the signature exactly: szCSRoom, dst, szDatabase, szUser,
            ' szErrorMessage.
            Dim results() As Object = Me.Invoke("GetTemperatureRooms", New Object() {szCSRoom, dst, szDatabase, szUser, szErrorMessage})
            ' Trace: five arguments go out and the reply is {Boolean, DataSet, String}, so dst
            ' reads results(1) and szErrorMessage reads results(2).
            dst = CType(results(1),System.Data.DataSet)
            szErrorMessage = CType(results(2),String)
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' dst is passed ByVal here, so the reply's DataSet reaches the caller only through
        ''' EndGetTemperatureRooms.
        ''' </summary>
        Public Function BeginGetTemperatureRooms(ByVal szCSRoom As String, ByVal dst As System.Data.DataSet, ByVal szDatabase As String, ByVal szUser As String, ByVal szErrorMessage As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("GetTemperatureRooms", New Object() {szCSRoom, dst, szDatabase, szUser, szErrorMessage}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Applies the same three-slot layout as GetTemperatureRooms, replacing dst with the
        ''' reply's DataSet.
        ''' </summary>
        Public Function EndGetTemperatureRooms(ByVal asyncResult As System.IAsyncResult, ByRef dst As System.Data.DataSet, ByRef szErrorMessage As String) As Boolean
            Dim results() As Object = Me.EndInvoke(asyncResult)
            dst = CType(results(1),System.Data.DataSet)
            szErrorMessage = CType(results(2),String)
            Return CType(results(0),Boolean)
        End Function
        
    End Class
    
End Namespace

' Client-side wrappers for remote SOAP operations: server clock and time-zone queries, RFID
' configuration lookups, pre-cooler listing, update and reset, temperature sample storage,
' tag-to-pallet conversion and user notification. Most operations come as a trio. A blocking
' method calls the inherited Invoke, a Begin method starts the same request through BeginInvoke
' and returns an IAsyncResult, and an End method passes that IAsyncResult to EndInvoke and unpacks
' the reply. Every reply array holds the return value at index 0, then each ByRef parameter in
' declaration order. All calls share the endpoint, timeout and credential settings of the
' inherited protocol on this instance.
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
        
        '''<remarks/>
        Public Function EndSendEnvelopePalletDetails(ByVal asyncResult As System.IAsyncResult, ByRef szPalletNumber As String, ByRef szErrorMessage As String) As Boolean
            ' EndInvoke waits until the matching Begin request finishes, then hands back the
            ' unpacked reply; a SOAP fault or transport failure is thrown here instead of
            ' producing an array.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' The Boolean return takes index 0, so the first ByRef value, the pallet number, is at
            ' index 1 and the second, the error message, at index 2.
            szPalletNumber = CType(results(1),String)
            szErrorMessage = CType(results(2),String)
            ' With Option Strict Off these CType calls convert the boxed Object at run time, so a
            ' mismatched reply type surfaces as InvalidCastException here rather than as a compile
            ' error.
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf/GetServerDateTime", RequestNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", ResponseNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetServerDateTime() As Date
            ' New Object(-1) {} is an empty array, so the request carries no parameters; Invoke
            ' finds this method's SOAP attributes by the name passed, so the string has to equal
            ' the method name exactly.
            Dim results() As Object = Me.Invoke("GetServerDateTime", New Object(-1) {})
            ' With no ByRef parameters the reply holds only the return value, so index 0 is the
            ' whole result.
            Return CType(results(0),Date)
        End Function
        
        '''<remarks/>
        Public Function BeginGetServerDateTime(ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Returns at once without waiting for the server; callback, if supplied, runs when the
            ' reply arrives, and asyncState is carried on the returned IAsyncResult for the
            ' caller's own use.
            Return Me.BeginInvoke("GetServerDateTime", New Object(-1) {}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndGetServerDateTime(ByVal asyncResult As System.IAsyncResult) As Date
            ' Must receive the IAsyncResult from BeginGetServerDateTime on this same instance; if
            ' the request is still running, this call blocks until it completes.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' Same unpacking as the blocking form, so both paths yield identical values for the
            ' same reply.
            Return CType(results(0),Date)
        End Function
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf/GetServerTimeZone", RequestNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", ResponseNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetServerTimeZone() As String
            ' Parameterless request like the date query; the string is whatever the server
            ' reports, and nothing here parses or validates it.
            Dim results() As Object = Me.Invoke("GetServerTimeZone", New Object(-1) {})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Function BeginGetServerTimeZone(ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Pair with EndGetServerTimeZone to retrieve the string once the request completes.
            Return Me.BeginInvoke("GetServerTimeZone", New Object(-1) {}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndGetServerTimeZone(ByVal asyncResult As System.IAsyncResult) As String
            ' Any fault raised by the remote call is rethrown by EndInvoke at this point, not by
            ' the Begin call.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf/GetServerTimeZoneDaylightName", RequestNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", ResponseNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetServerTimeZoneDaylightName() As String
            ' Same no-argument pattern; only the operation name differs from the other time-zone
            ' queries.
            Dim results() As Object = Me.Invoke("GetServerTimeZoneDaylightName", New Object(-1) {})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Function BeginGetServerTimeZoneDaylightName(ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' The reply's string is read out later by EndGetServerTimeZoneDaylightName.
            Return Me.BeginInvoke("GetServerTimeZoneDaylightName", New Object(-1) {}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndGetServerTimeZoneDaylightName(ByVal asyncResult As System.IAsyncResult) As String
            ' Blocks until the daylight-name request completes, then reads the single string at
            ' index 0.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf/GetServerTimeZoneUtcOffset", RequestNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", ResponseNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetServerTimeZoneUtcOffset() As Integer
            ' The offset comes back as an Integer; no conversion or unit handling is applied on
            ' this side.
            Dim results() As Object = Me.Invoke("GetServerTimeZoneUtcOffset", New Object(-1) {})
            ' The reply value is converted to Integer by CType; a value that cannot convert throws
            ' InvalidCastException.
            Return CType(results(0),Integer)
        End Function
        
        '''<remarks/>
        Public Function BeginGetServerTimeZoneUtcOffset(ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Pair with EndGetServerTimeZoneUtcOffset for the Integer result.
            Return Me.BeginInvoke("GetServerTimeZoneUtcOffset", New Object(-1) {}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndGetServerTimeZoneUtcOffset(ByVal asyncResult As System.IAsyncResult) As Integer
            ' Waits for the pending offset request before unpacking it.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Integer)
        End Function
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf/GetServerTimeZoneUTC", RequestNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", ResponseNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetServerTimeZoneUTC() As Date
            ' Returns a Date like GetServerDateTime but asks for a different operation, so the two
            ' results can differ.
            Dim results() As Object = Me.Invoke("GetServerTimeZoneUTC", New Object(-1) {})
            ' Cast straight to Date with no adjustment in this code.
            Return CType(results(0),Date)
        End Function
        
        '''<remarks/>
        Public Function BeginGetServerTimeZoneUTC(ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Completion is collected by EndGetServerTimeZoneUTC.
            Return Me.BeginInvoke("GetServerTimeZoneUTC", New Object(-1) {}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndGetServerTimeZoneUTC(ByVal asyncResult As System.IAsyncResult) As Date
            ' Same single-slot reply layout as the blocking UTC query.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Date)
        End Function
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf/GetServerTimeZoneInformation", RequestNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", ResponseNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetServerTimeZoneInformation() As TimeZone
            ' The reply object comes back as whatever type the reply deserializes into, and is
            ' then cast to the TimeZone type visible in this namespace.
            Dim results() As Object = Me.Invoke("GetServerTimeZoneInformation", New Object(-1) {})
            ' If the deserialized object is not of that TimeZone type, the cast throws
            ' InvalidCastException.
            Return CType(results(0),TimeZone)
        End Function
        
        '''<remarks/>
        Public Function BeginGetServerTimeZoneInformation(ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Pair with EndGetServerTimeZoneInformation to receive the TimeZone object.
            Return Me.BeginInvoke("GetServerTimeZoneInformation", New Object(-1) {}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndGetServerTimeZoneInformation(ByVal asyncResult As System.IAsyncResult) As TimeZone
            ' Must be given the IAsyncResult produced by BeginGetServerTimeZoneInformation, not
            ' one from another operation.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),TimeZone)
        End Function
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf/GetRFIDConnectionString", RequestNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", ResponseNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetRFIDConnectionString() As String
            ' Requests a string from the server with no input; the value is returned as-is to the
            ' caller.
            Dim results() As Object = Me.Invoke("GetRFIDConnectionString", New Object(-1) {})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Function BeginGetRFIDConnectionString(ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Pair with EndGetRFIDConnectionString.
            Return Me.BeginInvoke("GetRFIDConnectionString", New Object(-1) {}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndGetRFIDConnectionString(ByVal asyncResult As System.IAsyncResult) As String
            ' Blocks until the string reply is available, then reads index 0.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf/GetRFIDDatabasePath", RequestNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", ResponseNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetRFIDDatabasePath(ByVal szClass As String) As String
            ' szClass travels as the sole element of the argument array; Invoke pairs arguments
            ' with parameters by position, so this array order must follow the method signature.
            Dim results() As Object = Me.Invoke("GetRFIDDatabasePath", New Object() {szClass})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Function BeginGetRFIDDatabasePath(ByVal szClass As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Same single argument as the blocking form, placed ahead of callback and asyncState.
            Return Me.BeginInvoke("GetRFIDDatabasePath", New Object() {szClass}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndGetRFIDDatabasePath(ByVal asyncResult As System.IAsyncResult) As String
            ' Only the returned path is in the reply; szClass is not echoed back.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf/GetRFIDPreCoolers", RequestNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", ResponseNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetRFIDPreCoolers(ByRef dst As System.Data.DataSet, ByRef szErrorMessage As String) As Boolean
            ' The ByRef arguments are sent in the request as well, so the DataSet and message the
            ' caller passes in go to the server before being overwritten from the reply.
            Dim results() As Object = Me.Invoke("GetRFIDPreCoolers", New Object() {dst, szErrorMessage})
            ' dst is rebound to the DataSet taken from the reply, not filled in place, so other
            ' references to the caller's original DataSet keep their old contents.
            dst = CType(results(1),System.Data.DataSet)
            szErrorMessage = CType(results(2),String)
            ' The out values are assigned before returning, so the caller sees the DataSet and
            ' message even when the status is False.
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Function BeginGetRFIDPreCoolers(ByVal dst As System.Data.DataSet, ByVal szErrorMessage As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Begin forms take the ByRef values ByVal because their outputs arrive only later,
            ' through the ByRef parameters of the End method.
            Return Me.BeginInvoke("GetRFIDPreCoolers", New Object() {dst, szErrorMessage}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndGetRFIDPreCoolers(ByVal asyncResult As System.IAsyncResult, ByRef dst As System.Data.DataSet, ByRef szErrorMessage As String) As Boolean
            ' Unpacks the same three-slot layout as GetRFIDPreCoolers: status, DataSet, message.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' The caller's dst variable is replaced here, after completion, not when the Begin
            ' call was made.
            dst = CType(results(1),System.Data.DataSet)
            szErrorMessage = CType(results(2),String)
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf/GetPalletsForStartedPreCooler", RequestNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", ResponseNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetPalletsForStartedPreCooler(ByRef dst As System.Data.DataSet, ByVal szPreCooler As String, ByVal szDateTime As String, ByRef szErrorMessage As String) As Boolean
            ' All four values are sent in declaration order, ByVal and ByRef alike; szDateTime
            ' goes as a String rather than a Date, so its text format is up to the caller.
            Dim results() As Object = Me.Invoke("GetPalletsForStartedPreCooler", New Object() {dst, szPreCooler, szDateTime, szErrorMessage})
            ' Only the ByRef parameters come back, dst at index 1 and szErrorMessage at index 2;
            ' szPreCooler and szDateTime have no slots in the reply.
            dst = CType(results(1),System.Data.DataSet)
            szErrorMessage = CType(results(2),String)
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Function BeginGetPalletsForStartedPreCooler(ByVal dst As System.Data.DataSet, ByVal szPreCooler As String, ByVal szDateTime As String, ByVal szErrorMessage As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' The ByVal dst and szErrorMessage are sent as inputs only; their returned values come
            ' from EndGetPalletsForStartedPreCooler.
            Return Me.BeginInvoke("GetPalletsForStartedPreCooler", New Object() {dst, szPreCooler, szDateTime, szErrorMessage}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndGetPalletsForStartedPreCooler(ByVal asyncResult As System.IAsyncResult, ByRef dst As System.Data.DataSet, ByRef szErrorMessage As String) As Boolean
            ' Reads the status, DataSet and message produced by the request started in
            ' BeginGetPalletsForStartedPreCooler.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            dst = CType(results(1),System.Data.DataSet)
            szErrorMessage = CType(results(2),String)
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf/UpdateRFIDPrecooler", RequestNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", ResponseNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdateRFIDPrecooler(ByVal szPrecooler As String, ByRef nExpectedQuantity As Integer, ByVal szUser As String, ByVal dDateTime As Date, ByVal szDateTime As String, ByVal szPressureReading As Decimal, ByRef szErrorMessage As String) As Boolean
            ' Seven values are sent, including both a Date and a string form of the time and
            ' szPressureReading as a Decimal. If the server replies True, 12 and an empty message,
            ' results is (True, 12, "").
            Dim results() As Object = Me.Invoke("UpdateRFIDPrecooler", New Object() {szPrecooler, nExpectedQuantity, szUser, dDateTime, szDateTime, szPressureReading, szErrorMessage})
            ' nExpectedQuantity is the first ByRef parameter, so in that example it becomes 12;
            ' the ByVal szUser and dDateTime take no reply slots, and reordering ByRef parameters
            ' would shift these indices.
            nExpectedQuantity = CType(results(1),Integer)
            ' The message follows at index 2 because it is the second ByRef parameter.
            szErrorMessage = CType(results(2),String)
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Function BeginUpdateRFIDPrecooler(ByVal szPrecooler As String, ByVal nExpectedQuantity As Integer, ByVal szUser As String, ByVal dDateTime As Date, ByVal szDateTime As String, ByVal szPressureReading As Decimal, ByVal szErrorMessage As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' The starting nExpectedQuantity is sent to the server even though the updated count
            ' is only delivered by EndUpdateRFIDPrecooler.
            Return Me.BeginInvoke("UpdateRFIDPrecooler", New Object() {szPrecooler, nExpectedQuantity, szUser, dDateTime, szDateTime, szPressureReading, szErrorMessage}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndUpdateRFIDPrecooler(ByVal asyncResult As System.IAsyncResult, ByRef nExpectedQuantity As Integer, ByRef szErrorMessage As String) As Boolean
            ' Unpacks the reply of the request begun by BeginUpdateRFIDPrecooler.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' Same index mapping as the blocking form: quantity at 1, message at 2, status at 0.
            nExpectedQuantity = CType(results(1),Integer)
            szErrorMessage = CType(results(2),String)
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf/ResetPreCooler", RequestNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", ResponseNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ResetPreCooler(ByVal szRoom As String, ByRef szErrorMessage As String) As Boolean
            ' The message is the only ByRef parameter, so the reply has two slots rather than
            ' three.
            Dim results() As Object = Me.Invoke("ResetPreCooler", New Object() {szRoom, szErrorMessage})
            ' With one ByRef parameter, the message sits at index 1, directly after the status.
            szErrorMessage = CType(results(1),String)
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Function BeginResetPreCooler(ByVal szRoom As String, ByVal szErrorMessage As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' szRoom and the initial message are sent; the resulting message is read back by
            ' EndResetPreCooler.
            Return Me.BeginInvoke("ResetPreCooler", New Object() {szRoom, szErrorMessage}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndResetPreCooler(ByVal asyncResult As System.IAsyncResult, ByRef szErrorMessage As String) As Boolean
            ' Same two-slot layout as the blocking ResetPreCooler.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            szErrorMessage = CType(results(1),String)
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf/SaveRFIDTemperatureSamples", RequestNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", ResponseNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SaveRFIDTemperatureSamples(ByRef dst As System.Data.DataSet, ByVal szUsername As String, ByVal szDatabase As String, ByRef szErrorMessage As String) As Boolean
            ' The DataSet is sent along with szUsername and szDatabase, and a DataSet comes back
            ' in the reply, so the caller's dst may be replaced by what the server returns.
            Dim results() As Object = Me.Invoke("SaveRFIDTemperatureSamples", New Object() {dst, szUsername, szDatabase, szErrorMessage})
            ' As in the other DataSet operations, dst is reassigned rather than merged, so rows
            ' the caller added locally survive only if the server sends them back.
            dst = CType(results(1),System.Data.DataSet)
            szErrorMessage = CType(results(2),String)
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Function BeginSaveRFIDTemperatureSamples(ByVal dst As System.Data.DataSet, ByVal szUsername As String, ByVal szDatabase As String, ByVal szErrorMessage As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Pair with EndSaveRFIDTemperatureSamples to receive the returned DataSet and message.
            Return Me.BeginInvoke("SaveRFIDTemperatureSamples", New Object() {dst, szUsername, szDatabase, szErrorMessage}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndSaveRFIDTemperatureSamples(ByVal asyncResult As System.IAsyncResult, ByRef dst As System.Data.DataSet, ByRef szErrorMessage As String) As Boolean
            ' Blocks until the save request completes, then unpacks status, DataSet and message.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            dst = CType(results(1),System.Data.DataSet)
            szErrorMessage = CType(results(2),String)
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf/UpdateRFIDStartTemperatures", RequestNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", ResponseNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdateRFIDStartTemperatures(ByRef dst As System.Data.DataSet, ByVal dDateTime As Date, ByRef szErrorMessage As String) As Boolean
            ' dDateTime is sent as a Date here, unlike the string timestamp taken by
            ' GetPalletsForStartedPreCooler.
            Dim results() As Object = Me.Invoke("UpdateRFIDStartTemperatures", New Object() {dst, dDateTime, szErrorMessage})
            ' dst receives the DataSet from the reply at index 1.
            dst = CType(results(1),System.Data.DataSet)
            szErrorMessage = CType(results(2),String)
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Function BeginUpdateRFIDStartTemperatures(ByVal dst As System.Data.DataSet, ByVal dDateTime As Date, ByVal szErrorMessage As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' The DataSet passed here is serialized when the request is sent; later changes to it
            ' by the caller do not alter what was already sent.
            Return Me.BeginInvoke("UpdateRFIDStartTemperatures", New Object() {dst, dDateTime, szErrorMessage}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndUpdateRFIDStartTemperatures(ByVal asyncResult As System.IAsyncResult, ByRef dst As System.Data.DataSet, ByRef szErrorMessage As String) As Boolean
            ' Unpacks the same three-slot reply as the blocking UpdateRFIDStartTemperatures.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            dst = CType(results(1),System.Data.DataSet)
            szErrorMessage = CType(results(2),String)
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf/ConvertTagDataToPalletNumber", RequestNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", ResponseNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ConvertTagDataToPalletNumber(ByVal szTagData As String, ByRef szLog As String, ByVal szExtraLogging As String) As String
            ' Returns a String instead of a Boolean status. szLog is both sent and returned, while
            ' szExtraLogging is only sent.
            Dim results() As Object = Me.Invoke("ConvertTagDataToPalletNumber", New Object() {szTagData, szLog, szExtraLogging})
            ' szLog is the only ByRef parameter, so it occupies index 1; szExtraLogging takes no
            ' reply slot.
            szLog = CType(results(1),String)
            ' The converted pallet number is the return value at index 0.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Function BeginConvertTagDataToPalletNumber(ByVal szTagData As String, ByVal szLog As String, ByVal szExtraLogging As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' The caller's szLog is sent as input; the updated log comes back through
            ' EndConvertTagDataToPalletNumber.
            Return Me.BeginInvoke("ConvertTagDataToPalletNumber", New Object() {szTagData, szLog, szExtraLogging}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndConvertTagDataToPalletNumber(ByVal asyncResult As System.IAsyncResult, ByRef szLog As String) As String
            ' Blocks until the conversion reply arrives.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' The log at index 1 is written to the caller's variable before the pallet number is
            ' returned.
            szLog = CType(results(1),String)
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf/NotifyKiwiMessages", RequestNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", ResponseNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function NotifyKiwiMessages(ByVal szUsers As String, ByRef szErrorMessage As String) As Boolean
            ' szUsers is sent as one string; the server's reply gives a status plus a message.
            Dim results() As Object = Me.Invoke("NotifyKiwiMessages", New Object() {szUsers, szErrorMessage})
            ' The message is at index 1 because it is the only ByRef parameter.
            szErrorMessage = CType(results(1),String)
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Function BeginNotifyKiwiMessages(ByVal szUsers As String, ByVal szErrorMessage As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Pair with EndNotifyKiwiMessages to learn whether the notification succeeded.
            Return Me.BeginInvoke("NotifyKiwiMessages", New Object() {szUsers, szErrorMessage}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndNotifyKiwiMessages(ByVal asyncResult As System.IAsyncResult, ByRef szErrorMessage As String) As Boolean
            ' Same two-slot unpacking as the blocking NotifyKiwiMessages.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            szErrorMessage = CType(results(1),String)
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf/GetRFIDLoggedInUsers", RequestNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", ResponseNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetRFIDLoggedInUsers() As String
            ' No inputs; the logged-in users come back as a single string at index 0.
            Dim results() As Object = Me.Invoke("GetRFIDLoggedInUsers", New Object(-1) {})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Function BeginGetRFIDLoggedInUsers(ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Pair with EndGetRFIDLoggedInUsers to obtain the string.
            Return Me.BeginInvoke("GetRFIDLoggedInUsers", New Object(-1) {}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndGetRFIDLoggedInUsers(ByVal asyncResult As System.IAsyncResult) As String
            ' Blocks until the user-list request completes; a fault from the server is rethrown
            ' here.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),String)
        End Function
    End Class
    
End Namespace

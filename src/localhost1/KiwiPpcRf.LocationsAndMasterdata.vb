' Client-side SOAP calls to a remote web service covering pallet locations, location and room
' lists, pallet lists, order summaries, database names, container loadout data, master data, bin
' scans and receipt numbers. Each operation has a blocking method and a Begin method for
' asynchronous use. Both pack the arguments into an object array in the service's parameter order
' and pass it to the inherited SoapHttpClientProtocol Invoke or BeginInvoke, which serializes the
' request, posts it and deserializes the reply. Every method here reads the reply array with the
' Boolean result first, followed by the ByRef values in declaration order, and copies those values
' back into the caller's variables. Results of an asynchronous call are collected by passing its
' IAsyncResult to the End method of the same operation.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace localhost1
    
    Partial Public Class KiwiPpcRf
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' The action URI and the request and response namespaces must match what the service
        ''' expects, or the request is not bound to the operation. Wrapped style places all
        ''' parameters inside one element named after the method.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf/ProcessLocation", RequestNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", ResponseNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ProcessLocation(ByVal szUser As String, ByVal szDatabase As String, ByVal szPalletNumber As String, ByRef szStore As String, ByVal szRoom As String, ByVal szRow As String, ByVal szColumn As String, ByVal szHeight As String, ByVal dLocationDateTime As Date, ByVal szTransactionType As String, ByRef szErrorMessage As String) As Boolean
            ' Array order must match the parameter order of the service operation. szStore and
            ' szErrorMessage are sent with their current values because ByRef parameters travel in
            ' both directions.
            Dim results() As Object = Me.Invoke("ProcessLocation", New Object() {szUser, szDatabase, szPalletNumber, szStore, szRoom, szRow, szColumn, szHeight, dLocationDateTime, szTransactionType, szErrorMessage})
            ' ByVal arguments get no slot in the reply array, so only the two ByRef strings follow
            ' the result. For example, of eleven arguments sent, the reply holds three items:
            ' result, store, error message.
            szStore = CType(results(1),String)
            szErrorMessage = CType(results(2),String)
            ' The service's Boolean is unboxed last, after both ByRef variables are already
            ' overwritten. A Nothing in this slot would convert to False.
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Here szStore and szErrorMessage are ByVal, so their values are only sent. The returned
        ''' copies are read in EndProcessLocation. BeginInvoke uses the metadata of the synchronous
        ''' ProcessLocation, found by the name string, so that string must match the method name
        ''' exactly.
        ''' </summary>
        Public Function BeginProcessLocation(ByVal szUser As String, ByVal szDatabase As String, ByVal szPalletNumber As String, ByVal szStore As String, ByVal szRoom As String, ByVal szRow As String, ByVal szColumn As String, ByVal szHeight As String, ByVal dLocationDateTime As Date, ByVal szTransactionType As String, ByVal szErrorMessage As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("ProcessLocation", New Object() {szUser, szDatabase, szPalletNumber, szStore, szRoom, szRow, szColumn, szHeight, dLocationDateTime, szTransactionType, szErrorMessage}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Pass the IAsyncResult from BeginProcessLocation. EndInvoke waits for the call to finish,
        ''' and if the call failed it raises the error here instead of returning the array.
        ''' </summary>
        Public Function EndProcessLocation(ByVal asyncResult As System.IAsyncResult, ByRef szStore As String, ByRef szErrorMessage As String) As Boolean
            Dim results() As Object = Me.EndInvoke(asyncResult)
            szStore = CType(results(1),String)
            szErrorMessage = CType(results(2),String)
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Same action and namespace pattern as the other operations. Only the final segment of the
        ''' action URI differs, and it names the operation.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf/GetLocations", RequestNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", ResponseNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetLocations(ByVal szUser As String, ByVal szDatabase As String, ByRef dstLocations As System.Data.DataSet, ByRef szErrorMessage As String) As Boolean
            ' The DataSet passed in is serialized and sent along with the request, because it is a
            ' ByRef parameter.
            Dim results() As Object = Me.Invoke("GetLocations", New Object() {szUser, szDatabase, dstLocations, szErrorMessage})
            ' The caller's variable is reassigned to the DataSet taken from the reply. A reference
            ' kept to the DataSet that was passed in therefore does not see the returned rows.
            dstLocations = CType(results(1),System.Data.DataSet)
            szErrorMessage = CType(results(2),String)
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' dstLocations is only sent here. EndGetLocations hands back the returned DataSet.
        ''' </summary>
        Public Function BeginGetLocations(ByVal szUser As String, ByVal szDatabase As String, ByVal dstLocations As System.Data.DataSet, ByVal szErrorMessage As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("GetLocations", New Object() {szUser, szDatabase, dstLocations, szErrorMessage}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Slot 1 holds the DataSet and slot 2 holds the error message, the same layout as the
        ''' blocking GetLocations.
        ''' </summary>
        Public Function EndGetLocations(ByVal asyncResult As System.IAsyncResult, ByRef dstLocations As System.Data.DataSet, ByRef szErrorMessage As String) As Boolean
            Dim results() As Object = Me.EndInvoke(asyncResult)
            dstLocations = CType(results(1),System.Data.DataSet)
            szErrorMessage = CType(results(2),String)
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' szMessageID sits between the DataSet and the error message in the request, but it is
        ''' ByVal, so it gets no slot in the reply.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf/GetPalletList", RequestNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", ResponseNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetPalletList(ByVal szUser As String, ByVal szDatabase As String, ByRef dst As System.Data.DataSet, ByVal szMessageID As String, ByRef szErrorMessage As String) As Boolean
            ' Five values are sent. Of those, only dst and szErrorMessage return, so the reply has
            ' three items.
            Dim results() As Object = Me.Invoke("GetPalletList", New Object() {szUser, szDatabase, dst, szMessageID, szErrorMessage})
            dst = CType(results(1),System.Data.DataSet)
            szErrorMessage = CType(results(2),String)
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' The parameter order matches GetPalletList, so the request array is identical. Callback
        ''' and asyncState go to BeginInvoke outside that array.
        ''' </summary>
        Public Function BeginGetPalletList(ByVal szUser As String, ByVal szDatabase As String, ByVal dst As System.Data.DataSet, ByVal szMessageID As String, ByVal szErrorMessage As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("GetPalletList", New Object() {szUser, szDatabase, dst, szMessageID, szErrorMessage}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' The DataSet and message are copied from the reply. szMessageID was only sent and is not
        ''' returned.
        ''' </summary>
        Public Function EndGetPalletList(ByVal asyncResult As System.IAsyncResult, ByRef dst As System.Data.DataSet, ByRef szErrorMessage As String) As Boolean
            Dim results() As Object = Me.EndInvoke(asyncResult)
            dst = CType(results(1),System.Data.DataSet)
            szErrorMessage = CType(results(2),String)
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' The room data comes back as a single string rather than a DataSet. Any internal
        ''' structure of that string is decided by the service.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf/GetRFIDRooms", RequestNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", ResponseNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetRFIDRooms(ByVal szUser As String, ByVal szDatabase As String, ByRef szRooms As String, ByRef szErrorMessage As String) As Boolean
            ' szRooms is both sent and returned. Whatever the caller holds in it before the call
            ' goes out with the request.
            Dim results() As Object = Me.Invoke("GetRFIDRooms", New Object() {szUser, szDatabase, szRooms, szErrorMessage})
            szRooms = CType(results(1),String)
            szErrorMessage = CType(results(2),String)
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' The room string is only sent at this stage. The value returned by the service is read in
        ''' EndGetRFIDRooms.
        ''' </summary>
        Public Function BeginGetRFIDRooms(ByVal szUser As String, ByVal szDatabase As String, ByVal szRooms As String, ByVal szErrorMessage As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("GetRFIDRooms", New Object() {szUser, szDatabase, szRooms, szErrorMessage}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Reply layout is result, room string, error message. These are copied in that order into
        ''' the ByRef arguments.
        ''' </summary>
        Public Function EndGetRFIDRooms(ByVal asyncResult As System.IAsyncResult, ByRef szRooms As String, ByRef szErrorMessage As String) As Boolean
            Dim results() As Object = Me.EndInvoke(asyncResult)
            szRooms = CType(results(1),String)
            szErrorMessage = CType(results(2),String)
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Same signature shape as GetRFIDRooms: user, database, a ByRef string and a ByRef error
        ''' message. Only the action and operation name differ.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf/GetRoomQueryData", RequestNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", ResponseNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetRoomQueryData(ByVal szUser As String, ByVal szDatabase As String, ByRef szRooms As String, ByRef szErrorMessage As String) As Boolean
            ' The operation name string selects this method's SOAP metadata. Reusing another
            ' method's name would send the request to that other operation.
            Dim results() As Object = Me.Invoke("GetRoomQueryData", New Object() {szUser, szDatabase, szRooms, szErrorMessage})
            szRooms = CType(results(1),String)
            szErrorMessage = CType(results(2),String)
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' The asynchronous start for GetRoomQueryData. All four service arguments are passed
        ''' ByVal.
        ''' </summary>
        Public Function BeginGetRoomQueryData(ByVal szUser As String, ByVal szDatabase As String, ByVal szRooms As String, ByVal szErrorMessage As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("GetRoomQueryData", New Object() {szUser, szDatabase, szRooms, szErrorMessage}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Completes a BeginGetRoomQueryData call. Passing an IAsyncResult from a different
        ''' operation's Begin method mismatches the operation.
        ''' </summary>
        Public Function EndGetRoomQueryData(ByVal asyncResult As System.IAsyncResult, ByRef szRooms As String, ByRef szErrorMessage As String) As Boolean
            Dim results() As Object = Me.EndInvoke(asyncResult)
            szRooms = CType(results(1),String)
            szErrorMessage = CType(results(2),String)
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Row data returns through a parameter named szRooms. The parameter name in the request
        ''' follows the .NET name unless serializer attributes say otherwise.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf/GetRowQueryData", RequestNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", ResponseNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetRowQueryData(ByVal szUser As String, ByVal szDatabase As String, ByRef szRooms As String, ByRef szErrorMessage As String) As Boolean
            ' Built like the room queries. Only the operation name differs.
            Dim results() As Object = Me.Invoke("GetRowQueryData", New Object() {szUser, szDatabase, szRooms, szErrorMessage})
            szRooms = CType(results(1),String)
            szErrorMessage = CType(results(2),String)
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' The row string is only sent at this stage. EndGetRowQueryData returns the service's
        ''' value.
        ''' </summary>
        Public Function BeginGetRowQueryData(ByVal szUser As String, ByVal szDatabase As String, ByVal szRooms As String, ByVal szErrorMessage As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("GetRowQueryData", New Object() {szUser, szDatabase, szRooms, szErrorMessage}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' The string in slot 1 is the returned row data, even though the parameter is named
        ''' szRooms.
        ''' </summary>
        Public Function EndGetRowQueryData(ByVal asyncResult As System.IAsyncResult, ByRef szRooms As String, ByRef szErrorMessage As String) As Boolean
            Dim results() As Object = Me.EndInvoke(asyncResult)
            szRooms = CType(results(1),String)
            szErrorMessage = CType(results(2),String)
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' The pallet enquiry data travels in both directions as one string. The incoming value
        ''' replaces whatever the caller passed.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf/GetGarnevikPalletEnquiryData", RequestNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", ResponseNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetGarnevikPalletEnquiryData(ByVal szUser As String, ByVal szDatabase As String, ByRef szPalletData As String, ByRef szErrorMessage As String) As Boolean
            ' Four arguments are sent, and the reply returns three items: the result, the pallet
            ' data and the error message.
            Dim results() As Object = Me.Invoke("GetGarnevikPalletEnquiryData", New Object() {szUser, szDatabase, szPalletData, szErrorMessage})
            szPalletData = CType(results(1),String)
            szErrorMessage = CType(results(2),String)
            Return CType(results(0),Boolean)
        End Function
        
        Public Function BeginGetGarnevikPalletEnquiryData(ByVal szUser As String, ByVal szDatabase As String, ByVal szPalletData As String, ByVal szErrorMessage As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' The pallet data passed in is only sent. Its returned value comes back through
            ' EndGetGarnevikPalletEnquiryData.
            Return Me.BeginInvoke("GetGarnevikPalletEnquiryData", New Object() {szUser, szDatabase, szPalletData, szErrorMessage}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Reads slots 1 and 2 into the ByRef pallet data and error message, then returns the
        ''' Boolean from slot 0.
        ''' </summary>
        Public Function EndGetGarnevikPalletEnquiryData(ByVal asyncResult As System.IAsyncResult, ByRef szPalletData As String, ByRef szErrorMessage As String) As Boolean
            Dim results() As Object = Me.EndInvoke(asyncResult)
            szPalletData = CType(results(1),String)
            szErrorMessage = CType(results(2),String)
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Of the six parameters, only dstOrderDetails and szErrormessage are ByRef. szOrder and
        ''' szEnvelope are sent but never returned.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf/GetOrderSummary", RequestNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", ResponseNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetOrderSummary(ByVal szUser As String, ByVal szDatabase As String, ByVal szOrder As String, ByRef dstOrderDetails As System.Data.DataSet, ByVal szEnvelope As String, ByRef szErrormessage As String) As Boolean
            ' Array positions follow the declaration: order at index 2, DataSet at index 3,
            ' envelope at index 4, and so on.
            Dim results() As Object = Me.Invoke("GetOrderSummary", New Object() {szUser, szDatabase, szOrder, dstOrderDetails, szEnvelope, szErrormessage})
            ' Although the DataSet was at index 3 in the request, it is at index 1 in the reply,
            ' because only ByRef values are returned after the result.
            dstOrderDetails = CType(results(1),System.Data.DataSet)
            szErrormessage = CType(results(2),String)
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' All six service arguments are passed ByVal. The returned order details are collected by
        ''' EndGetOrderSummary.
        ''' </summary>
        Public Function BeginGetOrderSummary(ByVal szUser As String, ByVal szDatabase As String, ByVal szOrder As String, ByVal dstOrderDetails As System.Data.DataSet, ByVal szEnvelope As String, ByVal szErrormessage As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("GetOrderSummary", New Object() {szUser, szDatabase, szOrder, dstOrderDetails, szEnvelope, szErrormessage}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Reply layout is result, order-details DataSet, error message. This matches the blocking
        ''' GetOrderSummary.
        ''' </summary>
        Public Function EndGetOrderSummary(ByVal asyncResult As System.IAsyncResult, ByRef dstOrderDetails As System.Data.DataSet, ByRef szErrormessage As String) As Boolean
            Dim results() As Object = Me.EndInvoke(asyncResult)
            dstOrderDetails = CType(results(1),System.Data.DataSet)
            szErrormessage = CType(results(2),String)
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' The only operation here that sends no user or database argument. Its request carries
        ''' only the two ByRef values.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf/GetDatabaseNameList", RequestNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", ResponseNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetDatabaseNameList(ByRef dstDatabaseList As System.Data.DataSet, ByRef szErrorMessage As String) As Boolean
            ' The array has two elements. The DataSet passed in, which may be Nothing, is sent as
            ' the first.
            Dim results() As Object = Me.Invoke("GetDatabaseNameList", New Object() {dstDatabaseList, szErrorMessage})
            dstDatabaseList = CType(results(1),System.Data.DataSet)
            szErrorMessage = CType(results(2),String)
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' With no user or database, the request array holds only the DataSet and the message.
        ''' </summary>
        Public Function BeginGetDatabaseNameList(ByVal dstDatabaseList As System.Data.DataSet, ByVal szErrorMessage As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("GetDatabaseNameList", New Object() {dstDatabaseList, szErrorMessage}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' The returned DataSet replaces the caller's reference, as in the blocking version.
        ''' </summary>
        Public Function EndGetDatabaseNameList(ByVal asyncResult As System.IAsyncResult, ByRef dstDatabaseList As System.Data.DataSet, ByRef szErrorMessage As String) As Boolean
            Dim results() As Object = Me.EndInvoke(asyncResult)
            dstDatabaseList = CType(results(1),System.Data.DataSet)
            szErrorMessage = CType(results(2),String)
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' The img DataSet and the integer width and height are ByVal, so they are sent only.
        ''' szLOData and szErrorMessage are the values returned.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf/SendContainerLoadoutDataToKiwi", RequestNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", ResponseNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SendContainerLoadoutDataToKiwi(ByVal szEnvelope As String, ByVal img As System.Data.DataSet, ByVal width As Integer, ByVal height As Integer, ByVal szDatabase As String, ByVal szUser As String, ByRef szLOData As String, ByRef szErrorMessage As String) As Boolean
            ' Eight values are sent in declaration order, starting with the envelope string rather
            ' than the user.
            Dim results() As Object = Me.Invoke("SendContainerLoadoutDataToKiwi", New Object() {szEnvelope, img, width, height, szDatabase, szUser, szLOData, szErrorMessage})
            ' szLOData sits at index 6 in the request but at index 1 in the reply, because the six
            ' ByVal arguments before it are not returned.
            szLOData = CType(results(1),String)
            szErrorMessage = CType(results(2),String)
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Same argument order as SendContainerLoadoutDataToKiwi. BeginInvoke returns at once,
        ''' while the request, including the DataSet, is sent in the background.
        ''' </summary>
        Public Function BeginSendContainerLoadoutDataToKiwi(ByVal szEnvelope As String, ByVal img As System.Data.DataSet, ByVal width As Integer, ByVal height As Integer, ByVal szDatabase As String, ByVal szUser As String, ByVal szLOData As String, ByVal szErrorMessage As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("SendContainerLoadoutDataToKiwi", New Object() {szEnvelope, img, width, height, szDatabase, szUser, szLOData, szErrorMessage}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Copies the loadout string and error message from the reply. The image DataSet and sizes
        ''' are not echoed back.
        ''' </summary>
        Public Function EndSendContainerLoadoutDataToKiwi(ByVal asyncResult As System.IAsyncResult, ByRef szLOData As String, ByRef szErrorMessage As String) As Boolean
            Dim results() As Object = Me.EndInvoke(asyncResult)
            szLOData = CType(results(1),String)
            szErrorMessage = CType(results(2),String)
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' nSite is an eSite value passed ByVal. Its form in the request is decided by the
        ''' serializer from the eSite type.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf/GetMasterdata", RequestNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", ResponseNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetMasterdata(ByVal szUser As String, ByVal szDatabase As String, ByRef dstDataset As System.Data.DataSet, ByVal nSite As eSite, ByRef szErrorMessage As String) As Boolean
            ' The DataSet is sent first, and the site value travels after it in fourth position.
            Dim results() As Object = Me.Invoke("GetMasterdata", New Object() {szUser, szDatabase, dstDataset, nSite, szErrorMessage})
            dstDataset = CType(results(1),System.Data.DataSet)
            szErrorMessage = CType(results(2),String)
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Same argument order as GetMasterdata. dstDataset is only sent here.
        ''' </summary>
        Public Function BeginGetMasterdata(ByVal szUser As String, ByVal szDatabase As String, ByVal dstDataset As System.Data.DataSet, ByVal nSite As eSite, ByVal szErrorMessage As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("GetMasterdata", New Object() {szUser, szDatabase, dstDataset, nSite, szErrorMessage}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' The master-data DataSet in slot 1 becomes the caller's dstDataset.
        ''' </summary>
        Public Function EndGetMasterdata(ByVal asyncResult As System.IAsyncResult, ByRef dstDataset As System.Data.DataSet, ByRef szErrorMessage As String) As Boolean
            Dim results() As Object = Me.EndInvoke(asyncResult)
            dstDataset = CType(results(1),System.Data.DataSet)
            szErrorMessage = CType(results(2),String)
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Two enum arguments, site and receipt type, are sent ByVal. lDocketBinCount is a Long in
        ''' both directions.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf/ScanBin", RequestNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", ResponseNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ScanBin(ByVal szUser As String, ByVal szDatabase As String, ByVal szBinData As String, ByVal nSite As eSite, ByVal nReceiptType As eReceiptType, ByRef lDocketBinCount As Long, ByRef szErrorMessage As String) As Boolean
            ' The caller's current count is sent along with the bin data, and the service's count
            ' replaces it.
            Dim results() As Object = Me.Invoke("ScanBin", New Object() {szUser, szDatabase, szBinData, nSite, nReceiptType, lDocketBinCount, szErrorMessage})
            ' CType to Long converts the boxed reply value. A Nothing here would give 0.
            lDocketBinCount = CType(results(1),Long)
            szErrorMessage = CType(results(2),String)
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' The count is only sent at this stage. EndScanBin returns the updated value.
        ''' </summary>
        Public Function BeginScanBin(ByVal szUser As String, ByVal szDatabase As String, ByVal szBinData As String, ByVal nSite As eSite, ByVal nReceiptType As eReceiptType, ByVal lDocketBinCount As Long, ByVal szErrorMessage As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("ScanBin", New Object() {szUser, szDatabase, szBinData, nSite, nReceiptType, lDocketBinCount, szErrorMessage}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Reply layout is result, count, error message. The count is copied first.
        ''' </summary>
        Public Function EndScanBin(ByVal asyncResult As System.IAsyncResult, ByRef lDocketBinCount As Long, ByRef szErrorMessage As String) As Boolean
            Dim results() As Object = Me.EndInvoke(asyncResult)
            lDocketBinCount = CType(results(1),Long)
            szErrorMessage = CType(results(2),String)
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' The receipt number comes back through the ByRef szReceiptNo. Its incoming value is also
        ''' sent.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf/GetReceiptNumber", RequestNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", ResponseNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetReceiptNumber(ByVal szUser As String, ByVal szDatabase As String, ByRef szReceiptNo As String, ByRef szErrorMessage As String) As Boolean
            ' Four arguments are sent, and the reply carries three items: result, receipt number,
            ' error message.
            Dim results() As Object = Me.Invoke("GetReceiptNumber", New Object() {szUser, szDatabase, szReceiptNo, szErrorMessage})
            szReceiptNo = CType(results(1),String)
            szErrorMessage = CType(results(2),String)
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Starts GetReceiptNumber asynchronously. The receipt number and message passed here are
        ''' only sent, and the returned values are not read in this method.
        ''' </summary>
        Public Function BeginGetReceiptNumber(ByVal szUser As String, ByVal szDatabase As String, ByVal szReceiptNo As String, ByVal szErrorMessage As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("GetReceiptNumber", New Object() {szUser, szDatabase, szReceiptNo, szErrorMessage}, callback, asyncState)
        End Function
        
    End Class
    
End Namespace

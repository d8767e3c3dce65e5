' Gives the program a typed client for a remote SOAP web service that handles pallet, envelope,
' order, logon, hold and e-mail operations. Each operation comes as a blocking method plus a
' Begin/End pair for asynchronous use, and all of them go through the inherited Invoke,
' BeginInvoke and EndInvoke calls. Every call packs its parameters into an object array in
' signature order and gets back an object array: element 0 is the Boolean result, and the ByRef
' values follow in declaration order. The only state the calls share is the inherited connection
' settings, such as Url, which the constructor fills with a default endpoint.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace localhost1
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="KiwiPpcRfSoap", [Namespace]:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf")>  _
    Partial Public Class KiwiPpcRf
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Sets up the proxy with a default endpoint. Nothing is sent until an operation method is
        ''' called, so callers can change Url first to reach a different server.
        ''' </summary>
        Public Sub New()
            MyBase.New
            ' Every operation on this instance posts to this address unless the caller reassigns
            ' Url before calling. Later calls use the new value.
            Me.Url = "http://localhost/KiwiPpcRfServer/KiwiPpcRfServer.asmx"
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf/GetPalletPackTypes", RequestNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", ResponseNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetPalletPackTypes(ByVal szUser As String, ByVal szDatabase As String, ByVal szPalletNumber As String, ByRef dst As System.Data.DataSet, ByRef szErrorMessage As String) As Boolean
            ' Invoke finds the SoapDocumentMethod attribute by the proxy method name, so this
            ' string must match the Visual Basic method name exactly. The array must follow the
            ' parameter order, because Invoke maps it by position. The ByRef dataset and message
            ' are sent as input as well. A SOAP fault or transport failure is raised as an
            ' exception and does not come back as False.
            Dim results() As Object = Me.Invoke("GetPalletPackTypes", New Object() {szUser, szDatabase, szPalletNumber, dst, szErrorMessage})
            ' The results array holds only the return value and the ByRef parameters. Here that is
            ' {result, dst, szErrorMessage}, so the dataset is at index 1 and the message at index
            ' 2.
            dst = CType(results(1),System.Data.DataSet)
            szErrorMessage = CType(results(2),String)
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Function BeginGetPalletPackTypes(ByVal szUser As String, ByVal szDatabase As String, ByVal szPalletNumber As String, ByVal dst As System.Data.DataSet, ByVal szErrorMessage As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' The ByRef parameters become ByVal here because their returned values can only be
            ' read through EndGetPalletPackTypes. The callback and asyncState go to BeginInvoke
            ' unchanged.
            Return Me.BeginInvoke("GetPalletPackTypes", New Object() {szUser, szDatabase, szPalletNumber, dst, szErrorMessage}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndGetPalletPackTypes(ByVal asyncResult As System.IAsyncResult, ByRef dst As System.Data.DataSet, ByRef szErrorMessage As String) As Boolean
            ' EndInvoke blocks until the matching Begin call finishes and raises any fault from
            ' it. The asyncResult must be the one that BeginGetPalletPackTypes returned.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' The indexes match the blocking GetPalletPackTypes because the response layout is the
            ' same.
            dst = CType(results(1),System.Data.DataSet)
            szErrorMessage = CType(results(2),String)
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf/ChangePalletPackType", RequestNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", ResponseNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ChangePalletPackType(ByVal szUser As String, ByVal szDatabase As String, ByVal szPalletData As String, ByRef szErrorMessage As String) As Boolean
            ' This operation sends four values but only szErrorMessage is ByRef, so the response
            ' holds just the Boolean and that message.
            Dim results() As Object = Me.Invoke("ChangePalletPackType", New Object() {szUser, szDatabase, szPalletData, szErrorMessage})
            ' With no dataset output, the message sits at index 1 instead of index 2.
            szErrorMessage = CType(results(1),String)
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Function BeginChangePalletPackType(ByVal szUser As String, ByVal szDatabase As String, ByVal szPalletData As String, ByVal szErrorMessage As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' The message goes out as its current value. The server's reply can only be read
            ' through EndChangePalletPackType.
            Return Me.BeginInvoke("ChangePalletPackType", New Object() {szUser, szDatabase, szPalletData, szErrorMessage}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndChangePalletPackType(ByVal asyncResult As System.IAsyncResult, ByRef szErrorMessage As String) As Boolean
            ' Index 1 is the error message and index 0 is the result, the same layout as the
            ' blocking ChangePalletPackType.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            szErrorMessage = CType(results(1),String)
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf/GetCoolstoreLoadPlanData", RequestNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", ResponseNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetCoolstoreLoadPlanData(ByVal szUser As String, ByVal szDatabase As String, ByRef dst As System.Data.DataSet, ByVal szFilters As String, ByRef szErrorMessage As String) As Boolean
            ' In the request the dataset comes before szFilters, but szFilters is ByVal and does
            ' not appear in the response. Input positions and result indexes therefore differ.
            Dim results() As Object = Me.Invoke("GetCoolstoreLoadPlanData", New Object() {szUser, szDatabase, dst, szFilters, szErrorMessage})
            ' The results are {result, dst, szErrorMessage}: the dataset was fourth of five inputs
            ' but is at index 1 here.
            dst = CType(results(1),System.Data.DataSet)
            szErrorMessage = CType(results(2),String)
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Function BeginGetCoolstoreLoadPlanData(ByVal szUser As String, ByVal szDatabase As String, ByVal dst As System.Data.DataSet, ByVal szFilters As String, ByVal szErrorMessage As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Argument order must stay the same as the blocking GetCoolstoreLoadPlanData, because
            ' both calls look up the same attribute and map parameters by position.
            Return Me.BeginInvoke("GetCoolstoreLoadPlanData", New Object() {szUser, szDatabase, dst, szFilters, szErrorMessage}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndGetCoolstoreLoadPlanData(ByVal asyncResult As System.IAsyncResult, ByRef dst As System.Data.DataSet, ByRef szErrorMessage As String) As Boolean
            ' The response carries no szFilters, so the indexes are the same as in the other
            ' single-dataset operations.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            dst = CType(results(1),System.Data.DataSet)
            szErrorMessage = CType(results(2),String)
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf/EmailErrorToVelleviks", RequestNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", ResponseNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function EmailErrorToVelleviks(ByVal szUser As String, ByVal szMessage As String, ByVal szErrorMessage As String) As Boolean
            ' All three parameters are ByVal, so the response holds nothing but the result. A
            ' message set by the server is not passed back to the caller.
            Dim results() As Object = Me.Invoke("EmailErrorToVelleviks", New Object() {szUser, szMessage, szErrorMessage})
            ' CType takes the Boolean in element 0. If that element were Nothing, Visual Basic
            ' would convert it to False.
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Function BeginEmailErrorToVelleviks(ByVal szUser As String, ByVal szMessage As String, ByVal szErrorMessage As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' The Begin and blocking forms share the operation name string. Renaming the blocking
            ' method without changing this string would make both calls fail to resolve.
            Return Me.BeginInvoke("EmailErrorToVelleviks", New Object() {szUser, szMessage, szErrorMessage}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndEmailErrorToVelleviks(ByVal asyncResult As System.IAsyncResult) As Boolean
            ' The results array has only one element here, so reading index 1 would go out of
            ' range.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf/TestEmailToVelleviks", RequestNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", ResponseNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function TestEmailToVelleviks(ByVal szUser As String, ByVal szSite As String, ByVal szEmailAddress As String, ByVal szMessage As String, ByVal szErrorMessage As String) As Boolean
            ' This call has the same shape as EmailErrorToVelleviks, with an explicit site and
            ' address. Again only the Boolean comes back, and the szErrorMessage argument is sent
            ' but never updated.
            Dim results() As Object = Me.Invoke("TestEmailToVelleviks", New Object() {szUser, szSite, szEmailAddress, szMessage, szErrorMessage})
            ' The same single-element layout as the error-email call, so only index 0 is valid.
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Function BeginTestEmailToVelleviks(ByVal szUser As String, ByVal szSite As String, ByVal szEmailAddress As String, ByVal szMessage As String, ByVal szErrorMessage As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Five values are sent, and the callback later gets an IAsyncResult to pass to
            ' EndTestEmailToVelleviks.
            Return Me.BeginInvoke("TestEmailToVelleviks", New Object() {szUser, szSite, szEmailAddress, szMessage, szErrorMessage}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndTestEmailToVelleviks(ByVal asyncResult As System.IAsyncResult) As Boolean
            ' EndInvoke raises here any exception from the asynchronous call instead of returning
            ' False.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf/RemovePalletFromEnvelope", RequestNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", ResponseNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function RemovePalletFromEnvelope(ByVal szUser As String, ByVal szDatabase As String, ByVal szEnvelope As String, ByVal szDeliveryRequest As String, ByVal szPalletNumber As String, ByRef dstMessages As System.Data.DataSet, ByRef szErrorMessage As String) As Boolean
            ' Seven values go out. Only dstMessages and szErrorMessage are ByRef, so the response
            ' has three elements.
            Dim results() As Object = Me.Invoke("RemovePalletFromEnvelope", New Object() {szUser, szDatabase, szEnvelope, szDeliveryRequest, szPalletNumber, dstMessages, szErrorMessage})
            ' The results are {result, dstMessages, szErrorMessage}. Whatever the caller passed in
            ' as dstMessages is replaced by the dataset the server returns.
            dstMessages = CType(results(1),System.Data.DataSet)
            szErrorMessage = CType(results(2),String)
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Function BeginRemovePalletFromEnvelope(ByVal szUser As String, ByVal szDatabase As String, ByVal szEnvelope As String, ByVal szDeliveryRequest As String, ByVal szPalletNumber As String, ByVal dstMessages As System.Data.DataSet, ByVal szErrorMessage As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' The array mirrors the blocking RemovePalletFromEnvelope in position and count,
            ' because both calls map parameters by position.
            Return Me.BeginInvoke("RemovePalletFromEnvelope", New Object() {szUser, szDatabase, szEnvelope, szDeliveryRequest, szPalletNumber, dstMessages, szErrorMessage}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndRemovePalletFromEnvelope(ByVal asyncResult As System.IAsyncResult, ByRef dstMessages As System.Data.DataSet, ByRef szErrorMessage As String) As Boolean
            ' Call this once per Begin call with its IAsyncResult. The returned dataset and
            ' message are written to the ByRef arguments before the Boolean is returned.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            dstMessages = CType(results(1),System.Data.DataSet)
            szErrorMessage = CType(results(2),String)
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf/AddPalletToEnvelope", RequestNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", ResponseNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function AddPalletToEnvelope(ByVal szUser As String, ByVal szDatabase As String, ByVal szEnvelope As String, ByVal szDeliveryRequest As String, ByVal szPalletNumber As String, ByRef szStatus As String, ByVal nValidationLevel As Integer, ByRef dstMessages As System.Data.DataSet, ByRef szErrorMessage As String) As Boolean
            ' Nine values are sent, but nValidationLevel and the ByVal identifiers are not
            ' returned. The response is {result, szStatus, dstMessages, szErrorMessage}.
            Dim results() As Object = Me.Invoke("AddPalletToEnvelope", New Object() {szUser, szDatabase, szEnvelope, szDeliveryRequest, szPalletNumber, szStatus, nValidationLevel, dstMessages, szErrorMessage})
            ' szStatus was sixth of the inputs and is at index 1 of the results. nValidationLevel,
            ' sent between szStatus and dstMessages, is skipped, so dstMessages is at index 2 and
            ' the message at index 3.
            szStatus = CType(results(1),String)
            dstMessages = CType(results(2),System.Data.DataSet)
            szErrorMessage = CType(results(3),String)
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Function BeginAddPalletToEnvelope(ByVal szUser As String, ByVal szDatabase As String, ByVal szEnvelope As String, ByVal szDeliveryRequest As String, ByVal szPalletNumber As String, ByVal szStatus As String, ByVal nValidationLevel As Integer, ByVal dstMessages As System.Data.DataSet, ByVal szErrorMessage As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' szStatus and nValidationLevel go out in the same positions as in the blocking call.
            ' Their returned values are read through EndAddPalletToEnvelope.
            Return Me.BeginInvoke("AddPalletToEnvelope", New Object() {szUser, szDatabase, szEnvelope, szDeliveryRequest, szPalletNumber, szStatus, nValidationLevel, dstMessages, szErrorMessage}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndAddPalletToEnvelope(ByVal asyncResult As System.IAsyncResult, ByRef szStatus As String, ByRef dstMessages As System.Data.DataSet, ByRef szErrorMessage As String) As Boolean
            ' This method has three ByRef outputs in the same order as the blocking call, so
            ' indexes 1 to 3 map the same way.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            szStatus = CType(results(1),String)
            dstMessages = CType(results(2),System.Data.DataSet)
            szErrorMessage = CType(results(3),String)
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf/GetEnvelope", RequestNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", ResponseNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetEnvelope(ByVal szUser As String, ByVal szDatabase As String, ByVal szEnvelope As String, ByRef dstEnvelope As System.Data.DataSet, ByVal bFullPalletCheck As Boolean, ByRef szErrorMessage As String) As Boolean
            ' bFullPalletCheck sits between the dataset and the message but is ByVal. The response
            ' is therefore {result, dstEnvelope, szErrorMessage}.
            Dim results() As Object = Me.Invoke("GetEnvelope", New Object() {szUser, szDatabase, szEnvelope, dstEnvelope, bFullPalletCheck, szErrorMessage})
            ' The envelope dataset replaces whatever the caller passed in. Only the server's copy
            ' is kept.
            dstEnvelope = CType(results(1),System.Data.DataSet)
            szErrorMessage = CType(results(2),String)
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Function BeginGetEnvelope(ByVal szUser As String, ByVal szDatabase As String, ByVal szEnvelope As String, ByVal dstEnvelope As System.Data.DataSet, ByVal bFullPalletCheck As Boolean, ByVal szErrorMessage As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' The order must stay the same as the blocking GetEnvelope, with bFullPalletCheck as
            ' the fifth element.
            Return Me.BeginInvoke("GetEnvelope", New Object() {szUser, szDatabase, szEnvelope, dstEnvelope, bFullPalletCheck, szErrorMessage}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndGetEnvelope(ByVal asyncResult As System.IAsyncResult, ByRef dstEnvelope As System.Data.DataSet, ByRef szErrorMessage As String) As Boolean
            ' The indexes match the blocking call because bFullPalletCheck is not returned.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            dstEnvelope = CType(results(1),System.Data.DataSet)
            szErrorMessage = CType(results(2),String)
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf/GetOrder", RequestNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", ResponseNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetOrder(ByVal szUser As String, ByVal szDatabase As String, ByVal szOrder As String, ByRef dstOrder As System.Data.DataSet, ByRef szErrorMessage As String) As Boolean
            ' This uses the same five-value layout as GetPalletPackTypes, with the order
            ' identifier in third place and the dataset as the first output.
            Dim results() As Object = Me.Invoke("GetOrder", New Object() {szUser, szDatabase, szOrder, dstOrder, szErrorMessage})
            ' The results are {result, dstOrder, szErrorMessage}.
            dstOrder = CType(results(1),System.Data.DataSet)
            szErrorMessage = CType(results(2),String)
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Function BeginGetOrder(ByVal szUser As String, ByVal szDatabase As String, ByVal szOrder As String, ByVal dstOrder As System.Data.DataSet, ByVal szErrorMessage As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' The arguments are sent as given. The order dataset returned by the server is read
            ' through EndGetOrder.
            Return Me.BeginInvoke("GetOrder", New Object() {szUser, szDatabase, szOrder, dstOrder, szErrorMessage}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndGetOrder(ByVal asyncResult As System.IAsyncResult, ByRef dstOrder As System.Data.DataSet, ByRef szErrorMessage As String) As Boolean
            ' This blocks until the asynchronous GetOrder finishes and unpacks the same
            ' three-element results.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            dstOrder = CType(results(1),System.Data.DataSet)
            szErrorMessage = CType(results(2),String)
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf/ProcessLogon", RequestNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", ResponseNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ProcessLogon(ByVal szUser As String, ByVal szPassword As String, ByVal szDatabase As String, ByRef nSecurity As Integer, ByRef szVersion As String, ByVal szIPAddress As String, ByRef bUseZIPFirstPallet As Boolean, ByRef szErrorMessage As String) As Boolean
            ' Eight values go out, and four of them are ByRef, so the response has five elements.
            ' The password and IP address are sent but not returned.
            Dim results() As Object = Me.Invoke("ProcessLogon", New Object() {szUser, szPassword, szDatabase, nSecurity, szVersion, szIPAddress, bUseZIPFirstPallet, szErrorMessage})
            ' For the results {result, nSecurity, szVersion, bUseZIPFirstPallet, szErrorMessage},
            ' the indexes run from 1 to 4. szIPAddress, the sixth input, is skipped, which is why
            ' the Boolean flag comes from index 3.
            nSecurity = CType(results(1),Integer)
            szVersion = CType(results(2),String)
            bUseZIPFirstPallet = CType(results(3),Boolean)
            szErrorMessage = CType(results(4),String)
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Function BeginProcessLogon(ByVal szUser As String, ByVal szPassword As String, ByVal szDatabase As String, ByVal nSecurity As Integer, ByVal szVersion As String, ByVal szIPAddress As String, ByVal bUseZIPFirstPallet As Boolean, ByVal szErrorMessage As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' The ByRef values of the blocking call go out as ByVal. The caller gets the security
            ' level, version and flag only from EndProcessLogon.
            Return Me.BeginInvoke("ProcessLogon", New Object() {szUser, szPassword, szDatabase, nSecurity, szVersion, szIPAddress, bUseZIPFirstPallet, szErrorMessage}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndProcessLogon(ByVal asyncResult As System.IAsyncResult, ByRef nSecurity As Integer, ByRef szVersion As String, ByRef bUseZIPFirstPallet As Boolean, ByRef szErrorMessage As String) As Boolean
            ' EndProcessLogon fills all four outputs in the same index order as ProcessLogon
            ' before returning the result.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            nSecurity = CType(results(1),Integer)
            szVersion = CType(results(2),String)
            bUseZIPFirstPallet = CType(results(3),Boolean)
            szErrorMessage = CType(results(4),String)
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf/ProcessLogout", RequestNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", ResponseNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ProcessLogout(ByVal szUser As String, ByVal szDatabase As String, ByRef szErrorMessage As String) As Boolean
            ' Only szErrorMessage is ByRef, so the response is {result, szErrorMessage}.
            Dim results() As Object = Me.Invoke("ProcessLogout", New Object() {szUser, szDatabase, szErrorMessage})
            szErrorMessage = CType(results(1),String)
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Function BeginProcessLogout(ByVal szUser As String, ByVal szDatabase As String, ByVal szErrorMessage As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Three values are sent. The message the server returns is read through
            ' EndProcessLogout.
            Return Me.BeginInvoke("ProcessLogout", New Object() {szUser, szDatabase, szErrorMessage}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndProcessLogout(ByVal asyncResult As System.IAsyncResult, ByRef szErrorMessage As String) As Boolean
            ' The layout is the same two-element one as the blocking ProcessLogout.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            szErrorMessage = CType(results(1),String)
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf/ApplyHJHold", RequestNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", ResponseNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ApplyHJHold(ByVal szUser As String, ByVal szDatabase As String, ByVal szPalletNumber As String, ByRef bSkipValidation As Boolean, ByRef szErrorMessage As String) As Boolean
            ' bSkipValidation is ByRef, so its input value is sent and the server can change it.
            ' The response is {result, bSkipValidation, szErrorMessage}.
            Dim results() As Object = Me.Invoke("ApplyHJHold", New Object() {szUser, szDatabase, szPalletNumber, bSkipValidation, szErrorMessage})
            ' The flag the caller passed is overwritten with the server's value at index 1.
            bSkipValidation = CType(results(1),Boolean)
            szErrorMessage = CType(results(2),String)
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Function BeginApplyHJHold(ByVal szUser As String, ByVal szDatabase As String, ByVal szPalletNumber As String, ByVal bSkipValidation As Boolean, ByVal szErrorMessage As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' The flag is sent as its current value. The server's updated flag is read through
            ' EndApplyHJHold.
            Return Me.BeginInvoke("ApplyHJHold", New Object() {szUser, szDatabase, szPalletNumber, bSkipValidation, szErrorMessage}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndApplyHJHold(ByVal asyncResult As System.IAsyncResult, ByRef bSkipValidation As Boolean, ByRef szErrorMessage As String) As Boolean
            ' The two outputs are unpacked in the same order as ApplyHJHold, with the flag at
            ' index 1 and the message at index 2.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            bSkipValidation = CType(results(1),Boolean)
            szErrorMessage = CType(results(2),String)
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf/ApplyInternalHold", RequestNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", ResponseNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ApplyInternalHold(ByVal szUser As String, ByVal szTagData As String, ByVal eType As InternalHoldType, ByRef szErrorMessage As String) As Boolean
            ' eType is sent as an enumeration value. Only szErrorMessage is ByRef, so the response
            ' is {result, szErrorMessage}.
            Dim results() As Object = Me.Invoke("ApplyInternalHold", New Object() {szUser, szTagData, eType, szErrorMessage})
            szErrorMessage = CType(results(1),String)
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Function BeginApplyInternalHold(ByVal szUser As String, ByVal szTagData As String, ByVal eType As InternalHoldType, ByVal szErrorMessage As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' This starts the asynchronous call with the same four-value array as the blocking
            ' ApplyInternalHold. The callback gets the IAsyncResult for this call.
            Return Me.BeginInvoke("ApplyInternalHold", New Object() {szUser, szTagData, eType, szErrorMessage}, callback, asyncState)
        End Function
        
    End Class
    
End Namespace

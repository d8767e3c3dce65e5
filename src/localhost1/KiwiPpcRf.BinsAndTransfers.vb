' A SOAP client proxy for the bins, receipts, trucks, maturity, file-upload and pallet-transfer
' operations of a remote web service. Each operation uses the same pattern. A synchronous method
' sends every parameter through Invoke, then copies the response back: element 0 is the Boolean
' result, and the following elements are the ByRef values in declaration order. A Begin method
' starts the same request on a background call and returns an IAsyncResult. The matching End
' method must later be given that IAsyncResult; it unpacks the results exactly as the synchronous
' method does. No state is shared between calls beyond the inherited connection settings of
' SoapHttpClientProtocol.
Option Strict Off
Option Explicit On

Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace localhost1
    
    Partial Public Class KiwiPpcRf
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Completes an asynchronous receipt-number request started on this proxy. EndInvoke waits
        ''' if the response has not yet arrived, rethrows any SOAP fault or transport error from the
        ''' call, and returns the response values as an object array.
        ''' </summary>
        Public Overloads Function EndGetReceiptNumber(ByVal asyncResult As System.IAsyncResult, ByRef szReceiptNo As String, ByRef szErrorMessage As String) As Boolean
            Dim results() As Object = CType(Me.EndInvoke(asyncResult),Object())
            ' The response array puts the return flag at index 0. The two outputs follow in the
            ' order they appear in the signature, so the receipt number is at index 1 and the
            ' error text at index 2.
            szReceiptNo = CType(results(1),String)
            szErrorMessage = CType(results(2),String)
            EndGetReceiptNumber = CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Invoke locates this method's SOAP metadata by the method name string it is given, so
        ''' renaming GetBinList also requires changing the "GetBinList" literal below. The attribute
        ''' fixes document-literal wrapped encoding, so parameter names become element names in the
        ''' request.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf/GetBinList", RequestNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", ResponseNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetBinList(ByVal szUser As String, ByVal szDatabase As String, ByRef dstDataset As System.Data.DataSet, ByVal szReceiptNo As String, ByVal nSite As eSite, ByRef szErrorMessage As String) As Boolean
            ' The argument array must list every parameter in signature order, including ByRef
            ' ones such as dstDataset and szErrorMessage. Their current values are serialized into
            ' the request along with the true inputs.
            Dim results() As Object = Me.Invoke("GetBinList", New Object() {szUser, szDatabase, dstDataset, szReceiptNo, nSite, szErrorMessage})
            ' Of the six parameters only dstDataset and szErrorMessage are ByRef. They come back
            ' as indices 1 and 2, and the caller's variables are overwritten with the server's
            ' values.
            dstDataset = CType(results(1),System.Data.DataSet)
            szErrorMessage = CType(results(2),String)
            ' Assigning to the function name sets the return value; the Boolean flag reported by
            ' the server is the call's success indicator.
            GetBinList = CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Every parameter is ByVal here because the request only carries values out. The dataset
        ''' and error text arrive later through EndGetBinList, and callback runs when the response
        ''' is ready, with asyncState available through the IAsyncResult.
        ''' </summary>
        Public Function BeginGetBinList(ByVal szUser As String, ByVal szDatabase As String, ByVal dstDataset As System.Data.DataSet, ByVal szReceiptNo As String, ByVal nSite As eSite, ByVal szErrorMessage As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("GetBinList", New Object() {szUser, szDatabase, dstDataset, szReceiptNo, nSite, szErrorMessage}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' The IAsyncResult must come from BeginGetBinList on this proxy, because the casts below
        ''' assume a DataSet at index 1 and a String at index 2.
        ''' </summary>
        Public Overloads Function EndGetBinList(ByVal asyncResult As System.IAsyncResult, ByRef dstDataset As System.Data.DataSet, ByRef szErrorMessage As String) As Boolean
            Dim results() As Object = CType(Me.EndInvoke(asyncResult),Object())
            dstDataset = CType(results(1),System.Data.DataSet)
            szErrorMessage = CType(results(2),String)
            EndGetBinList = CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Same request shape as GetBinList, but without the site argument, so five values are sent
        ''' instead of six.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf/GetBinSummary", RequestNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", ResponseNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetBinSummary(ByVal szUser As String, ByVal szDatabase As String, ByRef dstDataset As System.Data.DataSet, ByVal szReceiptNo As String, ByRef szErrorMessage As String) As Boolean
            ' The order is user, database, dataset, receipt number, error text; this must stay
            ' aligned with the parameter list for the XML element order to match.
            Dim results() As Object = Me.Invoke("GetBinSummary", New Object() {szUser, szDatabase, dstDataset, szReceiptNo, szErrorMessage})
            ' The dataset comes back at index 1 and replaces whatever the caller passed in
            ' dstDataset.
            dstDataset = CType(results(1),System.Data.DataSet)
            szErrorMessage = CType(results(2),String)
            GetBinSummary = CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Starts GetBinSummary without blocking; pair it with EndGetBinSummary to read the dataset
        ''' and error text.
        ''' </summary>
        Public Function BeginGetBinSummary(ByVal szUser As String, ByVal szDatabase As String, ByVal dstDataset As System.Data.DataSet, ByVal szReceiptNo As String, ByVal szErrorMessage As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("GetBinSummary", New Object() {szUser, szDatabase, dstDataset, szReceiptNo, szErrorMessage}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Mirrors the synchronous GetBinSummary unpacking, so the index positions must change
        ''' together if the service's outputs change.
        ''' </summary>
        Public Overloads Function EndGetBinSummary(ByVal asyncResult As System.IAsyncResult, ByRef dstDataset As System.Data.DataSet, ByRef szErrorMessage As String) As Boolean
            Dim results() As Object = CType(Me.EndInvoke(asyncResult),Object())
            dstDataset = CType(results(1),System.Data.DataSet)
            szErrorMessage = CType(results(2),String)
            EndGetBinSummary = CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' szReceiptNo is ByRef, so it is both sent to the server and replaced by the server's
        ''' returned value.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf/PrintReceipt", RequestNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", ResponseNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function PrintReceipt(ByVal szUser As String, ByVal szDatabase As String, ByRef szReceiptNo As String, ByRef szErrorMessage As String) As Boolean
            ' The receipt number is sent with its current value; the response then supplies the
            ' value written back at index 1.
            Dim results() As Object = Me.Invoke("PrintReceipt", New Object() {szUser, szDatabase, szReceiptNo, szErrorMessage})
            ' After this line the caller's receipt number holds what the server returned, not
            ' necessarily what was passed in.
            szReceiptNo = CType(results(1),String)
            szErrorMessage = CType(results(2),String)
            PrintReceipt = CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' The receipt number goes out by value here; the server's version is only available
        ''' through EndPrintReceipt.
        ''' </summary>
        Public Function BeginPrintReceipt(ByVal szUser As String, ByVal szDatabase As String, ByVal szReceiptNo As String, ByVal szErrorMessage As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("PrintReceipt", New Object() {szUser, szDatabase, szReceiptNo, szErrorMessage}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Restores the returned receipt number at index 1 and the error text at index 2, as
        ''' PrintReceipt does.
        ''' </summary>
        Public Overloads Function EndPrintReceipt(ByVal asyncResult As System.IAsyncResult, ByRef szReceiptNo As String, ByRef szErrorMessage As String) As Boolean
            Dim results() As Object = CType(Me.EndInvoke(asyncResult),Object())
            szReceiptNo = CType(results(1),String)
            szErrorMessage = CType(results(2),String)
            EndPrintReceipt = CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Only szErrorMessage is ByRef, so the response carries just two values.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf/DeleteBin", RequestNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", ResponseNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DeleteBin(ByVal szUser As String, ByVal szDatabase As String, ByVal szReceiptNo As String, ByVal szGrower As String, ByVal szBinNumber As String, ByVal nSite As eSite, ByRef szErrorMessage As String) As Boolean
            ' Seven values are sent: user, database, receipt, grower, bin number, site and error
            ' text, in that order.
            Dim results() As Object = Me.Invoke("DeleteBin", New Object() {szUser, szDatabase, szReceiptNo, szGrower, szBinNumber, nSite, szErrorMessage})
            ' With a single ByRef parameter, the error text sits at index 1 rather than 2, unlike
            ' the dataset-returning operations.
            szErrorMessage = CType(results(1),String)
            DeleteBin = CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Pair with EndDeleteBin, which reads only the flag and error text.
        ''' </summary>
        Public Function BeginDeleteBin(ByVal szUser As String, ByVal szDatabase As String, ByVal szReceiptNo As String, ByVal szGrower As String, ByVal szBinNumber As String, ByVal nSite As eSite, ByVal szErrorMessage As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("DeleteBin", New Object() {szUser, szDatabase, szReceiptNo, szGrower, szBinNumber, nSite, szErrorMessage}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Index 1 holds the error text, because DeleteBin has no other output.
        ''' </summary>
        Public Overloads Function EndDeleteBin(ByVal asyncResult As System.IAsyncResult, ByRef szErrorMessage As String) As Boolean
            Dim results() As Object = CType(Me.EndInvoke(asyncResult),Object())
            szErrorMessage = CType(results(1),String)
            EndDeleteBin = CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Despite its prefix, EndTruck is an ordinary synchronous operation. Its asynchronous pair
        ''' is therefore BeginEndTruck and EndEndTruck.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf/EndTruck", RequestNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", ResponseNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function EndTruck(ByVal szUser As String, ByVal szDatabase As String, ByVal szDocketNumber As String, ByVal nSite As eSite, ByRef dst As System.Data.DataSet, ByRef szErrorMessage As String) As Boolean
            ' The docket number and site are inputs only; dst and szErrorMessage are sent and then
            ' overwritten from the response.
            Dim results() As Object = Me.Invoke("EndTruck", New Object() {szUser, szDatabase, szDocketNumber, nSite, dst, szErrorMessage})
            ' The dataset at index 1 replaces the caller's dst reference.
            dst = CType(results(1),System.Data.DataSet)
            szErrorMessage = CType(results(2),String)
            EndTruck = CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Starts the EndTruck operation; results are collected with EndEndTruck, not with
        ''' EndTruck, which would issue a new synchronous request.
        ''' </summary>
        Public Function BeginEndTruck(ByVal szUser As String, ByVal szDatabase As String, ByVal szDocketNumber As String, ByVal nSite As eSite, ByVal dst As System.Data.DataSet, ByVal szErrorMessage As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("EndTruck", New Object() {szUser, szDatabase, szDocketNumber, nSite, dst, szErrorMessage}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' The doubled name is the End half of the EndTruck operation; it unpacks the dataset at
        ''' index 1 and the error text at index 2.
        ''' </summary>
        Public Overloads Function EndEndTruck(ByVal asyncResult As System.IAsyncResult, ByRef dst As System.Data.DataSet, ByRef szErrorMessage As String) As Boolean
            Dim results() As Object = CType(Me.EndInvoke(asyncResult),Object())
            dst = CType(results(1),System.Data.DataSet)
            szErrorMessage = CType(results(2),String)
            EndEndTruck = CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Another synchronous operation whose name begins with End; its asynchronous pair is
        ''' BeginEndMaturity and EndEndMaturity.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf/EndMaturity", RequestNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", ResponseNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function EndMaturity(ByVal szUser As String, ByVal szDatabase As String, ByVal szYardNumber As String, ByVal nSite As eSite, ByRef szErrorMessage As String) As Boolean
            ' The yard number and site are inputs; only the error text comes back.
            Dim results() As Object = Me.Invoke("EndMaturity", New Object() {szUser, szDatabase, szYardNumber, nSite, szErrorMessage})
            ' As with DeleteBin, a single ByRef parameter puts the error text at index 1.
            szErrorMessage = CType(results(1),String)
            EndMaturity = CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Starts EndMaturity asynchronously; EndEndMaturity collects its flag and message.
        ''' </summary>
        Public Function BeginEndMaturity(ByVal szUser As String, ByVal szDatabase As String, ByVal szYardNumber As String, ByVal nSite As eSite, ByVal szErrorMessage As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("EndMaturity", New Object() {szUser, szDatabase, szYardNumber, nSite, szErrorMessage}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Reads the response of BeginEndMaturity; calling EndMaturity here instead would start a
        ''' second request.
        ''' </summary>
        Public Overloads Function EndEndMaturity(ByVal asyncResult As System.IAsyncResult, ByRef szErrorMessage As String) As Boolean
            Dim results() As Object = CType(Me.EndInvoke(asyncResult),Object())
            szErrorMessage = CType(results(1),String)
            EndEndMaturity = CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' szDatabase is ByRef in this operation only, so the server can hand back a database name
        ''' that replaces the caller's value.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf/SendFile", RequestNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", ResponseNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SendFile(ByVal szUser As String, ByRef szDatabase As String, ByVal szFile As String, ByVal eFileType As eFileType, ByRef szErrorMessage As String) As Boolean
            ' The parameter named eFileType shares its name with its type, so the value in this
            ' array is the argument the caller passed.
            Dim results() As Object = Me.Invoke("SendFile", New Object() {szUser, szDatabase, szFile, eFileType, szErrorMessage})
            ' Index 1 is the returned database name, because szDatabase is the first ByRef
            ' parameter in the signature.
            szDatabase = CType(results(1),String)
            szErrorMessage = CType(results(2),String)
            SendFile = CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Here szDatabase is ByVal; the possibly changed name arrives through EndSendFile.
        ''' </summary>
        Public Function BeginSendFile(ByVal szUser As String, ByVal szDatabase As String, ByVal szFile As String, ByVal eFileType As eFileType, ByVal szErrorMessage As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("SendFile", New Object() {szUser, szDatabase, szFile, eFileType, szErrorMessage}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Writes the server's database name and error text back to the caller, matching SendFile.
        ''' </summary>
        Public Overloads Function EndSendFile(ByVal asyncResult As System.IAsyncResult, ByRef szDatabase As String, ByRef szErrorMessage As String) As Boolean
            Dim results() As Object = CType(Me.EndInvoke(asyncResult),Object())
            szDatabase = CType(results(1),String)
            szErrorMessage = CType(results(2),String)
            EndSendFile = CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' bAutoExtend comes after the two ByRef strings but is input only, so it does not shift
        ''' the response indices.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf/SendCCKDetails", RequestNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", ResponseNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SendCCKDetails(ByVal szUser As String, ByVal szCCKDetails As String, ByVal nDatabaseClass As Integer, ByRef szMessageToUser As String, ByRef szErrorMessage As String, ByVal bAutoExtend As Boolean) As Boolean
            ' Sent order: user, details, database class, message to user, error text, auto-extend
            ' flag.
            Dim results() As Object = Me.Invoke("SendCCKDetails", New Object() {szUser, szCCKDetails, nDatabaseClass, szMessageToUser, szErrorMessage, bAutoExtend})
            ' Example: the six sent values produce only three results. Index 0 is the flag, 1 is
            ' szMessageToUser and 2 is szErrorMessage, since bAutoExtend is not returned.
            szMessageToUser = CType(results(1),String)
            szErrorMessage = CType(results(2),String)
            SendCCKDetails = CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' The callback and state arguments follow the six service parameters and are not sent to
        ''' the server.
        ''' </summary>
        Public Function BeginSendCCKDetails(ByVal szUser As String, ByVal szCCKDetails As String, ByVal nDatabaseClass As Integer, ByVal szMessageToUser As String, ByVal szErrorMessage As String, ByVal bAutoExtend As Boolean, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("SendCCKDetails", New Object() {szUser, szCCKDetails, nDatabaseClass, szMessageToUser, szErrorMessage, bAutoExtend}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Unpacks the user message and error text in the same positions as SendCCKDetails.
        ''' </summary>
        Public Overloads Function EndSendCCKDetails(ByVal asyncResult As System.IAsyncResult, ByRef szMessageToUser As String, ByRef szErrorMessage As String) As Boolean
            Dim results() As Object = CType(Me.EndInvoke(asyncResult),Object())
            szMessageToUser = CType(results(1),String)
            szErrorMessage = CType(results(2),String)
            EndSendCCKDetails = CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Takes transfer reference data as a string and returns a dataset through dst.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf/GetTransferRefPalletList", RequestNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", ResponseNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetTransferRefPalletList(ByVal szUser As String, ByVal szDatabase As String, ByVal szTransferRefData As String, ByRef dst As System.Data.DataSet, ByRef szErrorMessage As String) As Boolean
            ' dst is sent with its current contents and then replaced from the response.
            Dim results() As Object = Me.Invoke("GetTransferRefPalletList", New Object() {szUser, szDatabase, szTransferRefData, dst, szErrorMessage})
            dst = CType(results(1),System.Data.DataSet)
            szErrorMessage = CType(results(2),String)
            GetTransferRefPalletList = CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Pair with EndGetTransferRefPalletList to obtain the pallet dataset.
        ''' </summary>
        Public Function BeginGetTransferRefPalletList(ByVal szUser As String, ByVal szDatabase As String, ByVal szTransferRefData As String, ByVal dst As System.Data.DataSet, ByVal szErrorMessage As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("GetTransferRefPalletList", New Object() {szUser, szDatabase, szTransferRefData, dst, szErrorMessage}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' A DataSet is expected at index 1; the cast throws if the response holds a different type
        ''' there.
        ''' </summary>
        Public Overloads Function EndGetTransferRefPalletList(ByVal asyncResult As System.IAsyncResult, ByRef dst As System.Data.DataSet, ByRef szErrorMessage As String) As Boolean
            Dim results() As Object = CType(Me.EndInvoke(asyncResult),Object())
            dst = CType(results(1),System.Data.DataSet)
            szErrorMessage = CType(results(2),String)
            EndGetTransferRefPalletList = CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' The action value selects what the server does with the transfer reference; only the
        ''' success flag and error text come back.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf/TransferRefPalletAction", RequestNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", ResponseNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function TransferRefPalletAction(ByVal szUser As String, ByVal szDatabase As String, ByVal nTransferRefPalletAction As eTransferRefPalletAction, ByVal szTransferRefData As String, ByRef szErrorMessage As String) As Boolean
            ' The action goes third, between database and transfer data, matching the declared
            ' parameter order.
            Dim results() As Object = Me.Invoke("TransferRefPalletAction", New Object() {szUser, szDatabase, nTransferRefPalletAction, szTransferRefData, szErrorMessage})
            ' A single ByRef parameter, so the error text is at index 1.
            szErrorMessage = CType(results(1),String)
            TransferRefPalletAction = CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Starts the transfer action asynchronously; EndTransferRefPalletAction reports the
        ''' outcome.
        ''' </summary>
        Public Function BeginTransferRefPalletAction(ByVal szUser As String, ByVal szDatabase As String, ByVal nTransferRefPalletAction As eTransferRefPalletAction, ByVal szTransferRefData As String, ByVal szErrorMessage As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("TransferRefPalletAction", New Object() {szUser, szDatabase, nTransferRefPalletAction, szTransferRefData, szErrorMessage}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Reads the flag from index 0 and the error text from index 1.
        ''' </summary>
        Public Overloads Function EndTransferRefPalletAction(ByVal asyncResult As System.IAsyncResult, ByRef szErrorMessage As String) As Boolean
            Dim results() As Object = CType(Me.EndInvoke(asyncResult),Object())
            szErrorMessage = CType(results(1),String)
            EndTransferRefPalletAction = CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Same argument and result layout as GetTransferRefPalletList, but it calls a different
        ''' server operation.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf/GetTransferRef", RequestNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", ResponseNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetTransferRef(ByVal szUser As String, ByVal szDatabase As String, ByVal szTransferRefData As String, ByRef dst As System.Data.DataSet, ByRef szErrorMessage As String) As Boolean
            ' The SOAP operation is chosen by the "GetTransferRef" name string, so requests stay
            ' separate from the pallet-list operation despite the identical parameters.
            Dim results() As Object = Me.Invoke("GetTransferRef", New Object() {szUser, szDatabase, szTransferRefData, dst, szErrorMessage})
            ' The returned dataset replaces dst.
            dst = CType(results(1),System.Data.DataSet)
            szErrorMessage = CType(results(2),String)
            GetTransferRef = CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Pair with EndGetTransferRef.
        ''' </summary>
        Public Function BeginGetTransferRef(ByVal szUser As String, ByVal szDatabase As String, ByVal szTransferRefData As String, ByVal dst As System.Data.DataSet, ByVal szErrorMessage As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("GetTransferRef", New Object() {szUser, szDatabase, szTransferRefData, dst, szErrorMessage}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Unpacks the dataset at index 1 and the error text at index 2.
        ''' </summary>
        Public Overloads Function EndGetTransferRef(ByVal asyncResult As System.IAsyncResult, ByRef dst As System.Data.DataSet, ByRef szErrorMessage As String) As Boolean
            Dim results() As Object = CType(Me.EndInvoke(asyncResult),Object())
            dst = CType(results(1),System.Data.DataSet)
            szErrorMessage = CType(results(2),String)
            EndGetTransferRef = CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' The operation name is spelled GetBinReciept in the method, the SOAP action and the
        ''' Invoke literal; all three must agree for the call to be routed.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf/GetBinReciept", RequestNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", ResponseNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetBinReciept(ByVal szUser As String, ByVal szDatabase As String, ByVal szReceiptNumber As String, ByRef szBinReceiptData() As String, ByRef szErrorMessage As String) As Boolean
            ' The caller's current string array is serialized into the request before being
            ' replaced by the returned array.
            Dim results() As Object = Me.Invoke("GetBinReciept", New Object() {szUser, szDatabase, szReceiptNumber, szBinReceiptData, szErrorMessage})
            ' The returned value is a string array rather than a DataSet, cast at index 1.
            szBinReceiptData = CType(results(1),String())
            szErrorMessage = CType(results(2),String)
            GetBinReciept = CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' The array goes out by value here and comes back through EndGetBinReciept.
        ''' </summary>
        Public Function BeginGetBinReciept(ByVal szUser As String, ByVal szDatabase As String, ByVal szReceiptNumber As String, ByVal szBinReceiptData() As String, ByVal szErrorMessage As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("GetBinReciept", New Object() {szUser, szDatabase, szReceiptNumber, szBinReceiptData, szErrorMessage}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Writes the returned string array and error text back to the caller.
        ''' </summary>
        Public Overloads Function EndGetBinReciept(ByVal asyncResult As System.IAsyncResult, ByRef szBinReceiptData() As String, ByRef szErrorMessage As String) As Boolean
            Dim results() As Object = CType(Me.EndInvoke(asyncResult),Object())
            szBinReceiptData = CType(results(1),String())
            szErrorMessage = CType(results(2),String)
            EndGetBinReciept = CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' The envelope number is input only; szPalletNumber is sent and then replaced by the
        ''' server's value.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf/SendEnvelopePalletDetails", RequestNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", ResponseNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SendEnvelopePalletDetails(ByVal szUser As String, ByVal szDatabase As String, ByVal szEnvelopeNumber As String, ByRef szPalletNumber As String, ByRef szErrorMessage As String) As Boolean
            ' Sent order: user, database, envelope number, pallet number, error text.
            Dim results() As Object = Me.Invoke("SendEnvelopePalletDetails", New Object() {szUser, szDatabase, szEnvelopeNumber, szPalletNumber, szErrorMessage})
            ' The pallet number returned by the server is at index 1.
            szPalletNumber = CType(results(1),String)
            szErrorMessage = CType(results(2),String)
            SendEnvelopePalletDetails = CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Starts the envelope request without blocking; the returned IAsyncResult identifies this
        ''' call when its results are collected.
        ''' </summary>
        Public Function BeginSendEnvelopePalletDetails(ByVal szUser As String, ByVal szDatabase As String, ByVal szEnvelopeNumber As String, ByVal szPalletNumber As String, ByVal szErrorMessage As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("SendEnvelopePalletDetails", New Object() {szUser, szDatabase, szEnvelopeNumber, szPalletNumber, szErrorMessage}, callback, asyncState)
        End Function
        
    End Class
    
End Namespace

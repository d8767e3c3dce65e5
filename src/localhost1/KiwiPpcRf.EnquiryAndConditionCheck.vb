' Client-side calls to a SOAP web service for temperature and sensor-tag uploads, pallet enquiry
' and location, condition-check data, reference lists and a temperature save. Each operation has
' three forms: a blocking method, and a Begin/End pair. All three route through the base class
' Invoke, BeginInvoke and EndInvoke using the operation name, which also locates the SOAP
' attribute on the blocking method. The reply is an object array: slot 0 holds the Boolean return
' value, and the later slots hold the ByRef parameters in declaration order. Each method copies
' those slots back into its arguments. This file keeps no state between calls, but every Begin
' call must be finished with the matching End call, passing the same IAsyncResult.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace localhost1

    Partial Public Class KiwiPpcRf
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol

        ''' <summary>
        ''' Every operation here carries an attribute like this one. The action string and the
        ''' request and response namespaces must match what the service expects. With wrapped
        ''' literal style, the request is one element named after the operation, with a child
        ''' element per parameter named after that parameter. Renaming a parameter therefore changes
        ''' the XML that is sent.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf/SendTemperatureDataToKiwi", RequestNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", ResponseNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function SendTemperatureDataToKiwi(ByRef szTempData As String, ByVal szDatabase As String, ByVal szUser As String, ByRef szErrorMessage As String) As Boolean
            ' Every argument is serialized into the request, including szTempData and
            ' szErrorMessage, because ByRef parameters are both sent and returned. Invoke blocks
            ' until the reply arrives. It finds this method's SOAP attribute through the name
            ' string, so that string must stay identical to the method name.
            Dim results() As Object = Me.Invoke("SendTemperatureDataToKiwi", New Object() {szTempData, szDatabase, szUser, szErrorMessage})
            ' results(0) is the return value, and the ByRef parameters follow in declaration
            ' order. szTempData is the first ByRef, so it sits at index 1, and szErrorMessage is
            ' at index 2.
            szTempData = CType(results(1), String)
            szErrorMessage = CType(results(2), String)
            ' The Boolean is returned only after both ByRef arguments have been overwritten with
            ' the service's values.
            Return CType(results(0), Boolean)
        End Function

        ''' <summary>
        ''' Starts the same request without blocking. Every parameter is taken by value, including
        ''' the two that are also outputs, because their input values are still sent. The name
        ''' passed is that of the blocking method, whose attribute supplies the SOAP settings.
        ''' </summary>
        Public Function BeginSendTemperatureDataToKiwi(ByVal szTempData As String, ByVal szDatabase As String, ByVal szUser As String, ByVal szErrorMessage As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("SendTemperatureDataToKiwi", New Object() {szTempData, szDatabase, szUser, szErrorMessage}, callback, asyncState)
        End Function

        ''' <summary>
        ''' Must receive the IAsyncResult returned by BeginSendTemperatureDataToKiwi. EndInvoke
        ''' waits if the call is still running and rethrows any failure from it. The index mapping
        ''' must stay the same as in the blocking method.
        ''' </summary>
        Public Function EndSendTemperatureDataToKiwi(ByVal asyncResult As System.IAsyncResult, ByRef szTempData As String, ByRef szErrorMessage As String) As Boolean
            Dim results() As Object = Me.EndInvoke(asyncResult)
            szTempData = CType(results(1), String)
            szErrorMessage = CType(results(2), String)
            Return CType(results(0), Boolean)
        End Function

        ''' <summary>
        ''' Only szXSenseTag and szErrorMessage come back from this operation. szPallet, bValidate,
        ''' szDatabase and szUser are request-only values.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf/SendXSenseDataToKiwi", RequestNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", ResponseNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function SendXSenseDataToKiwi(ByRef szXSenseTag As String, ByVal szPallet As String, ByVal bValidate As Boolean, ByVal szDatabase As String, ByVal szUser As String, ByRef szErrorMessage As String) As Boolean
            ' szXSenseTag is sent as input and then replaced by whatever the service returns in
            ' that slot.
            Dim results() As Object = Me.Invoke("SendXSenseDataToKiwi", New Object() {szXSenseTag, szPallet, bValidate, szDatabase, szUser, szErrorMessage})
            ' The ByRef parameters in order are szXSenseTag and then szErrorMessage. The reply
            ' array is therefore {return value, szXSenseTag, szErrorMessage}, which gives indices
            ' 1 and 2.
            szXSenseTag = CType(results(1), String)
            szErrorMessage = CType(results(2), String)
            Return CType(results(0), Boolean)
        End Function

        ''' <summary>
        ''' bValidate travels as a Boolean inside the object array. The order of the array must
        ''' match the blocking method's parameter order.
        ''' </summary>
        Public Function BeginSendXSenseDataToKiwi(ByVal szXSenseTag As String, ByVal szPallet As String, ByVal bValidate As Boolean, ByVal szDatabase As String, ByVal szUser As String, ByVal szErrorMessage As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("SendXSenseDataToKiwi", New Object() {szXSenseTag, szPallet, bValidate, szDatabase, szUser, szErrorMessage}, callback, asyncState)
        End Function

        ''' <summary>
        ''' Only the two outputs are ByRef here. The request-only values were already given to the
        ''' Begin call and do not come back.
        ''' </summary>
        Public Function EndSendXSenseDataToKiwi(ByVal asyncResult As System.IAsyncResult, ByRef szXSenseTag As String, ByRef szErrorMessage As String) As Boolean
            Dim results() As Object = Me.EndInvoke(asyncResult)
            szXSenseTag = CType(results(1), String)
            szErrorMessage = CType(results(2), String)
            Return CType(results(0), Boolean)
        End Function

        ''' <summary>
        ''' Enquiry that returns a DataSet. The DataSet parameter is ByRef, so it is part of the
        ''' request as well as the reply.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf/ProcessPalletEnquiry", RequestNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", ResponseNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function ProcessPalletEnquiry(ByVal szUser As String, ByVal szDatabase As String, ByVal szPalletNumber As String, ByRef dstPallet As System.Data.DataSet, ByRef szErrorMessage As String, ByVal bSpeedTestTimeLog As Boolean) As Boolean
            ' bSpeedTestTimeLog comes after the two ByRef parameters but is by value. It is sent,
            ' yet it takes no slot in the reply, so the reply still has only three entries.
            Dim results() As Object = Me.Invoke("ProcessPalletEnquiry", New Object() {szUser, szDatabase, szPalletNumber, dstPallet, szErrorMessage, bSpeedTestTimeLog})
            ' The ByRef argument is assigned the DataSet read from the reply. This replaces the
            ' caller's reference; the object the caller passed in is not filled.
            dstPallet = CType(results(1), System.Data.DataSet)
            szErrorMessage = CType(results(2), String)
            Return CType(results(0), Boolean)
        End Function

        ''' <summary>
        ''' The caller's dstPallet and szErrorMessage are sent unchanged. Their new values are
        ''' available only from EndProcessPalletEnquiry.
        ''' </summary>
        Public Function BeginProcessPalletEnquiry(ByVal szUser As String, ByVal szDatabase As String, ByVal szPalletNumber As String, ByVal dstPallet As System.Data.DataSet, ByVal szErrorMessage As String, ByVal bSpeedTestTimeLog As Boolean, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("ProcessPalletEnquiry", New Object() {szUser, szDatabase, szPalletNumber, dstPallet, szErrorMessage, bSpeedTestTimeLog}, callback, asyncState)
        End Function

        ''' <summary>
        ''' Same mapping as the blocking method: DataSet at 1, message at 2. Calling this before the
        ''' operation finishes blocks until it does.
        ''' </summary>
        Public Function EndProcessPalletEnquiry(ByVal asyncResult As System.IAsyncResult, ByRef dstPallet As System.Data.DataSet, ByRef szErrorMessage As String) As Boolean
            Dim results() As Object = Me.EndInvoke(asyncResult)
            dstPallet = CType(results(1), System.Data.DataSet)
            szErrorMessage = CType(results(2), String)
            Return CType(results(0), Boolean)
        End Function

        ''' <summary>
        ''' Takes only the user and database values as plain inputs. The DataSet and the message are
        ''' ByRef outputs.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf/GetConditionCheckMarkets", RequestNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", ResponseNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function GetConditionCheckMarkets(ByVal szUser As String, ByVal szDatabase As String, ByRef dst As System.Data.DataSet, ByRef szErrorMessage As String) As Boolean
            ' dst is serialized into the request along with the two strings, whatever the caller
            ' currently holds in it.
            Dim results() As Object = Me.Invoke("GetConditionCheckMarkets", New Object() {szUser, szDatabase, dst, szErrorMessage})
            ' The caller's dst is replaced by the DataSet from the reply.
            dst = CType(results(1), System.Data.DataSet)
            szErrorMessage = CType(results(2), String)
            Return CType(results(0), Boolean)
        End Function

        ''' <summary>
        ''' The initial values of dst and szErrorMessage are sent to the service, just as in the
        ''' blocking form.
        ''' </summary>
        Public Function BeginGetConditionCheckMarkets(ByVal szUser As String, ByVal szDatabase As String, ByVal dst As System.Data.DataSet, ByVal szErrorMessage As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("GetConditionCheckMarkets", New Object() {szUser, szDatabase, dst, szErrorMessage}, callback, asyncState)
        End Function

        ''' <summary>
        ''' Reads the reply into dst and szErrorMessage using the same index positions as the
        ''' blocking method.
        ''' </summary>
        Public Function EndGetConditionCheckMarkets(ByVal asyncResult As System.IAsyncResult, ByRef dst As System.Data.DataSet, ByRef szErrorMessage As String) As Boolean
            Dim results() As Object = Me.EndInvoke(asyncResult)
            dst = CType(results(1), System.Data.DataSet)
            szErrorMessage = CType(results(2), String)
            Return CType(results(0), Boolean)
        End Function

        ''' <summary>
        ''' Has three ByRef outputs, so the reply has four slots.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf/GetConditionCheckPallet", RequestNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", ResponseNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function GetConditionCheckPallet(ByVal szUser As String, ByVal szDatabase As String, ByVal szPalletNumber As String, ByRef dstPalletAndGrowerLines As System.Data.DataSet, ByRef szPalletInfo As String, ByRef szErrorMessage As String) As Boolean
            ' The parameter order in this array is the order the request elements are written in.
            ' It must follow the method signature exactly.
            Dim results() As Object = Me.Invoke("GetConditionCheckPallet", New Object() {szUser, szDatabase, szPalletNumber, dstPalletAndGrowerLines, szPalletInfo, szErrorMessage})
            ' For example, the reply {True, ds, info, msg} sets dstPalletAndGrowerLines to ds,
            ' szPalletInfo to info and szErrorMessage to msg, and the method then returns True.
            dstPalletAndGrowerLines = CType(results(1), System.Data.DataSet)
            szPalletInfo = CType(results(2), String)
            szErrorMessage = CType(results(3), String)
            Return CType(results(0), Boolean)
        End Function

        ''' <summary>
        ''' All six values are sent, including the three that are outputs in the blocking form.
        ''' </summary>
        Public Function BeginGetConditionCheckPallet(ByVal szUser As String, ByVal szDatabase As String, ByVal szPalletNumber As String, ByVal dstPalletAndGrowerLines As System.Data.DataSet, ByVal szPalletInfo As String, ByVal szErrorMessage As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("GetConditionCheckPallet", New Object() {szUser, szDatabase, szPalletNumber, dstPalletAndGrowerLines, szPalletInfo, szErrorMessage}, callback, asyncState)
        End Function

        ''' <summary>
        ''' The three ByRef outputs are read from slots 1 to 3 in the order they are declared, then
        ''' slot 0 is returned.
        ''' </summary>
        Public Function EndGetConditionCheckPallet(ByVal asyncResult As System.IAsyncResult, ByRef dstPalletAndGrowerLines As System.Data.DataSet, ByRef szPalletInfo As String, ByRef szErrorMessage As String) As Boolean
            Dim results() As Object = Me.EndInvoke(asyncResult)
            dstPalletAndGrowerLines = CType(results(1), System.Data.DataSet)
            szPalletInfo = CType(results(2), String)
            szErrorMessage = CType(results(3), String)
            Return CType(results(0), Boolean)
        End Function

        ''' <summary>
        ''' nDatabaseClass is the only input sent by value, and it is serialized as an integer. The
        ''' size list comes back as a single string in szSampleSizes.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf/GetSampleSizeList", RequestNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", ResponseNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function GetSampleSizeList(ByVal nDatabaseClass As Integer, ByRef szSampleSizes As String, ByRef szErrorMessage As String) As Boolean
            ' szSampleSizes is sent with whatever the caller passed in, since it is ByRef.
            Dim results() As Object = Me.Invoke("GetSampleSizeList", New Object() {nDatabaseClass, szSampleSizes, szErrorMessage})
            ' Slot 1 is szSampleSizes because it is declared before szErrorMessage.
            szSampleSizes = CType(results(1), String)
            szErrorMessage = CType(results(2), String)
            Return CType(results(0), Boolean)
        End Function

        ''' <summary>
        ''' Takes the same three values as the blocking method, by value, plus the callback and the
        ''' state object.
        ''' </summary>
        Public Function BeginGetSampleSizeList(ByVal nDatabaseClass As Integer, ByVal szSampleSizes As String, ByVal szErrorMessage As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("GetSampleSizeList", New Object() {nDatabaseClass, szSampleSizes, szErrorMessage}, callback, asyncState)
        End Function

        ''' <summary>
        ''' Completes the call started by BeginGetSampleSizeList. Any exception raised during the
        ''' call surfaces here.
        ''' </summary>
        Public Function EndGetSampleSizeList(ByVal asyncResult As System.IAsyncResult, ByRef szSampleSizes As String, ByRef szErrorMessage As String) As Boolean
            Dim results() As Object = Me.EndInvoke(asyncResult)
            szSampleSizes = CType(results(1), String)
            szErrorMessage = CType(results(2), String)
            Return CType(results(0), Boolean)
        End Function

        ''' <summary>
        ''' Returns two separate Booleans. bNeedDonor is written from slot 1, while the method's own
        ''' return value comes from slot 0. Callers must read both rather than treat one as the
        ''' other.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf/DoINeedADonorPallet", RequestNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", ResponseNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function DoINeedADonorPallet(ByVal szDefects As String, ByRef bNeedDonor As Boolean, ByVal nDatabaseClass As Integer, ByRef szErrorMessage As String) As Boolean
            ' bNeedDonor is sent with its current value and sits between the defects string and
            ' the database class, mirroring the signature.
            Dim results() As Object = Me.Invoke("DoINeedADonorPallet", New Object() {szDefects, bNeedDonor, nDatabaseClass, szErrorMessage})
            ' For a reply of {True, False, msg}, this method returns True and sets bNeedDonor to
            ' False.
            bNeedDonor = CType(results(1), Boolean)
            szErrorMessage = CType(results(2), String)
            Return CType(results(0), Boolean)
        End Function

        ''' <summary>
        ''' bNeedDonor is taken by value here. Its updated value is available only from
        ''' EndDoINeedADonorPallet.
        ''' </summary>
        Public Function BeginDoINeedADonorPallet(ByVal szDefects As String, ByVal bNeedDonor As Boolean, ByVal nDatabaseClass As Integer, ByVal szErrorMessage As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("DoINeedADonorPallet", New Object() {szDefects, bNeedDonor, nDatabaseClass, szErrorMessage}, callback, asyncState)
        End Function

        ''' <summary>
        ''' The same two-Boolean split as the blocking method: the flag comes from slot 1 and the
        ''' returned value from slot 0.
        ''' </summary>
        Public Function EndDoINeedADonorPallet(ByVal asyncResult As System.IAsyncResult, ByRef bNeedDonor As Boolean, ByRef szErrorMessage As String) As Boolean
            Dim results() As Object = Me.EndInvoke(asyncResult)
            bNeedDonor = CType(results(1), Boolean)
            szErrorMessage = CType(results(2), String)
            Return CType(results(0), Boolean)
        End Function

        ''' <summary>
        ''' szUser and nDatabaseClass are plain inputs. szDefects is both sent and replaced, even
        ''' though it sits between those two parameters.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf/GetDefectsList", RequestNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", ResponseNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function GetDefectsList(ByVal szUser As String, ByRef szDefects As String, ByVal nDatabaseClass As Integer, ByRef szErrorMessage As String) As Boolean
            ' The array follows the signature order, so szDefects appears second in the request.
            Dim results() As Object = Me.Invoke("GetDefectsList", New Object() {szUser, szDefects, nDatabaseClass, szErrorMessage})
            ' szDefects is the first ByRef parameter, so it is read from slot 1 regardless of
            ' where it sits in the request.
            szDefects = CType(results(1), String)
            szErrorMessage = CType(results(2), String)
            Return CType(results(0), Boolean)
        End Function

        ''' <summary>
        ''' All four values are sent, including the initial szDefects and szErrorMessage.
        ''' </summary>
        Public Function BeginGetDefectsList(ByVal szUser As String, ByVal szDefects As String, ByVal nDatabaseClass As Integer, ByVal szErrorMessage As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("GetDefectsList", New Object() {szUser, szDefects, nDatabaseClass, szErrorMessage}, callback, asyncState)
        End Function

        ''' <summary>
        ''' Reads szDefects and szErrorMessage from the reply of the call started by
        ''' BeginGetDefectsList.
        ''' </summary>
        Public Function EndGetDefectsList(ByVal asyncResult As System.IAsyncResult, ByRef szDefects As String, ByRef szErrorMessage As String) As Boolean
            Dim results() As Object = Me.EndInvoke(asyncResult)
            szDefects = CType(results(1), String)
            szErrorMessage = CType(results(2), String)
            Return CType(results(0), Boolean)
        End Function

        ''' <summary>
        ''' Takes no database argument. Only szUser is a plain input, and the list comes back as one
        ''' string in szQCPins.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf/GetQCPinsList", RequestNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", ResponseNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function GetQCPinsList(ByVal szUser As String, ByRef szQCPins As String, ByRef szErrorMessage As String) As Boolean
            ' szQCPins and szErrorMessage are part of the request because they are ByRef.
            Dim results() As Object = Me.Invoke("GetQCPinsList", New Object() {szUser, szQCPins, szErrorMessage})
            ' Slot 1 holds szQCPins and slot 2 holds szErrorMessage.
            szQCPins = CType(results(1), String)
            szErrorMessage = CType(results(2), String)
            Return CType(results(0), Boolean)
        End Function

        ''' <summary>
        ''' Same three values as the blocking method, passed by value.
        ''' </summary>
        Public Function BeginGetQCPinsList(ByVal szUser As String, ByVal szQCPins As String, ByVal szErrorMessage As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("GetQCPinsList", New Object() {szUser, szQCPins, szErrorMessage}, callback, asyncState)
        End Function

        ''' <summary>
        ''' Completes the asynchronous call and copies back the list string and the message.
        ''' </summary>
        Public Function EndGetQCPinsList(ByVal asyncResult As System.IAsyncResult, ByRef szQCPins As String, ByRef szErrorMessage As String) As Boolean
            Dim results() As Object = Me.EndInvoke(asyncResult)
            szQCPins = CType(results(1), String)
            szErrorMessage = CType(results(2), String)
            Return CType(results(0), Boolean)
        End Function

        ''' <summary>
        ''' The only operation here with a single ByRef parameter. The Boolean result is the
        ''' method's return value.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf/IsRFID", RequestNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", ResponseNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function IsRFID(ByVal szDatabase As String, ByRef szErrorMessage As String) As Boolean
            ' Only the database name and the current message are sent.
            Dim results() As Object = Me.Invoke("IsRFID", New Object() {szDatabase, szErrorMessage})
            ' The reply array has two slots: the return value at 0 and szErrorMessage at 1. Index
            ' 2 is never read here.
            szErrorMessage = CType(results(1), String)
            Return CType(results(0), Boolean)
        End Function

        ''' <summary>
        ''' Sends the same two values as IsRFID without waiting for the reply.
        ''' </summary>
        Public Function BeginIsRFID(ByVal szDatabase As String, ByVal szErrorMessage As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("IsRFID", New Object() {szDatabase, szErrorMessage}, callback, asyncState)
        End Function

        ''' <summary>
        ''' Uses the two-slot mapping of IsRFID.
        ''' </summary>
        Public Function EndIsRFID(ByVal asyncResult As System.IAsyncResult, ByRef szErrorMessage As String) As Boolean
            Dim results() As Object = Me.EndInvoke(asyncResult)
            szErrorMessage = CType(results(1), String)
            Return CType(results(0), Boolean)
        End Function

        ''' <summary>
        ''' szData is the second parameter but the first ByRef, so it maps to slot 1 even though
        ''' szPallet precedes it.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf/GetPalletLocation", RequestNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", ResponseNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function GetPalletLocation(ByVal szPallet As String, ByRef szData As String, ByVal szUser As String, ByVal szDatabase As String, ByRef szErrorMessage As String) As Boolean
            ' The request order is szPallet, szData, szUser, szDatabase, szErrorMessage, matching
            ' the signature.
            Dim results() As Object = Me.Invoke("GetPalletLocation", New Object() {szPallet, szData, szUser, szDatabase, szErrorMessage})
            ' szData is overwritten with the string the service returns.
            szData = CType(results(1), String)
            szErrorMessage = CType(results(2), String)
            Return CType(results(0), Boolean)
        End Function

        ''' <summary>
        ''' The caller's szData is sent as is. The returned value is available only from
        ''' EndGetPalletLocation.
        ''' </summary>
        Public Function BeginGetPalletLocation(ByVal szPallet As String, ByVal szData As String, ByVal szUser As String, ByVal szDatabase As String, ByVal szErrorMessage As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("GetPalletLocation", New Object() {szPallet, szData, szUser, szDatabase, szErrorMessage}, callback, asyncState)
        End Function

        ''' <summary>
        ''' Reads szData from slot 1 and the message from slot 2 of the finished call.
        ''' </summary>
        Public Function EndGetPalletLocation(ByVal asyncResult As System.IAsyncResult, ByRef szData As String, ByRef szErrorMessage As String) As Boolean
            Dim results() As Object = Me.EndInvoke(asyncResult)
            szData = CType(results(1), String)
            szErrorMessage = CType(results(2), String)
            Return CType(results(0), Boolean)
        End Function

        ''' <summary>
        ''' Sends seventeen values. Only szVariety, szTemp and szErrorMessage are ByRef, so the
        ''' reply has four slots.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf/SaveMelnoTiaTemperature", RequestNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", ResponseNamespace:="http://tempuri.org/KiwiPpcRfServer1/KiwiPcRf", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function SaveMelnoTiaTemperature(ByVal szPallet As String, ByVal szRow As String, ByVal szCol As String, ByVal szHei As String, ByVal szISODate As String, ByVal szPackType As String, ByVal szSize As String, ByRef szVariety As String, ByVal szHolds As String, ByRef szTemp As String, ByVal szCoolAreaMinutes As String, ByVal szUser As String, ByVal szDatabase As String, ByVal szDevice As String, ByVal szMaturity As String, ByVal bCheckLocation As Boolean, ByRef szErrorMessage As String) As Boolean
            ' The array must list all seventeen values in signature order, because each value is
            ' written under the element named after its parameter.
            Dim results() As Object = Me.Invoke("SaveMelnoTiaTemperature", New Object() {szPallet, szRow, szCol, szHei, szISODate, szPackType, szSize, szVariety, szHolds, szTemp, szCoolAreaMinutes, szUser, szDatabase, szDevice, szMaturity, bCheckLocation, szErrorMessage})
            ' szVariety is the eighth parameter and szTemp the tenth, yet they land in slots 1 and
            ' 2. Reply slots count only the ByRef parameters, in order, so szErrorMessage, the
            ' seventeenth parameter, is slot 3.
            szVariety = CType(results(1), String)
            szTemp = CType(results(2), String)
            szErrorMessage = CType(results(3), String)
            Return CType(results(0), Boolean)
        End Function

        ''' <summary>
        ''' Every input, including the three values that are outputs in the blocking form, is taken
        ''' by value and sent.
        ''' </summary>
        Public Function BeginSaveMelnoTiaTemperature(ByVal szPallet As String, ByVal szRow As String, ByVal szCol As String, ByVal szHei As String, ByVal szISODate As String, ByVal szPackType As String, ByVal szSize As String, ByVal szVariety As String, ByVal szHolds As String, ByVal szTemp As String, ByVal szCoolAreaMinutes As String, ByVal szUser As String, ByVal szDatabase As String, ByVal szDevice As String, ByVal szMaturity As String, ByVal bCheckLocation As Boolean, ByVal szErrorMessage As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("SaveMelnoTiaTemperature", New Object() {szPallet, szRow, szCol, szHei, szISODate, szPackType, szSize, szVariety, szHolds, szTemp, szCoolAreaMinutes, szUser, szDatabase, szDevice, szMaturity, bCheckLocation, szErrorMessage}, callback, asyncState)
        End Function

        Public Function EndSaveMelnoTiaTemperature(ByVal asyncResult As System.IAsyncResult, ByRef szVariety As String, ByRef szTemp As String, ByRef szErrorMessage As String) As Boolean
            ' The mapping must be the same as in SaveMelnoTiaTemperature. The values the caller
            ' passed to Begin for szVariety and szTemp are replaced here.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            szVariety = CType(results(1), String)
            szTemp = CType(results(2), String)
            szErrorMessage = CType(results(3), String)
            Return CType(results(0), Boolean)
        End Function
    End Class

End Namespace

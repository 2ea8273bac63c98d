' Wraps a remote SOAP RPC service as a client proxy: each operation has a blocking method plus a
' Begin/End pair, and all of them pass the operation name and an argument array to the base
' SoapHttpClientProtocol. The base class encodes the arguments using the attributes on the
' blocking method of that name, posts the request to Url, decodes the reply and returns an object
' array whose first slot holds the return element. The constructor sets Url, and no other state is
' kept between calls, so callers may reassign Url before any request. Every operation takes a
' ueSecurityToken as its first argument. A Begin call needs the matching End call with the
' IAsyncResult it returned, because only End yields the result or rethrows a failure.
Option Strict Off
Option Explicit On

Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace com.jallator.www
    
    ''' <summary>
    ''' The binding name and namespace label this proxy's SOAP binding. The SoapInclude entries
    ''' register FieldValue and two SearchParam types, the unqualified one and the one under
    ''' CyvaDex, with the serializer, so instances of them can be written and read where a parameter
    ''' or result is declared As Object, such as Fields, Params or the untyped returns.
    ''' DebuggerStepThrough makes the debugger step over these members, and DesignerCategory("code")
    ''' opens the class in code view rather than a designer.
    ''' </summary>
    <System.Web.Services.WebServiceBindingAttribute(Name:="ueSoapServerBinding", [Namespace]:="urn:jallator"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapIncludeAttribute(GetType(FieldValue)),  _
     System.Xml.Serialization.SoapIncludeAttribute(GetType(SearchParam)),  _
     System.Xml.Serialization.SoapIncludeAttribute(GetType(Global.CyvaDex.SearchParam))>  _
    Public Class jallatorService
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        '''<remarks/>
        Public Sub New()
            ' The base constructor sets up the protocol's defaults before the endpoint is
            ' assigned, so Url must be set after it rather than before.
            MyBase.New
            ' Each new proxy starts aimed at this fixed endpoint. Invoke and BeginInvoke read Url
            ' when the request is sent, so assigning another address after construction redirects
            ' all later calls on this instance.
            Me.Url = "https://www.jallator.com/soap/gate/73F2FD9F"
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("urn:ueSoapServerAction", RequestNamespace:="urn:jallator", ResponseNamespace:="urn:jallator")>  _
        Public Function addCustomer(ByVal Token As ueSecurityToken, ByVal CustomerData As CustomerObject) As <System.Xml.Serialization.SoapElementAttribute("addCustomerReturn", DataType:="integer")> String
            ' The name string must equal this method's own name, because the base class looks up
            ' the method by that name to find its SOAP attributes. The array order must follow the
            ' declared parameter order, since values are paired with parameters by position.
            Dim results() As Object = Me.Invoke("addCustomer", New Object() {Token, CustomerData})
            ' The return element is typed xsd:integer but mapped to String, so the number arrives
            ' as text, for example "1042"; parse it before doing arithmetic. If the decoded value
            ' is Nothing, the cast returns Nothing rather than throwing.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Function BeginaddCustomer(ByVal Token As ueSecurityToken, ByVal CustomerData As CustomerObject, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Sends the same addCustomer request without blocking the caller. The callback runs
            ' when the reply arrives, and asyncState is handed back unchanged through the returned
            ' IAsyncResult.
            Return Me.BeginInvoke("addCustomer", New Object() {Token, CustomerData}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndaddCustomer(ByVal asyncResult As System.IAsyncResult) As String
            ' Needs the IAsyncResult from BeginaddCustomer. EndInvoke waits if the request is
            ' still running and rethrows any transport error or SoapException raised while it ran.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' Same text-typed integer result as the blocking form, read from the first slot of the
            ' decoded reply.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("urn:ueSoapServerAction", RequestNamespace:="urn:jallator", ResponseNamespace:="urn:jallator")>  _
        Public Function addMerchantApplication(ByVal Token As ueSecurityToken, ByVal Application As MerchantApplicationObject) As <System.Xml.Serialization.SoapElementAttribute("addMerchantApplicationReturn", DataType:="integer")> String
            ' The arguments are not checked before sending, so any validation of Application
            ' happens in the serializer or on the server.
            Dim results() As Object = Me.Invoke("addMerchantApplication", New Object() {Token, Application})
            ' Like addCustomer, the integer-typed result is a String; compare it as text or parse
            ' it first.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Function BeginaddMerchantApplication(ByVal Token As ueSecurityToken, ByVal Application As MerchantApplicationObject, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Uses addMerchantApplication's attributes for encoding, because BeginInvoke finds the
            ' method by the name passed here.
            Return Me.BeginInvoke("addMerchantApplication", New Object() {Token, Application}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndaddMerchantApplication(ByVal asyncResult As System.IAsyncResult) As String
            ' EndInvoke must get the IAsyncResult from BeginaddMerchantApplication; a result from
            ' another operation's Begin call cannot be decoded as this reply.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("urn:ueSoapServerAction", RequestNamespace:="urn:jallator", ResponseNamespace:="urn:jallator")>  _
        Public Function captureTransaction(ByVal Token As ueSecurityToken, <System.Xml.Serialization.SoapElementAttribute(DataType:="integer")> ByVal RefNum As String, ByVal Amount As Double) As <System.Xml.Serialization.SoapElementAttribute("captureTransactionReturn")> TransactionResponse
            ' RefNum carries the xsd:integer attribute only on this blocking signature. The Begin
            ' form has none, but it is encoded the same way because its metadata comes from this
            ' method. Amount is a Double, so a value such as 10.1 is held in binary floating point
            ' rather than as an exact decimal.
            Dim results() As Object = Me.Invoke("captureTransaction", New Object() {Token, RefNum, Amount})
            ' The reply is decoded into a TransactionResponse. If the return element decodes to
            ' Nothing, the cast gives Nothing, so check before reading its members.
            Return CType(results(0),TransactionResponse)
        End Function
        
        '''<remarks/>
        Public Function BegincaptureTransaction(ByVal Token As ueSecurityToken, ByVal RefNum As String, ByVal Amount As Double, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Argument order RefNum then Amount must match captureTransaction, because encoding
            ' follows that method's parameters by position.
            Return Me.BeginInvoke("captureTransaction", New Object() {Token, RefNum, Amount}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndcaptureTransaction(ByVal asyncResult As System.IAsyncResult) As TransactionResponse
            ' Rethrows any error from the asynchronous capture, so wrap the End call, not the
            ' Begin call, when handling server errors.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),TransactionResponse)
        End Function
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("urn:ueSoapServerAction", RequestNamespace:="urn:jallator", ResponseNamespace:="urn:jallator")>  _
        Public Function closeBatch(ByVal Token As ueSecurityToken, <System.Xml.Serialization.SoapElementAttribute(DataType:="integer")> ByVal BatchNum As String) As <System.Xml.Serialization.SoapElementAttribute("closeBatchReturn")> Boolean
            ' BatchNum is integer-typed text; pass digits such as "17" rather than a number.
            Dim results() As Object = Me.Invoke("closeBatch", New Object() {Token, BatchNum})
            ' Under Option Strict Off, converting a decoded Nothing to Boolean yields False, so an
            ' empty reply cannot be told apart from a False result here.
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Function BegincloseBatch(ByVal Token As ueSecurityToken, ByVal BatchNum As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' The callback may run on another thread, so code it calls into must not assume the
            ' caller's thread.
            Return Me.BeginInvoke("closeBatch", New Object() {Token, BatchNum}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndcloseBatch(ByVal asyncResult As System.IAsyncResult) As Boolean
            ' Pairs with BegincloseBatch only; EndInvoke also blocks until the request finishes if
            ' it has not yet completed.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' Same Nothing-to-False conversion as the blocking closeBatch.
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("urn:ueSoapServerAction", RequestNamespace:="urn:jallator", ResponseNamespace:="urn:jallator")>  _
        Public Function createBatchUpload(ByVal Token As ueSecurityToken, ByVal FileName As String, ByVal AutoStart As Boolean, ByVal Format As String, ByVal Encoding As String, ByVal Fields As Object, ByVal Data As String, ByVal OverrideDuplicates As Boolean) As <System.Xml.Serialization.SoapElementAttribute("createBatchUploadReturn")> BatchUploadStatus
            ' The eight values go in this exact order. Fields is declared Object, so the
            ' serializer writes the runtime type of whatever is passed, and that type must be one
            ' it knows, such as those registered by SoapInclude on the class. Data is sent as
            ' given; this method does not transform it, and Format and Encoding travel alongside
            ' as plain strings.
            Dim results() As Object = Me.Invoke("createBatchUpload", New Object() {Token, FileName, AutoStart, Format, Encoding, Fields, Data, OverrideDuplicates})
            ' The same BatchUploadStatus type is returned by getBatchUploadStatus, so either reply
            ' can be handled by one code path.
            Return CType(results(0),BatchUploadStatus)
        End Function
        
        '''<remarks/>
        Public Function BegincreateBatchUpload(ByVal Token As ueSecurityToken, ByVal FileName As String, ByVal AutoStart As Boolean, ByVal Format As String, ByVal Encoding As String, ByVal Fields As Object, ByVal Data As String, ByVal OverrideDuplicates As Boolean, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' The argument array must list the same eight values in the same order as
            ' createBatchUpload, or values land in the wrong elements.
            Return Me.BeginInvoke("createBatchUpload", New Object() {Token, FileName, AutoStart, Format, Encoding, Fields, Data, OverrideDuplicates}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndcreateBatchUpload(ByVal asyncResult As System.IAsyncResult) As BatchUploadStatus
            ' Rethrows any serializer error from an unknown Fields type as well as server errors.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),BatchUploadStatus)
        End Function
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("urn:ueSoapServerAction", RequestNamespace:="urn:jallator", ResponseNamespace:="urn:jallator")>  _
        Public Function deleteCustomer(ByVal Token As ueSecurityToken, <System.Xml.Serialization.SoapElementAttribute(DataType:="integer")> ByVal CustNum As String) As <System.Xml.Serialization.SoapElementAttribute("deleteCustomerReturn")> Boolean
            ' CustNum is sent as xsd:integer text, for example "1042" from an earlier addCustomer
            ' result.
            Dim results() As Object = Me.Invoke("deleteCustomer", New Object() {Token, CustNum})
            ' A decoded Nothing converts to False, the same result as an explicit False reply.
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Function BegindeleteCustomer(ByVal Token As ueSecurityToken, ByVal CustNum As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Encoded with deleteCustomer's attributes, so CustNum still goes out typed as
            ' xsd:integer even though this signature lacks the attribute.
            Return Me.BeginInvoke("deleteCustomer", New Object() {Token, CustNum}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EnddeleteCustomer(ByVal asyncResult As System.IAsyncResult) As Boolean
            ' Must receive the IAsyncResult from BegindeleteCustomer.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("urn:ueSoapServerAction", RequestNamespace:="urn:jallator", ResponseNamespace:="urn:jallator")>  _
        Public Function deleteMerchant(ByVal Token As ueSecurityToken, <System.Xml.Serialization.SoapElementAttribute(DataType:="integer")> ByVal MerchantID As String, ByVal Reason As String) As <System.Xml.Serialization.SoapElementAttribute("deleteMerchantReturn")> Boolean
            ' Three values: MerchantID as integer-typed text, then Reason as a plain string passed
            ' through unchanged.
            Dim results() As Object = Me.Invoke("deleteMerchant", New Object() {Token, MerchantID, Reason})
            ' Boolean result, with Nothing read as False.
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Function BegindeleteMerchant(ByVal Token As ueSecurityToken, ByVal MerchantID As String, ByVal Reason As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Argument order must match deleteMerchant: token, MerchantID, Reason.
            Return Me.BeginInvoke("deleteMerchant", New Object() {Token, MerchantID, Reason}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EnddeleteMerchant(ByVal asyncResult As System.IAsyncResult) As Boolean
            ' Waits for completion if needed and rethrows any error raised during the delete
            ' request.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("urn:ueSoapServerAction", RequestNamespace:="urn:jallator", ResponseNamespace:="urn:jallator")>  _
        Public Function disableCustomer(ByVal Token As ueSecurityToken, <System.Xml.Serialization.SoapElementAttribute(DataType:="integer")> ByVal CustNum As String) As <System.Xml.Serialization.SoapElementAttribute("disableCustomerReturn")> Boolean
            ' Every operation here shares one SOAPAction value, so the operation name in the
            ' request element is the only thing that separates disableCustomer from enableCustomer
            ' on the wire.
            Dim results() As Object = Me.Invoke("disableCustomer", New Object() {Token, CustNum})
            ' Boolean result, with a decoded Nothing read as False.
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Function BegindisableCustomer(ByVal Token As ueSecurityToken, ByVal CustNum As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Encoding comes from disableCustomer's attributes via the name string.
            Return Me.BeginInvoke("disableCustomer", New Object() {Token, CustNum}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EnddisableCustomer(ByVal asyncResult As System.IAsyncResult) As Boolean
            ' Pairs only with BegindisableCustomer.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("urn:ueSoapServerAction", RequestNamespace:="urn:jallator", ResponseNamespace:="urn:jallator")>  _
        Public Function enableCustomer(ByVal Token As ueSecurityToken, <System.Xml.Serialization.SoapElementAttribute(DataType:="integer")> ByVal CustNum As String) As <System.Xml.Serialization.SoapElementAttribute("enableCustomerReturn")> Boolean
            ' Same shape as disableCustomer; only the operation name, and therefore the request
            ' element, differs.
            Dim results() As Object = Me.Invoke("enableCustomer", New Object() {Token, CustNum})
            ' Boolean result, with a decoded Nothing read as False.
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Function BeginenableCustomer(ByVal Token As ueSecurityToken, ByVal CustNum As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Encoding comes from enableCustomer's attributes via the name string.
            Return Me.BeginInvoke("enableCustomer", New Object() {Token, CustNum}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndenableCustomer(ByVal asyncResult As System.IAsyncResult) As Boolean
            ' Pairs only with BeginenableCustomer.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("urn:ueSoapServerAction", RequestNamespace:="urn:jallator", ResponseNamespace:="urn:jallator")>  _
        Public Function getBatchStatus(ByVal Token As ueSecurityToken, <System.Xml.Serialization.SoapElementAttribute(DataType:="integer")> ByVal BatchNum As String) As <System.Xml.Serialization.SoapElementAttribute("getBatchStatusReturn")> BatchStatus
            ' BatchNum goes out as integer-typed text, like closeBatch.
            Dim results() As Object = Me.Invoke("getBatchStatus", New Object() {Token, BatchNum})
            ' Returns Nothing if the reply's value decodes to Nothing; check before reading
            ' fields.
            Return CType(results(0),BatchStatus)
        End Function
        
        '''<remarks/>
        Public Function BegingetBatchStatus(ByVal Token As ueSecurityToken, ByVal BatchNum As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Uses getBatchStatus's metadata via the name string.
            Return Me.BeginInvoke("getBatchStatus", New Object() {Token, BatchNum}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndgetBatchStatus(ByVal asyncResult As System.IAsyncResult) As BatchStatus
            ' Rethrows errors from the asynchronous status request.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),BatchStatus)
        End Function
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("urn:ueSoapServerAction", RequestNamespace:="urn:jallator", ResponseNamespace:="urn:jallator")>  _
        Public Function getBatchTransactions(ByVal Token As ueSecurityToken, <System.Xml.Serialization.SoapElementAttribute(DataType:="integer")> ByVal BatchNum As String) As <System.Xml.Serialization.SoapElementAttribute("getBatchTransactionsReturn")> Object
            ' The result is declared As Object, so the decoded value keeps whatever runtime type
            ' the serializer built from the reply's type information.
            Dim results() As Object = Me.Invoke("getBatchTransactions", New Object() {Token, BatchNum})
            ' No cast is done here; callers must test the value's type, for example with TypeOf
            ' ... Is, before using it.
            Return results(0)
        End Function
        
        '''<remarks/>
        Public Function BegingetBatchTransactions(ByVal Token As ueSecurityToken, ByVal BatchNum As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Same metadata lookup by name as the other Begin methods.
            Return Me.BeginInvoke("getBatchTransactions", New Object() {Token, BatchNum}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndgetBatchTransactions(ByVal asyncResult As System.IAsyncResult) As Object
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' Untyped like the blocking form; the caller checks the runtime type.
            Return results(0)
        End Function
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("urn:ueSoapServerAction", RequestNamespace:="urn:jallator", ResponseNamespace:="urn:jallator")>  _
        Public Function getBatchUploadStatus(ByVal Token As ueSecurityToken, <System.Xml.Serialization.SoapElementAttribute(DataType:="integer")> ByVal BatchNum As String) As <System.Xml.Serialization.SoapElementAttribute("getBatchUploadStatusReturn")> BatchUploadStatus
            ' Returns the same status type as createBatchUpload, so a caller can poll with this
            ' after starting an upload.
            Dim results() As Object = Me.Invoke("getBatchUploadStatus", New Object() {Token, BatchNum})
            ' A decoded Nothing gives Nothing here, not an exception.
            Return CType(results(0),BatchUploadStatus)
        End Function
        
        '''<remarks/>
        Public Function BegingetBatchUploadStatus(ByVal Token As ueSecurityToken, ByVal BatchNum As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Uses getBatchUploadStatus's metadata via the name string.
            Return Me.BeginInvoke("getBatchUploadStatus", New Object() {Token, BatchNum}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndgetBatchUploadStatus(ByVal asyncResult As System.IAsyncResult) As BatchUploadStatus
            ' Pairs only with BegingetBatchUploadStatus.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),BatchUploadStatus)
        End Function
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("urn:ueSoapServerAction", RequestNamespace:="urn:jallator", ResponseNamespace:="urn:jallator")>  _
        Public Function getCustomer(ByVal Token As ueSecurityToken, <System.Xml.Serialization.SoapElementAttribute(DataType:="integer")> ByVal CustNum As String) As <System.Xml.Serialization.SoapElementAttribute("getCustomerReturn")> CustomerObject
            ' Returns the same CustomerObject type that addCustomer and updateCustomer send, so a
            ' fetched object can be edited and passed back.
            Dim results() As Object = Me.Invoke("getCustomer", New Object() {Token, CustNum})
            ' The cast fails with InvalidCastException if the decoded value is some other type.
            Return CType(results(0),CustomerObject)
        End Function
        
        '''<remarks/>
        Public Function BegingetCustomer(ByVal Token As ueSecurityToken, ByVal CustNum As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Encoded with getCustomer's attributes, so CustNum is still integer-typed.
            Return Me.BeginInvoke("getCustomer", New Object() {Token, CustNum}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndgetCustomer(ByVal asyncResult As System.IAsyncResult) As CustomerObject
            ' Rethrows any error from the asynchronous lookup.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),CustomerObject)
        End Function
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("urn:ueSoapServerAction", RequestNamespace:="urn:jallator", ResponseNamespace:="urn:jallator")>  _
        Public Function getCustomerHistory(ByVal Token As ueSecurityToken, <System.Xml.Serialization.SoapElementAttribute(DataType:="integer")> ByVal CustNum As String) As <System.Xml.Serialization.SoapElementAttribute("getCustomerHistoryReturn")> TransactionSearchResult
            ' Yields the same TransactionSearchResult type as searchTransactions, so both can
            ' share result handling.
            Dim results() As Object = Me.Invoke("getCustomerHistory", New Object() {Token, CustNum})
            ' Nothing if the reply's value decodes to Nothing.
            Return CType(results(0),TransactionSearchResult)
        End Function
        
        '''<remarks/>
        Public Function BegingetCustomerHistory(ByVal Token As ueSecurityToken, ByVal CustNum As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Uses getCustomerHistory's metadata via the name string.
            Return Me.BeginInvoke("getCustomerHistory", New Object() {Token, CustNum}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndgetCustomerHistory(ByVal asyncResult As System.IAsyncResult) As TransactionSearchResult
            ' Pairs only with BegingetCustomerHistory.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),TransactionSearchResult)
        End Function
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("urn:ueSoapServerAction", RequestNamespace:="urn:jallator", ResponseNamespace:="urn:jallator")>  _
        Public Function getMerchant(ByVal Token As ueSecurityToken, <System.Xml.Serialization.SoapElementAttribute(DataType:="integer")> ByVal MerchantID As String) As <System.Xml.Serialization.SoapElementAttribute("getMerchantReturn")> MerchantObject
            ' MerchantID is integer-typed text, like the other merchant operations.
            Dim results() As Object = Me.Invoke("getMerchant", New Object() {Token, MerchantID})
            ' Returns the same MerchantObject type that updateMerchant takes.
            Return CType(results(0),MerchantObject)
        End Function
        
        '''<remarks/>
        Public Function BegingetMerchant(ByVal Token As ueSecurityToken, ByVal MerchantID As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Uses getMerchant's metadata via the name string.
            Return Me.BeginInvoke("getMerchant", New Object() {Token, MerchantID}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndgetMerchant(ByVal asyncResult As System.IAsyncResult) As MerchantObject
            ' Rethrows any error from the asynchronous request.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),MerchantObject)
        End Function
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("urn:ueSoapServerAction", RequestNamespace:="urn:jallator", ResponseNamespace:="urn:jallator")>  _
        Public Function getMerchantApplicationStatus(ByVal Token As ueSecurityToken, <System.Xml.Serialization.SoapElementAttribute(DataType:="integer")> ByVal ApplicationID As String) As <System.Xml.Serialization.SoapElementAttribute("getMerchantApplicationStatusReturn")> String
            ' Unlike addMerchantApplication's result, this return element carries no integer data
            ' type, so the text is passed back as sent.
            Dim results() As Object = Me.Invoke("getMerchantApplicationStatus", New Object() {Token, ApplicationID})
            ' Nothing if the return element decodes to Nothing.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Function BegingetMerchantApplicationStatus(ByVal Token As ueSecurityToken, ByVal ApplicationID As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Uses getMerchantApplicationStatus's metadata via the name string.
            Return Me.BeginInvoke("getMerchantApplicationStatus", New Object() {Token, ApplicationID}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndgetMerchantApplicationStatus(ByVal asyncResult As System.IAsyncResult) As String
            ' Pairs only with BegingetMerchantApplicationStatus.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("urn:ueSoapServerAction", RequestNamespace:="urn:jallator", ResponseNamespace:="urn:jallator")>  _
        Public Function getMerchantSummary(ByVal Token As ueSecurityToken, <System.Xml.Serialization.SoapElementAttribute(DataType:="integer")> ByVal MerchantID As String, ByVal Start As String, ByVal [End] As String) As <System.Xml.Serialization.SoapElementAttribute("getMerchantSummaryReturn")> Object
            ' Start and End are plain strings with no data type, so their format is whatever the
            ' caller writes. End is bracketed because it is a Visual Basic keyword; the brackets
            ' do not change the parameter's name.
            Dim results() As Object = Me.Invoke("getMerchantSummary", New Object() {Token, MerchantID, Start, [End]})
            ' Untyped result; test its runtime type before use.
            Return results(0)
        End Function
        
        '''<remarks/>
        Public Function BegingetMerchantSummary(ByVal Token As ueSecurityToken, ByVal MerchantID As String, ByVal Start As String, ByVal [End] As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Argument order must match getMerchantSummary: token, MerchantID, Start, End.
            Return Me.BeginInvoke("getMerchantSummary", New Object() {Token, MerchantID, Start, [End]}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndgetMerchantSummary(ByVal asyncResult As System.IAsyncResult) As Object
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' Returned untyped, like the blocking form.
            Return results(0)
        End Function
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("urn:ueSoapServerAction", RequestNamespace:="urn:jallator", ResponseNamespace:="urn:jallator")>  _
        Public Function getTransaction(ByVal Token As ueSecurityToken, <System.Xml.Serialization.SoapElementAttribute(DataType:="integer")> ByVal RefNum As String) As <System.Xml.Serialization.SoapElementAttribute("getTransactionReturn")> TransactionObject
            ' RefNum is integer-typed text, as in captureTransaction.
            Dim results() As Object = Me.Invoke("getTransaction", New Object() {Token, RefNum})
            ' InvalidCastException if the decoded value is not a TransactionObject.
            Return CType(results(0),TransactionObject)
        End Function
        
        '''<remarks/>
        Public Function BegingetTransaction(ByVal Token As ueSecurityToken, ByVal RefNum As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Uses getTransaction's metadata via the name string.
            Return Me.BeginInvoke("getTransaction", New Object() {Token, RefNum}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndgetTransaction(ByVal asyncResult As System.IAsyncResult) As TransactionObject
            ' Rethrows any error from the asynchronous request.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),TransactionObject)
        End Function
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("urn:ueSoapServerAction", RequestNamespace:="urn:jallator", ResponseNamespace:="urn:jallator")>  _
        Public Function getTransactionStatus(ByVal Token As ueSecurityToken, <System.Xml.Serialization.SoapElementAttribute(DataType:="integer")> ByVal RefNum As String) As <System.Xml.Serialization.SoapElementAttribute("getTransactionStatusReturn")> TransactionResponse
            ' Returns the same TransactionResponse type as the sale and capture operations, so one
            ' handler can read them all.
            Dim results() As Object = Me.Invoke("getTransactionStatus", New Object() {Token, RefNum})
            ' Nothing if the value decodes to Nothing.
            Return CType(results(0),TransactionResponse)
        End Function
        
        '''<remarks/>
        Public Function BegingetTransactionStatus(ByVal Token As ueSecurityToken, ByVal RefNum As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Uses getTransactionStatus's metadata via the name string.
            Return Me.BeginInvoke("getTransactionStatus", New Object() {Token, RefNum}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndgetTransactionStatus(ByVal asyncResult As System.IAsyncResult) As TransactionResponse
            ' Pairs only with BegingetTransactionStatus.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),TransactionResponse)
        End Function
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("urn:ueSoapServerAction", RequestNamespace:="urn:jallator", ResponseNamespace:="urn:jallator")>  _
        Public Function pauseBatchUpload(ByVal Token As ueSecurityToken, <System.Xml.Serialization.SoapElementAttribute(DataType:="integer")> ByVal BatchNum As String) As <System.Xml.Serialization.SoapElementAttribute("pauseBatchUploadReturn")> Boolean
            ' BatchNum is integer-typed text; runBatchUpload takes the same argument.
            Dim results() As Object = Me.Invoke("pauseBatchUpload", New Object() {Token, BatchNum})
            ' Boolean result, with a decoded Nothing read as False.
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Function BeginpauseBatchUpload(ByVal Token As ueSecurityToken, ByVal BatchNum As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Uses pauseBatchUpload's metadata via the name string.
            Return Me.BeginInvoke("pauseBatchUpload", New Object() {Token, BatchNum}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndpauseBatchUpload(ByVal asyncResult As System.IAsyncResult) As Boolean
            ' Pairs only with BeginpauseBatchUpload.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("urn:ueSoapServerAction", RequestNamespace:="urn:jallator", ResponseNamespace:="urn:jallator")>  _
        Public Function postAuth(ByVal Token As ueSecurityToken, ByVal Params As Object) As <System.Xml.Serialization.SoapElementAttribute("postAuthReturn")> TransactionResponse
            ' Params is declared Object, so its runtime type is written into the request and must
            ' be known to the serializer.
            Dim results() As Object = Me.Invoke("postAuth", New Object() {Token, Params})
            ' Nothing if the reply's value decodes to Nothing.
            Return CType(results(0),TransactionResponse)
        End Function
        
        '''<remarks/>
        Public Function BeginpostAuth(ByVal Token As ueSecurityToken, ByVal Params As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Uses postAuth's metadata via the name string.
            Return Me.BeginInvoke("postAuth", New Object() {Token, Params}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndpostAuth(ByVal asyncResult As System.IAsyncResult) As TransactionResponse
            ' Rethrows serializer errors for an unknown Params type as well as server errors.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),TransactionResponse)
        End Function
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("urn:ueSoapServerAction", RequestNamespace:="urn:jallator", ResponseNamespace:="urn:jallator")>  _
        Public Function quickUpdateCustomer(ByVal Token As ueSecurityToken, <System.Xml.Serialization.SoapElementAttribute(DataType:="integer")> ByVal CustNum As String, ByVal UpdateData As Object) As <System.Xml.Serialization.SoapElementAttribute("quickUpdateCustomerReturn")> Boolean
            ' UpdateData is untyped like Params elsewhere, while CustNum stays integer-typed text.
            Dim results() As Object = Me.Invoke("quickUpdateCustomer", New Object() {Token, CustNum, UpdateData})
            ' Boolean result, with a decoded Nothing read as False.
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Function BeginquickUpdateCustomer(ByVal Token As ueSecurityToken, ByVal CustNum As String, ByVal UpdateData As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Order must match quickUpdateCustomer: token, CustNum, UpdateData.
            Return Me.BeginInvoke("quickUpdateCustomer", New Object() {Token, CustNum, UpdateData}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndquickUpdateCustomer(ByVal asyncResult As System.IAsyncResult) As Boolean
            ' Pairs only with BeginquickUpdateCustomer.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("urn:ueSoapServerAction", RequestNamespace:="urn:jallator", ResponseNamespace:="urn:jallator")>  _
        Public Function runBatchUpload(ByVal Token As ueSecurityToken, <System.Xml.Serialization.SoapElementAttribute(DataType:="integer")> ByVal BatchNum As String) As <System.Xml.Serialization.SoapElementAttribute("runBatchUploadReturn")> Boolean
            ' Takes the same integer-typed BatchNum as pauseBatchUpload.
            Dim results() As Object = Me.Invoke("runBatchUpload", New Object() {Token, BatchNum})
            ' Boolean result, with a decoded Nothing read as False.
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Function BeginrunBatchUpload(ByVal Token As ueSecurityToken, ByVal BatchNum As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Uses runBatchUpload's metadata via the name string.
            Return Me.BeginInvoke("runBatchUpload", New Object() {Token, BatchNum}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndrunBatchUpload(ByVal asyncResult As System.IAsyncResult) As Boolean
            ' Rethrows any error from the asynchronous request.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("urn:ueSoapServerAction", RequestNamespace:="urn:jallator", ResponseNamespace:="urn:jallator")>  _
        Public Function runCustomerSale(ByVal Token As ueSecurityToken, <System.Xml.Serialization.SoapElementAttribute(DataType:="integer")> ByVal CustNum As String, ByVal Details As TransactionDetail, ByVal AuthOnly As Boolean) As <System.Xml.Serialization.SoapElementAttribute("runCustomerSaleReturn")> TransactionResponse
            ' Four values in order: token, CustNum, Details, AuthOnly. AuthOnly is encoded as an
            ' xsd:boolean.
            Dim results() As Object = Me.Invoke("runCustomerSale", New Object() {Token, CustNum, Details, AuthOnly})
            ' Nothing if the value decodes to Nothing.
            Return CType(results(0),TransactionResponse)
        End Function
        
        '''<remarks/>
        Public Function BeginrunCustomerSale(ByVal Token As ueSecurityToken, ByVal CustNum As String, ByVal Details As TransactionDetail, ByVal AuthOnly As Boolean, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Order must match runCustomerSale, or Details and AuthOnly land in the wrong
            ' elements.
            Return Me.BeginInvoke("runCustomerSale", New Object() {Token, CustNum, Details, AuthOnly}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndrunCustomerSale(ByVal asyncResult As System.IAsyncResult) As TransactionResponse
            ' Pairs only with BeginrunCustomerSale.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),TransactionResponse)
        End Function
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("urn:ueSoapServerAction", RequestNamespace:="urn:jallator", ResponseNamespace:="urn:jallator")>  _
        Public Function runCredit(ByVal Token As ueSecurityToken, ByVal Params As Object) As <System.Xml.Serialization.SoapElementAttribute("runCreditReturn")> TransactionResponse
            ' Params is untyped, so its runtime type must be known to the serializer.
            Dim results() As Object = Me.Invoke("runCredit", New Object() {Token, Params})
            ' Same TransactionResponse handling as runSale.
            Return CType(results(0),TransactionResponse)
        End Function
        
        '''<remarks/>
        Public Function BeginrunCredit(ByVal Token As ueSecurityToken, ByVal Params As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Uses runCredit's metadata via the name string.
            Return Me.BeginInvoke("runCredit", New Object() {Token, Params}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndrunCredit(ByVal asyncResult As System.IAsyncResult) As TransactionResponse
            ' Rethrows any error from the asynchronous request.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),TransactionResponse)
        End Function
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("urn:ueSoapServerAction", RequestNamespace:="urn:jallator", ResponseNamespace:="urn:jallator")>  _
        Public Function runOldAPI(ByVal Token As ueSecurityToken, ByVal Parameters As Object) As <System.Xml.Serialization.SoapElementAttribute("runOldAPIReturn")> TransactionResponse
            ' Parameters is untyped; its runtime type decides how it is encoded.
            Dim results() As Object = Me.Invoke("runOldAPI", New Object() {Token, Parameters})
            ' Nothing if the value decodes to Nothing.
            Return CType(results(0),TransactionResponse)
        End Function
        
        '''<remarks/>
        Public Function BeginrunOldAPI(ByVal Token As ueSecurityToken, ByVal Parameters As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Uses runOldAPI's metadata via the name string.
            Return Me.BeginInvoke("runOldAPI", New Object() {Token, Parameters}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndrunOldAPI(ByVal asyncResult As System.IAsyncResult) As TransactionResponse
            ' Pairs only with BeginrunOldAPI.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),TransactionResponse)
        End Function
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("urn:ueSoapServerAction", RequestNamespace:="urn:jallator-beta4.wsdl", ResponseNamespace:="urn:jallator-beta4.wsdl")>  _
        Public Function runQuickSale(ByVal Token As ueSecurityToken, <System.Xml.Serialization.SoapElementAttribute(DataType:="integer")> ByVal RefNum As String, ByVal Details As TransactionDetail, ByVal AuthOnly As Boolean) As <System.Xml.Serialization.SoapElementAttribute("runQuickSaleReturn")> TransactionResponse
            ' This operation's request and response wrappers use the namespace
            ' "urn:jallator-beta4.wsdl" instead of "urn:jallator", which every other operation uses.
            ' Its reply is read against that namespace, so changing either side alters which
            ' elements are matched.
            Dim results() As Object = Me.Invoke("runQuickSale", New Object() {Token, RefNum, Details, AuthOnly})
            ' The reply is decoded into the same TransactionResponse type as runCustomerSale,
            ' whose arguments have the same shape apart from RefNum in place of CustNum.
            Return CType(results(0),TransactionResponse)
        End Function
        
        '''<remarks/>
        Public Function BeginrunQuickSale(ByVal Token As ueSecurityToken, ByVal RefNum As String, ByVal Details As TransactionDetail, ByVal AuthOnly As Boolean, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' The Begin form takes its namespace from the attributes on runQuickSale, so it also
            ' uses "urn:jallator-beta4.wsdl" rather than "urn:jallator".
            Return Me.BeginInvoke("runQuickSale", New Object() {Token, RefNum, Details, AuthOnly}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndrunQuickSale(ByVal asyncResult As System.IAsyncResult) As TransactionResponse
            ' EndInvoke decodes the reply with runQuickSale's response settings.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' Nothing if the value decodes to Nothing.
            Return CType(results(0),TransactionResponse)
        End Function
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("urn:ueSoapServerAction", RequestNamespace:="urn:jallator", ResponseNamespace:="urn:jallator")>  _
        Public Function runSale(ByVal Token As ueSecurityToken, ByVal Params As Object) As <System.Xml.Serialization.SoapElementAttribute("runSaleReturn")> TransactionResponse
            ' Params is untyped, as in postAuth and runCredit.
            Dim results() As Object = Me.Invoke("runSale", New Object() {Token, Params})
            ' Nothing if the value decodes to Nothing.
            Return CType(results(0),TransactionResponse)
        End Function
        
        '''<remarks/>
        Public Function BeginrunSale(ByVal Token As ueSecurityToken, ByVal Params As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Uses runSale's metadata via the name string.
            Return Me.BeginInvoke("runSale", New Object() {Token, Params}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndrunSale(ByVal asyncResult As System.IAsyncResult) As TransactionResponse
            ' Rethrows any error from the asynchronous request.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),TransactionResponse)
        End Function
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("urn:ueSoapServerAction", RequestNamespace:="urn:jallator", ResponseNamespace:="urn:jallator")>  _
        Public Function searchBatches(ByVal Token As ueSecurityToken) As <System.Xml.Serialization.SoapElementAttribute("searchBatchesReturn")> Boolean
            ' The token is the only argument.
            Dim results() As Object = Me.Invoke("searchBatches", New Object() {Token})
            ' Boolean result, with a decoded Nothing read as False.
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Function BeginsearchBatches(ByVal Token As ueSecurityToken, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Uses searchBatches's metadata via the name string.
            Return Me.BeginInvoke("searchBatches", New Object() {Token}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndsearchBatches(ByVal asyncResult As System.IAsyncResult) As Boolean
            ' Pairs only with BeginsearchBatches.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("urn:ueSoapServerAction", RequestNamespace:="urn:jallator", ResponseNamespace:="urn:jallator")>  _
        Public Function searchCustomerID(ByVal Token As ueSecurityToken, ByVal CustID As String) As <System.Xml.Serialization.SoapElementAttribute("searchCustomerIDReturn", DataType:="integer")> String
            ' CustID goes out as a plain string, while the return element is integer-typed.
            Dim results() As Object = Me.Invoke("searchCustomerID", New Object() {Token, CustID})
            ' Integer-typed text, like addCustomer's result; parse it before arithmetic.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Function BeginsearchCustomerID(ByVal Token As ueSecurityToken, ByVal CustID As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Uses searchCustomerID's metadata via the name string.
            Return Me.BeginInvoke("searchCustomerID", New Object() {Token, CustID}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndsearchCustomerID(ByVal asyncResult As System.IAsyncResult) As String
            ' Pairs only with BeginsearchCustomerID.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("urn:ueSoapServerAction", RequestNamespace:="urn:jallator", ResponseNamespace:="urn:jallator")>  _
        Public Function searchCustomers(ByVal Token As ueSecurityToken, ByVal Search() As SearchParam, ByVal MatchAll As Boolean, <System.Xml.Serialization.SoapElementAttribute(DataType:="integer")> ByVal Start As String, <System.Xml.Serialization.SoapElementAttribute(DataType:="integer")> ByVal Limit As String) As <System.Xml.Serialization.SoapElementAttribute("searchCustomersReturn")> CustomerSearchResult
            ' Search is sent as a SOAP-encoded array of SearchParam. Start and Limit are
            ' integer-typed text, for example "0" and "25", and MatchAll is an xsd:boolean.
            Dim results() As Object = Me.Invoke("searchCustomers", New Object() {Token, Search, MatchAll, Start, Limit})
            ' Nothing if the value decodes to Nothing.
            Return CType(results(0),CustomerSearchResult)
        End Function
        
        '''<remarks/>
        Public Function BeginsearchCustomers(ByVal Token As ueSecurityToken, ByVal Search() As SearchParam, ByVal MatchAll As Boolean, ByVal Start As String, ByVal Limit As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Order must match searchCustomers: token, Search, MatchAll, Start, Limit.
            Return Me.BeginInvoke("searchCustomers", New Object() {Token, Search, MatchAll, Start, Limit}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndsearchCustomers(ByVal asyncResult As System.IAsyncResult) As CustomerSearchResult
            ' Rethrows any error from the asynchronous search.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),CustomerSearchResult)
        End Function
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("urn:ueSoapServerAction", RequestNamespace:="urn:jallator", ResponseNamespace:="urn:jallator")>  _
        Public Function searchMerchants(ByVal Token As ueSecurityToken, ByVal Search() As SearchParam, ByVal MatchAll As Boolean, <System.Xml.Serialization.SoapElementAttribute(DataType:="integer")> ByVal Start As String, <System.Xml.Serialization.SoapElementAttribute(DataType:="integer")> ByVal Limit As String) As <System.Xml.Serialization.SoapElementAttribute("searchMerchantsReturn")> MerchantSearchResult
            ' Same argument shape as searchCustomers; only the operation name and result type
            ' differ.
            Dim results() As Object = Me.Invoke("searchMerchants", New Object() {Token, Search, MatchAll, Start, Limit})
            ' InvalidCastException if the decoded value is not a MerchantSearchResult.
            Return CType(results(0),MerchantSearchResult)
        End Function
        
        '''<remarks/>
        Public Function BeginsearchMerchants(ByVal Token As ueSecurityToken, ByVal Search() As SearchParam, ByVal MatchAll As Boolean, ByVal Start As String, ByVal Limit As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Uses searchMerchants's metadata via the name string.
            Return Me.BeginInvoke("searchMerchants", New Object() {Token, Search, MatchAll, Start, Limit}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndsearchMerchants(ByVal asyncResult As System.IAsyncResult) As MerchantSearchResult
            ' Pairs only with BeginsearchMerchants.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),MerchantSearchResult)
        End Function
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("urn:ueSoapServerAction", RequestNamespace:="urn:jallator", ResponseNamespace:="urn:jallator")>  _
        Public Function searchTransactions(ByVal Token As ueSecurityToken, ByVal Search() As SearchParam, ByVal MatchAll As Boolean, <System.Xml.Serialization.SoapElementAttribute(DataType:="integer")> ByVal Start As String, <System.Xml.Serialization.SoapElementAttribute(DataType:="integer")> ByVal Limit As String) As <System.Xml.Serialization.SoapElementAttribute("searchTransactionsReturn")> TransactionSearchResult
            ' Same argument shape as searchCustomers, returning the type getCustomerHistory also
            ' yields.
            Dim results() As Object = Me.Invoke("searchTransactions", New Object() {Token, Search, MatchAll, Start, Limit})
            ' Nothing if the value decodes to Nothing.
            Return CType(results(0),TransactionSearchResult)
        End Function
        
        '''<remarks/>
        Public Function BeginsearchTransactions(ByVal Token As ueSecurityToken, ByVal Search() As SearchParam, ByVal MatchAll As Boolean, ByVal Start As String, ByVal Limit As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Uses searchTransactions's metadata via the name string.
            Return Me.BeginInvoke("searchTransactions", New Object() {Token, Search, MatchAll, Start, Limit}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndsearchTransactions(ByVal asyncResult As System.IAsyncResult) As TransactionSearchResult
            ' Rethrows any error from the asynchronous search.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),TransactionSearchResult)
        End Function
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("urn:ueSoapServerAction", RequestNamespace:="urn:jallator", ResponseNamespace:="urn:jallator")>  _
        Public Function updateCustomer(ByVal Token As ueSecurityToken, <System.Xml.Serialization.SoapElementAttribute(DataType:="integer")> ByVal CustNum As String, ByVal CustomerData As CustomerObject) As <System.Xml.Serialization.SoapElementAttribute("updateCustomerReturn")> Boolean
            ' CustomerData is the same type getCustomer returns, so a fetched record can be
            ' changed and sent back.
            Dim results() As Object = Me.Invoke("updateCustomer", New Object() {Token, CustNum, CustomerData})
            ' Boolean result, with a decoded Nothing read as False.
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Function BeginupdateCustomer(ByVal Token As ueSecurityToken, ByVal CustNum As String, ByVal CustomerData As CustomerObject, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Order must match updateCustomer: token, CustNum, CustomerData.
            Return Me.BeginInvoke("updateCustomer", New Object() {Token, CustNum, CustomerData}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndupdateCustomer(ByVal asyncResult As System.IAsyncResult) As Boolean
            ' Pairs only with BeginupdateCustomer.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("urn:ueSoapServerAction", RequestNamespace:="urn:jallator", ResponseNamespace:="urn:jallator")>  _
        Public Function updateMerchant(ByVal Token As ueSecurityToken, <System.Xml.Serialization.SoapElementAttribute(DataType:="integer")> ByVal MerchantID As String, ByVal MerchantObject As MerchantObject) As <System.Xml.Serialization.SoapElementAttribute("updateMerchantReturn")> Boolean
            ' Inside this method the name MerchantObject refers to the parameter, not the type, so
            ' the array passes the caller's object.
            Dim results() As Object = Me.Invoke("updateMerchant", New Object() {Token, MerchantID, MerchantObject})
            ' Boolean result, with a decoded Nothing read as False.
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Function BeginupdateMerchant(ByVal Token As ueSecurityToken, ByVal MerchantID As String, ByVal MerchantObject As MerchantObject, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Same name shadowing as updateMerchant; the argument here is the parameter value.
            Return Me.BeginInvoke("updateMerchant", New Object() {Token, MerchantID, MerchantObject}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndupdateMerchant(ByVal asyncResult As System.IAsyncResult) As Boolean
            ' Rethrows any error from the asynchronous update.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("urn:ueSoapServerAction", RequestNamespace:="urn:jallator", ResponseNamespace:="urn:jallator")>  _
        Public Function voidTransaction(ByVal Token As ueSecurityToken, <System.Xml.Serialization.SoapElementAttribute(DataType:="integer")> ByVal RefNum As String) As <System.Xml.Serialization.SoapElementAttribute("voidTransactionReturn")> Boolean
            ' RefNum is integer-typed text, like captureTransaction's.
            Dim results() As Object = Me.Invoke("voidTransaction", New Object() {Token, RefNum})
            ' Boolean result, with a decoded Nothing read as False.
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Function BeginvoidTransaction(ByVal Token As ueSecurityToken, ByVal RefNum As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Uses voidTransaction's metadata via the name string.
            Return Me.BeginInvoke("voidTransaction", New Object() {Token, RefNum}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndvoidTransaction(ByVal asyncResult As System.IAsyncResult) As Boolean
            ' Pairs only with BeginvoidTransaction.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' Same Nothing-to-False conversion as the blocking voidTransaction.
            Return CType(results(0),Boolean)
        End Function
    End Class
    
End Namespace

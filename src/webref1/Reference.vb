' Acts as a client proxy for a SOAP web service. Each public method packs its arguments into an
' object array and passes it to the base class's Invoke or BeginInvoke, which serializes the
' request, posts it to Url and turns the reply into an object array. The synchronous methods cast
' element 0 of that array, or for ByRef calls elements 0 to 2, to the declared types. Each Begin
' method starts the same request without waiting, and its matching End method must receive the
' IAsyncResult that Begin returned. The classes after Crm_Service are the message shapes
' XmlSerializer reads and writes in the service namespace.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Data
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace webref1

    ''' <summary>
    ''' DebuggerStepThrough makes the debugger step over these members, and DesignerCategory("code")
    ''' opens the class as plain code rather than a design surface. WebServiceBinding names the SOAP
    ''' binding whose operations the methods below call.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="Crm_ServiceSoap", [Namespace]:="http://tempuri.org/crm_server/Crm_Service")>  _
    Public Class Crm_Service
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol

        ''' <summary>
        ''' Points at an endpoint on the local machine by default; assign Url after construction to
        ''' reach another host, since each call reads Url when it sends.
        ''' </summary>
        Public Sub New()
            MyBase.New
            Me.Url = "http://localhost/crm_server/Crm_Service.asmx"
        End Sub

        ''' <summary>
        ''' The SOAPAction value identifies the operation to the server. Wrapped style puts the
        ''' arguments as child elements of one element named after the operation in
        ''' RequestNamespace, and Literal means plain XML with no SOAP encoding rules.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/crm_server/Crm_Service/delete", RequestNamespace:="http://tempuri.org/crm_server/Crm_Service", ResponseNamespace:="http://tempuri.org/crm_server/Crm_Service", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function delete(ByVal IDA() As String, ByVal objectname As String) As <System.Xml.Serialization.XmlArrayItemAttribute(IsNullable:=false)> DeleteResult()
            ' Invoke returns the reply's child values in order, so index 0 holds the result array;
            ' a SOAP fault from the server surfaces here as a SoapException.
            Dim results() As Object = Me.Invoke("delete", New Object() {IDA, objectname})
            Return CType(results(0),DeleteResult())
        End Function

        ''' <summary>
        ''' Returns at once; callback, if given, runs when the reply arrives, and asyncState travels
        ''' unchanged through the IAsyncResult for the callback to read.
        ''' </summary>
        Public Function Begindelete(ByVal IDA() As String, ByVal objectname As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("delete", New Object() {IDA, objectname}, callback, asyncState)
        End Function

        ''' <summary>
        ''' Blocks until the call started by Begindelete completes, then throws any fault it
        ''' produced, so errors appear here and not in Begindelete.
        ''' </summary>
        Public Function Enddelete(ByVal asyncResult As System.IAsyncResult) As DeleteResult()
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),DeleteResult())
        End Function

        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/crm_server/Crm_Service/create", RequestNamespace:="http://tempuri.org/crm_server/Crm_Service", ResponseNamespace:="http://tempuri.org/crm_server/Crm_Service", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function create(<System.Xml.Serialization.XmlArrayItemAttribute(IsNullable:=false)> ByVal sObjects() As sObject) As <System.Xml.Serialization.XmlArrayItemAttribute(IsNullable:=false)> SaveResult()
            Dim results() As Object = Me.Invoke("create", New Object() {sObjects})
            Return CType(results(0),SaveResult())
        End Function

        Public Function Begincreate(ByVal sObjects() As sObject, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("create", New Object() {sObjects}, callback, asyncState)
        End Function

        Public Function Endcreate(ByVal asyncResult As System.IAsyncResult) As SaveResult()
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),SaveResult())
        End Function

        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/crm_server/Crm_Service/update", RequestNamespace:="http://tempuri.org/crm_server/Crm_Service", ResponseNamespace:="http://tempuri.org/crm_server/Crm_Service", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function update(<System.Xml.Serialization.XmlArrayItemAttribute(IsNullable:=false)> ByVal sObjects() As sObject) As <System.Xml.Serialization.XmlArrayItemAttribute(IsNullable:=false)> SaveResult()
            ' Same request shape as create; only the operation name sent to the server differs.
            Dim results() As Object = Me.Invoke("update", New Object() {sObjects})
            Return CType(results(0),SaveResult())
        End Function

        Public Function Beginupdate(ByVal sObjects() As sObject, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("update", New Object() {sObjects}, callback, asyncState)
        End Function

        Public Function Endupdate(ByVal asyncResult As System.IAsyncResult) As SaveResult()
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),SaveResult())
        End Function

        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/crm_server/Crm_Service/describeGlobal", RequestNamespace:="http://tempuri.org/crm_server/Crm_Service", ResponseNamespace:="http://tempuri.org/crm_server/Crm_Service", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function describeGlobal() As DescribeGlobalResult
            ' New Object(-1) {} is a zero-length array, so the request element carries no child
            ' elements.
            Dim results() As Object = Me.Invoke("describeGlobal", New Object(-1) {})
            Return CType(results(0),DescribeGlobalResult)
        End Function

        Public Function BegindescribeGlobal(ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("describeGlobal", New Object(-1) {}, callback, asyncState)
        End Function

        Public Function EnddescribeGlobal(ByVal asyncResult As System.IAsyncResult) As DescribeGlobalResult
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),DescribeGlobalResult)
        End Function

        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/crm_server/Crm_Service/describeSObject", RequestNamespace:="http://tempuri.org/crm_server/Crm_Service", ResponseNamespace:="http://tempuri.org/crm_server/Crm_Service", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function describeSObject(ByVal sObjectType As String) As DescribeSObjectResult
            ' sObjectType is sent as a single string element; the reply is read into
            ' DescribeSObjectResult, whose fields array lists one Field per entry.
            Dim results() As Object = Me.Invoke("describeSObject", New Object() {sObjectType})
            Return CType(results(0),DescribeSObjectResult)
        End Function

        Public Function BegindescribeSObject(ByVal sObjectType As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("describeSObject", New Object() {sObjectType}, callback, asyncState)
        End Function

        Public Function EnddescribeSObject(ByVal asyncResult As System.IAsyncResult) As DescribeSObjectResult
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),DescribeSObjectResult)
        End Function

        ''' <summary>
        ''' All three ByRef arguments are sent in the request and then overwritten from the reply,
        ''' so the caller's variables change even when only one value was meant to be read.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/crm_server/Crm_Service/Crm_FindLxr", RequestNamespace:="http://tempuri.org/crm_server/Crm_Service", ResponseNamespace:="http://tempuri.org/crm_server/Crm_Service", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub Crm_FindLxr(ByRef mtel As String, ByRef mret As String, ByRef mpid As String)
            Dim results() As Object = Me.Invoke("Crm_FindLxr", New Object() {mtel, mret, mpid})
            ' Reply elements 0, 1 and 2 map to mtel, mret and mpid in that order; swapping this
            ' order would mix up the returned values.
            mtel = CType(results(0),String)
            mret = CType(results(1),String)
            mpid = CType(results(2),String)
        End Sub

        ''' <summary>
        ''' Takes the arguments ByVal because nothing can be written back until the reply arrives;
        ''' EndCrm_FindLxr writes them back through its own ByRef parameters.
        ''' </summary>
        Public Function BeginCrm_FindLxr(ByVal mtel As String, ByVal mret As String, ByVal mpid As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("Crm_FindLxr", New Object() {mtel, mret, mpid}, callback, asyncState)
        End Function

        Public Sub EndCrm_FindLxr(ByVal asyncResult As System.IAsyncResult, ByRef mtel As String, ByRef mret As String, ByRef mpid As String)
            Dim results() As Object = Me.EndInvoke(asyncResult)
            mtel = CType(results(0),String)
            mret = CType(results(1),String)
            mpid = CType(results(2),String)
        End Sub

        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/crm_server/Crm_Service/query", RequestNamespace:="http://tempuri.org/crm_server/Crm_Service", ResponseNamespace:="http://tempuri.org/crm_server/Crm_Service", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function query(ByVal queryString As String) As System.Data.DataSet
            ' The reply is read straight into a DataSet, schema included, so the tables and
            ' columns the caller gets depend entirely on what the server returns for queryString.
            Dim results() As Object = Me.Invoke("query", New Object() {queryString})
            Return CType(results(0),System.Data.DataSet)
        End Function

        Public Function Beginquery(ByVal queryString As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("query", New Object() {queryString}, callback, asyncState)
        End Function

        Public Function Endquery(ByVal asyncResult As System.IAsyncResult) As System.Data.DataSet
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),System.Data.DataSet)
        End Function

        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/crm_server/Crm_Service/login", RequestNamespace:="http://tempuri.org/crm_server/Crm_Service", ResponseNamespace:="http://tempuri.org/crm_server/Crm_Service", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function login(ByVal orgname As String, ByVal username As String, ByVal password As String) As LoginResult
            ' Credentials travel as plain element values in the request body. No SOAP header
            ' member is declared on this class, so the proxy does not attach the returned
            ' sessionID to later calls.
            Dim results() As Object = Me.Invoke("login", New Object() {orgname, username, password})
            Return CType(results(0),LoginResult)
        End Function

        Public Function Beginlogin(ByVal orgname As String, ByVal username As String, ByVal password As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("login", New Object() {orgname, username, password}, callback, asyncState)
        End Function

        Public Function Endlogin(ByVal asyncResult As System.IAsyncResult) As LoginResult
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),LoginResult)
        End Function

        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/crm_server/Crm_Service/usbkey", RequestNamespace:="http://tempuri.org/crm_server/Crm_Service", ResponseNamespace:="http://tempuri.org/crm_server/Crm_Service", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function usbkey(ByVal orgid As String, ByVal userid As String, ByVal key As String) As String
            ' The reply's single element is cast to String; the server decides what that string
            ' holds.
            Dim results() As Object = Me.Invoke("usbkey", New Object() {orgid, userid, key})
            Return CType(results(0),String)
        End Function

        Public Function Beginusbkey(ByVal orgid As String, ByVal userid As String, ByVal key As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("usbkey", New Object() {orgid, userid, key}, callback, asyncState)
        End Function

        Public Function Endusbkey(ByVal asyncResult As System.IAsyncResult) As String
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),String)
        End Function

        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/crm_server/Crm_Service/mGetiperver", RequestNamespace:="http://tempuri.org/crm_server/Crm_Service", ResponseNamespace:="http://tempuri.org/crm_server/Crm_Service", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function mGetiperver(ByVal OrgName As String) As String
            ' OrgName is sent as the only argument and the reply's first element is returned as a
            ' String.
            Dim results() As Object = Me.Invoke("mGetiperver", New Object() {OrgName})
            Return CType(results(0),String)
        End Function

        Public Function BeginmGetiperver(ByVal OrgName As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("mGetiperver", New Object() {OrgName}, callback, asyncState)
        End Function

        Public Function EndmGetiperver(ByVal asyncResult As System.IAsyncResult) As String
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),String)
        End Function
    End Class

    ''' <summary>
    ''' XmlType places this type in the service namespace so that XmlSerializer matches reply
    ''' elements there; each public field maps to a child element of the same name.
    ''' </summary>
    <System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/crm_server/Crm_Service")>  _
    Public Class DeleteResult

        Public success As Boolean

        Public ID As Integer

        ''' <summary>
        ''' Stays Nothing when the reply has no errors element, so test for Nothing before looping
        ''' over it.
        ''' </summary>
        <System.Xml.Serialization.XmlArrayItemAttribute(IsNullable:=false)>  _
        Public errors() As Errors
    End Class

    <System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/crm_server/Crm_Service")>  _
    Public Class Errors

        ''' <summary>
        ''' Keeps its default of 0 when the reply omits the element.
        ''' </summary>
        Public StatusCode As Integer

        Public message As String
    End Class

    ''' <summary>
    ''' Arrives nested as LoginResult.userInfo and is never returned directly by any method of
    ''' Crm_Service.
    ''' </summary>
    <System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/crm_server/Crm_Service")>  _
    Public Class GetUserInfoResult

        Public organizationName As String

        Public organizationId As String

        Public userID As String

        Public userEmail As String

        Public userFullName As String

        Public userType As String

        Public JsID As String

        Public UserChildJSUserID As String
    End Class

    <System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/crm_server/Crm_Service")>  _
    Public Class LoginResult

        Public passwordExpired As Boolean

        Public serverUrl As String

        Public sessionID As String

        Public userID As String

        ''' <summary>
        ''' Nothing when the login reply has no userInfo element.
        ''' </summary>
        Public userInfo As GetUserInfoResult
    End Class

    ''' <summary>
    ''' Describes one entry in DescribeSObjectResult.fields. Values such as zdlength and numdot
    ''' arrive as strings and need parsing by the caller, while the flags are Booleans that default
    ''' to False when absent.
    ''' </summary>
    <System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/crm_server/Crm_Service")>  _
    Public Class Field

        Public zdlength As String

        Public numdot As String

        Public label As String

        Public nameField As String

        Public description As String

        Public areaName As String

        Public label2 As String

        Public editLocation As String

        Public viewLocation As String

        ''' <summary>
        ''' The brackets escape the Visual Basic keyword; the XML element name is still type.
        ''' </summary>
        Public [type] As String

        Public createable As Boolean

        Public autonumber As Boolean

        Public updateable As Boolean

        Public custom As Boolean

        Public selectable As Boolean

        Public restrictedPicklist As Boolean

        Public referenceTo As Boolean

        Public filterable As Boolean

        Public ismust As Boolean

        Public view_visibility As Boolean

        Public edit_visibility As Boolean

        ''' <summary>
        ''' Defaults to 0 when the reply omits it.
        ''' </summary>
        Public showWidth As Integer

        ''' <summary>
        ''' Serialized as a wrapper element holding one string item per entry; stays Nothing when
        ''' the wrapper is missing.
        ''' </summary>
        Public picklistValues() As String

        Public picklistSort As Boolean

        Public picklistFirst As Boolean

        Public relatetable As String

        Public relatezd As String

        Public masterzd As String
    End Class

    <System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/crm_server/Crm_Service")>  _
    Public Class DescribeSObjectResult

        Public label As String

        ''' <summary>
        ''' IsNullable:=false means nil items are not expected in this array; iterate it only after
        ''' checking it is not Nothing.
        ''' </summary>
        <System.Xml.Serialization.XmlArrayItemAttribute(IsNullable:=false)>  _
        Public fields() As Field

        Public name As String

        Public custom As Boolean

        Public createable As Boolean

        Public deletable As Boolean

        Public queryable As Boolean

        Public updateable As Boolean
    End Class

    <System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/crm_server/Crm_Service")>  _
    Public Class DescribeGlobalResult

        Public encoding As String

        Public maxBatchSize As Integer

        ''' <summary>
        ''' types and ctypes are filled independently; nothing in this class ties an index in one
        ''' array to the same index in the other.
        ''' </summary>
        Public types() As String

        Public ctypes() As String
    End Class

    ''' <summary>
    ''' Has the same shape as DeleteResult and is returned as an array by both create and update.
    ''' </summary>
    <System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/crm_server/Crm_Service")>  _
    Public Class SaveResult

        Public success As Boolean

        ''' <summary>
        ''' Typed Integer here while sObject.ID is a String, so reusing a returned ID in a later
        ''' update needs a conversion to String.
        ''' </summary>
        Public ID As Integer

        <System.Xml.Serialization.XmlArrayItemAttribute(IsNullable:=false)>  _
        Public errors() As Errors
    End Class

    ''' <summary>
    ''' A name and value pair; every value is carried as a string, so numbers and dates must be
    ''' formatted by the caller before sending.
    ''' </summary>
    <System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/crm_server/Crm_Service")>  _
    Public Class sobjectField

        Public fieldname As String

        Public fieldvalue As String
    End Class

    ''' <summary>
    ''' The unit sent to create and update. ObjectName selects the target on the server and fields
    ''' carries the values to write.
    ''' </summary>
    <System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/crm_server/Crm_Service")>  _
    Public Class sObject

        Public ID As String

        Public ObjectName As String

        ''' <summary>
        ''' Nothing entries are left out of the request because of IsNullable:=false, so a gap in
        ''' the array drops that field instead of sending a nil element.
        ''' </summary>
        <System.Xml.Serialization.XmlArrayItemAttribute(IsNullable:=false)>  _
        Public fields() As sobjectField
    End Class
End Namespace

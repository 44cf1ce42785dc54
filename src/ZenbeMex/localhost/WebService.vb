Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Data
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace localhost
    
    ''' <summary>
    ''' SOAP client proxy for the WebServiceSoap binding (document/literal wrapped), with the
    ''' operation ZenbeMex calls. The caller sets Url from its command line.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="WebServiceSoap", [Namespace]:="http://tempuri.org/")>  _
    Public Class WebService
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/LyGetUpdateFile", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function LyGetUpdateFile(ByVal strKey As String, ByVal vstrCompID As String, ByVal intSoftKind As Integer, ByRef rdsData As System.Data.DataSet) As String
            ' rdsData is ByRef, so the DataSet the caller passes is sent with the request. This
            ' proxy has no constructor, so Url must already point at the service before the call.
            Dim results() As Object = Me.Invoke("LyGetUpdateFile", New Object() {strKey, vstrCompID, intSoftKind, rdsData})
            rdsData = CType(results(1),System.Data.DataSet)
            Return CType(results(0),String)
        End Function
    End Class
End Namespace

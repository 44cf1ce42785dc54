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
    ''' operations SyneRo calls. The endpoint comes from the GardeDor_localhost_WebService setting.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="WebServiceSoap", [Namespace]:="http://tempuri.org/")>  _
    Public Class WebService
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        '''<remarks/>
        Public Sub New()
            MyBase.New
            ' The endpoint is read from the application settings once, when the proxy is built.
            ' Later changes to the setting do not reach an existing instance, but Url can still be
            ' set on it before a call.
            Me.Url = Global.SyneRo.My.MySettings.Default.GardeDor_localhost_WebService
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RefreshIP", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function RefreshIP(ByVal strKey As String, ByVal vstrCompID As String, ByVal strUpID As String, ByVal strMACNm As String, ByVal strPCNm As String, ByVal strTimer As String, ByRef objUpdatedate As Date, ByRef strIP As String, ByVal strVar As String, ByVal intSoftKind As Integer) As String
            ' The array order must match the operation's parameters. objUpdatedate and strIP are
            ' ByRef, so their current values go out in the request and are also read back from the
            ' reply.
            Dim results() As Object = Me.Invoke("RefreshIP", New Object() {strKey, vstrCompID, strUpID, strMACNm, strPCNm, strTimer, objUpdatedate, strIP, strVar, intSoftKind})
            objUpdatedate = CType(results(1),Date)
            strIP = CType(results(2),String)
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/ClearIP", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ClearIP(ByVal strKey As String, ByVal vstrCompID As String, ByVal strUpID As String, ByVal strMACNm As String, ByRef objUpdatedate As Date) As String
            Dim results() As Object = Me.Invoke("ClearIP", New Object() {strKey, vstrCompID, strUpID, strMACNm, objUpdatedate})
            objUpdatedate = CType(results(1),Date)
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/LyCheckSoftVar", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function LyCheckSoftVar(ByVal strKey As String, ByVal vstrCompID As String, ByVal intSoftKind As Integer, ByVal strVrsion As String, ByVal dtUpdate As System.Data.DataTable) As String
            ' With no ByRef parameters, only the result comes back. The DataTable is serialized
            ' into the request along with the other arguments.
            Dim results() As Object = Me.Invoke("LyCheckSoftVar", New Object() {strKey, vstrCompID, intSoftKind, strVrsion, dtUpdate})
            Return CType(results(0),String)
        End Function
    End Class
End Namespace

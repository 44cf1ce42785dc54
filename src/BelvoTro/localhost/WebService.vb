' Calls a remote SOAP web service through one client class, offering each operation as a blocking
' call, and most of them also as an event-based asynchronous call. A blocking call sends its
' arguments through the base class's Invoke and copies reply values back into ByRef parameters. An
' asynchronous call goes through InvokeAsync, and a per-operation callback turns the raw
' completion data into a typed Completed event. The endpoint comes from application settings at
' construction. The Url and UseDefaultCredentials properties share a flag that decides whether
' default credentials are switched off when the URL moves away from a local service.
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
    ''' The class inherits all SOAP transport, serialization and async bookkeeping from
    ''' SoapHttpClientProtocol and only maps each operation to a method. DebuggerStepThrough makes
    ''' the debugger step over its members rather than into them.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="WebServiceSoap", [Namespace]:="http://tempuri.org/")>  _
    Public Class WebService
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Each operation has one completion delegate like this. It stays Nothing until the first
        ''' asynchronous call of that operation creates it, and later calls reuse the same delegate.
        ''' </summary>
        Private RefreshIPOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ClearIPOperationCompleted As System.Threading.SendOrPostCallback
        
        Private LyGetCompanyOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DOC_GetBpmFilePathOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DOC_GetWaitingFilesOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DOC_MovePdfFileOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DOC_NewMovePdfFileOperationCompleted As System.Threading.SendOrPostCallback
        
        Private Bpm_ScheduleOperationCompleted As System.Threading.SendOrPostCallback
        
        Private CheckLoginOperationCompleted As System.Threading.SendOrPostCallback
        
        Private LyGetQueryDataOperationCompleted As System.Threading.SendOrPostCallback
        
        Private LyGetUpdateFileOperationCompleted As System.Threading.SendOrPostCallback
        
        Private LyCheckSoftVarOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Records whether a caller set UseDefaultCredentials through this class. While it is
        ''' False, the Url setter may turn default credentials off again. Once True, the caller's
        ''' choice is kept across later URL changes.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        '''<remarks/>
        Public Sub New()
            ' The base constructor runs first, so the URL and credential properties exist before
            ' they are adjusted below.
            MyBase.New
            ' Assigning Me.Url goes through the shadowed setter below, not straight to the base
            ' property. The setter's credential check looks at the base URL as it stands before
            ' this assignment.
            Me.Url = Global.BelvoTro.My.MySettings.Default.LyIPUpdater_localhost_WebService
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                ' Setting UseDefaultCredentials through the shadowed property also marks the flag
                ' True. The next line must come after it to record that this choice was automatic,
                ' so a later switch to a remote URL can undo it.
                Me.UseDefaultCredentials = true
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' For a non-local endpoint the flag is set as if the caller had chosen. The Url
                ' setter then never changes credentials for this instance.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        ''' <summary>
        ''' Shadows hides the base property rather than overriding it. Code that sets Url through a
        ''' variable typed as the base class skips the credential logic in this setter.
        ''' </summary>
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                ' Default credentials are dropped only when three things hold: the current URL is
                ' a local service, the credential setting was never chosen by a caller, and the
                ' new URL is not local. For example, moving from localhost on port 8080 to a
                ' remote host turns them off, while moving between two local ports changes
                ' nothing.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' This writes the base property directly, so the flag stays False and a later
                    ' move back to a local URL is still treated as automatic.
                    MyBase.UseDefaultCredentials = false
                End If
                MyBase.Url = value
            End Set
        End Property
        
        ''' <summary>
        ''' Like Url, this shadows the base member, so only assignments made through this class type
        ''' update the flag.
        ''' </summary>
        Public Shadows Property UseDefaultCredentials() As Boolean
            Get
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                MyBase.UseDefaultCredentials = value
                ' After any explicit assignment, even one that keeps the same value, the Url
                ' setter will no longer change the credentials.
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        '''<remarks/>
        Public Event RefreshIPCompleted As RefreshIPCompletedEventHandler
        
        '''<remarks/>
        Public Event ClearIPCompleted As ClearIPCompletedEventHandler
        
        '''<remarks/>
        Public Event LyGetCompanyCompleted As LyGetCompanyCompletedEventHandler
        
        '''<remarks/>
        Public Event DOC_GetBpmFilePathCompleted As DOC_GetBpmFilePathCompletedEventHandler
        
        '''<remarks/>
        Public Event DOC_GetWaitingFilesCompleted As DOC_GetWaitingFilesCompletedEventHandler
        
        '''<remarks/>
        Public Event DOC_MovePdfFileCompleted As DOC_MovePdfFileCompletedEventHandler
        
        '''<remarks/>
        Public Event DOC_NewMovePdfFileCompleted As DOC_NewMovePdfFileCompletedEventHandler
        
        '''<remarks/>
        Public Event Bpm_ScheduleCompleted As Bpm_ScheduleCompletedEventHandler
        
        '''<remarks/>
        Public Event CheckLoginCompleted As CheckLoginCompletedEventHandler
        
        '''<remarks/>
        Public Event LyGetQueryDataCompleted As LyGetQueryDataCompletedEventHandler
        
        '''<remarks/>
        Public Event LyGetUpdateFileCompleted As LyGetUpdateFileCompletedEventHandler
        
        '''<remarks/>
        Public Event LyCheckSoftVarCompleted As LyCheckSoftVarCompletedEventHandler
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RefreshIP", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function RefreshIP(ByVal strKey As String, ByVal vstrCompID As String, ByVal strUpID As String, ByVal strMACNm As String, ByVal strPCNm As String, ByVal strTimer As String, ByRef objUpdatedate As Date, ByRef strIP As String, ByVal strVar As String, ByVal intSoftKind As Integer) As String
            ' Invoke finds the operation's metadata by the method-name string, so the string must
            ' match this method's name. Under wrapped document/literal style the parameter names
            ' become XML element names, so renaming a parameter changes the message. The reply
            ' array holds the return value at index 0, then each ByRef parameter in declaration
            ' order.
            Dim results() As Object = Me.Invoke("RefreshIP", New Object() {strKey, vstrCompID, strUpID, strMACNm, strPCNm, strTimer, objUpdatedate, strIP, strVar, intSoftKind})
            ' objUpdatedate and strIP are sent with their current values and overwritten from the
            ' reply. If the reply leaves the date out, CType of Nothing to Date gives the default
            ' Date value rather than an error.
            objUpdatedate = CType(results(1),Date)
            ' Index 2 is the second ByRef parameter, strIP, following objUpdatedate at index 1.
            strIP = CType(results(2),String)
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub RefreshIPAsync(ByVal strKey As String, ByVal vstrCompID As String, ByVal strUpID As String, ByVal strMACNm As String, ByVal strPCNm As String, ByVal strTimer As String, ByVal objUpdatedate As Date, ByVal strIP As String, ByVal strVar As String, ByVal intSoftKind As Integer)
            ' Passing Nothing as userState gives the call no token of its own, so CancelAsync
            ' cannot pick it out by a unique object.
            Me.RefreshIPAsync(strKey, vstrCompID, strUpID, strMACNm, strPCNm, strTimer, objUpdatedate, strIP, strVar, intSoftKind, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub RefreshIPAsync(ByVal strKey As String, ByVal vstrCompID As String, ByVal strUpID As String, ByVal strMACNm As String, ByVal strPCNm As String, ByVal strTimer As String, ByVal objUpdatedate As Date, ByVal strIP As String, ByVal strVar As String, ByVal intSoftKind As Integer, ByVal userState As Object)
            ' The delegate is created once per instance, so repeated async calls don't allocate a
            ' new callback each time.
            If (Me.RefreshIPOperationCompleted Is Nothing) Then
                Me.RefreshIPOperationCompleted = AddressOf Me.OnRefreshIPOperationCompleted
            End If
            ' The ByRef parameters of the blocking version are ByVal here. Values the service
            ' returns for them reach only the completed event's arguments, which are built from
            ' the full reply array, and never the caller's variables.
            Me.InvokeAsync("RefreshIP", New Object() {strKey, vstrCompID, strUpID, strMACNm, strPCNm, strTimer, objUpdatedate, strIP, strVar, intSoftKind}, Me.RefreshIPOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs when the asynchronous call ends, on the synchronization context captured when the
        ''' call started, whether the call succeeded, failed or was cancelled.
        ''' </summary>
        Private Sub OnRefreshIPOperationCompleted(ByVal arg As Object)
            ' RefreshIPCompletedEvent is the hidden field Visual Basic creates for the
            ' RefreshIPCompleted event, and it is Nothing while no handler is attached. In that
            ' case the result, and any error, is dropped without notice.
            If (Not (Me.RefreshIPCompletedEvent) Is Nothing) Then
                ' The base class always passes InvokeCompletedEventArgs here, so this cast matches
                ' what InvokeAsync supplies.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The whole Results array is handed on unchanged, along with the error, cancel
                ' state and userState, so reply indexes match the blocking method's.
                RaiseEvent RefreshIPCompleted(Me, New RefreshIPCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/ClearIP", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ClearIP(ByVal strKey As String, ByVal vstrCompID As String, ByVal strUpID As String, ByVal strMACNm As String, ByRef objUpdatedate As Date) As String
            ' Same reply layout as RefreshIP, with the one ByRef date at index 1.
            Dim results() As Object = Me.Invoke("ClearIP", New Object() {strKey, vstrCompID, strUpID, strMACNm, objUpdatedate})
            objUpdatedate = CType(results(1),Date)
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub ClearIPAsync(ByVal strKey As String, ByVal vstrCompID As String, ByVal strUpID As String, ByVal strMACNm As String, ByVal objUpdatedate As Date)
            ' Shorter overload for callers that need no userState; it forwards Nothing.
            Me.ClearIPAsync(strKey, vstrCompID, strUpID, strMACNm, objUpdatedate, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub ClearIPAsync(ByVal strKey As String, ByVal vstrCompID As String, ByVal strUpID As String, ByVal strMACNm As String, ByVal objUpdatedate As Date, ByVal userState As Object)
            If (Me.ClearIPOperationCompleted Is Nothing) Then
                Me.ClearIPOperationCompleted = AddressOf Me.OnClearIPOperationCompleted
            End If
            Me.InvokeAsync("ClearIP", New Object() {strKey, vstrCompID, strUpID, strMACNm, objUpdatedate}, Me.ClearIPOperationCompleted, userState)
        End Sub
        
        Private Sub OnClearIPOperationCompleted(ByVal arg As Object)
            If (Not (Me.ClearIPCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Follows the same handler check and wrapping as OnRefreshIPOperationCompleted.
                RaiseEvent ClearIPCompleted(Me, New ClearIPCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/LyGetCompany", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function LyGetCompany(ByVal strKey As String, ByRef dsData As System.Data.DataSet) As String
            ' The DataSet passed in is serialized into the request, and the DataSet in the reply
            ' replaces the caller's reference. The caller's object is not filled in place.
            Dim results() As Object = Me.Invoke("LyGetCompany", New Object() {strKey, dsData})
            ' If the reply carries no DataSet, dsData becomes Nothing, so callers should check it
            ' before use.
            dsData = CType(results(1),System.Data.DataSet)
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub LyGetCompanyAsync(ByVal strKey As String, ByVal dsData As System.Data.DataSet)
            Me.LyGetCompanyAsync(strKey, dsData, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub LyGetCompanyAsync(ByVal strKey As String, ByVal dsData As System.Data.DataSet, ByVal userState As Object)
            If (Me.LyGetCompanyOperationCompleted Is Nothing) Then
                Me.LyGetCompanyOperationCompleted = AddressOf Me.OnLyGetCompanyOperationCompleted
            End If
            ' The DataSet argument is sent as given, but the returned one is reachable only
            ' through the completed event's arguments.
            Me.InvokeAsync("LyGetCompany", New Object() {strKey, dsData}, Me.LyGetCompanyOperationCompleted, userState)
        End Sub
        
        Private Sub OnLyGetCompanyOperationCompleted(ByVal arg As Object)
            If (Not (Me.LyGetCompanyCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent LyGetCompanyCompleted(Me, New LyGetCompanyCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DOC_GetBpmFilePath", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DOC_GetBpmFilePath(ByVal strKey As String) As String
            ' One input and only a return value, so the reply array is read at index 0 alone.
            Dim results() As Object = Me.Invoke("DOC_GetBpmFilePath", New Object() {strKey})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub DOC_GetBpmFilePathAsync(ByVal strKey As String)
            Me.DOC_GetBpmFilePathAsync(strKey, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub DOC_GetBpmFilePathAsync(ByVal strKey As String, ByVal userState As Object)
            If (Me.DOC_GetBpmFilePathOperationCompleted Is Nothing) Then
                Me.DOC_GetBpmFilePathOperationCompleted = AddressOf Me.OnDOC_GetBpmFilePathOperationCompleted
            End If
            Me.InvokeAsync("DOC_GetBpmFilePath", New Object() {strKey}, Me.DOC_GetBpmFilePathOperationCompleted, userState)
        End Sub
        
        Private Sub OnDOC_GetBpmFilePathOperationCompleted(ByVal arg As Object)
            If (Not (Me.DOC_GetBpmFilePathCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent DOC_GetBpmFilePathCompleted(Me, New DOC_GetBpmFilePathCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DOC_GetWaitingFiles", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DOC_GetWaitingFiles(ByVal strKey As String, ByVal strSysFilePath As String) As String
            ' Both arguments are sent as strings and nothing is written back to the caller.
            Dim results() As Object = Me.Invoke("DOC_GetWaitingFiles", New Object() {strKey, strSysFilePath})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub DOC_GetWaitingFilesAsync(ByVal strKey As String, ByVal strSysFilePath As String)
            Me.DOC_GetWaitingFilesAsync(strKey, strSysFilePath, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub DOC_GetWaitingFilesAsync(ByVal strKey As String, ByVal strSysFilePath As String, ByVal userState As Object)
            If (Me.DOC_GetWaitingFilesOperationCompleted Is Nothing) Then
                Me.DOC_GetWaitingFilesOperationCompleted = AddressOf Me.OnDOC_GetWaitingFilesOperationCompleted
            End If
            Me.InvokeAsync("DOC_GetWaitingFiles", New Object() {strKey, strSysFilePath}, Me.DOC_GetWaitingFilesOperationCompleted, userState)
        End Sub
        
        Private Sub OnDOC_GetWaitingFilesOperationCompleted(ByVal arg As Object)
            If (Not (Me.DOC_GetWaitingFilesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent DOC_GetWaitingFilesCompleted(Me, New DOC_GetWaitingFilesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DOC_MovePdfFile", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DOC_MovePdfFile(ByVal strKey As String, ByVal strSysFilePath As String) As String
            ' Same shape as DOC_GetWaitingFiles: two string inputs and a string result at index 0.
            Dim results() As Object = Me.Invoke("DOC_MovePdfFile", New Object() {strKey, strSysFilePath})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub DOC_MovePdfFileAsync(ByVal strKey As String, ByVal strSysFilePath As String)
            Me.DOC_MovePdfFileAsync(strKey, strSysFilePath, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub DOC_MovePdfFileAsync(ByVal strKey As String, ByVal strSysFilePath As String, ByVal userState As Object)
            If (Me.DOC_MovePdfFileOperationCompleted Is Nothing) Then
                Me.DOC_MovePdfFileOperationCompleted = AddressOf Me.OnDOC_MovePdfFileOperationCompleted
            End If
            Me.InvokeAsync("DOC_MovePdfFile", New Object() {strKey, strSysFilePath}, Me.DOC_MovePdfFileOperationCompleted, userState)
        End Sub
        
        Private Sub OnDOC_MovePdfFileOperationCompleted(ByVal arg As Object)
            If (Not (Me.DOC_MovePdfFileCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent DOC_MovePdfFileCompleted(Me, New DOC_MovePdfFileCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DOC_NewMovePdfFile", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DOC_NewMovePdfFile(ByVal strKey As String, ByVal vstrCompID As String, ByVal strSysFilePath As String) As String
            ' Differs from DOC_MovePdfFile only by the extra vstrCompID argument, sent second in
            ' the request.
            Dim results() As Object = Me.Invoke("DOC_NewMovePdfFile", New Object() {strKey, vstrCompID, strSysFilePath})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub DOC_NewMovePdfFileAsync(ByVal strKey As String, ByVal vstrCompID As String, ByVal strSysFilePath As String)
            Me.DOC_NewMovePdfFileAsync(strKey, vstrCompID, strSysFilePath, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub DOC_NewMovePdfFileAsync(ByVal strKey As String, ByVal vstrCompID As String, ByVal strSysFilePath As String, ByVal userState As Object)
            If (Me.DOC_NewMovePdfFileOperationCompleted Is Nothing) Then
                Me.DOC_NewMovePdfFileOperationCompleted = AddressOf Me.OnDOC_NewMovePdfFileOperationCompleted
            End If
            Me.InvokeAsync("DOC_NewMovePdfFile", New Object() {strKey, vstrCompID, strSysFilePath}, Me.DOC_NewMovePdfFileOperationCompleted, userState)
        End Sub
        
        Private Sub OnDOC_NewMovePdfFileOperationCompleted(ByVal arg As Object)
            If (Not (Me.DOC_NewMovePdfFileCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent DOC_NewMovePdfFileCompleted(Me, New DOC_NewMovePdfFileCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/Bpm_Schedule", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function Bpm_Schedule(ByVal strKey As String) As String
            ' A single string argument and a string result.
            Dim results() As Object = Me.Invoke("Bpm_Schedule", New Object() {strKey})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub Bpm_ScheduleAsync(ByVal strKey As String)
            Me.Bpm_ScheduleAsync(strKey, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub Bpm_ScheduleAsync(ByVal strKey As String, ByVal userState As Object)
            If (Me.Bpm_ScheduleOperationCompleted Is Nothing) Then
                Me.Bpm_ScheduleOperationCompleted = AddressOf Me.OnBpm_ScheduleOperationCompleted
            End If
            Me.InvokeAsync("Bpm_Schedule", New Object() {strKey}, Me.Bpm_ScheduleOperationCompleted, userState)
        End Sub
        
        Private Sub OnBpm_ScheduleOperationCompleted(ByVal arg As Object)
            If (Not (Me.Bpm_ScheduleCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent Bpm_ScheduleCompleted(Me, New Bpm_ScheduleCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/CheckLogin", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CheckLogin(ByVal strKey As String, ByVal vstrCompID As String, ByVal strUserLogin As String, ByVal strUserPwd As String, ByVal strVrsion As String, ByVal intSoftKind As Integer) As String
            ' All six arguments, including strUserPwd, are written into the request body as given.
            ' intSoftKind is serialized as an integer element.
            Dim results() As Object = Me.Invoke("CheckLogin", New Object() {strKey, vstrCompID, strUserLogin, strUserPwd, strVrsion, intSoftKind})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub CheckLoginAsync(ByVal strKey As String, ByVal vstrCompID As String, ByVal strUserLogin As String, ByVal strUserPwd As String, ByVal strVrsion As String, ByVal intSoftKind As Integer)
            Me.CheckLoginAsync(strKey, vstrCompID, strUserLogin, strUserPwd, strVrsion, intSoftKind, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub CheckLoginAsync(ByVal strKey As String, ByVal vstrCompID As String, ByVal strUserLogin As String, ByVal strUserPwd As String, ByVal strVrsion As String, ByVal intSoftKind As Integer, ByVal userState As Object)
            If (Me.CheckLoginOperationCompleted Is Nothing) Then
                Me.CheckLoginOperationCompleted = AddressOf Me.OnCheckLoginOperationCompleted
            End If
            Me.InvokeAsync("CheckLogin", New Object() {strKey, vstrCompID, strUserLogin, strUserPwd, strVrsion, intSoftKind}, Me.CheckLoginOperationCompleted, userState)
        End Sub
        
        Private Sub OnCheckLoginOperationCompleted(ByVal arg As Object)
            If (Not (Me.CheckLoginCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent CheckLoginCompleted(Me, New CheckLoginCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/LyGetQueryData", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function LyGetQueryData(ByVal strKey As String, ByVal vstrCompID As String, ByVal strUserLogin As String, ByRef rdsData As System.Data.DataSet) As Integer
            ' Unlike the other operations, the result here is an Integer. CType of a missing value
            ' gives 0, so a zero result cannot by itself tell an empty reply from a real zero.
            Dim results() As Object = Me.Invoke("LyGetQueryData", New Object() {strKey, vstrCompID, strUserLogin, rdsData})
            ' The returned DataSet replaces the caller's reference, as in LyGetCompany.
            rdsData = CType(results(1),System.Data.DataSet)
            Return CType(results(0),Integer)
        End Function
        
        '''<remarks/>
        Public Overloads Sub LyGetQueryDataAsync(ByVal strKey As String, ByVal vstrCompID As String, ByVal strUserLogin As String, ByVal rdsData As System.Data.DataSet)
            Me.LyGetQueryDataAsync(strKey, vstrCompID, strUserLogin, rdsData, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub LyGetQueryDataAsync(ByVal strKey As String, ByVal vstrCompID As String, ByVal strUserLogin As String, ByVal rdsData As System.Data.DataSet, ByVal userState As Object)
            If (Me.LyGetQueryDataOperationCompleted Is Nothing) Then
                Me.LyGetQueryDataOperationCompleted = AddressOf Me.OnLyGetQueryDataOperationCompleted
            End If
            Me.InvokeAsync("LyGetQueryData", New Object() {strKey, vstrCompID, strUserLogin, rdsData}, Me.LyGetQueryDataOperationCompleted, userState)
        End Sub
        
        Private Sub OnLyGetQueryDataOperationCompleted(ByVal arg As Object)
            If (Not (Me.LyGetQueryDataCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent LyGetQueryDataCompleted(Me, New LyGetQueryDataCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/LyGetUpdateFile", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function LyGetUpdateFile(ByVal strKey As String, ByVal vstrCompID As String, ByVal intSoftKind As Integer, ByRef rdsData As System.Data.DataSet) As String
            ' The request carries intSoftKind as an integer element between the two strings,
            ' matching the parameter order.
            Dim results() As Object = Me.Invoke("LyGetUpdateFile", New Object() {strKey, vstrCompID, intSoftKind, rdsData})
            ' The reply DataSet at index 1 overwrites the caller's rdsData.
            rdsData = CType(results(1),System.Data.DataSet)
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub LyGetUpdateFileAsync(ByVal strKey As String, ByVal vstrCompID As String, ByVal intSoftKind As Integer, ByVal rdsData As System.Data.DataSet)
            Me.LyGetUpdateFileAsync(strKey, vstrCompID, intSoftKind, rdsData, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub LyGetUpdateFileAsync(ByVal strKey As String, ByVal vstrCompID As String, ByVal intSoftKind As Integer, ByVal rdsData As System.Data.DataSet, ByVal userState As Object)
            If (Me.LyGetUpdateFileOperationCompleted Is Nothing) Then
                Me.LyGetUpdateFileOperationCompleted = AddressOf Me.OnLyGetUpdateFileOperationCompleted
            End If
            Me.InvokeAsync("LyGetUpdateFile", New Object() {strKey, vstrCompID, intSoftKind, rdsData}, Me.LyGetUpdateFileOperationCompleted, userState)
        End Sub
        
        Private Sub OnLyGetUpdateFileOperationCompleted(ByVal arg As Object)
            If (Not (Me.LyGetUpdateFileCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent LyGetUpdateFileCompleted(Me, New LyGetUpdateFileCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/LyCheckSoftVar", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function LyCheckSoftVar(ByVal strKey As String, ByVal vstrCompID As String, ByVal intSoftKind As Integer, ByVal strVrsion As String, ByVal dtUpdate As System.Data.DataTable) As String
            ' The DataTable is only sent, never read back, since dtUpdate is ByVal. Serializing a
            ' DataTable generally needs its TableName to be set.
            Dim results() As Object = Me.Invoke("LyCheckSoftVar", New Object() {strKey, vstrCompID, intSoftKind, strVrsion, dtUpdate})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub LyCheckSoftVarAsync(ByVal strKey As String, ByVal vstrCompID As String, ByVal intSoftKind As Integer, ByVal strVrsion As String, ByVal dtUpdate As System.Data.DataTable)
            Me.LyCheckSoftVarAsync(strKey, vstrCompID, intSoftKind, strVrsion, dtUpdate, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub LyCheckSoftVarAsync(ByVal strKey As String, ByVal vstrCompID As String, ByVal intSoftKind As Integer, ByVal strVrsion As String, ByVal dtUpdate As System.Data.DataTable, ByVal userState As Object)
            If (Me.LyCheckSoftVarOperationCompleted Is Nothing) Then
                Me.LyCheckSoftVarOperationCompleted = AddressOf Me.OnLyCheckSoftVarOperationCompleted
            End If
            Me.InvokeAsync("LyCheckSoftVar", New Object() {strKey, vstrCompID, intSoftKind, strVrsion, dtUpdate}, Me.LyCheckSoftVarOperationCompleted, userState)
        End Sub
        
        Private Sub OnLyCheckSoftVarOperationCompleted(ByVal arg As Object)
            If (Not (Me.LyCheckSoftVarCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Same pattern as every other completion callback: raise the typed event only when
                ' a handler is attached.
                RaiseEvent LyCheckSoftVarCompleted(Me, New LyCheckSoftVarCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            ' Cancels the pending asynchronous call that was started with this same userState
            ' object. Its completed event then reports the call as cancelled.
            MyBase.CancelAsync(userState)
        End Sub
        
        ''' <summary>
        ''' Treats a URL as a local service only when it names the host localhost on a port of 1024
        ''' or above. Only the constructor and the Url setter use the result, to manage default
        ''' credentials.
        ''' </summary>
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            ' The null and empty checks return False before Uri parsing is attempted.
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            ' A string that is not an absolute URI makes the Uri constructor throw, so a malformed
            ' URL fails here. That reaches the constructor and any Url assignment.
            Dim wsUri As System.Uri = New System.Uri(url)
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            ' Every other host, or localhost on a port below 1024, is treated as remote.
            Return false
        End Function
    End Class
    
End Namespace

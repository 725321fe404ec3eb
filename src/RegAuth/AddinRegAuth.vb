Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace RegAuth

    ''' <summary>
    ''' Wraps the registration web service as a SOAP client proxy. Each of nine service operations
    ''' gets a blocking method that calls Invoke and casts the first result, plus a pair of
    ''' background overloads that call InvokeAsync and later raise a matching Completed event. The
    ''' background path runs through a callback delegate per operation, created on first use. It
    ''' turns the base class's InvokeCompletedEventArgs into the operation's own event args, but
    ''' only when a handler is attached. The constructor reads the endpoint from application
    ''' settings. The shadowed Url and UseDefaultCredentials properties share one flag that decides
    ''' whether Windows credentials are switched off when the URL moves from a local test server to
    ''' another host.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"), _
     System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.ComponentModel.DesignerCategoryAttribute("code"), _
     System.Web.Services.WebServiceBindingAttribute(Name:="AddinRegAuthSoap", [Namespace]:="http://authws.prideto.example/")> _
    Public Class AddinRegAuth
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol

        ''' <summary>
        ''' Each SendOrPostCallback field caches the delegate handed to InvokeAsync for one
        ''' operation; it starts as Nothing and is filled on the first background call, so later
        ''' calls reuse the same delegate instead of creating a new one.
        ''' </summary>
        Private RegUpdateInfoOperationCompleted As System.Threading.SendOrPostCallback

        Private RegUpdateInfoV2OperationCompleted As System.Threading.SendOrPostCallback

        Private RegUpdateInfoNoInfoOperationCompleted As System.Threading.SendOrPostCallback

        Private RegUpdateInfoNoInfoV2OperationCompleted As System.Threading.SendOrPostCallback

        Private SetUpdateLogOperationCompleted As System.Threading.SendOrPostCallback

        Private SetUpdateLogV2OperationCompleted As System.Threading.SendOrPostCallback

        Private RegAuthOperationCompleted As System.Threading.SendOrPostCallback

        Private GetUserInfoOperationCompleted As System.Threading.SendOrPostCallback

        Private GetBBSLogStateOperationCompleted As System.Threading.SendOrPostCallback

        ''' <summary>
        ''' True once the credential choice is no longer tied to the URL: set by the
        ''' UseDefaultCredentials setter or by the constructor for a non-local URL, and False only
        ''' when the constructor itself enabled default credentials for a local URL. The Url setter
        ''' reads it to decide whether it may undo that choice.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean

        ''' <summary>
        ''' Reads the endpoint from the project's settings, so changing the service address means
        ''' changing that setting.
        ''' </summary>
        Public Sub New()
            MyBase.New()
            ' Assigning through Me.Url goes through the shadowed setter; no URL has been set yet,
            ' so the check of the old value returns False and the setter just stores the new one.
            Me.Url = Global.melvavan.My.MySettings.Default.melvavan_RegAuth_AddinRegAuth
            If (Me.IsLocalFileSystemWebService(Me.Url) = True) Then
                Me.UseDefaultCredentials = True
                Me.useDefaultCredentialsSetExplicitly = False
            Else
                ' For any other endpoint the flag is fixed at True, so later Url changes never
                ' alter UseDefaultCredentials.
                Me.useDefaultCredentialsSetExplicitly = True
            End If
        End Sub

        ''' <summary>
        ''' Shadows the base Url so a change of endpoint can also adjust credentials; code holding
        ''' this object as SoapHttpClientProtocol reaches the base property directly and skips this
        ''' logic.
        ''' </summary>
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set(ByVal value As String)
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = True) _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = False)) _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = False)) Then
                    ' Writes MyBase directly so the flag stays False; going through
                    ' Me.UseDefaultCredentials would mark the choice as explicit.
                    MyBase.UseDefaultCredentials = False
                End If
                MyBase.Url = value
            End Set
        End Property

        ''' <summary>
        ''' Shadowed so that any assignment, even of the current value, records that the caller
        ''' chose the credential mode and stops the Url setter from changing it.
        ''' </summary>
        Public Shadows Property UseDefaultCredentials() As Boolean
            Get
                Return MyBase.UseDefaultCredentials
            End Get
            Set(ByVal value As Boolean)
                MyBase.UseDefaultCredentials = value
                Me.useDefaultCredentialsSetExplicitly = True
            End Set
        End Property

        ''' <summary>
        ''' One event per operation, raised from the matching On...OperationCompleted method when a
        ''' background call finishes, fails or is cancelled; the blocking methods never raise these.
        ''' </summary>
        Public Event RegUpdateInfoCompleted As RegUpdateInfoCompletedEventHandler

        Public Event RegUpdateInfoV2Completed As RegUpdateInfoV2CompletedEventHandler

        Public Event RegUpdateInfoNoInfoCompleted As RegUpdateInfoNoInfoCompletedEventHandler

        Public Event RegUpdateInfoNoInfoV2Completed As RegUpdateInfoNoInfoV2CompletedEventHandler

        Public Event SetUpdateLogCompleted As SetUpdateLogCompletedEventHandler

        Public Event SetUpdateLogV2Completed As SetUpdateLogV2CompletedEventHandler

        Public Event RegAuthCompleted As RegAuthCompletedEventHandler

        Public Event GetUserInfoCompleted As GetUserInfoCompletedEventHandler

        Public Event GetBBSLogStateCompleted As GetBBSLogStateCompletedEventHandler

        ''' <summary>
        ''' The attribute fixes the SOAPAction header and the request and response namespaces; with
        ''' Literal use and Wrapped style the arguments travel as child elements of a RegUpdateInfo
        ''' element named after the parameters, so renaming a parameter here changes the message the
        ''' service receives.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://authws.prideto.example/RegUpdateInfo", RequestNamespace:="http://authws.prideto.example/", ResponseNamespace:="http://authws.prideto.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function RegUpdateInfo(ByVal regName As String, ByVal regKey As String, ByVal regFirstName As String, ByVal regLastName As String, ByVal regProvince As String, ByVal regCity As String, ByVal regTel As String, ByVal regEmail As String, ByVal MachineNumber As String) As String
            ' Blocks until the response arrives or the base Timeout passes. The name passed to
            ' Invoke must match this method's name, because the base class finds the attribute
            ' above through it, and the array order must match the parameter order. A SOAP fault
            ' is thrown to the caller as a SoapException and a transport failure as a
            ' WebException.
            Dim results() As Object = Me.Invoke("RegUpdateInfo", New Object() {regName, regKey, regFirstName, regLastName, regProvince, regCity, regTel, regEmail, MachineNumber})
            ' The service's return value is the first element of results; every operation below
            ' reads it the same way.
            Return CType(results(0), String)
        End Function

        ''' <summary>
        ''' Passes Nothing as userState, so this call cannot be told apart from another started the
        ''' same way, either in the event handler or when cancelling.
        ''' </summary>
        Public Overloads Sub RegUpdateInfoAsync(ByVal regName As String, ByVal regKey As String, ByVal regFirstName As String, ByVal regLastName As String, ByVal regProvince As String, ByVal regCity As String, ByVal regTel As String, ByVal regEmail As String, ByVal MachineNumber As String)
            Me.RegUpdateInfoAsync(regName, regKey, regFirstName, regLastName, regProvince, regCity, regTel, regEmail, MachineNumber, Nothing)
        End Sub

        ''' <summary>
        ''' Starts the request in the background and returns at once; the result arrives only
        ''' through RegUpdateInfoCompleted, with userState handed back in the event args so a
        ''' handler can match it to this call.
        ''' </summary>
        Public Overloads Sub RegUpdateInfoAsync(ByVal regName As String, ByVal regKey As String, ByVal regFirstName As String, ByVal regLastName As String, ByVal regProvince As String, ByVal regCity As String, ByVal regTel As String, ByVal regEmail As String, ByVal MachineNumber As String, ByVal userState As Object)
            If (Me.RegUpdateInfoOperationCompleted Is Nothing) Then
                Me.RegUpdateInfoOperationCompleted = AddressOf Me.OnRegUpdateInfoOperationCompleted
            End If
            ' InvokeAsync captures the caller's synchronization context, so when started from a UI
            ' thread the callback and the event run back on that thread.
            Me.InvokeAsync("RegUpdateInfo", New Object() {regName, regKey, regFirstName, regLastName, regProvince, regCity, regTel, regEmail, MachineNumber}, Me.RegUpdateInfoOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Receives the base class's completion object typed as Object, as SendOrPostCallback
        ''' requires, and converts it to the operation-specific event args.
        ''' </summary>
        Private Sub OnRegUpdateInfoOperationCompleted(ByVal arg As Object)
            ' RegUpdateInfoCompletedEvent is the hidden delegate field behind the event; with no
            ' handler attached the completion, including any error, is dropped.
            If (Not (Me.RegUpdateInfoCompletedEvent) Is Nothing) Then
                ' Results, Error, Cancelled and UserState are passed on as they are, so a failed
                ' background call reaches the handler through Error instead of being thrown.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent RegUpdateInfoCompleted(Me, New RegUpdateInfoCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Same nine arguments and String result as RegUpdateInfo, but sent as a separate operation
        ''' with its own SOAPAction and wrapper element.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://authws.prideto.example/RegUpdateInfoV2", RequestNamespace:="http://authws.prideto.example/", ResponseNamespace:="http://authws.prideto.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function RegUpdateInfoV2(ByVal regName As String, ByVal regKey As String, ByVal regFirstName As String, ByVal regLastName As String, ByVal regProvince As String, ByVal regCity As String, ByVal regTel As String, ByVal regEmail As String, ByVal MachineNumber As String) As String
            Dim results() As Object = Me.Invoke("RegUpdateInfoV2", New Object() {regName, regKey, regFirstName, regLastName, regProvince, regCity, regTel, regEmail, MachineNumber})
            Return CType(results(0), String)
        End Function

        Public Overloads Sub RegUpdateInfoV2Async(ByVal regName As String, ByVal regKey As String, ByVal regFirstName As String, ByVal regLastName As String, ByVal regProvince As String, ByVal regCity As String, ByVal regTel As String, ByVal regEmail As String, ByVal MachineNumber As String)
            Me.RegUpdateInfoV2Async(regName, regKey, regFirstName, regLastName, regProvince, regCity, regTel, regEmail, MachineNumber, Nothing)
        End Sub

        ''' <summary>
        ''' Follows the same background pattern as RegUpdateInfoAsync, reporting through
        ''' RegUpdateInfoV2Completed with its own cached delegate.
        ''' </summary>
        Public Overloads Sub RegUpdateInfoV2Async(ByVal regName As String, ByVal regKey As String, ByVal regFirstName As String, ByVal regLastName As String, ByVal regProvince As String, ByVal regCity As String, ByVal regTel As String, ByVal regEmail As String, ByVal MachineNumber As String, ByVal userState As Object)
            If (Me.RegUpdateInfoV2OperationCompleted Is Nothing) Then
                Me.RegUpdateInfoV2OperationCompleted = AddressOf Me.OnRegUpdateInfoV2OperationCompleted
            End If
            Me.InvokeAsync("RegUpdateInfoV2", New Object() {regName, regKey, regFirstName, regLastName, regProvince, regCity, regTel, regEmail, MachineNumber}, Me.RegUpdateInfoV2OperationCompleted, userState)
        End Sub

        Private Sub OnRegUpdateInfoV2OperationCompleted(ByVal arg As Object)
            If (Not (Me.RegUpdateInfoV2CompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent RegUpdateInfoV2Completed(Me, New RegUpdateInfoV2CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Sends only name, key and machine number, without the personal details that RegUpdateInfo
        ''' carries, and returns the service's String reply.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://authws.prideto.example/RegUpdateInfoNoInfo", RequestNamespace:="http://authws.prideto.example/", ResponseNamespace:="http://authws.prideto.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function RegUpdateInfoNoInfo(ByVal regName As String, ByVal regKey As String, ByVal MachineNumber As String) As String
            Dim results() As Object = Me.Invoke("RegUpdateInfoNoInfo", New Object() {regName, regKey, MachineNumber})
            Return CType(results(0), String)
        End Function

        Public Overloads Sub RegUpdateInfoNoInfoAsync(ByVal regName As String, ByVal regKey As String, ByVal MachineNumber As String)
            Me.RegUpdateInfoNoInfoAsync(regName, regKey, MachineNumber, Nothing)
        End Sub

        ''' <summary>
        ''' Background form of RegUpdateInfoNoInfo; the three arguments must be listed in the same
        ''' order as in the blocking call.
        ''' </summary>
        Public Overloads Sub RegUpdateInfoNoInfoAsync(ByVal regName As String, ByVal regKey As String, ByVal MachineNumber As String, ByVal userState As Object)
            If (Me.RegUpdateInfoNoInfoOperationCompleted Is Nothing) Then
                Me.RegUpdateInfoNoInfoOperationCompleted = AddressOf Me.OnRegUpdateInfoNoInfoOperationCompleted
            End If
            Me.InvokeAsync("RegUpdateInfoNoInfo", New Object() {regName, regKey, MachineNumber}, Me.RegUpdateInfoNoInfoOperationCompleted, userState)
        End Sub

        Private Sub OnRegUpdateInfoNoInfoOperationCompleted(ByVal arg As Object)
            If (Not (Me.RegUpdateInfoNoInfoCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent RegUpdateInfoNoInfoCompleted(Me, New RegUpdateInfoNoInfoCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' V2 counterpart of RegUpdateInfoNoInfo with identical arguments, sent under its own
        ''' SOAPAction.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://authws.prideto.example/RegUpdateInfoNoInfoV2", RequestNamespace:="http://authws.prideto.example/", ResponseNamespace:="http://authws.prideto.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function RegUpdateInfoNoInfoV2(ByVal regName As String, ByVal regKey As String, ByVal MachineNumber As String) As String
            Dim results() As Object = Me.Invoke("RegUpdateInfoNoInfoV2", New Object() {regName, regKey, MachineNumber})
            Return CType(results(0), String)
        End Function

        Public Overloads Sub RegUpdateInfoNoInfoV2Async(ByVal regName As String, ByVal regKey As String, ByVal MachineNumber As String)
            Me.RegUpdateInfoNoInfoV2Async(regName, regKey, MachineNumber, Nothing)
        End Sub

        Public Overloads Sub RegUpdateInfoNoInfoV2Async(ByVal regName As String, ByVal regKey As String, ByVal MachineNumber As String, ByVal userState As Object)
            If (Me.RegUpdateInfoNoInfoV2OperationCompleted Is Nothing) Then
                Me.RegUpdateInfoNoInfoV2OperationCompleted = AddressOf Me.OnRegUpdateInfoNoInfoV2OperationCompleted
            End If
            Me.InvokeAsync("RegUpdateInfoNoInfoV2", New Object() {regName, regKey, MachineNumber}, Me.RegUpdateInfoNoInfoV2OperationCompleted, userState)
        End Sub

        Private Sub OnRegUpdateInfoNoInfoV2OperationCompleted(ByVal arg As Object)
            If (Not (Me.RegUpdateInfoNoInfoV2CompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent RegUpdateInfoNoInfoV2Completed(Me, New RegUpdateInfoNoInfoV2CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Unlike the registration calls, the reply is read as a Boolean; the version string is
        ''' sent exactly as given.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://authws.prideto.example/SetUpdateLog", RequestNamespace:="http://authws.prideto.example/", ResponseNamespace:="http://authws.prideto.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function SetUpdateLog(ByVal regName As String, ByVal regKey As String, ByVal MachineNumber As String, ByVal UpdateVersion As String) As Boolean
            Dim results() As Object = Me.Invoke("SetUpdateLog", New Object() {regName, regKey, MachineNumber, UpdateVersion})
            Return CType(results(0), Boolean)
        End Function

        Public Overloads Sub SetUpdateLogAsync(ByVal regName As String, ByVal regKey As String, ByVal MachineNumber As String, ByVal UpdateVersion As String)
            Me.SetUpdateLogAsync(regName, regKey, MachineNumber, UpdateVersion, Nothing)
        End Sub

        ''' <summary>
        ''' Reports through SetUpdateLogCompleted; the Boolean reply sits in the event args' results
        ''' rather than being returned here.
        ''' </summary>
        Public Overloads Sub SetUpdateLogAsync(ByVal regName As String, ByVal regKey As String, ByVal MachineNumber As String, ByVal UpdateVersion As String, ByVal userState As Object)
            If (Me.SetUpdateLogOperationCompleted Is Nothing) Then
                Me.SetUpdateLogOperationCompleted = AddressOf Me.OnSetUpdateLogOperationCompleted
            End If
            Me.InvokeAsync("SetUpdateLog", New Object() {regName, regKey, MachineNumber, UpdateVersion}, Me.SetUpdateLogOperationCompleted, userState)
        End Sub

        Private Sub OnSetUpdateLogOperationCompleted(ByVal arg As Object)
            If (Not (Me.SetUpdateLogCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SetUpdateLogCompleted(Me, New SetUpdateLogCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Adds ThisVersion as a fifth element after UpdateVersion; the arrays passed to Invoke and
        ''' InvokeAsync must keep that order.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://authws.prideto.example/SetUpdateLogV2", RequestNamespace:="http://authws.prideto.example/", ResponseNamespace:="http://authws.prideto.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function SetUpdateLogV2(ByVal regName As String, ByVal regKey As String, ByVal MachineNumber As String, ByVal UpdateVersion As String, ByVal ThisVersion As String) As Boolean
            Dim results() As Object = Me.Invoke("SetUpdateLogV2", New Object() {regName, regKey, MachineNumber, UpdateVersion, ThisVersion})
            Return CType(results(0), Boolean)
        End Function

        Public Overloads Sub SetUpdateLogV2Async(ByVal regName As String, ByVal regKey As String, ByVal MachineNumber As String, ByVal UpdateVersion As String, ByVal ThisVersion As String)
            Me.SetUpdateLogV2Async(regName, regKey, MachineNumber, UpdateVersion, ThisVersion, Nothing)
        End Sub

        Public Overloads Sub SetUpdateLogV2Async(ByVal regName As String, ByVal regKey As String, ByVal MachineNumber As String, ByVal UpdateVersion As String, ByVal ThisVersion As String, ByVal userState As Object)
            If (Me.SetUpdateLogV2OperationCompleted Is Nothing) Then
                Me.SetUpdateLogV2OperationCompleted = AddressOf Me.OnSetUpdateLogV2OperationCompleted
            End If
            Me.InvokeAsync("SetUpdateLogV2", New Object() {regName, regKey, MachineNumber, UpdateVersion, ThisVersion}, Me.SetUpdateLogV2OperationCompleted, userState)
        End Sub

        Private Sub OnSetUpdateLogV2OperationCompleted(ByVal arg As Object)
            If (Not (Me.SetUpdateLogV2CompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SetUpdateLogV2Completed(Me, New SetUpdateLogV2CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' The reply is read as an Integer code; what each value means is set by the service, not
        ''' by this class.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://authws.prideto.example/RegAuth", RequestNamespace:="http://authws.prideto.example/", ResponseNamespace:="http://authws.prideto.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function RegAuth(ByVal regName As String, ByVal regKey As String, ByVal MachineNumber As String) As Integer
            Dim results() As Object = Me.Invoke("RegAuth", New Object() {regName, regKey, MachineNumber})
            Return CType(results(0), Integer)
        End Function

        Public Overloads Sub RegAuthAsync(ByVal regName As String, ByVal regKey As String, ByVal MachineNumber As String)
            Me.RegAuthAsync(regName, regKey, MachineNumber, Nothing)
        End Sub

        Public Overloads Sub RegAuthAsync(ByVal regName As String, ByVal regKey As String, ByVal MachineNumber As String, ByVal userState As Object)
            If (Me.RegAuthOperationCompleted Is Nothing) Then
                Me.RegAuthOperationCompleted = AddressOf Me.OnRegAuthOperationCompleted
            End If
            Me.InvokeAsync("RegAuth", New Object() {regName, regKey, MachineNumber}, Me.RegAuthOperationCompleted, userState)
        End Sub

        Private Sub OnRegAuthOperationCompleted(ByVal arg As Object)
            If (Not (Me.RegAuthCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent RegAuthCompleted(Me, New RegAuthCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Returns a UserRegInfo built by XML deserialization of the response body, so that type's
        ''' members must match the elements the service sends.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://authws.prideto.example/GetUserInfo", RequestNamespace:="http://authws.prideto.example/", ResponseNamespace:="http://authws.prideto.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function GetUserInfo(ByVal regName As String, ByVal regKey As String) As UserRegInfo
            Dim results() As Object = Me.Invoke("GetUserInfo", New Object() {regName, regKey})
            Return CType(results(0), UserRegInfo)
        End Function

        Public Overloads Sub GetUserInfoAsync(ByVal regName As String, ByVal regKey As String)
            Me.GetUserInfoAsync(regName, regKey, Nothing)
        End Sub

        Public Overloads Sub GetUserInfoAsync(ByVal regName As String, ByVal regKey As String, ByVal userState As Object)
            If (Me.GetUserInfoOperationCompleted Is Nothing) Then
                Me.GetUserInfoOperationCompleted = AddressOf Me.OnGetUserInfoOperationCompleted
            End If
            Me.InvokeAsync("GetUserInfo", New Object() {regName, regKey}, Me.GetUserInfoOperationCompleted, userState)
        End Sub

        Private Sub OnGetUserInfoOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetUserInfoCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetUserInfoCompleted(Me, New GetUserInfoCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Sends a username and password and reads a Boolean reply; unlike the other operations it
        ''' takes no registration key or machine number.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://authws.prideto.example/GetBBSLogState", RequestNamespace:="http://authws.prideto.example/", ResponseNamespace:="http://authws.prideto.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function GetBBSLogState(ByVal username As String, ByVal userpwd As String) As Boolean
            Dim results() As Object = Me.Invoke("GetBBSLogState", New Object() {username, userpwd})
            Return CType(results(0), Boolean)
        End Function

        Public Overloads Sub GetBBSLogStateAsync(ByVal username As String, ByVal userpwd As String)
            Me.GetBBSLogStateAsync(username, userpwd, Nothing)
        End Sub

        Public Overloads Sub GetBBSLogStateAsync(ByVal username As String, ByVal userpwd As String, ByVal userState As Object)
            If (Me.GetBBSLogStateOperationCompleted Is Nothing) Then
                Me.GetBBSLogStateOperationCompleted = AddressOf Me.OnGetBBSLogStateOperationCompleted
            End If
            Me.InvokeAsync("GetBBSLogState", New Object() {username, userpwd}, Me.GetBBSLogStateOperationCompleted, userState)
        End Sub

        Private Sub OnGetBBSLogStateOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetBBSLogStateCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetBBSLogStateCompleted(Me, New GetBBSLogStateCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Cancels the pending background call started with the same userState; its Completed event
        ''' then reports Cancelled as True. Calls started through the overloads without a userState
        ''' are matched with Nothing.
        ''' </summary>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            MyBase.CancelAsync(userState)
        End Sub

        ''' <summary>
        ''' Treats a URL as local only when its host is localhost, compared without regard to case,
        ''' and its port is 1024 or higher.
        ''' </summary>
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            ' Nothing and the shared String.Empty instance return False before the Uri constructor
            ' sees them.
            If ((url Is Nothing) _
                        OrElse (url Is String.Empty)) Then
                Return False
            End If
            ' A value that is not an absolute URI makes this constructor throw UriFormatException,
            ' which propagates out of the class constructor or the Url setter.
            Dim wsUri As System.Uri = New System.Uri(url)
            If ((wsUri.Port >= 1024) _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return True
            End If
            Return False
        End Function
    End Class

End Namespace

Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace RegAuthV2
    
    ''' <summary>
    ''' Wraps a SOAP licensing service. Each operation is exposed as a blocking function that packs
    ''' its arguments into an object array and calls Invoke, plus a pair of Async subs that call
    ''' InvokeAsync and report back through a matching Completed event. The async path runs in a
    ''' fixed order: the Async sub caches a SendOrPostCallback in that operation's private field,
    ''' the base class sends the request and later posts that callback, and the
    ''' On...OperationCompleted handler wraps the InvokeCompletedEventArgs in an operation-specific
    ''' args object and raises the event. The endpoint is read from application settings at
    ''' construction. The shadowed Url and UseDefaultCredentials properties share one flag, so
    ''' default credentials that the constructor enabled for a localhost endpoint are dropped when
    ''' the URL moves elsewhere, unless the caller chose them.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3190.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="AddinRegAuthV2Soap", [Namespace]:="http://authws.prideto.example/")>  _
    Public Class AddinRegAuthV2
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Holds the delegate handed to InvokeAsync for RegUpdateInfoV3. It stays Nothing until the
        ''' first async call and is then reused for every later one, so each operation creates its
        ''' completion delegate only once. The fields below follow the same rule, one per operation,
        ''' and none is shared between operations.
        ''' </summary>
        Private RegUpdateInfoV3OperationCompleted As System.Threading.SendOrPostCallback
        
        Private RegUpdateInfoV2OperationCompleted As System.Threading.SendOrPostCallback
        
        Private RegUpdateInfoNoInfoV2OperationCompleted As System.Threading.SendOrPostCallback
        
        Private RegUpdateInfoNoInfoV3OperationCompleted As System.Threading.SendOrPostCallback
        
        Private SetUpdateLogV2OperationCompleted As System.Threading.SendOrPostCallback
        
        Private SetUpdateLogV3OperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Completion delegate for RegAuth, the first of the two operations whose reply carries an
        ''' extra out value besides the return value.
        ''' </summary>
        Private RegAuthOperationCompleted As System.Threading.SendOrPostCallback
        
        Private RegAuthV3OperationCompleted As System.Threading.SendOrPostCallback
        
        Private RegQueryOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetUserInfoOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetServiceDateOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DeleteUserLicenseOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetActivatedRecordOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetUpdateNoteRecordOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetUpdateStateOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Records whether UseDefaultCredentials was set by a caller (True) or only by the
        ''' constructor's localhost default (False). The Url setter reads it to decide whether it
        ''' may switch default credentials off. Any assignment through the shadowed
        ''' UseDefaultCredentials setter sets it to True, even one that assigns the current value.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        ''' <summary>
        ''' Builds the client against the endpoint stored in application settings. A stored URL that
        ''' is not absolute makes New Uri inside IsLocalFileSystemWebService throw
        ''' UriFormatException, so construction fails instead of the first call.
        ''' </summary>
        Public Sub New()
            MyBase.New
            ' Goes through the shadowed Url setter. No endpoint has been stored in the base yet,
            ' so the old-URL half of that setter's check is False and the value is simply stored.
            Me.Url = Global.melvavan.My.MySettings.Default.melvavan_RegAuthV2_AddinRegAuthV2
            ' For a localhost endpoint on port 1024 or above, the current user's default
            ' credentials are switched on, through the shadowed setter.
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                Me.UseDefaultCredentials = true
                ' Must come after the line above, because that setter has just set the flag to
                ' True. Resetting it marks the credentials as a constructor default that the Url
                ' setter may later undo. With the two lines swapped, the flag would stay True and
                ' credentials would stay on after a move to a remote URL.
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' For any other endpoint the flag starts True, so later Url changes never touch
                ' UseDefaultCredentials on their own.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        ''' <summary>
        ''' Shadows the base Url so that a change of endpoint can also adjust credentials. Code that
        ''' holds this object through a SoapHttpClientProtocol reference reaches the base property
        ''' directly and skips that step.
        ''' </summary>
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                ' All three must hold: the current endpoint is localhost on port 1024 or above,
                ' the credentials came only from the constructor, and the new endpoint is not such
                ' a localhost. Example: built on localhost port 8080 and then pointed at a remote
                ' host, all three give True and default credentials are turned off. Pointed
                ' instead at localhost port 9090, the third test is False and they stay on.
                ' MyBase.Url is read before the assignment below, so it is the old value.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' Writes the base property directly so the flag stays False. Going through
                    ' Me.UseDefaultCredentials would mark this change as the caller's own choice.
                    MyBase.UseDefaultCredentials = false
                End If
                ' Because AndAlso short-circuits, the new value is parsed above only when the
                ' first two tests hold. In that case a value that is not an absolute URI throws
                ' before this line and the old endpoint is kept.
                MyBase.Url = value
            End Set
        End Property
        
        ''' <summary>
        ''' Shadows the base property so that every assignment from outside is recorded in
        ''' useDefaultCredentialsSetExplicitly. The getter only reports the base value.
        ''' </summary>
        Public Shadows Property UseDefaultCredentials() As Boolean
            Get
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                MyBase.UseDefaultCredentials = value
                ' Set after the base assignment. From now on the Url setter leaves credentials as
                ' the caller chose them.
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        ''' <summary>
        ''' Raised once for each finished RegUpdateInfoV3Async call, whether it succeeded, failed or
        ''' was cancelled. The events below follow the same rule for their own operations. Handlers
        ''' run where the base class posts the completion: the SynchronizationContext of the thread
        ''' that started the call, or a thread-pool thread when that thread had none.
        ''' </summary>
        Public Event RegUpdateInfoV3Completed As RegUpdateInfoV3CompletedEventHandler
        
        Public Event RegUpdateInfoV2Completed As RegUpdateInfoV2CompletedEventHandler
        
        Public Event RegUpdateInfoNoInfoV2Completed As RegUpdateInfoNoInfoV2CompletedEventHandler
        
        Public Event RegUpdateInfoNoInfoV3Completed As RegUpdateInfoNoInfoV3CompletedEventHandler
        
        Public Event SetUpdateLogV2Completed As SetUpdateLogV2CompletedEventHandler
        
        Public Event SetUpdateLogV3Completed As SetUpdateLogV3CompletedEventHandler
        
        ''' <summary>
        ''' RegAuth's event. Its args receive both the integer status and the server's returned
        ''' RtnString, which the async call cannot write back to a caller variable.
        ''' </summary>
        Public Event RegAuthCompleted As RegAuthCompletedEventHandler
        
        Public Event RegAuthV3Completed As RegAuthV3CompletedEventHandler
        
        Public Event RegQueryCompleted As RegQueryCompletedEventHandler
        
        Public Event GetUserInfoCompleted As GetUserInfoCompletedEventHandler
        
        Public Event GetServiceDateCompleted As GetServiceDateCompletedEventHandler
        
        Public Event DeleteUserLicenseCompleted As DeleteUserLicenseCompletedEventHandler
        
        Public Event GetActivatedRecordCompleted As GetActivatedRecordCompletedEventHandler
        
        Public Event GetUpdateNoteRecordCompleted As GetUpdateNoteRecordCompletedEventHandler
        
        Public Event GetUpdateStateCompleted As GetUpdateStateCompletedEventHandler
        
        ''' <summary>
        ''' Sends the full registration record, with machine number, computer name and client
        ''' version, and returns the server's string reply. Invoke looks this method up by the name
        ''' string it receives, so renaming the function without changing that string breaks the
        ''' call. Invoke throws SoapException for a server fault and WebException for a transport
        ''' failure; callers of every blocking operation here must handle both. The attribute fixes
        ''' the SOAPAction and wraps the literal-encoded parameters in an element named after the
        ''' operation.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://authws.prideto.example/RegUpdateInfoV3", RequestNamespace:="http://authws.prideto.example/", ResponseNamespace:="http://authws.prideto.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function RegUpdateInfoV3(ByVal regName As String, ByVal regKey As String, ByVal regFirstName As String, ByVal regLastName As String, ByVal regProvince As String, ByVal regCity As String, ByVal regTel As String, ByVal regEmail As String, ByVal MachineNumber As String, ByVal ComputerName As String, ByVal ThisVer As String) As String
            ' The base class serializes the array positionally against this method's parameter
            ' list, so element order must match the signature exactly.
            Dim results() As Object = Me.Invoke("RegUpdateInfoV3", New Object() {regName, regKey, regFirstName, regLastName, regProvince, regCity, regTel, regEmail, MachineNumber, ComputerName, ThisVer})
            ' Index 0 holds the decoded return value. The operation has no out parameters, so
            ' nothing else is read.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Convenience form that passes Nothing as userState. The base class tracks pending calls
        ''' by userState, so starting a second call this way while the first is still pending is
        ''' rejected with an exception. Use the overload with a distinct userState for overlapping
        ''' calls.
        ''' </summary>
        Public Overloads Sub RegUpdateInfoV3Async(ByVal regName As String, ByVal regKey As String, ByVal regFirstName As String, ByVal regLastName As String, ByVal regProvince As String, ByVal regCity As String, ByVal regTel As String, ByVal regEmail As String, ByVal MachineNumber As String, ByVal ComputerName As String, ByVal ThisVer As String)
            Me.RegUpdateInfoV3Async(regName, regKey, regFirstName, regLastName, regProvince, regCity, regTel, regEmail, MachineNumber, ComputerName, ThisVer, Nothing)
        End Sub
        
        ''' <summary>
        ''' The field check creates the delegate lazily. InvokeAsync returns at once, and the reply
        ''' arrives later through OnRegUpdateInfoV3OperationCompleted.
        ''' </summary>
        Public Overloads Sub RegUpdateInfoV3Async(ByVal regName As String, ByVal regKey As String, ByVal regFirstName As String, ByVal regLastName As String, ByVal regProvince As String, ByVal regCity As String, ByVal regTel As String, ByVal regEmail As String, ByVal MachineNumber As String, ByVal ComputerName As String, ByVal ThisVer As String, ByVal userState As Object)
            If (Me.RegUpdateInfoV3OperationCompleted Is Nothing) Then
                Me.RegUpdateInfoV3OperationCompleted = AddressOf Me.OnRegUpdateInfoV3OperationCompleted
            End If
            ' userState comes back unchanged in the event args and is the key CancelAsync uses to
            ' find this call.
            Me.InvokeAsync("RegUpdateInfoV3", New Object() {regName, regKey, regFirstName, regLastName, regProvince, regCity, regTel, regEmail, MachineNumber, ComputerName, ThisVer}, Me.RegUpdateInfoV3OperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Receives the InvokeCompletedEventArgs built by the base class as a plain Object, so it
        ''' is cast before use.
        ''' </summary>
        Private Sub OnRegUpdateInfoV3OperationCompleted(ByVal arg As Object)
            ' RegUpdateInfoV3CompletedEvent is the delegate field VB keeps behind the event. When
            ' no handler is attached, the result, including any error, is dropped without notice.
            If (Not (Me.RegUpdateInfoV3CompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Error, Cancelled and UserState are copied across unchanged. Results is the same
                ' array shape Invoke returns, so the reply string sits at index 0.
                RaiseEvent RegUpdateInfoV3Completed(Me, New RegUpdateInfoV3CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Older form of the registration call: the same record without computer name and client
        ''' version, returning the server's string reply.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://authws.prideto.example/RegUpdateInfoV2", RequestNamespace:="http://authws.prideto.example/", ResponseNamespace:="http://authws.prideto.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function RegUpdateInfoV2(ByVal regName As String, ByVal regKey As String, ByVal regFirstName As String, ByVal regLastName As String, ByVal regProvince As String, ByVal regCity As String, ByVal regTel As String, ByVal regEmail As String, ByVal MachineNumber As String) As String
            Dim results() As Object = Me.Invoke("RegUpdateInfoV2", New Object() {regName, regKey, regFirstName, regLastName, regProvince, regCity, regTel, regEmail, MachineNumber})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub RegUpdateInfoV2Async(ByVal regName As String, ByVal regKey As String, ByVal regFirstName As String, ByVal regLastName As String, ByVal regProvince As String, ByVal regCity As String, ByVal regTel As String, ByVal regEmail As String, ByVal MachineNumber As String)
            Me.RegUpdateInfoV2Async(regName, regKey, regFirstName, regLastName, regProvince, regCity, regTel, regEmail, MachineNumber, Nothing)
        End Sub
        
        ''' <summary>
        ''' Uses its own cached delegate and event, so completions of V2 and V3 calls never reach
        ''' each other's handlers.
        ''' </summary>
        Public Overloads Sub RegUpdateInfoV2Async(ByVal regName As String, ByVal regKey As String, ByVal regFirstName As String, ByVal regLastName As String, ByVal regProvince As String, ByVal regCity As String, ByVal regTel As String, ByVal regEmail As String, ByVal MachineNumber As String, ByVal userState As Object)
            If (Me.RegUpdateInfoV2OperationCompleted Is Nothing) Then
                Me.RegUpdateInfoV2OperationCompleted = AddressOf Me.OnRegUpdateInfoV2OperationCompleted
            End If
            Me.InvokeAsync("RegUpdateInfoV2", New Object() {regName, regKey, regFirstName, regLastName, regProvince, regCity, regTel, regEmail, MachineNumber}, Me.RegUpdateInfoV2OperationCompleted, userState)
        End Sub
        
        Private Sub OnRegUpdateInfoV2OperationCompleted(ByVal arg As Object)
            If (Not (Me.RegUpdateInfoV2CompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent RegUpdateInfoV2Completed(Me, New RegUpdateInfoV2CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Registration update that carries only name, key and machine number, with a string reply.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://authws.prideto.example/RegUpdateInfoNoInfoV2", RequestNamespace:="http://authws.prideto.example/", ResponseNamespace:="http://authws.prideto.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function RegUpdateInfoNoInfoV2(ByVal regName As String, ByVal regKey As String, ByVal MachineNumber As String) As String
            Dim results() As Object = Me.Invoke("RegUpdateInfoNoInfoV2", New Object() {regName, regKey, MachineNumber})
            Return CType(results(0),String)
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
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent RegUpdateInfoNoInfoV2Completed(Me, New RegUpdateInfoNoInfoV2CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Like RegUpdateInfoNoInfoV2, but appends computer name and then client version after the
        ''' machine number.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://authws.prideto.example/RegUpdateInfoNoInfoV3", RequestNamespace:="http://authws.prideto.example/", ResponseNamespace:="http://authws.prideto.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function RegUpdateInfoNoInfoV3(ByVal regName As String, ByVal regKey As String, ByVal MachineNumber As String, ByVal ComputerName As String, ByVal ThisVer As String) As String
            Dim results() As Object = Me.Invoke("RegUpdateInfoNoInfoV3", New Object() {regName, regKey, MachineNumber, ComputerName, ThisVer})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub RegUpdateInfoNoInfoV3Async(ByVal regName As String, ByVal regKey As String, ByVal MachineNumber As String, ByVal ComputerName As String, ByVal ThisVer As String)
            Me.RegUpdateInfoNoInfoV3Async(regName, regKey, MachineNumber, ComputerName, ThisVer, Nothing)
        End Sub
        
        Public Overloads Sub RegUpdateInfoNoInfoV3Async(ByVal regName As String, ByVal regKey As String, ByVal MachineNumber As String, ByVal ComputerName As String, ByVal ThisVer As String, ByVal userState As Object)
            If (Me.RegUpdateInfoNoInfoV3OperationCompleted Is Nothing) Then
                Me.RegUpdateInfoNoInfoV3OperationCompleted = AddressOf Me.OnRegUpdateInfoNoInfoV3OperationCompleted
            End If
            Me.InvokeAsync("RegUpdateInfoNoInfoV3", New Object() {regName, regKey, MachineNumber, ComputerName, ThisVer}, Me.RegUpdateInfoNoInfoV3OperationCompleted, userState)
        End Sub
        
        Private Sub OnRegUpdateInfoNoInfoV3OperationCompleted(ByVal arg As Object)
            If (Not (Me.RegUpdateInfoNoInfoV3CompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent RegUpdateInfoNoInfoV3Completed(Me, New RegUpdateInfoNoInfoV3CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Records an update with the server: sends the identity values plus the new and current
        ''' version strings and returns the server's Boolean. The boxed reply at index 0 is unboxed
        ''' by CType.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://authws.prideto.example/SetUpdateLogV2", RequestNamespace:="http://authws.prideto.example/", ResponseNamespace:="http://authws.prideto.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SetUpdateLogV2(ByVal regName As String, ByVal regKey As String, ByVal MachineNumber As String, ByVal UpdateVersion As String, ByVal ThisVersion As String) As Boolean
            Dim results() As Object = Me.Invoke("SetUpdateLogV2", New Object() {regName, regKey, MachineNumber, UpdateVersion, ThisVersion})
            Return CType(results(0),Boolean)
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
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SetUpdateLogV2Completed(Me, New SetUpdateLogV2CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same as SetUpdateLogV2, except ComputerName comes last, after ThisVersion. In the other
        ''' V3 operations it sits before the version, so argument order must be checked against each
        ''' signature rather than copied between them.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://authws.prideto.example/SetUpdateLogV3", RequestNamespace:="http://authws.prideto.example/", ResponseNamespace:="http://authws.prideto.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SetUpdateLogV3(ByVal regName As String, ByVal regKey As String, ByVal MachineNumber As String, ByVal UpdateVersion As String, ByVal ThisVersion As String, ByVal ComputerName As String) As Boolean
            Dim results() As Object = Me.Invoke("SetUpdateLogV3", New Object() {regName, regKey, MachineNumber, UpdateVersion, ThisVersion, ComputerName})
            Return CType(results(0),Boolean)
        End Function
        
        Public Overloads Sub SetUpdateLogV3Async(ByVal regName As String, ByVal regKey As String, ByVal MachineNumber As String, ByVal UpdateVersion As String, ByVal ThisVersion As String, ByVal ComputerName As String)
            Me.SetUpdateLogV3Async(regName, regKey, MachineNumber, UpdateVersion, ThisVersion, ComputerName, Nothing)
        End Sub
        
        Public Overloads Sub SetUpdateLogV3Async(ByVal regName As String, ByVal regKey As String, ByVal MachineNumber As String, ByVal UpdateVersion As String, ByVal ThisVersion As String, ByVal ComputerName As String, ByVal userState As Object)
            If (Me.SetUpdateLogV3OperationCompleted Is Nothing) Then
                Me.SetUpdateLogV3OperationCompleted = AddressOf Me.OnSetUpdateLogV3OperationCompleted
            End If
            Me.InvokeAsync("SetUpdateLogV3", New Object() {regName, regKey, MachineNumber, UpdateVersion, ThisVersion, ComputerName}, Me.SetUpdateLogV3OperationCompleted, userState)
        End Sub
        
        Private Sub OnSetUpdateLogV3OperationCompleted(ByVal arg As Object)
            If (Not (Me.SetUpdateLogV3CompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SetUpdateLogV3Completed(Me, New SetUpdateLogV3CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The only pair of operations with a ByRef parameter. The integer status is the return
        ''' value, and RtnString is both sent in the request and replaced by the server's reply.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://authws.prideto.example/RegAuth", RequestNamespace:="http://authws.prideto.example/", ResponseNamespace:="http://authws.prideto.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function RegAuth(ByVal regName As String, ByVal regKey As String, ByVal MachineNumber As String, ByRef RtnString As String) As Integer
            ' RtnString's incoming value goes into the request, because in this wrapped form a
            ' ByRef parameter travels in both directions.
            Dim results() As Object = Me.Invoke("RegAuth", New Object() {regName, regKey, MachineNumber, RtnString})
            ' Invoke returns the return value first and then each ByRef parameter in declaration
            ' order, so index 1 is the new RtnString.
            RtnString = CType(results(1),String)
            Return CType(results(0),Integer)
        End Function
        
        ''' <summary>
        ''' Here RtnString is passed ByVal and only fills the request. The server's updated string
        ''' is never written back to the caller and can be read only from the completion results at
        ''' index 1.
        ''' </summary>
        Public Overloads Sub RegAuthAsync(ByVal regName As String, ByVal regKey As String, ByVal MachineNumber As String, ByVal RtnString As String)
            Me.RegAuthAsync(regName, regKey, MachineNumber, RtnString, Nothing)
        End Sub
        
        Public Overloads Sub RegAuthAsync(ByVal regName As String, ByVal regKey As String, ByVal MachineNumber As String, ByVal RtnString As String, ByVal userState As Object)
            If (Me.RegAuthOperationCompleted Is Nothing) Then
                Me.RegAuthOperationCompleted = AddressOf Me.OnRegAuthOperationCompleted
            End If
            Me.InvokeAsync("RegAuth", New Object() {regName, regKey, MachineNumber, RtnString}, Me.RegAuthOperationCompleted, userState)
        End Sub
        
        Private Sub OnRegAuthOperationCompleted(ByVal arg As Object)
            If (Not (Me.RegAuthCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results here has two entries: the status at index 0 and the returned string at
                ' index 1.
                RaiseEvent RegAuthCompleted(Me, New RegAuthCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Adds ComputerName before RtnString. The out value is still at index 1, because RtnString
        ''' is the only ByRef parameter.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://authws.prideto.example/RegAuthV3", RequestNamespace:="http://authws.prideto.example/", ResponseNamespace:="http://authws.prideto.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function RegAuthV3(ByVal regName As String, ByVal regKey As String, ByVal MachineNumber As String, ByVal ComputerName As String, ByRef RtnString As String) As Integer
            Dim results() As Object = Me.Invoke("RegAuthV3", New Object() {regName, regKey, MachineNumber, ComputerName, RtnString})
            RtnString = CType(results(1),String)
            Return CType(results(0),Integer)
        End Function
        
        Public Overloads Sub RegAuthV3Async(ByVal regName As String, ByVal regKey As String, ByVal MachineNumber As String, ByVal ComputerName As String, ByVal RtnString As String)
            Me.RegAuthV3Async(regName, regKey, MachineNumber, ComputerName, RtnString, Nothing)
        End Sub
        
        Public Overloads Sub RegAuthV3Async(ByVal regName As String, ByVal regKey As String, ByVal MachineNumber As String, ByVal ComputerName As String, ByVal RtnString As String, ByVal userState As Object)
            If (Me.RegAuthV3OperationCompleted Is Nothing) Then
                Me.RegAuthV3OperationCompleted = AddressOf Me.OnRegAuthV3OperationCompleted
            End If
            Me.InvokeAsync("RegAuthV3", New Object() {regName, regKey, MachineNumber, ComputerName, RtnString}, Me.RegAuthV3OperationCompleted, userState)
        End Sub
        
        Private Sub OnRegAuthV3OperationCompleted(ByVal arg As Object)
            If (Not (Me.RegAuthV3CompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent RegAuthV3Completed(Me, New RegAuthV3CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Looks up a key's registration status by the key alone and returns the server's integer
        ''' code.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://authws.prideto.example/RegQuery", RequestNamespace:="http://authws.prideto.example/", ResponseNamespace:="http://authws.prideto.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function RegQuery(ByVal regKey As String) As Integer
            Dim results() As Object = Me.Invoke("RegQuery", New Object() {regKey})
            Return CType(results(0),Integer)
        End Function
        
        Public Overloads Sub RegQueryAsync(ByVal regKey As String)
            Me.RegQueryAsync(regKey, Nothing)
        End Sub
        
        Public Overloads Sub RegQueryAsync(ByVal regKey As String, ByVal userState As Object)
            If (Me.RegQueryOperationCompleted Is Nothing) Then
                Me.RegQueryOperationCompleted = AddressOf Me.OnRegQueryOperationCompleted
            End If
            Me.InvokeAsync("RegQuery", New Object() {regKey}, Me.RegQueryOperationCompleted, userState)
        End Sub
        
        Private Sub OnRegQueryOperationCompleted(ByVal arg As Object)
            If (Not (Me.RegQueryCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent RegQueryCompleted(Me, New RegQueryCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Returns the registration details for a name and key pair as a UserRegInfo, which is
        ''' deserialized from the reply by the XML serializer.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://authws.prideto.example/GetUserInfo", RequestNamespace:="http://authws.prideto.example/", ResponseNamespace:="http://authws.prideto.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetUserInfo(ByVal regName As String, ByVal regKey As String) As UserRegInfo
            Dim results() As Object = Me.Invoke("GetUserInfo", New Object() {regName, regKey})
            Return CType(results(0),UserRegInfo)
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
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetUserInfoCompleted(Me, New GetUserInfoCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Asks the server for its current date and time, with no arguments. The reply is
        ''' deserialized straight into a Date.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://authws.prideto.example/GetServiceDate", RequestNamespace:="http://authws.prideto.example/", ResponseNamespace:="http://authws.prideto.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetServiceDate() As Date
            ' New Object(-1) {} is a zero-length array, since -1 is its upper bound. The call
            ' sends no parameters rather than a null list.
            Dim results() As Object = Me.Invoke("GetServiceDate", New Object(-1) {})
            Return CType(results(0),Date)
        End Function
        
        Public Overloads Sub GetServiceDateAsync()
            Me.GetServiceDateAsync(Nothing)
        End Sub
        
        Public Overloads Sub GetServiceDateAsync(ByVal userState As Object)
            If (Me.GetServiceDateOperationCompleted Is Nothing) Then
                Me.GetServiceDateOperationCompleted = AddressOf Me.OnGetServiceDateOperationCompleted
            End If
            ' Same empty argument array as the blocking form. userState remains the only way to
            ' tell overlapping calls apart.
            Me.InvokeAsync("GetServiceDate", New Object(-1) {}, Me.GetServiceDateOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetServiceDateOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetServiceDateCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetServiceDateCompleted(Me, New GetServiceDateCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Removes a licence identified by key and mackey and returns the server's Boolean result.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://authws.prideto.example/DeleteUserLicense", RequestNamespace:="http://authws.prideto.example/", ResponseNamespace:="http://authws.prideto.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DeleteUserLicense(ByVal regKey As String, ByVal mackey As String) As Boolean
            Dim results() As Object = Me.Invoke("DeleteUserLicense", New Object() {regKey, mackey})
            Return CType(results(0),Boolean)
        End Function
        
        Public Overloads Sub DeleteUserLicenseAsync(ByVal regKey As String, ByVal mackey As String)
            Me.DeleteUserLicenseAsync(regKey, mackey, Nothing)
        End Sub
        
        Public Overloads Sub DeleteUserLicenseAsync(ByVal regKey As String, ByVal mackey As String, ByVal userState As Object)
            If (Me.DeleteUserLicenseOperationCompleted Is Nothing) Then
                Me.DeleteUserLicenseOperationCompleted = AddressOf Me.OnDeleteUserLicenseOperationCompleted
            End If
            Me.InvokeAsync("DeleteUserLicense", New Object() {regKey, mackey}, Me.DeleteUserLicenseOperationCompleted, userState)
        End Sub
        
        Private Sub OnDeleteUserLicenseOperationCompleted(ByVal arg As Object)
            If (Not (Me.DeleteUserLicenseCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent DeleteUserLicenseCompleted(Me, New DeleteUserLicenseCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Returns the activation records for one key as an array deserialized from the reply.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://authws.prideto.example/GetActivatedRecord", RequestNamespace:="http://authws.prideto.example/", ResponseNamespace:="http://authws.prideto.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetActivatedRecord(ByVal regKey As String) As ActivatedRecord()
            Dim results() As Object = Me.Invoke("GetActivatedRecord", New Object() {regKey})
            Return CType(results(0),ActivatedRecord())
        End Function
        
        Public Overloads Sub GetActivatedRecordAsync(ByVal regKey As String)
            Me.GetActivatedRecordAsync(regKey, Nothing)
        End Sub
        
        Public Overloads Sub GetActivatedRecordAsync(ByVal regKey As String, ByVal userState As Object)
            If (Me.GetActivatedRecordOperationCompleted Is Nothing) Then
                Me.GetActivatedRecordOperationCompleted = AddressOf Me.OnGetActivatedRecordOperationCompleted
            End If
            Me.InvokeAsync("GetActivatedRecord", New Object() {regKey}, Me.GetActivatedRecordOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetActivatedRecordOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetActivatedRecordCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetActivatedRecordCompleted(Me, New GetActivatedRecordCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The Integer UpdateFlag is boxed into the object array along with the two strings. The
        ''' reply is deserialized as an array of UpdateNoteItem.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://authws.prideto.example/GetUpdateNoteRecord", RequestNamespace:="http://authws.prideto.example/", ResponseNamespace:="http://authws.prideto.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetUpdateNoteRecord(ByVal MacKey As String, ByVal UpdateFlag As Integer, ByVal UpdateVer As String) As UpdateNoteItem()
            Dim results() As Object = Me.Invoke("GetUpdateNoteRecord", New Object() {MacKey, UpdateFlag, UpdateVer})
            Return CType(results(0),UpdateNoteItem())
        End Function
        
        Public Overloads Sub GetUpdateNoteRecordAsync(ByVal MacKey As String, ByVal UpdateFlag As Integer, ByVal UpdateVer As String)
            Me.GetUpdateNoteRecordAsync(MacKey, UpdateFlag, UpdateVer, Nothing)
        End Sub
        
        Public Overloads Sub GetUpdateNoteRecordAsync(ByVal MacKey As String, ByVal UpdateFlag As Integer, ByVal UpdateVer As String, ByVal userState As Object)
            If (Me.GetUpdateNoteRecordOperationCompleted Is Nothing) Then
                Me.GetUpdateNoteRecordOperationCompleted = AddressOf Me.OnGetUpdateNoteRecordOperationCompleted
            End If
            Me.InvokeAsync("GetUpdateNoteRecord", New Object() {MacKey, UpdateFlag, UpdateVer}, Me.GetUpdateNoteRecordOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetUpdateNoteRecordOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetUpdateNoteRecordCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetUpdateNoteRecordCompleted(Me, New GetUpdateNoteRecordCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes the same three arguments as GetUpdateNoteRecord but returns a single
        ''' UpdateNoteItem, so the two result casts must not be swapped.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://authws.prideto.example/GetUpdateState", RequestNamespace:="http://authws.prideto.example/", ResponseNamespace:="http://authws.prideto.example/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetUpdateState(ByVal MacKey As String, ByVal UpdateFlag As Integer, ByVal UpdateVer As String) As UpdateNoteItem
            Dim results() As Object = Me.Invoke("GetUpdateState", New Object() {MacKey, UpdateFlag, UpdateVer})
            Return CType(results(0),UpdateNoteItem)
        End Function
        
        Public Overloads Sub GetUpdateStateAsync(ByVal MacKey As String, ByVal UpdateFlag As Integer, ByVal UpdateVer As String)
            Me.GetUpdateStateAsync(MacKey, UpdateFlag, UpdateVer, Nothing)
        End Sub
        
        Public Overloads Sub GetUpdateStateAsync(ByVal MacKey As String, ByVal UpdateFlag As Integer, ByVal UpdateVer As String, ByVal userState As Object)
            If (Me.GetUpdateStateOperationCompleted Is Nothing) Then
                Me.GetUpdateStateOperationCompleted = AddressOf Me.OnGetUpdateStateOperationCompleted
            End If
            Me.InvokeAsync("GetUpdateState", New Object() {MacKey, UpdateFlag, UpdateVer}, Me.GetUpdateStateOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetUpdateStateOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetUpdateStateCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetUpdateStateCompleted(Me, New GetUpdateStateCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The base CancelAsync is protected; shadowing it here makes it public. It cancels the
        ''' pending call started with that exact userState, and that call's Completed event still
        ''' fires, with Cancelled set.
        ''' </summary>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            MyBase.CancelAsync(userState)
        End Sub
        
        ''' <summary>
        ''' Returns True only for a host named localhost, in any letter case, on port 1024 or above.
        ''' The constructor and the Url setter rely on it to decide the credentials default.
        ''' </summary>
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            ' Returns False before parsing, since New Uri cannot be built from Nothing.
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            ' A relative or malformed string makes this throw UriFormatException, which reaches
            ' the constructor or the Url setter unhandled.
            Dim wsUri As System.Uri = New System.Uri(url)
            ' Port is the explicit port, or else the scheme's default. Localhost with no port over
            ' http gives 80 and fails, while localhost port 8080 passes. The ordinal
            ' case-insensitive compare matches LOCALHOST, but not the loopback address 127.0.0.1.
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
    
End Namespace

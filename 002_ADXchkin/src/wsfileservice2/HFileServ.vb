' Calls a remote SOAP web service over HTTP and exposes each of its fifteen operations in three
' forms: a blocking function, a pair of Async overloads and a Completed event. A blocking call
' puts its arguments into an object array in the declared parameter order. It hands that array to
' the base Invoke with the operation name and casts the first returned element to the declared
' result type. An async call lazily caches one SendOrPostCallback per operation and starts
' InvokeAsync; when the call finishes, that callback repackages the base InvokeCompletedEventArgs
' into the operation's own args type and raises the matching event if anyone has subscribed. The
' endpoint URL is read from application settings at construction, and the shadowed Url and
' UseDefaultCredentials properties share one flag, so default credentials switched on
' automatically for a localhost endpoint are switched off again when the URL moves elsewhere,
' unless a caller set them deliberately.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace wsfileservice2
    
    ''' <summary>
    ''' The attributes bind the proxy to the service's SOAP binding named HFileServSoap, make the
    ''' debugger step over its members, and make the designer open the class as code. Inheriting
    ''' SoapHttpClientProtocol supplies Invoke, InvokeAsync, CancelAsync and the Url and credential
    ''' handling that every member below relies on.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="HFileServSoap", [Namespace]:="http://tempuri.org/HookExchange/HFileServ")>  _
    Public Class HFileServ
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Completion callback for async WSFileInitialize calls. It is created on first use in
        ''' WSFileInitializeAsync and reused for every later async call on this instance; the
        ''' fourteen callback fields after it follow the same pattern for their own operations.
        ''' </summary>
        Private WSFileInitializeOperationCompleted As System.Threading.SendOrPostCallback
        
        Private UploadChunkOperationCompleted As System.Threading.SendOrPostCallback
        
        Private chkTestOperationCompleted As System.Threading.SendOrPostCallback
        
        Private chkTestsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private setDLoadOperationCompleted As System.Threading.SendOrPostCallback
        
        Private remDLoadOperationCompleted As System.Threading.SendOrPostCallback
        
        Private MovePHXFileOperationCompleted As System.Threading.SendOrPostCallback
        
        Private sendTestOldOperationCompleted As System.Threading.SendOrPostCallback
        
        Private sendTestOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetADXFileOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetADXFile2OperationCompleted As System.Threading.SendOrPostCallback
        
        Private getCurPushOperationCompleted As System.Threading.SendOrPostCallback
        
        Private putCurPushOperationCompleted As System.Threading.SendOrPostCallback
        
        Private HelloWorldOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetADXUpOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' True once a caller has set UseDefaultCredentials, or once the constructor has seen a
        ''' non-local URL. It is False only while default credentials were turned on automatically
        ''' for a localhost endpoint, and the Url setter reads it to decide whether to undo that
        ''' automatic choice.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        ''' <summary>
        ''' Sets the endpoint first and then chooses credentials, because the local-endpoint test
        ''' reads the URL that was just assigned.
        ''' </summary>
        Public Sub New()
            MyBase.New
            ' Assigns through the shadowed Url setter, so that setter's credential check runs here
            ' as well; useDefaultCredentialsSetExplicitly still holds its default of False at this
            ' point.
            Me.Url = Global.ADXchkin.My.MySettings.Default.ADXchkin_wsfileservice2_HFileServ
            ' A localhost URL on port 1024 or above gets default credentials automatically; any
            ' other URL leaves the base class's setting untouched.
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                Me.UseDefaultCredentials = true
                ' Must come after the assignment above, because the shadowed UseDefaultCredentials
                ' setter has just set the flag to True. Clearing it marks the choice as automatic,
                ' so a later move to a non-local Url can turn the credentials off again.
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' A non-local starting URL counts as an explicit choice, so later Url changes
                ' never alter UseDefaultCredentials on their own.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        ''' <summary>
        ''' Shadows rather than overrides, so the credential logic runs only when the property is
        ''' reached through an HFileServ reference; setting Url through a SoapHttpClientProtocol
        ''' reference skips it.
        ''' </summary>
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                ' Compares the old URL, still held in MyBase.Url, with the new value. Credentials
                ' are turned off only when three things hold: the old URL was local, the
                ' credentials were enabled automatically, and the new URL is not local. Example:
                ' old URL on localhost port 8080 and flag False, with a new URL on another host,
                ' makes the last test True, so credentials are disabled.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' Writes MyBase directly instead of Me.UseDefaultCredentials so the flag stays
                    ' False. Switching back to a localhost URL later does not re-enable
                    ' credentials, because only the constructor turns them on.
                    MyBase.UseDefaultCredentials = false
                End If
                ' Assigned after the check because the check needs the previous URL.
                MyBase.Url = value
            End Set
        End Property
        
        ''' <summary>
        ''' Any write through this property, even one that writes the current value, marks the
        ''' credential choice as explicit and stops the Url setter from changing it later.
        ''' </summary>
        Public Shadows Property UseDefaultCredentials() As Boolean
            Get
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                MyBase.UseDefaultCredentials = value
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        ''' <summary>
        ''' Raised from OnWSFileInitializeOperationCompleted when an async call finishes, whether it
        ''' succeeded, failed or was cancelled. Each event below pairs with its own handler in the
        ''' same way, and the blocking functions never raise these events.
        ''' </summary>
        Public Event WSFileInitializeCompleted As WSFileInitializeCompletedEventHandler
        
        Public Event UploadChunkCompleted As UploadChunkCompletedEventHandler
        
        Public Event chkTestCompleted As chkTestCompletedEventHandler
        
        Public Event chkTestsCompleted As chkTestsCompletedEventHandler
        
        Public Event setDLoadCompleted As setDLoadCompletedEventHandler
        
        Public Event remDLoadCompleted As remDLoadCompletedEventHandler
        
        Public Event MovePHXFileCompleted As MovePHXFileCompletedEventHandler
        
        Public Event sendTestOldCompleted As sendTestOldCompletedEventHandler
        
        Public Event sendTestCompleted As sendTestCompletedEventHandler
        
        Public Event GetADXFileCompleted As GetADXFileCompletedEventHandler
        
        Public Event GetADXFile2Completed As GetADXFile2CompletedEventHandler
        
        Public Event getCurPushCompleted As getCurPushCompletedEventHandler
        
        Public Event putCurPushCompleted As putCurPushCompletedEventHandler
        
        Public Event HelloWorldCompleted As HelloWorldCompletedEventHandler
        
        Public Event GetADXUpCompleted As GetADXUpCompletedEventHandler
        
        ''' <summary>
        ''' The attribute's action, namespaces, literal use and wrapped parameter style define the
        ''' SOAP envelope. Invoke finds this attribute through the method name string, so renaming
        ''' the function without changing that string breaks the call.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/HookExchange/HFileServ/WSFileInitialize", RequestNamespace:="http://tempuri.org/HookExchange/HFileServ", ResponseNamespace:="http://tempuri.org/HookExchange/HFileServ", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function WSFileInitialize(ByVal Init As WSFileInit) As WSFileInitResponse
            ' The array is positional: element i is serialized as parameter i. The call blocks
            ' until the response arrives and throws on a SOAP fault or a transport error.
            Dim results() As Object = Me.Invoke("WSFileInitialize", New Object() {Init})
            ' Element zero of the returned array holds the deserialized result; CType converts it
            ' to WSFileInitResponse.
            Return CType(results(0),WSFileInitResponse)
        End Function
        
        ''' <summary>
        ''' Passes Nothing as userState, so completions of several concurrent calls made through
        ''' this overload can't be told apart by their UserState.
        ''' </summary>
        Public Overloads Sub WSFileInitializeAsync(ByVal Init As WSFileInit)
            Me.WSFileInitializeAsync(Init, Nothing)
        End Sub
        
        Public Overloads Sub WSFileInitializeAsync(ByVal Init As WSFileInit, ByVal userState As Object)
            ' Creates the completion delegate once per proxy instance; later calls reuse the
            ' cached field instead of allocating a new delegate each time.
            If (Me.WSFileInitializeOperationCompleted Is Nothing) Then
                Me.WSFileInitializeOperationCompleted = AddressOf Me.OnWSFileInitializeOperationCompleted
            End If
            ' Returns at once. The base class sends the request and later calls the cached
            ' callback with an InvokeCompletedEventArgs, posted through the synchronization
            ' context captured when the call started.
            Me.InvokeAsync("WSFileInitialize", New Object() {Init}, Me.WSFileInitializeOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Receives the base class's completion data typed as Object, narrows it to
        ''' InvokeCompletedEventArgs and republishes it as the operation-specific args type.
        ''' </summary>
        Private Sub OnWSFileInitializeOperationCompleted(ByVal arg As Object)
            ' WSFileInitializeCompletedEvent is the hidden delegate field Visual Basic declares
            ' for the event. When nobody has subscribed, the outcome is dropped, including any
            ' error.
            If (Not (Me.WSFileInitializeCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results, Error, Cancelled and UserState are passed unchanged to the args type's
                ' constructor.
                RaiseEvent WSFileInitializeCompleted(Me, New WSFileInitializeCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends one WSFileChunk per call and returns the server's WSFileUploadChunkResponse. The
        ''' proxy holds no state between chunks, so sequencing several chunks is up to the caller.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/HookExchange/HFileServ/UploadChunk", RequestNamespace:="http://tempuri.org/HookExchange/HFileServ", ResponseNamespace:="http://tempuri.org/HookExchange/HFileServ", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UploadChunk(ByVal Chunk As WSFileChunk) As WSFileUploadChunkResponse
            Dim results() As Object = Me.Invoke("UploadChunk", New Object() {Chunk})
            Return CType(results(0),WSFileUploadChunkResponse)
        End Function
        
        Public Overloads Sub UploadChunkAsync(ByVal Chunk As WSFileChunk)
            Me.UploadChunkAsync(Chunk, Nothing)
        End Sub
        
        Public Overloads Sub UploadChunkAsync(ByVal Chunk As WSFileChunk, ByVal userState As Object)
            If (Me.UploadChunkOperationCompleted Is Nothing) Then
                Me.UploadChunkOperationCompleted = AddressOf Me.OnUploadChunkOperationCompleted
            End If
            ' Several UploadChunkAsync calls can be in flight at once. The shared
            ' UploadChunkOperationCompleted delegate serves all of them, and UserState is the only
            ' way to tell their completions apart.
            Me.InvokeAsync("UploadChunk", New Object() {Chunk}, Me.UploadChunkOperationCompleted, userState)
        End Sub
        
        Private Sub OnUploadChunkOperationCompleted(ByVal arg As Object)
            ' Tests the event's backing field first, so the cast and the args allocation happen
            ' only when a handler exists.
            If (Not (Me.UploadChunkCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent UploadChunkCompleted(Me, New UploadChunkCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/HookExchange/HFileServ/chkTest", RequestNamespace:="http://tempuri.org/HookExchange/HFileServ", ResponseNamespace:="http://tempuri.org/HookExchange/HFileServ", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function chkTest(ByVal intInt As Integer) As Integer
            Dim results() As Object = Me.Invoke("chkTest", New Object() {intInt})
            ' The result is an Integer, and with Option Strict Off CType unboxes the element; a
            ' Nothing element would become 0 rather than raise an error.
            Return CType(results(0),Integer)
        End Function
        
        Public Overloads Sub chkTestAsync(ByVal intInt As Integer)
            Me.chkTestAsync(intInt, Nothing)
        End Sub
        
        Public Overloads Sub chkTestAsync(ByVal intInt As Integer, ByVal userState As Object)
            If (Me.chkTestOperationCompleted Is Nothing) Then
                Me.chkTestOperationCompleted = AddressOf Me.OnchkTestOperationCompleted
            End If
            Me.InvokeAsync("chkTest", New Object() {intInt}, Me.chkTestOperationCompleted, userState)
        End Sub
        
        Private Sub OnchkTestOperationCompleted(ByVal arg As Object)
            If (Not (Me.chkTestCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent chkTestCompleted(Me, New chkTestCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/HookExchange/HFileServ/chkTests", RequestNamespace:="http://tempuri.org/HookExchange/HFileServ", ResponseNamespace:="http://tempuri.org/HookExchange/HFileServ", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function chkTests(ByVal userEmail As String) As System.Data.DataSet
            Dim results() As Object = Me.Invoke("chkTests", New Object() {userEmail})
            ' Reference cast to System.Data.DataSet; a Nothing element comes back as Nothing
            ' instead of throwing.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Overloads Sub chkTestsAsync(ByVal userEmail As String)
            Me.chkTestsAsync(userEmail, Nothing)
        End Sub
        
        Public Overloads Sub chkTestsAsync(ByVal userEmail As String, ByVal userState As Object)
            If (Me.chkTestsOperationCompleted Is Nothing) Then
                Me.chkTestsOperationCompleted = AddressOf Me.OnchkTestsOperationCompleted
            End If
            ' userEmail is captured in the argument array now; the request sends the string passed
            ' in, whatever the caller does with its variable afterwards.
            Me.InvokeAsync("chkTests", New Object() {userEmail}, Me.chkTestsOperationCompleted, userState)
        End Sub
        
        Private Sub OnchkTestsOperationCompleted(ByVal arg As Object)
            If (Not (Me.chkTestsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent chkTestsCompleted(Me, New chkTestsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' setDLoad and remDLoad take the same two arguments, userEmail then fileid, and both
        ''' return cReturn; only the operation name string and SOAP action decide which one the
        ''' server runs.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/HookExchange/HFileServ/setDLoad", RequestNamespace:="http://tempuri.org/HookExchange/HFileServ", ResponseNamespace:="http://tempuri.org/HookExchange/HFileServ", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function setDLoad(ByVal userEmail As String, ByVal fileid As Integer) As cReturn
            ' The array order must follow the parameter list; with fileid first, an Integer would
            ' be serialized under the userEmail element.
            Dim results() As Object = Me.Invoke("setDLoad", New Object() {userEmail, fileid})
            Return CType(results(0),cReturn)
        End Function
        
        Public Overloads Sub setDLoadAsync(ByVal userEmail As String, ByVal fileid As Integer)
            Me.setDLoadAsync(userEmail, fileid, Nothing)
        End Sub
        
        Public Overloads Sub setDLoadAsync(ByVal userEmail As String, ByVal fileid As Integer, ByVal userState As Object)
            If (Me.setDLoadOperationCompleted Is Nothing) Then
                Me.setDLoadOperationCompleted = AddressOf Me.OnsetDLoadOperationCompleted
            End If
            Me.InvokeAsync("setDLoad", New Object() {userEmail, fileid}, Me.setDLoadOperationCompleted, userState)
        End Sub
        
        Private Sub OnsetDLoadOperationCompleted(ByVal arg As Object)
            If (Not (Me.setDLoadCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent setDLoadCompleted(Me, New setDLoadCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/HookExchange/HFileServ/remDLoad", RequestNamespace:="http://tempuri.org/HookExchange/HFileServ", ResponseNamespace:="http://tempuri.org/HookExchange/HFileServ", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function remDLoad(ByVal userEmail As String, ByVal fileid As Integer) As cReturn
            ' Same shape as setDLoad, so a slip in the name string here would silently send the
            ' request to the other operation.
            Dim results() As Object = Me.Invoke("remDLoad", New Object() {userEmail, fileid})
            Return CType(results(0),cReturn)
        End Function
        
        Public Overloads Sub remDLoadAsync(ByVal userEmail As String, ByVal fileid As Integer)
            Me.remDLoadAsync(userEmail, fileid, Nothing)
        End Sub
        
        Public Overloads Sub remDLoadAsync(ByVal userEmail As String, ByVal fileid As Integer, ByVal userState As Object)
            If (Me.remDLoadOperationCompleted Is Nothing) Then
                Me.remDLoadOperationCompleted = AddressOf Me.OnremDLoadOperationCompleted
            End If
            Me.InvokeAsync("remDLoad", New Object() {userEmail, fileid}, Me.remDLoadOperationCompleted, userState)
        End Sub
        
        Private Sub OnremDLoadOperationCompleted(ByVal arg As Object)
            If (Not (Me.remDLoadCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent remDLoadCompleted(Me, New remDLoadCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Both arguments are strings, so nothing but their order in the array keeps FileName and
        ''' path from arriving as each other.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/HookExchange/HFileServ/MovePHXFile", RequestNamespace:="http://tempuri.org/HookExchange/HFileServ", ResponseNamespace:="http://tempuri.org/HookExchange/HFileServ", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function MovePHXFile(ByVal FileName As String, ByVal path As String) As String
            Dim results() As Object = Me.Invoke("MovePHXFile", New Object() {FileName, path})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub MovePHXFileAsync(ByVal FileName As String, ByVal path As String)
            Me.MovePHXFileAsync(FileName, path, Nothing)
        End Sub
        
        Public Overloads Sub MovePHXFileAsync(ByVal FileName As String, ByVal path As String, ByVal userState As Object)
            If (Me.MovePHXFileOperationCompleted Is Nothing) Then
                Me.MovePHXFileOperationCompleted = AddressOf Me.OnMovePHXFileOperationCompleted
            End If
            Me.InvokeAsync("MovePHXFile", New Object() {FileName, path}, Me.MovePHXFileOperationCompleted, userState)
        End Sub
        
        Private Sub OnMovePHXFileOperationCompleted(ByVal arg As Object)
            If (Not (Me.MovePHXFileCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent MovePHXFileCompleted(Me, New MovePHXFileCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' sendTestOld and sendTest share the cADX argument and the cReturn result; the server
        ''' tells them apart only by operation name and action.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/HookExchange/HFileServ/sendTestOld", RequestNamespace:="http://tempuri.org/HookExchange/HFileServ", ResponseNamespace:="http://tempuri.org/HookExchange/HFileServ", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function sendTestOld(ByVal newT As cADX) As cReturn
            Dim results() As Object = Me.Invoke("sendTestOld", New Object() {newT})
            Return CType(results(0),cReturn)
        End Function
        
        Public Overloads Sub sendTestOldAsync(ByVal newT As cADX)
            Me.sendTestOldAsync(newT, Nothing)
        End Sub
        
        Public Overloads Sub sendTestOldAsync(ByVal newT As cADX, ByVal userState As Object)
            If (Me.sendTestOldOperationCompleted Is Nothing) Then
                Me.sendTestOldOperationCompleted = AddressOf Me.OnsendTestOldOperationCompleted
            End If
            ' Completion goes through OnsendTestOldOperationCompleted, a handler separate from
            ' sendTest's, so subscribing to sendTestCompleted does not report sendTestOld results.
            Me.InvokeAsync("sendTestOld", New Object() {newT}, Me.sendTestOldOperationCompleted, userState)
        End Sub
        
        Private Sub OnsendTestOldOperationCompleted(ByVal arg As Object)
            If (Not (Me.sendTestOldCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent sendTestOldCompleted(Me, New sendTestOldCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/HookExchange/HFileServ/sendTest", RequestNamespace:="http://tempuri.org/HookExchange/HFileServ", ResponseNamespace:="http://tempuri.org/HookExchange/HFileServ", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function sendTest(ByVal newT As cADX) As cReturn
            Dim results() As Object = Me.Invoke("sendTest", New Object() {newT})
            Return CType(results(0),cReturn)
        End Function
        
        Public Overloads Sub sendTestAsync(ByVal newT As cADX)
            Me.sendTestAsync(newT, Nothing)
        End Sub
        
        Public Overloads Sub sendTestAsync(ByVal newT As cADX, ByVal userState As Object)
            If (Me.sendTestOperationCompleted Is Nothing) Then
                Me.sendTestOperationCompleted = AddressOf Me.OnsendTestOperationCompleted
            End If
            Me.InvokeAsync("sendTest", New Object() {newT}, Me.sendTestOperationCompleted, userState)
        End Sub
        
        Private Sub OnsendTestOperationCompleted(ByVal arg As Object)
            If (Not (Me.sendTestCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent sendTestCompleted(Me, New sendTestCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The four arguments go in the order strLogin, strInputPW, FChunk, fid. GetADXFile2 reuses
        ''' that order, and GetADXUp reuses it with BuildID in place of fid.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/HookExchange/HFileServ/GetADXFile", RequestNamespace:="http://tempuri.org/HookExchange/HFileServ", ResponseNamespace:="http://tempuri.org/HookExchange/HFileServ", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetADXFile(ByVal strLogin As String, ByVal strInputPW As String, ByVal FChunk As Integer, ByVal fid As Integer) As cLFile
            Dim results() As Object = Me.Invoke("GetADXFile", New Object() {strLogin, strInputPW, FChunk, fid})
            Return CType(results(0),cLFile)
        End Function
        
        Public Overloads Sub GetADXFileAsync(ByVal strLogin As String, ByVal strInputPW As String, ByVal FChunk As Integer, ByVal fid As Integer)
            Me.GetADXFileAsync(strLogin, strInputPW, FChunk, fid, Nothing)
        End Sub
        
        Public Overloads Sub GetADXFileAsync(ByVal strLogin As String, ByVal strInputPW As String, ByVal FChunk As Integer, ByVal fid As Integer, ByVal userState As Object)
            If (Me.GetADXFileOperationCompleted Is Nothing) Then
                Me.GetADXFileOperationCompleted = AddressOf Me.OnGetADXFileOperationCompleted
            End If
            ' FChunk and fid are boxed into the array when the call starts, so later changes to
            ' the caller's variables do not reach the request.
            Me.InvokeAsync("GetADXFile", New Object() {strLogin, strInputPW, FChunk, fid}, Me.GetADXFileOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetADXFileOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetADXFileCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetADXFileCompleted(Me, New GetADXFileCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same parameters and cLFile result as GetADXFile; on the wire only the operation name and
        ''' action differ.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/HookExchange/HFileServ/GetADXFile2", RequestNamespace:="http://tempuri.org/HookExchange/HFileServ", ResponseNamespace:="http://tempuri.org/HookExchange/HFileServ", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetADXFile2(ByVal strLogin As String, ByVal strInputPW As String, ByVal FChunk As Integer, ByVal fid As Integer) As cLFile
            Dim results() As Object = Me.Invoke("GetADXFile2", New Object() {strLogin, strInputPW, FChunk, fid})
            Return CType(results(0),cLFile)
        End Function
        
        Public Overloads Sub GetADXFile2Async(ByVal strLogin As String, ByVal strInputPW As String, ByVal FChunk As Integer, ByVal fid As Integer)
            Me.GetADXFile2Async(strLogin, strInputPW, FChunk, fid, Nothing)
        End Sub
        
        Public Overloads Sub GetADXFile2Async(ByVal strLogin As String, ByVal strInputPW As String, ByVal FChunk As Integer, ByVal fid As Integer, ByVal userState As Object)
            If (Me.GetADXFile2OperationCompleted Is Nothing) Then
                Me.GetADXFile2OperationCompleted = AddressOf Me.OnGetADXFile2OperationCompleted
            End If
            Me.InvokeAsync("GetADXFile2", New Object() {strLogin, strInputPW, FChunk, fid}, Me.GetADXFile2OperationCompleted, userState)
        End Sub
        
        Private Sub OnGetADXFile2OperationCompleted(ByVal arg As Object)
            If (Not (Me.GetADXFile2CompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetADXFile2Completed(Me, New GetADXFile2CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/HookExchange/HFileServ/getCurPush", RequestNamespace:="http://tempuri.org/HookExchange/HFileServ", ResponseNamespace:="http://tempuri.org/HookExchange/HFileServ", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function getCurPush(ByVal strLogin As String, ByVal strInputPW As String) As String
            ' Login and password travel as ordinary string parameters in the request body; the
            ' result is cast to String.
            Dim results() As Object = Me.Invoke("getCurPush", New Object() {strLogin, strInputPW})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub getCurPushAsync(ByVal strLogin As String, ByVal strInputPW As String)
            Me.getCurPushAsync(strLogin, strInputPW, Nothing)
        End Sub
        
        Public Overloads Sub getCurPushAsync(ByVal strLogin As String, ByVal strInputPW As String, ByVal userState As Object)
            If (Me.getCurPushOperationCompleted Is Nothing) Then
                Me.getCurPushOperationCompleted = AddressOf Me.OngetCurPushOperationCompleted
            End If
            Me.InvokeAsync("getCurPush", New Object() {strLogin, strInputPW}, Me.getCurPushOperationCompleted, userState)
        End Sub
        
        Private Sub OngetCurPushOperationCompleted(ByVal arg As Object)
            If (Not (Me.getCurPushCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent getCurPushCompleted(Me, New getCurPushCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/HookExchange/HFileServ/putCurPush", RequestNamespace:="http://tempuri.org/HookExchange/HFileServ", ResponseNamespace:="http://tempuri.org/HookExchange/HFileServ", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function putCurPush(ByVal strLogin As String, ByVal strInputPW As String, ByVal saveText As String) As String
            ' putCurPush adds saveText as a third string after the two login values and also
            ' returns a String.
            Dim results() As Object = Me.Invoke("putCurPush", New Object() {strLogin, strInputPW, saveText})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub putCurPushAsync(ByVal strLogin As String, ByVal strInputPW As String, ByVal saveText As String)
            Me.putCurPushAsync(strLogin, strInputPW, saveText, Nothing)
        End Sub
        
        Public Overloads Sub putCurPushAsync(ByVal strLogin As String, ByVal strInputPW As String, ByVal saveText As String, ByVal userState As Object)
            If (Me.putCurPushOperationCompleted Is Nothing) Then
                Me.putCurPushOperationCompleted = AddressOf Me.OnputCurPushOperationCompleted
            End If
            Me.InvokeAsync("putCurPush", New Object() {strLogin, strInputPW, saveText}, Me.putCurPushOperationCompleted, userState)
        End Sub
        
        Private Sub OnputCurPushOperationCompleted(ByVal arg As Object)
            If (Not (Me.putCurPushCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent putCurPushCompleted(Me, New putCurPushCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/HookExchange/HFileServ/HelloWorld", RequestNamespace:="http://tempuri.org/HookExchange/HFileServ", ResponseNamespace:="http://tempuri.org/HookExchange/HFileServ", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function HelloWorld() As String
            ' New Object(-1) {} is a zero-length array, since upper bound -1 is how Visual Basic
            ' writes an empty array, so HelloWorld sends no parameters.
            Dim results() As Object = Me.Invoke("HelloWorld", New Object(-1) {})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub HelloWorldAsync()
            Me.HelloWorldAsync(Nothing)
        End Sub
        
        Public Overloads Sub HelloWorldAsync(ByVal userState As Object)
            If (Me.HelloWorldOperationCompleted Is Nothing) Then
                Me.HelloWorldOperationCompleted = AddressOf Me.OnHelloWorldOperationCompleted
            End If
            ' The async form sends the same empty array and, like the others, reports through its
            ' own cached callback.
            Me.InvokeAsync("HelloWorld", New Object(-1) {}, Me.HelloWorldOperationCompleted, userState)
        End Sub
        
        Private Sub OnHelloWorldOperationCompleted(ByVal arg As Object)
            If (Not (Me.HelloWorldCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent HelloWorldCompleted(Me, New HelloWorldCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Returns cXFile rather than cLFile, and takes BuildID where GetADXFile takes fid.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/HookExchange/HFileServ/GetADXUp", RequestNamespace:="http://tempuri.org/HookExchange/HFileServ", ResponseNamespace:="http://tempuri.org/HookExchange/HFileServ", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetADXUp(ByVal strLogin As String, ByVal strInputPW As String, ByVal FChunk As Integer, ByVal BuildID As Integer) As cXFile
            Dim results() As Object = Me.Invoke("GetADXUp", New Object() {strLogin, strInputPW, FChunk, BuildID})
            Return CType(results(0),cXFile)
        End Function
        
        Public Overloads Sub GetADXUpAsync(ByVal strLogin As String, ByVal strInputPW As String, ByVal FChunk As Integer, ByVal BuildID As Integer)
            Me.GetADXUpAsync(strLogin, strInputPW, FChunk, BuildID, Nothing)
        End Sub
        
        Public Overloads Sub GetADXUpAsync(ByVal strLogin As String, ByVal strInputPW As String, ByVal FChunk As Integer, ByVal BuildID As Integer, ByVal userState As Object)
            If (Me.GetADXUpOperationCompleted Is Nothing) Then
                Me.GetADXUpOperationCompleted = AddressOf Me.OnGetADXUpOperationCompleted
            End If
            ' Because the userState overload is the only one that sets a state object, it is the
            ' one to use when the caller may later want to cancel this specific request.
            Me.InvokeAsync("GetADXUp", New Object() {strLogin, strInputPW, FChunk, BuildID}, Me.GetADXUpOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetADXUpOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetADXUpCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' This is the last of the fifteen completion handlers, and like every one above
                ' it, it raises its event only after the subscriber check.
                RaiseEvent GetADXUpCompleted(Me, New GetADXUpCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Passes userState to the base class, which matches it against the state given to an Async
        ''' call to choose the request to abort; Shadows here only re-exposes the base method under
        ''' this type.
        ''' </summary>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            MyBase.CancelAsync(userState)
        End Sub
        
        ''' <summary>
        ''' Treats a URL as local only when its host is localhost, compared without regard to case,
        ''' and its port is 1024 or above; the constructor and the Url setter use it to decide on
        ''' default credentials.
        ''' </summary>
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            ' A Nothing URL returns False before any parsing, so the constructor and the setter
            ' can test a URL that was never set.
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            ' System.Uri throws UriFormatException for a relative or malformed string, and that
            ' exception propagates out of the constructor or the Url setter.
            Dim wsUri As System.Uri = New System.Uri(url)
            ' Port is the explicit port or the scheme default. Example: host LOCALHOST on port
            ' 8080 gives True; host localhost with no port uses 80 and gives False; a loopback IP
            ' address gives False because only the host name is compared.
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
    
End Namespace

Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace WebRegister
    
    ''' <summary>
    ''' Client proxy for the registration web service, built on SoapHttpClientProtocol. Each
    ''' operation comes in three forms: a blocking call, an async call, and an async call that takes
    ''' a caller state object. Async results are delivered only through the matching ...Completed
    ''' event. The binding name and XML namespace here must match the service description, or the
    ''' service will not recognise the requests.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.1433"),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="WebRegisterSoap", [Namespace]:="SeltanorWebRegister")>  _
    Public Class WebRegister
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' One completion delegate per operation. It is created on the first async call and reused
        ''' by every later one, so concurrent calls of the same operation share it and can be told
        ''' apart only by their userState.
        ''' </summary>
        Private SaveCustomerInfoOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Set on the first SaveRegistationInfoAsync call and then handed to every later
        ''' InvokeAsync for that operation, so all of its completions go through
        ''' OnSaveRegistationInfoOperationCompleted.
        ''' </summary>
        Private SaveRegistationInfoOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Remains Nothing until LicensePurchasedAsync first runs; the blocking LicensePurchased
        ''' call never reads or sets it.
        ''' </summary>
        Private LicensePurchasedOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Bound to OnLicenseRemainingOperationCompleted, which is the only code that raises
        ''' LicenseRemainingCompleted.
        ''' </summary>
        Private LicenseRemainingOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Its lowercase first letter matches isExpired and OnisExpiredOperationCompleted; it is
        ''' bound and used exactly like the other callbacks.
        ''' </summary>
        Private isExpiredOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Because the delegate targets an instance method, it keeps a reference to this proxy for
        ''' as long as the field holds it.
        ''' </summary>
        Private GetExpirationOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Stored rather than rebuilt, so DaysRemainingAsync creates the AddressOf delegate only on
        ''' its first call for this instance.
        ''' </summary>
        Private DaysRemainingOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Its handler wraps the reply in IsProductValidCompletedEventArgs, whose Result is a
        ''' Boolean rather than a string.
        ''' </summary>
        Private IsProductValidOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Feeds OnLocateCustomerOperationCompleted, whose event args also expose a Boolean Result.
        ''' </summary>
        Private LocateCustomerOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Callback for IsFirstTime; its completion carries the reply as text.
        ''' </summary>
        Private IsFirstTimeOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Callback for CheckStatus, assigned inside CheckStatusAsync the first time that method
        ''' runs.
        ''' </summary>
        Private CheckStatusOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Callback for HowManyTempDays; the trial length it delivers is still a string when the
        ''' event fires.
        ''' </summary>
        Private HowManyTempDaysOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Callback for CustomerName, bound to OnCustomerNameOperationCompleted on first use.
        ''' </summary>
        Private CustomerNameOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Kept apart from the Register_T callback below, so each of the two operations raises only
        ''' its own event.
        ''' </summary>
        Private RegisterOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Must point at OnRegister_TOperationCompleted; binding it to the Register handler would
        ''' raise Register_T results on RegisterCompleted with the wrong args type.
        ''' </summary>
        Private Register_TOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Callback for UpdateStatusInfo, set the first time UpdateStatusInfoAsync runs on this
        ''' instance.
        ''' </summary>
        Private UpdateStatusInfoOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' True once the caller has set UseDefaultCredentials, or once the constructor found a
        ''' non-local URL. While it is False, moving Url from a local server to a non-local one
        ''' turns default credentials back off.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        ''' <summary>
        ''' A local server URL (localhost on port 1024 or higher) gets the current Windows
        ''' credentials. Any other URL keeps the base default, and the flag is marked explicit, so
        ''' the Url setter never changes credentials for this instance afterwards.
        ''' </summary>
        Public Sub New()
            ' The base constructor runs first, so the base protocol's own defaults are in place
            ' before Url and the credential flag are adjusted below.
            MyBase.New
            ' The endpoint comes from application settings, so the server address can change
            ' without rebuilding. The assignment goes through the shadowing Url setter below.
            Me.Url = My.MySettings.Default.ActiviateWizard_com_seltanorinc_essi_WebRegister
            ' Url is read back through the getter, so the test sees the address just stored; for
            ' example, an http address on localhost port 8080 takes this first branch, and one on
            ' a remote host takes the Else branch.
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                ' This goes through the shadowing UseDefaultCredentials setter, which also sets
                ' the explicit flag to True; the flag must therefore be cleared after this line,
                ' not before, or the clearing would be overwritten.
                Me.UseDefaultCredentials = true
                ' Left False so that a later switch to a non-local URL undoes the credential grant
                ' made on the line above.
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' This marks credentials as explicit without changing them, which disables the
                ' reset in the Url setter.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        ''' <summary>
        ''' Shadows, not Overrides: the credential logic runs only when Url is set through a
        ''' WebRegister-typed reference. Code holding the object as a base protocol type sets the
        ''' base property directly and skips it.
        ''' </summary>
        Public Shadows Property Url() As String
            Get
                ' No logic here, so reading Url through this class or through the base type yields
                ' the same string.
                Return MyBase.Url
            End Get
            Set
                ' The old URL must be tested before MyBase.Url is assigned below; reversing the
                ' order would test the new URL twice. Credentials are dropped only on a move from
                ' a local server to a non-local one, and only when the constructor granted them.
                ' For example, construct with a localhost URL on port 8080, then set Url to a
                ' remote host: UseDefaultCredentials becomes False. If the caller had set
                ' UseDefaultCredentials first, it would keep the caller's value.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' This writes the base property directly, so the explicit flag stays False.
                    MyBase.UseDefaultCredentials = false
                End If
                ' Written only after the test above has read the previous address; every later
                ' Invoke and InvokeAsync on this instance sends its request to the new one.
                MyBase.Url = value
            End Set
        End Property
        
        ''' <summary>
        ''' Also Shadows. Setting this property marks the choice as explicit, even if the value is
        ''' unchanged. After that, a later Url change will not override it.
        ''' </summary>
        Public Shadows Property UseDefaultCredentials() As Boolean
            Get
                ' Comes straight from the base class; the explicit flag has no influence on what
                ' is returned.
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                ' The value reaches the base class whether it is True or False, and whether or not
                ' it differs from the current one.
                MyBase.UseDefaultCredentials = value
                ' After this, only the constructor ever sets the flag to False, and it does so
                ' before any caller can reach this setter, so once set the mark lasts for the life
                ' of the instance.
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        ''' <summary>
        ''' Raised only from OnSaveCustomerInfoOperationCompleted, so only SaveCustomerInfoAsync
        ''' calls lead here; the blocking SaveCustomerInfo returns its reply directly and raises
        ''' nothing.
        ''' </summary>
        Public Event SaveCustomerInfoCompleted As SaveCustomerInfoCompletedEventHandler
        
        ''' <summary>
        ''' All handlers attached here are called with one shared
        ''' SaveRegistationInfoCompletedEventArgs object, and each read of its Result repeats any
        ''' exception the call produced.
        ''' </summary>
        Public Event SaveRegistationInfoCompleted As SaveRegistationInfoCompletedEventHandler
        
        ''' <summary>
        ''' sender is this proxy, so one handler attached to several WebRegister instances can tell
        ''' them apart by sender.
        ''' </summary>
        Public Event LicensePurchasedCompleted As LicensePurchasedCompletedEventHandler
        
        ''' <summary>
        ''' Handlers run on the synchronization context captured when LicenseRemainingAsync was
        ''' called; when that thread had no context, the default one posts them to the thread pool.
        ''' </summary>
        Public Event LicenseRemainingCompleted As LicenseRemainingCompletedEventHandler
        
        ''' <summary>
        ''' Keeps the lowercase first letter of isExpired; e.Result is the service's text, not a
        ''' Boolean.
        ''' </summary>
        Public Event isExpiredCompleted As isExpiredCompletedEventHandler
        
        ''' <summary>
        ''' e.Result holds the expiry text exactly as the service sent it, with no date parsing
        ''' applied.
        ''' </summary>
        Public Event GetExpirationCompleted As GetExpirationCompletedEventHandler
        
        ''' <summary>
        ''' A handler should test e.Error and e.Cancelled before converting e.Result to a number of
        ''' days.
        ''' </summary>
        Public Event DaysRemainingCompleted As DaysRemainingCompletedEventHandler
        
        ''' <summary>
        ''' e.Result here is a Boolean; reading it after a failure throws rather than returning
        ''' False.
        ''' </summary>
        Public Event IsProductValidCompleted As IsProductValidCompletedEventHandler
        
        ''' <summary>
        ''' Like IsProductValidCompleted, this carries a Boolean Result that throws when the call
        ''' failed or was cancelled.
        ''' </summary>
        Public Event LocateCustomerCompleted As LocateCustomerCompletedEventHandler
        
        ''' <summary>
        ''' e.UserState is whatever object was passed to IsFirstTimeAsync, or Nothing for the
        ''' shorter overload.
        ''' </summary>
        Public Event IsFirstTimeCompleted As IsFirstTimeCompletedEventHandler
        
        ''' <summary>
        ''' Raised once per finished CheckStatusAsync call, including failed ones, as long as a
        ''' handler is attached at that moment.
        ''' </summary>
        Public Event CheckStatusCompleted As CheckStatusCompletedEventHandler
        
        ''' <summary>
        ''' e.Result is the trial-day count as text, to be parsed by the handler.
        ''' </summary>
        Public Event HowManyTempDaysCompleted As HowManyTempDaysCompletedEventHandler
        
        ''' <summary>
        ''' e.Result is the customer name text, or Nothing when the reply carried no value.
        ''' </summary>
        Public Event CustomerNameCompleted As CustomerNameCompletedEventHandler
        
        ''' <summary>
        ''' Separate from Register_TCompleted; a handler on one never sees results of the other
        ''' operation.
        ''' </summary>
        Public Event RegisterCompleted As RegisterCompletedEventHandler
        
        ''' <summary>
        ''' Raised only for Register_TAsync calls, through OnRegister_TOperationCompleted.
        ''' </summary>
        Public Event Register_TCompleted As Register_TCompletedEventHandler
        
        ''' <summary>
        ''' Raised for UpdateStatusInfoAsync calls; e.Result is the service's reply text.
        ''' </summary>
        Public Event UpdateStatusInfoCompleted As UpdateStatusInfoCompletedEventHandler
        
        ''' <summary>
        ''' Sends the customer's postal and e-mail details, keyed by purchase code. With wrapped
        ''' literal encoding, parameter names become the XML element names in the request, so
        ''' renaming a parameter changes what the service receives.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("SeltanorWebRegister/SaveCustomerInfo", RequestNamespace:="SeltanorWebRegister", ResponseNamespace:="SeltanorWebRegister", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SaveCustomerInfo(ByVal PurchaseCode As String, ByVal Address1 As String, ByVal Address2 As String, ByVal City As String, ByVal State As String, ByVal Zip As String, ByVal email As String) As String
            ' The name string must equal this method's own name, because Invoke uses it to find
            ' the SOAP metadata from the attribute above. The array must list the arguments in the
            ' declared parameter order.
            Dim results() As Object = Me.Invoke("SaveCustomerInfo", New Object() {PurchaseCode, Address1, Address2, City, State, Zip, email})
            ' results(0) holds the return value. A SOAP fault from the service surfaces as a
            ' SoapException thrown by Invoke, never as a return value. A missing string result
            ' comes back as Nothing.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' This overload passes Nothing as userState, so CancelAsync cannot single out this call.
        ''' </summary>
        Public Overloads Sub SaveCustomerInfoAsync(ByVal PurchaseCode As String, ByVal Address1 As String, ByVal Address2 As String, ByVal City As String, ByVal State As String, ByVal Zip As String, ByVal email As String)
            Me.SaveCustomerInfoAsync(PurchaseCode, Address1, Address2, City, State, Zip, email, Nothing)
        End Sub
        
        ''' <summary>
        ''' userState comes back unchanged as e.UserState, so a caller can use it to match each
        ''' SaveCustomerInfoCompleted to the call that started it when several are in flight.
        ''' </summary>
        Public Overloads Sub SaveCustomerInfoAsync(ByVal PurchaseCode As String, ByVal Address1 As String, ByVal Address2 As String, ByVal City As String, ByVal State As String, ByVal Zip As String, ByVal email As String, ByVal userState As Object)
            ' The check and assignment are not locked; if two threads make the first call together
            ' each may build a delegate, and either works because both target the same handler.
            If (Me.SaveCustomerInfoOperationCompleted Is Nothing) Then
                Me.SaveCustomerInfoOperationCompleted = AddressOf Me.OnSaveCustomerInfoOperationCompleted
            End If
            ' InvokeAsync returns at once. The completion callback is posted through the
            ' synchronization context captured at call time, so a call started on the Windows
            ' Forms UI thread raises its event on that thread.
            Me.InvokeAsync("SaveCustomerInfo", New Object() {PurchaseCode, Address1, Address2, City, State, Zip, email}, Me.SaveCustomerInfoOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs once for each finished SaveCustomerInfoAsync call, on the context InvokeAsync
        ''' captured.
        ''' </summary>
        Private Sub OnSaveCustomerInfoOperationCompleted(ByVal arg As Object)
            ' SaveCustomerInfoCompletedEvent is the hidden backing field of the event and is
            ' Nothing when no handler is attached. In that case the result, including any error,
            ' is discarded.
            If (Not (Me.SaveCustomerInfoCompletedEvent) Is Nothing) Then
                ' InvokeAsync hands this callback an InvokeCompletedEventArgs. The cast would fail
                ' only if the delegate were wired to something else.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Error, Cancelled and UserState pass through unchanged, so handlers should check
                ' Error and Cancelled before reading the result.
                RaiseEvent SaveCustomerInfoCompleted(Me, New SaveCustomerInfoCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Records machine details (PC name, disk serial, status) against a purchase code.
        ''' Arguments are matched by position in the array below, so reordering parameters without
        ''' reordering the array sends values under the wrong elements.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("SeltanorWebRegister/SaveRegistationInfo", RequestNamespace:="SeltanorWebRegister", ResponseNamespace:="SeltanorWebRegister", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SaveRegistationInfo(ByVal PurchaseCode As String, ByVal PCName As String, ByVal HDSerial As String, ByVal Status As String) As String
            ' Values go out in the order PurchaseCode, PCName, HDSerial, Status, which is the
            ' declared parameter order.
            Dim results() As Object = Me.Invoke("SaveRegistationInfo", New Object() {PurchaseCode, PCName, HDSerial, Status})
            ' Invoke throws on a SOAP fault or a transport failure, so reaching this line means a
            ' reply arrived.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Forwards to the overload below; the completion event will then report UserState as
        ''' Nothing.
        ''' </summary>
        Public Overloads Sub SaveRegistationInfoAsync(ByVal PurchaseCode As String, ByVal PCName As String, ByVal HDSerial As String, ByVal Status As String)
            Me.SaveRegistationInfoAsync(PurchaseCode, PCName, HDSerial, Status, Nothing)
        End Sub
        
        ''' <summary>
        ''' Same pattern as SaveCustomerInfoAsync: bind the callback once, then start the call
        ''' without waiting for it.
        ''' </summary>
        Public Overloads Sub SaveRegistationInfoAsync(ByVal PurchaseCode As String, ByVal PCName As String, ByVal HDSerial As String, ByVal Status As String, ByVal userState As Object)
            If (Me.SaveRegistationInfoOperationCompleted Is Nothing) Then
                Me.SaveRegistationInfoOperationCompleted = AddressOf Me.OnSaveRegistationInfoOperationCompleted
            End If
            ' Must list the arguments in the same order as the blocking SaveRegistationInfo,
            ' because the proxy maps array positions to the request's parameter elements.
            Me.InvokeAsync("SaveRegistationInfo", New Object() {PurchaseCode, PCName, HDSerial, Status}, Me.SaveRegistationInfoOperationCompleted, userState)
        End Sub
        
        Private Sub OnSaveRegistationInfoOperationCompleted(ByVal arg As Object)
            If (Not (Me.SaveRegistationInfoCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Result on the new args rethrows Error, so the handler learns of a failure only
                ' when it checks Error or reads Result.
                RaiseEvent SaveRegistationInfoCompleted(Me, New SaveRegistationInfoCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The result is text and is returned exactly as the service sends it; any interpretation
        ''' is left to the caller.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("SeltanorWebRegister/LicensePurchased", RequestNamespace:="SeltanorWebRegister", ResponseNamespace:="SeltanorWebRegister", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function LicensePurchased(ByVal PurchaseCode As String) As String
            ' A one-element array, since this operation takes only the purchase code.
            Dim results() As Object = Me.Invoke("LicensePurchased", New Object() {PurchaseCode})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub LicensePurchasedAsync(ByVal PurchaseCode As String)
            ' Nothing as userState means e.UserState will be Nothing in LicensePurchasedCompleted.
            Me.LicensePurchasedAsync(PurchaseCode, Nothing)
        End Sub
        
        Public Overloads Sub LicensePurchasedAsync(ByVal PurchaseCode As String, ByVal userState As Object)
            If (Me.LicensePurchasedOperationCompleted Is Nothing) Then
                Me.LicensePurchasedOperationCompleted = AddressOf Me.OnLicensePurchasedOperationCompleted
            End If
            ' Returns before the service answers; the reply arrives only through
            ' LicensePurchasedCompleted.
            Me.InvokeAsync("LicensePurchased", New Object() {PurchaseCode}, Me.LicensePurchasedOperationCompleted, userState)
        End Sub
        
        Private Sub OnLicensePurchasedOperationCompleted(ByVal arg As Object)
            If (Not (Me.LicensePurchasedCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' LicensePurchasedCompletedEventArgs exposes the reply as a string Result.
                RaiseEvent LicensePurchasedCompleted(Me, New LicensePurchasedCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The remaining count comes back as a string, so callers must parse it and handle text
        ''' that is not a number.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("SeltanorWebRegister/LicenseRemaining", RequestNamespace:="SeltanorWebRegister", ResponseNamespace:="SeltanorWebRegister", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function LicenseRemaining(ByVal PurchaseCode As String) As String
            ' The purchase code is the only argument sent for this operation.
            Dim results() As Object = Me.Invoke("LicenseRemaining", New Object() {PurchaseCode})
            ' If the service answers with the digits 3, this returns the string "3", not the
            ' number; conversion is the caller's job.
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub LicenseRemainingAsync(ByVal PurchaseCode As String)
            Me.LicenseRemainingAsync(PurchaseCode, Nothing)
        End Sub
        
        Public Overloads Sub LicenseRemainingAsync(ByVal PurchaseCode As String, ByVal userState As Object)
            If (Me.LicenseRemainingOperationCompleted Is Nothing) Then
                Me.LicenseRemainingOperationCompleted = AddressOf Me.OnLicenseRemainingOperationCompleted
            End If
            ' Every pending LicenseRemainingAsync call shares the callback stored in
            ' LicenseRemainingOperationCompleted.
            Me.InvokeAsync("LicenseRemaining", New Object() {PurchaseCode}, Me.LicenseRemainingOperationCompleted, userState)
        End Sub
        
        Private Sub OnLicenseRemainingOperationCompleted(ByVal arg As Object)
            If (Not (Me.LicenseRemainingCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The typed args carry the reply as text, matching the blocking LicenseRemaining.
                RaiseEvent LicenseRemainingCompleted(Me, New LicenseRemainingCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Despite the name, the result is a String, not a Boolean, so callers compare the text
        ''' themselves.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("SeltanorWebRegister/isExpired", RequestNamespace:="SeltanorWebRegister", ResponseNamespace:="SeltanorWebRegister", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function isExpired(ByVal PurchaseCode As String) As String
            ' The name passes with its lowercase first letter, matching both this method and the
            ' SOAP action above, which Invoke looks up by this name.
            Dim results() As Object = Me.Invoke("isExpired", New Object() {PurchaseCode})
            ' A reply with no value gives Nothing, which a caller comparing the text must allow
            ' for.
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub isExpiredAsync(ByVal PurchaseCode As String)
            Me.isExpiredAsync(PurchaseCode, Nothing)
        End Sub
        
        Public Overloads Sub isExpiredAsync(ByVal PurchaseCode As String, ByVal userState As Object)
            If (Me.isExpiredOperationCompleted Is Nothing) Then
                Me.isExpiredOperationCompleted = AddressOf Me.OnisExpiredOperationCompleted
            End If
            ' Sends the same single argument as the blocking isExpired and returns at once.
            Me.InvokeAsync("isExpired", New Object() {PurchaseCode}, Me.isExpiredOperationCompleted, userState)
        End Sub
        
        Private Sub OnisExpiredOperationCompleted(ByVal arg As Object)
            If (Not (Me.isExpiredCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The completion reaches isExpiredCompleted, keeping the lowercase spelling of the
                ' operation.
                RaiseEvent isExpiredCompleted(Me, New isExpiredCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The expiry comes back as a string, not a DateTime. Parsing is left to the caller, and
        ''' the result depends on the format the service uses.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("SeltanorWebRegister/GetExpiration", RequestNamespace:="SeltanorWebRegister", ResponseNamespace:="SeltanorWebRegister", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetExpiration(ByVal PurchaseCode As String) As String
            ' Only the purchase code is sent; the reply is the expiry as the service formats it.
            Dim results() As Object = Me.Invoke("GetExpiration", New Object() {PurchaseCode})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub GetExpirationAsync(ByVal PurchaseCode As String)
            Me.GetExpirationAsync(PurchaseCode, Nothing)
        End Sub
        
        Public Overloads Sub GetExpirationAsync(ByVal PurchaseCode As String, ByVal userState As Object)
            If (Me.GetExpirationOperationCompleted Is Nothing) Then
                Me.GetExpirationOperationCompleted = AddressOf Me.OnGetExpirationOperationCompleted
            End If
            ' Any number of GetExpirationAsync calls may be pending; they are told apart only by
            ' userState.
            Me.InvokeAsync("GetExpiration", New Object() {PurchaseCode}, Me.GetExpirationOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetExpirationOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetExpirationCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results are handed over untouched, so e.Result is the same text the blocking
                ' call would return.
                RaiseEvent GetExpirationCompleted(Me, New GetExpirationCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The day count comes back as a string, so callers must parse it and handle text that is
        ''' not a number.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("SeltanorWebRegister/DaysRemaining", RequestNamespace:="SeltanorWebRegister", ResponseNamespace:="SeltanorWebRegister", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DaysRemaining(ByVal PurchaseCode As String) As String
            ' The purchase code is the sole argument; the day count comes back in element 0 of the
            ' results.
            Dim results() As Object = Me.Invoke("DaysRemaining", New Object() {PurchaseCode})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub DaysRemainingAsync(ByVal PurchaseCode As String)
            Me.DaysRemainingAsync(PurchaseCode, Nothing)
        End Sub
        
        Public Overloads Sub DaysRemainingAsync(ByVal PurchaseCode As String, ByVal userState As Object)
            If (Me.DaysRemainingOperationCompleted Is Nothing) Then
                Me.DaysRemainingOperationCompleted = AddressOf Me.OnDaysRemainingOperationCompleted
            End If
            ' Starts the request and returns; DaysRemainingCompleted delivers the count or the
            ' error later.
            Me.InvokeAsync("DaysRemaining", New Object() {PurchaseCode}, Me.DaysRemainingOperationCompleted, userState)
        End Sub
        
        Private Sub OnDaysRemainingOperationCompleted(ByVal arg As Object)
            If (Not (Me.DaysRemainingCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Error and Cancelled are copied through so the handler can decide whether Result
                ' is safe to read.
                RaiseEvent DaysRemainingCompleted(Me, New DaysRemainingCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Checks a purchase code against a named product.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("SeltanorWebRegister/IsProductValid", RequestNamespace:="SeltanorWebRegister", ResponseNamespace:="SeltanorWebRegister", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function IsProductValid(ByVal PurchaseCode As String, ByVal Product As String) As Boolean
            ' Arguments go in the order PurchaseCode then Product; swapping them would send the
            ' product name under the purchase-code element.
            Dim results() As Object = Me.Invoke("IsProductValid", New Object() {PurchaseCode, Product})
            ' The conversion turns Nothing into False, so a missing value reads the same as an
            ' explicit False.
            Return CType(results(0),Boolean)
        End Function
        
        Public Overloads Sub IsProductValidAsync(ByVal PurchaseCode As String, ByVal Product As String)
            ' Forwards with Nothing as userState to the three-argument overload.
            Me.IsProductValidAsync(PurchaseCode, Product, Nothing)
        End Sub
        
        Public Overloads Sub IsProductValidAsync(ByVal PurchaseCode As String, ByVal Product As String, ByVal userState As Object)
            If (Me.IsProductValidOperationCompleted Is Nothing) Then
                Me.IsProductValidOperationCompleted = AddressOf Me.OnIsProductValidOperationCompleted
            End If
            ' The same two arguments, in the same order, as the blocking IsProductValid.
            Me.InvokeAsync("IsProductValid", New Object() {PurchaseCode, Product}, Me.IsProductValidOperationCompleted, userState)
        End Sub
        
        Private Sub OnIsProductValidOperationCompleted(ByVal arg As Object)
            If (Not (Me.IsProductValidCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Wraps the results in args whose Result converts element 0 to Boolean only after
                ' checking for failure.
                RaiseEvent IsProductValidCompleted(Me, New IsProductValidCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Like IsProductValid, this returns a Boolean, and a missing value reads as False.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("SeltanorWebRegister/LocateCustomer", RequestNamespace:="SeltanorWebRegister", ResponseNamespace:="SeltanorWebRegister", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function LocateCustomer(ByVal PurchaseCode As String) As Boolean
            ' Unlike IsProductValid, only the purchase code is sent.
            Dim results() As Object = Me.Invoke("LocateCustomer", New Object() {PurchaseCode})
            ' The same conversion rule as IsProductValid applies, so an answer with no value and a
            ' negative answer cannot be told apart here.
            Return CType(results(0),Boolean)
        End Function
        
        Public Overloads Sub LocateCustomerAsync(ByVal PurchaseCode As String)
            Me.LocateCustomerAsync(PurchaseCode, Nothing)
        End Sub
        
        Public Overloads Sub LocateCustomerAsync(ByVal PurchaseCode As String, ByVal userState As Object)
            If (Me.LocateCustomerOperationCompleted Is Nothing) Then
                Me.LocateCustomerOperationCompleted = AddressOf Me.OnLocateCustomerOperationCompleted
            End If
            ' Returns at once; the Boolean answer is read later from e.Result in
            ' LocateCustomerCompleted.
            Me.InvokeAsync("LocateCustomer", New Object() {PurchaseCode}, Me.LocateCustomerOperationCompleted, userState)
        End Sub
        
        Private Sub OnLocateCustomerOperationCompleted(ByVal arg As Object)
            If (Not (Me.LocateCustomerCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raised only when a handler is attached; otherwise the answer is dropped.
                RaiseEvent LocateCustomerCompleted(Me, New LocateCustomerCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The answer is text, not a Boolean.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("SeltanorWebRegister/IsFirstTime", RequestNamespace:="SeltanorWebRegister", ResponseNamespace:="SeltanorWebRegister", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function IsFirstTime(ByVal PurchaseCode As String) As String
            ' Sends the purchase code; the reply is returned as text without being mapped to True
            ' or False.
            Dim results() As Object = Me.Invoke("IsFirstTime", New Object() {PurchaseCode})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub IsFirstTimeAsync(ByVal PurchaseCode As String)
            Me.IsFirstTimeAsync(PurchaseCode, Nothing)
        End Sub
        
        Public Overloads Sub IsFirstTimeAsync(ByVal PurchaseCode As String, ByVal userState As Object)
            If (Me.IsFirstTimeOperationCompleted Is Nothing) Then
                Me.IsFirstTimeOperationCompleted = AddressOf Me.OnIsFirstTimeOperationCompleted
            End If
            ' Shares the stored IsFirstTime callback with any other pending call of this
            ' operation.
            Me.InvokeAsync("IsFirstTime", New Object() {PurchaseCode}, Me.IsFirstTimeOperationCompleted, userState)
        End Sub
        
        Private Sub OnIsFirstTimeOperationCompleted(ByVal arg As Object)
            If (Not (Me.IsFirstTimeCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' IsFirstTimeCompletedEventArgs exposes the same text the blocking call returns.
                RaiseEvent IsFirstTimeCompleted(Me, New IsFirstTimeCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Fetches the status text for one purchase code; the reply is passed back exactly as sent,
        ''' with no mapping in this class.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("SeltanorWebRegister/CheckStatus", RequestNamespace:="SeltanorWebRegister", ResponseNamespace:="SeltanorWebRegister", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CheckStatus(ByVal PurchaseCode As String) As String
            ' One argument, the purchase code, under the operation name CheckStatus.
            Dim results() As Object = Me.Invoke("CheckStatus", New Object() {PurchaseCode})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub CheckStatusAsync(ByVal PurchaseCode As String)
            Me.CheckStatusAsync(PurchaseCode, Nothing)
        End Sub
        
        Public Overloads Sub CheckStatusAsync(ByVal PurchaseCode As String, ByVal userState As Object)
            If (Me.CheckStatusOperationCompleted Is Nothing) Then
                Me.CheckStatusOperationCompleted = AddressOf Me.OnCheckStatusOperationCompleted
            End If
            ' The reply, or the failure, arrives later through CheckStatusCompleted.
            Me.InvokeAsync("CheckStatus", New Object() {PurchaseCode}, Me.CheckStatusOperationCompleted, userState)
        End Sub
        
        Private Sub OnCheckStatusOperationCompleted(ByVal arg As Object)
            If (Not (Me.CheckStatusCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The typed args keep Error, Cancelled and UserState from the underlying call.
                RaiseEvent CheckStatusCompleted(Me, New CheckStatusCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The trial length comes back as a string, so callers must parse it before using it as a
        ''' number.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("SeltanorWebRegister/HowManyTempDays", RequestNamespace:="SeltanorWebRegister", ResponseNamespace:="SeltanorWebRegister", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function HowManyTempDays(ByVal PurchaseCode As String) As String
            ' Only the purchase code is sent; element 0 of the results holds the day count as
            ' text.
            Dim results() As Object = Me.Invoke("HowManyTempDays", New Object() {PurchaseCode})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub HowManyTempDaysAsync(ByVal PurchaseCode As String)
            Me.HowManyTempDaysAsync(PurchaseCode, Nothing)
        End Sub
        
        Public Overloads Sub HowManyTempDaysAsync(ByVal PurchaseCode As String, ByVal userState As Object)
            If (Me.HowManyTempDaysOperationCompleted Is Nothing) Then
                Me.HowManyTempDaysOperationCompleted = AddressOf Me.OnHowManyTempDaysOperationCompleted
            End If
            ' Returns before the service answers; HowManyTempDaysCompleted carries the result.
            Me.InvokeAsync("HowManyTempDays", New Object() {PurchaseCode}, Me.HowManyTempDaysOperationCompleted, userState)
        End Sub
        
        Private Sub OnHowManyTempDaysOperationCompleted(ByVal arg As Object)
            If (Not (Me.HowManyTempDaysCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' e.Result on the raised args is a string, just as in the blocking
                ' HowManyTempDays.
                RaiseEvent HowManyTempDaysCompleted(Me, New HowManyTempDaysCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Looks up the customer name stored by the service for a purchase code.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("SeltanorWebRegister/CustomerName", RequestNamespace:="SeltanorWebRegister", ResponseNamespace:="SeltanorWebRegister", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CustomerName(ByVal PurchaseCode As String) As String
            Dim results() As Object = Me.Invoke("CustomerName", New Object() {PurchaseCode})
            ' Nothing when the reply carries no name value.
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub CustomerNameAsync(ByVal PurchaseCode As String)
            Me.CustomerNameAsync(PurchaseCode, Nothing)
        End Sub
        
        Public Overloads Sub CustomerNameAsync(ByVal PurchaseCode As String, ByVal userState As Object)
            If (Me.CustomerNameOperationCompleted Is Nothing) Then
                Me.CustomerNameOperationCompleted = AddressOf Me.OnCustomerNameOperationCompleted
            End If
            ' Sends the same single argument as the blocking CustomerName and returns at once.
            Me.InvokeAsync("CustomerName", New Object() {PurchaseCode}, Me.CustomerNameOperationCompleted, userState)
        End Sub
        
        Private Sub OnCustomerNameOperationCompleted(ByVal arg As Object)
            If (Not (Me.CustomerNameCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' CustomerNameCompletedEventArgs rethrows any call failure when Result is read.
                RaiseEvent CustomerNameCompleted(Me, New CustomerNameCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Register is keyed by disk serial and program name, not by purchase code. Register_T
        ''' below has the same signature and is a separate SOAP action, so swapping the two calls
        ''' changes which server operation runs.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("SeltanorWebRegister/Register", RequestNamespace:="SeltanorWebRegister", ResponseNamespace:="SeltanorWebRegister", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function Register(ByVal HDSerial As String, ByVal ProgName As String) As String
            ' HDSerial goes first and ProgName second, matching the declared parameters; no
            ' purchase code is involved.
            Dim results() As Object = Me.Invoke("Register", New Object() {HDSerial, ProgName})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub RegisterAsync(ByVal HDSerial As String, ByVal ProgName As String)
            Me.RegisterAsync(HDSerial, ProgName, Nothing)
        End Sub
        
        Public Overloads Sub RegisterAsync(ByVal HDSerial As String, ByVal ProgName As String, ByVal userState As Object)
            If (Me.RegisterOperationCompleted Is Nothing) Then
                Me.RegisterOperationCompleted = AddressOf Me.OnRegisterOperationCompleted
            End If
            ' The operation name here must read Register, not Register_T, so the request and its
            ' completion stay with this operation.
            Me.InvokeAsync("Register", New Object() {HDSerial, ProgName}, Me.RegisterOperationCompleted, userState)
        End Sub
        
        Private Sub OnRegisterOperationCompleted(ByVal arg As Object)
            If (Not (Me.RegisterCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Register results go only to RegisterCompleted, never to Register_TCompleted.
                RaiseEvent RegisterCompleted(Me, New RegisterCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same inputs as Register; the name string, the SOAP action and the completion event must
        ''' stay paired with Register_T.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("SeltanorWebRegister/Register_T", RequestNamespace:="SeltanorWebRegister", ResponseNamespace:="SeltanorWebRegister", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function Register_T(ByVal HDSerial As String, ByVal ProgName As String) As String
            ' The name string Register_T is what selects this operation rather than Register; the
            ' arguments are identical.
            Dim results() As Object = Me.Invoke("Register_T", New Object() {HDSerial, ProgName})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub Register_TAsync(ByVal HDSerial As String, ByVal ProgName As String)
            Me.Register_TAsync(HDSerial, ProgName, Nothing)
        End Sub
        
        Public Overloads Sub Register_TAsync(ByVal HDSerial As String, ByVal ProgName As String, ByVal userState As Object)
            If (Me.Register_TOperationCompleted Is Nothing) Then
                Me.Register_TOperationCompleted = AddressOf Me.OnRegister_TOperationCompleted
            End If
            ' Same argument order as RegisterAsync, but a different operation name and a different
            ' stored callback.
            Me.InvokeAsync("Register_T", New Object() {HDSerial, ProgName}, Me.Register_TOperationCompleted, userState)
        End Sub
        
        Private Sub OnRegister_TOperationCompleted(ByVal arg As Object)
            If (Not (Me.Register_TCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The typed args are Register_TCompletedEventArgs, distinct from those of
                ' Register.
                RaiseEvent Register_TCompleted(Me, New Register_TCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Updates the status for one purchase code and disk serial pair.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("SeltanorWebRegister/UpdateStatusInfo", RequestNamespace:="SeltanorWebRegister", ResponseNamespace:="SeltanorWebRegister", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdateStatusInfo(ByVal PurchaseCode As String, ByVal HDSerial As String, ByVal Status As String) As String
            ' Three values in the order PurchaseCode, HDSerial, Status; this differs from
            ' SaveRegistationInfo, where Status comes fourth after PCName.
            Dim results() As Object = Me.Invoke("UpdateStatusInfo", New Object() {PurchaseCode, HDSerial, Status})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub UpdateStatusInfoAsync(ByVal PurchaseCode As String, ByVal HDSerial As String, ByVal Status As String)
            Me.UpdateStatusInfoAsync(PurchaseCode, HDSerial, Status, Nothing)
        End Sub
        
        Public Overloads Sub UpdateStatusInfoAsync(ByVal PurchaseCode As String, ByVal HDSerial As String, ByVal Status As String, ByVal userState As Object)
            If (Me.UpdateStatusInfoOperationCompleted Is Nothing) Then
                Me.UpdateStatusInfoOperationCompleted = AddressOf Me.OnUpdateStatusInfoOperationCompleted
            End If
            ' The argument order here must match the blocking UpdateStatusInfo exactly.
            Me.InvokeAsync("UpdateStatusInfo", New Object() {PurchaseCode, HDSerial, Status}, Me.UpdateStatusInfoOperationCompleted, userState)
        End Sub
        
        Private Sub OnUpdateStatusInfoOperationCompleted(ByVal arg As Object)
            If (Not (Me.UpdateStatusInfoCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The handler receives the reply text through e.Result once it has checked
                ' e.Error.
                RaiseEvent UpdateStatusInfoCompleted(Me, New UpdateStatusInfoCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' This forwards to the base class, which cancels the pending async call whose userState is
        ''' this same object. Calls started with the overloads that pass Nothing cannot be singled
        ''' out this way.
        ''' </summary>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            ' Shadows the base method, so a call through a base-typed reference reaches the base
            ' directly; the effect is the same because this body only forwards.
            MyBase.CancelAsync(userState)
        End Sub
        
        ''' <summary>
        ''' Only localhost on port 1024 or higher counts as local. Nothing or String.Empty returns
        ''' False.
        ''' </summary>
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            ' New Uri throws UriFormatException for relative or malformed text. Because the
            ' constructor calls this method, a bad URL in settings fails when the proxy is
            ' created.
            Dim wsUri As System.Uri = New System.Uri(url)
            ' Port is the explicit port or the scheme default. For example, an http localhost URL
            ' with no port gives 80 and is not local, while one with port 8080 is local. The host
            ' comparison ignores case, so LOCALHOST matches, but a numeric loopback address does
            ' not.
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            ' Reached for any other host, and for localhost below port 1024; for example, an https
            ' localhost URL with no port has port 443 and lands here.
            Return false
        End Function
    End Class
    
    ''' <summary>
    ''' Handler signature for SaveCustomerInfoCompleted; sender is the WebRegister proxy that ran
    ''' the call.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.1433")>  _
    Public Delegate Sub SaveCustomerInfoCompletedEventHandler(ByVal sender As Object, ByVal e As SaveCustomerInfoCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.1433"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class SaveCustomerInfoCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Holds the raw Invoke results; since the operation has no ByRef parameters, only element
        ''' 0, the reply, is read.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Friend, so only code in this assembly can build these args; the proxy's completion
        ''' handler is where it happens.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            ' The base class keeps the error, the cancelled flag and userState, and exposes them
            ' as Error, Cancelled and UserState.
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Read Result only after checking Error and Cancelled, or be ready to catch what it
        ''' throws.
        ''' </summary>
        Public ReadOnly Property Result() As String
            Get
                ' Throws a TargetInvocationException wrapping Error when the call failed, or an
                ' InvalidOperationException when it was cancelled, before the results array is
                ' touched.
                Me.RaiseExceptionIfNecessary
                ' Only reached for a successful call, so element 0 holds the service reply or
                ' Nothing.
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Handlers for SaveRegistationInfoCompleted take this signature; e carries the reply and any
    ''' error.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.1433")>  _
    Public Delegate Sub SaveRegistationInfoCompletedEventHandler(ByVal sender As Object, ByVal e As SaveRegistationInfoCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.1433"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class SaveRegistationInfoCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Private, so the reply is reachable only through Result and its failure check.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' The array is kept for Result to read later; nothing else in the class uses it.
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Read-only and recomputed on every read, so each read of a failed call throws again.
        ''' </summary>
        Public ReadOnly Property Result() As String
            Get
                ' The original error, such as a SoapException from the service, is the
                ' InnerException of what this throws.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Delegate type of LicensePurchasedCompleted; any method with this shape can be attached.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.1433")>  _
    Public Delegate Sub LicensePurchasedCompletedEventHandler(ByVal sender As Object, ByVal e As LicensePurchasedCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.1433"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class LicensePurchasedCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Element 0 of this array is the reply; the array is not exposed directly.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Arguments arrive in the order the proxy's completion handler passes them: results,
        ''' error, cancelled flag, userState.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' The reply is a string; interpretation is left to the handler.
        ''' </summary>
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' The conversion yields Nothing when the reply carried no value.
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Delegate type of LicenseRemainingCompleted.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.1433")>  _
    Public Delegate Sub LicenseRemainingCompletedEventHandler(ByVal sender As Object, ByVal e As LicenseRemainingCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.1433"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class LicenseRemainingCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Holds the results of the LicenseRemaining call, set once in the constructor.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Still text; a handler must parse it before using it as a count.
        ''' </summary>
        Public ReadOnly Property Result() As String
            Get
                ' A cancelled call makes this throw even when Error is Nothing.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Delegate type of isExpiredCompleted, with the same lowercase first letter as the event.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.1433")>  _
    Public Delegate Sub isExpiredCompletedEventHandler(ByVal sender As Object, ByVal e As isExpiredCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.1433"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class isExpiredCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Holds the isExpired results; only element 0 is read.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Returns text, not a Boolean, in line with the blocking isExpired.
        ''' </summary>
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' Only reached when the call neither failed nor was cancelled.
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Delegate type of GetExpirationCompleted.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.1433")>  _
    Public Delegate Sub GetExpirationCompletedEventHandler(ByVal sender As Object, ByVal e As GetExpirationCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.1433"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class GetExpirationCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Holds the GetExpiration results; element 0 is the expiry text.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' The expiry is returned as text; date parsing is left to the handler.
        ''' </summary>
        Public ReadOnly Property Result() As String
            Get
                ' A failed call surfaces here as a TargetInvocationException whose InnerException
                ' is the original error.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Delegate type of DaysRemainingCompleted.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.1433")>  _
    Public Delegate Sub DaysRemainingCompletedEventHandler(ByVal sender As Object, ByVal e As DaysRemainingCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.1433"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class DaysRemainingCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' Friend constructor, called only with the values copied out of InvokeCompletedEventArgs.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Returns the day count as text; the handler converts it.
        ''' </summary>
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' Nothing here if the reply carried no value, which a numeric parse must allow
                ' for.
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Delegate type of IsProductValidCompleted.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.1433")>  _
    Public Delegate Sub IsProductValidCompletedEventHandler(ByVal sender As Object, ByVal e As IsProductValidCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.1433"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class IsProductValidCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Element 0 holds the boxed Boolean reply for IsProductValid.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Unlike most args in this namespace, Result here is a Boolean.
        ''' </summary>
        Public ReadOnly Property Result() As Boolean
            Get
                ' The failure check comes first, so a failed call throws instead of reading as
                ' False.
                Me.RaiseExceptionIfNecessary
                ' A success whose reply has no value converts to False here, the same as an
                ' explicit False.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Delegate type of LocateCustomerCompleted.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.1433")>  _
    Public Delegate Sub LocateCustomerCompletedEventHandler(ByVal sender As Object, ByVal e As LocateCustomerCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.1433"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class LocateCustomerCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Element 0 holds the boxed Boolean reply for LocateCustomer.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Boolean Result, converted the same way as in the blocking LocateCustomer.
        ''' </summary>
        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                ' Nothing converts to False, so a missing answer reads as not found.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Delegate type of IsFirstTimeCompleted.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.1433")>  _
    Public Delegate Sub IsFirstTimeCompletedEventHandler(ByVal sender As Object, ByVal e As IsFirstTimeCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.1433"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class IsFirstTimeCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' Stores the results for later reads; the base class stores the rest.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Text reply; a handler compares it itself rather than getting a Boolean.
        ''' </summary>
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Delegate type of CheckStatusCompleted.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.1433")>  _
    Public Delegate Sub CheckStatusCompletedEventHandler(ByVal sender As Object, ByVal e As CheckStatusCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.1433"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class CheckStatusCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Holds the CheckStatus results; element 0 is the status text.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Returns the status text as the service sent it.
        ''' </summary>
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' Reached only after the failure and cancellation checks pass.
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Delegate type of HowManyTempDaysCompleted.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.1433")>  _
    Public Delegate Sub HowManyTempDaysCompletedEventHandler(ByVal sender As Object, ByVal e As HowManyTempDaysCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.1433"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class HowManyTempDaysCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' Friend, like every constructor of these args classes, so callers outside this assembly
        ''' cannot fabricate a completion.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Trial length as text; a handler parses it before using it as a number.
        ''' </summary>
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Delegate type of CustomerNameCompleted.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.1433")>  _
    Public Delegate Sub CustomerNameCompletedEventHandler(ByVal sender As Object, ByVal e As CustomerNameCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.1433"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class CustomerNameCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Holds the CustomerName results; element 0 is the name text.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Returns the name, or Nothing when the reply carried no value.
        ''' </summary>
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' Only reached for a successful call.
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Delegate type of RegisterCompleted, distinct from the Register_T one below.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.1433")>  _
    Public Delegate Sub RegisterCompletedEventHandler(ByVal sender As Object, ByVal e As RegisterCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.1433"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class RegisterCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' Built only by OnRegisterOperationCompleted in the proxy.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' The reply text of the Register operation.
        ''' </summary>
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' Element 0 is the only result because Register has no ByRef parameters.
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Delegate type of Register_TCompleted; a Register handler cannot be attached here because its
    ''' args type differs.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.1433")>  _
    Public Delegate Sub Register_TCompletedEventHandler(ByVal sender As Object, ByVal e As Register_TCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.1433"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class Register_TCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' Built only by OnRegister_TOperationCompleted in the proxy.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' The reply text of the Register_T operation.
        ''' </summary>
        Public ReadOnly Property Result() As String
            Get
                ' Throws for a failed or cancelled call before the reply is read.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Delegate type of UpdateStatusInfoCompleted.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.1433")>  _
    Public Delegate Sub UpdateStatusInfoCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateStatusInfoCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.1433"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class UpdateStatusInfoCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Holds the UpdateStatusInfo results; element 0 is the reply text.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' The reply text of UpdateStatusInfo, returned as the service sent it.
        ''' </summary>
        Public ReadOnly Property Result() As String
            Get
                ' Error is checked before Cancelled, so a call that both failed and was cancelled
                ' throws the wrapped error.
                Me.RaiseExceptionIfNecessary
                ' Reached only for a successful call; the value may be Nothing if the reply
                ' carried none.
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
End Namespace

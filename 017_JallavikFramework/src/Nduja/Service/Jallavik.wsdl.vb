' Wraps the jallavikwsdlPortType service contract in a WCF client class. Its seventeen operations
' all take strings and return one string, and each can be called as a blocking call, as a
' Begin/End pair, or as an event-based XAsync call. The blocking and Begin/End methods pass their
' arguments straight to the Channel that ClientBase supplies, in the order the contract uses. An
' XAsync call stores three delegates in fields on first use and then lets ClientBase.InvokeAsync
' drive two private adapters: OnBeginX unpacks an Object array into the public BeginX, and OnEndX
' wraps EndX's string in a one-element array. InvokeAsync then posts OnXCompleted through the
' synchronization context captured at the start, and that method raises the XCompleted event. The
' channel and the cached delegate fields are the shared state, so handlers must be attached before
' the XAsync reply is posted, and each EndX needs the IAsyncResult from its own BeginX.
Imports System.ComponentModel
Imports System.ServiceModel

Namespace Jallavik.Framework.Nduja.Service
    
    ''' <summary>
    ''' Typed client over the jallavikwsdlPortType contract. Each operation can be called four ways:
    ''' a blocking call, a Begin/End pair, or an XAsync method that reports through the XCompleted
    ''' event. Private adapter methods let ClientBase.InvokeAsync drive the Begin/End pair. Every
    ''' operation takes and returns plain strings, so the compiler cannot catch arguments passed in
    ''' the wrong position; the order in every call must follow the contract. After a communication
    ''' error the channel enters the Faulted state and every later call on this instance fails, so
    ''' the instance must be aborted and a new one created. DebuggerStepThrough makes the debugger
    ''' step over these members.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
    Public Class jallavikwsdlPortTypeClient
        Inherits System.ServiceModel.ClientBase(Of Jallavik.Framework.Nduja.Service.jallavikwsdlPortType)
        Implements Jallavik.Framework.Nduja.Service.jallavikwsdlPortType
        
        ''' <summary>
        ''' Adapter delegates for InvokeAsync, one Begin/End/Completed triple per operation. They
        ''' start as Nothing, are filled by the first XAsync call of their operation, and are then
        ''' reused for the life of the instance.
        ''' </summary>
        Private onBeginhelloDelegate As BeginOperationDelegate
        
        ''' <summary>
        ''' Set to AddressOf OnEndhello on the first helloAsync call. InvokeAsync runs it once the
        ''' call finishes, and the array it returns becomes the Results that the completed handler
        ''' sees.
        ''' </summary>
        Private onEndhelloDelegate As EndOperationDelegate
        
        ''' <summary>
        ''' Typed as SendOrPostCallback because InvokeAsync does not call it directly. It posts it
        ''' through the synchronization context captured when helloAsync started.
        ''' </summary>
        Private onhelloCompletedDelegate As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The same pattern repeats for every remaining operation: a Begin, an End and a Completed
        ''' field named after it. Only that operation's XAsync overload that takes userState reads
        ''' or writes them.
        ''' </summary>
        Private onBeginDOWNLOAD_NDUJA_001Delegate As BeginOperationDelegate
        
        Private onEndDOWNLOAD_NDUJA_001Delegate As EndOperationDelegate
        
        Private onDOWNLOAD_NDUJA_001CompletedDelegate As System.Threading.SendOrPostCallback
        
        Private onBeginGET_LICENSE_LIST_001Delegate As BeginOperationDelegate
        
        Private onEndGET_LICENSE_LIST_001Delegate As EndOperationDelegate
        
        Private onGET_LICENSE_LIST_001CompletedDelegate As System.Threading.SendOrPostCallback
        
        Private onBeginGET_STATUS_001Delegate As BeginOperationDelegate
        
        Private onEndGET_STATUS_001Delegate As EndOperationDelegate
        
        Private onGET_STATUS_001CompletedDelegate As System.Threading.SendOrPostCallback
        
        Private onBeginREVOKE_LICENSE_001Delegate As BeginOperationDelegate
        
        Private onEndREVOKE_LICENSE_001Delegate As EndOperationDelegate
        
        Private onREVOKE_LICENSE_001CompletedDelegate As System.Threading.SendOrPostCallback
        
        Private onBeginCHECK_UPDATES_001Delegate As BeginOperationDelegate
        
        Private onEndCHECK_UPDATES_001Delegate As EndOperationDelegate
        
        Private onCHECK_UPDATES_001CompletedDelegate As System.Threading.SendOrPostCallback
        
        Private onBeginGET_UPDATE_001Delegate As BeginOperationDelegate
        
        Private onEndGET_UPDATE_001Delegate As EndOperationDelegate
        
        Private onGET_UPDATE_001CompletedDelegate As System.Threading.SendOrPostCallback
        
        Private onBeginUPDATE_NDUJA_001Delegate As BeginOperationDelegate
        
        Private onEndUPDATE_NDUJA_001Delegate As EndOperationDelegate
        
        Private onUPDATE_NDUJA_001CompletedDelegate As System.Threading.SendOrPostCallback
        
        Private onBeginCOPY_LICENSE_001Delegate As BeginOperationDelegate
        
        Private onEndCOPY_LICENSE_001Delegate As EndOperationDelegate
        
        Private onCOPY_LICENSE_001CompletedDelegate As System.Threading.SendOrPostCallback
        
        Private onBeginCHECK_VALID_UPDATE_001Delegate As BeginOperationDelegate
        
        Private onEndCHECK_VALID_UPDATE_001Delegate As EndOperationDelegate
        
        Private onCHECK_VALID_UPDATE_001CompletedDelegate As System.Threading.SendOrPostCallback
        
        Private onBeginCHECK_EMAIL_001Delegate As BeginOperationDelegate
        
        Private onEndCHECK_EMAIL_001Delegate As EndOperationDelegate
        
        Private onCHECK_EMAIL_001CompletedDelegate As System.Threading.SendOrPostCallback
        
        Private onBeginINSERT_USER_001Delegate As BeginOperationDelegate
        
        Private onEndINSERT_USER_001Delegate As EndOperationDelegate
        
        Private onINSERT_USER_001CompletedDelegate As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The _002 operations have triples of their own and share no field with the _001 operation
        ''' of similar name, so starting one never reuses the other's adapters.
        ''' </summary>
        Private onBeginGET_LICENSE_LIST_002Delegate As BeginOperationDelegate
        
        Private onEndGET_LICENSE_LIST_002Delegate As EndOperationDelegate
        
        Private onGET_LICENSE_LIST_002CompletedDelegate As System.Threading.SendOrPostCallback
        
        Private onBeginCHECK_UPDATES_002Delegate As BeginOperationDelegate
        
        Private onEndCHECK_UPDATES_002Delegate As EndOperationDelegate
        
        Private onCHECK_UPDATES_002CompletedDelegate As System.Threading.SendOrPostCallback
        
        Private onBeginGET_UPDATE_002Delegate As BeginOperationDelegate
        
        Private onEndGET_UPDATE_002Delegate As EndOperationDelegate
        
        Private onGET_UPDATE_002CompletedDelegate As System.Threading.SendOrPostCallback
        
        Private onBeginZZZ_NDUJA_001Delegate As BeginOperationDelegate
        
        Private onEndZZZ_NDUJA_001Delegate As EndOperationDelegate
        
        Private onZZZ_NDUJA_001CompletedDelegate As System.Threading.SendOrPostCallback
        
        Private onBeginNDUJA_RELOAD_001Delegate As BeginOperationDelegate
        
        Private onEndNDUJA_RELOAD_001Delegate As EndOperationDelegate
        
        ''' <summary>
        ''' Last triple. Adding an operation means adding a triple here together with its event, its
        ''' Begin/End methods, its two adapters, its completion method and both XAsync overloads,
        ''' all spelled with the same operation name.
        ''' </summary>
        Private onNDUJA_RELOAD_001CompletedDelegate As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Uses the single client endpoint in configuration whose contract is jallavikwsdlPortType.
        ''' WCF throws InvalidOperationException when there is no such endpoint or more than one.
        ''' </summary>
        Public Sub New()
            ' The channel is not created here. ClientBase builds it on the first use of Channel,
            ' so connection errors first show at the first operation call, not in the constructor.
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' Selects the client endpoint element with this name from configuration; the name must
        ''' match exactly.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String)
            ' A name with no matching endpoint element makes this constructor throw, so a mistyped
            ' name fails at construction rather than at the first operation call.
            MyBase.New(endpointConfigurationName)
        End Sub
        
        ''' <summary>
        ''' Binding and behaviours come from the named configuration endpoint, while this address
        ''' replaces the configured one. The string must be a valid absolute URI.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As String)
            ' Lets one configured binding serve several servers, with one client instance per
            ' address. For this instance the configured address is not used at all.
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Same as the string form, but takes an EndpointAddress, which can also carry identity and
        ''' headers.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            ' Use this form when the address needs an identity or extra headers; the binding and
            ' behaviours still come from the named configuration endpoint.
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Builds the client without reading configuration; the binding and address given here are
        ''' the only settings.
        ''' </summary>
        Public Sub New(ByVal binding As System.ServiceModel.Channels.Binding, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            ' Nothing from the configuration file fills in missing settings, so this binding must
            ' match what the service expects, for example the same message encoding and security
            ' mode.
            MyBase.New(binding, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' One completion event per operation. Each fires only for calls started through the
        ''' matching XAsync method, never for blocking calls or Begin/End pairs.
        ''' </summary>
        Public Event helloCompleted As System.EventHandler(Of helloCompletedEventArgs)
        
        ''' <summary>
        ''' The backing field is tested only when the completion runs. A handler attached after
        ''' DOWNLOAD_NDUJA_001Async returns, but before the reply is posted, still receives that
        ''' call's outcome.
        ''' </summary>
        Public Event DOWNLOAD_NDUJA_001Completed As System.EventHandler(Of DOWNLOAD_NDUJA_001CompletedEventArgs)
        
        ''' <summary>
        ''' A failed call raises this event too, with the exception in Error, so handlers should
        ''' test Error before reading any result.
        ''' </summary>
        Public Event GET_LICENSE_LIST_001Completed As System.EventHandler(Of GET_LICENSE_LIST_001CompletedEventArgs)
        
        Public Event GET_STATUS_001Completed As System.EventHandler(Of GET_STATUS_001CompletedEventArgs)
        
        Public Event REVOKE_LICENSE_001Completed As System.EventHandler(Of REVOKE_LICENSE_001CompletedEventArgs)
        
        Public Event CHECK_UPDATES_001Completed As System.EventHandler(Of CHECK_UPDATES_001CompletedEventArgs)
        
        Public Event GET_UPDATE_001Completed As System.EventHandler(Of GET_UPDATE_001CompletedEventArgs)
        
        Public Event UPDATE_NDUJA_001Completed As System.EventHandler(Of UPDATE_NDUJA_001CompletedEventArgs)
        
        Public Event COPY_LICENSE_001Completed As System.EventHandler(Of COPY_LICENSE_001CompletedEventArgs)
        
        Public Event CHECK_VALID_UPDATE_001Completed As System.EventHandler(Of CHECK_VALID_UPDATE_001CompletedEventArgs)
        
        Public Event CHECK_EMAIL_001Completed As System.EventHandler(Of CHECK_EMAIL_001CompletedEventArgs)
        
        Public Event INSERT_USER_001Completed As System.EventHandler(Of INSERT_USER_001CompletedEventArgs)
        
        ''' <summary>
        ''' Separate from GET_LICENSE_LIST_001Completed; a handler attached there never receives the
        ''' outcome of GET_LICENSE_LIST_002Async.
        ''' </summary>
        Public Event GET_LICENSE_LIST_002Completed As System.EventHandler(Of GET_LICENSE_LIST_002CompletedEventArgs)
        
        Public Event CHECK_UPDATES_002Completed As System.EventHandler(Of CHECK_UPDATES_002CompletedEventArgs)
        
        Public Event GET_UPDATE_002Completed As System.EventHandler(Of GET_UPDATE_002CompletedEventArgs)
        
        Public Event ZZZ_NDUJA_001Completed As System.EventHandler(Of ZZZ_NDUJA_001CompletedEventArgs)
        
        ''' <summary>
        ''' If the last handler is removed with RemoveHandler while a call is in flight, the
        ''' completion method finds nothing attached and that call's outcome is dropped.
        ''' </summary>
        Public Event NDUJA_RELOAD_001Completed As System.EventHandler(Of NDUJA_RELOAD_001CompletedEventArgs)
        
        ''' <summary>
        ''' Blocking call, so the calling thread waits for the whole round trip. The first use of
        ''' Channel opens the client if it has not been opened. Communication failures and SOAP
        ''' faults arrive as exceptions, not in the returned string. Unlike every other operation
        ''' here, this one takes no authentication string.
        ''' </summary>
        Public Function hello(ByVal name As String) As String Implements Jallavik.Framework.Nduja.Service.jallavikwsdlPortType.hello
            ' Channel is the typed proxy held by ClientBase. The blocking and Begin/End methods of
            ' every operation forward to it with their arguments in contract order and add no
            ' logic of their own.
            Return MyBase.Channel.hello(name)
        End Function
        
        ''' <summary>
        ''' Starts the call without blocking. Each IAsyncResult returned must be passed to Endhello
        ''' exactly once, or the outcome, including any error, is never observed. EditorBrowsable
        ''' Advanced hides it from the default IntelliSense list.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function Beginhello(ByVal name As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements Jallavik.Framework.Nduja.Service.jallavikwsdlPortType.Beginhello
            ' callback runs when the reply arrives, on a thread chosen by the channel rather than
            ' the caller's thread. asyncState comes back as the AsyncState of the returned
            ' IAsyncResult.
            Return MyBase.Channel.Beginhello(name, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Blocks until the call started by Beginhello finishes and rethrows any error from it. The
        ''' result must come from Beginhello on this same client.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function Endhello(ByVal result As System.IAsyncResult) As String Implements Jallavik.Framework.Nduja.Service.jallavikwsdlPortType.Endhello
            ' When called from inside the callback given to Beginhello, this returns without
            ' waiting, because the call has already finished by then.
            Return MyBase.Channel.Endhello(result)
        End Function
        
        ''' <summary>
        ''' Adapter for InvokeAsync that unpacks the argument array built in helloAsync. Positions
        ''' here and in that array must match; every element is a String, so a swapped order passes
        ''' the wrong values without any error.
        ''' </summary>
        Private Function OnBeginhello(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' CType leaves a Nothing element as Nothing, so a name of Nothing passes through
            ' unchanged instead of failing here.
            Dim name As String = CType(inValues(0),String)
            ' Going through the public Beginhello means the event-based path and the Begin/End
            ' path reach the channel by the same route.
            Return Me.Beginhello(name, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Adapter for InvokeAsync that wraps the single return value in a one-element array. The
        ''' completed event arguments receive this array as e.Results, so the value sits at index 0.
        ''' </summary>
        Private Function OnEndhello(ByVal result As System.IAsyncResult) As Object()
            ' If the call failed, Endhello throws here. InvokeAsync catches that exception and
            ' hands it to OnhelloCompleted as Error, so it never reaches helloAsync's caller.
            Dim retVal As String = Me.Endhello(result)
            ' For a reply of "hi", this returns an array of length 1 with "hi" at index 0.
            Return New Object() {retVal}
        End Function
        
        ''' <summary>
        ''' Runs through the synchronization context captured when helloAsync was called, so with a
        ''' UI context the handlers run on the UI thread. The state is the
        ''' InvokeAsyncCompletedEventArgs that InvokeAsync builds.
        ''' </summary>
        Private Sub OnhelloCompleted(ByVal state As Object)
            ' helloCompletedEvent is the hidden backing field of the event. With no handler
            ' attached the outcome is dropped, including any error, so a caller that needs the
            ' result must attach a handler before calling helloAsync.
            If (Not (Me.helloCompletedEvent) Is Nothing) Then
                ' The cast is needed because a SendOrPostCallback receives its state as Object;
                ' the value comes from InvokeAsync as this args type.
                Dim e As System.ServiceModel.ClientBase(Of Jallavik.Framework.Nduja.Service.jallavikwsdlPortType).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of Jallavik.Framework.Nduja.Service.jallavikwsdlPortType).InvokeAsyncCompletedEventArgs)
                ' Error, Cancelled and UserState pass through unchanged. When Error is set, the
                ' results array carries no value.
                RaiseEvent helloCompleted(Me, New helloCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Starts the call with no user state, so handlers see UserState as Nothing.
        ''' </summary>
        Public Sub helloAsync(ByVal name As String)
            ' Passing Nothing keeps a single implementation, so both overloads share the cached
            ' delegates and the same InvokeAsync call.
            Me.helloAsync(name, Nothing)
        End Sub
        
        ''' <summary>
        ''' userState comes back unchanged as UserState in the completed event. A handler uses it to
        ''' tell apart several calls of the same operation running at once on this client.
        ''' </summary>
        Public Sub helloAsync(ByVal name As String, ByVal userState As Object)
            ' Each delegate is created on first use and cached in its field, so later calls reuse
            ' it instead of allocating a new one.
            If (Me.onBeginhelloDelegate Is Nothing) Then
                ' AddressOf on an instance method binds the delegate to Me, so a pending call
                ' keeps this client instance reachable until it completes.
                Me.onBeginhelloDelegate = AddressOf Me.OnBeginhello
            End If
            If (Me.onEndhelloDelegate Is Nothing) Then
                Me.onEndhelloDelegate = AddressOf Me.OnEndhello
            End If
            If (Me.onhelloCompletedDelegate Is Nothing) Then
                Me.onhelloCompletedDelegate = AddressOf Me.OnhelloCompleted
            End If
            ' Returns at once. InvokeAsync calls OnBeginhello with the array and OnEndhello when
            ' the reply arrives. It then posts OnhelloCompleted with either the results or the
            ' error.
            MyBase.InvokeAsync(Me.onBeginhelloDelegate, New Object() {name}, Me.onEndhelloDelegate, Me.onhelloCompletedDelegate, userState)
        End Sub
        
        ''' <summary>
        ''' Sends authentication, accesscode and computerdata in that order. Blocking and error
        ''' behaviour follow hello: failures throw, and success returns a single string.
        ''' </summary>
        Public Function DOWNLOAD_NDUJA_001(ByVal authentication As String, ByVal accesscode As String, ByVal computerdata As String) As String Implements Jallavik.Framework.Nduja.Service.jallavikwsdlPortType.DOWNLOAD_NDUJA_001
            ' The calling thread is held until the reply arrives. If that takes longer than the
            ' binding's send timeout, WCF throws TimeoutException instead of returning.
            Return MyBase.Channel.DOWNLOAD_NDUJA_001(authentication, accesscode, computerdata)
        End Function
        
        ''' <summary>
        ''' callback and asyncState always come after the operation's own strings. The End method
        ''' below must be called with the IAsyncResult this returns.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function BeginDOWNLOAD_NDUJA_001(ByVal authentication As String, ByVal accesscode As String, ByVal computerdata As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements Jallavik.Framework.Nduja.Service.jallavikwsdlPortType.BeginDOWNLOAD_NDUJA_001
            ' When callback is used, EndDOWNLOAD_NDUJA_001 must still be called, inside the
            ' callback or later, to obtain the string or the error.
            Return MyBase.Channel.BeginDOWNLOAD_NDUJA_001(authentication, accesscode, computerdata, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Returns the same string the blocking call would, or throws the same exceptions; only the
        ''' moment of waiting differs.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function EndDOWNLOAD_NDUJA_001(ByVal result As System.IAsyncResult) As String Implements Jallavik.Framework.Nduja.Service.jallavikwsdlPortType.EndDOWNLOAD_NDUJA_001
            Return MyBase.Channel.EndDOWNLOAD_NDUJA_001(result)
        End Function
        
        ''' <summary>
        ''' Private and reached only through onBeginDOWNLOAD_NDUJA_001Delegate. InvokeAsync is
        ''' therefore its only caller, and inValues is always the array built in
        ''' DOWNLOAD_NDUJA_001Async.
        ''' </summary>
        Private Function OnBeginDOWNLOAD_NDUJA_001(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Index 0 is authentication, 1 is accesscode and 2 is computerdata, matching the array
            ' built in DOWNLOAD_NDUJA_001Async.
            Dim authentication As String = CType(inValues(0),String)
            ' Example: DOWNLOAD_NDUJA_001Async("a", "c", "d") builds {"a", "c", "d"}, so
            ' accesscode here is "c" and computerdata on the next line is "d".
            Dim accesscode As String = CType(inValues(1),String)
            Dim computerdata As String = CType(inValues(2),String)
            Return Me.BeginDOWNLOAD_NDUJA_001(authentication, accesscode, computerdata, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Same shape as OnEndhello. An exception from the End call leaves this method and reaches
        ''' the DOWNLOAD_NDUJA_001Completed handler as Error, not the original caller.
        ''' </summary>
        Private Function OnEndDOWNLOAD_NDUJA_001(ByVal result As System.IAsyncResult) As Object()
            Dim retVal As String = Me.EndDOWNLOAD_NDUJA_001(result)
            Return New Object() {retVal}
        End Function
        
        ''' <summary>
        ''' Because this is posted rather than called, a handler can update controls owned by the
        ''' thread that started the call, provided that thread had a synchronization context, such
        ''' as a UI one.
        ''' </summary>
        Private Sub OnDOWNLOAD_NDUJA_001Completed(ByVal state As Object)
            ' As with hello, no attached handler means the result and any error are discarded.
            If (Not (Me.DOWNLOAD_NDUJA_001CompletedEvent) Is Nothing) Then
                Dim e As System.ServiceModel.ClientBase(Of Jallavik.Framework.Nduja.Service.jallavikwsdlPortType).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of Jallavik.Framework.Nduja.Service.jallavikwsdlPortType).InvokeAsyncCompletedEventArgs)
                ' Passing Me as the sender lets one handler serve several client instances and
                ' tell them apart.
                RaiseEvent DOWNLOAD_NDUJA_001Completed(Me, New DOWNLOAD_NDUJA_001CompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Calls started through this overload all carry UserState Nothing, so the handler cannot
        ''' tell apart two of them that run at once.
        ''' </summary>
        Public Sub DOWNLOAD_NDUJA_001Async(ByVal authentication As String, ByVal accesscode As String, ByVal computerdata As String)
            Me.DOWNLOAD_NDUJA_001Async(authentication, accesscode, computerdata, Nothing)
        End Sub
        
        ''' <summary>
        ''' Returns before the reply arrives. Errors raised while starting or finishing the call
        ''' reach DOWNLOAD_NDUJA_001Completed as Error and are not thrown from here.
        ''' </summary>
        Public Sub DOWNLOAD_NDUJA_001Async(ByVal authentication As String, ByVal accesscode As String, ByVal computerdata As String, ByVal userState As Object)
            ' How the caching plays out: on a fresh client the first call finds all three fields
            ' Nothing and assigns them. A second call finds none of them Nothing and allocates no
            ' delegates.
            If (Me.onBeginDOWNLOAD_NDUJA_001Delegate Is Nothing) Then
                Me.onBeginDOWNLOAD_NDUJA_001Delegate = AddressOf Me.OnBeginDOWNLOAD_NDUJA_001
            End If
            If (Me.onEndDOWNLOAD_NDUJA_001Delegate Is Nothing) Then
                Me.onEndDOWNLOAD_NDUJA_001Delegate = AddressOf Me.OnEndDOWNLOAD_NDUJA_001
            End If
            If (Me.onDOWNLOAD_NDUJA_001CompletedDelegate Is Nothing) Then
                Me.onDOWNLOAD_NDUJA_001CompletedDelegate = AddressOf Me.OnDOWNLOAD_NDUJA_001Completed
            End If
            ' Array order must match the indexes read in OnBeginDOWNLOAD_NDUJA_001.
            MyBase.InvokeAsync(Me.onBeginDOWNLOAD_NDUJA_001Delegate, New Object() {authentication, accesscode, computerdata}, Me.onEndDOWNLOAD_NDUJA_001Delegate, Me.onDOWNLOAD_NDUJA_001CompletedDelegate, userState)
        End Sub
        
        ''' <summary>
        ''' Takes authentication and accesscode only. GET_LICENSE_LIST_002 takes username, password,
        ''' version and computerdata instead of an accesscode.
        ''' </summary>
        Public Function GET_LICENSE_LIST_001(ByVal authentication As String, ByVal accesscode As String) As String Implements Jallavik.Framework.Nduja.Service.jallavikwsdlPortType.GET_LICENSE_LIST_001
            ' Because the calling thread is held for the whole round trip, calling this from a UI
            ' thread freezes the interface until the reply or the timeout.
            ' GET_LICENSE_LIST_001Async avoids that.
            Return MyBase.Channel.GET_LICENSE_LIST_001(authentication, accesscode)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function BeginGET_LICENSE_LIST_001(ByVal authentication As String, ByVal accesscode As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements Jallavik.Framework.Nduja.Service.jallavikwsdlPortType.BeginGET_LICENSE_LIST_001
            ' If the channel finishes synchronously, callback can run before this method returns,
            ' and the IAsyncResult reports CompletedSynchronously as True.
            Return MyBase.Channel.BeginGET_LICENSE_LIST_001(authentication, accesscode, callback, asyncState)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function EndGET_LICENSE_LIST_001(ByVal result As System.IAsyncResult) As String Implements Jallavik.Framework.Nduja.Service.jallavikwsdlPortType.EndGET_LICENSE_LIST_001
            ' Pass only the IAsyncResult from BeginGET_LICENSE_LIST_001 on this same client. A
            ' result from another Begin method does not belong to this operation.
            Return MyBase.Channel.EndGET_LICENSE_LIST_001(result)
        End Function
        
        Private Function OnBeginGET_LICENSE_LIST_001(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Index 0 is authentication and 1 is accesscode, matching the array in
            ' GET_LICENSE_LIST_001Async.
            Dim authentication As String = CType(inValues(0),String)
            ' Example: GET_LICENSE_LIST_001Async("a", "c") gives {"a", "c"}, so this line reads
            ' "c". If that array were cut to one element, this line would throw
            ' IndexOutOfRangeException.
            Dim accesscode As String = CType(inValues(1),String)
            Return Me.BeginGET_LICENSE_LIST_001(authentication, accesscode, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' The array returned here is what e.Results holds in the GET_LICENSE_LIST_001Completed
        ''' handler, so the handler's result is whatever sits at index 0.
        ''' </summary>
        Private Function OnEndGET_LICENSE_LIST_001(ByVal result As System.IAsyncResult) As Object()
            Dim retVal As String = Me.EndGET_LICENSE_LIST_001(result)
            Return New Object() {retVal}
        End Function
        
        ''' <summary>
        ''' RaiseEvent in Visual Basic already does nothing when no handler is attached, so this
        ''' test only saves the cast and the allocation of the args object.
        ''' </summary>
        Private Sub OnGET_LICENSE_LIST_001Completed(ByVal state As Object)
            If (Not (Me.GET_LICENSE_LIST_001CompletedEvent) Is Nothing) Then
                Dim e As System.ServiceModel.ClientBase(Of Jallavik.Framework.Nduja.Service.jallavikwsdlPortType).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of Jallavik.Framework.Nduja.Service.jallavikwsdlPortType).InvokeAsyncCompletedEventArgs)
                RaiseEvent GET_LICENSE_LIST_001Completed(Me, New GET_LICENSE_LIST_001CompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
            End If
        End Sub
        
        Public Sub GET_LICENSE_LIST_001Async(ByVal authentication As String, ByVal accesscode As String)
            Me.GET_LICENSE_LIST_001Async(authentication, accesscode, Nothing)
        End Sub
        
        ''' <summary>
        ''' The three delegate fields tested below belong to this operation alone, so starting it
        ''' does not disturb calls of other operations already in flight on the client.
        ''' </summary>
        Public Sub GET_LICENSE_LIST_001Async(ByVal authentication As String, ByVal accesscode As String, ByVal userState As Object)
            If (Me.onBeginGET_LICENSE_LIST_001Delegate Is Nothing) Then
                Me.onBeginGET_LICENSE_LIST_001Delegate = AddressOf Me.OnBeginGET_LICENSE_LIST_001
            End If
            If (Me.onEndGET_LICENSE_LIST_001Delegate Is Nothing) Then
                Me.onEndGET_LICENSE_LIST_001Delegate = AddressOf Me.OnEndGET_LICENSE_LIST_001
            End If
            If (Me.onGET_LICENSE_LIST_001CompletedDelegate Is Nothing) Then
                Me.onGET_LICENSE_LIST_001CompletedDelegate = AddressOf Me.OnGET_LICENSE_LIST_001Completed
            End If
            ' Two-element array whose order must match OnBeginGET_LICENSE_LIST_001.
            MyBase.InvokeAsync(Me.onBeginGET_LICENSE_LIST_001Delegate, New Object() {authentication, accesscode}, Me.onEndGET_LICENSE_LIST_001Delegate, Me.onGET_LICENSE_LIST_001CompletedDelegate, userState)
        End Sub
        
        ''' <summary>
        ''' Sends authentication, licensekey and version in that order. version is passed as a
        ''' string with no checking on this side.
        ''' </summary>
        Public Function GET_STATUS_001(ByVal authentication As String, ByVal licensekey As String, ByVal version As String) As String Implements Jallavik.Framework.Nduja.Service.jallavikwsdlPortType.GET_STATUS_001
            ' The reply comes back as one string and is not parsed here; any structure inside it
            ' is for the caller to interpret.
            Return MyBase.Channel.GET_STATUS_001(authentication, licensekey, version)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function BeginGET_STATUS_001(ByVal authentication As String, ByVal licensekey As String, ByVal version As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements Jallavik.Framework.Nduja.Service.jallavikwsdlPortType.BeginGET_STATUS_001
            ' Several BeginGET_STATUS_001 calls may be outstanding at once on one client. Each is
            ' tracked by its own IAsyncResult and needs its own End call.
            Return MyBase.Channel.BeginGET_STATUS_001(authentication, licensekey, version, callback, asyncState)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function EndGET_STATUS_001(ByVal result As System.IAsyncResult) As String Implements Jallavik.Framework.Nduja.Service.jallavikwsdlPortType.EndGET_STATUS_001
            ' Rethrows, on the thread that calls it, the fault or communication error raised for
            ' the call started by BeginGET_STATUS_001.
            Return MyBase.Channel.EndGET_STATUS_001(result)
        End Function
        
        Private Function OnBeginGET_STATUS_001(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Index 0 is authentication, 1 is licensekey and 2 is version, matching the array in
            ' GET_STATUS_001Async.
            Dim authentication As String = CType(inValues(0),String)
            Dim licensekey As String = CType(inValues(1),String)
            ' Example: GET_STATUS_001Async("a", "k", "v") gives {"a", "k", "v"}. Index 1 feeds
            ' licensekey and index 2 feeds version, so swapping those two entries in the builder
            ' would send the version as the key.
            Dim version As String = CType(inValues(2),String)
            Return Me.BeginGET_STATUS_001(authentication, licensekey, version, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' The string is placed in an Object array. A reply of Nothing still gives a one-element
        ''' array, with Nothing at index 0.
        ''' </summary>
        Private Function OnEndGET_STATUS_001(ByVal result As System.IAsyncResult) As Object()
            Dim retVal As String = Me.EndGET_STATUS_001(result)
            Return New Object() {retVal}
        End Function
        
        Private Sub OnGET_STATUS_001Completed(ByVal state As Object)
            If (Not (Me.GET_STATUS_001CompletedEvent) Is Nothing) Then
                Dim e As System.ServiceModel.ClientBase(Of Jallavik.Framework.Nduja.Service.jallavikwsdlPortType).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of Jallavik.Framework.Nduja.Service.jallavikwsdlPortType).InvokeAsyncCompletedEventArgs)
                ' UserState is the object given to the four-argument GET_STATUS_001Async, or
                ' Nothing when the three-argument form started the call.
                RaiseEvent GET_STATUS_001Completed(Me, New GET_STATUS_001CompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
            End If
        End Sub
        
        Public Sub GET_STATUS_001Async(ByVal authentication As String, ByVal licensekey As String, ByVal version As String)
            Me.GET_STATUS_001Async(authentication, licensekey, version, Nothing)
        End Sub
        
        ''' <summary>
        ''' Several status checks can run at once on one client, and their replies may arrive in any
        ''' order. Give each call a distinct userState so each reply can be matched to its request.
        ''' </summary>
        Public Sub GET_STATUS_001Async(ByVal authentication As String, ByVal licensekey As String, ByVal version As String, ByVal userState As Object)
            If (Me.onBeginGET_STATUS_001Delegate Is Nothing) Then
                Me.onBeginGET_STATUS_001Delegate = AddressOf Me.OnBeginGET_STATUS_001
            End If
            If (Me.onEndGET_STATUS_001Delegate Is Nothing) Then
                Me.onEndGET_STATUS_001Delegate = AddressOf Me.OnEndGET_STATUS_001
            End If
            If (Me.onGET_STATUS_001CompletedDelegate Is Nothing) Then
                Me.onGET_STATUS_001CompletedDelegate = AddressOf Me.OnGET_STATUS_001Completed
            End If
            ' Array order must match the indexes read in OnBeginGET_STATUS_001.
            MyBase.InvokeAsync(Me.onBeginGET_STATUS_001Delegate, New Object() {authentication, licensekey, version}, Me.onEndGET_STATUS_001Delegate, Me.onGET_STATUS_001CompletedDelegate, userState)
        End Sub
        
        ''' <summary>
        ''' Sends authentication, licensekey, note and action in that order. note and action are
        ''' both free strings, so swapping them is not detected here.
        ''' </summary>
        Public Function REVOKE_LICENSE_001(ByVal authentication As String, ByVal licensekey As String, ByVal note As String, ByVal action As String) As String Implements Jallavik.Framework.Nduja.Service.jallavikwsdlPortType.REVOKE_LICENSE_001
            ' The method keeps no state, so calling it again repeats the whole request; whether a
            ' second call changes anything further is up to the service. Named arguments such as
            ' note:= and action:= guard against mixing up the order.
            Return MyBase.Channel.REVOKE_LICENSE_001(authentication, licensekey, note, action)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function BeginREVOKE_LICENSE_001(ByVal authentication As String, ByVal licensekey As String, ByVal note As String, ByVal action As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements Jallavik.Framework.Nduja.Service.jallavikwsdlPortType.BeginREVOKE_LICENSE_001
            ' callback and asyncState follow the four strings. Nothing is allowed for callback, in
            ' which case the caller waits in EndREVOKE_LICENSE_001 instead.
            Return MyBase.Channel.BeginREVOKE_LICENSE_001(authentication, licensekey, note, action, callback, asyncState)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function EndREVOKE_LICENSE_001(ByVal result As System.IAsyncResult) As String Implements Jallavik.Framework.Nduja.Service.jallavikwsdlPortType.EndREVOKE_LICENSE_001
            Return MyBase.Channel.EndREVOKE_LICENSE_001(result)
        End Function
        
        Private Function OnBeginREVOKE_LICENSE_001(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Index 0 is authentication, 1 is licensekey, 2 is note and 3 is action, matching the
            ' array in REVOKE_LICENSE_001Async.
            Dim authentication As String = CType(inValues(0),String)
            Dim licensekey As String = CType(inValues(1),String)
            Dim note As String = CType(inValues(2),String)
            ' Example: REVOKE_LICENSE_001Async("a", "k", "n", "x") gives {"a", "k", "n", "x"};
            ' index 3 is action, "x", the last of the four.
            Dim action As String = CType(inValues(3),String)
            Return Me.BeginREVOKE_LICENSE_001(authentication, licensekey, note, action, callback, asyncState)
        End Function
        
        Private Function OnEndREVOKE_LICENSE_001(ByVal result As System.IAsyncResult) As Object()
            Dim retVal As String = Me.EndREVOKE_LICENSE_001(result)
            Return New Object() {retVal}
        End Function
        
        Private Sub OnREVOKE_LICENSE_001Completed(ByVal state As Object)
            If (Not (Me.REVOKE_LICENSE_001CompletedEvent) Is Nothing) Then
                Dim e As System.ServiceModel.ClientBase(Of Jallavik.Framework.Nduja.Service.jallavikwsdlPortType).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of Jallavik.Framework.Nduja.Service.jallavikwsdlPortType).InvokeAsyncCompletedEventArgs)
                RaiseEvent REVOKE_LICENSE_001Completed(Me, New REVOKE_LICENSE_001CompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
            End If
        End Sub
        
        Public Sub REVOKE_LICENSE_001Async(ByVal authentication As String, ByVal licensekey As String, ByVal note As String, ByVal action As String)
            Me.REVOKE_LICENSE_001Async(authentication, licensekey, note, action, Nothing)
        End Sub
        
        ''' <summary>
        ''' A caller that must know whether the revoke succeeded has to attach a
        ''' REVOKE_LICENSE_001Completed handler before the reply is posted. This method itself
        ''' reports nothing back.
        ''' </summary>
        Public Sub REVOKE_LICENSE_001Async(ByVal authentication As String, ByVal licensekey As String, ByVal note As String, ByVal action As String, ByVal userState As Object)
            If (Me.onBeginREVOKE_LICENSE_001Delegate Is Nothing) Then
                Me.onBeginREVOKE_LICENSE_001Delegate = AddressOf Me.OnBeginREVOKE_LICENSE_001
            End If
            If (Me.onEndREVOKE_LICENSE_001Delegate Is Nothing) Then
                Me.onEndREVOKE_LICENSE_001Delegate = AddressOf Me.OnEndREVOKE_LICENSE_001
            End If
            If (Me.onREVOKE_LICENSE_001CompletedDelegate Is Nothing) Then
                Me.onREVOKE_LICENSE_001CompletedDelegate = AddressOf Me.OnREVOKE_LICENSE_001Completed
            End If
            ' Four-element array whose order must match OnBeginREVOKE_LICENSE_001.
            MyBase.InvokeAsync(Me.onBeginREVOKE_LICENSE_001Delegate, New Object() {authentication, licensekey, note, action}, Me.onEndREVOKE_LICENSE_001Delegate, Me.onREVOKE_LICENSE_001CompletedDelegate, userState)
        End Sub
        
        ''' <summary>
        ''' Sends authentication, licensekey, version and computerdata in that order.
        ''' CHECK_UPDATES_002 has the same parameter list, but it is a separate contract operation,
        ''' so the two cannot replace each other.
        ''' </summary>
        Public Function CHECK_UPDATES_001(ByVal authentication As String, ByVal licensekey As String, ByVal version As String, ByVal computerdata As String) As String Implements Jallavik.Framework.Nduja.Service.jallavikwsdlPortType.CHECK_UPDATES_001
            ' computerdata comes last here, after version. It takes the same position in
            ' CHECK_UPDATES_002 and GET_UPDATE_002.
            Return MyBase.Channel.CHECK_UPDATES_001(authentication, licensekey, version, computerdata)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function BeginCHECK_UPDATES_001(ByVal authentication As String, ByVal licensekey As String, ByVal version As String, ByVal computerdata As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements Jallavik.Framework.Nduja.Service.jallavikwsdlPortType.BeginCHECK_UPDATES_001
            ' asyncState is not sent to the service. It stays on the client and comes back only
            ' through the IAsyncResult.
            Return MyBase.Channel.BeginCHECK_UPDATES_001(authentication, licensekey, version, computerdata, callback, asyncState)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function EndCHECK_UPDATES_001(ByVal result As System.IAsyncResult) As String Implements Jallavik.Framework.Nduja.Service.jallavikwsdlPortType.EndCHECK_UPDATES_001
            ' End methods return the reply unchanged, so a Nothing from the channel comes back as
            ' Nothing.
            Return MyBase.Channel.EndCHECK_UPDATES_001(result)
        End Function
        
        Private Function OnBeginCHECK_UPDATES_001(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Index 0 is authentication, 1 is licensekey, 2 is version and 3 is computerdata,
            ' matching the array in CHECK_UPDATES_001Async.
            Dim authentication As String = CType(inValues(0),String)
            Dim licensekey As String = CType(inValues(1),String)
            Dim version As String = CType(inValues(2),String)
            ' Example: CHECK_UPDATES_001Async("a", "k", "v", "d") gives {"a", "k", "v", "d"}, so
            ' computerdata here is "d".
            Dim computerdata As String = CType(inValues(3),String)
            Return Me.BeginCHECK_UPDATES_001(authentication, licensekey, version, computerdata, callback, asyncState)
        End Function
        
        Private Function OnEndCHECK_UPDATES_001(ByVal result As System.IAsyncResult) As Object()
            Dim retVal As String = Me.EndCHECK_UPDATES_001(result)
            Return New Object() {retVal}
        End Function
        
        ''' <summary>
        ''' Raised once for each CHECK_UPDATES_001Async call. A handler attached to both this event
        ''' and CHECK_UPDATES_002Completed receives a different args type from each.
        ''' </summary>
        Private Sub OnCHECK_UPDATES_001Completed(ByVal state As Object)
            If (Not (Me.CHECK_UPDATES_001CompletedEvent) Is Nothing) Then
                Dim e As System.ServiceModel.ClientBase(Of Jallavik.Framework.Nduja.Service.jallavikwsdlPortType).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of Jallavik.Framework.Nduja.Service.jallavikwsdlPortType).InvokeAsyncCompletedEventArgs)
                RaiseEvent CHECK_UPDATES_001Completed(Me, New CHECK_UPDATES_001CompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
            End If
        End Sub
        
        Public Sub CHECK_UPDATES_001Async(ByVal authentication As String, ByVal licensekey As String, ByVal version As String, ByVal computerdata As String)
            Me.CHECK_UPDATES_001Async(authentication, licensekey, version, computerdata, Nothing)
        End Sub
        
        ''' <summary>
        ''' This operation's results arrive only through CHECK_UPDATES_001Completed. A handler on
        ''' CHECK_UPDATES_002Completed never sees them, even though the arguments match.
        ''' </summary>
        Public Sub CHECK_UPDATES_001Async(ByVal authentication As String, ByVal licensekey As String, ByVal version As String, ByVal computerdata As String, ByVal userState As Object)
            If (Me.onBeginCHECK_UPDATES_001Delegate Is Nothing) Then
                Me.onBeginCHECK_UPDATES_001Delegate = AddressOf Me.OnBeginCHECK_UPDATES_001
            End If
            If (Me.onEndCHECK_UPDATES_001Delegate Is Nothing) Then
                Me.onEndCHECK_UPDATES_001Delegate = AddressOf Me.OnEndCHECK_UPDATES_001
            End If
            If (Me.onCHECK_UPDATES_001CompletedDelegate Is Nothing) Then
                Me.onCHECK_UPDATES_001CompletedDelegate = AddressOf Me.OnCHECK_UPDATES_001Completed
            End If
            ' Array order must match the indexes read in OnBeginCHECK_UPDATES_001.
            MyBase.InvokeAsync(Me.onBeginCHECK_UPDATES_001Delegate, New Object() {authentication, licensekey, version, computerdata}, Me.onEndCHECK_UPDATES_001Delegate, Me.onCHECK_UPDATES_001CompletedDelegate, userState)
        End Sub
        
        ''' <summary>
        ''' Sends authentication, licensekey and version. GET_UPDATE_002 also sends computerdata as
        ''' a fourth argument.
        ''' </summary>
        Public Function GET_UPDATE_001(ByVal authentication As String, ByVal licensekey As String, ByVal version As String) As String Implements Jallavik.Framework.Nduja.Service.jallavikwsdlPortType.GET_UPDATE_001
            ' Code typed as jallavikwsdlPortType reaches this same method through the Implements
            ' clause, so such code can use this client or another implementation, for example a
            ' test double, without change.
            Return MyBase.Channel.GET_UPDATE_001(authentication, licensekey, version)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function BeginGET_UPDATE_001(ByVal authentication As String, ByVal licensekey As String, ByVal version As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements Jallavik.Framework.Nduja.Service.jallavikwsdlPortType.BeginGET_UPDATE_001
            Return MyBase.Channel.BeginGET_UPDATE_001(authentication, licensekey, version, callback, asyncState)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function EndGET_UPDATE_001(ByVal result As System.IAsyncResult) As String Implements Jallavik.Framework.Nduja.Service.jallavikwsdlPortType.EndGET_UPDATE_001
            Return MyBase.Channel.EndGET_UPDATE_001(result)
        End Function
        
        Private Function OnBeginGET_UPDATE_001(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Index 0 is authentication, 1 is licensekey and 2 is version, matching the array in
            ' GET_UPDATE_001Async.
            Dim authentication As String = CType(inValues(0),String)
            Dim licensekey As String = CType(inValues(1),String)
            ' Example: GET_UPDATE_001Async("a", "k", "v") gives {"a", "k", "v"}. The array has no
            ' fourth element, unlike the one for GET_UPDATE_002, so the two adapters read
            ' different index lists.
            Dim version As String = CType(inValues(2),String)
            Return Me.BeginGET_UPDATE_001(authentication, licensekey, version, callback, asyncState)
        End Function
        
        Private Function OnEndGET_UPDATE_001(ByVal result As System.IAsyncResult) As Object()
            Dim retVal As String = Me.EndGET_UPDATE_001(result)
            Return New Object() {retVal}
        End Function
        
        Private Sub OnGET_UPDATE_001Completed(ByVal state As Object)
            If (Not (Me.GET_UPDATE_001CompletedEvent) Is Nothing) Then
                Dim e As System.ServiceModel.ClientBase(Of Jallavik.Framework.Nduja.Service.jallavikwsdlPortType).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of Jallavik.Framework.Nduja.Service.jallavikwsdlPortType).InvokeAsyncCompletedEventArgs)
                RaiseEvent GET_UPDATE_001Completed(Me, New GET_UPDATE_001CompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
            End If
        End Sub
        
        Public Sub GET_UPDATE_001Async(ByVal authentication As String, ByVal licensekey As String, ByVal version As String)
            Me.GET_UPDATE_001Async(authentication, licensekey, version, Nothing)
        End Sub
        
        ''' <summary>
        ''' If the same client runs GET_UPDATE_001Async and GET_UPDATE_002Async together, each
        ''' completion goes only to its own event, because every field and event involved belongs to
        ''' one operation.
        ''' </summary>
        Public Sub GET_UPDATE_001Async(ByVal authentication As String, ByVal licensekey As String, ByVal version As String, ByVal userState As Object)
            If (Me.onBeginGET_UPDATE_001Delegate Is Nothing) Then
                Me.onBeginGET_UPDATE_001Delegate = AddressOf Me.OnBeginGET_UPDATE_001
            End If
            If (Me.onEndGET_UPDATE_001Delegate Is Nothing) Then
                Me.onEndGET_UPDATE_001Delegate = AddressOf Me.OnEndGET_UPDATE_001
            End If
            If (Me.onGET_UPDATE_001CompletedDelegate Is Nothing) Then
                Me.onGET_UPDATE_001CompletedDelegate = AddressOf Me.OnGET_UPDATE_001Completed
            End If
            ' Array order must match the indexes read in OnBeginGET_UPDATE_001.
            MyBase.InvokeAsync(Me.onBeginGET_UPDATE_001Delegate, New Object() {authentication, licensekey, version}, Me.onEndGET_UPDATE_001Delegate, Me.onGET_UPDATE_001CompletedDelegate, userState)
        End Sub
        
        ''' <summary>
        ''' Sends authentication and licensekey only, with no version or computerdata.
        ''' </summary>
        Public Function UPDATE_NDUJA_001(ByVal authentication As String, ByVal licensekey As String) As String Implements Jallavik.Framework.Nduja.Service.jallavikwsdlPortType.UPDATE_NDUJA_001
            ' Same two-string shape as COPY_LICENSE_001; only the contract operation behind the
            ' call decides which service action runs.
            Return MyBase.Channel.UPDATE_NDUJA_001(authentication, licensekey)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function BeginUPDATE_NDUJA_001(ByVal authentication As String, ByVal licensekey As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements Jallavik.Framework.Nduja.Service.jallavikwsdlPortType.BeginUPDATE_NDUJA_001
            Return MyBase.Channel.BeginUPDATE_NDUJA_001(authentication, licensekey, callback, asyncState)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function EndUPDATE_NDUJA_001(ByVal result As System.IAsyncResult) As String Implements Jallavik.Framework.Nduja.Service.jallavikwsdlPortType.EndUPDATE_NDUJA_001
            Return MyBase.Channel.EndUPDATE_NDUJA_001(result)
        End Function
        
        Private Function OnBeginUPDATE_NDUJA_001(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Index 0 is authentication and 1 is licensekey, matching the array in
            ' UPDATE_NDUJA_001Async.
            Dim authentication As String = CType(inValues(0),String)
            ' Example: UPDATE_NDUJA_001Async("a", "k") gives {"a", "k"}; index 1 supplies
            ' licensekey "k".
            Dim licensekey As String = CType(inValues(1),String)
            Return Me.BeginUPDATE_NDUJA_001(authentication, licensekey, callback, asyncState)
        End Function
        
        Private Function OnEndUPDATE_NDUJA_001(ByVal result As System.IAsyncResult) As Object()
            Dim retVal As String = Me.EndUPDATE_NDUJA_001(result)
            Return New Object() {retVal}
        End Function
        
        Private Sub OnUPDATE_NDUJA_001Completed(ByVal state As Object)
            If (Not (Me.UPDATE_NDUJA_001CompletedEvent) Is Nothing) Then
                Dim e As System.ServiceModel.ClientBase(Of Jallavik.Framework.Nduja.Service.jallavikwsdlPortType).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of Jallavik.Framework.Nduja.Service.jallavikwsdlPortType).InvokeAsyncCompletedEventArgs)
                RaiseEvent UPDATE_NDUJA_001Completed(Me, New UPDATE_NDUJA_001CompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
            End If
        End Sub
        
        Public Sub UPDATE_NDUJA_001Async(ByVal authentication As String, ByVal licensekey As String)
            Me.UPDATE_NDUJA_001Async(authentication, licensekey, Nothing)
        End Sub
        
        ''' <summary>
        ''' The cached delegates belong to the instance. A new client created to replace a faulted
        ''' one starts with all three fields Nothing and fills them again on its first call.
        ''' </summary>
        Public Sub UPDATE_NDUJA_001Async(ByVal authentication As String, ByVal licensekey As String, ByVal userState As Object)
            If (Me.onBeginUPDATE_NDUJA_001Delegate Is Nothing) Then
                Me.onBeginUPDATE_NDUJA_001Delegate = AddressOf Me.OnBeginUPDATE_NDUJA_001
            End If
            If (Me.onEndUPDATE_NDUJA_001Delegate Is Nothing) Then
                Me.onEndUPDATE_NDUJA_001Delegate = AddressOf Me.OnEndUPDATE_NDUJA_001
            End If
            If (Me.onUPDATE_NDUJA_001CompletedDelegate Is Nothing) Then
                Me.onUPDATE_NDUJA_001CompletedDelegate = AddressOf Me.OnUPDATE_NDUJA_001Completed
            End If
            ' Two-element array whose order must match OnBeginUPDATE_NDUJA_001.
            MyBase.InvokeAsync(Me.onBeginUPDATE_NDUJA_001Delegate, New Object() {authentication, licensekey}, Me.onEndUPDATE_NDUJA_001Delegate, Me.onUPDATE_NDUJA_001CompletedDelegate, userState)
        End Sub
        
        ''' <summary>
        ''' Sends authentication and licensekey. It has the same shape as UPDATE_NDUJA_001, so
        ''' calling the wrong one of the two still compiles.
        ''' </summary>
        Public Function COPY_LICENSE_001(ByVal authentication As String, ByVal licensekey As String) As String Implements Jallavik.Framework.Nduja.Service.jallavikwsdlPortType.COPY_LICENSE_001
            ' Forwarded as is: a licensekey of Nothing or an empty string goes to the channel
            ' without any check on this side.
            Return MyBase.Channel.COPY_LICENSE_001(authentication, licensekey)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function BeginCOPY_LICENSE_001(ByVal authentication As String, ByVal licensekey As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements Jallavik.Framework.Nduja.Service.jallavikwsdlPortType.BeginCOPY_LICENSE_001
            ' The IAsyncResult returned here is the only handle for this call, so keep it until
            ' EndCOPY_LICENSE_001 has been called.
            Return MyBase.Channel.BeginCOPY_LICENSE_001(authentication, licensekey, callback, asyncState)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function EndCOPY_LICENSE_001(ByVal result As System.IAsyncResult) As String Implements Jallavik.Framework.Nduja.Service.jallavikwsdlPortType.EndCOPY_LICENSE_001
            Return MyBase.Channel.EndCOPY_LICENSE_001(result)
        End Function
        
        Private Function OnBeginCOPY_LICENSE_001(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Index 0 is authentication and 1 is licensekey, matching the array in
            ' COPY_LICENSE_001Async.
            Dim authentication As String = CType(inValues(0),String)
            ' Example: COPY_LICENSE_001Async("a", "k") gives {"a", "k"}, the same layout as
            ' UPDATE_NDUJA_001, so the two adapters differ only in the Begin method they call.
            Dim licensekey As String = CType(inValues(1),String)
            Return Me.BeginCOPY_LICENSE_001(authentication, licensekey, callback, asyncState)
        End Function
        
        Private Function OnEndCOPY_LICENSE_001(ByVal result As System.IAsyncResult) As Object()
            Dim retVal As String = Me.EndCOPY_LICENSE_001(result)
            Return New Object() {retVal}
        End Function
        
        Private Sub OnCOPY_LICENSE_001Completed(ByVal state As Object)
            If (Not (Me.COPY_LICENSE_001CompletedEvent) Is Nothing) Then
                Dim e As System.ServiceModel.ClientBase(Of Jallavik.Framework.Nduja.Service.jallavikwsdlPortType).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of Jallavik.Framework.Nduja.Service.jallavikwsdlPortType).InvokeAsyncCompletedEventArgs)
                RaiseEvent COPY_LICENSE_001Completed(Me, New COPY_LICENSE_001CompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
            End If
        End Sub
        
        Public Sub COPY_LICENSE_001Async(ByVal authentication As String, ByVal licensekey As String)
            Me.COPY_LICENSE_001Async(authentication, licensekey, Nothing)
        End Sub
        
        Public Sub COPY_LICENSE_001Async(ByVal authentication As String, ByVal licensekey As String, ByVal userState As Object)
            If (Me.onBeginCOPY_LICENSE_001Delegate Is Nothing) Then
                Me.onBeginCOPY_LICENSE_001Delegate = AddressOf Me.OnBeginCOPY_LICENSE_001
            End If
            If (Me.onEndCOPY_LICENSE_001Delegate Is Nothing) Then
                Me.onEndCOPY_LICENSE_001Delegate = AddressOf Me.OnEndCOPY_LICENSE_001
            End If
            If (Me.onCOPY_LICENSE_001CompletedDelegate Is Nothing) Then
                Me.onCOPY_LICENSE_001CompletedDelegate = AddressOf Me.OnCOPY_LICENSE_001Completed
            End If
            ' Two-element array whose order must match OnBeginCOPY_LICENSE_001.
            MyBase.InvokeAsync(Me.onBeginCOPY_LICENSE_001Delegate, New Object() {authentication, licensekey}, Me.onEndCOPY_LICENSE_001Delegate, Me.onCOPY_LICENSE_001CompletedDelegate, userState)
        End Sub
        
        ''' <summary>
        ''' Sends authentication, licensekey and idupdate. idupdate is a string here, whatever form
        ''' the update identifier takes on the service.
        ''' </summary>
        Public Function CHECK_VALID_UPDATE_001(ByVal authentication As String, ByVal licensekey As String, ByVal idupdate As String) As String Implements Jallavik.Framework.Nduja.Service.jallavikwsdlPortType.CHECK_VALID_UPDATE_001
            ' idupdate is the third argument. Replies are never parsed here, so any identifier the
            ' caller passes must already be in the form the service expects.
            Return MyBase.Channel.CHECK_VALID_UPDATE_001(authentication, licensekey, idupdate)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function BeginCHECK_VALID_UPDATE_001(ByVal authentication As String, ByVal licensekey As String, ByVal idupdate As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements Jallavik.Framework.Nduja.Service.jallavikwsdlPortType.BeginCHECK_VALID_UPDATE_001
            Return MyBase.Channel.BeginCHECK_VALID_UPDATE_001(authentication, licensekey, idupdate, callback, asyncState)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function EndCHECK_VALID_UPDATE_001(ByVal result As System.IAsyncResult) As String Implements Jallavik.Framework.Nduja.Service.jallavikwsdlPortType.EndCHECK_VALID_UPDATE_001
            Return MyBase.Channel.EndCHECK_VALID_UPDATE_001(result)
        End Function
        
        Private Function OnBeginCHECK_VALID_UPDATE_001(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Index 0 is authentication, 1 is licensekey and 2 is idupdate, matching the array in
            ' CHECK_VALID_UPDATE_001Async.
            Dim authentication As String = CType(inValues(0),String)
            Dim licensekey As String = CType(inValues(1),String)
            ' Example: CHECK_VALID_UPDATE_001Async("a", "k", "u") gives {"a", "k", "u"}, so
            ' idupdate here is "u".
            Dim idupdate As String = CType(inValues(2),String)
            Return Me.BeginCHECK_VALID_UPDATE_001(authentication, licensekey, idupdate, callback, asyncState)
        End Function
        
        Private Function OnEndCHECK_VALID_UPDATE_001(ByVal result As System.IAsyncResult) As Object()
            Dim retVal As String = Me.EndCHECK_VALID_UPDATE_001(result)
            Return New Object() {retVal}
        End Function
        
        Private Sub OnCHECK_VALID_UPDATE_001Completed(ByVal state As Object)
            If (Not (Me.CHECK_VALID_UPDATE_001CompletedEvent) Is Nothing) Then
                Dim e As System.ServiceModel.ClientBase(Of Jallavik.Framework.Nduja.Service.jallavikwsdlPortType).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of Jallavik.Framework.Nduja.Service.jallavikwsdlPortType).InvokeAsyncCompletedEventArgs)
                RaiseEvent CHECK_VALID_UPDATE_001Completed(Me, New CHECK_VALID_UPDATE_001CompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
            End If
        End Sub
        
        Public Sub CHECK_VALID_UPDATE_001Async(ByVal authentication As String, ByVal licensekey As String, ByVal idupdate As String)
            Me.CHECK_VALID_UPDATE_001Async(authentication, licensekey, idupdate, Nothing)
        End Sub
        
        ''' <summary>
        ''' Returns at once, so a second call on the same client can start before the first reply
        ''' has been posted. Each call raises the completed event at most once.
        ''' </summary>
        Public Sub CHECK_VALID_UPDATE_001Async(ByVal authentication As String, ByVal licensekey As String, ByVal idupdate As String, ByVal userState As Object)
            If (Me.onBeginCHECK_VALID_UPDATE_001Delegate Is Nothing) Then
                Me.onBeginCHECK_VALID_UPDATE_001Delegate = AddressOf Me.OnBeginCHECK_VALID_UPDATE_001
            End If
            If (Me.onEndCHECK_VALID_UPDATE_001Delegate Is Nothing) Then
                Me.onEndCHECK_VALID_UPDATE_001Delegate = AddressOf Me.OnEndCHECK_VALID_UPDATE_001
            End If
            If (Me.onCHECK_VALID_UPDATE_001CompletedDelegate Is Nothing) Then
                Me.onCHECK_VALID_UPDATE_001CompletedDelegate = AddressOf Me.OnCHECK_VALID_UPDATE_001Completed
            End If
            ' Array order must match the indexes read in OnBeginCHECK_VALID_UPDATE_001.
            MyBase.InvokeAsync(Me.onBeginCHECK_VALID_UPDATE_001Delegate, New Object() {authentication, licensekey, idupdate}, Me.onEndCHECK_VALID_UPDATE_001Delegate, Me.onCHECK_VALID_UPDATE_001CompletedDelegate, userState)
        End Sub
        
        ''' <summary>
        ''' Sends authentication and email. Any check of the address happens on the service; nothing
        ''' here inspects it.
        ''' </summary>
        Public Function CHECK_EMAIL_001(ByVal authentication As String, ByVal email As String) As String Implements Jallavik.Framework.Nduja.Service.jallavikwsdlPortType.CHECK_EMAIL_001
            ' Both parameters are strings, so passing them reversed compiles and reaches the
            ' channel swapped.
            Return MyBase.Channel.CHECK_EMAIL_001(authentication, email)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function BeginCHECK_EMAIL_001(ByVal authentication As String, ByVal email As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements Jallavik.Framework.Nduja.Service.jallavikwsdlPortType.BeginCHECK_EMAIL_001
            Return MyBase.Channel.BeginCHECK_EMAIL_001(authentication, email, callback, asyncState)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function EndCHECK_EMAIL_001(ByVal result As System.IAsyncResult) As String Implements Jallavik.Framework.Nduja.Service.jallavikwsdlPortType.EndCHECK_EMAIL_001
            Return MyBase.Channel.EndCHECK_EMAIL_001(result)
        End Function
        
        Private Function OnBeginCHECK_EMAIL_001(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Index 0 is authentication and 1 is email, matching the array in
            ' CHECK_EMAIL_001Async.
            Dim authentication As String = CType(inValues(0),String)
            ' Example: CHECK_EMAIL_001Async("a", "e") gives {"a", "e"}, so index 1 supplies email
            ' "e".
            Dim email As String = CType(inValues(1),String)
            Return Me.BeginCHECK_EMAIL_001(authentication, email, callback, asyncState)
        End Function
        
        Private Function OnEndCHECK_EMAIL_001(ByVal result As System.IAsyncResult) As Object()
            Dim retVal As String = Me.EndCHECK_EMAIL_001(result)
            Return New Object() {retVal}
        End Function
        
        ''' <summary>
        ''' Runs once for each CHECK_EMAIL_001Async call, so the event is raised at most once for
        ''' that call.
        ''' </summary>
        Private Sub OnCHECK_EMAIL_001Completed(ByVal state As Object)
            If (Not (Me.CHECK_EMAIL_001CompletedEvent) Is Nothing) Then
                Dim e As System.ServiceModel.ClientBase(Of Jallavik.Framework.Nduja.Service.jallavikwsdlPortType).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of Jallavik.Framework.Nduja.Service.jallavikwsdlPortType).InvokeAsyncCompletedEventArgs)
                RaiseEvent CHECK_EMAIL_001Completed(Me, New CHECK_EMAIL_001CompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
            End If
        End Sub
        
        Public Sub CHECK_EMAIL_001Async(ByVal authentication As String, ByVal email As String)
            Me.CHECK_EMAIL_001Async(authentication, email, Nothing)
        End Sub
        
        Public Sub CHECK_EMAIL_001Async(ByVal authentication As String, ByVal email As String, ByVal userState As Object)
            If (Me.onBeginCHECK_EMAIL_001Delegate Is Nothing) Then
                Me.onBeginCHECK_EMAIL_001Delegate = AddressOf Me.OnBeginCHECK_EMAIL_001
            End If
            If (Me.onEndCHECK_EMAIL_001Delegate Is Nothing) Then
                Me.onEndCHECK_EMAIL_001Delegate = AddressOf Me.OnEndCHECK_EMAIL_001
            End If
            If (Me.onCHECK_EMAIL_001CompletedDelegate Is Nothing) Then
                Me.onCHECK_EMAIL_001CompletedDelegate = AddressOf Me.OnCHECK_EMAIL_001Completed
            End If
            ' Two-element array whose order must match OnBeginCHECK_EMAIL_001.
            MyBase.InvokeAsync(Me.onBeginCHECK_EMAIL_001Delegate, New Object() {authentication, email}, Me.onEndCHECK_EMAIL_001Delegate, Me.onCHECK_EMAIL_001CompletedDelegate, userState)
        End Sub
        
        ''' <summary>
        ''' Six strings in the order authentication, site, username, email, password, name. username
        ''' and name are separate parameters, and swapping any two of the six is not detected.
        ''' </summary>
        Public Function INSERT_USER_001(ByVal authentication As String, ByVal site As String, ByVal username As String, ByVal email As String, ByVal password As String, ByVal name As String) As String Implements Jallavik.Framework.Nduja.Service.jallavikwsdlPortType.INSERT_USER_001
            ' The widest operation in the contract, with six strings. Named arguments such as
            ' username:= and name:= make calls readable and keep the order right.
            Return MyBase.Channel.INSERT_USER_001(authentication, site, username, email, password, name)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function BeginINSERT_USER_001(ByVal authentication As String, ByVal site As String, ByVal username As String, ByVal email As String, ByVal password As String, ByVal name As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements Jallavik.Framework.Nduja.Service.jallavikwsdlPortType.BeginINSERT_USER_001
            ' Eight parameters: the six strings, then callback and asyncState, in the same
            ' trailing order as every other Begin method here.
            Return MyBase.Channel.BeginINSERT_USER_001(authentication, site, username, email, password, name, callback, asyncState)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function EndINSERT_USER_001(ByVal result As System.IAsyncResult) As String Implements Jallavik.Framework.Nduja.Service.jallavikwsdlPortType.EndINSERT_USER_001
            Return MyBase.Channel.EndINSERT_USER_001(result)
        End Function
        
        Private Function OnBeginINSERT_USER_001(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Indexes 0 to 5 are authentication, site, username, email, password and name,
            ' matching the array in INSERT_USER_001Async.
            Dim authentication As String = CType(inValues(0),String)
            Dim site As String = CType(inValues(1),String)
            Dim username As String = CType(inValues(2),String)
            Dim email As String = CType(inValues(3),String)
            Dim password As String = CType(inValues(4),String)
            ' Example: INSERT_USER_001Async("a", "s", "u", "e", "p", "n") gives a six-element
            ' array; index 4 yields password "p" and index 5 yields name "n".
            Dim name As String = CType(inValues(5),String)
            Return Me.BeginINSERT_USER_001(authentication, site, username, email, password, name, callback, asyncState)
        End Function
        
        Private Function OnEndINSERT_USER_001(ByVal result As System.IAsyncResult) As Object()
            Dim retVal As String = Me.EndINSERT_USER_001(result)
            Return New Object() {retVal}
        End Function
        
        ''' <summary>
        ''' The args built here carry only the reply, the error, the cancelled flag and UserState,
        ''' not the six input strings. A handler that needs the inputs must receive them through
        ''' userState.
        ''' </summary>
        Private Sub OnINSERT_USER_001Completed(ByVal state As Object)
            If (Not (Me.INSERT_USER_001CompletedEvent) Is Nothing) Then
                Dim e As System.ServiceModel.ClientBase(Of Jallavik.Framework.Nduja.Service.jallavikwsdlPortType).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of Jallavik.Framework.Nduja.Service.jallavikwsdlPortType).InvokeAsyncCompletedEventArgs)
                RaiseEvent INSERT_USER_001Completed(Me, New INSERT_USER_001CompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
            End If
        End Sub
        
        Public Sub INSERT_USER_001Async(ByVal authentication As String, ByVal site As String, ByVal username As String, ByVal email As String, ByVal password As String, ByVal name As String)
            Me.INSERT_USER_001Async(authentication, site, username, email, password, name, Nothing)
        End Sub
        
        ''' <summary>
        ''' Returns once the call is started; the outcome, including any fault, reaches
        ''' INSERT_USER_001Completed.
        ''' </summary>
        Public Sub INSERT_USER_001Async(ByVal authentication As String, ByVal site As String, ByVal username As String, ByVal email As String, ByVal password As String, ByVal name As String, ByVal userState As Object)
            If (Me.onBeginINSERT_USER_001Delegate Is Nothing) Then
                Me.onBeginINSERT_USER_001Delegate = AddressOf Me.OnBeginINSERT_USER_001
            End If
            If (Me.onEndINSERT_USER_001Delegate Is Nothing) Then
                Me.onEndINSERT_USER_001Delegate = AddressOf Me.OnEndINSERT_USER_001
            End If
            If (Me.onINSERT_USER_001CompletedDelegate Is Nothing) Then
                Me.onINSERT_USER_001CompletedDelegate = AddressOf Me.OnINSERT_USER_001Completed
            End If
            ' Six-element array whose order must match OnBeginINSERT_USER_001 exactly.
            MyBase.InvokeAsync(Me.onBeginINSERT_USER_001Delegate, New Object() {authentication, site, username, email, password, name}, Me.onEndINSERT_USER_001Delegate, Me.onINSERT_USER_001CompletedDelegate, userState)
        End Sub
        
        ''' <summary>
        ''' Sends authentication, username, password, version and computerdata in that order. Unlike
        ''' GET_LICENSE_LIST_001, it takes no accesscode.
        ''' </summary>
        Public Function GET_LICENSE_LIST_002(ByVal authentication As String, ByVal username As String, ByVal password As String, ByVal version As String, ByVal computerdata As String) As String Implements Jallavik.Framework.Nduja.Service.jallavikwsdlPortType.GET_LICENSE_LIST_002
            ' The credentials go in as the second and third arguments. No field of this class
            ' keeps them after the call returns.
            Return MyBase.Channel.GET_LICENSE_LIST_002(authentication, username, password, version, computerdata)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function BeginGET_LICENSE_LIST_002(ByVal authentication As String, ByVal username As String, ByVal password As String, ByVal version As String, ByVal computerdata As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements Jallavik.Framework.Nduja.Service.jallavikwsdlPortType.BeginGET_LICENSE_LIST_002
            Return MyBase.Channel.BeginGET_LICENSE_LIST_002(authentication, username, password, version, computerdata, callback, asyncState)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function EndGET_LICENSE_LIST_002(ByVal result As System.IAsyncResult) As String Implements Jallavik.Framework.Nduja.Service.jallavikwsdlPortType.EndGET_LICENSE_LIST_002
            Return MyBase.Channel.EndGET_LICENSE_LIST_002(result)
        End Function
        
        Private Function OnBeginGET_LICENSE_LIST_002(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Indexes 0 to 4 are authentication, username, password, version and computerdata,
            ' matching the array in GET_LICENSE_LIST_002Async.
            Dim authentication As String = CType(inValues(0),String)
            Dim username As String = CType(inValues(1),String)
            Dim password As String = CType(inValues(2),String)
            Dim version As String = CType(inValues(3),String)
            ' Example: GET_LICENSE_LIST_002Async("a", "u", "p", "v", "d") gives {"a", "u", "p",
            ' "v", "d"}; index 3 is version "v" and index 4 is computerdata "d".
            Dim computerdata As String = CType(inValues(4),String)
            Return Me.BeginGET_LICENSE_LIST_002(authentication, username, password, version, computerdata, callback, asyncState)
        End Function
        
        Private Function OnEndGET_LICENSE_LIST_002(ByVal result As System.IAsyncResult) As Object()
            Dim retVal As String = Me.EndGET_LICENSE_LIST_002(result)
            Return New Object() {retVal}
        End Function
        
        Private Sub OnGET_LICENSE_LIST_002Completed(ByVal state As Object)
            If (Not (Me.GET_LICENSE_LIST_002CompletedEvent) Is Nothing) Then
                Dim e As System.ServiceModel.ClientBase(Of Jallavik.Framework.Nduja.Service.jallavikwsdlPortType).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of Jallavik.Framework.Nduja.Service.jallavikwsdlPortType).InvokeAsyncCompletedEventArgs)
                RaiseEvent GET_LICENSE_LIST_002Completed(Me, New GET_LICENSE_LIST_002CompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
            End If
        End Sub
        
        Public Sub GET_LICENSE_LIST_002Async(ByVal authentication As String, ByVal username As String, ByVal password As String, ByVal version As String, ByVal computerdata As String)
            Me.GET_LICENSE_LIST_002Async(authentication, username, password, version, computerdata, Nothing)
        End Sub
        
        ''' <summary>
        ''' The delegates cached here are separate from those of GET_LICENSE_LIST_001Async, so both
        ''' operations can be started together on one client.
        ''' </summary>
        Public Sub GET_LICENSE_LIST_002Async(ByVal authentication As String, ByVal username As String, ByVal password As String, ByVal version As String, ByVal computerdata As String, ByVal userState As Object)
            If (Me.onBeginGET_LICENSE_LIST_002Delegate Is Nothing) Then
                Me.onBeginGET_LICENSE_LIST_002Delegate = AddressOf Me.OnBeginGET_LICENSE_LIST_002
            End If
            If (Me.onEndGET_LICENSE_LIST_002Delegate Is Nothing) Then
                Me.onEndGET_LICENSE_LIST_002Delegate = AddressOf Me.OnEndGET_LICENSE_LIST_002
            End If
            If (Me.onGET_LICENSE_LIST_002CompletedDelegate Is Nothing) Then
                Me.onGET_LICENSE_LIST_002CompletedDelegate = AddressOf Me.OnGET_LICENSE_LIST_002Completed
            End If
            ' Five-element array whose order must match OnBeginGET_LICENSE_LIST_002.
            MyBase.InvokeAsync(Me.onBeginGET_LICENSE_LIST_002Delegate, New Object() {authentication, username, password, version, computerdata}, Me.onEndGET_LICENSE_LIST_002Delegate, Me.onGET_LICENSE_LIST_002CompletedDelegate, userState)
        End Sub
        
        ''' <summary>
        ''' Same four parameters and order as CHECK_UPDATES_001: authentication, licensekey,
        ''' version, computerdata.
        ''' </summary>
        Public Function CHECK_UPDATES_002(ByVal authentication As String, ByVal licensekey As String, ByVal version As String, ByVal computerdata As String) As String Implements Jallavik.Framework.Nduja.Service.jallavikwsdlPortType.CHECK_UPDATES_002
            ' Moving a caller between CHECK_UPDATES_001 and CHECK_UPDATES_002 means changing the
            ' method name and also the event its handler listens on, because each operation has
            ' its own completed event.
            Return MyBase.Channel.CHECK_UPDATES_002(authentication, licensekey, version, computerdata)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function BeginCHECK_UPDATES_002(ByVal authentication As String, ByVal licensekey As String, ByVal version As String, ByVal computerdata As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements Jallavik.Framework.Nduja.Service.jallavikwsdlPortType.BeginCHECK_UPDATES_002
            Return MyBase.Channel.BeginCHECK_UPDATES_002(authentication, licensekey, version, computerdata, callback, asyncState)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function EndCHECK_UPDATES_002(ByVal result As System.IAsyncResult) As String Implements Jallavik.Framework.Nduja.Service.jallavikwsdlPortType.EndCHECK_UPDATES_002
            Return MyBase.Channel.EndCHECK_UPDATES_002(result)
        End Function
        
        Private Function OnBeginCHECK_UPDATES_002(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Index 0 is authentication, 1 is licensekey, 2 is version and 3 is computerdata,
            ' matching the array in CHECK_UPDATES_002Async.
            Dim authentication As String = CType(inValues(0),String)
            Dim licensekey As String = CType(inValues(1),String)
            Dim version As String = CType(inValues(2),String)
            ' Example: CHECK_UPDATES_002Async("a", "k", "v", "d") gives {"a", "k", "v", "d"}, the
            ' same layout as CHECK_UPDATES_001Async.
            Dim computerdata As String = CType(inValues(3),String)
            Return Me.BeginCHECK_UPDATES_002(authentication, licensekey, version, computerdata, callback, asyncState)
        End Function
        
        Private Function OnEndCHECK_UPDATES_002(ByVal result As System.IAsyncResult) As Object()
            Dim retVal As String = Me.EndCHECK_UPDATES_002(result)
            Return New Object() {retVal}
        End Function
        
        Private Sub OnCHECK_UPDATES_002Completed(ByVal state As Object)
            If (Not (Me.CHECK_UPDATES_002CompletedEvent) Is Nothing) Then
                Dim e As System.ServiceModel.ClientBase(Of Jallavik.Framework.Nduja.Service.jallavikwsdlPortType).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of Jallavik.Framework.Nduja.Service.jallavikwsdlPortType).InvokeAsyncCompletedEventArgs)
                RaiseEvent CHECK_UPDATES_002Completed(Me, New CHECK_UPDATES_002CompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
            End If
        End Sub
        
        Public Sub CHECK_UPDATES_002Async(ByVal authentication As String, ByVal licensekey As String, ByVal version As String, ByVal computerdata As String)
            Me.CHECK_UPDATES_002Async(authentication, licensekey, version, computerdata, Nothing)
        End Sub
        
        Public Sub CHECK_UPDATES_002Async(ByVal authentication As String, ByVal licensekey As String, ByVal version As String, ByVal computerdata As String, ByVal userState As Object)
            If (Me.onBeginCHECK_UPDATES_002Delegate Is Nothing) Then
                Me.onBeginCHECK_UPDATES_002Delegate = AddressOf Me.OnBeginCHECK_UPDATES_002
            End If
            If (Me.onEndCHECK_UPDATES_002Delegate Is Nothing) Then
                Me.onEndCHECK_UPDATES_002Delegate = AddressOf Me.OnEndCHECK_UPDATES_002
            End If
            If (Me.onCHECK_UPDATES_002CompletedDelegate Is Nothing) Then
                Me.onCHECK_UPDATES_002CompletedDelegate = AddressOf Me.OnCHECK_UPDATES_002Completed
            End If
            ' Array order must match the indexes read in OnBeginCHECK_UPDATES_002.
            MyBase.InvokeAsync(Me.onBeginCHECK_UPDATES_002Delegate, New Object() {authentication, licensekey, version, computerdata}, Me.onEndCHECK_UPDATES_002Delegate, Me.onCHECK_UPDATES_002CompletedDelegate, userState)
        End Sub
        
        ''' <summary>
        ''' Sends authentication, licensekey, version and computerdata. This is one argument more
        ''' than GET_UPDATE_001.
        ''' </summary>
        Public Function GET_UPDATE_002(ByVal authentication As String, ByVal licensekey As String, ByVal version As String, ByVal computerdata As String) As String Implements Jallavik.Framework.Nduja.Service.jallavikwsdlPortType.GET_UPDATE_002
            ' A fault sent back by the service arrives as an exception and leaves the channel
            ' open. A transport failure also arrives as an exception, but it faults the channel.
            Return MyBase.Channel.GET_UPDATE_002(authentication, licensekey, version, computerdata)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function BeginGET_UPDATE_002(ByVal authentication As String, ByVal licensekey As String, ByVal version As String, ByVal computerdata As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements Jallavik.Framework.Nduja.Service.jallavikwsdlPortType.BeginGET_UPDATE_002
            Return MyBase.Channel.BeginGET_UPDATE_002(authentication, licensekey, version, computerdata, callback, asyncState)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function EndGET_UPDATE_002(ByVal result As System.IAsyncResult) As String Implements Jallavik.Framework.Nduja.Service.jallavikwsdlPortType.EndGET_UPDATE_002
            Return MyBase.Channel.EndGET_UPDATE_002(result)
        End Function
        
        Private Function OnBeginGET_UPDATE_002(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Index 0 is authentication, 1 is licensekey, 2 is version and 3 is computerdata,
            ' matching the array in GET_UPDATE_002Async.
            Dim authentication As String = CType(inValues(0),String)
            Dim licensekey As String = CType(inValues(1),String)
            Dim version As String = CType(inValues(2),String)
            ' Example: GET_UPDATE_002Async("a", "k", "v", "d") gives {"a", "k", "v", "d"}. Index
            ' 3, which the GET_UPDATE_001 array lacks, supplies computerdata "d".
            Dim computerdata As String = CType(inValues(3),String)
            Return Me.BeginGET_UPDATE_002(authentication, licensekey, version, computerdata, callback, asyncState)
        End Function
        
        Private Function OnEndGET_UPDATE_002(ByVal result As System.IAsyncResult) As Object()
            Dim retVal As String = Me.EndGET_UPDATE_002(result)
            Return New Object() {retVal}
        End Function
        
        Private Sub OnGET_UPDATE_002Completed(ByVal state As Object)
            If (Not (Me.GET_UPDATE_002CompletedEvent) Is Nothing) Then
                Dim e As System.ServiceModel.ClientBase(Of Jallavik.Framework.Nduja.Service.jallavikwsdlPortType).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of Jallavik.Framework.Nduja.Service.jallavikwsdlPortType).InvokeAsyncCompletedEventArgs)
                RaiseEvent GET_UPDATE_002Completed(Me, New GET_UPDATE_002CompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
            End If
        End Sub
        
        Public Sub GET_UPDATE_002Async(ByVal authentication As String, ByVal licensekey As String, ByVal version As String, ByVal computerdata As String)
            Me.GET_UPDATE_002Async(authentication, licensekey, version, computerdata, Nothing)
        End Sub
        
        Public Sub GET_UPDATE_002Async(ByVal authentication As String, ByVal licensekey As String, ByVal version As String, ByVal computerdata As String, ByVal userState As Object)
            If (Me.onBeginGET_UPDATE_002Delegate Is Nothing) Then
                Me.onBeginGET_UPDATE_002Delegate = AddressOf Me.OnBeginGET_UPDATE_002
            End If
            If (Me.onEndGET_UPDATE_002Delegate Is Nothing) Then
                Me.onEndGET_UPDATE_002Delegate = AddressOf Me.OnEndGET_UPDATE_002
            End If
            If (Me.onGET_UPDATE_002CompletedDelegate Is Nothing) Then
                Me.onGET_UPDATE_002CompletedDelegate = AddressOf Me.OnGET_UPDATE_002Completed
            End If
            ' Array order must match the indexes read in OnBeginGET_UPDATE_002.
            MyBase.InvokeAsync(Me.onBeginGET_UPDATE_002Delegate, New Object() {authentication, licensekey, version, computerdata}, Me.onEndGET_UPDATE_002Delegate, Me.onGET_UPDATE_002CompletedDelegate, userState)
        End Sub
        
        ''' <summary>
        ''' Sends authentication, version and versiondata in that order. version and versiondata are
        ''' both strings, so swapping them is not detected.
        ''' </summary>
        Public Function ZZZ_NDUJA_001(ByVal authentication As String, ByVal version As String, ByVal versiondata As String) As String Implements Jallavik.Framework.Nduja.Service.jallavikwsdlPortType.ZZZ_NDUJA_001
            ' Returns whatever string the service sends back; this class gives no meaning to it or
            ' to versiondata.
            Return MyBase.Channel.ZZZ_NDUJA_001(authentication, version, versiondata)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function BeginZZZ_NDUJA_001(ByVal authentication As String, ByVal version As String, ByVal versiondata As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements Jallavik.Framework.Nduja.Service.jallavikwsdlPortType.BeginZZZ_NDUJA_001
            Return MyBase.Channel.BeginZZZ_NDUJA_001(authentication, version, versiondata, callback, asyncState)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function EndZZZ_NDUJA_001(ByVal result As System.IAsyncResult) As String Implements Jallavik.Framework.Nduja.Service.jallavikwsdlPortType.EndZZZ_NDUJA_001
            Return MyBase.Channel.EndZZZ_NDUJA_001(result)
        End Function
        
        Private Function OnBeginZZZ_NDUJA_001(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Index 0 is authentication, 1 is version and 2 is versiondata, matching the array in
            ' ZZZ_NDUJA_001Async.
            Dim authentication As String = CType(inValues(0),String)
            Dim version As String = CType(inValues(1),String)
            ' Example: ZZZ_NDUJA_001Async("a", "v", "x") gives {"a", "v", "x"}, so version is "v"
            ' and versiondata here is "x".
            Dim versiondata As String = CType(inValues(2),String)
            Return Me.BeginZZZ_NDUJA_001(authentication, version, versiondata, callback, asyncState)
        End Function
        
        Private Function OnEndZZZ_NDUJA_001(ByVal result As System.IAsyncResult) As Object()
            Dim retVal As String = Me.EndZZZ_NDUJA_001(result)
            Return New Object() {retVal}
        End Function
        
        Private Sub OnZZZ_NDUJA_001Completed(ByVal state As Object)
            If (Not (Me.ZZZ_NDUJA_001CompletedEvent) Is Nothing) Then
                Dim e As System.ServiceModel.ClientBase(Of Jallavik.Framework.Nduja.Service.jallavikwsdlPortType).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of Jallavik.Framework.Nduja.Service.jallavikwsdlPortType).InvokeAsyncCompletedEventArgs)
                RaiseEvent ZZZ_NDUJA_001Completed(Me, New ZZZ_NDUJA_001CompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
            End If
        End Sub
        
        Public Sub ZZZ_NDUJA_001Async(ByVal authentication As String, ByVal version As String, ByVal versiondata As String)
            Me.ZZZ_NDUJA_001Async(authentication, version, versiondata, Nothing)
        End Sub
        
        Public Sub ZZZ_NDUJA_001Async(ByVal authentication As String, ByVal version As String, ByVal versiondata As String, ByVal userState As Object)
            If (Me.onBeginZZZ_NDUJA_001Delegate Is Nothing) Then
                Me.onBeginZZZ_NDUJA_001Delegate = AddressOf Me.OnBeginZZZ_NDUJA_001
            End If
            If (Me.onEndZZZ_NDUJA_001Delegate Is Nothing) Then
                Me.onEndZZZ_NDUJA_001Delegate = AddressOf Me.OnEndZZZ_NDUJA_001
            End If
            If (Me.onZZZ_NDUJA_001CompletedDelegate Is Nothing) Then
                Me.onZZZ_NDUJA_001CompletedDelegate = AddressOf Me.OnZZZ_NDUJA_001Completed
            End If
            ' Array order must match the indexes read in OnBeginZZZ_NDUJA_001.
            MyBase.InvokeAsync(Me.onBeginZZZ_NDUJA_001Delegate, New Object() {authentication, version, versiondata}, Me.onEndZZZ_NDUJA_001Delegate, Me.onZZZ_NDUJA_001CompletedDelegate, userState)
        End Sub
        
        ''' <summary>
        ''' Sends authentication, username and password in that order.
        ''' </summary>
        Public Function NDUJA_RELOAD_001(ByVal authentication As String, ByVal username As String, ByVal password As String) As String Implements Jallavik.Framework.Nduja.Service.jallavikwsdlPortType.NDUJA_RELOAD_001
            ' The credentials are the second and third strings, and, as with GET_LICENSE_LIST_002,
            ' no licensekey is taken.
            Return MyBase.Channel.NDUJA_RELOAD_001(authentication, username, password)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function BeginNDUJA_RELOAD_001(ByVal authentication As String, ByVal username As String, ByVal password As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements Jallavik.Framework.Nduja.Service.jallavikwsdlPortType.BeginNDUJA_RELOAD_001
            Return MyBase.Channel.BeginNDUJA_RELOAD_001(authentication, username, password, callback, asyncState)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function EndNDUJA_RELOAD_001(ByVal result As System.IAsyncResult) As String Implements Jallavik.Framework.Nduja.Service.jallavikwsdlPortType.EndNDUJA_RELOAD_001
            Return MyBase.Channel.EndNDUJA_RELOAD_001(result)
        End Function
        
        Private Function OnBeginNDUJA_RELOAD_001(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Index 0 is authentication, 1 is username and 2 is password, matching the array in
            ' NDUJA_RELOAD_001Async.
            Dim authentication As String = CType(inValues(0),String)
            Dim username As String = CType(inValues(1),String)
            ' Example: NDUJA_RELOAD_001Async("a", "u", "p") gives {"a", "u", "p"}, so username is
            ' "u" and password here is "p".
            Dim password As String = CType(inValues(2),String)
            Return Me.BeginNDUJA_RELOAD_001(authentication, username, password, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Last of the End adapters. Each one wraps its string the same way, so on the handler side
        ''' every operation's result sits at index 0 of the array.
        ''' </summary>
        Private Function OnEndNDUJA_RELOAD_001(ByVal result As System.IAsyncResult) As Object()
            Dim retVal As String = Me.EndNDUJA_RELOAD_001(result)
            Return New Object() {retVal}
        End Function
        
        ''' <summary>
        ''' Last of the completion methods. Each has this same form and differs only in the backing
        ''' field it tests, the event it raises and the args type it builds.
        ''' </summary>
        Private Sub OnNDUJA_RELOAD_001Completed(ByVal state As Object)
            If (Not (Me.NDUJA_RELOAD_001CompletedEvent) Is Nothing) Then
                Dim e As System.ServiceModel.ClientBase(Of Jallavik.Framework.Nduja.Service.jallavikwsdlPortType).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of Jallavik.Framework.Nduja.Service.jallavikwsdlPortType).InvokeAsyncCompletedEventArgs)
                RaiseEvent NDUJA_RELOAD_001Completed(Me, New NDUJA_RELOAD_001CompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
            End If
        End Sub
        
        Public Sub NDUJA_RELOAD_001Async(ByVal authentication As String, ByVal username As String, ByVal password As String)
            Me.NDUJA_RELOAD_001Async(authentication, username, password, Nothing)
        End Sub
        
        ''' <summary>
        ''' Nothing here waits for an earlier NDUJA_RELOAD_001Async call to finish, so two calls
        ''' started in a row may complete in either order.
        ''' </summary>
        Public Sub NDUJA_RELOAD_001Async(ByVal authentication As String, ByVal username As String, ByVal password As String, ByVal userState As Object)
            If (Me.onBeginNDUJA_RELOAD_001Delegate Is Nothing) Then
                Me.onBeginNDUJA_RELOAD_001Delegate = AddressOf Me.OnBeginNDUJA_RELOAD_001
            End If
            If (Me.onEndNDUJA_RELOAD_001Delegate Is Nothing) Then
                Me.onEndNDUJA_RELOAD_001Delegate = AddressOf Me.OnEndNDUJA_RELOAD_001
            End If
            If (Me.onNDUJA_RELOAD_001CompletedDelegate Is Nothing) Then
                Me.onNDUJA_RELOAD_001CompletedDelegate = AddressOf Me.OnNDUJA_RELOAD_001Completed
            End If
            ' Array order must match the indexes read in OnBeginNDUJA_RELOAD_001.
            MyBase.InvokeAsync(Me.onBeginNDUJA_RELOAD_001Delegate, New Object() {authentication, username, password}, Me.onEndNDUJA_RELOAD_001Delegate, Me.onNDUJA_RELOAD_001CompletedDelegate, userState)
        End Sub
    End Class
    
End Namespace

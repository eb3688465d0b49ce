' Client for the RegService1 SOAP web service: each remote operation has a blocking method that
' calls Invoke and unpacks the returned object array, plus a pair of Async overloads that call
' InvokeAsync and return at once. On completion the base class calls the operation's private
' On...OperationCompleted handler. That handler wraps the InvokeCompletedEventArgs in a typed
' event-args object and raises the matching Completed event. The typed event args keep the raw
' results array and check for failure or cancellation before handing out any element. The shadowed
' Url and UseDefaultCredentials properties share one flag, so default credentials turned on for a
' local endpoint are dropped when the client is pointed at another host.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace RegService
    
    ''' <summary>
    ''' Inherits SoapHttpClientProtocol, so each call posts a SOAP envelope to Url; the binding
    ''' attribute supplies the namespace that all the SoapDocumentMethod actions below use.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.1433"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="RegService1Soap", [Namespace]:="RegService1")>  _
    Public Class RegService1
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' One completion callback per operation, created on the first async call of that operation
        ''' and reused afterwards; the separate fields let the base class route each completion to
        ''' the right handler.
        ''' </summary>
        Private GetNewRCOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SetCSMOperationCompleted As System.Threading.SendOrPostCallback
        
        Private FeedbackOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SendRCsToEmailOperationCompleted As System.Threading.SendOrPostCallback
        
        Private LizenceListCompleteOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' False only while default credentials were switched on automatically for a local
        ''' endpoint; once True, the Url setter leaves UseDefaultCredentials alone.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        '''<remarks/>
        Public Sub New()
            MyBase.New
            ' The endpoint comes from the application settings, and the assignment goes through
            ' the shadowed Url setter below.
            Me.Url = My.MySettings.Default.CadenzoDLL_RegService_RegService1
            ' A host of localhost on port 1024 or higher counts as local; only then are default
            ' credentials switched on automatically.
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                ' This goes through the shadowed setter, which sets the flag to True, so the next
                ' line must come after it to mark the choice as automatic.
                Me.UseDefaultCredentials = true
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' Any non-local starting address is treated as an explicit choice, so later Url
                ' changes never touch the credentials.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                ' Example: the client starts on localhost port 8080 with the flag False and is
                ' moved to a remote host, so default credentials are switched off; a move to
                ' another localhost port of 1024 or higher keeps them on.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' MyBase is used so that this automatic change does not set the explicit flag.
                    MyBase.UseDefaultCredentials = false
                End If
                MyBase.Url = value
            End Set
        End Property
        
        Public Shadows Property UseDefaultCredentials() As Boolean
            Get
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                ' Any assignment, even False, counts as explicit and stops the Url setter from
                ' changing credentials later.
                MyBase.UseDefaultCredentials = value
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        '''<remarks/>
        Public Event GetNewRCCompleted As GetNewRCCompletedEventHandler
        
        '''<remarks/>
        Public Event SetCSMCompleted As SetCSMCompletedEventHandler
        
        '''<remarks/>
        Public Event FeedbackCompleted As FeedbackCompletedEventHandler
        
        '''<remarks/>
        Public Event SendRCsToEmailCompleted As SendRCsToEmailCompletedEventHandler
        
        '''<remarks/>
        Public Event LizenceListCompleteCompleted As LizenceListCompleteCompletedEventHandler
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("RegService1/GetNewRC", RequestNamespace:="RegService1", ResponseNamespace:="RegService1", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetNewRC(ByVal sInfo As String) As String
            ' Invoke serializes the arguments in this order into the wrapped request; element 0 of
            ' the returned array is the return value.
            Dim results() As Object = Me.Invoke("GetNewRC", New Object() {sInfo})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetNewRCAsync(ByVal sInfo As String)
            Me.GetNewRCAsync(sInfo, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetNewRCAsync(ByVal sInfo As String, ByVal userState As Object)
            ' The callback is created lazily, so a client that never calls the async methods never
            ' allocates it.
            If (Me.GetNewRCOperationCompleted Is Nothing) Then
                Me.GetNewRCOperationCompleted = AddressOf Me.OnGetNewRCOperationCompleted
            End If
            ' userState is handed back unchanged in the completion event, and CancelAsync uses it
            ' to pick the call to cancel.
            Me.InvokeAsync("GetNewRC", New Object() {sInfo}, Me.GetNewRCOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetNewRCOperationCompleted(ByVal arg As Object)
            ' GetNewRCCompletedEvent is the event's hidden backing delegate; when no handler is
            ' subscribed, the result and any error are silently dropped.
            If (Not (Me.GetNewRCCompletedEvent) Is Nothing) Then
                ' The base class passes the completion data as Object, so it is cast back before
                ' the typed args are built.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetNewRCCompleted(Me, New GetNewRCCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("RegService1/SetCSM", RequestNamespace:="RegService1", ResponseNamespace:="RegService1", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SetCSM(ByRef sOut() As String, ByVal sRC As String, ByVal sHWC As String, ByVal bFreischalten As Boolean) As Short
            ' sOut is sent to the server and then replaced by the array the server returns at
            ' index 1; index 0 holds the Short return value.
            Dim results() As Object = Me.Invoke("SetCSM", New Object() {sOut, sRC, sHWC, bFreischalten})
            sOut = CType(results(1),String())
            Return CType(results(0),Short)
        End Function
        
        '''<remarks/>
        Public Overloads Sub SetCSMAsync(ByVal sOut() As String, ByVal sRC As String, ByVal sHWC As String, ByVal bFreischalten As Boolean)
            Me.SetCSMAsync(sOut, sRC, sHWC, bFreischalten, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SetCSMAsync(ByVal sOut() As String, ByVal sRC As String, ByVal sHWC As String, ByVal bFreischalten As Boolean, ByVal userState As Object)
            If (Me.SetCSMOperationCompleted Is Nothing) Then
                Me.SetCSMOperationCompleted = AddressOf Me.OnSetCSMOperationCompleted
            End If
            ' In the async form sOut is passed ByVal, so the caller's variable is not updated; the
            ' server's array is only available through SetCSMCompletedEventArgs.sOut.
            Me.InvokeAsync("SetCSM", New Object() {sOut, sRC, sHWC, bFreischalten}, Me.SetCSMOperationCompleted, userState)
        End Sub
        
        Private Sub OnSetCSMOperationCompleted(ByVal arg As Object)
            If (Not (Me.SetCSMCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SetCSMCompleted(Me, New SetCSMCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("RegService1/Feedback", RequestNamespace:="RegService1", ResponseNamespace:="RegService1", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub Feedback(ByVal sHWC As String, ByVal sSWC As String, ByVal sKat As String, ByVal sMsg As String)
            ' The operation returns nothing, so the results of Invoke are not read; a SOAP fault
            ' still surfaces as an exception from Invoke.
            Me.Invoke("Feedback", New Object() {sHWC, sSWC, sKat, sMsg})
        End Sub
        
        '''<remarks/>
        Public Overloads Sub FeedbackAsync(ByVal sHWC As String, ByVal sSWC As String, ByVal sKat As String, ByVal sMsg As String)
            Me.FeedbackAsync(sHWC, sSWC, sKat, sMsg, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub FeedbackAsync(ByVal sHWC As String, ByVal sSWC As String, ByVal sKat As String, ByVal sMsg As String, ByVal userState As Object)
            If (Me.FeedbackOperationCompleted Is Nothing) Then
                Me.FeedbackOperationCompleted = AddressOf Me.OnFeedbackOperationCompleted
            End If
            Me.InvokeAsync("Feedback", New Object() {sHWC, sSWC, sKat, sMsg}, Me.FeedbackOperationCompleted, userState)
        End Sub
        
        Private Sub OnFeedbackOperationCompleted(ByVal arg As Object)
            If (Not (Me.FeedbackCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' No output values exist, so plain AsyncCompletedEventArgs is used and handlers
                ' can only inspect Error, Cancelled and UserState.
                RaiseEvent FeedbackCompleted(Me, New System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("RegService1/SendRCsToEmail", RequestNamespace:="RegService1", ResponseNamespace:="RegService1", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SendRCsToEmail(ByVal sEmail As String) As Short
            ' The single output is the Short at index 0.
            Dim results() As Object = Me.Invoke("SendRCsToEmail", New Object() {sEmail})
            Return CType(results(0),Short)
        End Function
        
        '''<remarks/>
        Public Overloads Sub SendRCsToEmailAsync(ByVal sEmail As String)
            Me.SendRCsToEmailAsync(sEmail, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SendRCsToEmailAsync(ByVal sEmail As String, ByVal userState As Object)
            If (Me.SendRCsToEmailOperationCompleted Is Nothing) Then
                Me.SendRCsToEmailOperationCompleted = AddressOf Me.OnSendRCsToEmailOperationCompleted
            End If
            Me.InvokeAsync("SendRCsToEmail", New Object() {sEmail}, Me.SendRCsToEmailOperationCompleted, userState)
        End Sub
        
        Private Sub OnSendRCsToEmailOperationCompleted(ByVal arg As Object)
            If (Not (Me.SendRCsToEmailCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SendRCsToEmailCompleted(Me, New SendRCsToEmailCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("RegService1/LizenceListComplete", RequestNamespace:="RegService1", ResponseNamespace:="RegService1", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function LizenceListComplete(ByRef sList As String, ByVal sRC As String) As Short
            ' sList is both sent and received: the server's value at index 1 overwrites the
            ' caller's variable, and index 0 is the Short return value.
            Dim results() As Object = Me.Invoke("LizenceListComplete", New Object() {sList, sRC})
            sList = CType(results(1),String)
            Return CType(results(0),Short)
        End Function
        
        '''<remarks/>
        Public Overloads Sub LizenceListCompleteAsync(ByVal sList As String, ByVal sRC As String)
            Me.LizenceListCompleteAsync(sList, sRC, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub LizenceListCompleteAsync(ByVal sList As String, ByVal sRC As String, ByVal userState As Object)
            If (Me.LizenceListCompleteOperationCompleted Is Nothing) Then
                Me.LizenceListCompleteOperationCompleted = AddressOf Me.OnLizenceListCompleteOperationCompleted
            End If
            ' As with SetCSMAsync, the updated sList reaches the caller only through
            ' LizenceListCompleteCompletedEventArgs.sList.
            Me.InvokeAsync("LizenceListComplete", New Object() {sList, sRC}, Me.LizenceListCompleteOperationCompleted, userState)
        End Sub
        
        Private Sub OnLizenceListCompleteOperationCompleted(ByVal arg As Object)
            If (Not (Me.LizenceListCompleteCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent LizenceListCompleteCompleted(Me, New LizenceListCompleteCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            ' Forwards to the base class; the argument must be the same userState object that was
            ' passed to the Async call to be cancelled.
            MyBase.CancelAsync(userState)
        End Sub
        
        ''' <summary>
        ''' Returns True only for a host named localhost (case-insensitive) on port 1024 or higher:
        ''' localhost on port 8080 gives True, localhost on port 80 gives False, and any other host
        ''' gives False.
        ''' </summary>
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                ' A null or empty address is reported as non-local before any parsing is tried.
                Return false
            End If
            ' System.Uri throws UriFormatException for a relative or malformed string, and that
            ' exception reaches the constructor or the Url setter.
            Dim wsUri As System.Uri = New System.Uri(url)
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.1433"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetNewRCCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Output values of the call in wire order, or Nothing when the call failed.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Friend, so only the proxy's completion handlers build these args.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As String
            Get
                ' RaiseExceptionIfNecessary throws InvalidOperationException if the call was
                ' cancelled, or TargetInvocationException wrapping Error if it failed, so results
                ' is only read after a success.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.1433"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class SetCSMCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Index 0 holds the Short return value and index 1 the returned sOut array.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Short
            Get
                Me.RaiseExceptionIfNecessary
                ' Same check as every property here; reading Result after a failed call throws
                ' instead of returning 0.
                Return CType(Me.results(0),Short)
            End Get
        End Property
        
        '''<remarks/>
        Public ReadOnly Property sOut() As String()
            Get
                Me.RaiseExceptionIfNecessary
                ' Index 1 is the array the server sent back in place of the sOut argument.
                Return CType(Me.results(1),String())
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.1433")>  _
    Public Delegate Sub FeedbackCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.1433")>  _
    Public Delegate Sub GetNewRCCompletedEventHandler(ByVal sender As Object, ByVal e As GetNewRCCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.1433")>  _
    Public Delegate Sub LizenceListCompleteCompletedEventHandler(ByVal sender As Object, ByVal e As LizenceListCompleteCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.1433")>  _
    Public Delegate Sub SendRCsToEmailCompletedEventHandler(ByVal sender As Object, ByVal e As SendRCsToEmailCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.1433")>  _
    Public Delegate Sub SetCSMCompletedEventHandler(ByVal sender As Object, ByVal e As SetCSMCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.1433"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class SendRCsToEmailCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Holds a single element, the Short return value.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Short
            Get
                Me.RaiseExceptionIfNecessary
                ' The Short return value, read only after the failure and cancellation check
                ' passes.
                Return CType(Me.results(0),Short)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.1433"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class LizenceListCompleteCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Index 0 holds the Short return value and index 1 the string returned for sList.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Short
            Get
                Me.RaiseExceptionIfNecessary
                ' The Short return value, read only after the failure and cancellation check
                ' passes.
                Return CType(Me.results(0),Short)
            End Get
        End Property
        
        '''<remarks/>
        Public ReadOnly Property sList() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' Index 1 is the string the server sent back in place of the sList argument.
                Return CType(Me.results(1),String)
            End Get
        End Property
    End Class
End Namespace

' Acts as a SOAP client for a remote service with two operations. Each operation takes a request
' object holding one string and returns a response object holding one string result. Each
' operation can be called in three ways: a blocking call through Invoke, a Begin/End pair built on
' IAsyncResult, or an event-based ...Async call. The event-based call's callback turns the
' framework's InvokeCompletedEventArgs into a typed args object and raises the matching Completed
' event. The client also records whether UseDefaultCredentials was chosen by the caller, so that
' moving Url away from a local endpoint turns default credentials off only when the constructor
' had turned them on by itself.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace BREWebReference

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053"),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="LoginAssistantRemoteIFBinding", [Namespace]:="http://LoginAssistant")>  _
    Public Class LoginAssistant
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol

        ''' <summary>
        ''' Filled in on the first event-based call and reused by later calls. It stays Nothing
        ''' until GenerateQPEAsync runs once.
        ''' </summary>
        Private invokeentryPoint_GenerateQPEOperationCompleted As System.Threading.SendOrPostCallback

        Private invokeentryPoint_PrintInstaQuoteOperationCompleted As System.Threading.SendOrPostCallback

        ''' <summary>
        ''' Is false only when the constructor switched default credentials on because the URL was
        ''' local. Setting UseDefaultCredentials sets it to true, and the Url setter reads it.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean

        ''' <summary>
        ''' The default endpoint is assigned through the shadowing Url property, not the base one,
        ''' so the credentials check in that setter also runs here.
        ''' </summary>
        Public Sub New()
            MyBase.New
            Me.Url = "http://10.16.58.33:8181/webservices/LoginAssistant"
            ' Only a URL whose host is "localhost" with a port of 1024 or above takes this branch.
            ' Default credentials are then enabled implicitly and left open for the Url setter to
            ' undo.
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                Me.UseDefaultCredentials = true
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' Marking the non-local case as explicit keeps the Url setter from ever changing
                ' UseDefaultCredentials afterwards.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub

        ''' <summary>
        ''' Shadows the base Url so that changing the endpoint can also reset credentials that were
        ''' enabled implicitly.
        ''' </summary>
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                ' Example: the client is built against a localhost URL on port 8080, so default
                ' credentials are true and the flag is false. Setting Url to a remote host makes
                ' all three conditions true, so default credentials are turned off. If the caller
                ' had set UseDefaultCredentials at any point, the flag would be true and the
                ' setting would be kept.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' Writes to the base property directly. Going through Me.UseDefaultCredentials
                    ' would set the flag to true and wrongly mark the value as the caller's
                    ' choice.
                    MyBase.UseDefaultCredentials = false
                End If
                MyBase.Url = value
            End Set
        End Property

        ''' <summary>
        ''' Any assignment here counts as explicit, even one that repeats the current value, and
        ''' stops later Url changes from overriding it.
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
        ''' Raised from the completion callback, and only when at least one handler is attached.
        ''' </summary>
        Public Event invokeentryPoint_GenerateQPECompleted As invokeentryPoint_GenerateQPECompletedEventHandler

        Public Event invokeentryPoint_PrintInstaQuoteCompleted As invokeentryPoint_PrintInstaQuoteCompletedEventHandler

        ''' <summary>
        ''' With the Bare parameter style, the request object itself becomes the SOAP body element
        ''' instead of being wrapped, and the SOAPAction is empty. Invoke returns the deserialized
        ''' outputs, and index 0 holds the response object.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Bare)>  _
        Public Function invokeentryPoint_GenerateQPE(<System.Xml.Serialization.XmlElementAttribute("invokeentryPoint_GenerateQPE", [Namespace]:="http://LoginAssistant")> ByVal invokeentryPoint_GenerateQPE1 As invokeentryPoint_GenerateQPE) As <System.Xml.Serialization.XmlElementAttribute("invokeentryPoint_GenerateQPEResponse", [Namespace]:="http://LoginAssistant")> invokeentryPoint_GenerateQPEResponse
            Dim results() As Object = Me.Invoke("invokeentryPoint_GenerateQPE", New Object() {invokeentryPoint_GenerateQPE1})
            Return CType(results(0),invokeentryPoint_GenerateQPEResponse)
        End Function

        ''' <summary>
        ''' The caller must pass the returned IAsyncResult to EndinvokeentryPoint_GenerateQPE to get
        ''' the response or any exception the call raised.
        ''' </summary>
        Public Function BegininvokeentryPoint_GenerateQPE(ByVal invokeentryPoint_GenerateQPE1 As invokeentryPoint_GenerateQPE, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("invokeentryPoint_GenerateQPE", New Object() {invokeentryPoint_GenerateQPE1}, callback, asyncState)
        End Function

        Public Function EndinvokeentryPoint_GenerateQPE(ByVal asyncResult As System.IAsyncResult) As invokeentryPoint_GenerateQPEResponse
            ' EndInvoke blocks until the call finishes, and it rethrows a failure that happened
            ' during the call.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),invokeentryPoint_GenerateQPEResponse)
        End Function

        ''' <summary>
        ''' Passes Nothing as userState, so the completion event cannot tell this call apart from
        ''' another started the same way.
        ''' </summary>
        Public Overloads Sub invokeentryPoint_GenerateQPEAsync(ByVal invokeentryPoint_GenerateQPE1 As invokeentryPoint_GenerateQPE)
            Me.invokeentryPoint_GenerateQPEAsync(invokeentryPoint_GenerateQPE1, Nothing)
        End Sub

        ''' <summary>
        ''' userState comes back in the event args and is the key that CancelAsync uses to find this
        ''' call.
        ''' </summary>
        Public Overloads Sub invokeentryPoint_GenerateQPEAsync(ByVal invokeentryPoint_GenerateQPE1 As invokeentryPoint_GenerateQPE, ByVal userState As Object)
            If (Me.invokeentryPoint_GenerateQPEOperationCompleted Is Nothing) Then
                Me.invokeentryPoint_GenerateQPEOperationCompleted = AddressOf Me.OninvokeentryPoint_GenerateQPEOperationCompleted
            End If
            ' The framework calls the cached delegate when the call finishes, passing an
            ' InvokeCompletedEventArgs as the Object argument.
            Me.InvokeAsync("invokeentryPoint_GenerateQPE", New Object() {invokeentryPoint_GenerateQPE1}, Me.invokeentryPoint_GenerateQPEOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' If no handler is subscribed, the results and any error are dropped without notice.
        ''' </summary>
        Private Sub OninvokeentryPoint_GenerateQPEOperationCompleted(ByVal arg As Object)
            ' invokeentryPoint_GenerateQPECompletedEvent is the hidden backing field that VB
            ' creates for the event. It is Nothing when there are no subscribers.
            If (Not (Me.invokeentryPoint_GenerateQPECompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent invokeentryPoint_GenerateQPECompleted(Me, New invokeentryPoint_GenerateQPECompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Works the same way as invokeentryPoint_GenerateQPE, using its own request and response
        ''' types and its own operation name.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Bare)>  _
        Public Function invokeentryPoint_PrintInstaQuote(<System.Xml.Serialization.XmlElementAttribute("invokeentryPoint_PrintInstaQuote", [Namespace]:="http://LoginAssistant")> ByVal invokeentryPoint_PrintInstaQuote1 As invokeentryPoint_PrintInstaQuote) As <System.Xml.Serialization.XmlElementAttribute("invokeentryPoint_PrintInstaQuoteResponse", [Namespace]:="http://LoginAssistant")> invokeentryPoint_PrintInstaQuoteResponse
            ' The operation name passed to Invoke must match this method's name, because the
            ' framework uses it to find the SOAP method attributes.
            Dim results() As Object = Me.Invoke("invokeentryPoint_PrintInstaQuote", New Object() {invokeentryPoint_PrintInstaQuote1})
            Return CType(results(0),invokeentryPoint_PrintInstaQuoteResponse)
        End Function

        Public Function BegininvokeentryPoint_PrintInstaQuote(ByVal invokeentryPoint_PrintInstaQuote1 As invokeentryPoint_PrintInstaQuote, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("invokeentryPoint_PrintInstaQuote", New Object() {invokeentryPoint_PrintInstaQuote1}, callback, asyncState)
        End Function

        Public Function EndinvokeentryPoint_PrintInstaQuote(ByVal asyncResult As System.IAsyncResult) As invokeentryPoint_PrintInstaQuoteResponse
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),invokeentryPoint_PrintInstaQuoteResponse)
        End Function

        Public Overloads Sub invokeentryPoint_PrintInstaQuoteAsync(ByVal invokeentryPoint_PrintInstaQuote1 As invokeentryPoint_PrintInstaQuote)
            Me.invokeentryPoint_PrintInstaQuoteAsync(invokeentryPoint_PrintInstaQuote1, Nothing)
        End Sub

        ''' <summary>
        ''' Uses its own cached delegate, so completions of the two operations never reach each
        ''' other's events.
        ''' </summary>
        Public Overloads Sub invokeentryPoint_PrintInstaQuoteAsync(ByVal invokeentryPoint_PrintInstaQuote1 As invokeentryPoint_PrintInstaQuote, ByVal userState As Object)
            If (Me.invokeentryPoint_PrintInstaQuoteOperationCompleted Is Nothing) Then
                Me.invokeentryPoint_PrintInstaQuoteOperationCompleted = AddressOf Me.OninvokeentryPoint_PrintInstaQuoteOperationCompleted
            End If
            Me.InvokeAsync("invokeentryPoint_PrintInstaQuote", New Object() {invokeentryPoint_PrintInstaQuote1}, Me.invokeentryPoint_PrintInstaQuoteOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Like the GenerateQPE callback, this skips building args when no one is listening.
        ''' </summary>
        Private Sub OninvokeentryPoint_PrintInstaQuoteOperationCompleted(ByVal arg As Object)
            If (Not (Me.invokeentryPoint_PrintInstaQuoteCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent invokeentryPoint_PrintInstaQuoteCompleted(Me, New invokeentryPoint_PrintInstaQuoteCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Cancels a pending event-based call whose userState matches. A cancelled call still
        ''' raises its Completed event, with Cancelled set to true.
        ''' </summary>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            MyBase.CancelAsync(userState)
        End Sub

        ''' <summary>
        ''' Treats a URL as local only when its host equals "localhost" ignoring case and its port
        ''' is at least 1024. For example, a localhost URL on port 80 gives False, while an
        ''' upper-case LOCALHOST URL on port 8080 gives True. A loopback IP address also gives
        ''' False.
        ''' </summary>
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            ' Nothing returns early above. A string that is not an absolute URI makes the Uri
            ' constructor throw, so the Url setter and the constructor throw as well.
            Dim wsUri As System.Uri = New System.Uri(url)
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class

    ''' <summary>
    ''' Request body for the first operation. XmlSerializer writes String_1 as an unqualified child
    ''' element inside the service namespace element.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.3053"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://LoginAssistant")>  _
    Public Class invokeentryPoint_GenerateQPE

        Private string_1Field As String

        ''' <summary>
        ''' Because IsNullable is true, a Nothing value is sent as an element marked xsi:nil instead
        ''' of being left out.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=true)>  _
        Public Property String_1() As String
            Get
                Return Me.string_1Field
            End Get
            Set
                Me.string_1Field = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Response body for the first operation, read by XmlSerializer from the reply element that
    ''' Invoke expects.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.3053"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://LoginAssistant")>  _
    Public Class invokeentryPoint_GenerateQPEResponse

        Private resultField As String

        ''' <summary>
        ''' A reply that marks the element as nil, or leaves it out, leaves result as Nothing.
        ''' Callers should check for that before using the value.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=true)>  _
        Public Property result() As String
            Get
                Return Me.resultField
            End Get
            Set
                Me.resultField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Request body for the second operation, with the same one-string shape as the first request.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.3053"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://LoginAssistant")>  _
    Public Class invokeentryPoint_PrintInstaQuote

        Private string_1Field As String

        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=true)>  _
        Public Property String_1() As String
            Get
                Return Me.string_1Field
            End Get
            Set
                Me.string_1Field = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Response body for the second operation. Its single result string can be Nothing in the same
    ''' way as the first response.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.3053"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://LoginAssistant")>  _
    Public Class invokeentryPoint_PrintInstaQuoteResponse

        Private resultField As String

        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=true)>  _
        Public Property result() As String
            Get
                Return Me.resultField
            End Get
            Set
                Me.resultField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Keeps the raw results array from the framework so that Result can cast element 0 only when
    ''' it is read.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class invokeentryPoint_GenerateQPECompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As invokeentryPoint_GenerateQPEResponse
            Get
                ' If the call failed, this throws a TargetInvocationException that wraps Error. If
                ' the call was cancelled, it throws InvalidOperationException. Handlers should
                ' check Error and Cancelled before reading Result.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),invokeentryPoint_GenerateQPEResponse)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Typed completion args for the second operation, built only by its completion callback.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class invokeentryPoint_PrintInstaQuoteCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As invokeentryPoint_PrintInstaQuoteResponse
            Get
                ' Throws in the same cases as the first operation's Result, so read it only after
                ' checking Error and Cancelled.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),invokeentryPoint_PrintInstaQuoteResponse)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Handler signature for the first operation's Completed event. sender is the client that
    ''' started the call.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053")>  _
    Public Delegate Sub invokeentryPoint_GenerateQPECompletedEventHandler(ByVal sender As Object, ByVal e As invokeentryPoint_GenerateQPECompletedEventArgs)

    ''' <summary>
    ''' Handler signature for the second operation's Completed event.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053")>  _
    Public Delegate Sub invokeentryPoint_PrintInstaQuoteCompletedEventHandler(ByVal sender As Object, ByVal e As invokeentryPoint_PrintInstaQuoteCompletedEventArgs)
End Namespace

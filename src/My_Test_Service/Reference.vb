' Acts as a SOAP client for an RPC-style service in the "urn:Testing_Service" namespace, offering
' each of its two operations as a blocking call and as an event-based asynchronous call. Blocking
' calls go through Invoke and return the first element of the result array as a string.
' Asynchronous calls go through InvokeAsync with a callback created on first use; that callback
' wraps the completion data in operation-specific event args and raises the matching event. The
' constructor reads the endpoint from application settings, and the shadowed Url and
' UseDefaultCredentials track whether credentials were chosen explicitly.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace My_Test_Service
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="Testing_ServiceBinding", [Namespace]:="urn:Testing_Service")>  _
    Public Class Testing_Service
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Null until the first Say_HelloAsync call; after that, the same delegate is reused for
        ''' every later asynchronous Say_Hello call.
        ''' </summary>
        Private Say_HelloOperationCompleted As System.Threading.SendOrPostCallback
        
        Private Check_KeyOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' False only when the constructor itself turned on default credentials for a localhost
        ''' endpoint; any explicit assignment to UseDefaultCredentials, or a non-local starting URL,
        ''' makes it true.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        Public Sub New()
            MyBase.New
            Me.Url = Global.G_Tickets.My.MySettings.Default.G_Tickets_My_Test_Service_Testing_Service
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                Me.UseDefaultCredentials = true
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                ' Default credentials are withdrawn only when all three conditions hold: the old
                ' URL was local, nobody set them explicitly, and the new URL is not local.
                ' Example: moving from localhost:8080 to a remote host turns them off. Assigning
                ' through MyBase leaves the explicit flag untouched.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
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
                MyBase.UseDefaultCredentials = value
                ' Once set here, later Url changes leave the caller's credential choice alone.
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        Public Event Say_HelloCompleted As Say_HelloCompletedEventHandler
        
        Public Event Check_KeyCompleted As Check_KeyCompletedEventHandler
        
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("urn:Testing_Service#hello", RequestNamespace:="urn:Testing_Service", ResponseNamespace:="urn:Testing_Service")>  _
        Public Function Say_Hello(ByVal name As String) As <System.Xml.Serialization.SoapElementAttribute("return")> String
            ' Arguments are sent in array order as RPC parameters, and results(0) holds the
            ' element named "return".
            Dim results() As Object = Me.Invoke("Say_Hello", New Object() {name})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub Say_HelloAsync(ByVal name As String)
            Me.Say_HelloAsync(name, Nothing)
        End Sub
        
        Public Overloads Sub Say_HelloAsync(ByVal name As String, ByVal userState As Object)
            ' The delegate is created once and cached so repeated async calls share one callback.
            If (Me.Say_HelloOperationCompleted Is Nothing) Then
                Me.Say_HelloOperationCompleted = AddressOf Me.OnSay_HelloOperationCompleted
            End If
            Me.InvokeAsync("Say_Hello", New Object() {name}, Me.Say_HelloOperationCompleted, userState)
        End Sub
        
        Private Sub OnSay_HelloOperationCompleted(ByVal arg As Object)
            ' If nothing is subscribed, the completion is dropped and the result cannot be read.
            ' The cast relies on the base class passing InvokeCompletedEventArgs to this callback.
            If (Not (Me.Say_HelloCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent Say_HelloCompleted(Me, New Say_HelloCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("urn:Testing_Service#checkstuff", RequestNamespace:="urn:Testing_Service", ResponseNamespace:="urn:Testing_Service")>  _
        Public Function Check_Key(ByVal input As String, ByVal input2 As String, ByVal input3 As String, ByVal input4 As String) As <System.Xml.Serialization.SoapElementAttribute("return")> String
            Dim results() As Object = Me.Invoke("Check_Key", New Object() {input, input2, input3, input4})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub Check_KeyAsync(ByVal input As String)
            Me.Check_KeyAsync(input, Nothing)
        End Sub
        
        Public Overloads Sub Check_KeyAsync(ByVal input As String, ByVal userState As Object)
            If (Me.Check_KeyOperationCompleted Is Nothing) Then
                Me.Check_KeyOperationCompleted = AddressOf Me.OnCheck_KeyOperationCompleted
            End If
            Me.InvokeAsync("Check_Key", New Object() {input}, Me.Check_KeyOperationCompleted, userState)
        End Sub
        
        Private Sub OnCheck_KeyOperationCompleted(ByVal arg As Object)
            ' Same rule as the Say_Hello callback: with no subscribers, the result is discarded.
            If (Not (Me.Check_KeyCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent Check_KeyCompleted(Me, New Check_KeyCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Cancels only the pending call started with this same userState object.
        ''' </summary>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            MyBase.CancelAsync(userState)
        End Sub
        
        ''' <summary>
        ''' Returns true only for host "localhost" (compared case-insensitively) on port 1024 or
        ''' higher. Example: localhost:80 gives false because 80 is below 1024. Null or empty input
        ''' returns false before any parsing, while a malformed or relative string makes New Uri
        ''' throw UriFormatException.
        ''' </summary>
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            Dim wsUri As System.Uri = New System.Uri(url)
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class Say_HelloCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Holds the raw response array from the call; only index 0 is ever read.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As String
            Get
                ' Throws if the call failed (wrapping the error in TargetInvocationException) or
                ' was cancelled (InvalidOperationException), so the cast below runs only after a
                ' successful call.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class Check_KeyCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Behaves like Say_HelloCompletedEventArgs.Result: errors and cancellation are thrown here
        ''' instead of being returned.
        ''' </summary>
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Subscribers receive the proxy instance as sender and read the outcome through e.Result.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0")>  _
    Public Delegate Sub Say_HelloCompletedEventHandler(ByVal sender As Object, ByVal e As Say_HelloCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0")>  _
    Public Delegate Sub Check_KeyCompletedEventHandler(ByVal sender As Object, ByVal e As Check_KeyCompletedEventArgs)
    
End Namespace

' A SOAP client for one remote operation, MFGUpdate, which sends seven site and version values and
' returns a string. Callers set HeaderValue to a Header holding a username and password before
' calling, and every MFGUpdate request carries it as a SOAP header. The operation can be called
' three ways: synchronously, through the BeginMFGUpdate/EndMFGUpdate pair, or through
' MFGUpdateAsync, which raises MFGUpdateCompleted with a MFGUpdateCompletedEventArgs. The shadowed
' Url and UseDefaultCredentials properties share a flag, so default credentials switched on
' automatically for a local endpoint are switched off again when Url moves to a non-local one.
Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace PELNOTORGatewaySetup
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1586.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="PELNOTORGatewaySetupSoap", [Namespace]:="http://tempuri.org/Setup/PELNOTORGatewaySetup")>  _
    Public Class PELNOTORGatewaySetup
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Read through the HeaderValue property, which the SoapHeader attribute on MFGUpdate
        ''' names, so it must be assigned before MFGUpdate or its async forms are called.
        ''' </summary>
        Private headerValueField As Header
        
        ''' <summary>
        ''' Created on the first MFGUpdateAsync call and reused by every later one.
        ''' </summary>
        Private MFGUpdateOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' False only when the constructor turned on default credentials by itself; any assignment
        ''' through UseDefaultCredentials sets it true.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        '''<remarks/>
        Public Sub New()
            MyBase.New
            ' This goes through the shadowed Url setter, but MyBase.Url is still Nothing here, so
            ' that setter changes no credentials.
            Me.Url = "http://setup-host.example/Setup/services/PELNOTORGatewaySetup.asmx"
            ' A localhost endpoint on a port of 1024 or above gets default credentials but is
            ' marked as not explicit, so a later move to a remote Url can turn them off again.
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                Me.UseDefaultCredentials = true
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' A non-local starting Url counts as an explicit choice, so later Url changes
                ' never touch UseDefaultCredentials.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        Public Property HeaderValue() As Header
            Get
                Return Me.headerValueField
            End Get
            Set
                Me.headerValueField = value
            End Set
        End Property
        
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                ' Credentials are cleared only when all three conditions hold, for example moving
                ' from localhost:8080 to a remote host while the flag is still false; moving from
                ' one remote host to another leaves them as they are.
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
                ' Any assignment, even one that repeats the current value, stops the Url setter
                ' from changing credentials later.
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        '''<remarks/>
        Public Event MFGUpdateCompleted As MFGUpdateCompletedEventHandler
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapHeaderAttribute("HeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/Setup/PELNOTORGatewaySetup/MFGUpdate", RequestNamespace:="http://tempuri.org/Setup/PELNOTORGatewaySetup", ResponseNamespace:="http://tempuri.org/Setup/PELNOTORGatewaySetup", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function MFGUpdate(ByVal SiteID As String, ByVal PELNOTORVersion As String, ByVal FrameworkVersion As String, ByVal GatewayVersion As String, ByVal Port As String, ByVal VirtualDirectory As String, ByVal Secure As Boolean) As String
            ' The array order must match the operation's parameter order. Element 0 of the results
            ' is the string returned by the service.
            Dim results() As Object = Me.Invoke("MFGUpdate", New Object() {SiteID, PELNOTORVersion, FrameworkVersion, GatewayVersion, Port, VirtualDirectory, Secure})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Function BeginMFGUpdate(ByVal SiteID As String, ByVal PELNOTORVersion As String, ByVal FrameworkVersion As String, ByVal GatewayVersion As String, ByVal Port As String, ByVal VirtualDirectory As String, ByVal Secure As Boolean, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' EndMFGUpdate must later be given the IAsyncResult returned here to obtain the
            ' string.
            Return Me.BeginInvoke("MFGUpdate", New Object() {SiteID, PELNOTORVersion, FrameworkVersion, GatewayVersion, Port, VirtualDirectory, Secure}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndMFGUpdate(ByVal asyncResult As System.IAsyncResult) As String
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub MFGUpdateAsync(ByVal SiteID As String, ByVal PELNOTORVersion As String, ByVal FrameworkVersion As String, ByVal GatewayVersion As String, ByVal Port As String, ByVal VirtualDirectory As String, ByVal Secure As Boolean)
            ' Passes a Nothing userState, so this call cannot be singled out for CancelAsync.
            Me.MFGUpdateAsync(SiteID, PELNOTORVersion, FrameworkVersion, GatewayVersion, Port, VirtualDirectory, Secure, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub MFGUpdateAsync(ByVal SiteID As String, ByVal PELNOTORVersion As String, ByVal FrameworkVersion As String, ByVal GatewayVersion As String, ByVal Port As String, ByVal VirtualDirectory As String, ByVal Secure As Boolean, ByVal userState As Object)
            If (Me.MFGUpdateOperationCompleted Is Nothing) Then
                Me.MFGUpdateOperationCompleted = AddressOf Me.OnMFGUpdateOperationCompleted
            End If
            ' userState is handed back in the completion event and identifies this call for
            ' CancelAsync.
            Me.InvokeAsync("MFGUpdate", New Object() {SiteID, PELNOTORVersion, FrameworkVersion, GatewayVersion, Port, VirtualDirectory, Secure}, Me.MFGUpdateOperationCompleted, userState)
        End Sub
        
        Private Sub OnMFGUpdateOperationCompleted(ByVal arg As Object)
            ' MFGUpdateCompletedEvent is the event's backing delegate; with no subscribers the
            ' result is dropped.
            If (Not (Me.MFGUpdateCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Errors and cancellation are not thrown here; they travel in the event args and
                ' surface only when Result is read.
                RaiseEvent MFGUpdateCompleted(Me, New MFGUpdateCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            ' Cancels the pending MFGUpdateAsync call that was started with the same userState.
            MyBase.CancelAsync(userState)
        End Sub
        
        ''' <summary>
        ''' Local means the host is "localhost" in any letter case and the port is at least 1024.
        ''' For example, localhost:80 returns false. Nothing or an empty string returns false, and
        ''' any other string that is not a valid URI makes New Uri throw.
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
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.1586.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/Setup/PELNOTORGatewaySetup"),  _
     System.Xml.Serialization.XmlRootAttribute([Namespace]:="http://tempuri.org/Setup/PELNOTORGatewaySetup", IsNullable:=false)>  _
    Public Class Header
        Inherits System.Web.Services.Protocols.SoapHeader
        
        ''' <summary>
        ''' Serialized with the password as elements of the SOAP header under the service namespace.
        ''' </summary>
        Private usernameField As String
        
        Private passwordField As String
        
        '''<remarks/>
        Public Property Username() As String
            Get
                Return Me.usernameField
            End Get
            Set
                Me.usernameField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Password() As String
            Get
                Return Me.passwordField
            End Get
            Set
                Me.passwordField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1586.0")>  _
    Public Delegate Sub MFGUpdateCompletedEventHandler(ByVal sender As Object, ByVal e As MFGUpdateCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1586.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class MFGUpdateCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Holds the completed invocation's results; element 0 is the operation's string return
        ''' value.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As String
            Get
                ' Throws InvalidOperationException if the call was cancelled, or
                ' TargetInvocationException wrapping the error if it failed, before any result is
                ' read.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
End Namespace

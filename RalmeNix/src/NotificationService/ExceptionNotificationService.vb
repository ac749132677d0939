' Builds a SOAP client for a remote exception-notification web service. The constructor starts
' from a fixed endpoint URL and swaps in the "Exception" value from a per-user registry key when
' that key opens. Any error while reading the registry is swallowed, so the client keeps whichever
' URL it had reached. Notify sends one report synchronously through the base protocol's Invoke.
' BeginNotify and EndNotify are the asynchronous pair, and EndNotify must receive the IAsyncResult
' that its BeginNotify returned.
Option Strict On
Option Explicit On

Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.ComponentModel
Imports System

Namespace NotificationService
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="ExceptionNotificationServiceSoap", [Namespace]:="http://valvatia.com/")>  _
    Public Class ExceptionNotificationService
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        Public Sub New()
            MyBase.New()

            Dim objRegistry As Microsoft.Win32.RegistryKey

            Try
                ' Production Url
                Me.Url = "http://exception.valvatia.com/exceptionnotification/Notifyservice.asmx"

                ' Get the exception notification URL out of the registry.
                objRegistry = Microsoft.Win32.Registry.CurrentUser
                objRegistry = objRegistry.OpenSubKey("Software\\ValvaTia\\Gateway Service")

                ' OpenSubKey returns Nothing when the key is absent, so the built-in URL stays in
                ' that case.
                If Not objRegistry Is Nothing Then
                    ' GetValue falls back to the current URL when the value name is missing, so a
                    ' key without an "Exception" value leaves the endpoint unchanged.
                    Me.Url = CType(objRegistry.GetValue("Exception", Me.Url), String)
                End If
            Catch ex As Exception
            Finally
                If Not objRegistry Is Nothing Then objRegistry.Close()
                objRegistry = Nothing
            End Try
        End Sub
        
        ''' <summary>
        ''' The SOAP action and namespaces must match the service contract, and the four arguments
        ''' go out in this order, wrapped in one Notify element.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://valvatia.com/Notify", RequestNamespace:="http://valvatia.com/", ResponseNamespace:="http://valvatia.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub Notify(ByVal ApplicationName As String, ByVal ApplicationRevision As String, ByVal ManufacturerIdentifier As String, ByVal ExceptionLog As String)
            Me.Invoke("Notify", New Object() {ApplicationName, ApplicationRevision, ManufacturerIdentifier, ExceptionLog})
        End Sub
        
        Public Function BeginNotify(ByVal ApplicationName As String, ByVal ApplicationRevision As String, ByVal ManufacturerIdentifier As String, ByVal ExceptionLog As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("Notify", New Object() {ApplicationName, ApplicationRevision, ManufacturerIdentifier, ExceptionLog}, callback, asyncState)
        End Function
        
        Public Sub EndNotify(ByVal asyncResult As System.IAsyncResult)
            Me.EndInvoke(asyncResult)
        End Sub
    End Class
End Namespace

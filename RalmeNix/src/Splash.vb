' Shows the wizard's welcome text based on whether the supplied gateway configuration has already
' been set up, and lets the user open a connection-check page in the browser. Open must be called
' first, because it stores the configuration that the test button later reads for the IP address,
' virtual directory and secure flag. The portal address comes from the application settings,
' overridden by a value under the current user's registry key when that key exists.
Imports RalmeNix.Documents.Configuration
Imports RalmeNix.Documents.Setup
Imports RalmeNix.Documents.Data
Imports System.Configuration
Imports Microsoft.Win32
Imports System.Data.SqlClient
Imports Microsoft

Public Class Splash

#Region " Enclosed Classes and Enumerations "
#End Region

#Region " Constants and Declarations "

    Private Configuration As Gateway
    Private Manufacturer As ManufacturerContainer
    Const SUB_KEY As String = "Software\\ValvaTia\\Gateway Service"

#End Region

#Region " Windows Form Designer generated code "

    Public Sub New()

        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

#End Region

#Region " Shared Methods "
#End Region

#Region " Constructors and Finalizers "
#End Region

#Region " Properties "
#End Region

#Region " Methods "

    ''' <summary>
    ''' Returns True on success; any failure is wrapped and rethrown rather than reported as False.
    ''' The test button and its label are shown only when Configured is set.
    ''' </summary>
    Public Function Open(ByRef Config As Documents.Configuration.Gateway) As Boolean

        Try
            Configuration = Config
            If Configuration.Configured IsNot Nothing Then
                lblWelcome.Text = "Your PELNOTORGateway server has been configured..."
                lblMessage.Text = "You can now use this wizard to modify your PELNOTORGateway settings and check your connection by clicking the 'Test PELNOTORGateway' button."
                btnTestConnection.Visible = True
                lblTestPELNOTORGateway.Visible = True
                lblTestPELNOTORGateway.Text = "IP Address: " & Configuration.IPAddress
            Else
                btnTestConnection.Visible = False
                lblTestPELNOTORGateway.Visible = False
            End If
            Return True
        Catch ex As Exception
            Throw New BCException("Failure opening User Ctrl.", ex)
        End Try

    End Function

    Private Sub btnTestConnection_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTestConnection.Click

        Try
            ' Appending "" turns a Nothing address or directory into an empty string before
            ' escaping, since EscapeDataString rejects null. Failures are published instead of
            ' rethrown, so the wizard stays open.
            Process.Start("iexplore", GatewayPortalURL() & "/info/connectioncheck/?ip=" & Uri.EscapeDataString(Configuration.IPAddress & "") & "&dir=" & Uri.EscapeDataString(Configuration.VirtualDirectory & "") & "&secure=" & Configuration.IsSecure)
        Catch ex As Exception
            Publisher.Publish(New BCException("Failure testing connection from wizard.", ex))
        End Try

    End Sub

    Private Function GatewayPortalURL() As String

        Dim key As RegistryKey

        Try

            ' The function name acts as the return variable, so this setting is the fallback
            ' result and survives any later exception.
            GatewayPortalURL = ConfigurationSettings.AppSettings("GatewayPortalURL")

            key = Registry.CurrentUser
            key = key.OpenSubKey(SUB_KEY)

            If key IsNot Nothing Then
                ' The current value is passed as the default, so a missing GWPortalURL value
                ' leaves the setting in place.
                GatewayPortalURL = CStr(key.GetValue("GWPortalURL", GatewayPortalURL))
            End If

        Catch ex As Exception
            'Do nothing
        Finally
            ' Only the handle last assigned to key is closed here.
            If key IsNot Nothing Then key.Close()
            key = Nothing
        End Try

    End Function

#End Region

End Class

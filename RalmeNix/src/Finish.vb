' Shows and checks the gateway address held by a configuration object, as a wizard page. Open
' stores the configuration and writes the address label. The test button reads that stored
' configuration, builds a connection-check URL on a portal whose base comes from GatewayPortalURL,
' and opens it in Internet Explorer.
Imports Microsoft.VisualBasic
Imports PELNOTORGateway = RalmeNix.Documents.Configuration
Imports System.Diagnostics.Process
Imports Microsoft.Win32
Imports System.Configuration.ConfigurationSettings

Public Class Finish
    Inherits System.Windows.Forms.UserControl

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' Only Open sets this. Clicking the test button before Open hits a null reference, which the
    ''' handler catches and passes to Publisher.Publish.
    ''' </summary>
    Dim Configuration As PELNOTORGateway.Gateway

    Private Const SUB_KEY As String = "Software\\ValvaTia\\Gateway Service"

#End Region

#Region "Opening/Validating/Saving"

    Public Sub Open(ByVal Config As PELNOTORGateway.Gateway)
        Try
            Configuration = Config

            lblTestPELNOTORGateway.Visible = True
            Select Case Configuration.Port
                Case "80", "443", ""
                    lblTestPELNOTORGateway.Text = "IP Address: " & Configuration.IPAddress
                Case Else
                    lblTestPELNOTORGateway.Text = "IP Address: " & Configuration.IPAddress & ":" & Configuration.Port
            End Select
        Catch ex As Exception
            Throw New BCException("Failure opening User Ctrl.", ex)
        End Try
    End Sub

#End Region

#Region " Click Event Handlers "

    Private Sub btnTestConnection_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnTestConnection.Click
        Try
            ' This uses the same port rule as Open, so the checked address matches the shown one.
            ' Save stores ports 80 and 443 as an empty port.
            Select Case Configuration.Port
                Case "80", "443", ""
                    Start("iexplore", GatewayPortalURL() & "/info/connectioncheck/?ip=" & _
                          Configuration.IPAddress & "&dir=" & _
                          Configuration.VirtualDirectory & "&secure=" & _
                          Configuration.IsSecure)
                Case Else
                    Start("iexplore", GatewayPortalURL() & "/info/connectioncheck/?ip=" & _
                          Configuration.IPAddress & ":" & Configuration.Port & "&dir=" & _
                          Configuration.VirtualDirectory & "&secure=" & _
                          Configuration.IsSecure)
            End Select

        Catch ex As Exception
            Publisher.Publish(New BCException("Failure testing connection from wizard.", ex))
        End Try
    End Sub

#End Region

#Region "Properties"

    ''' <summary>
    ''' A GWPortalURL value under SUB_KEY in the current user's registry overrides the
    ''' GatewayPortalURL app setting. GetValue falls back to the app setting when that value is
    ''' absent, and an exception after the setting is read leaves the setting as the result.
    ''' </summary>
    Private Function GatewayPortalURL() As String
        Dim regKey As RegistryKey
        Dim strURL As String
        Try
            strURL = AppSettings("GatewayPortalURL")
            regKey = Registry.CurrentUser
            regKey = regKey.OpenSubKey(SUB_KEY)
            If Not regKey Is Nothing Then
                strURL = regKey.GetValue("GWPortalURL", strURL)
            End If
        Catch ex As Exception

        Finally
            If Not regKey Is Nothing Then regKey.Close()
            regKey = Nothing
        End Try

        Return strURL
    End Function

#End Region

End Class

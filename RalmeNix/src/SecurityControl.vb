Option Explicit On

Imports RalmeNix.CGlobals
Imports RalmeNix.Documents

Imports System.IO
Imports System.DirectoryServices

<System.Runtime.InteropServices.ComVisible(False)> _
Public Class SecurityControl
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Shared state for every method below. Open must assign it first, because
    ''' PopulateAnonymousUser and SetVDirSettings read WebServerID and VirtualDirectory from it, and
    ''' DisplayAnonymousUser reads the account from it.
    ''' </summary>
    Dim Configuration As RalmeNix.Documents.Configuration.Gateway

    ''' <summary>
    ''' Loads the anonymous account from the virtual directory into Configuration, replacing any
    ''' stored domain, user name and password, then shows it.
    ''' </summary>
    Public Function Open(ByRef Config As RalmeNix.Documents.Configuration.Gateway) As Boolean
        Try
            Configuration = Config
            ' Population must run before display, so that the text boxes show the account just
            ' read from the virtual directory rather than the values previously held in
            ' Configuration.
            PopulateAnonymousUser()
            DisplayAnonymousUser()
            Return True
        Catch ex As Exception
            Throw New BCException("Failure opening User Ctrl.", ex)
        End Try
    End Function

    ''' <summary>
    ''' The virtual directory settings are written only when domain, user name and password are all
    ''' non-empty. Example message: "Error: Domain or Workgroup is required, Username is required".
    ''' </summary>
    Public Function Validate() As Boolean
        Try
            Dim sb As New System.Text.StringBuilder("Error: ")
            Dim Valid As Boolean = True
            If txtSecurityDomain.Text = "" Then
                Valid = False
                Me.lblValidationSummary.Visible = True
                sb.Append("Domain or Workgroup is required")
            Else
                ' Only this first check can set Valid back to True. The later checks can only
                ' clear it, so one missing field is enough to block the write.
                Valid = True
            End If

            If txtSecurityUserName.Text.Trim = "" Then
                ' A False Valid here means an earlier message was already appended, so a comma
                ' separator goes before this one.
                If Valid = False Then
                    Me.lblValidationSummary.Visible = True
                    sb.Append(", Username is required")
                Else
                    Me.lblValidationSummary.Visible = True
                    sb.Append("Username is required")
                End If
                Valid = False
            End If

            If txtSecurityPassword.Text.Trim = "" Then
                If Valid = False Then
                    Me.lblValidationSummary.Visible = True
                    sb.Append(", Password is required")
                Else
                    Me.lblValidationSummary.Visible = True
                    sb.Append("Password is required")
                End If
                Valid = False
            End If

            lblValidationSummary.Text = sb.ToString()
            lblValidationSummary.Visible = Not (Valid)

            ' SetVDirSettings takes the account from the text boxes, not from Configuration, so
            ' whatever the user typed is what gets written.
            If Valid = True Then
                SetVDirSettings()
            End If
            Return Valid
        Catch ex As Exception
            Throw New BCException("Failure validating.", ex)
        End Try
    End Function

    Public Sub PopulateAnonymousUser()
        Dim VDir As DirectoryEntry
        Try
            ' With WebServerID "1" and VirtualDirectory "App", this gives
            ' "IIS:\\localhost\W3SVC\1\root\App".
            Dim TargetString As String = "IIS:\\localhost\W3SVC\" + Configuration.WebServerID + "\root\" + _
                                             Configuration.VirtualDirectory
            VDir = New DirectoryEntry(TargetString)
            ' "WORK\svc" yields Domain "WORK" and Username "svc". Any other segment count keeps
            ' only the first segment as the user name and clears the domain. An unset property has
            ' no Item(0), which surfaces as BCException.
            Dim AnonymousUsername As String() = VDir.Properties("AnonymousUserName").Item(0).split("\")

            If AnonymousUsername.GetLength(0) = 2 Then
                Configuration.Domain = AnonymousUsername(0)
                Configuration.Username = AnonymousUsername(1)
            Else
                Configuration.Username = AnonymousUsername(0)
                Configuration.Domain = ""
            End If
            ' A missing AnonymousUserPass value has no Item(0), so it surfaces as BCException just
            ' like a missing user name.
            Configuration.Password = _
                CStr(VDir.Properties("AnonymousUserPass").Item(0))
        Catch ex As Exception
            Throw New BCException("Failure getting anonymous user.", ex)
        Finally
            VDir = Nothing
        End Try

    End Sub

    Public Sub DisplayAnonymousUser()
        Try
            txtSecurityUserName.Text = Configuration.Username
            txtSecurityDomain.Text = Configuration.Domain
            txtSecurityPassword.Text = Configuration.Password
        Catch ex As Exception
            Throw New BCException("Failure displaying anonymous user.", ex)
        End Try
    End Sub


    Public Sub SetVDirSettings()
        Dim VDir As DirectoryEntry
        Try
            ' Same path layout as in PopulateAnonymousUser, so reading and writing address the
            ' same site and directory.
            Dim TargetString As String = "IIS:\\localhost\W3SVC\" + Configuration.WebServerID + "\Root\" + _
                                Configuration.VirtualDirectory
            VDir = New DirectoryEntry(TargetString)
            ' Read and script access are on, while write, execute and directory browsing are off.
            ' Anonymous and NTLM authentication are on, and Basic is off.
            VDir.Properties("AccessRead").Item(0) = True
            VDir.Properties("AccessWrite").Item(0) = False
            VDir.Properties("AccessExecute").Item(0) = False
            VDir.Properties("AuthAnonymous").Item(0) = True
            VDir.Properties("AuthBasic").Item(0) = False
            VDir.Properties("AuthNTLM").Item(0) = True
            VDir.Properties("ContentIndexed").Item(0) = True
            VDir.Properties("EnableDirBrowsing").Item(0) = False
            ' Trimmed values are written back to the boxes, so the user sees what is stored.
            ' Validate checks the domain without trimming, so a domain of only spaces passes
            ' validation, becomes empty here, and is then replaced by the machine name.
            txtSecurityDomain.Text = txtSecurityDomain.Text.Trim
            txtSecurityUserName.Text = txtSecurityUserName.Text.Trim
            txtSecurityPassword.Text = txtSecurityPassword.Text.Trim
            If txtSecurityDomain.Text = "" Then
                txtSecurityDomain.Text = System.Environment.MachineName
            End If
            ' For example, domain "WORK" and user "svc" are stored as "WORK\svc", which
            ' PopulateAnonymousUser later splits back into the same two parts. Configuration's
            ' Domain, Username and Password fields are not updated by this method.
            VDir.Properties("AnonymousUserName").Item(0) = txtSecurityDomain.Text + "\" + txtSecurityUserName.Text
            VDir.Properties("AnonymousUserPass").Item(0) = txtSecurityPassword.Text
            ' Sync is off so the password written above is the one used.
            VDir.Properties("AnonymousPasswordSync").Item(0) = False
            ' The application's friendly name and its package name both take the virtual directory
            ' name.
            VDir.Properties("AppFriendlyName").Item(0) = Configuration.VirtualDirectory
            VDir.Properties("AppPackageName").Item(0) = Configuration.VirtualDirectory
            VDir.Properties("AccessScript").Item(0) = True
            ' Property writes are cached until this call, so a failure earlier leaves the virtual
            ' directory unchanged.
            VDir.CommitChanges()
        Catch ex As Exception
            Throw New BCException("Failure updating virtual directory settings.", ex)
        Finally
            VDir = Nothing
        End Try
    End Sub
End Class

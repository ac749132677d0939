' A Windows Forms user control that lets the user pick a local IIS website, a port and a secure
' flag, and writes them into a gateway configuration object. Open must run first: it stores the
' configuration, fills the port and IP fields, and then PopulateWebServers reads the W3SVC
' children into WebServers and DisplayWebServers binds them to the list. Validate copies the
' selection back into the configuration. When no virtual directory is recorded yet, it calls
' CreateVirtualDirectory, which creates PELNOTORGateway under the site's Root if Exists reports it
' missing and then applies application settings through SetVirDirSettings.
Option Explicit On
Imports System.DirectoryServices
Imports System.ComponentModel
Public Class WebServerControl
    Inherits System.Windows.Forms.UserControl

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

#End Region

#Region " Global Variables "

    ''' <summary>
    ''' Set by Open and read or written by DisplayWebServers, Validate and CreateVirtualDirectory,
    ''' so Open has to be called before any of them.
    ''' </summary>
    Private Configuration As Documents.Configuration.Gateway
    ''' <summary>
    ''' Holds DictionaryEntry items keyed by the site's service number (the directory entry name),
    ''' with the ServerComment as the value.
    ''' </summary>
    Private WebServers As ArrayList
    Private VDirs As ArrayList
#End Region

#Region " Public Methods "

    Public Function Open(ByRef Config As Documents.Configuration.Gateway) As Boolean
        Try
            Me.Configuration = Config

            ' IsSecure is held as a string and only a non-Nothing value touches the checkbox.
            ' Setting Checked can raise chkSecure_CheckedChanged, which rewrites txtPort, so the
            ' port assignments below must run after this line.
            If Not Me.Configuration.IsSecure Is Nothing Then chkSecure.Checked = CBool(Me.Configuration.IsSecure)

            ' A Configured value of Nothing is treated as a first setup: the IP fields are hidden
            ' and the port defaults to 80.
            If Me.Configuration.Configured Is Nothing Then

                Me.txtPort.Text = "80"

                Me.lblIPAddress.Visible = False
                Me.txtIPAddress.Visible = False

            Else

                Me.lblIPAddress.Visible = True
                Me.txtIPAddress.Visible = True

                Me.txtIPAddress.Text = Me.Configuration.IPAddress

                ' An empty stored port falls back to the scheme default, so secure with Port ""
                ' shows 443. A stored value such as "8080" is kept as is.
                If chkSecure.Checked Then
                    If Me.Configuration.Port = "" Then
                        Me.txtPort.Text = "443"
                    Else
                        Me.txtPort.Text = Me.Configuration.Port
                    End If
                Else
                    If Me.Configuration.Port = "" Then
                        Me.txtPort.Text = "80"
                    Else
                        Me.txtPort.Text = Me.Configuration.Port
                    End If
                End If

            End If

            Me.lblPortError.Visible = False

            Call PopulateWebServers()
            Return True

        Catch ex As Exception
            Throw New BCException("Failure opening User Ctrl.", ex)
        End Try
    End Function

    Public Function Validate() As Boolean
        Try

            ' The result starts True and is cleared when no site is selected or the port box is
            ' empty.
            Validate = True

            If Me.lstWebServers.SelectedItem Is Nothing Then
                Validate = False
                Me.lblValidationSummary.Text = "Web Server Error: A webserver was not selected."
                Me.lblValidationSummary.Visible = True
            Else

                ' SelectedItem is a DictionaryEntry read late-bound: value is the ServerComment
                ' and key is the service number.
                Me.Configuration.WebServer = CType((Me.lstWebServers.SelectedItem.value), String)
                Me.Configuration.WebServerID = CType((Me.lstWebServers.SelectedItem.key), String)

                ' This runs only while no virtual directory is recorded. Because the next line
                ' records the name, later calls skip the creation step.
                If Me.Configuration.VirtualDirectory Is Nothing Then Call CreateVirtualDirectory()
                Me.Configuration.VirtualDirectory = "PELNOTORGateway"
                Me.Configuration.IsSecure = CStr(Me.chkSecure.Checked)
                ' The port and IP are stored before the empty-port check, so they are written even
                ' when Validate then returns False.
                Me.Configuration.Port = Me.txtPort.Text
                Me.Configuration.IPAddress = Me.txtIPAddress.Text
                Me.Configuration.InstallPath = Application.StartupPath

                If Me.txtPort.Text <> "" Then
                    Validate = True
                    Me.lblPortError.Visible = False
                Else
                    Validate = False
                    Me.lblPortError.Visible = True
                End If
            End If

        Catch ex As Exception
            Throw New BCException("Failure validating.", ex)
        End Try
    End Function

#End Region

#Region " Private Methods "
    Public Sub PopulateWebServers()
        Dim oW3Svc As DirectoryEntry

        Dim oWebSvr As DirectoryEntry

        Try
            Try
                ' A fresh list on each call keeps repeated Open calls from piling up duplicate
                ' sites.
                Me.WebServers = New ArrayList

                'Open the W3SVC node in IIS to loop through the directory entries.
                oW3Svc = New DirectoryEntry("IIS:\\localhost\W3SVC")
                'Loop through the list of websites IIS has.
                For Each oWebSvr In oW3Svc.Children
                    ' Only children of schema class IIsWebServer are listed; every other W3SVC
                    ' child is skipped.
                    If oWebSvr.SchemaClassName = "IIsWebServer" Then
                        'Add the website to the list with the service number as the KEY and the ServerComment as the value.
                        Me.WebServers.Add(New DictionaryEntry(oWebSvr.Name, oWebSvr.Properties("ServerComment")(0)))
                    End If
                    oWebSvr.Dispose()
                Next

                Call DisplayWebServers()

            Catch ex As Exception
                ' This inner catch also receives failures from DisplayWebServers. It shows the
                ' message in the label and returns normally, so Open still returns True with an
                ' empty or partial list.
                Me.lblValidationSummary.Text = "Web Server Error: " & ex.Message
                Me.lblValidationSummary.Visible = True
            End Try

        Catch ex As Exception
            Throw New BCException("Failure populating web server.", ex)
        Finally
            If Not oW3Svc Is Nothing Then oW3Svc.Dispose()
            oW3Svc = Nothing
        End Try
    End Sub

    Public Sub DisplayWebServers()
        Try
            Dim myDictionaryItem As DictionaryEntry

            Me.lstWebServers.DataSource = Me.WebServers
            Me.lstWebServers.DisplayMember = "Value"
            Me.lstWebServers.ValueMember = "Key"

            ' Selects the saved site by matching WebServerID against each key; SelectedValue works
            ' through ValueMember "Key".
            For Each myDictionaryItem In Me.lstWebServers.Items

                If myDictionaryItem.Key = Me.Configuration.WebServerID Then
                    Me.lstWebServers.SelectedValue = Me.Configuration.WebServerID
                End If
            Next

            ' With no saved match the first site is chosen. On an empty list this assignment
            ' throws, and the message ends up in the validation label.
            If Me.lstWebServers.SelectedIndex = -1 Then
                Me.lstWebServers.SelectedIndex = 0
            End If

        Catch ex As Exception
            Throw New BCException("Failure displaying web servers.", ex)
        End Try
    End Sub

    ''' <summary>
    ''' If PELNOTORGateway already exists under the site's Root, only the application settings are
    ''' applied again.
    ''' </summary>
    Public Sub CreateVirtualDirectory()
        Dim oRoot As DirectoryEntry
        Dim oVir As DirectoryEntry
        Dim sRootPath As String
        Dim sVdirPath As String

        Try
            ' Both paths come from the selected key, so key "1" gives ...\W3SVC\1\Root and
            ' ...\W3SVC\1\Root\PELNOTORGateway.
            sRootPath = "IIS:\\localhost\W3SVC\" & Me.lstWebServers.SelectedItem.key & "\Root"
            sVdirPath = "IIS:\\localhost\W3SVC\" & Me.lstWebServers.SelectedItem.key & "\Root\PELNOTORGateway"
            If Not Exists(sVdirPath) Then
                oRoot = New DirectoryEntry(sRootPath)
                ' The child takes the Root's schema class. It is committed once to exist before
                ' its Path is set and committed again.
                oVir = oRoot.Children.Add("PELNOTORGateway", oRoot.SchemaClassName.ToString)
                oVir.CommitChanges()
                oVir.Properties("Path")(0) = Application.StartupPath
                oVir.CommitChanges()
                Me.SetVirDirSettings(sVdirPath)
            Else
                Me.SetVirDirSettings(sVdirPath)
            End If

        Catch ex As Exception
            Throw New BCException("Failure creating Virtual Directory.", ex)
        Finally
            If Not oRoot Is Nothing Then oRoot.Dispose()
            If Not oVir Is Nothing Then oVir.Dispose()
            oRoot = Nothing
            oVir = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Works on the same node through two objects. The late-bound ADSI object from GetObject
    ''' performs AppCreate(True), and then a DirectoryEntry sets the package and friendly names and
    ''' script access and commits them.
    ''' </summary>
    Public Sub SetVirDirSettings(ByVal sServerPathFull As String)
        Dim oVDir As Object
        Dim oDE As DirectoryEntry

        Try
            'I get back an iads and then wrap the interface with DirectoryEntry class.
            oVDir = GetObject(sServerPathFull)

            'I can now work with the interface using late binding or as objects.
            oVDir.AppCreate(True)

            oDE = New DirectoryEntry(sServerPathFull)
            oDE.Properties("AppPackageName")(0) = "PELNOTORGateway"
            oDE.Properties("AppFriendlyName")(0) = "PELNOTORGateway"
            oDE.Properties("AccessScript")(0) = True
            oDE.CommitChanges()

        Catch ex As Exception
            Throw New BCException("Error: Faliure to update virtual directory settings. " & ex.Message, ex)
        Finally
            oVDir = Nothing
            If Not oDE Is Nothing Then oDE.Dispose()
            oDE = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Any error from the check is reported as "does not exist", which leads CreateVirtualDirectory
    ''' to attempt creation.
    ''' </summary>
    Private Function Exists(ByVal IISPath As String) As Boolean
        Try
            Exists = DirectoryEntry.Exists(IISPath)
        Catch
            Return False
        End Try
    End Function

#End Region

#Region " Event Handlers "

    ''' <summary>
    ''' Replaces any typed port with the scheme default, and also fires when Open sets Checked.
    ''' Errors are published instead of thrown because this runs from an event.
    ''' </summary>
    Private Sub chkSecure_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkSecure.CheckedChanged
        Try

            If chkSecure.Checked Then
                Me.txtPort.Text = "443"
            Else
                Me.txtPort.Text = "80"
            End If

        Catch ex As Exception
            Publisher.Publish(New BCException("Failure changing secure webserver.", ex))
        End Try
    End Sub

#End Region

End Class

' Runs a multi-page setup wizard that loads the gateway configuration XML from beside the
' executable, lets the user edit it page by page, registers each manufacturer with the gateway web
' service and writes the XML back. Load deserializes the file into Configuration and creates each
' page control once. Next and Back then move Step through the Steps enum, skipping pages by
' manufacturer count and by the ValvaTiaVersion string. ShowPage swaps the matching control into
' Panel1 and calls its Open. Configuration and the current Manufacturer are the shared state that
' every page reads and edits, and nothing reaches disk until Save succeeds.
Imports Microsoft.Win32

Public Class frmWizard

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

#Region " Custom Code "


#Region "  Members  "

    ''' <summary>
    ''' The deserialized gateway document, shared by every page until btnFinished_Click serializes
    ''' it back to the file.
    ''' </summary>
    Private Configuration As Documents.Configuration.Gateway
    ''' <summary>
    ''' Each page control is created once in Load and reused, so every visit calls its Open again to
    ''' refill it from the current objects.
    ''' </summary>
    Private WithEvents Splash As Splash
    Private WithEvents WebServer As WebServerControl
    Private WithEvents ValvaTiaVersion As ValvaTiaVersion
    Private WithEvents Security As SecurityControl
    Private WithEvents Manufacturers As Manufacturers
    ''' <summary>
    ''' This is the manufacturer being edited. Every page from ValvaTiaVersion onward reads it.
    ''' </summary>
    Private Manufacturer As Documents.Configuration.ManufacturerContainer
    Private WithEvents UtilDB As UtilDatabaseControl
    Private WithEvents SystemDB As SystemDatabaseControl
    Private WithEvents CompanyDB As CompanyDataDatabasesControl
    Private WithEvents ConfigView As ConfigViewControl
    Private WithEvents Finish As Finish
    Private WithEvents CompanySQLDB As CompanySQLDatabaseControl
    Private WithEvents CompanyFoxProDB As CompanyFoxProDatabaseControl

#End Region

    Private Const APPLICATION_NAME As String = "PELNOTORGatewayConfigWizard"
    Private Const SUB_KEY As String = "Software\\ValvaTia\\Gateway Service"
    ''' <summary>
    ''' The page now shown. Next and Back change it with +1 and -1 arithmetic, so ShowPage depends
    ''' on the enum order.
    ''' </summary>
    Private [Step] As Steps
    ''' <summary>
    ''' The order is the page sequence. CompanySQLDB and CompanyFoxProDBPopup sit after Finish, so
    ''' stepping by one never lands on them; they are reached only by direct assignment in
    ''' btnNext_Click.
    ''' </summary>
    Private Enum Steps
        Splash
        WebServer
        Security
        Manufacturers
        ValvaTiaVersion
        UtilDatabase
        SystemDatabase
        CompanyDatabases
        ConfigurationView
        Finish
        CompanySQLDB
        CompanyFoxProDBPopup
    End Enum
    ''' <summary>
    ''' Set when a company popup opens from a failed CompanyDatabases check, so that returning to
    ''' the list re-runs Next; Back from a popup clears it.
    ''' </summary>
    Private ValidatingCompanyDatabases As Boolean

#Region " Methods "

    Private Sub frmWizard_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' If the file can't be read or parsed, the catch publishes the error and ShowPage is
            ' never reached, so no page is shown.
            Me.Configuration = Me.Deserialize(Me.ReadFile, GetType(Documents.Configuration.Gateway))
            If Me.Configuration.Manufacturers Is Nothing Then Me.Configuration.Manufacturers = New ArrayList

            Me.Step = Steps.Splash
            Me.Splash = New Splash
            Me.WebServer = New WebServerControl
            Me.ValvaTiaVersion = New ValvaTiaVersion
            Me.Security = New SecurityControl
            Me.Manufacturers = New Manufacturers
            Me.UtilDB = New UtilDatabaseControl
            Me.SystemDB = New SystemDatabaseControl
            Me.CompanyDB = New CompanyDataDatabasesControl
            Me.ConfigView = New ConfigViewControl
            Me.Finish = New Finish
            Me.CompanySQLDB = New CompanySQLDatabaseControl
            Me.CompanyFoxProDB = New CompanyFoxProDatabaseControl

            ' Step is Splash here, so the first page is always the splash.
            Me.ShowPage()

        Catch ex As Exception
            Publisher.Publish(New BCException("Error in load form event.", ex))
        End Try
    End Sub

#Region " Controls "

    Private Sub btnNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNext.Click
        Try
            ' Pages without a Validate call keep this True and always advance.
            Dim [Continue] As Boolean = True

            Select Case Me.Step
                Case Steps.WebServer
                    [Continue] = Me.WebServer.Validate
                Case Steps.Security
                    [Continue] = Me.Security.Validate
                Case Steps.Manufacturers
                    ' This case only runs when two or more manufacturers exist, since the page is
                    ' skipped otherwise; the chosen one becomes the object the later pages edit.
                    Me.Manufacturer = Me.Manufacturers.GetManufacturer
                Case Steps.ValvaTiaVersion
                    [Continue] = Me.ValvaTiaVersion.Validate
                Case Steps.UtilDatabase
                    [Continue] = Me.UtilDB.Validate
                Case Steps.SystemDatabase
                    [Continue] = Me.SystemDB.Validate
                Case Steps.CompanyDatabases
                    [Continue] = Me.CompanyDB.Validate
                Case Steps.CompanySQLDB
                    [Continue] = Me.CompanySQLDB.Validate
                    ' The popups return to the company list. Setting SystemDatabase here lets the
                    ' shared +1 below land on CompanyDatabases (6 + 1 = 7).
                    If [Continue] Then [Step] = Steps.SystemDatabase
                Case Steps.CompanyFoxProDBPopup
                    [Continue] = Me.CompanyFoxProDB.Validate
                    If [Continue] Then [Step] = Steps.SystemDatabase
            End Select

            If [Continue] Then
                ' Works only because the normal pages are consecutive enum values, for example
                ' Security (2) + 1 gives Manufacturers (3).
                Me.Step += 1
                ' Versions "750" and "751" have no utility database page, so UtilDatabase (5)
                ' moves on to SystemDatabase (6).
                If Me.Step = Steps.UtilDatabase AndAlso (Me.Manufacturer.ValvaTiaVersion.Equals("750") OrElse Me.Manufacturer.ValvaTiaVersion.Equals("751")) Then [Step] = Steps.SystemDatabase
                ' For 750/751 the utility string is derived from the system one. For example,
                ' "Data Source=S;..." becomes "Provider=SQLNCLI10.1;Data Source=S;...". It is
                ' rebuilt every time CompanyDatabases is reached going forward, so it follows
                ' later SystemDatabase edits.
                If Me.Step = Steps.CompanyDatabases AndAlso (Me.Manufacturer.ValvaTiaVersion.Equals("750") OrElse Me.Manufacturer.ValvaTiaVersion.Equals("751")) Then _
                   Me.Manufacturer.UtilConnectionString = String.Format("{0}{1}", "Provider=SQLNCLI10.1;", Me.Manufacturer.SystemConnectionString)

                Select Case Me.Step
                    Case Steps.Manufacturers
                        ' With 0 or 1 manufacturers the picker page is skipped. With zero, a
                        ' manufacturer with ID "default" is created and added; with one, the
                        ' existing one is used. Two or more show the page.
                        Select Case Me.Configuration.Manufacturers.Count
                            Case 0
                                Me.Manufacturer = New Documents.Configuration.ManufacturerContainer
                                Me.Manufacturer.ID = "default"
                                Me.Configuration.Manufacturers.Add(Me.Manufacturer)
                                Me.Step = Steps.ValvaTiaVersion
                                ' Gives the company pages a list to add to when the loaded or new
                                ' manufacturer has none.
                                If Me.Manufacturer.Companies Is Nothing Then Me.Manufacturer.Companies = New ArrayList
                            Case 1
                                Me.Manufacturer = Me.Configuration.Manufacturers(0) 'Always default to single manufacturer.
                                Me.Step = Steps.ValvaTiaVersion
                                If Me.Manufacturer.Companies Is Nothing Then Me.Manufacturer.Companies = New ArrayList
                        End Select
                    Case Steps.SystemDatabase
                        ' Substring(0, 1) needs a non-empty ValvaTiaVersion. Only versions
                        ' starting with 5, 6 or 7 show the SystemDatabase page. All others go
                        ' straight to CompanyDatabases.
                        If Me.Manufacturer.ValvaTiaVersion.Substring(0, 1) <> "5" And _
                           Me.Manufacturer.ValvaTiaVersion.Substring(0, 1) <> "6" And _
                           Me.Manufacturer.ValvaTiaVersion.Substring(0, 1) <> "7" Then Me.Step = Steps.CompanyDatabases
                End Select
            Else
                Select Case Me.Step
                    Case Steps.CompanyDatabases
                        ' A failed company list check opens a popup for one company. Versions
                        ' starting with "3" get the FoxPro page and all others the SQL page. The
                        ' popup reads the company and message the list control kept.
                        If Me.Manufacturer.ValvaTiaVersion.Substring(0, 1) <> "3" Then Me.Step = Steps.CompanySQLDB Else Me.Step = Steps.CompanyFoxProDBPopup
                        Me.ValidatingCompanyDatabases = True
                End Select
            End If

            ' After a failed check on any other page, Step is unchanged and the same page is
            ' reopened through Open.
            Me.ShowPage()
        Catch ex As Exception
            Publisher.Publish(New BCException("Error in button next event.", ex))
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub btnBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBack.Click
        Try
            Select Case Me.Step
                ' The popups go back to the list without re-running its check, because the flag is
                ' cleared.
                Case Steps.CompanySQLDB, Steps.CompanyFoxProDBPopup
                    Me.Step = Steps.CompanyDatabases
                    Me.ValidatingCompanyDatabases = False
                Case Else
                    Me.Step -= 1
                    Select Case Me.Step
                        Case Steps.Manufacturers
                            ' Mirrors the forward skip: with fewer than two manufacturers, Back
                            ' from ValvaTiaVersion goes past the picker to Security.
                            If Me.Configuration.Manufacturers.Count < 2 Then Me.Step -= 1
                        Case Steps.SystemDatabase
                            ' These nested checks run once in sequence. For version "3xx", Back
                            ' from CompanyDatabases goes 7 to 6 to UtilDatabase (5) and stops
                            ' there.
                            If Me.Manufacturer.ValvaTiaVersion.Substring(0, 1) <> "5" And _
                               Me.Manufacturer.ValvaTiaVersion.Substring(0, 1) <> "6" And _
                               Me.Manufacturer.ValvaTiaVersion.Substring(0, 1) <> "7" Then Me.Step -= 1
                        Case Steps.UtilDatabase
                            ' Versions 750/751 never saw the utility page, so Back from
                            ' SystemDatabase (6) goes 6 to 5 to 4, ending on ValvaTiaVersion.
                            If Me.Manufacturer.ValvaTiaVersion.Equals("750", StringComparison.OrdinalIgnoreCase) OrElse Me.Manufacturer.ValvaTiaVersion.Equals("751", StringComparison.OrdinalIgnoreCase) Then Me.Step -= 1
                    End Select
            End Select
            Me.ShowPage()
        Catch ex As Exception
            Publisher.Publish(New BCException("Error in button back event.", ex))
        End Try
    End Sub

    Private Sub btnFinished_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFinished.Click
        Try
            ' These edits change the in-memory Configuration before any web call. If a call fails
            ' they remain, so a second Save sends the already emptied port.
            Me.Configuration.Password = "**********"

            ' Major.minor of the runtime running the wizard, for example 4.0.30319 gives "4.0".
            Me.Configuration.FrameworkVersion = Environment.Version.Major.ToString & "." & Environment.Version.Minor.ToString
            ' Ports 80 and 443 are stored as an empty string, and that empty value is what
            ' MFGUpdate receives.
            Dim isDefaultPort As Boolean = (Me.Configuration.Port = "80" OrElse Me.Configuration.Port = "443")
            If isDefaultPort Then
                Me.Configuration.Port = ""
            End If
            Me.Configuration.GatewayVersion = System.Reflection.Assembly.GetExecutingAssembly().GetName().Version.Major.ToString _
                                              & "." & System.Reflection.Assembly.GetExecutingAssembly.GetName().Version.Minor.ToString
            ' The button only reads "Save" after the configuration view has been shown.
            If Me.btnFinished.Text = "Save" Then
                For Each Manufacturer As Documents.Configuration.ManufacturerContainer In Me.Configuration.Manufacturers
                    If Me.Configuration.Configured Is Nothing Then
                        ' On first setup, IPAddress takes the service's return value. With several
                        ' manufacturers each call overwrites it, so the last one's result is kept.
                        Me.Configuration.IPAddress = Me.UpdateMfgs(Me.Configuration, Manufacturer.SiteID, Manufacturer.ValvaTiaVersion)
                    Else
                        Me.UpdateMfgs(Me.Configuration, Manufacturer.SiteID, Manufacturer.ValvaTiaVersion)
                    End If
                Next
                ' Set only once every manufacturer is registered, so a failed call leaves the
                ' wizard on the configuration view.
                Me.Step = Steps.Finish
            End If

            ' Stamping Configured is what makes the next run show the Finished button and the
            ' "Continue" splash text.
            Me.Configuration.Configured = DateTime.Now.ToShortDateString
            Me.WriteFile(Me.Serialize(Me.Configuration, GetType(Documents.Configuration.Gateway)))

            Me.ShowPage()
            ' Cleared once the save has succeeded; after a failed one, Back and Next still edit it.
            Me.Manufacturer = Nothing

        Catch ex As Exception
            Publisher.Publish(New BCException("Error in button finished event.", ex))
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Try
            Me.Close()
        Catch ex As Exception
            Publisher.Publish(New BCException("Error in button cancel event.", ex))
        End Try
    End Sub

    ''' <summary>
    ''' Registers one manufacturer with the gateway setup web service, sending the version and port
    ''' values that btnFinished_Click just filled in. Any failure, including in the URL or header,
    ''' is rethrown as BCException, so the caller's catch stops the save before the file is written.
    ''' </summary>
    Private Function UpdateMfgs(ByVal Configuration As Documents.Configuration.Gateway, ByVal SiteID As String, ByVal PELNOTORVersion As String) As String
        Dim GatewaySetup As PELNOTORGatewaySetup.PELNOTORGatewaySetup
        Try
            GatewaySetup = New PELNOTORGatewaySetup.PELNOTORGatewaySetup
            GatewaySetup.Url = Me.GatewayServiceURL
            GatewaySetup.HeaderValue = Me.HeaderGatewaySetup
            Return GatewaySetup.MFGUpdate(SiteID, PELNOTORVersion, _
                                   Configuration.FrameworkVersion, Configuration.GatewayVersion, _
                                   Configuration.Port, Configuration.VirtualDirectory, CBool(Configuration.IsSecure))
        Catch ex As Exception
            Throw New BCException("Failure updating mfg. from wizard.", ex)
        Finally
            ' Clearing the local in Finally does not affect the value already being returned.
            GatewaySetup = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Compile the basic request Header for the Web Service.
    ''' </summary>
    Protected Function HeaderGatewaySetup() As RalmeNix.PELNOTORGatewaySetup.Header
        ' A new Header is built on each call with fixed credential values, and the proxy sends it
        ' with the request.
        Dim PassportTicket As RalmeNix.PELNOTORGatewaySetup.Header
        Try
            PassportTicket = New RalmeNix.PELNOTORGatewaySetup.Header
            PassportTicket.Username = "GATEWAY-UNIQUE-ID-PLACEHOLDER"
            PassportTicket.Password = "GATEWAY-PASSWORD-PLACEHOLDER"
            Return PassportTicket
        Catch ex As Exception
            Throw New BCException("Failed getting gateway header.", ex)
        Finally
            PassportTicket = Nothing
        End Try
    End Function

    ''' <summary>
    ''' The URL comes from the GatewayServiceURL app setting unless HKCU holds a URL value under
    ''' SUB_KEY. Any registry error is swallowed and the app setting is returned, which is Nothing
    ''' if that setting is absent.
    ''' </summary>
    Private Function GatewayServiceURL() As String
        Dim RegKey As RegistryKey
        Dim URL As String
        Try
            URL = System.Configuration.ConfigurationSettings.AppSettings("GatewayServiceURL")
            RegKey = Registry.CurrentUser
            RegKey = RegKey.OpenSubKey(SUB_KEY)
            ' A value under HKCU replaces the app.config URL. If the key exists but has no URL
            ' value, the app.config URL is kept.
            If Not RegKey Is Nothing Then URL = CStr(RegKey.GetValue("URL", URL))

        Catch ex As Exception
            'This is here to handle the case where the key does not exist yet. In this case, just return the 
            'webservice url from the app.config file. No problems
        Finally
            If Not RegKey Is Nothing Then RegKey.Close()
            RegKey = Nothing
        End Try
        Return URL
    End Function

    ''' <summary>
    ''' Cancel can be disabled but is never hidden. The other three buttons are shown only when
    ''' enabled, so hidden buttons leave gaps that ShowPage fills by moving buttons.
    ''' </summary>
    Private Sub EnableButtons(ByVal Cancel As Boolean, ByVal Back As Boolean, ByVal [Next] As Boolean, ByVal Finished As Boolean)
        Try
            Me.btnCancel.Enabled = Cancel

            Me.btnBack.Enabled = Back
            Me.btnBack.Visible = Back

            Me.btnNext.Enabled = [Next]
            Me.btnNext.Visible = [Next]

            Me.btnFinished.Enabled = Finished
            Me.btnFinished.Visible = Finished

        Catch ex As Exception
            Throw New BCException("Failure enabling buttons.", ex)
        End Try
    End Sub

    Private Sub ShowPage()
        Try
            ' Only one page control sits in the panel at a time. Clearing removes it but keeps the
            ' instance for reuse.
            Me.Panel1.Controls.Clear()

            ' Before the first save there is no Finished slot, so the three buttons sit further
            ' right. Later, four slots are laid out.
            If Me.Configuration.Configured = Nothing Then
                Me.btnBack.Location = New Point(336, 408)
                Me.btnNext.Location = New Point(416, 408)
                Me.btnCancel.Location = New Point(496, 408)
            Else
                Me.btnBack.Location = New Point(256, 408)
                Me.btnNext.Location = New Point(336, 408)
                Me.btnFinished.Location = New Point(416, 408)
                Me.btnCancel.Location = New Point(496, 408)
            End If

            Select Case Me.Step
                Case Steps.Splash
                    Me.Panel1.Controls.Add(Me.Splash)
                    ' Unlike most pages, the splash is added before Open is called.
                    Me.Splash.Open(Me.Configuration)
                    Me.EnableButtons(True, False, True, False)
                    If Me.Configuration.Configured = Nothing Then
                        Me.btnNext.Text = "Start"
                    Else
                        Me.btnNext.Text = "Continue"
                    End If
                    Me.btnNext.Location = New Point(336, 408)
                    Me.btnCancel.Location = New Point(496, 408)

                Case Steps.WebServer
                    Me.WebServer.Open(Me.Configuration)
                    Me.Panel1.Controls.Add(Me.WebServer)
                    Me.EnableButtons(True, False, True, False)
                    Me.btnNext.Text = "Continue"

                Case Steps.Security
                    Me.Security.Open(Me.Configuration)
                    Me.Panel1.Controls.Add(Me.Security)
                    Me.EnableButtons(True, True, True, False)

                Case Steps.Manufacturers
                    Me.Manufacturers.Open(Me.Manufacturer, Me.Configuration)
                    Me.Panel1.Controls.Add(Me.Manufacturers)
                    Me.EnableButtons(True, True, True, False)

                Case Steps.ValvaTiaVersion
                    Me.ValvaTiaVersion.Open(Me.Manufacturer)
                    Me.Panel1.Controls.Add(Me.ValvaTiaVersion)
                    Me.EnableButtons(True, True, True, False)

                Case Steps.UtilDatabase
                    Me.UtilDB.Open(Me.Manufacturer)
                    Me.Panel1.Controls.Add(Me.UtilDB)
                    Me.EnableButtons(True, True, True, False)

                Case Steps.SystemDatabase
                    Me.SystemDB.Open(Me.Manufacturer)
                    Me.Panel1.Controls.Add(Me.SystemDB)
                    Me.EnableButtons(True, True, True, False)

                Case Steps.CompanyDatabases
                    Me.CompanyDB.Open(Me.Manufacturer)
                    Me.Panel1.Controls.Add(Me.CompanyDB)
                    Me.EnableButtons(True, True, True, False)
                    ' Re-entry after a popup validated: the flag is cleared first so the nested
                    ' Next call can't loop through this branch again unless the list check fails
                    ' and opens another popup.
                    If Me.ValidatingCompanyDatabases Then
                        Me.ValidatingCompanyDatabases = False
                        Me.btnNext_Click(Nothing, Nothing)
                    End If

                Case Steps.ConfigurationView
                    Me.ConfigView.Open(Me.Configuration)
                    Me.Panel1.Controls.Add(Me.ConfigView)
                    ' Next is hidden here, so only Save can move forward from the configuration
                    ' view.
                    Me.EnableButtons(True, True, False, True)
                    Me.btnBack.Location = New Point(256, 408)
                    Me.btnFinished.Location = New Point(336, 408)
                    Me.btnFinished.Text = "Save"
                    Me.btnCancel.Location = New Point(496, 408)

                Case Steps.Finish
                    Me.Finish.Open(Me.Configuration)
                    Me.Panel1.Controls.Add(Me.Finish)
                    ' Only the renamed Cancel stays, so the wizard can only be closed after a
                    ' save.
                    Me.EnableButtons(True, False, False, False)
                    Me.btnCancel.Location = New Point(496, 408)
                    Me.btnCancel.Text = "Close"

                Case Steps.CompanySQLDB
                    Me.CompanySQLDB.Open(Me.CompanyDB.Company, Me.CompanyDB.Message)
                    Me.Panel1.Controls.Add(Me.CompanySQLDB)
                    Me.EnableButtons(True, True, True, False)

                Case Steps.CompanyFoxProDBPopup
                    Me.CompanyFoxProDB.Open(Me.CompanyDB.Company, Me.CompanyDB.Message)
                    Me.Panel1.Controls.Add(Me.CompanyFoxProDB)
                    Me.EnableButtons(True, True, True, False)

            End Select

        Catch ex As Exception
            ' The enum name goes into the message, for example "Step=[CompanySQLDB]". Callers
            ' catch and publish it.
            Throw New BCException("Failure displaying page. Step=[" & Me.Step.ToString & "]", ex)
        End Try
    End Sub

#End Region

#Region " Helpers "

    ''' <summary>
    ''' Returns the text of PELNOTORGateway.config from the startup folder. A missing file is
    ''' created empty, and both a missing and an empty file yield a bare gateway element so
    ''' Deserialize produces an empty Gateway.
    ''' </summary>
    Private Function ReadFile() As String
        Dim Buffer As System.IO.StreamReader
        Dim Result As String
        Dim file As System.IO.FileInfo
        Try
            Dim pathTo As String = Application.StartupPath & "\" & "PELNOTORGateway.config"
            file = New System.IO.FileInfo(pathTo)
            If file.Exists Then
                ' Resetting to Normal clears attributes such as read-only before the file is
                ' opened.
                file.Attributes = IO.FileAttributes.Normal
                Buffer = file.OpenText
                Result = Buffer.ReadToEnd.Trim
                If Result = "" Then Result = "<gateway />"
            Else
                System.IO.File.Create(pathTo).Close()
                Result = "<gateway/>"
            End If

        Catch ex As Exception
            Throw New BCException("Failure reading PELNOTORGateway.config.", ex)
        Finally
            If Not Buffer Is Nothing Then
                Buffer.Close()
                Buffer = Nothing
            End If
            file = Nothing
        End Try
        Return Result
    End Function

    ''' <summary>
    ''' CreateText truncates an existing file, so the whole document is replaced on every save.
    ''' </summary>
    Private Sub WriteFile(ByVal DataXML As String)
        Dim Buffer As System.IO.StreamWriter
        Dim file As New System.IO.FileInfo(Application.StartupPath & "\" & "PELNOTORGateway.config")
        Try
            If Not file.Exists Then
                Buffer = System.IO.File.CreateText(Application.StartupPath & "\" & "PELNOTORGateway.config")
            Else
                file.Attributes = IO.FileAttributes.Normal
                Buffer = file.CreateText
            End If
            ' A StringWriter reports UTF-16, so the serialized declaration says utf-16. The
            ' StreamWriter writes UTF-8, hence the swap; Replace changes every occurrence in the
            ' text, not only the declaration.
            DataXML = DataXML.Replace("utf-16", "utf-8")
            Buffer.Write(DataXML)
            Buffer.Close()

        Catch ex As Exception
            Throw New BCException("Failure writing PELNOTORGateway.config.", ex)
        Finally
            If Not Buffer Is Nothing Then Buffer.Close()
            Buffer = Nothing
            file = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Serializes into an in-memory string whose XML declaration names utf-16. Neither ByRef
    ''' argument is reassigned, so the caller's values are unchanged.
    ''' </summary>
    Private Function Serialize(ByRef SourceObject As Object, ByRef ObjectType As System.Type) As String
        Dim OutputStream As System.IO.StringWriter = New System.IO.StringWriter
        Dim Serializer As System.Xml.Serialization.XmlSerializer

        Try
            Serializer = New System.Xml.Serialization.XmlSerializer(ObjectType)
            Serializer.Serialize(OutputStream, SourceObject)
            Return OutputStream.GetStringBuilder().ToString()

        Catch ex As Exception
            Throw New BCException("Unable to Serialize Object", ex)
        Finally
            OutputStream = Nothing
            Serializer = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Returns a plain Object that the caller assigns to the typed Configuration field. XML that
    ''' does not fit the type surfaces as a BCException.
    ''' </summary>
    Private Function Deserialize(ByRef Value As String, ByRef ObjectType As System.Type) As Object
        Dim InputStream As System.IO.StringReader
        Dim Serializer As System.Xml.Serialization.XmlSerializer

        Try
            InputStream = New System.IO.StringReader(Value)
            Serializer = New System.Xml.Serialization.XmlSerializer(ObjectType)

            Return Serializer.Deserialize(InputStream)

        Catch ex As Exception
            Throw New BCException("Error Deserializing", ex)
        Finally
            Serializer = Nothing
            InputStream = Nothing
        End Try
    End Function

#End Region

#End Region

#End Region

End Class

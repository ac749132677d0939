Imports System.IO
Imports Microsoft.Win32
Imports RalmeNix.Documents.Configuration

''' <summary>
''' Save's service call, error reports and the Test buttons, against the web service stand-in of
''' stubs/GatewayServices and the browser stand-in stubs/iexplore. The HKCU values point the wizard
''' at them.
''' </summary>
<Collection("Wizard")>
Public Class ServiceTests
    Implements IDisposable

    Private ReadOnly Records As String = Path.Combine(Path.GetTempPath(), "services-" & Guid.NewGuid().ToString("N"))
    Private ReadOnly Port As Integer = PublisherTests.FreePort()
    Private ReadOnly Services As New GatewayServices.Server(Port, Records)

    Public Sub New()
        Services.Start()
        Dim Key As RegistryKey = Registry.CurrentUser.CreateSubKey(PublisherTests.SUB_KEY)
        Key.SetValue("URL", "http://127.0.0.1:" & Port & "/Setup/services/PELNOTORGatewaySetup.asmx")
        Key.SetValue("Exception", "http://127.0.0.1:" & Port & "/exceptionnotification/Notifyservice.asmx")
        Key.SetValue("GWPortalURL", "http://portal.test")
        Key.Close()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Services.Stop()
        Registry.CurrentUser.DeleteSubKeyTree(PublisherTests.SUB_KEY)
        Directory.Delete(Records, True)
    End Sub

    Private Function Recorded(ByVal Operation As String) As String
        Return File.ReadAllText(Path.Combine(Records, Operation & ".log"))
    End Function

    <Fact>
    Public Sub SaveRegistersEachManufacturerKeepsTheRepliedAddressAndWritesTheFile()
        Dim ConfigPath As String = Path.Combine(Application.StartupPath, "PELNOTORGateway.config")
        File.WriteAllText(ConfigPath, "<gateway port=""80"" password=""secret"" virtualdirectory=""PELNOTORGateway"" secure=""False""><manufacturers>" &
                                      "<manufacturer id=""default"" m2mversion=""700"" siteid=""000123"" /></manufacturers></gateway>")
        Try
            Dim Wizard As New frmWizard
            Wizard.Show()
            Wizard.btnFinished.Text = "Save"
            Wizard.btnFinished.Visible = True
            Wizard.btnFinished.Enabled = True
            Wizard.btnFinished.PerformClick()

            Dim Page As Finish = DirectCast(Wizard.Panel1.Controls(0), Finish)
            Assert.Equal("IP Address: 127.0.0.1", Page.lblTestPELNOTORGateway.Text)
            Wizard.Close()

            Dim Saved As Gateway = CType(New Xml.Serialization.XmlSerializer(GetType(Gateway)).Deserialize(New StringReader(File.ReadAllText(ConfigPath))), Gateway)
            Assert.Equal("127.0.0.1", Saved.IPAddress)
            Assert.Equal("**********", Saved.Password)
            Assert.Equal("", Saved.Port)
            Assert.NotNull(Saved.Configured)
            Assert.Contains("SiteID: 000123" & vbLf & "PELNOTORVersion: 700" & vbLf, Recorded("MFGUpdate"))
            Assert.Contains("Port: " & vbLf & "VirtualDirectory: PELNOTORGateway" & vbLf & "Secure: false" & vbLf, Recorded("MFGUpdate"))
        Finally
            File.Delete(ConfigPath)
        End Try
    End Sub

    <Fact>
    Public Sub PublishDeliversTheReportAndThrowsTheExceptionAgain()
        Dim Report As New BCException("Failure delivered " & Port, New InvalidOperationException("inner cause"))
        Assert.Same(Report, Assert.Throws(Of BCException)(Sub() Publisher.Publish(Report)))
        Assert.Contains("ApplicationName: PELNOTORGatewayConfigWizard", Recorded("Notify"))
        Assert.Contains("Failure delivered " & Port, Recorded("Notify"))
    End Sub

    ''' <summary>
    ''' Clicks the page's Test button, shown in a form, with stubs/ first on PATH; the address that
    ''' the browser stand-in was asked to open.
    ''' </summary>
    Private Shared Function OpenedAddress(ByVal Page As UserControl, ByVal Button As Button) As String
        Dim Stubs As String = AppDomain.CurrentDomain.BaseDirectory
        Do Until File.Exists(Path.Combine(Stubs, "stubs", "iexplore"))
            Stubs = Path.GetDirectoryName(Stubs.TrimEnd(Path.DirectorySeparatorChar))
        Loop
        Dim Log As String = Path.GetTempFileName()
        Dim SearchPath As String = Environment.GetEnvironmentVariable("PATH")
        Environment.SetEnvironmentVariable("PATH", Path.Combine(Stubs, "stubs") & Path.PathSeparator & SearchPath)
        Environment.SetEnvironmentVariable("IEXPLORE_LOG", Log)
        Dim Host As New Form
        Try
            Host.Controls.Add(Page)
            Host.Show()
            Button.PerformClick()
            For Wait As Integer = 1 To 100
                If New FileInfo(Log).Length > 0 Then Exit For
                Threading.Thread.Sleep(50)
            Next
            Return File.ReadAllText(Log).Trim()
        Finally
            Host.Close()
            Environment.SetEnvironmentVariable("PATH", SearchPath)
            Environment.SetEnvironmentVariable("IEXPLORE_LOG", Nothing)
            File.Delete(Log)
        End Try
    End Function

    <Fact>
    Public Sub TestButtonsOpenThePortalsConnectionCheck()
        Dim Config As New Gateway With {.Configured = "12/1/2026", .IPAddress = "127.0.0.1", .Port = "8080", .VirtualDirectory = "PELNOTORGateway", .IsSecure = "True"}
        Dim Start As New Splash
        Start.Open(Config)
        Assert.Equal("http://portal.test/info/connectioncheck/?ip=127.0.0.1&dir=PELNOTORGateway&secure=True", OpenedAddress(Start, Start.btnTestConnection))

        Dim Done As New Finish
        Done.Open(Config)
        Assert.Equal("http://portal.test/info/connectioncheck/?ip=127.0.0.1:8080&dir=PELNOTORGateway&secure=True", OpenedAddress(Done, Done.btnTestConnection))
        Config.Port = ""
        Done = New Finish
        Done.Open(Config)
        Assert.Equal("http://portal.test/info/connectioncheck/?ip=127.0.0.1&dir=PELNOTORGateway&secure=True", OpenedAddress(Done, Done.btnTestConnection))
    End Sub

End Class

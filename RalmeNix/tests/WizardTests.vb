Imports System.IO
Imports RalmeNix.Documents.Configuration

''' <summary>
''' The wizard's start, through frmWizard as the program starts it. The form reads and writes
''' PELNOTORGateway.config beside the running program, here the test host.
''' </summary>
<Collection("Wizard")>
Public Class WizardTests

    Private Shared Function OpenWizard() As frmWizard
        Dim Wizard As New frmWizard
        Wizard.Show()
        Return Wizard
    End Function

    <Fact>
    Public Sub StartCreatesTheFileAndShowsStart_ThenAConfiguredFileShowsContinueAndTheAddress()
        Dim ConfigPath As String = Path.Combine(Application.StartupPath, "PELNOTORGateway.config")
        File.Delete(ConfigPath)
        Try
            Dim Wizard As frmWizard = OpenWizard()
            Assert.True(File.Exists(ConfigPath))
            Assert.Equal("Start", Wizard.btnNext.Text)
            Assert.Equal("RalmeNix", New AssemblyInfo().Product)
            Assert.IsType(Of Splash)(Wizard.Panel1.Controls(0))
            Wizard.Close()

            File.WriteAllText(ConfigPath, "<gateway configured=""12/1/2026"" ipaddress=""127.0.0.1"" />")
            Wizard = OpenWizard()
            Dim Page As Splash = DirectCast(Wizard.Panel1.Controls(0), Splash)
            Assert.Equal("Continue", Wizard.btnNext.Text)
            Assert.Equal("IP Address: 127.0.0.1", Page.lblTestPELNOTORGateway.Text)
            Wizard.Close()
        Finally
            File.Delete(ConfigPath)
        End Try
    End Sub

    ''' <summary>
    ''' Puts the wizard on a page for the manufacturer given, as Next would have left it.
    ''' </summary>
    Friend Shared Sub PutOn(ByVal Wizard As frmWizard, ByVal Page As String, ByVal Mfg As ManufacturerContainer)
        Dim Flags As Reflection.BindingFlags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
        Dim StepField As Reflection.FieldInfo = GetType(frmWizard).GetField("Step", Flags)
        StepField.SetValue(Wizard, [Enum].Parse(StepField.FieldType, Page))
        GetType(frmWizard).GetField("Manufacturer", Flags).SetValue(Wizard, Mfg)
    End Sub

    <Fact>
    Public Sub BackMirrorsTheSkipsOfNextAndCancelCloses()
        Dim ConfigPath As String = Path.Combine(Application.StartupPath, "PELNOTORGateway.config")
        Try
            Dim Wizard As frmWizard = OpenWizard()
            ' 4xx has no system database page: back from the companies is the util page.
            PutOn(Wizard, "CompanyDatabases", New ManufacturerContainer With {.ValvaTiaVersion = "400"})
            Wizard.btnBack.Visible = True
            Wizard.btnBack.Enabled = True
            Wizard.btnBack.PerformClick()
            Assert.IsType(Of UtilDatabaseControl)(Wizard.Panel1.Controls(0))

            ' 750 has no util page: back from the system database is the version page.
            PutOn(Wizard, "SystemDatabase", New ManufacturerContainer With {.ValvaTiaVersion = "750"})
            Wizard.btnBack.PerformClick()
            Assert.IsType(Of ValvaTiaVersion)(Wizard.Panel1.Controls(0))

            Wizard.btnCancel.PerformClick()
            Assert.True(Wizard.IsDisposed)
        Finally
            File.Delete(ConfigPath)
        End Try
    End Sub

End Class

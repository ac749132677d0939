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

End Class

Imports RalmeNix.Documents.Configuration

''' <summary>
''' The wizard's pages, each opened and validated as frmWizard does.
''' </summary>
<Collection("Wizard")>
Public Class PageTests

    <Fact>
    Public Sub ValvaTiaVersionShowsTheStoredCodeAndStoresTheChosenOne()
        Dim Page As New ValvaTiaVersion
        Dim Mfg As New ManufacturerContainer With {.ValvaTiaVersion = "751"}
        Page.Open(Mfg)
        Assert.True(Page.btn751.Checked)

        Page.btn55.Checked = True
        Assert.True(Page.Validate())
        Assert.Equal("550", Mfg.ValvaTiaVersion)
    End Sub

    <Fact>
    Public Sub ValvaTiaVersionDefaultsTo600AndWithNoVersionChosenFailsAndKeepsTheVersion()
        Dim Page As New ValvaTiaVersion
        Dim Mfg As New ManufacturerContainer
        Page.Open(Mfg)
        Assert.True(Page.btn6.Checked)
        Assert.True(Page.Validate())
        Assert.Equal("600", Mfg.ValvaTiaVersion)

        Mfg.ValvaTiaVersion = "999"
        Page.Open(Mfg)
        Assert.False(Page.Validate())
        Assert.Equal("999", Mfg.ValvaTiaVersion)
    End Sub

    <Fact>
    Public Sub ManufacturersSelectsTheEditedOneAndReturnsTheChosenOne()
        Dim First As New ManufacturerContainer With {.ID = "north"}
        Dim Second As New ManufacturerContainer With {.ID = "south"}
        Dim Config As New Gateway With {.Manufacturers = New ArrayList From {First, Second}}
        Dim Page As New Manufacturers
        Dim Edited As ManufacturerContainer = Nothing

        Page.Open(Edited, Config)
        Assert.Same(First, Edited)
        Assert.Same(First, Page.GetManufacturer())

        Page.lstManufacturers.SelectedIndex = 1
        Assert.Same(Second, Page.GetManufacturer())
    End Sub

    <Theory>
    <InlineData("True", "", "443")>
    <InlineData("False", "", "80")>
    <InlineData("True", "8443", "8443")>
    Public Sub WebServerFallsBackToTheProtocolPort(Secure As String, Port As String, Shown As String)
        Dim Page As New WebServerControl
        Page.Open(New Gateway With {.Configured = "12/1/2026", .IsSecure = Secure, .Port = Port})
        Assert.Equal(Shown, Page.txtPort.Text)
    End Sub

    <Fact>
    Public Sub WebServerSwitchingSslReplacesThePortAndANewSiteNeedsASelection()
        Dim Page As New WebServerControl
        Dim Config As New Gateway
        Page.Open(Config)
        Assert.Equal("80", Page.txtPort.Text)
        Page.chkSecure.Checked = True
        Assert.Equal("443", Page.txtPort.Text)

        ' No IIS here, so no site is listed and none is selected.
        Assert.False(Page.Validate())
        Assert.Equal("Web Server Error: A webserver was not selected.", Page.lblValidationSummary.Text)
        Assert.Null(Config.VirtualDirectory)
    End Sub

    <Fact>
    Public Sub SecurityRequiresDomainUserNameAndPassword()
        Dim Page As New SecurityControl
        Assert.False(Page.Validate())
        Assert.Equal("Error: Domain or Workgroup is required, Username is required, Password is required", Page.lblValidationSummary.Text)

        Page.txtSecurityDomain.Text = "WORK"
        Page.txtSecurityUserName.Text = "svc"
        Assert.False(Page.Validate())
        Assert.Equal("Error: Password is required", Page.lblValidationSummary.Text)
    End Sub

    <Fact>
    Public Sub UtilDatabaseShowsTheStoredPathAndRequiresOne()
        Dim Page As New UtilDatabaseControl
        Dim Stored As String = DatabaseFunctions.CreateFoxProDBConnection("\\srv\m2m\util\util.dbc")
        Dim Mfg As New ManufacturerContainer With {.UtilConnectionString = Stored}
        Page.Open(Mfg)
        Assert.Equal("\\srv\m2m\util\util.dbc", Page.txtUtilPath.Text)

        Page.txtUtilPath.Text = ""
        Assert.False(Page.Validate())
        Assert.Equal("Error: Util path is required", Page.lblValidationSummary.Text)
        Assert.Equal(Stored, Mfg.UtilConnectionString)
    End Sub

    <Fact>
    Public Sub FoxProPopupNamesTheCompanyForAKnownPathErrorAndShowsOthersAsTheyAre()
        Dim Page As New CompanyFoxProDatabaseControl
        Dim Company As New CompanyContainer With {.Division = "01", .Name = "Acme", .ConnectionString = DatabaseFunctions.CreateFoxProDBConnection("\\srv\data01\m2mdata.dbc")}
        Page.Open(Company, "Error: Invalid path or file name. ")
        Assert.Equal("Error: Invalid path or file name. Please use a valid UNC path to the (01) Acme database.", Page.lblValidationSummary.Text)
        Assert.Equal("\\srv\data01\m2mdata.dbc", Page.txtUtilPath.Text)

        Page.Open(Company, "Error: Access denied.")
        Assert.Equal("Error: Access denied.", Page.lblValidationSummary.Text)
    End Sub

    <Fact>
    Public Sub SqlPopupTurnsATrustedLoginFailureIntoALoginRequest()
        Dim Page As New CompanySQLDatabaseControl
        Dim Company As New CompanyContainer With {.Division = "02", .Name = "Bolt", .ConnectionString = DatabaseFunctions.CreateSQLDBConnection("db1", "m2m02", "", "")}
        Page.Open(Company, "Error: Login failed for user '(null)'. Reason: Not associated with a trusted SQL Server connection.")
        Assert.Equal("Error: Login failed, please provide a valid login for company (02) Bolt.", Page.lblValidationSummary.Text)
        Assert.Equal("(02) Bolt", Page.lblCompany.Text)
        Assert.Equal("db1", Page.lblServerName.Text)
    End Sub

    <Fact>
    Public Sub ConfigurationViewShowsItsErrorWithoutOleDb()
        Dim Mfg As New ManufacturerContainer With {.ID = "default", .ValvaTiaVersion = "700", .UtilConnectionString = "Data Source=\\srv\util.dbc;", .Companies = New ArrayList}
        Dim Failure As BCException = Assert.Throws(Of BCException)(Sub() Call New ConfigViewControl().Open(New Gateway With {.Manufacturers = New ArrayList From {Mfg}}))
        Assert.Equal("Failure getting mfg site id.", Failure.InnerException.Message)
        Assert.Equal("OleDb is not implemented.", Failure.InnerException.InnerException.Message)
    End Sub

    <Theory>
    <InlineData("80", "IP Address: 127.0.0.1")>
    <InlineData("8080", "IP Address: 127.0.0.1:8080")>
    Public Sub FinishShowsTheAddressWithThePortUnlessItIsTheProtocolDefault(Port As String, Shown As String)
        Dim Page As New Finish
        Page.Open(New Gateway With {.IPAddress = "127.0.0.1", .Port = Port})
        Assert.Equal(Shown, Page.lblTestPELNOTORGateway.Text)
    End Sub

End Class

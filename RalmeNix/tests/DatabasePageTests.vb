Imports RalmeNix.Documents.Configuration

''' <summary>
''' The system and company database pages against the SQL Server stand-in.
''' </summary>
<Collection("Wizard")>
Public Class DatabasePageTests
    Implements IDisposable

    Private ReadOnly Sql As New SqlStandIn

    Public Sub Dispose() Implements IDisposable.Dispose
        Sql.Dispose()
    End Sub

    <Fact>
    Public Sub NextThroughTheSystemDatabaseKeepsTheLoginFailureOnScreenAndStoresTheStringOnlyWhenItWorks()
        Sql.Table("M2MSystem", "utcomp", "frecid")
        Dim Mfg As New ManufacturerContainer With {.ValvaTiaVersion = "751", .SystemConnectionString = Sql.Connection("M2MSystem", "wrong"), .Companies = New ArrayList}
        Dim Wizard As New frmWizard
        Try
            Wizard.Show()
            WizardTests.PutOn(Wizard, "ValvaTiaVersion", Mfg)
            GetType(frmWizard).GetMethod("ShowPage", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Wizard, Nothing)
            Wizard.btnNext.PerformClick()
            Dim Page As SystemDatabaseControl = DirectCast(Wizard.Panel1.Controls(0), SystemDatabaseControl)
            Assert.Equal("wrong", Page.txtPassword.Text)

            Wizard.btnNext.PerformClick()
            Assert.Same(Page, Wizard.Panel1.Controls(0))
            Assert.Contains("Login failed for user 'Admin'.", Page.lblValidationSummary.Text)
            Assert.Equal(Sql.Connection("M2MSystem", "wrong"), Mfg.SystemConnectionString)

            Page.txtPassword.Text = "Alpha"
            Wizard.btnNext.PerformClick()
            Assert.IsType(Of CompanyDataDatabasesControl)(Wizard.Panel1.Controls(0))
            Assert.Equal(Sql.Connection("M2MSystem"), Mfg.SystemConnectionString)
            Assert.Equal("Provider=SQLNCLI10.1;" & Sql.Connection("M2MSystem"), Mfg.UtilConnectionString)
        Finally
            Wizard.Close()
            IO.File.Delete(IO.Path.Combine(Application.StartupPath, "PELNOTORGateway.config"))
        End Try
    End Sub

    ''' <summary>
    ''' Two companies of a 7xx system database, their credentials stored as the database's
    ''' PELNOTORVersion keeps them; company 01 is already configured.
    ''' </summary>
    Private Function OpenCompanies(ByVal Version As String, ByVal User As String, ByVal Password As String, ByVal UserSalt As String, ByVal PasswordSalt As String) As CompanyDataDatabasesControl
        Dim Row As String = vbTab & Sql.Address & vbTab & "{0}" & vbTab & User & vbTab & Password & vbTab & UserSalt & vbTab & PasswordSalt
        Sql.Table("M2MSystem", "sys.extended_properties", "name" & vbTab & "value", "PELNOTORVersion" & vbTab & Version)
        Sql.Table("M2MSystem", "utcomp", "frecid" & vbTab & "fcompany" & vbTab & "fcsqlserver" & vbTab & "fcsqldb" & vbTab & "fcsqluser" & vbTab & "fcsqlpass" & vbTab & "fcsqluserslt" & vbTab & "fcsqlpassslt",
                  "02" & vbTab & "Bolt" & String.Format(Row, "M2M02"), "01" & vbTab & "Acme" & String.Format(Row, "M2M01"))
        Sql.Table("M2M01", "utpref", "fccustno")
        Dim Configured As New CompanyContainer With {.Division = "01", .Name = "Acme", .ConnectionString = Sql.Connection("M2M01")}
        Dim Mfg As New ManufacturerContainer With {.ValvaTiaVersion = "700", .SystemConnectionString = Sql.Connection("M2MSystem"),
                                                   .UtilConnectionString = "Data Source=\\srv\m2m\util\util.dbc;", .Companies = New ArrayList From {Configured}}
        Dim Page As New CompanyDataDatabasesControl
        Page.Open(Mfg)
        Return Page
    End Function

    <Fact>
    Public Sub CompaniesBelow750SP3UseTheOlderScheme()
        Dim Page As CompanyDataDatabasesControl = OpenCompanies("750.2", DatabaseFunctionsTests.Text(101, 202, 88, 194, 81), DatabaseFunctionsTests.Text(101, 210, 99, 204, 78), "", "")
        Assert.Equal({"(01) Acme", "(02) Bolt"}, Page.CheckedListBox1.Items.Cast(Of String)())
        Assert.Equal({"(01) Acme"}, Page.CheckedListBox1.CheckedItems.Cast(Of String)())
        Page.CheckedListBox1.SetItemChecked(1, True)
        Assert.Equal(Sql.Connection("M2M02"), DirectCast(Page.Companies(1), CompanyContainer).ConnectionString)
    End Sub

    <Fact>
    Public Sub CompaniesFrom750SP3UseTheNewerScheme()
        Dim Page As CompanyDataDatabasesControl = OpenCompanies("750.3", DatabaseFunctionsTests.Text(69, 182, 76, 190, 89), DatabaseFunctionsTests.Text(66, 192, 87, 198, 89), "", "")
        Page.CheckedListBox1.SetItemChecked(1, True)
        Assert.Equal(Sql.Connection("M2M02"), DirectCast(Page.Companies(1), CompanyContainer).ConnectionString)
    End Sub

    <Fact>
    Public Sub CompaniesFrom751AreReadWithTheirSaltsAndTheFirstThatFailsIsReported()
        Dim Key As New IO.MemoryStream(New Byte() {0})
        Dim Page As CompanyDataDatabasesControl = OpenCompanies("751.0", Aptean.Convert.Cryptography.Encrypt("Admin", Key, "u5"), Aptean.Convert.Cryptography.Encrypt("Alpha", Key, "p7"), "u5", "p7")
        Assert.True(Page.Validate())

        Page.CheckedListBox1.SetItemChecked(1, True)
        Assert.Equal(Sql.Connection("M2M02"), DirectCast(Page.Companies(1), CompanyContainer).ConnectionString)
        ' M2M02 doesn't exist on the server.
        Assert.False(Page.Validate())
        Assert.Equal("02", Page.Company.Division)
        Assert.StartsWith("Error: Cannot open database ""M2M02"" requested by the login.", Page.Message)
    End Sub

    <Fact>
    Public Sub CompanySqlPopupListsTheDatabasesAndStoresTheStringAfterAPassingTest()
        Sql.Table("M2M01", "utpref", "fccustno")
        Sql.Table("M2M02", "utpref", "fccustno")
        Sql.Table("master", "utpref", "fccustno")
        Dim Company As New CompanyContainer With {.Division = "01", .Name = "Acme", .ConnectionString = Sql.Connection("M2M01")}
        Dim Page As New CompanySQLDatabaseControl
        Environment.SetEnvironmentVariable("SQLDMO_SERVERS", Sql.Address)
        Try
            Page.Open(Company, "")
            Page.Open(Company, "")
        Finally
            Environment.SetEnvironmentVariable("SQLDMO_SERVERS", Nothing)
        End Try
        ' Each listing disconnects, so the pool keeps one connection to the server.
        Dim ServerPort As Integer = CInt(Sql.Address.Split(","c)(1))
        Assert.Equal(1, Net.NetworkInformation.IPGlobalProperties.GetIPGlobalProperties().GetActiveTcpConnections().Count(
                     Function(Tcp) Tcp.RemoteEndPoint.Port = ServerPort AndAlso Tcp.State = Net.NetworkInformation.TcpState.Established))
        Assert.Equal({Sql.Address}, Page.lstServers.Items.Cast(Of String)())
        Assert.Equal({"M2M01", "M2M02"}, Page.lstDatabases.Items.Cast(Of String)())
        Assert.Equal("M2M01", Page.lstDatabases.Text)
        Assert.Equal("Admin", Page.txtUserName.Text)

        Page.txtPassword.Text = "wrong"
        Page.lstDatabases.Text = "M2M02"
        Assert.False(Page.Validate())
        Assert.Contains("Login failed for user 'Admin'.", Page.lblValidationSummary.Text)
        Assert.Equal(Sql.Connection("M2M01"), Company.ConnectionString)

        Page.txtPassword.Text = "Alpha"
        Assert.True(Page.Validate())
        Assert.Equal(Sql.Connection("M2M02"), Company.ConnectionString)
    End Sub

End Class

' Lets a user choose a SQL Server, database and login for a company record, test the connection
' and save it back on the company. Open lists the servers SQLDMO finds on the network and fills
' the controls from the company's stored connection string. PopulateDatabases then connects with
' the typed login to list the user databases. Validate builds a string from the current selections
' and writes it to the shared Company field only when a test connection succeeds, so Open has to
' run first. Failures are wrapped in BCException, and the event handlers publish them instead of
' throwing.
Option Strict On
Option Explicit On

Imports DC = RalmeNix.Documents.Configuration

Public Class CompanySQLDatabaseControl

    ''' <summary>
    ''' Set by Open and read by Validate and PopulateDatabases; it stays Nothing until Open runs.
    ''' </summary>
    Private Company As DC.CompanyContainer

    Public Sub New()
        InitializeComponent()
    End Sub

    Public ReadOnly Property ConnectionString() As String
        Get
            Try
                ' Rebuilt on every read from the current control values, so it reflects edits that
                ' have not been saved yet.
                Return DatabaseFunctions.CreateSQLDBConnection(lstServers.Text, lstDatabases.Text, txtUserName.Text, txtPassword.Text)
            Catch ex As Exception
                Throw New BCException("Failure in ConnectionString property.", ex)
            End Try
        End Get
    End Property
    ''' <summary>
    ''' Com is ByRef, so when Nothing is passed the new container created here also reaches the
    ''' caller.
    ''' </summary>
    Public Sub Open(ByRef Com As DC.CompanyContainer, ByVal Message As String)
        Try
            If Com Is Nothing Then Com = New DC.CompanyContainer
            Company = Com
            PopulateServers()

            lblServerName.Text = DatabaseFunctions.GetServer(Company.ConnectionString)
            lblDatabase.Text = DatabaseFunctions.GetDatabase(Company.ConnectionString)
            lblUserName.Text = DatabaseFunctions.GetUserName(Company.ConnectionString)
            ' Setting Text directly lets a stored server name show even when the scan did not find
            ' it; PopulateDatabases lists databases only when the name matches an item.
            lstServers.Text = lblServerName.Text
            txtUserName.Text = lblUserName.Text
            txtPassword.Text = DatabaseFunctions.GetPassword(Company.ConnectionString)
            ' The databases are listed once the server and the login are in their boxes.
            PopulateDatabases()
            lblCompany.Text = "(" & Company.Division & ") " & Company.Name
            ' Reapplied after PopulateDatabases cleared the list, so the stored name still shows
            ' when the server could not be reached.
            lstDatabases.Text = lblDatabase.Text

            If Message <> "" Then
                ' A failed integrated-security login is reworded to name the company and ask for a
                ' valid login.
                If Message.Trim = "Error: Login failed for user '(null)'. Reason: Not associated with a trusted SQL Server connection." Then
                    Message = "Error: Login failed, please provide a valid login for company (" & Company.Division & ") " & Company.Name & "."
                End If
            End If

            Me.lblValidationSummary.Text = Message

        Catch ex As Exception
            Throw New BCException("Failure opening User Ctrl.", ex)
        End Try
    End Sub
    Public Function Validate() As Boolean
        Try
            Dim Valid As Boolean = True
            ' This prefix stays in the label even when the test passes.
            lblValidationSummary.Text = "Error: "

            Try
                DatabaseFunctions.TestSQLDBConnection(ConnectionString)
            Catch ex As Exception
                ' Walks the inner-exception chain, so a wrapper around a SQL error produces two
                ' lines, one per message.
                Do Until ex Is Nothing
                    lblValidationSummary.Text &= ex.Message & vbCrLf
                    ex = ex.InnerException
                Loop
                Valid = False
            End Try

            ' ConnectionString is read again here, rebuilding the string from the controls.
            If Valid Then Company.ConnectionString = ConnectionString

            Return Valid

        Catch ex As Exception
            Throw New BCException("Failure validating.", ex)
        End Try
    End Function
    Private Sub PopulateServers()
        Dim SQLDMOApplication As SQLDMO.Application
        Try
            Try
                SQLDMOApplication = New SQLDMO.Application
                Dim SQLServers As SQLDMO.NameList = SQLDMOApplication.ListAvailableSQLServers()
                Dim ix As Integer
                lstServers.Items.Clear()
                ' SQLDMO lists are 1-based, hence 1 To Count.
                For ix = 1 To SQLServers.Count
                    lstServers.Items.Add(SQLServers.Item(ix))
                Next
            Catch ex As Exception
                ' Discovery errors are shown and swallowed, so Open carries on with an empty
                ' server list.
                lblValidationSummary.Text = "Error: " & ex.Message
                lblValidationSummary.Visible = True
                ex = Nothing
            End Try
        Catch ex As Exception
            Throw New BCException("Failure populating servers.", ex)
        Finally
            SQLDMOApplication = Nothing
        End Try
    End Sub

    Private Sub PopulateDatabases()
        Try
            lstDatabases.Items.Clear()
            If lstServers.Items.Contains(lstServers.Text) Then
                Dim Connected As Boolean
                Dim Server As New SQLDMO.SQLServer
                ' A blank user name and password switch the connection to Windows authentication.
                If txtUserName.Text = "" And txtPassword.Text = "" Then Server.LoginSecure = True
                Try
                    ' Connected is cleared in the catch, so databases are listed only after
                    ' Connect succeeds.
                    Connected = True
                    Server.Connect(lstServers.Text, txtUserName.Text, txtPassword.Text)
                Catch ex As Exception
                    lblValidationSummary.Text = ex.Message
                    Connected = False
                End Try
                If Connected Then
                    Dim ix As Integer
                    For ix = 1 To Server.Databases.Count
                        With Server.Databases.Item(ix)
                            ' System databases are left out of the list.
                            If Not .SystemObject Then lstDatabases.Items.Add(.Name)
                        End With
                    Next
                    Server.DisConnect()
                    ' Restores the company's stored database as the selection after the list was
                    ' rebuilt.
                    lstDatabases.Text = DatabaseFunctions.GetDatabase(Company.ConnectionString)
                End If
            End If
        Catch ex As Exception
            Throw New BCException("Failure populating databases.", ex)
        End Try
    End Sub

    Private Sub lstServers_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstServers.SelectionChangeCommitted
        Try
            ' Reconnects with the current login and reloads the databases for the newly chosen
            ' server.
            PopulateDatabases()
        Catch ex As Exception
            Publisher.Publish(New BCException("Failure in server change event.", ex))
        End Try
    End Sub

    Private Sub lstDatabases_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstDatabases.Click
        Try
            ' Each click reloads the list from the server and resets the selection to the stored
            ' database.
            PopulateDatabases()
        Catch ex As Exception
            Publisher.Publish(New BCException("Failure in db change event.", ex))
        End Try
    End Sub

End Class

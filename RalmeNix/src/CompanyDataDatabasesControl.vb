' Lets the user choose which of a manufacturer's companies to configure, and checks that each
' chosen company's database can be reached. Open must be called first. It stores the manufacturer
' and reads the company list from the SQL system database when the version starts with 5, 6 or 7,
' and from the FoxPro utility database otherwise. It then fills the check list and pre-checks the
' divisions the manufacturer already holds. Companies turns the checked rows back into new company
' containers. Validate copies those into the manufacturer and tests each connection in turn,
' stopping at the first failure.
Imports RalmeNix.Documents
Imports Aptean.Convert

Public Class CompanyDataDatabasesControl

#Region "Variables"

    ''' <summary>
    ''' Set by Open and read by Validate, Companies and the loaders for the version and connection
    ''' strings.
    ''' </summary>
    Private Manufacturer As Documents.Configuration.ManufacturerContainer
    ''' <summary>
    ''' Public field that Open and Validate also use as their loop variable, so afterwards it holds
    ''' the last company listed or tested.
    ''' </summary>
    Public Company As Documents.Configuration.CompanyContainer
    ''' <summary>
    ''' Written only when a connection test in Validate fails: "Error: " followed by each message of
    ''' the exception chain, outermost first, one per line.
    ''' </summary>
    Public Message As String
    Private NewCompanies As ArrayList
    Private Configuration As Documents.Configuration.Gateway

#End Region

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

#Region "Properties"

    ''' <summary>
    ''' Builds a new list of new containers on every read, so Validate's two reads give separate
    ''' copies.
    ''' </summary>
    Public ReadOnly Property Companies() As ArrayList
        Get
            Try
                Dim SelectedCompanies As New ArrayList
                Dim NewCompany As Documents.Configuration.CompanyContainer
                For Each I As Integer In CheckedListBox1.CheckedIndices
                    ' CheckedIndices also includes indeterminate items; only fully checked ones
                    ' are taken.
                    If CheckedListBox1.GetItemCheckState(I) = CheckState.Checked Then
                        NewCompany = New Documents.Configuration.CompanyContainer
                        NewCompany.Division = NewCompanies(I).Division
                        NewCompany.Name = NewCompanies(I).Name
                        NewCompany.ConnectionString = NewCompanies(I).ConnectionString
                        NewCompany.CustomConnectionString = Manufacturer.UtilConnectionString.ToLower.Replace("util\util.dbc", "data" & NewCompany.Division & "\custom\custom.dbc").ToString
                        SelectedCompanies.Add(NewCompany)
                    End If
                Next
                ' Empty when nothing is checked.
                Return SelectedCompanies
            Catch ex As Exception
                Throw New BCException("Failure in companies property.", ex)
            End Try
        End Get
    End Property

#End Region

#Region "Methods"

    Public Sub Open(ByVal Mfg As RalmeNix.Documents.Configuration.ManufacturerContainer)
        Try
            Manufacturer = Mfg
            NewCompanies = GetPELNOTORCompanies()
            Dim CurrentCompany As New Documents.Configuration.CompanyContainer
            Dim Exists As Boolean
            CheckedListBox1.Items.Clear()
            For Each Company In NewCompanies
                Exists = False
                ' Matching is by division only. When a match is found, its saved connection string
                ' replaces the one just loaded, so an existing setting wins over the freshly read
                ' one.
                For Each CurrentCompany In Manufacturer.Companies
                    If CurrentCompany.Division = Company.Division Then
                        Exists = True
                        Exit For
                    End If
                Next
                If Exists Then
                    Company.ConnectionString = CurrentCompany.ConnectionString
                End If
                ' Item text is "(division) name", such as "(01) Main"; the second argument
                ' pre-checks the divisions already configured.
                CheckedListBox1.Items.Add("(" & Company.Division & ") " & Company.Name, Exists)
            Next
        Catch ex As Exception
            Throw New BCException("Failure opening User Ctrl.", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True only when every selected company passes its connection test.
    ''' Manufacturer.Companies is replaced with the selection before any test runs, so it changes
    ''' even when validation fails.
    ''' </summary>
    Public Function Validate() As Boolean
        Try
            Me.Cursor = Cursors.WaitCursor
            ValidationPanel.Visible = True
            lblValidation.Update()
            ProgressBar1.Value = 0
            ' One step is added per tested company, so a failure leaves the bar only partly
            ' filled.
            ProgressBar1.Maximum = Companies.Count
            Validate = True
            lblValidationSummary.Text = ""
            Manufacturer.Companies.Clear()
            For Each Company In Companies
                Manufacturer.Companies.Add(Company)
            Next
            For I As Integer = 0 To Manufacturer.Companies.Count - 1
                Company = Manufacturer.Companies(I)
                ProgressBar1.Value += 1
                ProgressBar1.Update()
                lblCompany.Text = "(" & Company.Division & ") " & Company.Name
                lblCompany.Update()

                ' Versions starting with 4 through 7 hold SQL Server connection strings (version 4
                ' lists its companies from FoxPro but builds SQL strings for them), so they get
                ' the SQL test; any other version is tested as FoxPro.
                If Manufacturer.ValvaTiaVersion.Substring(0, 1) = "7" Or _
                Manufacturer.ValvaTiaVersion.Substring(0, 1) = "6" Or _
                Manufacturer.ValvaTiaVersion.Substring(0, 1) = "5" Or _
                Manufacturer.ValvaTiaVersion.Substring(0, 1) = "4" Then
                    Try
                        DatabaseFunctions.TestSQLDBConnection(Company.ConnectionString)
                    Catch ex As Exception
                        Message = "Error: "
                        ' Walks the inner exceptions so the cause behind each wrapping exception
                        ' is shown as well.
                        Do Until ex Is Nothing
                            Message &= ex.Message & vbCrLf
                            ex = ex.InnerException
                        Loop
                        Validate = False
                        ' Stops at the first failing company, leaving the rest untested; the panel
                        ' is still hidden and the cursor restored below.
                        Exit For
                    End Try
                Else
                    Try
                        DatabaseFunctions.TestFoxProDBConnection(Company.ConnectionString)
                    Catch ex As Exception
                        Message = "Error: "
                        Do Until ex Is Nothing
                            Message &= ex.Message & vbCrLf
                            ex = ex.InnerException
                        Loop
                        Validate = False
                        Exit For
                    End Try
                End If
                ' Lets the form repaint and handle input between the blocking connection tests.
                Application.DoEvents()
            Next
            ValidationPanel.Visible = False
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            Throw New BCException("Failure validating.", ex)
        End Try
    End Function

    Private Function GetPELNOTORCompanies() As ArrayList
        Try
            ' True when the first version character is 7, 6 or 5. For example, "6.0" reads from
            ' SQL, while "4.0" reads from FoxPro.
            If Not (Manufacturer.ValvaTiaVersion.Substring(0, 1) <> "7" AndAlso Manufacturer.ValvaTiaVersion.Substring(0, 1) <> "6") OrElse Manufacturer.ValvaTiaVersion.Substring(0, 1) = "5" Then
                Return GetSQLCompanies()
            Else
                Return GetFoxProCompanies()
            End If
        Catch ex As Exception
            Throw New BCException("Failure getting PELNOTOR companies.", ex)
        End Try
    End Function

    '//Gets the Verion of PELNOTOR from the database
    Private Function GetPELNOTORVersion() As Decimal
        ' Reads the PELNOTORVersion extended property of the system database and returns its first
        ' five characters as a decimal. It returns 0 when the query gives Nothing or those
        ' characters do not parse. A value shorter than five characters throws and is rethrown as
        ' BCException.
        Dim PELNOTORVersion As Decimal
        Dim SQLConnection As System.Data.SqlClient.SqlConnection
        Dim SQLCommand As System.Data.SqlClient.SqlCommand

        Try
            Dim Version As String = String.Empty

            '//Decimal
            Dim PELNOTORVersionDecimal As Decimal
            PELNOTORVersionDecimal = 0

            '//Open Connection
            SQLConnection = New System.Data.SqlClient.SqlConnection(Manufacturer.SystemConnectionString)
            SQLConnection.Open()

            '//Build SQLCommand
            SQLCommand = New System.Data.SqlClient.SqlCommand
            SQLCommand.CommandText = "SELECT Value from  sys.fn_listextendedproperty(N'PELNOTORVersion', default, default, default, default, default, default)"

            SQLCommand.Connection = SQLConnection

            Version = SQLCommand.ExecuteScalar
            If Not Version Is Nothing AndAlso Decimal.TryParse(Version.Substring(0, 5), PELNOTORVersionDecimal) Then
                PELNOTORVersion = PELNOTORVersionDecimal
            End If

        Catch ex As Exception
            Throw New BCException("Failure getting PELNOTOR Version", ex)
        Finally
            '//Dispose of Command
            SQLCommand = Nothing

            '//Close Connection
            If Not SQLConnection Is Nothing Then
                ' Runs whether or not the query succeeded.
                SQLConnection.Close()
                SQLConnection = Nothing
            End If
        End Try
        Return PELNOTORVersion

    End Function

#Region "GetPELNOTORCompanies"

    ''' <summary>
    ''' Reads utcomp from the system database ordered by frecid, which fixes the order of the check
    ''' list. For each row it builds a SQL connection string from the stored server, the database
    ''' and the decrypted credentials.
    ''' </summary>
    Private Function GetSQLCompanies() As ArrayList
        Dim Connection As System.Data.SqlClient.SqlConnection
        Dim Command As System.Data.SqlClient.SqlCommand
        Dim Reader As System.Data.SqlClient.SqlDataReader
        Dim Company As Documents.Configuration.CompanyContainer
        Dim CurrentVersion As Decimal = 0.0
        Dim User As String = String.Empty
        Dim Password As String = String.Empty
        Dim key As New System.IO.MemoryStream(New Byte() {&H0})

        Try
            Connection = New System.Data.SqlClient.SqlConnection(Manufacturer.SystemConnectionString)
            Connection.Open()
            Command = New System.Data.SqlClient.SqlCommand
            Command.CommandText = "Select * from utcomp order by frecid"
            Command.Connection = Connection
            Reader = Command.ExecuteReader

            GetSQLCompanies = New ArrayList
            Do While Reader.Read
                Company = New Documents.Configuration.CompanyContainer
                Company.Division = Reader("frecid").trim
                Company.Name = Reader("fcompany").trim
                ' Queried again for each row, each time over its own connection; the result
                ' chooses the decryption scheme below.
                CurrentVersion = GetPELNOTORVersion()

                ' At version 751 or above, credentials are decrypted by the Aptean routine using
                ' the key stream and each column's salt; below it, the version itself is passed to
                ' DatabaseFunctions.Decrypt.
                If CurrentVersion >= 751 Then
                    User = Aptean.Convert.Cryptography.Decrypt(Reader("fcsqluser"), key, Reader("fcsqluserslt"))
                    Password = Aptean.Convert.Cryptography.Decrypt(Reader("fcsqlpass"), key, Reader("fcsqlpassslt"))
                Else
                    User = DatabaseFunctions.Decrypt(Reader("fcsqluser"), CurrentVersion).Trim
                    ' The stored password is trimmed before decrypting, whereas the user is
                    ' trimmed after.
                    Password = DatabaseFunctions.Decrypt(Reader("fcsqlpass").trim, CurrentVersion)
                End If

                Company.ConnectionString = DatabaseFunctions.CreateSQLDBConnection(Reader("fcsqlserver").trim, Reader("fcsqldb").trim, User, Password)
                GetSQLCompanies.Add(Company)

                Company = Nothing
            Loop

        Catch ex As Exception
            Throw New BCException("Failure getting SQL companies", ex)
        Finally
            ' The reader is closed before its connection, whether the loop finished or threw.
            If Not Reader Is Nothing Then
                Reader.Close()
                Reader = Nothing
            End If
            Command = Nothing
            If Not Connection Is Nothing Then
                Connection.Close()
                Connection = Nothing
            End If
        End Try
    End Function

    ''' <summary>
    ''' Reads utcomp through OLE DB from the FoxPro utility database; it is used for versions not
    ''' starting with 5, 6 or 7.
    ''' </summary>
    Private Function GetFoxProCompanies() As ArrayList
        Dim FoxProConnection As System.Data.OleDb.OleDbConnection
        Dim FoxProCommand As System.Data.OleDb.OleDbCommand
        Dim FoxProReader As System.Data.OleDb.OleDbDataReader
        Try
            FoxProConnection = New System.Data.OleDb.OleDbConnection(Manufacturer.UtilConnectionString)
            FoxProConnection.Open()
            FoxProCommand = New System.Data.OleDb.OleDbCommand
            FoxProCommand.CommandText = "Select * from utcomp order by frecid"
            FoxProCommand.Connection = FoxProConnection
            FoxProReader = FoxProCommand.ExecuteReader

            GetFoxProCompanies = New ArrayList
            Do While FoxProReader.Read
                Dim Company As New Documents.Configuration.CompanyContainer
                Company.Division = FoxProReader("frecid").trim
                Company.Name = FoxProReader("fcompany").trim
                ' Version 4 keeps SQL Server details in the FoxPro table and decrypts them with
                ' version 0.0; other versions point at a FoxPro database container.
                If Manufacturer.ValvaTiaVersion.Substring(0, 1) = "4" Then
                    Company.ConnectionString = DatabaseFunctions.CreateSQLDBConnection(FoxProReader("fcsqlserver").trim, FoxProReader("fcsqldb").trim, DatabaseFunctions.Decrypt(FoxProReader("fcsqluser"), 0.0).Trim, DatabaseFunctions.Decrypt(FoxProReader("fcsqlpass").trim, 0.0))
                Else
                    ' No separator is added, so fcdatabase must end with one. For example,
                    ' "c:\pelnotor\data01\" gives "c:\pelnotor\data01\m2mdata.dbc".
                    Company.ConnectionString = DatabaseFunctions.CreateFoxProDBConnection(FoxProReader("fcdatabase").trim & "m2mdata.dbc")
                End If
                GetFoxProCompanies.Add(Company)
                Company = Nothing
            Loop

        Catch ex As Exception
            Throw New BCException("Failure getting fox companies.", ex)
        Finally
            ' The reader is closed before its connection, whether the loop finished or threw.
            If Not FoxProReader Is Nothing Then
                FoxProReader.Close()
                FoxProReader = Nothing
            End If
            FoxProCommand = Nothing
            If Not FoxProConnection Is Nothing Then
                FoxProConnection.Close()
                FoxProConnection = Nothing
            End If
        End Try
    End Function

#End Region

#End Region

End Class

Imports RalmeNix.Documents.Configuration

''' <summary>
''' Wizard page for the SQL Server system database of versions 5xx to 7xx. Validate writes the tested
''' connection string into the manufacturer passed to Open.
''' </summary>
Public Class SystemDatabaseControl
    Inherits System.Windows.Forms.UserControl

    Private Manufacturer As ManufacturerContainer

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Public ReadOnly Property ConnectionString() As String
        Get
            Try
                Return DatabaseFunctions.CreateSQLDBConnection(txtServer.Text, txtDatabase.Text, txtUserName.Text, txtPassword.Text)
            Catch ex As Exception
                Throw New BCException("Failure in ConnectionString property.", ex)
            End Try
        End Get
    End Property

    Public Sub Open(ByVal Mfg As ManufacturerContainer)
        Try
            Manufacturer = Mfg
            Dim Connection As String = Manufacturer.SystemConnectionString & ""
            txtServer.Text = DatabaseFunctions.GetServer(Connection)
            txtDatabase.Text = DatabaseFunctions.GetDatabase(Connection)
            txtUserName.Text = DatabaseFunctions.GetUserName(Connection)
            txtPassword.Text = DatabaseFunctions.GetPassword(Connection)
        Catch ex As Exception
            Throw New BCException("Failure opening User Ctrl.", ex)
        End Try
    End Sub

    Public Function Validate() As Boolean
        Try
            Dim Valid As Boolean = True
            lblValidationSummary.Text = "Error: "
            Try
                DatabaseFunctions.TestSQLDBConnection(ConnectionString)
            Catch ex As Exception
                Do Until ex Is Nothing
                    lblValidationSummary.Text &= ex.Message & vbCrLf
                    ex = ex.InnerException
                Loop
                Valid = False
            End Try
            ' The stored connection string changes only after a passing test.
            If Valid Then
                Manufacturer.SystemConnectionString = ConnectionString
                lblValidationSummary.Text = ""
            End If
            Return Valid
        Catch ex As Exception
            Throw New BCException("Failure validating.", ex)
        End Try
    End Function

End Class

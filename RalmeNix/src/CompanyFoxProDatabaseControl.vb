' Lets the user choose a FoxPro company database file, shows the company and any message passed
' in, and saves a connection string to the company once a test connection succeeds. Open must run
' first: it stores the CompanyContainer that Validate later writes to, and fills the path box from
' the company's current connection string. Validate builds a connection string from the path box
' through ConnectionString, tests it, and copies it to the company only on success.
' ConnectionString, Open and Validate wrap failures in BCException and rethrow them, while the
' browse button publishes them.
Option Strict On
Imports System.Windows.Forms
Imports RalmeNix.Documents.Configuration

Public Class CompanyFoxProDatabaseControl
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Set by Open and written by Validate on success, so Validate needs Open to have run first.
    ''' </summary>
    Private Company As CompanyContainer

#Region "Windows Form Designer generated code"

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

#End Region

    Public ReadOnly Property ConnectionString() As String
        Get
            Try
                ' Rebuilt from the path box on every read, so it follows whatever was typed or
                ' browsed to.
                Return DatabaseFunctions.CreateFoxProDBConnection(txtUtilPath.Text)
            Catch ex As Exception
                Throw New BCException("Failure in ConnectionString property.", ex)
            End Try
        End Get
    End Property

    Public Sub Open(ByRef Com As CompanyContainer, ByVal Message As String)
        Try
            ' ByRef hands the newly created container back to a caller that passed Nothing.
            If Com Is Nothing Then Com = New CompanyContainer
            Company = Com
            ' The empty string is stored on the company itself, not only used for parsing here.
            If Company.ConnectionString Is Nothing Then Company.ConnectionString = ""
            txtUtilPath.Text = DatabaseFunctions.GetServer(Company.ConnectionString)
            lblCompany.Text = "(" & Company.Division & ") " & Company.Name

            If Message <> "" Then
                ' Both known messages are matched after trimming and replaced by the same hint
                ' naming the division and company.
                If Message.Trim = "Error: Invalid path or file name." Then
                    Message = "Error: Invalid path or file name. Please use a valid UNC path to the (" & _
                              Company.Division & ") " & Company.Name & " database."
                ElseIf Message.Trim = "Error: An OLE DB Provider was not specified in the ConnectionString.  An example would be, 'Provider=SQLOLEDB;'." Then
                    Message = "Error: Invalid path or file name. Please use a valid UNC path to the (" & _
                              Company.Division & ") " & Company.Name & " database."
                End If
                lblValidationSummary.Text = Message
                lblValidationSummary.Visible = True
            Else
                lblValidationSummary.Visible = False
            End If
        Catch ex As Exception
            Throw New BCException("Failure opening User Ctrl.", ex)
        End Try
    End Sub

    Private Sub btnLoadUtil_Click(ByVal sender As System.Object, _
                                  ByVal e As System.EventArgs) Handles btnLoadUtil.Click
        Try
            ' Browsing starts from the current path text, and RestoreDirectory resets the
            ' process's current directory when the dialog closes.
            OpenFileDialog1.InitialDirectory = txtUtilPath.Text
            OpenFileDialog1.FileName = "m2mdata.dbc"
            OpenFileDialog1.Filter = "ValvaTia Company Database (m2mdata.dbc)|m2mdata.dbc"
            OpenFileDialog1.Title = "ValvaTia Company Database"
            OpenFileDialog1.RestoreDirectory = True
            If OpenFileDialog1.ShowDialog() = DialogResult.OK Then txtUtilPath.Text = OpenFileDialog1.FileName
        Catch ex As Exception
            Publisher.Publish(New BCException("Failure in btn load util event.", ex))
        End Try
    End Sub

    Public Function Validate() As Boolean
        Try
            ' An empty path fails without trying a connection.
            If txtUtilPath.Text <> "" Then
                Validate = True
                lblValidationSummary.Visible = False
                ' Seeds the label so that caught messages are appended after "Error: ".
                lblValidationSummary.Text = "Error: "
                Try
                    DatabaseFunctions.TestFoxProDBConnection(ConnectionString)
                Catch ex As Exception
                    Dim e As Exception = ex
                    ' Walks the inner-exception chain, adding one line per message, so an outer
                    ' exception with one inner gives "Error: " followed by two lines.
                    Do Until e Is Nothing
                        lblValidationSummary.Text += e.Message & vbNewLine
                        e = e.InnerException
                    Loop
                    Validate = False
                    lblValidationSummary.Visible = True
                End Try
                If Validate = True Then
                    Company.ConnectionString = ConnectionString
                End If
            Else
                Validate = False
                lblValidationSummary.Text = "Error: FoxPro database path is required"
                lblValidationSummary.Visible = True
            End If
        Catch ex As Exception
            Throw New BCException("Failure validating.", ex)
        End Try
    End Function

End Class

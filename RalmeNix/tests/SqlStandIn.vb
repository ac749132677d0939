Imports System.IO
Imports System.Text

''' <summary>
''' The SQL Server stand-in of stubs/SqlServer, started on a free port over a data folder that the
''' test writes: the login Admin with the password Alpha, and the given databases.
''' </summary>
Public Class SqlStandIn
    Implements IDisposable

    Public ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "sql-" & Guid.NewGuid().ToString("N"))
    Private ReadOnly Server As SqlServerStandIn.TdsServer

    Public Sub New()
        Directory.CreateDirectory(Folder)
        File.WriteAllText(Path.Combine(Folder, "logins.tsv"), "name" & vbTab & "password" & vbLf & "Admin" & vbTab & "Alpha" & vbLf)
        Server = New SqlServerStandIn.TdsServer(0, Folder)
        Server.Start()
    End Sub

    Public ReadOnly Property Address() As String
        Get
            Return "127.0.0.1," & Server.Port
        End Get
    End Property

    Public Function Connection(ByVal Database As String, Optional ByVal Password As String = "Alpha") As String
        Return DatabaseFunctions.CreateSQLDBConnection(Address, Database, "Admin", Password)
    End Function

    ''' <summary>
    ''' Writes a table: its columns, then its rows, values separated by tabs.
    ''' </summary>
    Public Sub Table(ByVal Database As String, ByVal Name As String, ParamArray Lines As String())
        Directory.CreateDirectory(Path.Combine(Folder, Database))
        File.WriteAllText(Path.Combine(Folder, Database, Name & ".tsv"), String.Join(vbLf, Lines) & vbLf, Encoding.UTF8)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Server.Stop()
        Directory.Delete(Folder, True)
    End Sub

End Class

' Stand-in for SQL-DMO, SQL Server's COM management library, which can't be had here. It holds only
' the members the wizard calls. Server discovery lists the names in the SQLDMO_SERVERS environment
' variable (separated by ";"); Connect opens a real SqlClient connection to the server and reads its
' databases with a query, and the connection stays open until DisConnect.
Imports System.Collections.Generic
Imports System.Data.SqlClient

Namespace SQLDMO

    Public Class Application
        Public Function ListAvailableSQLServers() As NameList
            Dim Names As String = Environment.GetEnvironmentVariable("SQLDMO_SERVERS") & ""
            Return New NameList(Names.Split(New Char() {";"c}, StringSplitOptions.RemoveEmptyEntries))
        End Function
    End Class

    ''' <summary>
    ''' A list of names whose Item starts at 1, as SQL-DMO's collections do.
    ''' </summary>
    Public Class NameList
        Private ReadOnly Names As String()

        Friend Sub New(ByVal Names As String())
            Me.Names = Names
        End Sub

        Public ReadOnly Property Count() As Integer
            Get
                Return Names.Length
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal Index As Integer) As String
            Get
                Return Names(Index - 1)
            End Get
        End Property
    End Class

    Public Class SQLServer
        Private Shared ReadOnly SystemDatabases As String() = {"master", "model", "msdb", "tempdb"}
        Private List As DatabaseList
        Private Connection As SqlConnection

        ''' <summary>
        ''' True logs in with the Windows account (integrated security) instead of a SQL login.
        ''' </summary>
        Public Property LoginSecure() As Boolean

        Public Sub Connect(ByVal ServerName As String, ByVal Login As String, ByVal Password As String)
            Dim Builder As New SqlConnectionStringBuilder()
            Builder.DataSource = ServerName
            If LoginSecure Then
                Builder.IntegratedSecurity = True
            Else
                Builder.UserID = Login
                Builder.Password = Password
            End If
            Dim Found As New List(Of Database)
            Connection = New SqlConnection(Builder.ConnectionString)
            Connection.Open()
            Using Command As New SqlCommand("SELECT name FROM sys.databases ORDER BY name", Connection)
                Using Reader As SqlDataReader = Command.ExecuteReader()
                    While Reader.Read()
                        Dim Name As String = Reader.GetString(0)
                        Found.Add(New Database(Name, Array.IndexOf(SystemDatabases, Name.ToLowerInvariant()) > -1))
                    End While
                End Using
            End Using
            List = New DatabaseList(Found)
        End Sub

        Public Sub DisConnect()
            Connection.Close()
        End Sub

        Public ReadOnly Property Databases() As DatabaseList
            Get
                Return List
            End Get
        End Property
    End Class

    ''' <summary>
    ''' The server's databases; Item starts at 1.
    ''' </summary>
    Public Class DatabaseList
        Private ReadOnly Items As List(Of Database)

        Friend Sub New(ByVal Items As List(Of Database))
            Me.Items = Items
        End Sub

        Public ReadOnly Property Count() As Integer
            Get
                Return Items.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal Index As Integer) As Database
            Get
                Return Items(Index - 1)
            End Get
        End Property
    End Class

    Public Class Database
        Private ReadOnly DatabaseName As String
        Private ReadOnly IsSystem As Boolean

        Friend Sub New(ByVal Name As String, ByVal SystemObject As Boolean)
            DatabaseName = Name
            IsSystem = SystemObject
        End Sub

        Public ReadOnly Property Name() As String
            Get
                Return DatabaseName
            End Get
        End Property

        ''' <summary>
        ''' True for master, model, msdb and tempdb.
        ''' </summary>
        Public ReadOnly Property SystemObject() As Boolean
            Get
                Return IsSystem
            End Get
        End Property
    End Class

End Namespace

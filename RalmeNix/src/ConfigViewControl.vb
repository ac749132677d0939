' Fills a tree view with a read-only summary of a gateway configuration: one branch per
' manufacturer with its site ID, version, databases and companies. Open walks
' Configuration.Manufacturers and, for each one, calls GetMfgSiteID to read the site ID from that
' manufacturer's utility database, then writes it back into the manufacturer object before showing
' it. The parts of each connection string are pulled out through DatabaseFunctions, and passwords
' are replaced by a fixed mask. Validate only shows and hides the progress panel and reports
' success.
Imports System.Xml.Serialization
Imports System.IO
Imports System.Data.OleDb
Public Class ConfigViewControl


    'Methods
    '---------------------------------------------------------------------------------------------
    Public Sub Open(ByVal Configuration As RalmeNix.Documents.Configuration.Gateway)
        Dim Manufacturer As RalmeNix.Documents.Configuration.ManufacturerContainer
        Dim Company As RalmeNix.Documents.Configuration.CompanyContainer
        Dim MfgNode As TreeNode
        Dim MfgDBNode As TreeNode
        Dim CompaniesNode As TreeNode
        Dim ComNode As TreeNode
        Try

            TreeView1.Nodes.Clear()

            ' Each manufacturer needs a reachable utility database, because its site ID is queried
            ' inside this loop. A connection failure ends the whole build through the Catch below,
            ' and the nodes added so far stay in the tree.
            For Each Manufacturer In Configuration.Manufacturers

                'MfgNode
                Manufacturer.SiteID = GetMfgSiteID(Manufacturer).PadLeft(6, "0")
                ' The queried site ID is left-padded with zeros to six characters, so 42 becomes
                ' 000042. A value that pads to 000100 is replaced by a fixed text. Either way the
                ' result overwrites SiteID on the configuration object itself, not only in the
                ' tree.
                If Manufacturer.SiteID = "000100" Then
                    Manufacturer.SiteID = "wldcls"
                End If
                MfgNode = TreeView1.Nodes.Add("Manufacturer: " & Manufacturer.ID)
                MfgNode.Nodes.Add("SiteID: " & Manufacturer.SiteID)
                MfgNode.Nodes.Add("ValvaTia Version: " & Manufacturer.ValvaTiaVersion)
                ' Only the Data Source part of the utility connection string is shown. If that
                ' entry has no closing semicolon, GetServer returns Nothing and the node reads
                ' just the label.
                MfgNode.Nodes.Add("Util Database: " & DatabaseFunctions.GetServer(Manufacturer.UtilConnectionString))

                ' Only the first character of the version is compared, so 7.5 and 70 both count as
                ' 7. An empty version string makes Substring throw, and that exception is wrapped
                ' below.
                If Manufacturer.ValvaTiaVersion.Substring(0, 1) = "5" Or Manufacturer.ValvaTiaVersion.Substring(0, 1) = "6" Or Manufacturer.ValvaTiaVersion.Substring(0, 1) = "7" Then

                    'Systemdatabase Node
                    MfgDBNode = MfgNode.Nodes.Add("System Database")
                    MfgDBNode.Nodes.Add("Server: " & DatabaseFunctions.GetServer(Manufacturer.SystemConnectionString))
                    MfgDBNode.Nodes.Add("Database: " & DatabaseFunctions.GetDatabase(Manufacturer.SystemConnectionString))
                    MfgDBNode.Nodes.Add("Username: " & DatabaseFunctions.GetUserName(Manufacturer.SystemConnectionString))
                    ' The password is never read from the connection string, and the mask has a
                    ' fixed length whatever the real password is.
                    MfgDBNode.Nodes.Add("Password: " & "********")

                End If

                'Company Nodes
                CompaniesNode = MfgNode.Nodes.Add("Companies")
                For Each Company In Manufacturer.Companies

                    'ComNode
                    ComNode = CompaniesNode.Nodes.Add("Company: " & Company.Division & " - " & Company.Name)

                    ' For version 3 the Data Source value is labelled as a database file, and no
                    ' catalog or user is looked up. Every other version shows server, database and
                    ' user, whether or not it got a system database node above.
                    If Manufacturer.ValvaTiaVersion.Substring(0, 1) = "3" Then
                        'Company Database Node
                        ComNode.Nodes.Add(DatabaseFunctions.GetServer(Company.ConnectionString) & " (Database File)")
                    Else
                        'Company Database Node
                        ComNode.Nodes.Add("Server: " & DatabaseFunctions.GetServer(Company.ConnectionString))
                        ComNode.Nodes.Add("Database: " & DatabaseFunctions.GetDatabase(Company.ConnectionString))
                        ComNode.Nodes.Add("Username: " & DatabaseFunctions.GetUserName(Company.ConnectionString))
                        ComNode.Nodes.Add("Password: " & "********")
                    End If

                Next

            Next

            ' Expanding only after all nodes are added shows the whole tree at once.
            TreeView1.ExpandAll()


        Catch ex As Exception
            ' Any failure, including one from GetMfgSiteID, reaches callers as a BCException with
            ' the original exception as its inner exception.
            Throw New BCException("Failure opening User Ctrl.", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the manufacturer's utility database over OleDb and reads fccustno from utpref. If
    ''' several rows come back, the last row read wins. If no row is read, the function returns
    ''' Nothing.
    ''' </summary>
    Private Function GetMfgSiteID(ByVal Manufacturer As RalmeNix.Documents.Configuration.ManufacturerContainer) As String
        Dim Connection As OleDbConnection = Nothing
        Dim Command As OleDbCommand = Nothing
        Dim Reader As OleDbDataReader = Nothing

        Try
            'Open Util
            Connection = New OleDbConnection(Manufacturer.UtilConnectionString)
            Connection.Open()

            Command = New OleDbCommand()
            Command.CommandText = "Select fccustno from utpref"
            Command.Connection = Connection
            Reader = Command.ExecuteReader()
            While (Reader.Read())
                GetMfgSiteID = CStr(Reader("fccustno"))
            End While

        Catch ex As Exception
            Throw New BCException("Failure getting mfg site id.", ex)
        Finally
            ' The reader is closed before its connection. Each object is checked first because the
            ' failure may have happened before it was created.
            If Not Reader Is Nothing Then Reader.Close() : Reader = Nothing
            If Not Command Is Nothing Then Command = Nothing
            If Not Connection Is Nothing Then Connection.Close() : Connection = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Returns True whenever none of the UI calls throw. The panel is shown and hidden again within
    ''' the same call.
    ''' </summary>
    Public Function Validate() As Boolean
        Try

            ' The Update calls repaint the label and bar at once rather than waiting for the
            ' message loop.
            Me.Cursor = Cursors.AppStarting

            'Setup progress bar
            Me.ValidationPanel.Visible = True
            Me.lblValidation.Update()
            ' Value is set to 1 of a maximum of 2, so the bar is half full while the panel is
            ' visible.
            ProgressBar1.Value = 1
            ProgressBar1.Maximum = 2
            ProgressBar1.Update()

            'Simulate progress bar
            Validate = True

            'Reset progress bar
            Me.ValidationPanel.Visible = False

            Me.Cursor = Cursors.Default

        Catch ex As Exception
            Throw New BCException("Failure validating.", ex)
        End Try
    End Function

End Class

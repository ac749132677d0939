Imports System.Xml.Serialization
Imports System.IO

Namespace Documents.Configuration
    ''' <summary>
    ''' Root of the gateway configuration XML, where every setting is a string attribute.
    ''' Manufacturers is an untyped ArrayList, so the XmlArrayItem type is what lets the serializer
    ''' read and write each manufacturer element.
    ''' </summary>
    <XmlRoot("gateway")> Public Class Gateway

        'Objects and constants
        '---------------------------------------------------------------------------------------------
        'Gateway version
        <XmlAttribute("version")> Public GatewayVersion As String
        'Framework version
        <XmlAttribute("frameworkversion")> Public FrameworkVersion As String
        'web server name
        <XmlAttribute("webservername")> Public WebServer As String
        'web server id
        <XmlAttribute("webserverid")> Public WebServerID As String
        'IP address
        <XmlAttribute("ipaddress")> Public IPAddress As String
        'Port
        <XmlAttribute("port")> Public Port As String
        'Security requiremnt
        <XmlAttribute("secure")> Public IsSecure As String
        'Virtual Directory
        <XmlAttribute("virtualdirectory")> Public VirtualDirectory As String
        'User name
        <XmlAttribute("username")> Public Username As String
        'Password
        <XmlAttribute("password")> Public Password As String
        'Domain
        <XmlAttribute("domain")> Public Domain As String
        'True when configured successfully
        <XmlAttribute("configured")> Public Configured As String
        ''Install path for web services
        <XmlAttribute("installpath")> Public InstallPath As String
        'Manufacturer Array
        <XmlArray("manufacturers"), XmlArrayItem("manufacturer", GetType(ManufacturerContainer))> Public Manufacturers As ArrayList

    End Class
    ''' <summary>
    ''' One manufacturer entry. The first character of ValvaTiaVersion decides how
    ''' ConfigViewControl.Open shows its databases, and Open overwrites SiteID with the value read
    ''' from the utility database.
    ''' </summary>
    Public Class ManufacturerContainer
        'Objects and constants
        '---------------------------------------------------------------------------------------------
        'Manufacturer id
        <XmlAttribute("id")> Public ID As String
        'PELNOTOR Version
        <XmlAttribute("m2mversion")> Public ValvaTiaVersion As String
        'Site ID
        <XmlAttribute("siteid")> Public SiteID As String
        'Util Connection String
        <XmlAttribute("utilconnectionstring")> Public UtilConnectionString As String
        'System Connection String
        <XmlAttribute("m2msystemconnection")> Public SystemConnectionString As String
        'Company Array
        <XmlArray("companies"), XmlArrayItem("company", GetType(CompanyContainer))> Public Companies As ArrayList
    End Class
    ''' <summary>
    ''' One company entry. ConnectionString is parsed by key name for display. For manufacturers
    ''' whose version starts with 3, its Data Source holds a database file.
    ''' </summary>
    Public Class CompanyContainer
        'Objects and constants
        '---------------------------------------------------------------------------------------------
        'Division
        <XmlAttribute("division")> Public Division As String
        'Name
        <XmlAttribute("name")> Public Name As String
        'Connection String
        <XmlAttribute("connectionstring")> Public ConnectionString As String
        'Connection String (Non-standard, multiple datases etc)
        <XmlAttribute("customconnectionstring")> Public CustomConnectionString As String
    End Class

End Namespace

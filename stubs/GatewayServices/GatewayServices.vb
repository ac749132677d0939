' Stand-in for the gateway setup service (MFGUpdate) and the exception notification service
' (Notify), which can't be had here. Usage: mono GatewayServices.exe PORT RECORDFOLDER
' It answers both SOAP 1.1 calls on 127.0.0.1:PORT, whatever the path, and appends what each call
' was sent to RECORDFOLDER/MFGUpdate.log or RECORDFOLDER/Notify.log, one "Name: value" line a
' parameter and a blank line after each call. MFGUpdate answers the caller's IP address as the
' stand-in sees it.
Imports System.IO
Imports System.Net
Imports System.Text
Imports System.Threading
Imports System.Xml

Public Class Server
    Private Const SOAP As String = "http://schemas.xmlsoap.org/soap/envelope/"
    Private ReadOnly Listener As New HttpListener
    Private ReadOnly RecordFolder As String

    Public Sub New(ByVal Port As Integer, ByVal RecordFolder As String)
        Me.RecordFolder = RecordFolder
        Directory.CreateDirectory(RecordFolder)
        Listener.Prefixes.Add("http://127.0.0.1:" & Port & "/")
    End Sub

    Public Sub Start()
        Listener.Start()
        Dim Worker As New Thread(AddressOf Serve)
        Worker.IsBackground = True
        Worker.Start()
    End Sub

    Public Sub [Stop]()
        Listener.Close()
    End Sub

    Private Sub Serve()
        Try
            Do
                Answer(Listener.GetContext())
            Loop
        Catch ex As HttpListenerException
            ' stopped
        Catch ex As ObjectDisposedException
        End Try
    End Sub

    Private Sub Answer(ByVal Context As HttpListenerContext)
        Dim Request As New XmlDocument
        Dim Reply As Byte()
        Try
            Request.Load(Context.Request.InputStream)
            Dim Names As New XmlNamespaceManager(Request.NameTable)
            Names.AddNamespace("soap", SOAP)
            Dim Operation As XmlElement = CType(Request.SelectSingleNode("/soap:Envelope/soap:Body/*", Names), XmlElement)
            Dim Record As New StringBuilder
            For Each Parameter As XmlNode In Operation.ChildNodes
                Record.Append(Parameter.LocalName & ": " & Parameter.InnerText & vbLf)
            Next
            Dim Header As XmlNode = Request.SelectSingleNode("/soap:Envelope/soap:Header/*/*[local-name()='Username']", Names)
            If Header IsNot Nothing Then Record.Append("Username: " & Header.InnerText & vbLf)
            Select Case Operation.LocalName
                Case "MFGUpdate"
                    Reply = Response(Operation, Context.Request.RemoteEndPoint.Address.ToString())
                Case "Notify"
                    Reply = Response(Operation, Nothing)
                Case Else
                    Throw New InvalidOperationException("Unknown operation " & Operation.LocalName)
            End Select
            SyncLock Me
                File.AppendAllText(Path.Combine(RecordFolder, Operation.LocalName & ".log"), Record.ToString() & vbLf)
            End SyncLock
        Catch ex As Exception
            Context.Response.StatusCode = 500
            Reply = Fault(ex.Message)
        End Try
        Context.Response.ContentType = "text/xml; charset=utf-8"
        Context.Response.ContentLength64 = Reply.Length
        Context.Response.OutputStream.Write(Reply, 0, Reply.Length)
        Context.Response.Close()
    End Sub

    ''' <summary>
    ''' The wrapped document/literal response: OperationResponse, holding OperationResult when
    ''' there is a result.
    ''' </summary>
    Private Shared Function Response(ByVal Operation As XmlElement, ByVal Result As String) As Byte()
        Return Envelope(Sub(Writer)
                            Writer.WriteStartElement(Operation.LocalName & "Response", Operation.NamespaceURI)
                            If Result IsNot Nothing Then Writer.WriteElementString(Operation.LocalName & "Result", Operation.NamespaceURI, Result)
                            Writer.WriteEndElement()
                        End Sub)
    End Function

    Private Shared Function Fault(ByVal Message As String) As Byte()
        Return Envelope(Sub(Writer)
                            Writer.WriteStartElement("soap", "Fault", SOAP)
                            Writer.WriteElementString("faultcode", "soap:Client")
                            Writer.WriteElementString("faultstring", Message)
                            Writer.WriteEndElement()
                        End Sub)
    End Function

    ''' <summary>
    ''' The envelope as UTF-8 bytes, as its XML declaration says.
    ''' </summary>
    Private Shared Function Envelope(ByVal Content As Action(Of XmlWriter)) As Byte()
        Dim Text As New MemoryStream
        Using Writer As XmlWriter = XmlWriter.Create(Text, New XmlWriterSettings With {.Encoding = New UTF8Encoding(False)})
            Writer.WriteStartElement("soap", "Envelope", SOAP)
            Writer.WriteStartElement("soap", "Body", SOAP)
            Content(Writer)
            Writer.WriteEndElement()
            Writer.WriteEndElement()
        End Using
        Return Text.ToArray()
    End Function
End Class

Public Module Program
    Public Sub Main(ByVal Args As String())
        If Args.Length <> 2 Then
            Console.Error.WriteLine("usage: GatewayServices.exe PORT RECORDFOLDER")
            Environment.Exit(2)
        End If
        Dim Services As New Server(CInt(Args(0)), Args(1))
        Services.Start()
        Console.WriteLine("Gateway service stand-in on http://127.0.0.1:" & Args(0) & "/ recording to " & Args(1))
        Thread.Sleep(Timeout.Infinite)
    End Sub
End Module

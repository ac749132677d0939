Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports Microsoft.Win32

''' <summary>
''' Error reports. The HKCU Exception value points the exception service at this machine.
''' </summary>
<Collection("Wizard")>
Public Class PublisherTests

    ' Spelt as the wizard spells it: Mono's registry keeps the values of each spelling of a path
    ' apart, so the tests write through the one that the wizard reads.
    Friend Const SUB_KEY As String = "Software\\ValvaTia\\Gateway Service"

    Friend Shared Function FreePort() As Integer
        Dim Listener As New TcpListener(IPAddress.Loopback, 0)
        Listener.Start()
        FreePort = CType(Listener.LocalEndpoint, IPEndPoint).Port
        Listener.Stop()
    End Function

    <Fact>
    Public Sub AnUnreachableServiceGetsTheReportWrittenToATemporaryFileAndTheExceptionIsThrownAgain()
        Dim Key As RegistryKey = Registry.CurrentUser.CreateSubKey(SUB_KEY)
        Key.SetValue("Exception", "http://127.0.0.1:" & FreePort() & "/Notifyservice.asmx")
        Key.Close()
        Dim Mark As String = Guid.NewGuid().ToString()
        Dim Report As New BCException("Failure " & Mark, New InvalidOperationException("inner cause"))
        Dim Started As DateTime = DateTime.Now.AddSeconds(-1)
        Try
            Dim Thrown As BCException = Assert.Throws(Of BCException)(Sub() Publisher.Publish(Report))
            Assert.Same(Report, Thrown)
        Finally
            Registry.CurrentUser.DeleteSubKeyTree(SUB_KEY)
        End Try

        Dim Written As String = Nothing
        For Each Candidate As String In Directory.GetFiles(Path.GetTempPath())
            If File.GetLastWriteTime(Candidate) >= Started AndAlso File.ReadAllText(Candidate).Contains(Mark) Then Written = File.ReadAllText(Candidate) : File.Delete(Candidate)
        Next
        Assert.NotNull(Written)
        Assert.Contains("Type: RalmeNix.BCException", Written)
        Assert.Contains("inner cause", Written)
    End Sub

End Class

Public Class DatabaseFunctionsTests

    <Fact>
    Public Sub ConnectionStringPartsAreReadBackByName()
        Dim Connection As String = DatabaseFunctions.CreateSQLDBConnection("srv,1433", "m2m01", "sa", "pw")
        Assert.Equal("srv,1433", DatabaseFunctions.GetServer(Connection))
        Assert.Equal("m2m01", DatabaseFunctions.GetDatabase(Connection))
        Assert.Equal("sa", DatabaseFunctions.GetUserName(Connection))
        Assert.Equal("pw", DatabaseFunctions.GetPassword(Connection))
        ' A missing key, or a value with no closing semicolon, gives Nothing.
        Assert.Null(DatabaseFunctions.GetDatabase("Data Source=srv;"))
        Assert.Null(DatabaseFunctions.GetServer("Data Source=srv"))
    End Sub

    Friend Shared Function Text(ParamArray Codes As Integer()) As String
        Return New String(Array.ConvertAll(Codes, Function(Code) ChrW(Code)))
    End Function

    <Fact>
    Public Sub DecryptUsesTheOlderSchemeBelow750SP3AndTheNewerFromIt()
        Dim Older As String = Text(101, 202, 88, 194, 81)
        Dim Newer As String = Text(69, 182, 76, 190, 89)
        Assert.Equal("Admin", DatabaseFunctions.Decrypt(Older, 750.2D))
        Assert.Equal("Admin", DatabaseFunctions.Decrypt(Newer, 750.3D))
        Assert.NotEqual("Admin", DatabaseFunctions.Decrypt(Older, 750.3D))
        Assert.Equal("", DatabaseFunctions.Decrypt("", 751D))
    End Sub

End Class

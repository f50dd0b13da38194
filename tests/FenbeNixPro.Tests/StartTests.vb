''' <summary>
''' Runs Main with an unknown screen name, expecting 1 and a screen list on the swapped-in console.
''' </summary>
Public Class StartTests

    <Fact>
    Public Sub UnknownScreenListsTheScreensAndFails()
        Dim sw As New StringWriter
        Dim old As TextWriter = Console.Out
        Console.SetOut(sw)
        Try
            Assert.Equal(1, modMain.Main({"no-such-screen"}))
        Finally
            Console.SetOut(old)
        End Try
        Assert.Contains("Screens:", sw.ToString)
    End Sub

End Class

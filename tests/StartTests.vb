Public Class StartTests
    <Fact>
    Public Sub StartListsTheLastFolder()
        Dim dir As String = NewFolder()
        Directory.CreateDirectory(Path.Combine(dir, "sub"))
        File.WriteAllText(Path.Combine(dir, "a.txt"), "abc")
        Dim f As MainForm = StartIn(dir)
        Try
            Assert.Equal({"", "sub", "a.txt"}, Names(f))
        Finally
            f.Close()
        End Try
    End Sub
End Class

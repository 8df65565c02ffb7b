''' <summary>
''' Simulates header clicks on the file list and checks the row order after each, using three files
''' whose sizes, dates and names each sort differently.
''' </summary>
Public Class SortTests
    Private Sub ClickColumn(f As MainForm, column As Integer)
        ' Reflection calls the non-public handler with the list view as sender and the column's
        ' click event.
        GetType(MainForm).GetMethod("lvwColumnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f, {f.FileListView, New ColumnClickEventArgs(column)})
    End Sub

    <Fact>
    Public Sub HeadersSortFoldersFirstByNameSizeOrDateAndASecondClickReverses()
        Dim dir As String = NewFolder()
        Directory.CreateDirectory(Path.Combine(dir, "zdir"))
        File.WriteAllText(Path.Combine(dir, "a.txt"), New String("x"c, 1500))
        File.WriteAllText(Path.Combine(dir, "b.txt"), New String("x"c, 200))
        File.WriteAllText(Path.Combine(dir, "c.txt"), New String("x"c, 30))
        File.SetLastWriteTime(Path.Combine(dir, "a.txt"), New Date(2021, 1, 1))
        File.SetLastWriteTime(Path.Combine(dir, "b.txt"), New Date(2019, 1, 1))
        File.SetLastWriteTime(Path.Combine(dir, "c.txt"), New Date(2020, 1, 1))
        Dim f As MainForm = StartIn(dir)
        ClickColumn(f, 1)
        ' Sizes 30, 200 and 1500 put c, b, a in ascending order, while zdir stays between the
        ' empty first row and the files.
        Assert.Equal({"", "zdir", "c.txt", "b.txt", "a.txt"}, Names(f))
        ClickColumn(f, 1)
        Assert.Equal({"", "zdir", "a.txt", "b.txt", "c.txt"}, Names(f))
        ClickColumn(f, 2)
        Assert.Equal({"", "zdir", "b.txt", "c.txt", "a.txt"}, Names(f))
        ClickColumn(f, 0)
        Assert.Equal({"", "zdir", "a.txt", "b.txt", "c.txt"}, Names(f))
        f.Close()
    End Sub
End Class

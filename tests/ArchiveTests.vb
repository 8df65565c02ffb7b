''' <summary>
''' Tests of archives driven through MainForm as a user would. Files are added to a new archive with
''' the Add dialog in either version, opened with Enter, and checked for listed entries, sizes,
''' dates, Info text, extraction, deletion and rebuilding. Archives built byte by byte with
''' WriteArchive are damaged on purpose to check the CRC warnings, and a plain text file is opened
''' to check that it is refused. Each test starts its own window through Helpers and closes it.
''' </summary>
Public Class ArchiveTests
    ''' <summary>
    ''' Expects exactly one message box from Info and returns its text.
    ''' </summary>
    Private Function Info(f As MainForm) As String
        Return WithDialogs(Sub() f.tsbINFO.PerformClick()).Single()
    End Function

    ' The files of StartWithFiles listed, rows of them added to the archive "new" of the version at index ver, and opened.
    Private Function StartInNewArchive(ByRef dir As String, ver As Integer, ParamArray rows As String()) As MainForm
        Dim f As MainForm = StartWithFiles(dir)
        AddArchive(f, Target(dir, "new"), ver, DialogResult.OK, rows)
        Open(f, Target(dir, "new"))
        Return f
    End Function

    <Fact>
    Public Sub AddCreatesAnArchiveThatOpensWithEveryEntryInEitherVersion()
        For ver As Integer = 0 To 1
            Dim dir As String = Nothing
            Dim f As MainForm = StartWithFiles(dir)
            Try
                Assert.Empty(AddArchive(f, Target(dir, "new"), ver, DialogResult.OK, "a.txt", "b.bin", "c.txt"))
                ' Adding writes the archive without opening it, so no archive is loaded and Info
                ' stays off until Enter opens the file.
                Assert.Null(Globals.library)
                Assert.False(f.tsbINFO.Enabled)
                Assert.Empty(Open(f, Target(dir, "new")))
                Assert.Equal({"a.txt", "b.bin", "c.txt"}, Entries(f))
                Dim b As ListViewItem = f.FileListView.FindItemWithText("b.bin")
                ' b.bin is the 1000-byte file from StartWithFiles, and a.txt shows the last-write
                ' time that StartWithFiles set.
                Assert.Equal(1000.ToString(Globals.FMT_SIZE), b.SubItems(1).Text)
                Dim a As ListViewItem = f.FileListView.FindItemWithText("a.txt")
                Assert.Equal(New Date(2020, 5, 6, 7, 8, 10).ToString(Globals.FMT_DATE), a.SubItems(2).Text)
                Assert.True(f.tsbINFO.Enabled)
            Finally
                f.Close()
            End Try
        Next
    End Sub

    <Fact>
    Public Sub InfoOfAFreshArchiveShowsNoUnusedBytes()
        Dim dir As String = Nothing
        Dim f As MainForm = StartInNewArchive(dir, 1, "a.txt", "b.bin")
        Dim text As String = Info(f)
        f.Close()
        Assert.Contains("Entries: 2", text)
        ' A freshly written archive has no gaps between its entries.
        Assert.Contains("Unused: 0 bytes, 0", text)
    End Sub

    <Fact>
    Public Sub ExtractWritesEachSelectedEntryWithItsContentAndDate()
        Dim dir As String = Nothing
        Dim f As MainForm = StartInNewArchive(dir, 0, "a.txt", "b.bin")
        Dim into As String = NewFolder()
        ' WithDialogs closes the extract dialog with OK, so the entries land in the folder stored
        ' here as DialogFolder.
        SaveSetting(StringLookup.Resolve("Rŭɭ͒э"), Globals.SETT_STR, "DialogFolder", into)
        SelectRows(f, "a.txt", "b.bin")
        WithDialogs(Sub() f.tsbEXTRACT.PerformClick())
        f.Close()
        Assert.Equal("alpha", File.ReadAllText(Path.Combine(into, "a.txt")))
        Assert.Equal(File.ReadAllBytes(Path.Combine(dir, "b.bin")), File.ReadAllBytes(Path.Combine(into, "b.bin")))
        Assert.Equal(New Date(2020, 5, 6, 7, 8, 10), File.GetLastWriteTime(Path.Combine(into, "a.txt")))
    End Sub

    <Fact>
    Public Sub DeleteInsideRebuildsTheArchiveWithoutTheEntry()
        Dim dir As String = Nothing
        Dim f As MainForm = StartInNewArchive(dir, 1, "a.txt", "b.bin", "c.txt")
        SelectRows(f, "b.bin")
        ' Delete inside an archive asks nothing; the rebuilt file drops b.bin and so falls below
        ' 1000 bytes.
        Assert.Empty(WithDialogs(Sub() Press(f, Keys.Delete)))
        Assert.Equal({"a.txt", "c.txt"}, Entries(f))
        Assert.Contains("Unused: 0 bytes", Info(f))
        f.Close()
        Assert.True(New FileInfo(Target(dir, "new")).Length < 1000)
    End Sub

    <Fact>
    Public Sub DefragRebuildsWithEveryEntry()
        Dim dir As String = Nothing
        Dim f As MainForm = StartInNewArchive(dir, 0, "a.txt", "b.bin", "c.txt")
        ' Only one row is selected, yet defrag keeps all three entries.
        SelectRows(f, "a.txt")
        Assert.Empty(WithDialogs(Sub() f.tsbDEFRAG.PerformClick()))
        Assert.Equal({"a.txt", "b.bin", "c.txt"}, Entries(f))
        Assert.Contains("Unused: 0 bytes", Info(f))
        f.Close()
    End Sub

    <Fact>
    Public Sub ADirectoryCrossingA512ByteBlockReadsBackWholeAndRebuildsSo()
        For ver As Integer = 0 To 1
            Dim dir As String = NewFolder()
            Dim rows As New List(Of String)
            For i As Integer = 1 To 12
                ' Each name is 28 characters and each file one byte, so twelve directory records
                ' span several hundred bytes and cross the 512-byte boundary.
                rows.Add(i.ToString("00") & New String("n"c, 22) & ".txt")
                File.WriteAllText(Path.Combine(dir, rows.Last()), "x")
            Next
            Dim f As MainForm = StartIn(dir)
            AddArchive(f, Target(dir, "big"), ver, DialogResult.OK, rows.ToArray())
            Assert.Empty(Open(f, Target(dir, "big")))
            Assert.Equal(rows, Entries(f))
            Assert.Contains("Unused: 0 bytes", Info(f))
            SelectRows(f, rows(0))
            Assert.Empty(WithDialogs(Sub() f.tsbDEFRAG.PerformClick()))
            Assert.Contains("Unused: 0 bytes", Info(f))
            f.Close()
            ' 38 + 12 skips the header and the twelve one-byte data areas, so the &HFE byte is
            ' looked for only past them.
            Assert.Contains(CByte(&HFE), File.ReadAllBytes(Target(dir, "big")).Skip(38 + 12))
        Next
    End Sub

    <Fact>
    Public Sub ADamagedEntryIsColouredAndWarnedAbout()
        Dim dir As String = NewFolder()
        Dim archive As String = WriteArchive(Target(dir, "bad"), "one.txt", "two.txt")
        ' The 38 header bytes, the 12 + 12 bytes of "one.txt data" and "two.txt data", the
        ' record's two-byte prefix and the 7-byte name lead to the first stored CRC.
        Dim bytes As Byte() = File.ReadAllBytes(archive)
        bytes(38 + 12 + 12 + 2 + 7) = &H55 ' the first entry's stored CRC
        File.WriteAllBytes(archive, bytes)
        Dim f As MainForm = StartIn(dir)
        Dim boxes = Open(f, archive)
        Assert.Equal({"CRC error in the marked entries"}, boxes)
        ' Row 0 is the up row, so Items(1) is one.txt and Items(2) is two.txt.
        Assert.Equal(Drawing.Color.LightCoral, f.FileListView.Items(1).BackColor)
        Assert.NotEqual(Drawing.Color.LightCoral, f.FileListView.Items(2).BackColor)
        f.Close()
    End Sub

    <Fact>
    Public Sub AHeaderCrcMismatchIsWarnedAndTheEntriesStillListed()
        Dim dir As String = NewFolder()
        Dim archive As String = WriteArchive(Target(dir, "bad"), "one.txt")
        Dim bytes As Byte() = File.ReadAllBytes(archive)
        ' Flipping the low bit of the CRC's low byte breaks only the header check and leaves the
        ' directory intact.
        bytes(27) = bytes(27) Xor CByte(1)
        File.WriteAllBytes(archive, bytes)
        Dim f As MainForm = StartIn(dir)
        Assert.Equal({"Header CRC error"}, Open(f, archive))
        Assert.Equal({"", "one.txt"}, Names(f))
        f.Close()
    End Sub

    <Fact>
    Public Sub AFileThatIsNotAnArchiveIsRefusedAndTheFolderComesBack()
        Dim dir As String = NewFolder()
        File.WriteAllText(Target(dir, "text"), "just text")
        Dim f As MainForm = StartIn(dir)
        Dim boxes = Open(f, Target(dir, "text"))
        Assert.Single(boxes)
        Assert.StartsWith("Not an archive", boxes(0))
        Assert.Null(Globals.library)
        ' The refused file leaves no archive loaded, and the folder listing returns with the file
        ' in it.
        Assert.Equal({"", Path.GetFileName(Target(dir, "text"))}, Names(f))
        f.Close()
    End Sub

    <Fact>
    Public Sub OverwriteDeclinedLeavesTheFileAsItWas()
        Dim dir As String = Nothing
        Dim f As MainForm = StartWithFiles(dir)
        File.WriteAllText(Target(dir, "old"), "keep")
        ' The existing file raises the overwrite question, which is answered No and is the only
        ' message box.
        Dim boxes = AddArchive(f, Target(dir, "old"), 0, DialogResult.No, "a.txt")
        f.Close()
        Assert.Single(boxes)
        Assert.Equal("keep", File.ReadAllText(Target(dir, "old")))
    End Sub
End Class

''' <summary>
''' Tests of MainForm as a file browser, each starting in a fresh temporary folder. They cover
''' entering folders and going back up, climbing to the root and the drive list, the recent-archives
''' menu, deleting, the report, find, mask selection, the status bar and exit.
''' </summary>
Public Class FolderTests
    <Fact>
    Public Sub EnterOpensAFolderAndTheUpRowComesBackWithItSelected()
        Dim dir As String = NewFolder()
        Directory.CreateDirectory(Path.Combine(dir, "sub"))
        File.WriteAllText(Path.Combine(dir, "sub", "inner.txt"), "x")
        File.WriteAllText(Target(dir, "packed"), "x")
        Dim f As MainForm = StartIn(dir)
        ' The colour comes from the archive extension alone: "packed" holds one byte and is not a
        ' valid archive.
        Assert.Equal(Drawing.Color.LightGreen, f.FileListView.FindItemWithText("packed").BackColor)
        SelectRows(f, "sub")
        Press(f, Keys.Enter)
        Assert.Equal({"", "inner.txt"}, Names(f))
        File.WriteAllText(Path.Combine(dir, "sub", "later.txt"), "x")
        ' 2^31 bytes is one past Integer.MaxValue, so the size column must carry a 64-bit length.
        Sparse(Path.Combine(dir, "sub", "huge.bin"), 1L << 31)
        Assert.Empty(WithDialogs(Sub() f.mnuRefresh.PerformClick()))
        Assert.Equal({"huge.bin", "inner.txt", "later.txt"}, Entries(f))
        Assert.Equal((1L << 31).ToString(Globals.FMT_SIZE), f.FileListView.FindItemWithText("huge.bin").SubItems(1).Text)
        SelectRows(f, "")
        ' Enter on the up row returns to the parent and reselects "sub".
        Press(f, Keys.Enter)
        Assert.Equal({"sub"}, Selected(f))
        f.Close()
    End Sub

    <Fact>
    Public Sub UpReachesTheRootThenTheDrivesAndTheDriveListsTheRootAgain()
        Dim dir As String = NewFolder()
        Dim root As String = Path.GetPathRoot(dir)
        Dim rootEntries = Directory.GetFileSystemEntries(root).Select(Function(e) Path.GetFileName(e)).OrderBy(Function(n) n, StringComparer.Ordinal).ToList()
        Dim f As MainForm = StartIn(dir)
        ' Tag holds the shown folder, and "" means the drive list; the loop stops at whichever
        ' comes first, and the assertion requires the root.
        Do
            SelectRows(f, "")
            Press(f, Keys.Enter)
        Loop Until CStr(f.FileListView.Tag) = root OrElse CStr(f.FileListView.Tag) = ""
        Assert.Equal(root, CStr(f.FileListView.Tag))
        Assert.Equal(rootEntries, Entries(f))
        SelectRows(f, "")
        ' One level above the root is the drive list, with one row selected; Enter there lists the
        ' root again.
        Press(f, Keys.Enter)
        Assert.Equal("", CStr(f.FileListView.Tag))
        Assert.Equal(1, f.FileListView.SelectedItems.Count)
        Press(f, Keys.Enter)
        Assert.Equal(rootEntries, Entries(f))
        f.Close()
    End Sub

    <Fact>
    Public Sub RecentArchivesAreListedNewestFirstWithoutDuplicatesAndOpenOnClick()
        Dim dir As String = NewFolder()
        Dim f As MainForm = StartIn(dir)
        ' One archive more than the recent list holds, each with one entry, so paths(i) holds
        ' entry e(i+1).
        Dim paths = Enumerable.Range(1, Globals.MRU_CNT + 1).Select(Function(i) WriteArchive(Target(dir, "r" & i), "e" & i & ".txt")).ToList()
        For Each archive In paths
            FileBrowser.OpenLibrary(archive)
        Next
        FileBrowser.OpenLibrary(paths(2))
        File.Delete(paths(4))
        FileBrowser.OpenLibrary(paths(1))
        Dim items = f.mnuFile.DropDownItems.Cast(Of ToolStripItem)().ToList()
        ' The recent items are those between the mnuMRU_Start and mnuMRU_End markers of the File
        ' menu.
        Dim recent = items.Skip(items.IndexOf(f.mnuMRU_Start) + 1).TakeWhile(Function(i) i IsNot f.mnuMRU_End).ToList()
        ' The expected list implies eight archives. After all are opened, paths(0) has dropped
        ' out. Reopening paths(2) moves it to the front, paths(4) is then deleted, and reopening
        ' paths(1) puts it first, which gives paths(1), paths(2), paths(7), paths(6), paths(5),
        ' paths(3) without the deleted file. recent(1) is therefore paths(2), whose entry is
        ' e3.txt.
        Assert.Equal({paths(1), paths(2), paths(7), paths(6), paths(5), paths(3)}, recent.Select(Function(i) i.Text))
        recent(1).PerformClick()
        Assert.Equal({"", "e3.txt"}, Names(f))
        f.Close()
    End Sub

    <Fact>
    Public Sub DeletingSeveralInAFolderAsksOnceThenRemovesFilesAndFolders()
        Dim dir As String = NewFolder()
        Directory.CreateDirectory(Path.Combine(dir, "sub"))
        File.WriteAllText(Path.Combine(dir, "a.txt"), "x")
        File.WriteAllText(Path.Combine(dir, "b.txt"), "x")
        Dim f As MainForm = StartIn(dir)
        SelectRows(f, "sub", "a.txt")
        ' A single confirmation covers both items and is answered Yes; the folder is removed along
        ' with the file.
        Assert.Equal({"Delete 2 items?"}, WithDialogs(Sub() Press(f, Keys.Delete), Sub(frm) frm.DialogResult = DialogResult.Yes))
        Assert.Equal({"", "b.txt"}, Names(f))
        Assert.False(Directory.Exists(Path.Combine(dir, "sub")))
        f.Close()
    End Sub

    <Fact>
    Public Sub SaveReportWritesARowALineWithTheArchiveTotals()
        Dim dir As String = NewFolder()
        Dim f As MainForm = StartIn(dir)
        FileBrowser.OpenLibrary(WriteArchive(Target(dir, "rep"), "one.txt", "two.txt"))
        ' The report dialog is accepted with its default button and writes to the archive's name
        ' without its extension.
        WithDialogs(Sub() f.mnuSaveReport.PerformClick(), Sub(frm) frm.AcceptButton.PerformClick())
        f.Close()
        Dim lines As String() = File.ReadAllLines(Path.Combine(dir, "rep"))
        Assert.StartsWith("one.txt", lines(lines.Length - 3))
        Assert.StartsWith("two.txt", lines(lines.Length - 2))
        ' 24 is 12 + 12, the data sizes of "one.txt data" and "two.txt data".
        Assert.Equal("Entries: 2, total size: " & 24.ToString(Globals.FMT_SIZE), lines.Last())
    End Sub

    <Fact>
    Public Sub FindSelectsTheNextAndPreviousRowContainingTheTextAndSaysWhenNone()
        Dim dir As String = NewFolder()
        For Each name In {"a1.txt", "b.txt", "a2.txt", "a3.txt"}
            File.WriteAllText(Path.Combine(dir, name), "x")
        Next
        Dim f As MainForm = StartIn(dir)
        Dim rows As List(Of String) = Names(f)
        ' Matches are taken in the list's shown order, since find moves through the rows as
        ' listed, not sorted.
        Dim matches = rows.Where(Function(n) n.StartsWith("a")).ToList()
        Assert.Empty(WithDialogs(Sub() f.mnuFind.PerformClick(), Typing("a")))
        Assert.Equal({matches(0)}, Selected(f))
        f.mnuNext.PerformClick()
        Assert.Equal({matches(1)}, Selected(f))
        f.mnuPrev.PerformClick()
        Assert.Equal({matches(0)}, Selected(f))
        Assert.Equal({"Not found: zz"}, WithDialogs(Sub() f.mnuFind.PerformClick(), Typing("zz")))
        f.Close()
    End Sub

    <Fact>
    Public Sub SelectionByAllInvertAndMaskNeverTakesTheUpRowAndCopiesNames()
        Dim dir As String = NewFolder()
        For Each name In {"a.txt", "b.txt", "c.bin"}
            File.WriteAllText(Path.Combine(dir, name), "x")
        Next
        Dim f As MainForm = StartIn(dir)
        f.mnuSelectAll.PerformClick()
        Assert.Equal({"a.txt", "b.txt", "c.bin"}, Selected(f))
        SelectRows(f, "", "a.txt")
        ' Inverting never takes the up row, so only b.txt and c.bin end up selected.
        Press(f, Keys.Multiply)
        Assert.Equal({"b.txt", "c.bin"}, Selected(f))
        SelectRows(f, "")
        WithDialogs(Sub() Press(f, Keys.Add), Typing("*"))
        Assert.Equal({"a.txt", "b.txt", "c.bin"}, Selected(f))
        WithDialogs(Sub() Press(f, Keys.Subtract), Typing("*.txt"))
        Assert.Equal({"c.bin"}, Selected(f))
        Dim remembered As String = Nothing
        ' The mask box opens with the last mask typed, "*.txt", and is then cancelled.
        WithDialogs(Sub() Press(f, Keys.Add), Sub(frm)
                                                   remembered = frm.Controls.OfType(Of TextBox)().Single().Text
                                                   frm.DialogResult = DialogResult.Cancel
                                               End Sub)
        Assert.Equal("*.txt", remembered)
        f.mnuCopySelection.PerformClick()
        Assert.Equal("c.bin", Clipboard.GetText())
        f.Close()
    End Sub

    <Fact>
    Public Sub StatusShowsTheSelectionAndArchiveActionsOnlyWhileAnArchiveIsOpen()
        Dim dir As String = Nothing
        Dim f As MainForm = StartWithFiles(dir)
        SelectRows(f, "a.txt", "b.bin")
        ' The 5 bytes of "alpha" plus the 1000 bytes of b.bin make 1005.
        Assert.Equal("Selected: " & 1005.ToString(Globals.FMT_SIZE) & " bytes in 2 files", f.SB_Select.Text)
        Sparse(Path.Combine(dir, "max.bin"), Integer.MaxValue)
        f.mnuRefresh.PerformClick()
        SelectRows(f, "max.bin", "b.bin")
        ' Integer.MaxValue + 1000 is computed as Long, so the selection total must not wrap at 32
        ' bits.
        Assert.Equal("Selected: " & (Integer.MaxValue + 1000L).ToString(Globals.FMT_SIZE) & " bytes in 2 files", f.SB_Select.Text)
        Assert.StartsWith(dir, f.SB_Total.Text)
        Assert.False(f.tsbEXTRACT.Enabled Or f.tsbINFO.Enabled Or f.tsbDEFRAG.Enabled)
        FileBrowser.OpenLibrary(WriteArchive(Target(dir, "s"), "one.txt", "two.txt"))
        ' Opening an archive enables its actions and disables Add, and the total shows its 24 data
        ' bytes.
        Assert.True(f.tsbEXTRACT.Enabled And f.tsbINFO.Enabled And f.tsbDEFRAG.Enabled And Not f.tsbADD.Enabled)
        Assert.EndsWith(24.ToString(Globals.FMT_SIZE) & " bytes in 2 files", f.SB_Total.Text)
        f.Close()
    End Sub

    <Fact>
    Public Sub ExitClosesTheWindowAndSavesItsPlace()
        Dim f As MainForm = StartIn(NewFolder())
        ' Cleared first, so a non-empty value afterwards can only have been written by exit.
        SaveSetting(Globals.APP_NAME, Globals.SETT_STR, "WindowState", "")
        f.tsbEXIT.PerformClick()
        Assert.True(f.IsDisposed)
        Assert.NotEqual("", GetSetting(Globals.APP_NAME, Globals.SETT_STR, "WindowState", ""))
    End Sub
End Class

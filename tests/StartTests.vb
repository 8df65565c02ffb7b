''' <summary>
''' Starts the program in temporary folders and checks its first listing, an archive opened from the
''' command line, and restored window bounds.
''' </summary>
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

    <Fact>
    Public Sub StartWithAnArchiveListsItsEntriesAndUpLeadsToTheFolder()
        Dim dir As String = NewFolder()
        ' Saves the folder, with a trailing separator, as the remembered Folder setting before the
        ' run.
        SaveSetting(Globals.APP_NAME, Globals.SETT_STR, "Folder", dir & Path.DirectorySeparatorChar)
        Dim archive As String = WriteArchive(Target(dir, "two"), "one.txt", "two.txt")
        ' Runs the assembly holding Host under mono in its own process, capturing standard output.
        Dim info As New ProcessStartInfo("mono", Chr(34) & GetType(Host).Assembly.Location & Chr(34) & " " & archive)
        info.UseShellExecute = False
        info.RedirectStandardOutput = True
        Dim p As Process = Process.Start(info)
        Dim lines As String() = p.StandardOutput.ReadToEnd().Split({vbLf}, StringSplitOptions.RemoveEmptyEntries)
        p.WaitForExit()
        ' Each printed line begins with a separator: first the two archive entries, then the
        ' archive's file name.
        Assert.Equal({"|one.txt|two.txt", "|" & Path.GetFileName(archive)}, lines)
    End Sub

    <Fact>
    Public Sub WindowPlaceWrittenOnCloseComesBackAtTheNextStart()
        Dim dir As String = NewFolder()
        ' Enabling SavePosition makes closing store the bounds; the Finally block resets it to 0
        ' for later tests.
        SaveSetting(Globals.APP_NAME, Globals.SETT_APP, "SavePosition", "1")
        Dim f As MainForm = StartIn(dir)
        f.WindowState = FormWindowState.Normal
        f.Bounds = New Drawing.Rectangle(40, 50, 600, 420)
        f.Close()
        f = StartIn(dir)
        Try
            Assert.Equal(New Drawing.Rectangle(40, 50, 600, 420), f.Bounds)
        Finally
            f.Close()
            SaveSetting(Globals.APP_NAME, Globals.SETT_APP, "SavePosition", "0")
        End Try
    End Sub
End Class

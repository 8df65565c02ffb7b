''' <summary>
''' Tests of the Help menu. The update check reads a version page through a file URL stored in the
''' settings, and About shows the program version with a build date taken from the assembly version.
''' </summary>
Public Class HelpTests
    <Fact>
    Public Sub CheckForUpdateShowsThePagesVersionBesideTheProgramsAndItsErrorWhenThePageIsMissing()
        Dim page As String = Path.Combine(NewFolder(), "update.txt")
        ' Only the text before the first double quote, "V9.8", is expected in the message.
        File.WriteAllText(page, "V9.8"" rest of the page")
        SaveSetting(Globals.APP_NAME, Globals.SETT_STR, "UpdateURL", New Uri(page).AbsoluteUri)
        Dim f As MainForm = StartIn(NewFolder())
        Dim boxes = WithDialogs(Sub() f.mnuUpdate.PerformClick())
        Assert.Equal({"WinPL " & Globals.APP_VER & vbCr & vbCr & "V9.8"}, boxes)
        File.Delete(page)
        boxes = WithDialogs(Sub() f.mnuUpdate.PerformClick())
        f.Close()
        Assert.Equal(2, boxes.Count)
        Assert.StartsWith("Error Download version" & vbCr & New Uri(page).AbsoluteUri, boxes(0))
        Assert.EndsWith("Update Error", boxes(1))
    End Sub

    <Fact>
    Public Sub AboutShowsTheVersionAndTheBuildDateFromTheVersionNumbers()
        Dim f As MainForm = StartIn(NewFolder())
        Dim text As String = WithDialogs(Sub() f.mnuAbout.PerformClick()).Single()
        f.Close()
        ' The build number counts days from the base date given here, the convention of automatic
        ' .NET version numbers.
        Dim built As Date = New Date(2000, 1, 1).AddDays(GetType(MainForm).Assembly.GetName().Version.Build)
        Assert.Contains(Globals.APP_VER, text)
        Assert.Contains(Format(built, StringLookup.Resolve("e")), text)
    End Sub
End Class

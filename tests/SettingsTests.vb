''' <summary>
''' Tests of OptionsForm through the Settings menu, under the private registry folder that Host sets
''' up. They set and clear the file association and the save-position box, and make a registry write
''' fail. Dialog answers each settings window it opens and returns what the association box showed
''' on opening, so the registry state is read back through the form itself.
''' </summary>
Public Class SettingsTests
    ' Settings opened, its boxes set and saved; boxes gets the texts of the messages it shows.
    Private Function Dialog(f As MainForm, association As Boolean, position As Boolean, Optional ByRef boxes As List(Of String) = Nothing) As Boolean
        Dim shown As Boolean
        boxes = WithDialogs(Sub() f.mnuSettings.PerformClick(), Sub(frm)
                                                            Dim settings = TryCast(frm, OptionsForm)
                                                            If settings Is Nothing Then frm.DialogResult = DialogResult.OK : Return
                                                            shown = settings.AssociationCheckBox.Checked
                                                            settings.AssociationCheckBox.Checked = association
                                                            settings.chkPosition.Checked = position
                                                            ' Clicked through BeginInvoke so that Save runs
                                                            ' after this handler returns, on the dialog's own
                                                            ' message loop; any message box is simply closed
                                                            ' with OK.
                                                            settings.BeginInvoke(New Action(AddressOf settings.cmdSAVE.PerformClick))
                                                        End Sub)
        Return shown
    End Function

    <Fact>
    Public Sub AssociationAndSavePositionRoundTrip()
        Dim f As MainForm = StartIn(NewFolder())
        Try
            Dim before As Boolean = Dialog(f, True, True)
            Assert.NotNull(Microsoft.Win32.Registry.ClassesRoot.OpenSubKey(FileBrowser.ArchiveExtension))
            Dim command As Object = Microsoft.Win32.Registry.GetValue(Microsoft.Win32.Registry.ClassesRoot.Name & "\" & Globals.SETT_APP & FileBrowser.ArchiveExtension & "\Shell\Open\Command", "", Nothing)
            ' The 1 at the end is the iIcons value that ApplyChanges passes when it creates the
            ' association.
            Assert.Equal("""" & Application.StartupPath & "\WinPL.exe"" ""%1"" 1", command)
            ' Reopened, the box reads the association as made; clearing it removes the extension
            ' key.
            Assert.True(Dialog(f, False, True))
            Assert.Null(Microsoft.Win32.Registry.ClassesRoot.OpenSubKey(FileBrowser.ArchiveExtension))
            ' Restores the state found at the start, which after the removal shows as unchecked.
            Assert.False(Dialog(f, before, True))
            Assert.Equal("1", GetSetting(Globals.APP_NAME, Globals.SETT_APP, "SavePosition", ""))
        Finally
            f.Close()
            SaveSetting(Globals.APP_NAME, Globals.SETT_APP, "SavePosition", "0")
        End Try
    End Sub

    <Fact>
    Public Sub AnAssociationThatCannotBeWrittenIsReportedAndNotTakenAsMade()
        ' A file where the registry keeps the extension's key: the key cannot be created.
        Dim blocker As String = Path.Combine(Environment.GetEnvironmentVariable("MONO_REGISTRY_PATH"), "ClassesRoot", FileBrowser.ArchiveExtension)
        ' With a file in the key's place, the first WriteRegistryValue call fails.
        Directory.CreateDirectory(Path.GetDirectoryName(blocker))
        File.WriteAllText(blocker, "")
        Dim f As MainForm = StartIn(NewFolder())
        Try
            Dim boxes As List(Of String) = Nothing
            Dialog(f, True, False, boxes)
            Assert.Single(boxes)
            ' AndAlso stopped after the failed write, so its message box is the only one and the
            ' named key never appears.
            Assert.Null(Microsoft.Win32.Registry.ClassesRoot.OpenSubKey(Globals.SETT_APP & FileBrowser.ArchiveExtension))
        Finally
            f.Close()
            File.Delete(blocker)
            Microsoft.Win32.Registry.ClassesRoot.DeleteSubKeyTree(Globals.SETT_APP & FileBrowser.ArchiveExtension, False)
        End Try
    End Sub
End Class

Public Class SettingsTests
    Private Function Dialog(f As MainForm, association As Boolean, position As Boolean) As Boolean
        Dim shown As Boolean
        WithDialogs(Sub() f.mnuSettings.PerformClick(), Sub(frm)
                                                            Dim settings = CType(frm, MainForm2)
                                                            shown = settings.AssociationCheckBox.Checked
                                                            settings.AssociationCheckBox.Checked = association
                                                            settings.chkPosition.Checked = position
                                                            settings.cmdSAVE.PerformClick()
                                                        End Sub)
        Return shown
    End Function

    <Fact>
    Public Sub AssociationAndSavePositionRoundTrip()
        Dim f As MainForm = StartIn(NewFolder())
        Try
            Dim before As Boolean = Dialog(f, True, True)
            Assert.NotNull(Microsoft.Win32.Registry.ClassesRoot.OpenSubKey(FileBrowser.ProgID))
            Assert.True(Dialog(f, False, True))
            Assert.Null(Microsoft.Win32.Registry.ClassesRoot.OpenSubKey(FileBrowser.ProgID))
            Assert.False(Dialog(f, before, True))
            Assert.Equal("1", GetSetting(Globals.APP_NAME, Globals.SETT_APP, "SavePosition", ""))
        Finally
            f.Close()
            SaveSetting(Globals.APP_NAME, Globals.SETT_APP, "SavePosition", "0")
        End Try
    End Sub
End Class

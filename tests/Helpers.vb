<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' Starts the program's window as its own start does, and answers the modal boxes it opens.
Friend Module Helpers

    ' The path of an archive named name in dir, with the extension the program marks as an archive.
    Friend Function Target(dir As String, name As String) As String
        Return Path.Combine(dir, name & FileBrowser.ArchiveExtension)
    End Function

    Friend Function NewFolder() As String
        Dim dir As String = Path.Combine(Path.GetTempPath(), "winpl-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(dir)
        Return dir
    End Function

    ' MainForm shown: its Load runs Globals.Initialize with the working folder set to dir.
    ' As at a new start, no archive is open.
    Friend Function StartIn(dir As String) As MainForm
        Globals.library = Nothing
        SaveSetting(Globals.APP_NAME, Globals.SETT_STR, "Folder", dir & Path.DirectorySeparatorChar)
        Dim f As New MainForm
        f.Show()
        Application.DoEvents()
        Return f
    End Function

    ' Runs action; each modal window it opens is handed to handle (default: closed with OK).
    ' Returns the texts of the message boxes seen.
    Friend Function WithDialogs(action As Action, Optional handle As Action(Of Form) = Nothing) As List(Of String)
        Dim seen As New List(Of String)
        Dim handled As New HashSet(Of Form)
        Dim t As New Timer With {.Interval = 100}
        AddHandler t.Tick, Sub()
                               For Each frm As Form In Application.OpenForms
                                   If frm.Modal AndAlso frm.Visible AndAlso handled.Add(frm) Then
                                       Dim text = frm.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                                       If text IsNot Nothing Then seen.Add(CStr(text.GetValue(frm)))
                                       If handle Is Nothing Then frm.DialogResult = DialogResult.OK Else handle(frm)
                                       Exit For
                                   End If
                               Next
                           End Sub
        t.Start()
        Try
            action()
        Finally
            t.Stop()
            t.Dispose()
        End Try
        Return seen
    End Function

    ' Fills an input box (the first text box of the window) and closes it with OK.
    Friend Function Typing(text As String) As Action(Of Form)
        Return Sub(frm)
                   Dim stack As New Stack(Of Control)({frm})
                   While stack.Count > 0
                       Dim c As Control = stack.Pop()
                       If TypeOf c Is TextBox Then c.Text = text : Exit While
                       For Each child As Control In c.Controls
                           stack.Push(child)
                       Next
                   End While
                   frm.DialogResult = DialogResult.OK
               End Sub
    End Function

    Friend Function Selected(f As MainForm) As List(Of String)
        Return f.FileListView.SelectedItems.Cast(Of ListViewItem)().Select(Function(i) i.Text).OrderBy(Function(n) n, StringComparer.Ordinal).ToList()
    End Function

    Friend Sub SelectRows(f As MainForm, ParamArray rows As String())
        For Each item As ListViewItem In f.FileListView.Items
            item.Selected = rows.Contains(item.Text)
        Next
    End Sub

    ' Toolbar Add with the rows selected; the dialog gets the file name and the version at index ver;
    ' a question (overwrite) is answered with answer.
    Friend Function AddArchive(f As MainForm, target As String, ver As Integer, answer As DialogResult, ParamArray rows As String()) As List(Of String)
        SelectRows(f, rows)
        Return WithDialogs(Sub() f.tsbADD.PerformClick(),
                           Sub(frm)
                               Dim dialog = TryCast(frm, SettingsForm)
                               If dialog Is Nothing Then frm.DialogResult = answer : Return
                               dialog.txtFILE.Text = target
                               dialog.cmbVER.SelectedIndex = ver
                               dialog.cmdOK.PerformClick()
                           End Sub)
    End Function

    ' A folder with three files (one of 1000 bytes), listed in a started window.
    Friend Function StartWithFiles(ByRef dir As String) As MainForm
        dir = NewFolder()
        File.WriteAllText(Path.Combine(dir, "a.txt"), "alpha")
        File.WriteAllBytes(Path.Combine(dir, "b.bin"), Enumerable.Range(0, 1000).Select(Function(i) CByte(i Mod 251)).ToArray())
        File.WriteAllText(Path.Combine(dir, "c.txt"), "")
        File.SetLastWriteTime(Path.Combine(dir, "a.txt"), New Date(2020, 5, 6, 7, 8, 10))
        Return StartIn(dir)
    End Function

    ' A file of length bytes that takes no room on the disk.
    Friend Sub Sparse(fileName As String, length As Long)
        Using s As New FileStream(fileName, FileMode.Create)
            s.SetLength(length)
        End Using
    End Sub

    Friend Function Open(f As MainForm, archive As String) As List(Of String)
        SelectRows(f, Path.GetFileName(archive))
        Return WithDialogs(Sub() Press(f, Keys.Enter))
    End Function

    ' A key pressed in the list, as the list's KeyDown handler gets it.
    Friend Sub Press(f As MainForm, key As Keys)
        GetType(MainForm).GetMethod("lvwKeyDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f, {f.FileListView, New KeyEventArgs(key)})
    End Sub

    Friend Function Names(f As MainForm) As List(Of String)
        Return f.FileListView.Items.Cast(Of ListViewItem)().Select(Function(i) i.Text).ToList()
    End Function

    ' The rows after the up row, in name order (a folder lists its files in the file system's order).
    Friend Function Entries(f As MainForm) As List(Of String)
        Return Names(f).Skip(1).OrderBy(Function(n) n, StringComparer.Ordinal).ToList()
    End Function
End Module

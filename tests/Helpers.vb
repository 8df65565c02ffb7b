<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' Starts the program's window as its own start does, and answers the modal boxes it opens.
Friend Module Helpers

    Friend Function NewFolder() As String
        Dim dir As String = Path.Combine(Path.GetTempPath(), "winpl-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(dir)
        Return dir
    End Function

    ' MainForm shown: its Load runs Globals.Initialize with the working folder set to dir.
    Friend Function StartIn(dir As String) As MainForm
        SaveSetting(Globals.APP_NAME, Globals.SETT_STR, "Folder", dir & Path.DirectorySeparatorChar)
        Dim f As New MainForm
        f.Show()
        Application.DoEvents()
        Return f
    End Function

    ' Runs action; each modal window it opens is handed to handle (default: closed with OK).
    ' Returns the captions of the windows seen.
    Friend Function WithDialogs(action As Action, Optional handle As Action(Of Form) = Nothing) As List(Of String)
        Dim seen As New List(Of String)
        Dim t As New Timer With {.Interval = 100}
        AddHandler t.Tick, Sub()
                               For Each frm As Form In Application.OpenForms
                                   If frm.Modal AndAlso frm.Visible AndAlso Not seen.Contains(frm.GetHashCode() & "") Then
                                       seen.Add(frm.GetHashCode() & "")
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

    ' A key pressed in the list, as the list's KeyDown handler gets it.
    Friend Sub Press(f As MainForm, key As Keys)
        GetType(MainForm).GetMethod("lvwKeyDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f, {f.FileListView, New KeyEventArgs(key)})
    End Sub

    Friend Function Names(f As MainForm) As List(Of String)
        Return f.FileListView.Items.Cast(Of ListViewItem)().Select(Function(i) i.Text).ToList()
    End Function
End Module

' The main window of a file browser that lists drives, folders or the contents of an opened
' library in FileListView, where each item's Tag holds a Globals.ListItemData whose Kind decides
' how that item is opened, selected, counted and deleted. Menu, toolbar and keyboard handlers pass
' work to the FileBrowser helpers for listing and opening. When the shared library object is set,
' they call its extract, summary and rebuild methods instead. Every selection change ends in
' UpdateStatus, which recounts the selection, fills the status bar and enables the library-only
' buttons only while a library is open. The Find text is kept between calls so Next and Previous
' can continue from the current selection, and one column sorter keeps the sort column, order and
' comparison type between header clicks.
Partial Friend Class MainForm
    ''' <summary>
    ''' Holds the last non-empty Find pattern for Next and Previous; while it is still Nothing it
    ''' compares equal to "" in FindItem, so Next or Previous opens the Find prompt instead.
    ''' </summary>
    Private sSearchStr As String
    ''' <summary>
    ''' One instance for the form's life, so a second click on the same header can read the previous
    ''' column and order and flip it.
    ''' </summary>
    Private lvColumnSorter As ListViewColumnSorter = New ListViewColumnSorter()

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The sorter is attached before Globals.Initialize receives the form, so every later
        ' FileListView.Sort call uses it.
        FileListView.ListViewItemSorter = lvColumnSorter
        Globals.Initialize(Me)
    End Sub

    ''' <summary>
    ''' Сохраняет положение формы при закрытии
    ''' </summary>
    Private Sub frmMain_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' A maximized close stores only the state flag, so the bounds saved by the last
        ' non-maximized close are kept for restoring.
        Select Case Me.WindowState
            Case FormWindowState.Maximized
                SaveSetting(StringLookup.Resolve("Rŭɭ͒э"), SETT_STR, "WindowState", "0")
            Case Else
                ' Forcing Normal first means the saved size and position are those of the normal
                ' window, even when the form is closed while minimized.
                Me.WindowState = FormWindowState.Normal
                SaveSetting(StringLookup.Resolve("Rŭɭ͒э"), SETT_STR, "Height", Me.Height)
                SaveSetting(StringLookup.Resolve("Rŭɭ͒э"), SETT_STR, "Width", Me.Width)
                SaveSetting(StringLookup.Resolve("Rŭɭ͒э"), SETT_STR, "Left", Me.Left)
                SaveSetting(StringLookup.Resolve("Rŭɭ͒э"), SETT_STR, "Top", Me.Top)
                SaveSetting(StringLookup.Resolve("Rŭɭ͒э"), SETT_STR, "WindowState", "1")
        End Select
    End Sub

    ''' <summary>
    ''' Открывает файл/библиотеку
    ''' </summary>
    Private Sub mnuOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOpen.Click, tsbOPEN.Click
        ' An empty result means the dialog was cancelled.
        Dim s As String = DialogHelpers.ShowOpenFileDialog("", "", "", "", False)
        Select Case s
            Case ""
                Exit Sub
            Case Else
                FileBrowser.OpenLibrary(s)
        End Select
    End Sub

    ''' <summary>
    ''' Создает отчет по библиотеке
    ''' </summary>
    Private Sub mnuSaveReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSaveReport.Click
        Dim sText As String = ""
        ' With no library open, the suggested report name is built from an empty string.
        If Not library Is Nothing Then sText = library.FileName & sText

        ' The list's Tag holds the current folder path, the same text UpdateStatus shows when no
        ' library is open; the save dialog starts there.
        Dim sDir As String = CType(Me.FileListView.Tag, String)
        Dim sFn As String = DialogHelpers.ShowSaveFileDialog("", "", FileBrowser.GetFileNameOnly(sText), sDir)
        Select Case sFn
            Case "" : Exit Sub
        End Select

        sText = "Rŭɭ͒э" & APP_VER & """ĩ" & Now.ToString(FMT_DATE) & "("
        ' The size column is a fixed 12 characters wide, and lenStamp makes the divider as wide as
        ' the timestamp column.
        Dim lenSize As Integer = 12
        Dim lenStamp As Integer = Now.ToString(FMT_DATE).Length
        Dim lenName As Integer
        If Not library Is Nothing Then
            sText &= vbCrLf & library.FileName & """ĩ" & library.FileSize.ToString(FMT_SIZE) & " " & library.FileDate & "("
            ' The name column takes the library's longest entry name so that sizes line up;
            ' without a library a fixed 40 is used.
            lenName = library.MaxFileLen
        Else
            lenName = 40
        End If

        sText &= vbTab & "ĉȏ̋" & "".PadRight(lenName) & "WŪɸͤ".PadLeft(lenSize) & vbCrLf
        ' The divider covers name, size and stamp plus two separators, e.g. 40 + 12 + a
        ' 19-character stamp + 2 gives 73 characters.
        sText &= StrDup(lenName + lenSize + lenStamp + 2, ",") & vbCrLf

        Dim fi As ListViewItem
        ' Rows follow the list's current order, so the report reflects whatever column sort is
        ' active.
        For Each fi In Me.FileListView.Items
            Dim fs As Globals.ListItemData = CType(fi.Tag, Globals.ListItemData)
            ' The parent-folder entry is not part of the listing, so it is left out.
            If fs.Kind = FileBrowser.ItemKind.Up Then Continue For

            ' PadRight only pads, so a name longer than lenName pushes its row out of alignment
            ' rather than being cut.
            sText &= fi.Text.PadRight(lenName)
            If fs.Kind = FileBrowser.ItemKind.Dir Then
                ' Folders have no size, so a fixed marker is right-aligned in the size column
                ' instead.
                sText &= "Gŋɓ".PadLeft(lenSize)
            Else
                sText &= fi.SubItems(1).Text.PadLeft(lenSize)
            End If
            ' The third column's text, the file time column, ends each row.
            sText &= """ġ" & fi.SubItems(2).Text & vbCrLf
        Next

        ' The totals line is only written for an open library, because the counts come from it.
        If Not library Is Nothing Then sText &= "Entries: " & library.LibCnt.ToString(FMT_SIZE) & ", total size: " & library.LibSize.ToString(FMT_SIZE) & vbCrLf

        FileBrowser.WriteTextFile(sFn, sText)
    End Sub

    ''' <summary>
    ''' Открывает выбранный пункт меню
    ''' </summary>
    Friend Sub OpenRecentFile(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' The recent-file entry's caption is used as the path, so these menu items must carry the
        ' full path as their text.
        Dim tsi As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
        FileBrowser.OpenLibrary(tsi.Text)
    End Sub

    ''' <summary>
    ''' Закрывает программу
    ''' </summary>
    Private Sub mnuExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExit.Click, tsbEXIT.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Поиск в списке
    ''' </summary>
    Private Sub mnuFind_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuFind.Click
        ' An empty pattern makes FindItem prompt for new search text.
        FindItem("", True)
    End Sub

    ''' <summary>
    ''' Поиск след
    ''' </summary>
    Private Sub mnuNext_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuNext.Click
        ' Reuses the stored pattern; before any Find it is Nothing and FindItem prompts.
        FindItem(sSearchStr, True)
    End Sub

    ''' <summary>
    ''' Поиск пред
    ''' </summary>
    Private Sub mnuPrev_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuPrev.Click
        FindItem(sSearchStr, False)
    End Sub

    ''' <summary>
    ''' Выделяет/сбрасывает выделение всех пунктов
    ''' </summary>
    Private Sub mnuSelectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSelectAll.Click
        ' False selects every item except the parent entry; True, from the invert command, flips
        ' each one.
        SelectAll(False)
    End Sub

    ''' <summary>
    ''' Отмечает одноименные объекты
    ''' </summary>
    Private Sub mnuSelectGroup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSelectGroup.Click
        ' The empty string becomes the InputBox title; True selects the items that match the mask.
        SelectGroup("", True)
    End Sub

    Private Sub mnuUnselectGroup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuUnselectGroup.Click
        ' Same prompt as for selecting, but matching items are deselected.
        SelectGroup("", False)
    End Sub

    Private Sub mnuInvertSelection_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuInvertSelection.Click
        SelectAll(True)
    End Sub

    Private Sub mnuCopySelection_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuCopySelection.Click
        Dim names As New List(Of String)
        For Each li As ListViewItem In FileListView.SelectedItems
            names.Add(li.Text)
        Next
        ' The clipboard is only touched when something is selected, with one name per line.
        If names.Count > 0 Then Clipboard.SetText(String.Join(vbCrLf, names))
    End Sub

    Private Sub mnuRefresh_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuRefresh.Click
        ' Relists with both arguments empty, the same call the delete handler makes after files
        ' change.
        FileBrowser.ListDirectory("", "")
    End Sub

    ''' <summary>
    ''' Показывает настройки
    ''' </summary>
    Private Sub mnuSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSettings.Click
        Dim fSettings As OptionsForm = New OptionsForm()
        ' A form shown with ShowDialog is not disposed when it closes, so it is disposed
        ' explicitly.
        fSettings.ShowDialog()
        fSettings.Dispose()
    End Sub

    ''' <summary>
    ''' Проверяет наличие новой версии
    ''' </summary>
    Private Sub mnuUpdate_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuUpdate.Click
        ' The menu item stays disabled while CheckForUpdate runs, so it cannot be clicked again
        ' during the check.
        mnuUpdate.Enabled = False
        Globals.CheckForUpdate()
        mnuUpdate.Enabled = True
    End Sub

    ''' <summary>
    ''' Открывает домашнюю страницу
    ''' </summary>
    Private Sub mnuHome_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHome.Click
        Process.Start(APP_WWW)
    End Sub

    ''' <summary>
    ''' Отправляет письмо автору
    ''' </summary>
    Private Sub mnuMail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMail.Click
        ' If no mail handler is registered, Process.Start throws, and the message is shown instead
        ' of ending the program.
        Try
            Process.Start("mailto:" & MAIL)
        Catch ex As System.Exception
            MsgBox("" & ex.Message, MsgBoxStyle.Exclamation, "Rŭɭ͒э")
        End Try
    End Sub

    ''' <summary>
    ''' Показывает информацию о программе
    ''' </summary>
    Private Sub mnuAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAbout.Click
        Dim sBuildDate As String = Format(DateAdd(Microsoft.VisualBasic.DateInterval.Day, My.Application.Info.Version.Build, New Date(2000, 1, 1)), StringLookup.Resolve("e"))
        Dim sBuildTime As String = Format(DateAdd(Microsoft.VisualBasic.DateInterval.Second, My.Application.Info.Version.Revision * 2, New Date(2000, 1, 1)), "u")

        ' Strings.Right takes the last four characters of the formatted build date.
        MsgBox("" & APP_VER & """ĩ" & sBuildDate & "!" & sBuildTime & "" & Strings.Right(sBuildDate, 4) & "#ňɑ" _
            , MsgBoxStyle.Information, "")
    End Sub

    ''' <summary>
    ''' Извлекает выбранные объекты
    ''' </summary>
    Private Sub tsbEXTRACT_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbEXTRACT.Click
        ' The button is only enabled while a library is open (see UpdateStatus), so library is set
        ' here.
        library.ExtractSelected()
    End Sub

    Private Sub tsbADD_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsbADD.Click
        ' Creates a library in the current folder taken from the list's Tag; the button is only
        ' enabled while no library is open.
        FileBrowser.CreateLibrary(CType(Me.FileListView.Tag, String))
    End Sub

    ''' <summary>
    ''' Удаляет выбранные файлы
    ''' </summary>
    Private Sub tsbDELETE_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbDELETE.Click
        Dim iSel As Integer = Globals.CountSelectedItems(True, False)
        Dim opt As Microsoft.VisualBasic.FileIO.UIOption
        ' One item uses the system dialogs, which ask for their own confirmation. For several
        ' items the user confirms once, and then only error dialogs appear, so there is no prompt
        ' per item.
        Select Case iSel
            Case 0 : Exit Sub
            Case 1 ' файл
                opt = FileIO.UIOption.AllDialogs
            Case Else
                If MsgBox("Delete " & iSel & " items?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "") = MsgBoxResult.No Then Exit Sub
                opt = FileIO.UIOption.OnlyErrorDialogs
        End Select

        ' Inside a library, removing the selected entries is left to RebuildArchive(False) after
        ' the same confirmation, and no disk files are deleted.
        If Not library Is Nothing Then
            library.RebuildArchive(False)
            Exit Sub
        End If

        ' Set when at least one deletion completes, so the folder is only relisted if something
        ' changed.
        Dim bCh As Boolean

        Dim li As ListViewItem
        For Each li In fMain.FileListView.SelectedItems
            Dim fs As Globals.ListItemData = CType(li.Tag, Globals.ListItemData)
            Try
                If fs.Kind = FileBrowser.ItemKind.File Or fs.Kind = FileBrowser.ItemKind.ArchFile Then
                    ' Plain files and library files are both sent to the Recycle Bin as files.
                    FileIO.FileSystem.DeleteFile(fs.FullPath, opt, FileIO.RecycleOption.SendToRecycleBin)
                ElseIf fs.Kind = FileBrowser.ItemKind.Dir Then
                    My.Computer.FileSystem.DeleteDirectory(fs.FullPath, opt, FileIO.RecycleOption.SendToRecycleBin)
                End If
                bCh = True
            Catch ex As OperationCanceledException
            Catch ex As System.Exception
                ' Any other failure reports the path and message, then goes on with the remaining
                ' items.
                MsgBox("" & fs.FullPath & vbVerticalTab & ex.Message, MsgBoxStyle.Exclamation, "Rŭɭ͒э")
            End Try
        Next

        If bCh Then FileBrowser.ListDirectory("", "")
    End Sub

    Private Sub tsbINFO_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbINFO.Click
        library.ShowSummary()
    End Sub

    Private Sub tsbDEFRAG_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbDEFRAG.Click
        ' Defrag calls the same rebuild as delete but with True.
        library.RebuildArchive(True)
    End Sub

    ''' <summary>
    ''' Отмечает/сбрасывает пункты, соответствующие шаблону
    ''' </summary>
    ''' <param name="sPattern"></param>
    Private Sub SelectGroup(ByVal sPattern As String, ByVal bSel As Boolean)
        Dim sApp As String = "Rŭɭ͒э"
        ' The last mask used is loaded from the settings as the prompt's default.
        Dim sLastMask As String = GetSetting(sApp, SETT_STR, "Mask", ")Ĭɱ")

        ' sPattern is only used as the prompt title; a cancelled or blank entry returns before the
        ' mask is saved.
        Dim sMask As String = InputBox("Mask:", sPattern, sLastMask, -1, -1).Trim()
        Select Case sMask
            Case "" : Exit Sub
        End Select

        SaveSetting(sApp, SETT_STR, "Mask", sMask)

        Dim li As ListViewItem
        For Each li In fMain.FileListView.Items
            Dim fs As Globals.ListItemData = CType(li.Tag, Globals.ListItemData)
            Select Case fs.Kind
                Case FileBrowser.ItemKind.Up
                    ' The parent entry is always deselected so that group actions never include
                    ' it.
                    If li.Selected Then li.Selected = False
                    Continue For
            End Select

            ' VB Like wildcards apply (*, ?, #, [list]), e.g. "*.txt" matches "a.txt"; case
            ' handling follows the project's Option Compare setting.
            If Not li.Text Like sMask Then
                Continue For
            End If

            ' Items already in the wanted state are skipped, so the list only scrolls to items
            ' that changed and the last changed one stays visible.
            If li.Selected = bSel Then Continue For

            li.Selected = bSel
            li.EnsureVisible()
        Next

        ' The status bar is refreshed once after the whole pass.
        UpdateStatus()
    End Sub

    ''' <summary>
    ''' Отмечает/сбрасывает все пункты в списке
    ''' </summary>
    Private Sub SelectAll(ByVal bInvert As Boolean)
        Dim li As ListViewItem
        For Each li In fMain.FileListView.Items
            Dim fs As Globals.ListItemData = CType(li.Tag, Globals.ListItemData)
            Select Case fs.Kind
                Case FileBrowser.ItemKind.Up
                    ' The parent entry is deselected even when inverting, so it never ends up
                    ' selected.
                    If li.Selected Then li.Selected = False
                    Continue For
            End Select

            If bInvert Then
                li.Selected = Not li.Selected
                Continue For
            End If

            If Not li.Selected Then
                li.Selected = True
            End If
        Next

        UpdateStatus()
    End Sub

    Private Sub FindItem(ByVal sPattern As String, Optional ByVal bForward As Boolean = True)
        ' A new search reads the text, stores it for Next and Previous, and clears the selection.
        ' The search then runs again with the text, so it starts from the top going forward.
        If sPattern = "" Then

            sPattern = InputBox("Find:", "", "", -1, -1).Trim()
            If sPattern = "" Then Exit Sub

            sSearchStr = sPattern

            Me.FileListView.SelectedItems.Clear()

            FindItem(sPattern, True)
            Exit Sub
        End If

        Dim i, iStart, iEnd, iStep As Integer
        Dim sc As ListView.SelectedListViewItemCollection = Me.FileListView.SelectedItems

        ' SelectedItems is in index order, so the search continues from the first selected item
        ' and deselects it, which lets Next move past the current match.
        If sc.Count > 0 Then
            iStart = sc(0).Index
            sc(0).Selected = False
        ElseIf bForward Then
            iStart = -1
        Else
            iStart = Me.FileListView.Items.Count
        End If

        ' Example: with item 4 selected, forward scans 5 to Count-1 and backward scans 3 down to
        ' 0; with no selection, backward starts at Count-1.
        If bForward Then
            iStart += 1
            iEnd = Me.FileListView.Items.Count - 1
            iStep = 1
        Else
            iStart -= 1
            iEnd = 0
            iStep = -1
        End If

        For i = iStart To iEnd Step iStep
            ' Each visited item is deselected, so only the match stays selected among the scanned
            ' items.
            Me.FileListView.Items(i).Selected = False

            ' String.Contains is an ordinal, case-sensitive test.
            If Not Me.FileListView.Items(i).Text.Contains(sPattern) Then Continue For

            Me.FileListView.Items(i).Selected = True
            Me.FileListView.Items(i).EnsureVisible()
            UpdateStatus()
            Exit Sub
        Next

        ' Reached when the scan is empty or finds nothing, e.g. forward from the last item; the
        ' previous selection has already been cleared.
        MsgBox("Not found: " & sPattern, MsgBoxStyle.OkOnly Or MsgBoxStyle.Information, "Rŭɭ͒э")
        UpdateStatus()
    End Sub

    ''' <summary>
    ''' Сортирует список по выбранному столбцу
    ''' </summary>
    Private Sub lvwColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles FileListView.ColumnClick
        ' Remove sort sign from all columns
        For Each ch As System.Windows.Forms.ColumnHeader In Me.FileListView.Columns
            ' Headers carry a two-character order marker; every one is stripped so that only the
            ' clicked column shows it after this handler.
            If ch.Text.Contains("<ġ") Or ch.Text.Contains(">ġ") Then
                ch.Text = ch.Text.Substring(2)
            End If
        Next

        ' Clicking the sorted column again flips the order; a new column always starts ascending.
        If e.Column = lvColumnSorter.ColumnToSort Then
            Select Case lvColumnSorter.OrderOfSort
                Case SortOrder.Ascending
                    lvColumnSorter.OrderOfSort = SortOrder.Descending
                Case Else
                    lvColumnSorter.OrderOfSort = SortOrder.Ascending
            End Select
        Else
            lvColumnSorter.ColumnToSort = e.Column
            lvColumnSorter.OrderOfSort = SortOrder.Ascending
        End If

        ' Set title
        Select Case lvColumnSorter.OrderOfSort
            Case SortOrder.Ascending
                Me.FileListView.Columns(e.Column).Text = "<ġ" & Me.FileListView.Columns(e.Column).Text
            Case Else
                Me.FileListView.Columns(e.Column).Text = ">ġ" & Me.FileListView.Columns(e.Column).Text
        End Select

        ' Sort it dude
        If Me.FileListView.Columns(e.Column) Is Me.colSize Then
            lvColumnSorter.ColumnType = ListViewColumnSorter.ColumnTypes.Size
        ElseIf Me.FileListView.Columns(e.Column) Is Me.colFileTime OrElse Me.FileListView.Columns(e.Column) Is Me.colArchTime Then
            lvColumnSorter.ColumnType = ListViewColumnSorter.ColumnTypes.DateTime
        Else
            lvColumnSorter.ColumnType = ListViewColumnSorter.ColumnTypes.Text
        End If

        ' Perform the sort with these new sort options.
        Me.FileListView.Sort()
    End Sub

    ''' <summary>
    ''' Открывает выбранный объект. Папку или файл в отдельном окне
    ''' </summary>
    Private Sub OpenItem(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FileListView.DoubleClick
        ' Only the first selected item is opened.
        Select Case Me.FileListView.SelectedItems.Count
            Case 0 : Exit Sub
        End Select

        Dim kn As Globals.ListItemData = CType(Me.FileListView.SelectedItems(0).Tag, Globals.ListItemData)
        With kn
            Select Case .Kind
                Case FileBrowser.ItemKind.Up
                    ' Going up from inside a library closes it by clearing the shared reference,
                    ' then relists the folder with FullPath as the second argument.
                    If Not library Is Nothing Then
                        library = Nothing
                        FileBrowser.ListDirectory("", .FullPath)
                        Me.Text = "Rŭɭ͒э"
                    Else
                        ' A path shorter than four characters, such as "C:\", is a drive root, so
                        ' going up shows the drive list.
                        Select Case .FullPath.Length
                            Case Is < 4 '  up to path root
                                FileBrowser.ListDrives(.FullPath)
                            Case Else
                                ' The trailing backslash is trimmed first so that GetParent goes
                                ' up one level, e.g. "C:\Data\Sub\" gives "C:\Data".
                                Dim d As IO.DirectoryInfo = IO.Directory.GetParent(.FullPath.TrimEnd("\"c))
                                FileBrowser.ListDirectory(d.FullName, .FullPath)
                        End Select
                    End If

                Case FileBrowser.ItemKind.Dir
                    FileBrowser.ListDirectory(.FullPath, "")
                Case FileBrowser.ItemKind.Disk
                    FileBrowser.ListDirectory(.FullPath, "")
                Case FileBrowser.ItemKind.ArchFile
                    FileBrowser.OpenLibrary(.FullPath)
                ' Plain files have no open action.
                Case FileBrowser.ItemKind.File
            End Select
        End With
    End Sub

    Private Sub doItemDragEnter(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles FileListView.DragEnter
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            ' Only file drops are accepted, shown as a copy.
            e.Effect = DragDropEffects.Copy
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub

    Private Sub doItemDragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles FileListView.DragDrop
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            Dim sa As String() = CType(e.Data.GetData(DataFormats.FileDrop), String())
            ' Only the first dropped path is opened.
            For Each s As String In sa
                FileBrowser.OpenLibrary(s)
                Exit For
            Next
            e.Effect = DragDropEffects.None
        End If
    End Sub

    Private Sub lvwItemChanged(ByVal sender As System.Object, ByVal e As EventArgs) Handles FileListView.SelectedIndexChanged
        UpdateStatus()
    End Sub

    Private Sub lvwKeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles FileListView.KeyDown
        ' The handlers called here ignore their arguments, so Nothing is passed.
        Select Case e.KeyCode
            Case Keys.Enter
                OpenItem(Nothing, Nothing)
            Case Keys.Delete
                tsbDELETE_Click(Nothing, Nothing)
            Case Keys.Multiply
                mnuInvertSelection_Click(Nothing, Nothing)
            Case Keys.Add
                mnuSelectGroup_Click(Nothing, Nothing)
            Case Keys.Subtract
                mnuUnselectGroup_Click(Nothing, Nothing)
        End Select
    End Sub

    ''' <summary>
    ''' Gets the current ListView width and allocates new columns widths
    ''' </summary>
    Private Sub lvwResize(ByVal sender As Object, ByVal e As EventArgs) Handles FileListView.Resize
        ' The file column takes the width left after the other three columns, minus a fixed
        ' 21-pixel margin.
        Me.colFile.Width = Me.FileListView.Width - Me.colSize.Width - Me.colFileTime.Width - Me.colArchTime.Width - 21
    End Sub

    ''' <summary>
    ''' Показывает место и размер выбранных объектов. Устанавливает тексты заголовка окна и панелей статуса
    ''' </summary>
    Friend Sub UpdateStatus()
        Dim bEnbl As Boolean
        Dim iCntFiles As Integer
        Dim iCntDirs As Integer
        Dim iSizFiles As Long
        Dim ss As String = ""

        Dim li As ListViewItem
        For Each li In fMain.FileListView.SelectedItems
            Dim kn As Globals.ListItemData = CType(li.Tag, Globals.ListItemData)

            ' Plain files and library files are counted together with their sizes; folders are
            ' only counted, and parent or drive entries are ignored.
            If kn.Kind = FileBrowser.ItemKind.File Or kn.Kind = FileBrowser.ItemKind.ArchFile Then
                iCntFiles += 1
                iSizFiles += kn.Size
                Continue For
            ElseIf kn.Kind = FileBrowser.ItemKind.Dir Then
                iCntDirs += 1
            End If
        Next

        If iCntDirs > 0 Or iCntFiles > 0 Then ss = "Selected: "

        ' The separator text is only added when both folders and files are selected.
        Select Case iCntDirs
            Case Is <= 0
            Case Else
                ss &= iCntDirs
                Select Case iCntDirs
                    Case 1
                        ss &= " folder"
                    Case Else
                        ss &= " folders"
                End Select
                Select Case iCntFiles
                    Case Is <= 0
                    Case Else
                        ss &= "%ťɭͦС"
                End Select
        End Select
        ' The byte total and file count both use FMT_SIZE, followed by a singular or plural
        ' ending.
        Select Case iCntFiles
            Case Is <= 0
            Case Else
                ss &= iSizFiles.ToString(FMT_SIZE) & " bytes in " & iCntFiles.ToString(FMT_SIZE)

                Select Case iCntFiles
                    Case 1 : ss &= "%ŢɪͮѤ"
                    Case Else : ss &= " files"
                End Select
        End Select

        Me.SB_Select.Text = ss

        ' Without a library the second panel shows the current folder from the list's Tag; with
        ' one it shows the library totals and enables the library buttons.
        If library Is Nothing Then
            Me.SB_Total.Text = CType(fMain.FileListView.Tag, String)
        Else
            Me.SB_Total.Text = "RŪɰ͢Ѯԡ" & library.LibSize.ToString(FMT_SIZE) & " bytes in " & library.LibCnt.ToString(FMT_SIZE) & " files"
            bEnbl = True
        End If

        ' Extract, Info and Defrag need an open library, and Add needs none, so they are always
        ' enabled opposite to each other.
        Me.tsbEXTRACT.Enabled = bEnbl
        Me.tsbADD.Enabled = Not bEnbl
        Me.tsbINFO.Enabled = bEnbl
        Me.tsbDEFRAG.Enabled = bEnbl

        ' Focus goes back to the list so that its key shortcuts keep working after a menu or
        ' toolbar action.
        Me.FileListView.Focus()
    End Sub
End Class

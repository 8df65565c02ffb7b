' Holds the application's shared state and its startup and helper routines. Initialize stores the
' main form and restores its size and position from registry-backed settings. It then lists the
' last folder or the drives, and opens a library if one is passed on the command line. The
' recent-files list lives under the "Recent" section as numbered keys 1..MRU_CNT: SaveRecentFiles
' rewrites it newest first, and UpdateRecentFilesMenu mirrors it into the File menu. AddListItem
' builds file-list rows tagged with ListItemData, which CountSelectedItems reads back; both use
' fMain, which only Initialize sets.
Partial Module Globals

  Friend Const APP_NAME As String = "WinPL"
  ''' <summary>
  ''' Filled by Initialize as "V" plus major.minor, so version 2.5.x gives "V2.5"; the update dialog
  ''' shows it.
  ''' </summary>
  Friend APP_VER As String
  Friend Const APP_WWW As String = "http://software.example"
  Friend Const MAIL As String = "author@mail.example"
  Friend Const SETT_APP As String = "WinPL"
  Friend Const SETT_STR As String = "Settings"

  '-- Hlavná obrazovka
  Friend fMain As MainForm

  '-- Formát zobrazenia
  Friend FMT_SIZE As String = "N0"
  Friend FMT_DATE As String = "F"
  ''' <summary>
  ''' Caps both the number of recent-file keys read and written and the number of menu entries.
  ''' </summary>
  Friend MRU_CNT As Integer = 7

  '-- Knižnica
  Friend library As ArchiveFile
  ''' <summary>
  ''' True only when the SavePosition value under the SETT_APP section is exactly "1".
  ''' </summary>
  Friend SAVE_POSITION As Boolean

#Region " Funkcie základné "
  '-- START aplikácie
  '-----------------------------------------------------------------------------
  Friend Sub Initialize(ByRef mainWindow As MainForm)

    '-- Hlavná obrazovka
    fMain = mainWindow

    APP_VER = "V" & My.Application.Info.Version.Major & "." & My.Application.Info.Version.Minor
    fMain.Text = APP_NAME

    ' Needs fMain, which is set just above.
    UpdateRecentFilesMenu()

    SAVE_POSITION = (GetSetting(APP_NAME, SETT_APP, "SavePosition", "0") = "1")
    ' Iba ak je to nastavené v RegEdit
    If SAVE_POSITION Then
      ' A missing WindowState reads as "0", so the window is maximized unless another state was
      ' stored.
      If GetSetting(APP_NAME, SETT_STR, "WindowState", "0") = "0" Then
        fMain.WindowState = FormWindowState.Maximized
      Else
        ' GetSetting returns strings that are implicitly converted to Integer; the defaults are
        ' the current bounds, so a missing key leaves that edge unchanged.
        fMain.Left = GetSetting(APP_NAME, SETT_STR, "Left", CStr(fMain.Left))
        fMain.Top = GetSetting(APP_NAME, SETT_STR, "Top", CStr(fMain.Top))
        fMain.Width = GetSetting(APP_NAME, SETT_STR, "Width", CStr(fMain.Width))
        fMain.Height = GetSetting(APP_NAME, SETT_STR, "Height", CStr(fMain.Height))
        ' Korekcia na zarovnanie do stredu
        CenterOnScreen(fMain)
      End If
    Else
      ' Centers on the primary screen, e.g. a 1920-wide screen and an 800-wide form give Left =
      ' 560; the Double result is converted back to Integer.
      fMain.Left = (Screen.PrimaryScreen.Bounds.Width - fMain.Width) / 2
      fMain.Top = (Screen.PrimaryScreen.Bounds.Height - fMain.Height) / 2
    End If

    Crc16.InitCrcTable()

    '-- Pracovný adresár
    Dim SetDir As String = GetSetting(APP_NAME, SETT_STR, "Folder", "")
    Select Case SetDir
      Case ""
        FileBrowser.ListDrives("")
      Case Else
        ' A stored folder that no longer exists falls back to the drive list.
        If FileBrowser.DirectoryExistsOrReport(SetDir, False) Then
          FileBrowser.ListDirectory(SetDir, "")
        Else
          FileBrowser.ListDrives("")
        End If
    End Select

    '-- Otvaraný súbor
    Dim fileName = Command.Trim
    Select Case fileName
      Case ""
      Case Else
        ' Quotes are stripped so that a quoted path containing spaces still opens.
        fileName = fileName.Replace("""", "")
        FileBrowser.OpenLibrary(fileName)
    End Select

  End Sub

  '-----------------------------------------------------------------------------
  Friend Sub CenterOnScreen(ByRef window As Form)

    With window

      ' Only single-monitor setups are corrected; with more screens, positions beyond the primary
      ' bounds are left as they are.
      If Screen.AllScreens.Length = 1 Then
        ' Size is clamped first so the centering below cannot produce a negative offset.
        If .Width > Screen.PrimaryScreen.Bounds.Width Then .Width = Screen.PrimaryScreen.Bounds.Width
        If .Height > Screen.PrimaryScreen.Bounds.Height Then .Height = Screen.PrimaryScreen.Bounds.Height
        ' Recenters only when the left edge lies past the right side of the screen.
        If .Left > Screen.PrimaryScreen.Bounds.Width Then .Left = (Screen.PrimaryScreen.Bounds.Width - .Width) / 2
        If .Top > Screen.PrimaryScreen.Bounds.Height Then .Top = (Screen.PrimaryScreen.Bounds.Height - .Height) / 2
      End If

    End With ' window

  End Sub

  '-----------------------------------------------------------------------------
  Friend Sub SaveRecentFiles(filePath As String)

    With New PathMatcher
      .Path = filePath
      Dim recent As New List(Of String)
      Dim i As Integer
      For i = 1 To MRU_CNT
        ' Empty slots and files that no longer exist are skipped, so the rebuilt list is
        ' compacted.
        Dim entry = GetSetting(APP_NAME, "Recent", i, "")
        If entry = "" Or Not FileBrowser.FileExistsOrReport(entry, False) Then Continue For
        recent.Add(entry)
      Next

      ' The match is case-insensitive; an existing entry is removed so that re-opening a file
      ' moves it to the top instead of duplicating it.
      i = recent.FindIndex(AddressOf .MatchesPath)
      If i <> -1 Then recent.RemoveAt(i)
      recent.Insert(0, .Path)

      ' With 7 stored entries plus the new one the list holds 8, and writing stops at MRU_CNT, so
      ' the oldest is dropped.
      i = 0
      For Each entry In recent
        i += 1
        SaveSetting(APP_NAME, "Recent", i, entry)
        If i = MRU_CNT Then Exit For
      Next
      ' Blanks the unused slots, e.g. 3 entries clear keys 4..7; if i already equals MRU_CNT the
      ' loop does not run.
      For i = i + 1 To MRU_CNT : SaveSetting(APP_NAME, "Recent", i, "") : Next

    End With

    '-- Hlavná obrazovka
    UpdateRecentFilesMenu()

  End Sub

  '-- Posledné súbory v menu medzi mnuMRU_Start a mnuMRU_End
  '-----------------------------------------------------------------------------
  Friend Sub UpdateRecentFilesMenu()

    With fMain.mnuFile.DropDownItems
      ' Assumes mnuMRU_End follows mnuMRU_Start; the loop deletes everything between them.
      Dim first As Integer = .IndexOf(fMain.mnuMRU_Start) + 1
      Do While .Item(first) IsNot fMain.mnuMRU_End
        .RemoveAt(first)
      Loop
      ' Counting down while inserting at one fixed index leaves key 1 on top.
      For i As Integer = MRU_CNT To 1 Step -1
        Dim entry = GetSetting(APP_NAME, "Recent", i, "")
        If entry <> "" Then .Insert(first, New ToolStripMenuItem(entry, Nothing, AddressOf fMain.OpenRecentFile))
      Next
      ' The end marker is shown only when at least one entry was inserted.
      fMain.mnuMRU_End.Visible = .IndexOf(fMain.mnuMRU_End) > first
    End With

  End Sub

  '-----------------------------------------------------------------------------
  Friend Sub CheckForUpdate()
    ' An UpdateURL setting overrides the default site.
    Dim version As String = GetOnlineVersion(GetSetting(APP_NAME, SETT_STR, "UpdateURL", APP_WWW))
    MsgBox("WinPL" & " " & APP_VER & vbCr & vbCr & version, MsgBoxStyle.Information, APP_NAME)
  End Sub

  '-----------------------------------------------------------------------------
  Private Function GetOnlineVersion(ByVal url As String) As String

    Dim client As New Net.WebClient
    ' Stays as the result when the download fails or the marker or closing quote is not found.
    GetOnlineVersion = "Update Error"

    Try
      Dim page As String = client.DownloadString(url)

      Dim marker As String = ""
      Dim startPos As Integer = InStr(page, marker)
      If startPos > 0 Then
        Dim endPos As Integer = InStr(startPos, page, """")
        If endPos > 0 Then
          startPos += Len(marker)
          GetOnlineVersion = Mid(page, startPos, endPos - startPos)
        End If
      End If
    Catch ex As Exception
      ' Download errors are shown and swallowed, so the caller still gets "Update Error".
      MsgBox("Error Download version" & vbCr & url & vbCr & ex.Message, MsgBoxStyle.Exclamation, APP_NAME)
    Finally
      client.Dispose()
    End Try

    Return GetOnlineVersion

  End Function
#End Region

#Region " Funkcie nové "
  '-----------------------------------------------------------------------------
  Friend Structure ListItemData
    Public Name As String
    Public FullPath As String
    Public Size As Long
    Public Offset As Integer
    Public OfsNew As Integer
    ''' <summary>
    ''' AddListItem fills this with the creation date, not the modification date.
    ''' </summary>
    Public [Date] As Date
    Public Kind As FileBrowser.ItemKind
    ''' <summary>
    ''' Sort rank: 1 for Up and Disk, 2 for Dir, 3 for everything else.
    ''' </summary>
    Public Sort As Integer
  End Structure

  ''' <summary>
  ''' Returns False for non-numeric input and shows a message only when showError is set.
  ''' </summary>
  Friend Function CheckNumericInput(ByVal value As String, ByVal showError As Boolean) As Boolean
    If IsNumeric(value) Then
      CheckNumericInput = True
    ElseIf showError Then
      MsgBox("&" & value & "", MsgBoxStyle.Critical, APP_NAME)
    End If
  End Function

  '-----------------------------------------------------------------------------
  Friend Sub AddListItem(ByVal kind As FileBrowser.ItemKind, ByVal itemName As String, ByVal fullPath As String,
                ByVal itemSize As Long, ByVal created As Date, ByVal modified As Date,
                ByVal itemOffset As Integer, ByVal imageKey As String, ByVal selectItem As Boolean,
                ByVal itemColor As Drawing.Color)

    ' Size is shown only for File and ArchFile kinds; dates equal to Nothing (Date.MinValue) show
    ' as blank.
    Dim item As New ListViewItem
    With item
      Dim data As New ListItemData
      '-- Meno súboru
      .Text = itemName
      '-- Rozmer súboru
      If kind = FileBrowser.ItemKind.File Or kind = FileBrowser.ItemKind.ArchFile Then .SubItems.Add(itemSize.ToString(FMT_SIZE)) Else .SubItems.Add("")
      '-- Dátum vytvorenia
      If created <> Nothing Then .SubItems.Add(created.ToString(FMT_DATE)) Else .SubItems.Add("")
      '-- Dátum zmeny
      If modified <> Nothing Then .SubItems.Add(modified.ToString(FMT_DATE)) Else .SubItems.Add("")
      '-- Farba záznamu
      If itemColor <> Drawing.Color.Empty Then .BackColor = itemColor
      '-- Farba pre nové záznami
      If kind = FileBrowser.ItemKind.Diff Then .BackColor = System.Drawing.Color.LightGreen
      '-- Označiť záznam v ListView
      If selectItem Then .Selected = True
      '-- Ikona záznamu
      .ImageKey = imageKey
      '-- Informácie
      data.Name = itemName
      data.FullPath = fullPath
      data.Kind = kind
      data.Size = itemSize
      data.Offset = itemOffset
      ' Only the creation date is kept in the row data.
      data.[Date] = created
      '-- Poradové číslo pre zoradenie
      Select Case kind
        Case FileBrowser.ItemKind.Up, FileBrowser.ItemKind.Disk
          data.Sort = 1
        Case FileBrowser.ItemKind.Dir
          data.Sort = 2
        Case Else
          data.Sort = 3
      End Select
      ' The structure is boxed into Tag; CountSelectedItems casts it back to read Kind.
      .Tag = data
      '-- Pridať položku do ListView
      fMain.FileListView.Items.Add(item)
      '-- Nastaviť položku ako vybranú a zobraziť ju v ListView
      If .Selected Then fMain.FileListView.FocusedItem = item : .EnsureVisible()
    End With ' item

  End Sub

  '-----------------------------------------------------------------------------
  Friend Function CountSelectedItems(ByVal includeFolders As Boolean, ByVal warnFolders As Boolean) As Integer

    '-- SelectedItems.Count dáva zlú hodnotu pri vybraných Folder
    '-- Správne získam počet kontrolou v Informáciách
    CountSelectedItems = 0

    ' Only File and ArchFile count, plus Dir when includeFolders is set; Up, Disk and Diff never
    ' count. A folder selected while excluded and warnFolders set returns 0 at once after one
    ' warning, skipping the final message.
    For Each item As ListViewItem In fMain.FileListView.SelectedItems

      '-- Dáta ukazujem v položke
      Dim data As ListItemData = CType(item.Tag, ListItemData)

      '-- Kontrola typu záznamu
      With data

        '-- File
        If (.Kind = FileBrowser.ItemKind.Dir And includeFolders) Or .Kind = FileBrowser.ItemKind.File Or .Kind = FileBrowser.ItemKind.ArchFile Then CountSelectedItems += 1

        '-- Dir
        If .Kind = FileBrowser.ItemKind.Dir And Not includeFolders And warnFolders Then MsgBox("Select [File]", MsgBoxStyle.Exclamation, APP_NAME) : Return 0

      End With

    Next

    '-- Nie je vybraný žiadny súbor
    If CountSelectedItems = 0 Then MsgBox("Select [File]", MsgBoxStyle.Exclamation, APP_NAME)

  End Function
#End Region

#Region " Private call "
  '- Ak Mru uz existuje, dam ho na vrch  -------------------------------------
  Friend Class PathMatcher
    Public Path As String

    Public Function MatchesPath(ByVal value As String) As Boolean
      ' A case-insensitive comparison, so "C:\A.TXT" matches "c:\a.txt".
      Return value.ToLower() = Path.ToLower()
    End Function
  End Class
#End Region

End Module

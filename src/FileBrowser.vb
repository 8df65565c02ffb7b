' Lists drives and folder contents in the main window's file list view, and provides small
' file-system helpers used by the dialogs. The list view's Tag holds the folder currently shown,
' or an empty string while drives are shown, which lets ListDirectory redraw the current folder
' when it is given no path. Archive files are opened or created through ArchiveFile, held in the
' shared library variable, and the main window's status is refreshed afterwards. The existence
' checks, ListDirectory and WriteTextFile report failures in message boxes instead of throwing.
Imports System.IO
Imports System.Text
Imports System.Windows.Forms

Imports System.Drawing

Module FileBrowser

    ''' <summary>
    ''' Kind of each list row; ListDirectory and ListDrives use Up, Disk, Dir, File and ArchFile.
    ''' </summary>
    Friend Enum ItemKind As Integer
        Up = 0
        Disk = 1
        Dir = 2
        File = 3
        ArchFile = 4
        Diff = 5
    End Enum

    ''' <summary>
    ''' This is compared with the lower-cased FileInfo.Extension, so it matches only if it is lower
    ''' case and includes the leading dot.
    ''' </summary>
    Friend ReadOnly ArchiveExtension As String = StringLookup.Resolve("-Ųɭ")

    'Opens PLLIB library into Library variable and shows media files in Main Window
    Friend Sub OpenLibrary(ByVal fileName As String)
        ' Replaces the shared library with a new ArchiveFile opened from fileName.
        library = New ArchiveFile
        library.OpenArchive(fileName)
        fMain.UpdateStatus()
    End Sub

    'Creates a PLLIB library from the selected files and shows the folder in Main Window
    Friend Sub CreateLibrary(ByVal fileName As String)
        library = New ArchiveFile
        library.CreateArchive(fileName)
        ' After the archive is created, library is reset to Nothing, so no library is held open
        ' afterwards.
        library = Nothing
        fMain.UpdateStatus()
    End Sub

    ''' <summary>
    ''' Returns True when the file exists, otherwise False, showing a message only if report is
    ''' True. An exception raised while checking is always shown and yields False.
    ''' </summary>
    Friend Function FileExistsOrReport(ByVal fileName As String, ByVal report As Boolean) As Boolean
        Try
            If IO.File.Exists(fileName) = True Then Return True
            If report = True And FileExistsOrReport = False Then
                MsgBox(StringLookup.Resolve("@ŬɨͦТԦ") & fileName & "' doesn't exist.", MsgBoxStyle.Critical, StringLookup.Resolve("Rŭɭ͒э"))
            End If
        Catch exc As Exception
            MsgBox("Error checking file existance. " & exc.Message, MsgBoxStyle.Critical, StringLookup.Resolve("Rŭɭ͒э"))
        End Try
    End Function

    ''' <summary>
    ''' Same contract as FileExistsOrReport, for directories. The dialog helpers call it with report
    ''' False as a silent existence test.
    ''' </summary>
    Friend Function DirectoryExistsOrReport(ByVal dirName As String, ByVal report As Boolean) As Boolean
        Try
            If IO.Directory.Exists(dirName) = True Then Return True
            If report = True And DirectoryExistsOrReport = False Then
                MsgBox(" '" & dirName & "' '", MsgBoxStyle.Critical, StringLookup.Resolve("Rŭɭ͒э"))
            End If
        Catch exc As Exception
            MsgBox("Error checking directory existance. " & exc.Message, MsgBoxStyle.Critical, StringLookup.Resolve("Rŭɭ͒э"))
        End Try
    End Function
    Friend Function GetFileNameWithoutExtension(ByVal fileName As String) As String
        Return System.IO.Path.GetFileNameWithoutExtension(fileName)
    End Function
    Friend Function GetFileExtension(ByVal fileName As String) As String
        Return System.IO.Path.GetExtension(fileName)
    End Function
    Friend Function GetFileNameOnly(ByVal fileName As String) As String
        Return System.IO.Path.GetFileName(fileName)
    End Function
    ''' <summary>
    ''' Returns the folder part of a path; the dialog helpers store this as the last used folder.
    ''' </summary>
    Friend Function GetParentDirectory(ByVal fileName As String) As String
        Return System.IO.Path.GetDirectoryName(fileName)
    End Function

    'Shows files and folders in the specified directory in the listview
    Friend Sub ListDirectory(ByVal dirPath As String, ByVal selected As String)
        Dim dirInfo As DirectoryInfo
        Dim files As FileInfo()
        Dim subDirs As DirectoryInfo()
        Dim kind As ItemKind
        Dim itemColor As System.Drawing.Color

        If dirPath = "" Then
            dirPath = CStr(fMain.FileListView.Tag)
            If dirPath = "" Then Exit Sub
        Else
            If Not dirPath.EndsWith(StringLookup.Resolve("]")) AndAlso Not dirPath.EndsWith(Path.DirectorySeparatorChar) Then dirPath &= StringLookup.Resolve("]")
            SaveSetting(StringLookup.Resolve("Rŭɭ͒э"), SETT_STR, "Folder", dirPath)
            fMain.FileListView.Tag = dirPath
        End If
        ' Directory FullName values have no trailing backslash, so a selected folder passed as
        ' "C:\Data\" is trimmed to match.
        selected = selected.TrimEnd("\"c)

        fMain.FileListView.Items.Clear()
        ' The Up row is added before the folder is read, so it remains even if listing fails.
        AddListItem(ItemKind.Up, "", dirPath, 0, Nothing, Nothing, 0, StringLookup.Resolve("wű"), selected = "", System.Drawing.Color.Empty)
        dirInfo = New DirectoryInfo(dirPath)
        Dim isSelected As Boolean
        Try
            ' Folders are listed before files, each in the order DirectoryInfo returns them.
            subDirs = dirInfo.GetDirectories
            For Each subDir As DirectoryInfo In subDirs
                isSelected = (subDir.FullName = selected)
                AddListItem(ItemKind.Dir, subDir.Name, subDir.FullName, 0, subDir.CreationTime, Nothing, 0, StringLookup.Resolve("`Ūɰ͢"), isSelected, System.Drawing.Color.Empty)
            Next
            files = dirInfo.GetFiles
            For Each fileItem As FileInfo In files
                ' Archive files get their own kind and a light green row.
                If fileItem.Extension.ToLower = ArchiveExtension Then
                    kind = ItemKind.ArchFile
                    itemColor = System.Drawing.Color.LightGreen
                Else
                    kind = ItemKind.File
                    itemColor = System.Drawing.Color.Empty
                End If
                isSelected = (fileItem.FullName = selected)
                AddListItem(kind, fileItem.Name, fileItem.FullName, fileItem.Length, fileItem.LastWriteTime, Nothing, 0, StringLookup.Resolve("bŪɮͤ"), isSelected, itemColor)
            Next
            fMain.UpdateStatus()
        Catch exc As Exception
            ' An unreadable folder, for example one where access is denied, leaves the Up row and
            ' any rows added before the failure, and skips the status update.
            MsgBox("" & dirInfo.FullName & StringLookup.Resolve("""ĉȉ̏Ћ") & exc.Message, MsgBoxStyle.Critical, StringLookup.Resolve("Rŭɭ͒э"))
        End Try
    End Sub

    Friend Sub ListDrives(ByVal selected As String)
        Dim drive As System.IO.DriveInfo
        Dim drives() As System.IO.DriveInfo
        Dim imageKey As String = ""
        Dim rootMatches As Boolean
        ' Clearing the Tag marks the view as showing drives, so ListDirectory with an empty path
        ' leaves it alone.
        fMain.FileListView.Tag = ""
        fMain.FileListView.Items.Clear()
        drives = System.IO.DriveInfo.GetDrives
        For Each drive In drives
            If drive.IsReady = False Then
                Continue For
            End If
            ' Drive types without a case keep the image key of the previous drive, or an empty key
            ' for the first drive.
            Select Case drive.DriveType
            Case DriveType.CDRom
                imageKey = StringLookup.Resolve("ať")
            Case DriveType.Network
                imageKey = StringLookup.Resolve("mŧɵ")
            Case DriveType.Fixed
                imageKey = StringLookup.Resolve("kŦɥ")
            Case DriveType.Removable
                ' A removable drive gets one of two image keys, depending on whether its root name
                ' starts with either resolved prefix.
                rootMatches = (drive.RootDirectory.Name.StartsWith(StringLookup.Resolve("@")) Or drive.RootDirectory.Name.StartsWith(StringLookup.Resolve("C")))
                If rootMatches Then
                    imageKey = StringLookup.Resolve("eŦɥ")
                Else
                    imageKey = StringLookup.Resolve("vűɣ")
                End If
            End Select
            ' The row text is the drive name with the volume label between resolved affixes, and
            ' the size is passed as -1.
            AddListItem(ItemKind.Disk, drive.Name & StringLookup.Resolve("#Ģɚ") & drive.VolumeLabel & StringLookup.Resolve("\"), drive.Name, -1, Nothing, Nothing, 0, imageKey, selected = drive.Name, New System.Drawing.Color)
        Next
        fMain.UpdateStatus()
    End Sub

    Private Sub UpdateItemText(ByRef item As ListViewItem, ByVal text As String)
    End Sub
    ''' <summary>
    ''' Writes text using Encoding.Default, replacing any existing file, and returns True. On
    ''' failure it shows the error and returns False.
    ''' </summary>
    Friend Function WriteTextFile(ByVal fileName As String, ByRef text As String) As Boolean
    Try
            System.IO.File.WriteAllText(fileName, text, System.Text.Encoding.Default)
        Return True
    Catch Exc As Exception
        MsgBox("" & fileName & StringLookup.Resolve("#ĭȏ̋") & Exc.Message, MsgBoxStyle.Critical, StringLookup.Resolve("Rŭɭ͒э"))
        Return False
    End Try
    End Function
End Module

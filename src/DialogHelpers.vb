' Wraps the standard Windows Forms open, save, font, colour and folder dialogs in functions that
' return plain values. The file and folder functions share a "DialogFolder" registry setting: when
' no start folder is given they read it, and they fall back to the current directory if that
' folder is missing. The two file dialogs write the chosen file's folder back to that setting
' after OK. Each function disposes its dialog and returns an empty string or False when the user
' cancels.
Imports System.Windows.Forms

Imports System.Drawing

Module DialogHelpers
    ''' <summary>
    ''' Carries a font's name, size, bold flag and GDI character set into ChooseFont and back out of
    ''' it.
    ''' </summary>
    Friend Structure FontInfo
        Friend Name As String
        Friend Size As Single
        Friend Bold As Boolean
        Friend Chset As Byte
    End Structure

    ''' <summary>
    ''' Returns the chosen path or an empty string on cancel. With multiSelect it returns all chosen
    ''' paths joined by the resolved separator.
    ''' </summary>
    Friend Function ShowOpenFileDialog(ByVal title As String, ByVal filter As String, ByVal initialDir As String, ByVal fileName As String, ByVal multiSelect As Boolean) As String
        Dim dlg As New OpenFileDialog
        Dim result As String = ""
        Dim lastDir As String = ""

        dlg.CheckFileExists = True
        dlg.Filter = filter
        dlg.FilterIndex = 1
        dlg.DefaultExt = ""
        dlg.Title = title
        dlg.FileName = fileName
        If initialDir = "" Then
            ' An empty start folder means the last folder stored by these dialogs, defaulting to
            ' the current directory.
            initialDir = GetSetting(StringLookup.Resolve("Rŭɭ͒э"), SETT_STR, "DialogFolder", CurDir)
        End If
        ' Passing report as False suppresses the message box, so a stale stored folder falls back
        ' to the current directory without telling the user.
        If Not DirectoryExistsOrReport(initialDir, False) Then
            initialDir = CurDir()
        End If
        dlg.InitialDirectory = initialDir
        dlg.Multiselect = multiSelect        'useful for multiple selections
        Select Case dlg.ShowDialog
        Case DialogResult.OK
            If multiSelect Then
                ' The stored folder is taken from the first file only; the other files are
                ' appended after the separator in the order the dialog returns them.
                For Each selectedFile As String In dlg.FileNames
                    If result = "" Then
                        result = selectedFile
                        lastDir = GetParentDirectory(selectedFile)
                    Else
                        result &= StringLookup.Resolve("}") & selectedFile
                    End If
                Next
            Else
                result = dlg.FileName
                lastDir = GetParentDirectory(result)
            End If
            ' This runs only after OK, so cancelling leaves the stored folder unchanged.
            SaveSetting(StringLookup.Resolve("Rŭɭ͒э"), SETT_STR, "DialogFolder", lastDir)
        End Select
        dlg.Dispose()
        Return result
    End Function

    'Local function for calculating the filter index in filter strings
    Private Function FindFilterIndex(ByVal filter As String, ByVal pattern As String) As Integer
        Dim indx As Integer
        Dim position As Integer = 1
        Dim next_indx As Integer
        Do
            indx += 1
            position = InStr(position, filter, StringLookup.Resolve("}")) + 1
            next_indx = InStr(position, filter, StringLookup.Resolve("}"))
            Dim current_filter As String
            If next_indx <> 0 Then
                current_filter = Mid(filter, position, next_indx - position)
            Else
                ' The last pattern has no trailing separator, so it runs to the end of the string.
                ' A filter with no separator at all is compared whole, once.
                current_filter = Mid(filter, position)
            End If
            If current_filter.ToLower = pattern.ToLower Then
                Return indx
            End If
            ' When the pattern just read was the last field, next_indx is 0 and the loop stops.
            position = next_indx + 1
        Loop While next_indx <> 0
        Return -1
    End Function
    ''' <summary>
    ''' Preselects the filter that matches the extension of fileName, then returns the chosen path
    ''' or an empty string on cancel.
    ''' </summary>
    Friend Function ShowSaveFileDialog(ByVal title As String, ByVal filter As String, ByVal fileName As String, ByVal initialDir As String) As String
        Dim dlg As New SaveFileDialog()

        Dim result As String = ""
        dlg.Title = title
        dlg.Filter = filter
        dlg.CheckPathExists = True
        Dim ext As String = GetFileExtension(fileName)
        Dim index As Integer
        ' Path.GetExtension includes the dot, so the pattern is the resolved prefix followed by,
        ' for example, ".txt". With no extension, or with no match, a second resolved pattern is
        ' tried.
        If ext = "" Then
            index = FindFilterIndex(filter, StringLookup.Resolve(")Ĭȫ"))
        Else
            index = FindFilterIndex(filter, StringLookup.Resolve("+") & ext)
            If index = -1 Then index = FindFilterIndex(filter, StringLookup.Resolve(")Ĭȫ"))
        End If
        ' When neither pattern appears in the filter, the name is shown without its extension and
        ' the first filter is selected.
        If index = -1 Then
            fileName = GetFileNameWithoutExtension(fileName)
            index = 1
        End If
        dlg.FilterIndex = index
        dlg.FileName = fileName
        If initialDir = "" Then
            initialDir = GetSetting(StringLookup.Resolve("Rŭɭ͒э"), SETT_STR, "DialogFolder", CurDir)
        End If
        If Not DirectoryExistsOrReport(initialDir, False) Then
            initialDir = CurDir()
        End If
        dlg.InitialDirectory = initialDir
        Select Case dlg.ShowDialog
        Case DialogResult.OK
            result = dlg.FileName
            ' Stores the folder of the saved file for the next dialog.
            SaveSetting(StringLookup.Resolve("Rŭɭ͒э"), SETT_STR, "DialogFolder", GetParentDirectory(dlg.FileName))
        End Select
        dlg.Dispose()
        Return result
    End Function
    ''' <summary>
    ''' Updates info and returns True only when the user confirms. On cancel the implicit return
    ''' value stays False and info is left untouched.
    ''' </summary>
    Friend Function ChooseFont(ByRef info As FontInfo) As Boolean
        Dim dlg As New FontDialog
        Dim startFont As System.Drawing.Font
        Dim style As System.Drawing.FontStyle = Drawing.FontStyle.Regular
        If info.Bold = True Then style = style Or Drawing.FontStyle.Bold
        ' The start font treats info.Size as points and info.Chset as a GDI character set.
        startFont = New System.Drawing.Font(info.Name, info.Size, style, Drawing.GraphicsUnit.Point, info.Chset)
        dlg.FontMustExist = True
        dlg.Font = startFont
        Select Case dlg.ShowDialog
        Case DialogResult.OK
            info.Bold = dlg.Font.Bold
            info.Chset = dlg.Font.GdiCharSet
            info.Name = dlg.Font.Name
            info.Size = dlg.Font.Size
            ChooseFont = True
        End Select
        dlg.Dispose()
        startFont.Dispose()
    End Function
    ''' <summary>
    ''' The color value is an OLE colour, converted with ColorTranslator in both directions. It
    ''' changes, and True is returned, only on OK.
    ''' </summary>
    Friend Function ChooseColor(ByRef color As Integer) As Boolean
        Dim dlg As New ColorDialog
        dlg.FullOpen = True
        dlg.AnyColor = True
        dlg.Color = ColorTranslator.FromOle(color)
        Select Case dlg.ShowDialog
        Case DialogResult.OK
            color = ColorTranslator.ToOle(dlg.Color)
            ChooseColor = True
        End Select
        dlg.Dispose()
    End Function
    ''' <summary>
    ''' Starts at startDir, else the stored dialog folder, else the current directory. Returns the
    ''' selected path, or an empty string on cancel.
    ''' </summary>
    Friend Function BrowseForFolder(ByVal startDir As String) As String
        Dim dlg As New FolderBrowserDialog
        Dim result As String = ""
        If startDir = "" Then
            startDir = GetSetting(StringLookup.Resolve("Rŭɭ͒э"), SETT_STR, "DialogFolder", CurDir)
        End If
        If Not DirectoryExistsOrReport(startDir, False) Then
            startDir = CurDir()
        End If
        dlg.SelectedPath = startDir
        dlg.Description = ""
        Select Case dlg.ShowDialog
        Case DialogResult.OK
            result = dlg.SelectedPath
        End Select

        dlg.Dispose()
        Return result
    End Function
End Module

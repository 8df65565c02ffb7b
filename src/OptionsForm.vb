Imports Microsoft.Win32

Class OptionsForm

    ''' <summary>
    ''' Windows shell values: the event announces that file associations changed, and the flag sends
    ''' the notice without waiting for it to be handled.
    ''' </summary>
    Private Const SHCNE_ASSOCCHANGED As Integer = &H8000000
    Private Const SHCNF_FLUSHNOWAIT As Integer = &H2000

    Private Declare Sub SHChangeNotify Lib "shell32.dll" (ByVal wEventId As Integer, ByVal uFlags As Integer, ByVal dwItem1 As System.IntPtr, ByVal dwItem2 As System.IntPtr)

    Private Sub cmdEXIT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEXIT.Click
        Me.Close()
    End Sub

    Private Sub Form_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Read from the registry on each load, so the box matches associations changed outside
        ' this dialog.
        AssociationCheckBox.Checked = Me.IsAssociated(ArchiveExtension)
        chkPosition.Checked = SAVE_POSITION
    End Sub

    Private Sub cmdSAVE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSAVE.Click

        ' True only when ApplyChanges changed the association and succeeded; with nothing to
        ' change it returns False and the shell is not notified.
        Dim fUpdate As Boolean = ApplyChanges(ArchiveExtension)

        If (fUpdate) Then
            NotifyShellAssocChanged()
        End If

        SAVE_POSITION = chkPosition.Checked

        SaveSetting(SETT_APP, SETT_APP, "SavePosition", IIf(SAVE_POSITION, "1", "0"))

        Me.Close()

    End Sub


    Private Function ApplyChanges(ByVal sId As String) As Boolean

        ' Checked and not associated creates, unchecked and associated deletes; when box and
        ' registry agree neither runs and False comes back.
        Dim fChk As Boolean = IsAssociated(sId)
        Dim fCreate As Boolean = AssociationCheckBox.Checked And Not fChk

        If fCreate Then
            Return Me.SetAssociation(True, sId, 1)
        End If

        Dim fDelete As Boolean = Not AssociationCheckBox.Checked And fChk

        If fDelete Then
            Return Me.SetAssociation(False, sId, 0)
        End If
    End Function

    ' --- FUNCIONES DE RUTINA --------------------------------------------------------------------------------

    Friend Function SetAssociation(ByVal mAction As Boolean, ByVal sId As String, Optional ByVal iIcons As Integer = 0) As Boolean

        Try
            ' Writes the extension's default value SETT_APP & sId, then that key's DefaultIcon and
            ' open command; with iIcons 1 the command is "<startup>\WinPL.exe" "%1" 1. AndAlso
            ' stops at the first failed write, which has already shown its own message.
            If mAction = True Then
                Return WriteRegistryValue(Microsoft.Win32.Registry.ClassesRoot, sId, vbNullString, SETT_APP & sId) AndAlso
                    WriteRegistryValue(Microsoft.Win32.Registry.ClassesRoot, SETT_APP & sId & "\DefaultIcon", vbNullString, Application.StartupPath & "\WinPL.exe") AndAlso
                    WriteRegistryValue(Microsoft.Win32.Registry.ClassesRoot, SETT_APP & sId & "\Shell\Open\Command", vbNullString, """" & Application.StartupPath & "\WinPL.exe"" ""%1"" " & iIcons)

            Else
                ' The one-argument DeleteSubKeyTree throws on a missing key, which lands in Catch
                ' with False; a failure here leaves the extension key in place.
                Microsoft.Win32.Registry.ClassesRoot.DeleteSubKeyTree(SETT_APP & sId)
                Microsoft.Win32.Registry.ClassesRoot.DeleteSubKeyTree(sId)
            End If
            Return True
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, SETT_APP)
        End Try


    End Function

    ''' <summary>
    ''' True only when the extension key exists and its default value is exactly SETT_APP &amp; sId;
    ''' any error shows a message and gives False.
    ''' </summary>
    Friend Function IsAssociated(ByVal sId As String) As Boolean
        Dim keyTemp As RegistryKey
        Try

            keyTemp = Registry.ClassesRoot.OpenSubKey(sId, False)
            If Not keyTemp Is Nothing Then
                If CStr(ReadRegistryString(keyTemp, vbNullString, "")) = SETT_APP & sId Then
                    IsAssociated = True
                End If
                keyTemp.Close()
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, SETT_APP)
        End Try

    End Function

    Friend Sub NotifyShellAssocChanged()
        SHChangeNotify(SHCNE_ASSOCCHANGED, SHCNF_FLUSHNOWAIT, IntPtr.Zero, IntPtr.Zero)
    End Sub

    Friend Function ReadRegistryString(ByVal k1 As RegistryKey, ByVal Key As String, ByVal Def As String) As String

        Dim temp As Object

        Try

            ' A Nothing Key reads the key's default value; a missing value gives Def, while an
            ' exception gives Nothing rather than Def.
            temp = k1.GetValue(Key, Nothing)
            If temp Is Nothing Then
                ReadRegistryString = Def
            Else
                ReadRegistryString = CStr(temp)
            End If

        Catch
            ReadRegistryString = vbNullString
        End Try

    End Function

    Friend Function WriteRegistryValue(ByVal k1 As RegistryKey, ByVal Subkey As String, ByVal Key As String, ByVal Value As String) As Boolean
        Dim keyTry As RegistryKey
        Try


            keyTry = k1.OpenSubKey(Subkey, True)
            ' The key is opened writable or created; True only once the value is set and the key
            ' closed, otherwise a message box and False.
            If keyTry Is Nothing Then keyTry = k1.CreateSubKey(Subkey)
            keyTry.SetValue(Key, Value)
            keyTry.Close()
            WriteRegistryValue = True

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, SETT_APP)
        End Try
    End Function


End Class

' Dialog for picking a file path and a version string. On load it places itself and fills the text
' box from sFile plus the file name last stored with SaveSetting. It fills the combo from the
' stored version. OK copies both values into sFile and sVer, stores the file name part and the
' version, and hides the form. Cancel only hides it, so sFile and sVer keep their earlier values.
' The window position is stored when the form closes.
Imports System.IO

Friend Class SettingsForm
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Read by the caller after OK, and used on load as the prefix of the text box.
    ''' </summary>
    Friend sFile As String
    Friend sVer As String

    Public Sub New()
        MyBase.New()

        InitializeComponent()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancel.Click

        Me.Hide()
    End Sub

    Private Sub cmdOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOK.Click

        sFile = txtFILE.Text.Trim
        sVer = cmbVER.Text

        ' Only the file name part is stored, not its directory.
        SaveSetting("WinPL", "Sam", "File", FileBrowser.GetFileNameOnly(sFile))
        SaveSetting("WinPL", "Sam", "Ver", cmbVER.Text.ToString)
        Me.Hide()
    End Sub

    Private Sub frmSAMFile_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed

        SaveSetting("WinPL", "Sam", "Left", Me.Left)
        SaveSetting("WinPL", "Sam", "Top", Me.Top)
    End Sub

    Private Sub frmSAMFile_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load


        ' Centred position, used as the fallback when no position has been stored.
        Dim defaultX As Integer = ((Screen.PrimaryScreen.Bounds.Width - Me.Width) / 2)
        Dim defaultY As Integer = ((Screen.PrimaryScreen.Bounds.Height - Me.Height) / 2)

        If Globals.SAVE_POSITION = True Then
            With Me
                .Left = GetSetting("WinPL", "Sam", "Left", defaultX)
                .Top = GetSetting("WinPL", "Sam", "Top", defaultY)
            End With
            Globals.CenterOnScreen(Me)
        Else
            Me.Left = defaultX
            Me.Top = defaultY
        End If

        txtFILE.Text = sFile & LoadLastSAMFile()
        cmbVER.Text = GetSetting("WinPL", "Sam", "Ver", StringLookup.Resolve("3İ"))

    End Sub

    Private Sub cmdFILE_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdFILE.Click

        Dim fileName As String
        Dim filePath As String

        ' With an empty box the dialog opens in the folder held in the main list's Tag and
        ' suggests the last stored name.
        If txtFILE.Text.Trim = "" Then
            filePath = CStr(Globals.fMain.FileListView.Tag)
            fileName = LoadLastSAMFile()
        Else
            filePath = FileBrowser.GetParentDirectory(txtFILE.Text)    'path to file
            fileName = FileBrowser.GetFileNameOnly(txtFILE.Text)    'file name
        End If

        Dim fileString As String = DialogHelpers.ShowSaveFileDialog("", "", fileName, filePath)
        ' An empty result is taken as cancelled and leaves the box unchanged.
        If fileString = "" Then
            Exit Sub
        End If
        txtFILE.Text = fileString

    End Sub
    ''' <summary>
    ''' Returns an empty string when nothing has been stored yet.
    ''' </summary>
    Private Function LoadLastSAMFile() As String

        LoadLastSAMFile = GetSetting("WinPL", "Sam", "File", "")

    End Function



End Class

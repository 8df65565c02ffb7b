' Reads, lists, extracts from, rebuilds and creates a block-structured archive format that has two
' header variants. OpenArchive opens the file through InitBinRead, which checks the big-endian
' version word and the header CRC and finds the entry directory; LoadData then walks that
' directory in 0x200-byte blocks and fills the main list view. RebuildArchive and CreateArchive
' write in the same order: header, raw file data, WriteHeadStartInfo to patch the header with
' entry count, directory offset and CRC, then directory records packed into blocks by CalcPos,
' then a footer. The BinaryReader and BinaryWriter fields are shared state: CreateReader and
' CreateWriter open them, and the Release methods close them. Each entry's new offset passes
' between the two writing passes through its list item's Tag.
Imports System.IO
Imports App.My.Resources

''' <summary>
''' Holds the state of one open archive at a time. RebuildArchive, ExtractSelected and ShowSummary
''' read FileName and Ver, so OpenArchive or CreateArchive must have run first.
''' </summary>
Friend Class ArchiveFile

    'globálne premenné
    Private Ver As Integer
    ''' <summary>
    ''' Path of the open archive; CreateReader falls back to it when given the StringLookup default
    ''' path.
    ''' </summary>
    Friend FileName As String = StringLookup.Resolve("")
    ''' <summary>
    ''' Set by InitBinRead from the file system and used by ShowSummary as the base of the
    ''' unused-space figure.
    ''' </summary>
    Friend FileSize As Integer
    Friend FileDate As String = StringLookup.Resolve("")
    Friend CPage As String = StringLookup.Resolve("")
    ''' <summary>
    ''' LibCnt and LibSize are only ever added to by LoadData, which is why OpenArchive zeroes them
    ''' first.
    ''' </summary>
    Friend LibCnt As Integer
    Friend LibSize As Integer
    Friend MaxFileLen As Integer
    ''' <summary>
    ''' Directory offset read from the header. LoadData advances it in place one block at a time, so
    ''' after loading it holds the position of the last block read.
    ''' </summary>
    Friend LastPos As Integer
    ''' <summary>
    ''' Only one reader and one writer exist at a time; each Create call replaces the field, and the
    ''' Release methods close it.
    ''' </summary>
    Private br As BinaryReader
    Private bw As BinaryWriter
    Private enc As Text.Encoding = Text.Encoding.ASCII
    ''' <summary>
    ''' Version label, set from the header in InitBinRead or from the settings dialog in
    ''' CreateArchive, and shown by ShowSummary.
    ''' </summary>
    Private VER_TXT As String = StringLookup.Resolve("")

    ''' <summary>
    ''' One parsed directory record, filled field by field in LoadData.
    ''' </summary>
    Private Structure EntryInfo
        Dim Pos As Integer
        Dim DlzMena As Integer
        Dim Meno As String
        Dim Offset As Integer
        Dim Velk As Integer
        Dim FileDate As Date
        Dim PackDate As Date
        Dim Crc As Integer
    End Structure

    'konštanty

    Private Const VER_6 As Integer = &HD706
    ''' <summary>
    ''' The version word is the first two header bytes, read big-endian; InitBinRead accepts only
    ''' VER_9 and VER_11.
    ''' </summary>
    Private Const VER_9 As Integer = &HD707
    Private Const VER_11 As Integer = &HD70B

    ''' <summary>
    ''' Full header length, including the region from byte 28 to the end that the header CRC covers.
    ''' </summary>
    Private Const V9_HEAD_SIZE As Integer = 38
    Private Const V11_HEAD_SIZE As Integer = 42

    ''' <summary>
    ''' Header index of the 4-byte big-endian directory offset.
    ''' </summary>
    Private Const V9_HEAD_START_INFO As Integer = 30
    Private Const V11_HEAD_START_INFO As Integer = 34

    ''' <summary>
    ''' Fixed bytes in a directory record besides the name, so a record is name length + SKIP bytes
    ''' long.
    ''' </summary>
    Private Const V9_SKIP As Integer = 29
    Private Const V11_SKIP As Integer = 49

    ''' <summary>
    ''' Footer length, used to fit the footer into a directory block.
    ''' </summary>
    Private Const V9_FOOT_SIZE As Integer = 30
    Private Const V11_FOOT_SIZE As Integer = 50

    'inicializuje CLS hodnotami pri otvareni archivu DB1
    Friend Sub OpenArchive(ByVal path As String)

        ' The counters are reset here because LoadData only adds to them; reopening after a
        ' rebuild would otherwise add the new totals to the old ones.
        FileName = path
        LibSize = 0
        LibCnt = 0
        MaxFileLen = 0
        Globals.SaveRecentFiles(path)
        Globals.fMain.FileListView.Items.Clear()

        ' On success InitBinRead leaves br open for LoadData; on failure the view falls back to
        ' FileBrowser.ListDirectory for the given path.
        If InitBinRead() Then
            LoadData()
        Else
            Globals.library = Nothing
            FileBrowser.ListDirectory(StringLookup.Resolve(""), path)
        End If

        ' Runs on both paths, so the reader is also closed when the version check rejected the
        ' file.
        ReleaseBinRead()

    End Sub

    'inicializuje binarny reader a nacita zakladne informacie zo suboru DB1
    Private Function InitBinRead() As Boolean
        If Not CreateReader(StringLookup.Resolve("")) Then Return False

        ' Size and date come from the file system, not from the archive header.
        Dim ff As New FileInfo(FileName)
        FileSize = CInt(ff.Length)
        FileDate = ff.LastWriteTime.ToString(Globals.FMT_DATE)

        Dim ba As Byte()
        Dim HeadSize As Byte

        Try
            ' The version word is big-endian: bytes D7 0B give 0xD7*256 + 0x0B = &HD70B, which
            ' selects VER_11 and its 42-byte header.
            ba = br.ReadBytes(2)
            Ver = BETo2ByteInt(ba(0), ba(1))

            Select Case Ver
                Case VER_9
                    HeadSize = V9_HEAD_SIZE
                    VER_TXT = StringLookup.Resolve("8")
                Case VER_11
                    HeadSize = V11_HEAD_SIZE
                    VER_TXT = StringLookup.Resolve("3İ")
                Case Else
                    MsgBox("Not an archive, version " & Hex(Ver) & StringLookup.Resolve("("), MsgBoxStyle.Exclamation, StringLookup.Resolve("Rŭɭ͒э"))
                    Return False
            End Select

            ' Rewinds so the whole header, version word included, lands in ba; the CRC and offset
            ' reads below index ba from byte 0.
            br.BaseStream.Position = 0

            'nacita data hlavicky
            ba = br.ReadBytes(HeadSize)

            ' ReadFixedString moves the stream itself and reads the code page from header bytes 2
            ' to 25.
            CPage = ReadFixedString(2, 24)

            Dim headcrc As Integer
            ' A mismatch is only reported; loading continues with the header values as read.
            headcrc = GetHeadCrc(ba)

            Dim rHeadCrc As Integer
            rHeadCrc = BETo2ByteInt(ba(26), ba(27))

            If headcrc <> rHeadCrc Then
                MsgBox("Header CRC error", MsgBoxStyle.Exclamation, StringLookup.Resolve("Rŭɭ͒э"))
            End If

            If Ver = VER_11 Then
                ' A zero offset means there is no directory, and LoadData then lists nothing but
                ' the Up row.
                LastPos = CInt(BETo4ByteInt(ba(V11_HEAD_START_INFO), ba(35), ba(36), ba(37)))
            Else
                LastPos = CInt(BETo4ByteInt(ba(V9_HEAD_START_INFO), ba(31), ba(32), ba(33)))
            End If

            Globals.fMain.Text = StringLookup.Resolve("") & FileName
            Return True

        Catch ex As Exception
            ' Read errors end up here, such as a header shorter than HeadSize that makes the
            ' indexing into ba fail; the function then returns False by default.
            MsgBox("Error: " & ex.Message, MsgBoxStyle.Critical, StringLookup.Resolve("Rŭɭ͒э"))
        End Try
    End Function

    ''' <summary>
    ''' Passes start 28 and length st, the same argument order GetFileCrc uses. That covers bytes
    ''' 28..37 for V9 and 28..41 for V11: the entry count and directory offset, but not the version,
    ''' the code page or the CRC field at 26-27.
    ''' </summary>
    Private Function GetHeadCrc(ByRef HeadData As Byte()) As Integer
        Dim st As Byte
        If Ver = VER_11 Then
            st = 14
        Else
            st = 10
        End If

        Return Crc16.UpdateCrc(0, HeadData, 28, st)
    End Function

    ''' <summary>
    ''' Leaves out the 0xFF marker, the length byte and the CRC field. The CRC runs over the name
    ''' (Length bytes from Pos+2) and then over the skip-4 bytes after the CRC, up to the record's
    ''' end. For a V9 record at Pos 0 with an 8-character name, that is bytes 2..9 and then 12..36.
    ''' </summary>
    Private Function GetFileCrc(ByRef FileData() As Byte, ByVal Pos As Integer, ByVal Length As Integer) As Integer
        Dim crc As Integer = Crc16.UpdateCrc(0, FileData, Pos + 2, Length)
        Dim skip As Integer
        If Ver = VER_11 Then
            skip = V11_SKIP
        Else
            skip = V9_SKIP
        End If

        Return Crc16.UpdateCrc(crc, FileData, Pos + Length + 4, skip - 4)
    End Function

    'cita obsah archivu DB1
    Private Sub LoadData()
        ' The first row is always the Up entry pointing back to FileName, added even for an empty
        ' archive.
        Globals.AddListItem(FileBrowser.ItemKind.Up, StringLookup.Resolve(""), FileName, 0, Nothing, Nothing, 0, StringLookup.Resolve("wű"), True, Color.Empty)

        If LastPos = 0 Then Return

        Dim CRCError As Boolean
        Dim Koniec As Boolean

        Try
            ' Each pass of the outer loop reads one 0x200-byte directory block at LastPos.
            Do While Not Koniec
                br.BaseStream.Position = LastPos
                Dim b As Byte() = br.ReadBytes(&H200)

                ' An empty read means the directory ran past the end of the file.
                If b.Length = 0 Then
                    Koniec = True
                Else
                    Dim Data As Boolean = False
                    Dim pos As Integer = 0

                    Do While Not Data
                        ' Within a block, 0xFF starts a record, 0xFE or reaching byte 0x1FF moves
                        ' to the next block, and any other byte ends the directory. This matches
                        ' CalcPos, which pads a block's tail with 0xFE, or with a single zero byte
                        ' when only one byte is left.
                        If b(pos) = &HFF Then
                            Dim p As New EntryInfo
                            Dim ItemColor As Color

                            With p
                                .DlzMena = b(pos + 1)

                                ' With a zero name length nothing is parsed, and pos moves on by
                                ' the fixed record size alone.
                                If .DlzMena Then
                                    Dim fnpos As Integer = pos + 1

                                    ' Traced for a V9 record with an 8-character name: name at
                                    ' pos+2..9, CRC at pos+10..11, offset at pos+12..15, one spare
                                    ' byte, size at pos+17..20, pack date at pos+21..24 and file
                                    ' date at pos+25..28.
                                    For q As Integer = 1 To .DlzMena
                                        p.Meno &= Chr(b(fnpos + q))
                                    Next

                                    fnpos += .DlzMena + 1
                                    .Crc = BETo2ByteInt(b(fnpos), b(fnpos + 1))
                                    ' Records with a bad CRC are still listed but colored
                                    ' LightCoral; one summary warning follows after the scan.
                                    If .Crc <> GetFileCrc(b, pos, .DlzMena) Then
                                        ItemColor = Color.LightCoral
                                        CRCError = True
                                    Else
                                        ItemColor = Color.Empty
                                    End If

                                    ' The name goes through a character substitution taken from
                                    ' StringLookup before it is listed.
                                    .Meno = .Meno.Replace(StringLookup.Resolve("."), StringLookup.Resolve("]"))

                                    ' V11 records carry four more bytes between the CRC and the
                                    ' offset, so the offset starts 6 bytes after the CRC instead
                                    ' of 2.
                                    If Ver = VER_11 Then
                                        fnpos += 6
                                    Else
                                        fnpos += 2
                                    End If

                                    .Offset = BETo4ByteInt(b(fnpos), b(fnpos + 1), b(fnpos + 2), b(fnpos + 3))
                                    ' Skips the spare byte between offset and size, which
                                    ' WriteHeader leaves zero.
                                    fnpos += 5
                                    .Velk = BETo4ByteInt(b(fnpos), b(fnpos + 1), b(fnpos + 2), b(fnpos + 3))
                                    fnpos += 4
                                    .PackDate = UnixTimeToDate(b(fnpos), b(fnpos + 1), b(fnpos + 2), b(fnpos + 3))
                                    fnpos += 4
                                    .FileDate = UnixTimeToDate(b(fnpos), b(fnpos + 1), b(fnpos + 2), b(fnpos + 3))

                                    ' The data offset is stored in the list item, so extraction
                                    ' and rebuilding can seek straight to it.
                                    Globals.AddListItem(FileBrowser.ItemKind.File, .Meno, StringLookup.Resolve(""), .Velk, .FileDate, .PackDate, .Offset, StringLookup.Resolve("bŪɮͤ"), False, ItemColor)

                                    LibSize += .Velk
                                    LibCnt += 1

                                    If .DlzMena > MaxFileLen Then MaxFileLen = .DlzMena
                                End If
                            End With

                            ' Moves on by name length plus the fixed size, e.g. 8 + 29 = 37 bytes
                            ' for a V9 record.
                            pos += p.DlzMena

                            If Ver = VER_11 Then
                                pos += V11_SKIP
                            Else
                                pos += V9_SKIP
                            End If
                        ElseIf b(pos) = &HFE Or pos >= &H1FF Then
                            LastPos += &H200
                            Data = True
                        Else
                            Data = True
                            Koniec = True
                        End If
                    Loop
                End If
            Loop
            If CRCError Then MsgBox("CRC error in the marked entries", MsgBoxStyle.Exclamation, StringLookup.Resolve("Rŭɭ͒э"))
        Catch ex As Exception
            MsgBox("Error: " & ex.Message, MsgBoxStyle.Critical, StringLookup.Resolve("Rŭɭ͒э"))
        End Try

    End Sub

    'prebuduje archiv bez oznacenych suborov
    Friend Sub RebuildArchive(ByVal CreateBak As Boolean)
        ' Bytes already used in the current directory block, kept up to date by CalcPos.
        Dim HeadPos As Integer
        Try
            Dim ba() As Byte = Nothing
            Dim HeadSize As Integer
            Dim data() As Byte
            Dim i As ListViewItem
            ' Everything is written to a temporary file next to the archive; the original is
            ' replaced only after the footer is written.
            Dim tmpFn As String = FileName & StringLookup.Resolve("*ŷɯͱ")

            If Not CreateReader(StringLookup.Resolve("")) Then Return
            If Not CreateWriter(tmpFn) Then Return

            ' Ver still comes from the last OpenArchive.
            Select Case Ver
                Case VER_9
                    HeadSize = V9_HEAD_SIZE
                Case VER_11
                    HeadSize = V11_HEAD_SIZE
            End Select

            'nacita data v hlavicke
            data = br.ReadBytes(HeadSize)
            ' The old header is copied as it is, then patched by WriteHeadStartInfo once the new
            ' layout is known.
            bw.Write(data)

            ' HeadSize is reused from here on as the count of copied entries.
            HeadSize = 0

            For Each i In Globals.fMain.FileListView.Items
                Dim p As Globals.ListItemData = i.Tag
                ' With CreateBak every entry is kept and only repacked (the defrag case);
                ' otherwise the selected entries are left out (the delete case).
                If p.Kind <> FileBrowser.ItemKind.Up And (Not i.Selected Or CreateBak) Then
                    br.BaseStream.Position = p.Offset
                    ba = br.ReadBytes(p.Size)
                    ' The new offset is written back into Tag so that the directory pass emits it.
                    p.OfsNew = CInt(bw.BaseStream.Position)
                    i.Tag = p
                    bw.Write(ba)
                    HeadSize += 1
                End If
            Next

            ' Has to follow the data copy, because the writer's current position becomes the
            ' directory offset stored in the header.
            WriteHeadStartInfo(data, HeadSize)

            ' Uses the same filter as the first pass, so the directory lists exactly the copied
            ' entries in the same order.
            For Each i In Globals.fMain.FileListView.Items
                Dim p As Globals.ListItemData = i.Tag
                If p.Kind <> FileBrowser.ItemKind.Up And (Not i.Selected Or CreateBak) Then
                    Dim l As Integer = p.Name.Length
                    If Ver = VER_11 Then
                        l += V11_SKIP
                    Else
                        l += V9_SKIP
                    End If

                    ' Starts a new block if the record would not fit in the current one, then
                    ' writes the record.
                    CalcPos(HeadPos, l)
                    WriteHeader(p)
                End If
            Next

            Select Case Ver
                Case VER_9
                    HeadSize = V9_FOOT_SIZE
                    ba = ImageResources.HeadEnd_V9
                Case VER_11
                    HeadSize = V11_FOOT_SIZE
                    ba = ImageResources.HeadEnd_V11
            End Select

            ' The footer is fitted the same way, so it never crosses a block boundary.
            CalcPos(HeadPos, HeadSize)

            bw.Write(ba)

            ' Both streams are closed before the swap, since the original file is still open for
            ' reading.
            ReleaseBinRead()
            ReleaseBinWrite()

            System.IO.File.Delete(FileName)
            System.IO.File.Move(tmpFn, FileName)

            ' Reopening re-reads the new file, which refreshes the list with the new offsets and
            ' totals.
            OpenArchive(FileName)
            Globals.fMain.UpdateStatus()
        Catch ex As Exception
            MsgBox(If(CreateBak, "Defrag failed", "Delete failed") & StringLookup.Resolve(vbVerticalTab) & ex.Message, MsgBoxStyle.Critical, StringLookup.Resolve("Rŭɭ͒э"))
        Finally
            ReleaseBinRead()
            ReleaseBinWrite()
        End Try
    End Sub

    'extrahuje označene polozky do zvoleneho adresara
    Friend Sub ExtractSelected()
        Try
            Dim ba() As Byte
            Dim si As ListView.SelectedListViewItemCollection
            Dim lvi As ListViewItem
            Dim entryPath As String
            Dim dPath As String

            If Globals.CountSelectedItems(False, False) = 0 Then Return
            dPath = DialogHelpers.BrowseForFolder(StringLookup.Resolve(""))
            If dPath = StringLookup.Resolve("") Then Return
            If Not CreateReader(StringLookup.Resolve("")) Then Return

            ' The base path is normalized and ends with a separator, so the prefix test below
            ' cannot accept a sibling folder such as C:\out2 for C:\out.
            Dim baseFull As String = Path.GetFullPath(dPath)
            If Not baseFull.EndsWith(Path.DirectorySeparatorChar.ToString()) Then
                baseFull &= Path.DirectorySeparatorChar
            End If

            si = Globals.fMain.FileListView.SelectedItems

            For Each lvi In si
                Dim p As Globals.ListItemData = lvi.Tag

                ' The Up row holds no data, so it is passed over even when selected.
                If p.Kind = FileBrowser.ItemKind.Up Then Continue For

                br.BaseStream.Position = p.Offset
                ba = br.ReadBytes(p.Size)

                ' Each name is resolved against the base folder; an entry whose full path lands
                ' outside it, for example through ..\ segments, is not extracted.
                entryPath = Path.GetFullPath(baseFull & p.Name)
                If Not entryPath.StartsWith(baseFull, StringComparison.OrdinalIgnoreCase) Then Continue For

                ' Names can contain subfolders, so the parent directory is created first.
                CreateFolder(FileBrowser.GetParentDirectory(entryPath))

                File.WriteAllBytes(entryPath, ba)
                ' The entry's stored file date becomes the extracted file's last write time.
                SetFileDate(entryPath, p.Date)
            Next
        Catch ex As Exception
            MsgBox("Error: " & ex.Message, MsgBoxStyle.Critical, StringLookup.Resolve("Rŭɭ͒э"))
        Finally
            ReleaseBinRead()
        End Try
    End Sub

    ''' <summary>
    ''' Patches the header in memory: bytes 28-29 get ItemCount + 1, the start-info bytes get the
    ''' writer's current position (where the directory will begin), and bytes 26-27 get the new
    ''' header CRC. It then rewrites the header at offset 0 and returns the writer to the end.
    ''' BitConverter's little-endian bytes are stored in reverse to get big-endian, so 3 items at
    ''' position 4096 store 00 04 and 00 00 10 00.
    ''' </summary>
    Private Sub WriteHeadStartInfo(ByVal HeadData As Byte(), ByVal ItemCount As Integer)
        Dim StartInfoOffset As Integer
        Dim BeforePos As Long = bw.BaseStream.Position

        Select Case Ver
            Case VER_9
                StartInfoOffset = V9_HEAD_START_INFO
            Case VER_11
                StartInfoOffset = V11_HEAD_START_INFO
        End Select

        'pocet suborov
        Dim ba() As Byte = BitConverter.GetBytes(CUShort(ItemCount + 1))
        HeadData(28) = ba(1)
        HeadData(29) = ba(0)
        'ofsset uplneho konca
        ba = BitConverter.GetBytes(BeforePos)
        HeadData(StartInfoOffset) = ba(3)
        HeadData(StartInfoOffset + 1) = ba(2)
        HeadData(StartInfoOffset + 2) = ba(1)
        HeadData(StartInfoOffset + 3) = ba(0)

        Dim crc As Long = GetHeadCrc(HeadData)
        ba = BitConverter.GetBytes(CUShort(crc))
        HeadData(26) = ba(1)
        HeadData(27) = ba(0)

        'vrati sa na zaciatok a zapise hlavicku s opravenymi udajmi
        bw.BaseStream.Position = 0
        bw.Write(HeadData)
        'nastavi poziciu writera naspat na koniec
        bw.BaseStream.Position = BeforePos
    End Sub

    ''' <summary>
    ''' Fits a record of add bytes into 0x200-byte directory blocks. Example: last = 480 and add =
    ''' 40 give 520 &gt; 0x1FF, so 32 padding bytes (FE, then zeros) are written, last restarts at 0
    ''' and ends at 40.
    ''' </summary>
    Private Sub CalcPos(ByRef last As Integer, ByVal add As Integer)
        Dim newpos As Integer = last + add

        ' Because the test is > 0x1FF, a record that would end exactly on the block's last byte is
        ' also moved to a new block.
        If newpos > &H1FF Then
            Dim skip As Integer = &H200 - last
            If skip > 0 Then
                Dim ba(skip - 1) As Byte
                ' With only one byte left, no 0xFE marker is written; LoadData moves on anyway
                ' once pos reaches 0x1FF.
                If skip > 1 Then ba(0) = &HFE
                bw.Write(ba)
            End If
            last = 0
        End If

        last += add
    End Sub

    'zapise info o polozke
    Private Sub WriteHeader(ByRef q As Globals.ListItemData)
        Dim skip As Integer

        If Ver = VER_11 Then
            skip = V11_SKIP
        Else
            skip = V9_SKIP
        End If

        skip += q.Name.Length - 1

        ' Dim ba(skip) has skip + 1 elements, i.e. SKIP + name length, e.g. 29 + 8 = 37 bytes for
        ' V9.
        Dim ba(skip) As Byte
        ba(0) = &HFF
        ' The name length must fit in one byte, or the conversion throws.
        ba(1) = CType(q.Name.Length, Byte)

        skip = q.Name.Length - 1

        Dim fn() As Byte = Text.Encoding.ASCII.GetBytes(q.Name)
        Dim c As Integer = 2

        ' nazov suboru
        For i As Integer = 0 To skip
            ba(c) = fn(i)
            c += 1
        Next

        Dim crcpos As Integer = c

        If Ver = VER_11 Then
            c += 6
        Else
            c += 2
        End If

        'ulozenie offsetu a velkosti suboru v archive
        Dim ob() As Byte = BitConverter.GetBytes(q.OfsNew)

        ba(c) = ob(3)
        ba(c + 1) = ob(2)
        ba(c + 2) = ob(1)
        ba(c + 3) = ob(0)

        Dim ub() As Byte = BitConverter.GetBytes(q.Size)

        ba(c + 5) = ub(3)
        ba(c + 6) = ub(2)
        ba(c + 7) = ub(1)
        ba(c + 8) = ub(0)

        Dim unixTime As Integer = DateToUnixTime(Now)
        ob = BitConverter.GetBytes(unixTime)

        ba(c + 9) = ob(3)
        ba(c + 10) = ob(2)
        ba(c + 11) = ob(1)
        ba(c + 12) = ob(0)

        unixTime = DateToUnixTime(q.Date)
        ob = BitConverter.GetBytes(unixTime)

        ba(c + 13) = ob(3)
        ba(c + 14) = ob(2)
        ba(c + 15) = ob(1)
        ba(c + 16) = ob(0)

        Dim crc As Integer = GetFileCrc(ba, 0, q.Name.Length)

        ob = BitConverter.GetBytes(crc)

        ba(crcpos) = ob(1)
        ba(crcpos + 1) = ob(0)

        bw.Write(ba)
    End Sub


    'prida subor/y do archivu
    Friend Function CreateArchive(ByVal FilesPath As String) As Boolean
        Dim HeadPosition As Integer
        Dim HeadSize As Integer
        Dim data() As Byte = Nothing
        Dim ba() As Byte = Nothing
        Dim count As Integer
        Dim i As ListViewItem

        Try
            count = Globals.CountSelectedItems(False, True)
            If count = 0 Then Return False

            ' The settings dialog supplies the target file name and the version label. The label
            ' is mapped back to Ver by comparing it with the same strings InitBinRead assigns.
            Dim v As New SettingsForm()
            v.sFile = FilesPath
            If (v.ShowDialog() = DialogResult.Cancel) Then v.Dispose() : Return False

            FileName = v.sFile
            VER_TXT = v.sVer

            Select Case VER_TXT
                Case StringLookup.Resolve("3İ")
                    Ver = VER_11
                Case StringLookup.Resolve("8")
                    Ver = VER_9
            End Select

            v.Dispose()

            Globals.SaveRecentFiles(FileName)

            ' An existing target is deleted only after the user confirms.
            If FileBrowser.FileExistsOrReport(FileName, False) Then
                If MsgBox(FileName & " exists. Overwrite?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question) = MsgBoxResult.No Then Return False
                File.Delete(FileName)
            End If

            If Not CreateWriter(FileName) Then Return False

            Select Case Ver
                Case VER_9
                    HeadSize = 30
                    data = ImageResources.HeadStart_V9
                Case VER_11
                    HeadSize = V11_HEAD_SIZE
                    data = ImageResources.HeadStart_V11
            End Select

            ' The template header is written now and patched later by WriteHeadStartInfo, which
            ' modifies this same data array.
            bw.Write(data)

            HeadSize = 0

            For Each i In Globals.fMain.FileListView.Items
                Dim p As Globals.ListItemData = i.Tag

                If p.Kind = FileBrowser.ItemKind.Up Or Not i.Selected Then Continue For

                ' Each source file gets its own reader, closed right after its bytes are copied;
                ' if a source cannot be opened the method returns False.
                If Not CreateReader(p.FullPath) Then
                    Return False
                End If

                ba = br.ReadBytes(p.Size)
                p.OfsNew = CInt(bw.BaseStream.Position)
                i.Tag = p
                bw.Write(ba)
                HeadSize += 1

                ReleaseBinRead()
            Next

            WriteHeadStartInfo(data, HeadSize)

            For Each i In Globals.fMain.FileListView.Items
                Dim p As Globals.ListItemData = i.Tag

                If p.Kind = FileBrowser.ItemKind.Up Or Not i.Selected Then Continue For

                Dim l As Integer = p.Name.Length
                If Ver = VER_11 Then
                    l += V11_SKIP
                Else
                    l += V9_SKIP
                End If

                CalcPos(HeadPosition, l)
                WriteHeader(p)
            Next

            Select Case Ver
                Case VER_9
                    HeadSize = V9_FOOT_SIZE
                    ba = ImageResources.HeadEnd_V9
                Case VER_11
                    HeadSize = V11_FOOT_SIZE
                    ba = ImageResources.HeadEnd_V11
            End Select

            CalcPos(HeadPosition, HeadSize)
            bw.Write(ba)

            CreateArchive = True
            ' After writing, the view lists the location through FileBrowser.ListDirectory instead
            ' of opening the new archive.
            FileBrowser.ListDirectory(StringLookup.Resolve(""), FileName)

        Catch ex As Exception
            MsgBox("Error: " & ex.Message, MsgBoxStyle.Critical, StringLookup.Resolve("Rŭɭ͒э"))
        Finally
            ReleaseBinRead()
            ReleaseBinWrite()
        End Try
    End Function

    ' vytvorí čítač binárnych dát
    Private Function CreateReader(Optional ByVal path As String = "") As Boolean
        If path = StringLookup.Resolve("") Then
            path = FileName
        End If
        If Not FileBrowser.FileExistsOrReport(path, True) Then
            Return False
        End If

        br = New BinaryReader(File.Open(path, FileMode.Open, FileAccess.Read, FileShare.Read))
        Cursor.Current = Cursors.WaitCursor

        Return True

    End Function

    'vytvori zapisovac do suboru
    Private Function CreateWriter(ByVal path As String) As Boolean
        bw = New BinaryWriter(File.Open(path, FileMode.Create, FileAccess.Write, FileShare.Write))
        Cursor.Current = Cursors.WaitCursor
        Return True
    End Function

    Private Sub ReleaseBinRead()
        If Not br Is Nothing Then br.Close()
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub ReleaseBinWrite()
        If Not bw Is Nothing Then bw.Close()
        Cursor.Current = Cursors.Default
    End Sub


    ''' <summary>
    ''' Errors are shown per file and swallowed, so the extraction loop carries on.
    ''' </summary>
    Private Sub SetFileDate(ByVal Path As String, ByVal Dat As DateTime)
        Try
            File.SetLastWriteTime(Path, Dat)
        Catch ex As Exception
            MsgBox("Error: " & Path & vbCr & ex.Message, MsgBoxStyle.Critical, StringLookup.Resolve("Rŭɭ͒э"))
        End Try

    End Sub

    ''' <summary>
    ''' Creates every missing level of the path; on failure it shows the error and returns False by
    ''' default.
    ''' </summary>
    Private Function CreateFolder(ByRef Path As String) As Boolean
        Try
            Directory.CreateDirectory(Path)
            Return True
        Catch ex As Exception
            MsgBox("Error: " & Path & vbCr & ex.Message, MsgBoxStyle.Critical, StringLookup.Resolve("Rŭɭ͒э"))
        End Try

    End Function

    ''' <summary>
    ''' Estimates unused space by summing the expected layout and subtracting it from FileSize. The
    ''' sum covers the header, each file's data and directory record, the block padding CalcPos
    ''' would add, and the footer. It relies on Ver, FileSize, LibCnt and the list items that
    ''' OpenArchive left.
    ''' </summary>
    Friend Sub ShowSummary()
        Dim HeadSize As Integer
        Dim FooterSize As Integer
        Dim skip As Integer
        Select Case Ver
            Case VER_11
                HeadSize = V11_HEAD_SIZE
                skip = V11_SKIP
                FooterSize = V11_FOOT_SIZE
            Case VER_9
                HeadSize = V9_HEAD_SIZE
                skip = V9_SKIP
                FooterSize = V9_FOOT_SIZE
        End Select

        'vypocet zaplnenosti na strane Size; treba zohladnit koniec, znacky, nezaokruhlenost atd.
        If LibCnt <> 0 Then
            Dim o As Integer

            For Each i As ListViewItem In Globals.fMain.FileListView.Items
                Dim p As Globals.ListItemData = i.Tag

                If p.Kind = FileBrowser.ItemKind.File Then

                    Dim ln As Integer = p.Name.Length
                    Dim nl As Integer = ln + skip

                    ' Same test as CalcPos, since o + nl >= 0x200 equals newpos > 0x1FF; with o =
                    ' 480, a 40-byte record adds 32 bytes of padding.
                    If o + nl >= &H200 Then
                        Dim n As Integer = &H200 - o

                        If n > 0 Then HeadSize += n
                        o = 0

                    End If

                    o += nl

                    HeadSize += ln + skip + p.Size
                End If
            Next
            If o + FooterSize > &H1FF Then
                Dim n As Integer = &H200 - o

                If n > 0 Then HeadSize += n
            End If

            ' Reached only when there are entries; an archive with none counts the header alone.
            HeadSize += FooterSize

        End If

        HeadSize = FileSize - HeadSize

        ' CInt rounds half to even, so 250 unused bytes out of 10000 gives 2.5 and shows as 2.
        Dim pct As Integer = CInt(HeadSize * 100 / FileSize)

        MsgBox("File: " & FileName & vbCr & "Size: " & FileSize.ToString(Globals.FMT_SIZE) & vbCr & "Date: " & FileDate & vbCr & "Version: " & VER_TXT & vbCr & "Code page: " & CPage & vbCr & "Entries: " & LibCnt.ToString(Globals.FMT_SIZE) & vbCr & "Total size: " & LibSize.ToString(Globals.FMT_SIZE) & vbCr & "Unused: " & HeadSize & " bytes, " & pct & StringLookup.Resolve("'Ĩ"), MsgBoxStyle.Information)
    End Sub

    ''' <summary>
    ''' Reads count bytes at absolute position p as ASCII and cuts the text at the first terminator
    ''' taken from StringLookup. Without a terminator all count characters stay; a terminator at
    ''' index 0 yields the same default the fields start with. Moves the shared reader's position.
    ''' </summary>
    Public Function ReadFixedString(ByVal p As Integer, ByVal count As Integer) As String
        br.BaseStream.Position = p
        Dim b() As Byte = br.ReadBytes(count)
        Dim s As String = Text.Encoding.ASCII.GetString(b)

        Dim i As Integer = s.IndexOf(StringLookup.Resolve(ChrW(1)))
        If i > 0 Then
            s = s.Substring(0, i)
        ElseIf i = 0 Then
            s = StringLookup.Resolve("")
        End If
        Return s
    End Function

    ''' <summary>
    ''' Big-endian UInt32. The UI literals keep the arithmetic unsigned, so a first byte of 0x80 or
    ''' more cannot overflow Integer; bytes 00 00 10 00 give 4096.
    ''' </summary>
    Private Function BETo4ByteInt(ByVal a As Byte, ByVal b As Byte, ByVal c As Byte, ByVal d As Byte) As UInt32
        Return a * 16777216UI + b * 65536UI + c * 256UI + d
    End Function


    ''' <summary>
    ''' Big-endian 16-bit value in the range 0..65535.
    ''' </summary>
    Private Function BETo2ByteInt(ByVal a As Byte, ByVal b As Byte) As Integer
        Return a * 256 + b
    End Function

    'prevedie Unix cas na datetime
    Private Function UnixTimeToDate(ByVal a As Byte, ByVal b As Byte, ByVal c As Byte, ByVal d As Byte) As Date
        Dim q As UInt32 = BETo4ByteInt(a, b, c, d)
        Select Case q
            Case 0
                Return Nothing
            Case Is >= &H80000000UI
                Return New Date(662380416000000000)
        End Select

        Dim dt As New Date(1970, 1, 1, 0, 0, 0, DateTimeKind.Utc)
        Return dt.AddSeconds(q).ToLocalTime
    End Function


    ''' <summary>
    ''' Reverses UnixTimeToDate. Dates at or after the fixed date return Integer.MinValue, whose
    ''' big-endian bytes 80 00 00 00 read back as that same date. Local dates are converted to UTC
    ''' first; Unspecified dates are used as UTC.
    ''' </summary>
    Private Function DateToUnixTime(ByVal d As Date) As Integer
        If d >= New Date(662380416000000000) Then
            Return Integer.MinValue
        End If

        If d.Kind = DateTimeKind.Local Then
            d = d.ToUniversalTime()
        End If

        Dim epoch As New Date(1970, 1, 1, 0, 0, 0, DateTimeKind.Utc)
        Return CInt((d - epoch).TotalSeconds)
    End Function
End Class

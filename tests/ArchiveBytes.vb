' Writes an archive of the older version (VER_9) from bytes, laid out as ArchiveFile reads it:
' header, the entries' data, the directory of entries, and the footer.
Friend Module ArchiveBytes
    Friend Function WriteArchive(fileName As String, ParamArray entries As String()) As String
        Crc16.InitCrcTable()
        ' A 38-byte zeroed header comes first; its count, directory position and CRC are filled in
        ' at the end.
        Dim out As New List(Of Byte)(New Byte(37) {})
        out(0) = &HD7 : out(1) = &H7
        Dim offsets As New List(Of Integer)
        ' Each entry's data is its name plus " data": "one.txt" stores 12 bytes, the first of them
        ' at offset 38.
        For Each e In entries
            offsets.Add(out.Count)
            out.AddRange(Text.Encoding.ASCII.GetBytes(e & " data"))
        Next
        Dim dirPos As Integer = out.Count
        For i As Integer = 0 To entries.Length - 1
            Dim name As Byte() = Text.Encoding.ASCII.GetBytes(entries(i))
            ' A record is name.Length + 29 bytes: FF, the name length, the name, two CRC bytes,
            ' then from c the data offset, the size at c + 5 and two fixed values.
            Dim rec(name.Length + 28) As Byte
            rec(0) = &HFF : rec(1) = CByte(name.Length)
            name.CopyTo(rec, 2)
            Dim c As Integer = name.Length + 4
            BigEndian(offsets(i)).CopyTo(rec, c)
            BigEndian(entries(i).Length + 5).CopyTo(rec, c + 5)
            BigEndian(1000000000).CopyTo(rec, c + 9)
            BigEndian(1000000000).CopyTo(rec, c + 13)
            ' The CRC covers the name and the 25 bytes after the CRC field, and is stored high
            ' byte first.
            Dim crc As Integer = Crc16.UpdateCrc(0, rec, 2, name.Length)
            crc = Crc16.UpdateCrc(crc, rec, name.Length + 4, 25)
            rec(name.Length + 2) = CByte(crc >> 8) : rec(name.Length + 3) = CByte(crc And &HFF)
            out.AddRange(rec)
        Next
        out.AddRange(New Byte(29) {})
        Dim head As Byte() = out.ToArray()
        ' Header bytes 28 to 37 hold entries + 1 and the directory position, which are the bytes
        ' the header CRC at 26 and 27 covers.
        head(28) = 0 : head(29) = CByte(entries.Length + 1)
        BigEndian(dirPos).CopyTo(head, 30)
        Dim hcrc As Integer = Crc16.UpdateCrc(0, head, 28, 10)
        head(26) = CByte(hcrc >> 8) : head(27) = CByte(hcrc And &HFF)
        File.WriteAllBytes(fileName, head)
        Return fileName
    End Function

    ''' <summary>
    ''' On a little-endian machine this gives the most significant byte first: 38 becomes 00 00 00
    ''' 26.
    ''' </summary>
    Private Function BigEndian(v As Integer) As Byte()
        Dim b As Byte() = BitConverter.GetBytes(v)
        Array.Reverse(b)
        Return b
    End Function
End Module

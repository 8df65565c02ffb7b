' Maps a string to one of equal length by XORing both bytes of each character with position-based
' values, then returns the interned result.
Namespace Global
Public Class StringLookup
    Public Shared Function Resolve(ByVal text As String) As String
        Dim length As Integer = text.Length
        Dim chars As Char() = New Char(length - 1) {}
        Dim index As Integer = 0

        While index < chars.Length
            Dim current As Char = text(index)

            ' The low byte is XORed with length minus index, so for length 5 the character at
            ' index 0 uses 5.
            Dim lowByte As Byte = CByte((AscW(current) Xor (length - index)) And &HFF)
            Dim highByte As Byte = CByte(((AscW(current) >> 8) Xor index) And &HFF)

            chars(index) = ChrW((CInt(highByte) << 8) Or lowByte)

            index += 1

        End While

        Return String.Intern(New String(chars))
    End Function
End Class
End Namespace

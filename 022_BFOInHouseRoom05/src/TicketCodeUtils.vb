Imports System.Text

Public Module TicketCodeUtils
    ' Base36 alphabet: 0-9 and A-Z
    Private Const CHARS_BASE36 As String = "0123456789ABCDEFGHIJKLMNOPQRSTUVWXYZ"

    ''' <summary>
    ''' Generates a random 8-character ticket code
    ''' Format: [A-Z0-9]{8}
    ''' Examples: A7B3K9M2, P4Z9X1Q8
    ''' </summary>
    ''' <returns>8-character ticket code string</returns>
    ''' <remarks>
    ''' Uses System.Numerics.BigInteger để tránh lỗi overflow khi chuyển đổi
    ''' Guid (128 bit) quá lớn cho các kiểu số nguyên thông thường
    ''' </remarks>
    Public Function GenerateTicketCode() As String
        ' Generate a GUID and use BigInteger to handle large numbers
        Dim g As Guid = Guid.NewGuid()
        Dim bytes() As Byte = g.ToByteArray()

        ' Add a zero byte to the end to ensure positive BigInteger
        ' This prevents potential negative number issues
        Dim extendedBytes(bytes.Length) As Byte
        Array.Copy(bytes, extendedBytes, bytes.Length)
        ' BigInteger reads little-endian two's complement, so a trailing zero byte keeps the
        ' 128-bit value non-negative.
        extendedBytes(bytes.Length) = 0

        ' Convert GUID bytes to BigInteger for unlimited precision
        Dim bigNum As New Numerics.BigInteger(extendedBytes)

        ' Convert to Base36
        Dim sb As New StringBuilder()

        ' Convert BigInteger to Base36 string
        While bigNum > 0
            Dim remainder As Numerics.BigInteger
            bigNum = Numerics.BigInteger.DivRem(bigNum, 36, remainder)
            ' Digits come out least significant first, so each one is inserted at the front.
            sb.Insert(0, CHARS_BASE36(CInt(remainder)))
        End While

        Dim code As String = sb.ToString()

        ' Ensure exactly 8 characters
        If code.Length < 8 Then
            ' Pad with '0' if shorter than 8 (rare case)
            code = code.PadLeft(8, "0"c)
        ElseIf code.Length > 8 Then
            ' Take last 8 characters if longer
            code = code.Substring(code.Length - 8)
        End If

        Return code
    End Function
End Module

Imports System.IO

''' <summary>
''' The standard CRC-32 (reflected polynomial EDB88320, as zlib computes it). The value is
''' returned as a signed Integer, so a CRC with its top bit set is negative, as the server's hex
''' value parses with Int32.Parse.
''' </summary>
Public Class CRC32
    Private Shared ReadOnly table As UInteger() = MakeTable()

    Private Shared Function MakeTable() As UInteger()
        Dim t(255) As UInteger
        For n As UInteger = 0 To 255
            Dim c As UInteger = n
            For k As Integer = 0 To 7
                If (c And 1UI) <> 0 Then c = &HEDB88320UI Xor (c >> 1) Else c = c >> 1
            Next
            t(n) = c
        Next
        Return t
    End Function

    Public Function GetCrc32(ByVal stream As Stream) As Integer
        Dim crc As UInteger = &HFFFFFFFFUI
        Dim buffer(65535) As Byte
        Dim count As Integer = stream.Read(buffer, 0, buffer.Length)
        Do While count > 0
            crc = Update(crc, buffer, count)
            count = stream.Read(buffer, 0, buffer.Length)
        Loop
        Return BitConverter.ToInt32(BitConverter.GetBytes(crc Xor &HFFFFFFFFUI), 0)
    End Function

    Public Function GetCrc32(ByVal data As Byte()) As Integer
        Return GetCrc32(New MemoryStream(data))
    End Function

    Private Shared Function Update(ByVal crc As UInteger, ByVal buffer As Byte(), ByVal count As Integer) As UInteger
        For i As Integer = 0 To count - 1
            crc = table((crc Xor buffer(i)) And &HFFUI) Xor (crc >> 8)
        Next
        Return crc
    End Function
End Class

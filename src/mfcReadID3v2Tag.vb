Imports System.IO
Imports System.Text

''' <summary>
''' Reads the artist (TPE1, TP1 in version 2.2) from the ID3v2 tag at the start of a file.
''' </summary>
Public Class mfcReadID3v2Tag

    Public Shared Function ReadID3v2Tag(ByVal path As String) As mcTrack
        Dim track As New mcTrack
        ' Only the tag is read: its 10-byte header, then the size that the header gives.
        Dim b(9) As Byte
        Using f As FileStream = File.OpenRead(path)
            If f.Read(b, 0, 10) < 10 OrElse Encoding.ASCII.GetString(b, 0, 3) <> "ID3" Then Return track
            ReDim Preserve b(9 + SyncSafe(b, 6))
            f.Read(b, 10, b.Length - 10)
        End Using
        Dim version As Integer = b(3)
        Dim tagEnd As Integer = b.Length
        Dim pos As Integer = 10
        ' Extended header: its size counts itself in 2.4, not in 2.3.
        If (b(5) And &H40) <> 0 Then
            If version = 3 Then pos += 4 + BigEndian(b, pos, 4)
            If version = 4 Then pos += SyncSafe(b, pos)
        End If
        Dim idLength As Integer = If(version = 2, 3, 4)
        Dim headerLength As Integer = If(version = 2, 6, 10)
        Do While pos + headerLength <= tagEnd AndAlso b(pos) <> 0
            Dim id As String = Encoding.ASCII.GetString(b, pos, idLength)
            Dim size As Integer
            If version = 2 Then
                size = BigEndian(b, pos + 3, 3)
            ElseIf version = 4 Then
                size = SyncSafe(b, pos + 4)
            Else
                size = BigEndian(b, pos + 4, 4)
            End If
            pos += headerLength
            If id = "TPE1" Or id = "TP1" Then
                size = Math.Min(size, tagEnd - pos)
                If size > 0 Then track.Artist = DecodeText(b, pos, size)
                Exit Do
            End If
            pos += size
        Loop
        Return track
    End Function

    ''' <summary>
    ''' A text frame: one byte of encoding, then the text, maybe ended by NULs.
    ''' </summary>
    Private Shared Function DecodeText(ByVal b() As Byte, ByVal start As Integer, ByVal size As Integer) As String
        Dim text As String
        Select Case b(start)
            Case 1
                ' UTF-16 with a byte order mark.
                If size >= 3 AndAlso b(start + 1) = &HFE AndAlso b(start + 2) = &HFF Then
                    text = Encoding.BigEndianUnicode.GetString(b, start + 3, size - 3)
                Else
                    text = Encoding.Unicode.GetString(b, start + 3, Math.Max(0, size - 3))
                End If
            Case 2
                text = Encoding.BigEndianUnicode.GetString(b, start + 1, size - 1)
            Case 3
                text = Encoding.UTF8.GetString(b, start + 1, size - 1)
            Case Else
                text = Encoding.GetEncoding(28591).GetString(b, start + 1, size - 1)
        End Select
        Return text.TrimEnd(ChrW(0))
    End Function

    Friend Shared Function SyncSafe(ByVal b() As Byte, ByVal start As Integer) As Integer
        Return (CInt(b(start) And &H7F) << 21) Or (CInt(b(start + 1) And &H7F) << 14) Or (CInt(b(start + 2) And &H7F) << 7) Or (b(start + 3) And &H7F)
    End Function

    Friend Shared Function BigEndian(ByVal b() As Byte, ByVal start As Integer, ByVal count As Integer) As Integer
        Dim value As Integer = 0
        For k As Integer = start To start + count - 1
            value = (value << 8) Or b(k)
        Next
        Return value
    End Function
End Class

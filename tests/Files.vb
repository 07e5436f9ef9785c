Imports System.IO
Imports System.Text

''' <summary>
''' Small audio files and ID3v2 tags, made in code for the tests.
''' </summary>
Public Module Files
    Public Function Write(ByVal folder As String, ByVal name As String, ParamArray parts()() As Byte) As String
        Dim file As String = Path.Combine(folder, name)
        IO.File.WriteAllBytes(file, Join(parts))
        Return file
    End Function

    Public Function Join(ParamArray parts()() As Byte) As Byte()
        Dim all As New MemoryStream
        For Each part As Byte() In parts
            all.Write(part, 0, part.Length)
        Next
        Return all.ToArray()
    End Function

    ''' <summary>
    ''' RIFF/WAVE at a byte rate of 100, with an odd-sized chunk between fmt and data.
    ''' </summary>
    Public Function Wav(ByVal seconds As Integer) As Byte()
        Dim fmt() As Byte = {1, 0, 1, 0, 100, 0, 0, 0, 100, 0, 0, 0, 1, 0, 8, 0}
        Return Join(Ascii("RIFF"), BitConverter.GetBytes(0), Ascii("WAVE"), Ascii("fmt "), BitConverter.GetBytes(fmt.Length), fmt,
                    Ascii("junk"), BitConverter.GetBytes(3), New Byte(3) {}, Ascii("data"), BitConverter.GetBytes(100 * seconds), New Byte(100 * seconds - 1) {})
    End Function

    ''' <summary>
    ''' An ID3v2 tag of the given version around the frames; flags &amp;H40 adds an extended header.
    ''' </summary>
    Public Function Tag(ByVal version As Byte, ByVal flags As Byte, ParamArray frames()() As Byte) As Byte()
        Dim body() As Byte = Join(frames)
        If (flags And &H40) <> 0 Then body = Join(If(version = 3, New Byte() {0, 0, 0, 6, 0, 0, 0, 0, 0, 0}, New Byte() {0, 0, 0, 6, 1, 0}), body)
        Return Join(Ascii("ID3"), New Byte() {version, 0, flags}, SyncSafe(body.Length), body)
    End Function

    ''' <summary>
    ''' One frame: 2.2 has three-letter ids and sizes, 2.4 syncsafe sizes.
    ''' </summary>
    Public Function Frame(ByVal version As Byte, ByVal id As String, ByVal data() As Byte) As Byte()
        Dim size() As Byte = If(version = 4, SyncSafe(data.Length), BitConverter.GetBytes(data.Length).Reverse().ToArray())
        If version = 2 Then Return Join(Ascii(id), size.Skip(1).ToArray(), data)
        Return Join(Ascii(id), size, New Byte(1) {}, data)
    End Function

    ''' <summary>
    ''' A text frame's data: the encoding byte (0 ISO-8859-1, 1 UTF-16 with BOM, 2 UTF-16BE, 3 UTF-8), then the text.
    ''' </summary>
    Public Function Text(ByVal encoding As Byte, ByVal value As String) As Byte()
        Dim coding As Encoding = System.Text.Encoding.GetEncoding({28591, 1200, 1201, 65001}(encoding))
        Return Join({encoding}, If(encoding = 1, coding.GetPreamble(), New Byte() {}), coding.GetBytes(value))
    End Function

    Public Function Ascii(ByVal value As String) As Byte()
        Return Encoding.ASCII.GetBytes(value)
    End Function

    Private Function SyncSafe(ByVal value As Integer) As Byte()
        Return {CByte((value >> 21) And 127), CByte((value >> 14) And 127), CByte((value >> 7) And 127), CByte(value And 127)}
    End Function
End Module

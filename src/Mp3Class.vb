Imports System.IO
Imports System.Text

''' <summary>
''' The play time of an .mp3 (MPEG 1, 2 and 2.5 Layer III) or a .wav file.
''' </summary>
Public Class Mp3Class
    Private seconds As Double = 0

    Private Shared ReadOnly bitratesV1() As Integer = {0, 32, 40, 48, 56, 64, 80, 96, 112, 128, 160, 192, 224, 256, 320}
    Private Shared ReadOnly bitratesV2() As Integer = {0, 8, 16, 24, 32, 40, 48, 56, 64, 80, 96, 112, 128, 144, 160}
    Private Shared ReadOnly sampleRatesV1() As Integer = {44100, 48000, 32000}

    Public Sub New(ByVal path As String)
        Dim b() As Byte = File.ReadAllBytes(path)
        If b.Length >= 12 AndAlso Encoding.ASCII.GetString(b, 0, 4) = "RIFF" AndAlso Encoding.ASCII.GetString(b, 8, 4) = "WAVE" Then
            ReadWave(b)
        Else
            ReadMp3(b)
        End If
    End Sub

    ''' <summary>
    ''' Size of the data chunk over the byte rate of the fmt chunk.
    ''' </summary>
    Private Sub ReadWave(ByVal b() As Byte)
        Dim byteRate As Integer = 0
        Dim pos As Integer = 12
        Do While pos + 8 <= b.Length
            Dim id As String = Encoding.ASCII.GetString(b, pos, 4)
            Dim size As Integer = BitConverter.ToInt32(b, pos + 4)
            If id = "fmt " Then byteRate = BitConverter.ToInt32(b, pos + 16)
            If id = "data" Then
                If byteRate > 0 Then seconds = size / byteRate
                Exit Do
            End If
            ' Chunks are padded to an even size.
            pos += 8 + size + (size And 1)
        Loop
    End Sub

    ''' <summary>
    ''' The first frame gives bitrate and sample rate; a Xing or Info header in it gives the
    ''' frame count.
    ''' </summary>
    Private Sub ReadMp3(ByVal b() As Byte)
        Dim tagSize As Integer = 0
        If b.Length >= 10 AndAlso Encoding.ASCII.GetString(b, 0, 3) = "ID3" Then
            tagSize = 10 + mfcReadID3v2Tag.SyncSafe(b, 6)
            ' A footer repeats the header at the end of the tag.
            If (b(5) And &H10) <> 0 Then tagSize += 10
        End If
        Dim audioBytes As Long = b.Length - tagSize
        If b.Length >= 128 AndAlso Encoding.ASCII.GetString(b, b.Length - 128, 3) = "TAG" Then audioBytes -= 128
        For pos As Integer = tagSize To b.Length - 4
            Dim version As Integer = (b(pos + 1) >> 3) And 3 ' 3 = MPEG 1, 2 = MPEG 2, 0 = MPEG 2.5
            Dim layer As Integer = (b(pos + 1) >> 1) And 3 ' 1 = Layer III
            Dim bitrateIndex As Integer = b(pos + 2) >> 4
            Dim rateIndex As Integer = (b(pos + 2) >> 2) And 3
            If b(pos) = &HFF AndAlso (b(pos + 1) And &HE0) = &HE0 AndAlso version <> 1 AndAlso layer = 1 _
                AndAlso bitrateIndex <> 0 AndAlso bitrateIndex <> 15 AndAlso rateIndex <> 3 Then
                Dim mono As Boolean = (b(pos + 3) >> 6) = 3
                Dim bitrate As Integer = If(version = 3, bitratesV1(bitrateIndex), bitratesV2(bitrateIndex)) * 1000
                Dim sampleRate As Integer = sampleRatesV1(rateIndex) \ If(version = 3, 1, If(version = 2, 2, 4))
                Dim samplesPerFrame As Integer = If(version = 3, 1152, 576)
                ' The Xing header follows the side information.
                Dim xing As Integer = pos + 4 + If(version = 3, If(mono, 17, 32), If(mono, 9, 17))
                Dim marker As String = If(xing + 12 <= b.Length, Encoding.ASCII.GetString(b, xing, 4), "")
                If (marker = "Xing" Or marker = "Info") AndAlso (b(xing + 7) And 1) <> 0 Then
                    seconds = CDbl(mfcReadID3v2Tag.BigEndian(b, xing + 8, 4)) * samplesPerFrame / sampleRate
                Else
                    seconds = audioBytes * 8 / bitrate
                End If
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' The play time as minutes and two-digit seconds: 65 s gives "1:05".
    ''' </summary>
    Public Function GetDurationString() As String
        Dim total As Integer = CInt(Math.Floor(seconds))
        Return String.Format("{0}:{1:00}", total \ 60, total Mod 60)
    End Function
End Class

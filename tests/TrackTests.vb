Imports System.IO
Imports playList
Imports Xunit

''' <summary>
''' Each test gets its own random temporary folder, which Dispose deletes along with its files.
''' </summary>
Public Class TrackTests
    Implements IDisposable

    Private ReadOnly folder As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(folder, True)
    End Sub

    <Fact>
    Public Sub DurationComesFromBitrateXingFramesOrWaveChunks()
        ' MPEG 2 Layer III at 8 kbps, 1000 bytes a second: 64999 audio bytes are 64.999 s once the
        ' ID3v2 tag and the ID3v1 "TAG" are left out.
        Dim tag() As Byte = Files.Tag(3, 0, Files.Frame(3, "TIT2", Files.Text(0, "t")))
        ' MPEG 2, Layer III, bitrate index 1 (8 kbps), mono.
        Dim audio() As Byte = {&HFF, &HF3, &H10, &HC4}
        ' 4 header bytes plus 64995 zeros make 64999, and the closing TAG block is 128 bytes;
        ' GetDurationString floors 64.999 s, so the result is 1:04.
        Dim cbr As String = Files.Write(folder, "cbr.mp3", tag, audio, New Byte(64999 - audio.Length - 1) {}, Files.Ascii("TAG"), New Byte(124) {})
        Assert.Equal("1:04", New Mp3Class(cbr).GetDurationString())
        ' MPEG 1 mono: "Xing" after 17 bytes of side information; 2500 frames x 1152 / 44100 Hz.
        Dim xing As String = Files.Write(folder, "xing.mp3", {&HFF, &HFB, &H90, &HC0}, New Byte(16) {}, Files.Ascii("Xing"), {0, 0, 0, 1, 0, 0, &H9, &HC4}, New Byte(99) {})
        Assert.Equal("1:05", New Mp3Class(xing).GetDurationString())
        ' MPEG 2.5 stereo at 8000 Hz: "Info" after 17 bytes; 1000 frames x 576 / 8000 Hz.
        Dim info As String = Files.Write(folder, "info.mp3", {&HFF, &HE3, &H18, 0}, New Byte(16) {}, Files.Ascii("Info"), {0, 0, 0, 1, 0, 0, &H3, &HE8}, New Byte(99) {})
        ' 1000 x 576 / 8000 is exactly 72 s.
        Assert.Equal("1:12", New Mp3Class(info).GetDurationString())
        ' 12500 data bytes at 100 bytes a second give 125 s.
        Assert.Equal("2:05", New Mp3Class(Files.Write(folder, "long.wav", Files.Wav(125))).GetDurationString())
    End Sub

    <Fact>
    Public Sub ArtistIsReadFromEachTagVersionAndEncoding()
        ' One case per version and encoding: 2.2 after another frame; 2.3 with an extended header,
        ' a BOM and a trailing NUL to trim; 2.4 with an extended header after a 201-byte frame
        ' whose syncsafe size differs from plain big-endian; and UTF-16BE.
        Dim cases = {
            Files.Tag(2, 0, Files.Frame(2, "TT2", Files.Text(0, "x")), Files.Frame(2, "TP1", Files.Text(0, "Café"))),
            Files.Tag(3, &H40, Files.Frame(3, "TPE1", Files.Text(1, "Café" & ChrW(0)))),
            Files.Tag(4, &H40, Files.Frame(4, "TIT2", Files.Text(3, New String("x"c, 200))), Files.Frame(4, "TPE1", Files.Text(3, "Café"))),
            Files.Tag(4, 0, Files.Frame(4, "TPE1", Files.Text(2, "Café")))}
        For Each tagBytes In cases
            Assert.Equal("Café", mfcReadID3v2Tag.ReadID3v2Tag(Files.Write(folder, "a.mp3", tagBytes, New Byte(99) {})).Artist)
        Next
        ' No tag, and a tag without an artist frame, both give an empty artist.
        Assert.Equal("", mfcReadID3v2Tag.ReadID3v2Tag(Files.Write(folder, "none.mp3", New Byte(99) {})).Artist)
        Assert.Equal("", mfcReadID3v2Tag.ReadID3v2Tag(Files.Write(folder, "title.mp3", Files.Tag(3, 0, Files.Frame(3, "TIT2", Files.Text(0, "t"))))).Artist)
    End Sub
End Class

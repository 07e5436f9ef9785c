''' <summary>
''' The tag data of one track; ReadID3v2Tag fills it.
''' </summary>
Public Class mcTrack
    Public Property Artist As String = ""
End Class

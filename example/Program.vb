Imports System.Windows.Forms

Module Program
    ''' <summary>
    ''' A host form with the playlist panel on it.
    ''' </summary>
    Sub Main()
        Dim host As New Form With {.Text = "playList example", .ClientSize = New Drawing.Size(460, 400)}
        host.Controls.Add(New playList.PlayList())
        Application.Run(host)
    End Sub
End Module

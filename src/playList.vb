#Region "Imports"

Imports System.IO

#End Region

Public Class PlayList
    ''' <summary>
    ''' Running track number. GetFiles reloads it from the item count before numbering, and
    ''' newPlaylist resets it to 0; the remove, sort and save loops reuse it as their counter.
    ''' </summary>
    Dim i As Integer = 0
#Region "Variable"
    Public Enum formSize
        SMALL = 0
        MEDIUM = 1
        LARGE = 2
    End Enum
    ''' <summary>
    ''' -1 means no column has been sorted yet, so the first click on any column sorts ascending.
    ''' </summary>
    Private sortColumn As Integer = -1 'var sort by column
    Private CurrentMp3 As Mp3Class 'Make a Mp3 Class
    Private trak As mcTrack 'make a Track class class 
    Private LItem As ListViewItem
    Private gerak As String = "" 'declare string
    Private namafile As String
    Private gerak2 As String = " " 'declare string; one space, so the timer has text to turn before any row scrolls
    Dim cek As Integer = -1 'declare cek integer
    Private state As Boolean = False
    Private lvIndex As Integer
    Private Index As Integer
    Public Property Multiselect As Boolean
    Private bolShuf As Boolean = False
    Private prev As Boolean = False
    Private rev As Boolean = False
    Private flag As Boolean = False
    Private stringPrev As Integer = -1
    Private stringSebelumnya As String
    Private timerInterval As Integer = 100 'nilai default timer untuk lari teks terjadi pada masing masing form
    Private sizePlaylist As formSize = formSize.SMALL
#End Region

#Region "Load Component"

    Private Sub UserControl1_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Me.ListView1.BackColor = Color.White ' set backcolor
        Me.ListView1.BorderStyle = BorderStyle.FixedSingle 'set boder style
        Me.ListView1.MultiSelect = True 'set multiselect item in listview
        Me.ListView1.FullRowSelect = True
        PlaylistSize = sizePlaylist 'set size of usercontrol
        Timer1.Enabled = False 'set timer for mark up scrolling
        Timer1.Interval = timerInterval
    End Sub

    Private Sub btAdd_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btAdd.Click
        GetFiles() 'call function to display code below
    End Sub

    Private Sub GetFiles()
        ' New files are numbered after the existing rows: with 3 rows, two added files get 4 and
        ' 5.
        i = ListView1.Items.Count
        ListView1.BeginUpdate() 'special code
        OpenFileDialog1.Multiselect = True 'special code
        Dim result As DialogResult = OpenFileDialog1.ShowDialog() 'special code
        If result = DialogResult.OK Then 'special code
            Dim Item As String 'make a string
            For Each Item In OpenFileDialog1.FileNames 'loop as long as same with item in openfile dialog
                Dim extension As String = Path.GetExtension(Item) 'extension of the file
                extension = extension.ToLower() 'convert extension to low case because we just handle lowcase input
                ' The extension is lowercased first, so ".MP3" is accepted; other files are
                ' skipped and take no number.
                If Trim(extension) = ".mp3" Or Trim(extension) = ".wav" Then 'condition if extension equal .mp3 or .wav then program running
                    LItem = New ListViewItem 'make a new item
                    CurrentMp3 = New Mp3Class(Item) 'get id3 from class
                    trak = mfcReadID3v2Tag.ReadID3v2Tag(Item) 'add id3

                    i += 1
                    With LItem ' set item and subitem 
                        .SubItems(0).Text = i.ToString 'set no  
                        .SubItems.Add(Path.GetFileNameWithoutExtension(Item)) 'set judul output get from file name 
                        .SubItems.Add(trak.Artist) 'set artis
                        .SubItems.Add(CurrentMp3.GetDurationString()) 'set durataion
                        ' Column 4 holds the full path; getPath, getItem and save read it from
                        ' this position.
                        .SubItems.Add(Item) 'set path file
                    End With
                    ListView1.Items.Add(LItem) 'add items in listview
                End If
            Next
        End If
        ListView1.EndUpdate() 'special code
        ' A width of -2 sizes the column to its header.
        ListView1.Columns(0).Width = -2 'set width of column

    End Sub
#End Region

#Region "Remove"
    Private Sub btRemove_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btRemove.Click
        copot()
    End Sub

    Public Function copot()
        'remove one or more item in listview
        Dim UserConfirm As DialogResult = MessageBox.Show("Are you sure ?", "Remove", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question) 'if confirm as yes that will remove
        ' Only Yes removes items; No and Cancel leave the list unchanged.
        If UserConfirm = Windows.Forms.DialogResult.Yes Then
            ' As before a sort: put the scrolling title back before rows move.
            Try
                ListView1.Items(cek).SubItems(1).Text = stringSebelumnya
            Catch ex As Exception
            End Try
            For Each item As ListViewItem In ListView1.SelectedItems 'loop item as long condition is true means listview1 have selected item more than one
                ' Removing a row raises SelectedIndexChanged, which picks another selected row to
                ' scroll; forget it again before rows move.
                cek = -1
                ListView1.Items.Remove(item) 'remove every item if valid
                i = i - 1
            Next
            ' Renumber so the No column stays equal to position + 1, which the selection handlers
            ' use to find the row.
            For i = 0 To ListView1.Items.Count - 1
                ListView1.Items(i).Text = (i + 1).ToString
            Next
        End If
    End Function
#End Region

#Region "Sort"
    Private Sub listView1_ColumnClick(ByVal sender As Object, ByVal e As ColumnClickEventArgs) Handles ListView1.ColumnClick
        'let user sort list by the clicked column
        Try
            ' Put the original title back into the scrolling row before rows move. When cek is -1
            ' no row is scrolling, and the failed lookup is ignored.
            ListView1.Items(cek).SubItems(1).Text = stringSebelumnya

        Catch ex As Exception
        End Try


        cek = -1
        ' While flag is True, SelectedIndexChanged does nothing; only a click clears it.
        flag = True
        If flag = True Then
            'Determine whether the column is the same as the last column clicked.
            If e.Column <> sortColumn Then
                'Set the sort column to the new column.
                sortColumn = e.Column
                'Set the sort order to ascending by default.
                ListView1.Sorting = SortOrder.Ascending

            Else
                ' Determine what the last sort order was and change it.
                If ListView1.Sorting = SortOrder.Ascending Then
                    ListView1.Sorting = SortOrder.Descending
                Else
                    ListView1.Sorting = SortOrder.Ascending
                End If
            End If

            ' Call the sort method to manually sort.
            ListView1.Sort()
            ' Set the ListViewItemSorter property to a new ListViewItemComparer.
            ListView1.ListViewItemSorter = New ListViewItemComparer(e.Column, ListView1.Sorting)
            ' This runs after the sorter is assigned, because assigning it sorts the items again;
            ' the numbers then match the final order.
            For i = 0 To ListView1.Items.Count - 1
                ListView1.Items(i).Text = (i + 1).ToString

            Next
        End If
    End Sub


#End Region

#Region "Change Font"
    Private Sub ListView1_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ListView1.SelectedIndexChanged
        'Select Listview1 item and font of that item will be changing 
        If Not flag Then 'dimensional to ensure program not running if selected index error
            ' state is only ever set to True, so this block runs on the first selection only.
            If state = False Then 'validate that event wont changing many times
                ' The row index comes from the No text: a row showing "4" is index 3.
                cek = ListView1.SelectedItems(0).Text - 1  'cek variable equal listview selected items
                state = True
                gerak = ListView1.Items(cek).SubItems(1).Text ' gerak equal listview subitem that will change font 
            End If
            Try
                ' Restore the real title of the previous scrolling row before cek moves to the new
                ' selection.
                ListView1.Items(cek).SubItems(1).Text = gerak 'return gerak font to the font before changed

            Catch ex As Exception
            End Try
            ' The timer ticks on the UI thread, so the first tick comes after gerak2 is set below.
            Timer1.Enabled = True
            ' With several rows selected, the last one becomes the scrolling row.
            For Each item As ListViewItem In ListView1.SelectedItems 'loop listview1 item like before, that is more than one 
                gerak = item.SubItems(1).Text 'gerak equal item selected of subitem 
                cek = item.Index 'set cek index of item 
            Next
            ' The padding leaves a gap of spaces between the end of the title and its next pass.
            gerak2 = "     " + gerak + "                                                 "
            stringSebelumnya = gerak
        End If
    End Sub

    Private Sub ListView1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ListView1.Click
        flag = False
        If Not flag Then
            If state = False Then
                cek = ListView1.SelectedItems(0).Text - 1
                state = True
                gerak = ListView1.Items(cek).SubItems(1).Text
            End If
            Try
                ListView1.Items(cek).SubItems(1).Text = gerak

            Catch ex As Exception
            End Try
            Timer1.Enabled = True
            For Each item As ListViewItem In ListView1.SelectedItems
                gerak = item.SubItems(1).Text
                cek = item.Index
            Next
            gerak2 = "     " + gerak + "                                                 "
            stringSebelumnya = gerak
            ' A click ends shuffle and prev/rev mode, so the getters follow the focused item.
            bolShuf = False
            prev = False
            rev = False
        End If
    End Sub

    ''' <summary>
    ''' Rotate the text one character left on each tick: "abc" becomes "bca".
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Timer1.Tick
        Dim newArray() As Char = gerak2.ToCharArray()
        Dim Index As Integer
        Dim temp As Char = newArray(0)
        For Index = 0 To gerak2.Length - 1
            Try
                ' On the last pass Index + 1 is past the end; that error is ignored, and the saved
                ' first character fills the last slot.
                newArray(Index) = newArray(Index + 1)
            Catch ex As Exception
            End Try
        Next Index
        newArray(gerak2.Length - 1) = temp
        gerak2 = New String(newArray)
        Try
            ListView1.Items(cek).SubItems(1).Text = gerak2
        Catch ex As Exception
        End Try
    End Sub

    Private Sub ListView1_MouseLeave(ByVal sender As Object, ByVal e As EventArgs) Handles ListView1.MouseLeave
        ' Scrolling stops with the rotated text still in the row; the next selection or sort
        ' restores the title.
        Timer1.Enabled = False
        ListView1.MultiSelect = True
    End Sub
#End Region

#Region " Code For Playlist"

#Region "Practical "

    Public Function newPlaylist()

        Me.ListView1.Items.Clear()
        i = 0
        cek = -1 'no row scrolls in the new list
    End Function

    Public Function save()
        'save the playlist to a file
        If Me.ListView1.Items.Count = 0 Then
            MsgBox("You can't save it. Playlist is empty !")
        Else

            Dim konten As String = ""
            Dim result As DialogResult = SaveFileDialog1.ShowDialog
            ' Every path except the last is written with a newline after it. The loop stops at
            ' Count - 2, so i ends at Count - 1, the last row: with 3 rows it writes rows 0 and 1,
            ' and i is 2. With 1 row the loop is skipped and i is 0.
            For i = 0 To ListView1.Items.Count - 2 'loop for lets listview1 item save on file
                konten = konten + ListView1.Items(i).SubItems(4).Text & vbNewLine 'content to come in file
            Next
            konten = konten + ListView1.Items(i).SubItems(4).Text 'set a content
            If result = Windows.Forms.DialogResult.OK Then 'if result means we have point to ok button
                ' ".txt" is added to the chosen name; namafile keeps the name without it.
                System.IO.File.WriteAllText(SaveFileDialog1.FileName & ".txt", konten) 'setup content to file

                namafile = SaveFileDialog1.FileName 'remember the file name

            End If
        End If

    End Function

    Public Function getAll() 'get the length of listview1
        Return (ListView1.Items.Count)
    End Function

    Public Function load()

        Dim konten As String = ""
        Dim result As DialogResult = OpenFileDialog1.ShowDialog

        'When user press 'open' button
        If result = Windows.Forms.DialogResult.OK Then

            'Read the playlist file
            konten = System.IO.File.ReadAllText(OpenFileDialog1.FileName)
            ' Clearing also resets i to 0, so loaded tracks are numbered from 1.
            newPlaylist()

            'Declare delimiter 
            Dim lines() As String = konten.Split(New String() {vbCrLf}, StringSplitOptions.None)

            'Starting loop if found newline separator
            For Each line As String In lines

                'Increasing Listview1 subitem number
                'Declare listview and set item & subitem
                i += 1
                LItem = New ListViewItem
                CurrentMp3 = New Mp3Class(line)
                trak = mfcReadID3v2Tag.ReadID3v2Tag(line)
                With LItem
                    .SubItems(0).Text = i.ToString 'set number
                    .SubItems.Add(Path.GetFileNameWithoutExtension(line)) 'set the title of Playlist
                    .SubItems.Add(trak.Artist) 'set Artist
                    .SubItems.Add(CurrentMp3.GetDurationString()) 'set durataion
                    .SubItems.Add(line) 'set Path file
                End With

                ListView1.Items.Add(LItem) 'add item

            Next
        End If
    End Function

    Private Sub ComboBox1_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        e.Handled = True
    End Sub

    Private Sub butShuffle_Click(ByVal sender As Object, ByVal e As EventArgs) Handles butShuffle.Click
        If ListView1.Items.Count > 0 Then
            shuffle()
        Else
            MsgBox("You can't shuffle it. Playlist is empty !")
        End If
    End Sub

    Public Function shuffle()
        bolShuf = True
        prev = False
        rev = False
        If Me.ListView1.FocusedItem IsNot Nothing Then Me.ListView1.FocusedItem.Focused = False 'kode special
        Timer1.Enabled = True
        ' With MultiSelect off, selecting the random row replaces the old selection.
        ListView1.MultiSelect = False
        Dim generator As New System.Random
        ' The upper bound is exclusive, so the index is 0 to Count - 1; there must be at least one
        ' item.
        lvIndex = generator.Next(0, ListView1.Items.Count)
        ListView1.Items(lvIndex).Selected = True
        ListView1.Focus()
        If Me.ListView1.FocusedItem IsNot Nothing Then Me.ListView1.FocusedItem.Focused = True

    End Function
#End Region

#Region "Getter and Setter"
    ''' <summary>
    ''' value must be a valid row index. prev mode makes the getters use this index.
    ''' </summary>
    Public Function setIndexPrev(value As Integer)
        prev = True
        rev = False
        bolShuf = False
        Index = value
        ListView1.MultiSelect = False
        ListView1.Items.Item(value).Selected = True
        ListView1.Focus()
    End Function

    Public Function setIndexRev(value As Integer)
        rev = True
        prev = False
        bolShuf = False
        Index = value
        ListView1.MultiSelect = False
        ListView1.Items.Item(value).Selected = True
        ListView1.Focus()
    End Function

    Public Property IntervalMove As Integer
        Get
            Return timerInterval
        End Get
        Set(value As Integer)
            timerInterval = value
            Timer1.Interval = value
        End Set
    End Property

    ''' <summary>
    ''' Any value other than SMALL or MEDIUM selects the large layout.
    ''' </summary>
    Public Property PlaylistSize As formSize
        Get
            Return sizePlaylist
        End Get
        Set(value As formSize)
            If value = formSize.SMALL Then
                small()
            ElseIf value = formSize.MEDIUM Then
                medium()
            Else
                large()
            End If
            sizePlaylist = value
        End Set
    End Property


    Public Function getPath(ByVal sender As Integer) As String
        Return ListView1.Items(sender).SubItems(4).Text
    End Function


    ''' <summary>
    ''' prev and rev return the stored index and shuffle the random one. Otherwise an item must have
    ''' focus.
    ''' </summary>
    Public Function getIndex()
        If prev Then
            Return Index
        ElseIf rev Then
            Return Index
        ElseIf bolShuf Then
            Return lvIndex
        Else
            Return ListView1.FocusedItem.Index
        End If
    End Function

    Public Function getTitle()
        If getIndex() = cek Then Return stringSebelumnya 'the scrolling row shows turned text, so give its title
        If prev Then
            Return ListView1.Items.Item(Index).SubItems(1).Text
        ElseIf rev Then
            Return ListView1.Items.Item(Index).SubItems(1).Text
        ElseIf bolShuf Then
            Return ListView1.Items.Item(lvIndex).SubItems(1).Text
        Else
            Return ListView1.Items.Item(ListView1.FocusedItem.Index).SubItems(1).Text
        End If
    End Function

    Public Function getItem()
        If prev Then
            Return ListView1.Items.Item(Index).SubItems(4).Text
        ElseIf rev Then
            Return ListView1.Items.Item(Index).SubItems(4).Text
        ElseIf bolShuf Then
            Return ListView1.Items.Item(lvIndex).SubItems(4).Text
        Else
            Return ListView1.Items.Item(ListView1.FocusedItem.Index).SubItems(4).Text
        End If
    End Function

    Public Function listSize() As Integer
        Return Me.ListView1.Items.Count
    End Function

#End Region

#End Region

#Region "Change Size"
    Public Function small()
        Me.Size = New Size(300, 250)
        ListView1.Columns(0).Width = 29
        ListView1.Columns(1).Width = 140
        ListView1.Columns(2).Width = 50
        ListView1.Columns(3).Width = 62
        ' Width 0 hides the path column, but its text is still stored and read.
        ListView1.Columns(4).Width = 0
        ListView1.Size = New Size(300, 190)
        ListView1.Font = New Font("Lucida Sans Unicode", 7, FontStyle.Bold)
    End Function

    Public Function medium()
        Me.Size = New Size(400, 345)
        ListView1.Columns(0).Width = 30
        ListView1.Columns(1).Width = 200
        ListView1.Columns(2).Width = 80
        ListView1.Columns(3).Width = 70
        ListView1.Columns(4).Width = 0
        ListView1.Size = New Size(400, 280)
        ListView1.Font = New Font("Lucida Sans Unicode", 8, FontStyle.Bold)
    End Function

    Public Function large()
        Me.Size = New Size(450, 385)
        ListView1.Columns(0).Width = 30
        ListView1.Columns(1).Width = 220
        ListView1.Columns(2).Width = 100
        ListView1.Columns(3).Width = 80
        ListView1.Columns(4).Width = 0
        ListView1.Size = New Size(450, 320)
        ListView1.Font = New Font("Lucida Sans Unicode", 9, FontStyle.Bold)
    End Function
#End Region

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click
        save()
    End Sub

    Private Sub Button2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button2.Click
        load()
    End Sub

    Private Sub Button3_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button3.Click
        newPlaylist()
    End Sub
End Class

Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The PlayList on a shown form, driven through its buttons and the dialogs they open.
''' </summary>
Public Class PlayListTests
    Implements IDisposable

    ' One folder that stays: Mono's file dialog remembers the last one and fails on a deleted one.
    Private ReadOnly folder As String = Path.Combine(Path.GetTempPath(), "playList-tests")
    ''' <summary>
    ''' The form that hosts the PlayList under test; the tests show it before they drive the
    ''' buttons.
    ''' </summary>
    Private ReadOnly host As New Form
    Private ReadOnly list As New playList.PlayList

    ''' <summary>
    ''' xUnit makes a new instance for each test, so every test gets a fresh host, PlayList and
    ''' emptied folder.
    ''' </summary>
    Public Sub New()
        ' The folder is deleted and made again at the same path, so files from earlier tests are
        ' gone but the path stays the same.
        If Directory.Exists(folder) Then Directory.Delete(folder, True)
        Directory.CreateDirectory(folder)
        host.Controls.Add(list)
        ' Both dialogs start in the test folder.
        list.OpenFileDialog1.InitialDirectory = folder
        list.SaveFileDialog1.InitialDirectory = folder
    End Sub

    ''' <summary>
    ''' Disposing the form also disposes the PlayList added to its controls.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        host.Dispose()
    End Sub

    Private Sub ShowHost()
        host.Show()
        ' DoEvents handles the messages queued by Show before the test acts on the control.
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Runs click; a timer clicks the button on the dialog it opens, after typing the file
    ''' name where one is given. Returns whether a dialog was answered.
    ''' </summary>
    Private Function Answer(ByVal click As Action, ByVal button As String, Optional ByVal fileName As String = Nothing) As Boolean
        Dim answered As Boolean = False
        ' A Windows Forms timer ticks on the UI thread, so it runs inside the modal loop of the
        ' dialog that click opens; every 50 ms it looks again until the dialog is up.
        Dim timer As New Timer With {.Interval = 50}
        AddHandler timer.Tick,
            Sub()
                Dim target As Button = Nothing
                ' The first open form that holds a button with the wanted text is taken as the
                ' dialog.
                For Each dialog As Form In Application.OpenForms
                    Dim all As List(Of Control) = Descendants(dialog)
                    target = all.OfType(Of Button).FirstOrDefault(Function(b) b.Text = button)
                    If target Is Nothing Then Continue For
                    If fileName IsNot Nothing Then
                        ' The file name box is the combo box whose top is nearest the top of the
                        ' "File name:" label; First throws if the dialog has no such label.
                        Dim label As Label = all.OfType(Of Label).First(Function(l) l.Text = "File name:")
                        all.OfType(Of ComboBox).OrderBy(Function(c) Math.Abs(c.Top - label.Top)).First().Text = fileName
                    End If
                    Exit For
                Next
                ' No dialog with that button yet, so the next tick tries again.
                If target Is Nothing Then Return
                ' The timer stops and answered is set before the click, because the click closes
                ' the dialog and hands control back to click.
                timer.Stop()
                answered = True
                target.PerformClick()
            End Sub
        timer.Start()
        ' click blocks while its modal dialog runs and returns once the timer's click has closed
        ' it.
        click()
        timer.Dispose()
        Return answered
    End Function

    Private Shared Function Descendants(ByVal parent As Control) As List(Of Control)
        ' Depth-first: each child comes before all of its own descendants.
        Return parent.Controls.Cast(Of Control).SelectMany(Function(c) {c}.Concat(Descendants(c))).ToList()
    End Function

    ''' <summary>
    ''' Adds .wav files of the given names, one second longer each, through the Add button.
    ''' </summary>
    Private Function AddWaves(ParamArray titles() As String) As String()
        ' The n-th name gets an (n+1)-second wave, so a, b and c last 1, 2 and 3 s (100, 200 and
        ' 300 data bytes at 100 bytes a second).
        Dim paths() As String = titles.Select(Function(t, n) Files.Write(folder, t & ".wav", Files.Wav(n + 1))).ToArray()
        ' All paths go into the file name box at once, each quoted and separated by spaces, so one
        ' Open adds them all.
        Assert.True(Answer(AddressOf list.btAdd.PerformClick, "Open", String.Join(" ", paths.Select(Function(p) """" & p & """"))))
        Return paths
    End Function

    Private Sub Pump(ByVal seconds As Double, ByVal done As Func(Of Boolean))
        Dim timeout As Date = Date.Now.AddSeconds(seconds)
        ' Pumps messages so timers and handlers run; with a done that is always False, it just
        ' waits the full time.
        Do Until done() OrElse Date.Now > timeout
            Application.DoEvents()
        Loop
    End Sub

    Private Function Column(ByVal index As Integer) As String()
        ' One column's texts in row order: 0 number, 1 title, 2 artist, 3 duration, 4 path.
        Return list.ListView1.Items.Cast(Of ListViewItem).Select(Function(item) item.SubItems(index).Text).ToArray()
    End Function

    Private Sub Raise(ByVal name As String, ByVal args As EventArgs)
        ' Calls a protected ListView On method by reflection, which raises the event as a user
        ' action would and runs any handlers attached to it.
        GetType(ListView).GetMethod(name, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(list.ListView1, {args})
    End Sub

    <Fact>
    Public Sub AddListsMp3AndWavFilesAndSkipsOthers()
        ShowHost()
        ' An MPEG 2 Layer III 8 kbps frame header plus zeros: 65000 audio bytes after the tag, at
        ' 1000 bytes a second, give 65 s, shown as 1:05.
        Dim mp3 As String = Files.Write(folder, "Song One.mp3", Files.Tag(3, 0, Files.Frame(3, "TPE1", Files.Text(0, "Singer"))), {&HFF, &HF3, &H10, &HC4}, New Byte(64995) {})
        Dim wav As String = Files.Write(folder, "Wave.WAV", Files.Wav(3))
        Dim other As String = Files.Write(folder, "notes.txt", Files.Ascii("x"))
        ' Three quoted paths go into one Open; the upper-case .WAV is listed and the .txt is not.
        Assert.True(Answer(AddressOf list.btAdd.PerformClick, "Open", String.Format("""{0}"" ""{1}"" ""{2}""", mp3, wav, other)))
        Assert.Equal(2, list.listSize())
        ' The title is the file name without its extension, the artist comes from TPE1, and the
        ' path is the full file path.
        Assert.Equal({"1", "Song One", "Singer", "1:05", mp3}, list.ListView1.Items(0).SubItems.Cast(Of ListViewItem.ListViewSubItem).Select(Function(s) s.Text))
        ' With no ID3 tag the artist is empty.
        Assert.Equal({"2", "Wave", "", "0:03", wav}, list.ListView1.Items(1).SubItems.Cast(Of ListViewItem.ListViewSubItem).Select(Function(s) s.Text))
    End Sub

    <Fact>
    Public Sub NewEmptiesTheListAndNumberingStartsAgain()
        ShowHost()
        AddWaves("a", "b")
        ' Button3 clears the list.
        list.Button3.PerformClick()
        Assert.Equal(0, list.listSize())
        AddWaves("c")
        ' After the clear the next row is numbered 1 again, not 3.
        Assert.Equal({"1"}, Column(0))
    End Sub

    <Fact>
    Public Sub RemoveTakesSelectedRowsAfterYesAndRenumbers()
        ShowHost()
        Dim paths() As String = AddWaves("a", "b", "c")
        list.ListView1.Items(0).Selected = True
        list.ListView1.Items(1).Selected = True
        ' Answering No in the confirmation keeps all three rows.
        Assert.True(Answer(AddressOf list.btRemove.PerformClick, "No"))
        Assert.Equal(paths, Column(4))
        ' Answering Yes removes the two selected rows, and the one left is renumbered 1.
        Assert.True(Answer(AddressOf list.btRemove.PerformClick, "Yes"))
        Assert.Equal({"1"}, Column(0))
        Assert.Equal({paths(2)}, Column(4))
    End Sub

    <Fact>
    Public Sub SaveWritesThePathsToTheNamePlusTxt()
        ShowHost()
        Dim target As String = Path.Combine(folder, "list")
        ' On an empty list Button1 shows a dialog answered with OK, and no file is written.
        Assert.True(Answer(AddressOf list.Button1.PerformClick, "OK"))
        Assert.False(File.Exists(target & ".txt"))
        Dim paths() As String = AddWaves("a", "b", "c")
        ' The save name has no extension, so .txt is added; the paths are joined by CRLF with no
        ' line ending after the last one.
        Assert.True(Answer(AddressOf list.Button1.PerformClick, "Save", target))
        Assert.Equal(String.Join(vbCrLf, paths), File.ReadAllText(target & ".txt"))
    End Sub

    <Fact>
    Public Sub LoadReplacesTheRows()
        ShowHost()
        Dim paths() As String = AddWaves("a", "b", "c")
        Dim saved As String = Files.Write(folder, "saved.txt", Files.Ascii(paths(2) & vbCrLf & paths(0)))
        ' Loading replaces the three rows with the file's two paths in file order, numbered from
        ' 1, with titles and durations read again from the files.
        Assert.True(Answer(AddressOf list.Button2.PerformClick, "Open", saved))
        Assert.Equal({"1", "2"}, Column(0))
        Assert.Equal({"c", "a"}, Column(1))
        Assert.Equal({"0:03", "0:01"}, Column(3))
        Assert.Equal({paths(2), paths(0)}, Column(4))
    End Sub

    <Fact>
    Public Sub ShuffleSelectsOneRowThatTheGettersAnswerFor()
        ShowHost()
        ' Shuffle on an empty list shows a dialog answered with OK and changes nothing.
        Assert.True(Answer(AddressOf list.butShuffle.PerformClick, "OK"))
        Assert.Equal(0, list.listSize())
        Dim paths() As String = AddWaves("a", "b", "c")
        ' After a sort no title scrolls, and the scroll timer runs on nothing.
        Raise("OnColumnClick", New ColumnClickEventArgs(1))
        ' Sorting by title keeps a, b, c in the order they were added, so a row index still
        ' matches paths.
        list.ListView1.Items(0).Selected = True
        list.butShuffle.PerformClick()
        ' Pumping lets pending messages and timers run before the selection is checked.
        Pump(0.3, Function() False)
        Assert.Equal(1, list.ListView1.SelectedItems.Count)
        Dim row As Integer = list.ListView1.SelectedItems(0).Index
        Assert.Equal(row, list.getIndex())
        Assert.Equal(paths(row), list.getItem())
        ' getTitle gives the plain title of the selected row.
        Assert.Equal({"a", "b", "c"}(row), list.getTitle())
    End Sub

    <Fact>
    Public Sub HostCallsAnswerForTheChosenRowUntilAClick()
        ShowHost()
        Dim paths() As String = AddWaves("a", "b", "c")
        ' setIndexPrev and setIndexRev each choose the row that getIndex, getItem and getTitle
        ' report.
        list.setIndexPrev(2)
        Assert.Equal({2, paths(2), "c"}, {list.getIndex(), list.getItem(), list.getTitle()})
        list.setIndexRev(1)
        Assert.Equal({1, paths(1), "b"}, {list.getIndex(), list.getItem(), list.getTitle()})
        list.ListView1.Items(0).Focused = True
        ' A click with row 0 focused moves the getters to row 0.
        Raise("OnClick", EventArgs.Empty)
        Assert.Equal({0, paths(0), "a"}, {list.getIndex(), list.getItem(), list.getTitle()})
        Assert.Equal(paths(1), list.getPath(1))
        ' getAll and listSize both count the rows.
        Assert.Equal(3, list.getAll())
        Assert.Equal(3, list.listSize())
    End Sub

    <Fact>
    Public Sub SelectedTitleScrollsAndComesBack()
        ShowHost()
        AddWaves("abc", "def")
        list.ListView1.Items(0).Selected = True
        ' The scrolling text is the title with 5 spaces before it and 49 after it.
        Dim padded As String = "     abc" & New String(" "c, 49)
        Dim title As ListViewItem.ListViewSubItem = list.ListView1.Items(0).SubItems(1)
        ' Waits up to 5 s for the scroll timer to change the title.
        Pump(5, Function() title.Text <> "abc")
        ' One step moves the first character to the end, so for abc the leading space goes last.
        Assert.Equal(padded.Substring(1) & padded(0), title.Text)
        list.ListView1.Items(0).Focused = True
        ' getTitle still gives the plain title while the title scrolls.
        Assert.Equal("abc", list.getTitle())
        list.ListView1.Items(1).Selected = True
        ' Selecting another row puts the old title back as plain text.
        Assert.Equal("abc", title.Text)
    End Sub

    <Fact>
    Public Sub NoTitleIsLeftBehindByARemovedOrClearedScrollingRow()
        ShowHost()
        AddWaves("a", "b", "c", "d")
        list.ListView1.Items(0).Selected = True
        list.ListView1.Items(2).Selected = True
        ' Removes a and c, the two selected rows.
        Assert.True(Answer(AddressOf list.btRemove.PerformClick, "Yes"))
        list.ListView1.Items(0).Selected = True
        ' The rows left keep their plain titles b and d.
        Assert.Equal({"b", "d"}, Column(1))
        list.Button3.PerformClick()
        AddWaves("d", "e")
        ' After a clear and newly added rows, the titles still read back plain.
        list.ListView1.Items(1).Selected = True
        Assert.Equal({"d", "e"}, Column(1))
    End Sub

    <Fact>
    Public Sub ColumnClickSortsAndASecondClickReverses()
        ShowHost()
        AddWaves("b", "c", "a")
        ' The first click on a column sorts it ascending; numbers are given again by position, so
        ' a, added third, now shows 1.
        Raise("OnColumnClick", New ColumnClickEventArgs(1))
        Assert.Equal({"a", "b", "c"}, Column(1))
        Assert.Equal({"1", "2", "3"}, Column(0))
        ' A second click on the same column reverses the order.
        Raise("OnColumnClick", New ColumnClickEventArgs(1))
        Assert.Equal({"c", "b", "a"}, Column(1))
        ' A different column starts ascending again; durations sort as text, here 0:01, 0:02 and
        ' 0:03 for b, c and a.
        Raise("OnColumnClick", New ColumnClickEventArgs(3))
        Assert.Equal({"b", "c", "a"}, Column(1))
        Assert.Equal({"1", "2", "3"}, Column(0))
    End Sub

    <Fact>
    Public Sub PlaylistSizeGivesItsLayout()
        ' Set before showing; each size value gives a fixed control size.
        list.PlaylistSize = playList.PlayList.formSize.LARGE
        ShowHost()
        Assert.Equal(New Drawing.Size(450, 385), list.Size)
        ' Changing the size on the shown control resizes it at once.
        list.PlaylistSize = playList.PlayList.formSize.SMALL
        Assert.Equal(New Drawing.Size(300, 250), list.Size)
        list.PlaylistSize = playList.PlayList.formSize.MEDIUM
        Assert.Equal(New Drawing.Size(400, 345), list.Size)
    End Sub

    <Fact>
    Public Sub IntervalMoveSetsTheScrollTimer()
        ' IntervalMove sets the scroll timer's interval, both before and after showing.
        list.IntervalMove = 250
        ShowHost()
        Assert.Equal(250, list.Timer1.Interval)
        list.IntervalMove = 40
        Assert.Equal(40, list.Timer1.Interval)
    End Sub
End Class

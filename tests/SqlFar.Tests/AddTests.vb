''' <summary>
''' Checks the three ways files enter an open archive: the Add Files window, dropping files on the
''' contents list, and insert_farray called directly. Each test makes a fresh archive with
''' NewArchive, writes input files with MakeFile, and drives the program inside Answer. It then
''' reads htoc back through Rows and compares the stored flags, sizes and payloads with what
''' ListView1 shows. The last test checks that, with no archive open, both the toolbar's Add and
''' insert_farray refuse with their own message, in that order.
''' </summary>
Public Class AddTests
    Inherits UiTest

    <Fact>
    Public Sub FilesChosenInAddFilesAreStoredRawOrDeflatedAndListed()
        NewArchive("add")
        Dim raw As String = MakeFile("raw.txt", 3000)
        Dim packed As String = MakeFile("packed.txt", 5000)
        ' Each tuple holds the command clicked, the file picked in its dialog, and whether the
        ' compress box is ticked: the toolbar button stores raw and the menu item deflates.
        Dim adds As New List(Of Tuple(Of ToolStripItem, String, Boolean)) From {
            Tuple.Create(Of ToolStripItem, String, Boolean)(Main.ToolStripButton2, raw, False),
            Tuple.Create(Of ToolStripItem, String, Boolean)(Main.AddToThisPofarToolStripMenuItem, packed, True)}
        For Each add In adds
            Answer(Sub() add.Item1.PerformClick())
            Dim win As SqlFar.AddFiles = Window(Of SqlFar.AddFiles)()
            ' The path is quoted, the form Pick expects for names typed into the file dialog.
            Answer(Sub() win.Button1.PerformClick(), Pick(win.OpenFileDialog1, """" & add.Item2 & """"))
            win.CheckBox1.Checked = add.Item3
            Answer(Sub() win.Button2.PerformClick())
            ' Confirms that the window closes itself once Button2 has stored the file.
            Assert.True(win.IsDisposed)
        Next

        ' Rows come back in uid order, so index 0 is the raw file and index 1 the deflated one.
        Dim stored = Rows("SELECT fname, is_compressed, size, zip_size FROM htoc ORDER BY uid")
        Assert.Equal({"raw.txt", "False", "3000", "0"}, stored(0).Select(Function(v) v.ToString()))
        Assert.Equal({"packed.txt", "True", "5000"}, stored(1).Take(3).Select(Function(v) v.ToString()))
        ' A deflated row must keep its original size and have a zip_size between 1 and 4999;
        ' MakeFile's repeating seven-letter text deflates well below 5000 bytes.
        Assert.InRange(CInt(stored(1)(3)), 1, 4999)
        Assert.Equal({"raw.txt", "packed.txt"}, Main.ListView1.Items.Cast(Of ListViewItem)().Select(Function(i) i.Text))
        ' The fifth column of the contents list shows the original size.
        Assert.Equal("3000", Main.ListView1.Items(0).SubItems(4).Text)
        ' The deflate's temporary file goes to the current directory, not to the drive's root.
        Assert.True(File.Exists(Path.Combine(Dir, "sqlfar_tmp_zipper")))
        Assert.Empty(Shown)
    End Sub

    <Fact>
    Public Sub FilesDroppedOnTheContentsListAreStoredThroughDropForm()
        NewArchive("drop")
        Dim files As String() = {MakeFile("one.txt", 10), MakeFile("two.txt", 20)}
        Dim data As New DataObject(DataFormats.FileDrop, files)
        ' Only Copy is allowed, so an Effect of Copy shows the list accepts a file drop.
        Dim enter As New DragEventArgs(data, 0, 0, 0, DragDropEffects.Copy, DragDropEffects.None)
        Raise(Main.ListView1, "OnDragEnter", enter)
        Assert.Equal(DragDropEffects.Copy, enter.Effect)

        Raise(Main.ListView1, "OnDragDrop", New DragEventArgs(data, 0, 0, 0, DragDropEffects.Copy, DragDropEffects.Copy))
        Dim win As SqlFar.DropForm = Window(Of SqlFar.DropForm)()
        ' DropForm lists the full paths in the order they were dropped.
        Assert.Equal(files, win.Listbox1.Items.Cast(Of String)())
        Answer(Sub() win.Button2.PerformClick())

        ' DropForm's Button2 is expected to store both files without deflating them.
        Assert.Equal({"one.txt", "two.txt"}, Rows("SELECT fname FROM htoc WHERE is_compressed = 'False' ORDER BY uid").Select(Function(r) r(0)))
        Assert.Equal(2, Main.ListView1.Items.Count)
        Assert.Empty(Shown)
    End Sub

    <Fact>
    Public Sub AFileThatDeflatesBiggerIsStoredRaw()
        NewArchive("noise")
        ' The random bytes are seeded by the length, so this input is the same on every run.
        Dim noise As String = MakeFile("noise.bin", 2000, random:=True)
        ' Compression is asked for, but the row must end up raw: flag False, zip_size 0, and a
        ' payload equal to the source bytes.
        Store(True, noise)

        Dim row = Rows("SELECT is_compressed, zip_size, payload FROM htoc").Single()
        Assert.Equal("False", row(0))
        Assert.Equal("0", row(1).ToString())
        Assert.Equal(File.ReadAllBytes(noise), DirectCast(row(2), Byte()))
    End Sub

    <Fact>
    Public Sub AddingWithNoArchiveOpenIsRefused()
        Answer(Sub() Main.ToolStripButton2.PerformClick())
        ' Neither path opens the AddFiles window; the two refusal texts must appear in this order.
        Answer(Sub() Main.insert_farray({MakeFile("a.txt", 5)}, False))
        Assert.Null(Window(Of SqlFar.AddFiles)())
        Assert.Equal({"Please Open or Create a Sqlfar before adding files", "Please Create or Open an SqlFar Archive, Before Adding Files"}, Shown)
    End Sub
End Class

''' <summary>
''' Covers creating, opening, extracting from and deleting from archives, reaching each command
''' through every menu item and toolbar button that should act the same. The tests fill archives
''' with Store and check the results in three places: the SQLite tables read through Rows, Form1's
''' lists and title, and the message texts collected in Shown. The extract test edits an htoc row
''' directly before clicking, so the program must handle a stored name it never wrote itself.
''' </summary>
Public Class ArchiveTests
    Inherits UiTest

    <Fact>
    Public Sub NewSqlfarCreatesTheTablesAndTheFirstHistoryRow()
        ' Both commands run in turn on one Form1, so the second creates a new archive while the
        ' first is still open.
        For Each item As ToolStripItem In {Main.AddFilesToolStripMenuItem, Main.ToolStripButton1}
            Dim name As String = Path.Combine(Dir, item.Name)
            Answer(Sub() item.PerformClick(), Pick(Main.SaveFileDialog1, name))

            ' The program must append ".sfr" to the typed name, and the title bar must show the
            ' full path.
            Assert.Equal(name & ".sfr", Main.sqlfar)
            Assert.Equal(Main.sqlfar, Main.Text)
            ' sqlite_sequence is left out because SQLite makes it for its own AUTOINCREMENT
            ' bookkeeping, not as one of the archive's tables.
            Assert.Equal({"attributes", "history", "htoc"}, Rows("SELECT name FROM sqlite_master WHERE type = 'table' AND name <> 'sqlite_sequence' ORDER BY name").Select(Function(r) r(0)))
            Assert.Equal("Creating Sqlfar: " & name & ".sfr Using Sqlfar Version: 0.0.1 SQLITEVer: 1.0.40.0", Rows("SELECT action FROM history").Single()(0))
            ' Cancelling the next New Sqlfar keeps the archive just made open.
            Answer(Sub() item.PerformClick(), Pick(Main.SaveFileDialog1, Nothing))
            Assert.Equal(name & ".sfr", Main.sqlfar)
            Assert.Equal(Main.sqlfar, Main.Text)
        Next
        Assert.Empty(Shown)
    End Sub

    <Fact>
    Public Sub OpenSqlfarListsTheContentsAndTheDetails()
        Dim archive As String = NewArchive("open")
        Store(False, MakeFile("a.txt", 100))
        Store(True, MakeFile("b.txt", 4000))
        ' The uids are read before the reopen and then matched against column 13 of each list
        ' item.
        Dim uids As IEnumerable(Of String) = Rows("SELECT uid FROM htoc ORDER BY uid").Select(Function(r) r(0).ToString())
        For Each item As ToolStripItem In {Main.ToolStripMenuItem1, Main.ToolStripButton3}
            ' Both lists are cleared so that the assertions see only what the open command adds.
            Main.ListView1.Items.Clear()
            Main.ListBox1.Items.Clear()
            Answer(Sub() item.PerformClick(), Pick(Main.OpenFileDialog1, archive))

            Assert.Equal({"a.txt", "b.txt"}, Main.ListView1.Items.Cast(Of ListViewItem)().Select(Function(i) i.Text))
            Assert.Equal(uids, Main.ListView1.Items.Cast(Of ListViewItem)().Select(Function(i) i.SubItems(13).Text))
            Dim details As String() = Main.ListBox1.Items.Cast(Of String)().ToArray()
            Assert.Contains("Total File Count: 2", details)
            Assert.Contains("Compressed File Count: 1", details)
            Assert.Contains(details, Function(d) d.StartsWith("Creation Info: Created... ") AndAlso d.Contains("Creating Sqlfar: " & archive))
        Next
        ' An archive past 2 GB (made so here by a sparse tail) opens too.
        Using fs As New FileStream(archive, FileMode.Open)
            ' The L suffix keeps the shift in Long: 3 << 30 is 3221225472, which an Integer cannot
            ' hold.
            fs.SetLength(3L << 30)
        End Using
        Answer(Sub() Main.ToolStripButton3.PerformClick(), Pick(Main.OpenFileDialog1, archive))
        ' The full size must appear, so the details must not cut the length to 32 bits.
        Assert.Contains("SqlFar File Size: 3221225472 Bytes", Main.ListBox1.Items.Cast(Of String)())
        Assert.Equal(2, Main.ListView1.Items.Count)
        Assert.Empty(Shown)

        ' A 100-byte text file named .sfr is not a database, so opening it must fail with error
        ' 1020.
        Answer(Sub() Main.ToolStripButton3.PerformClick(), Pick(Main.OpenFileDialog1, MakeFile("junk.sfr", 100)))
        Assert.StartsWith("Error: 1020", Shown.First())
    End Sub

    <Fact>
    Public Sub ExtractWritesFilesBackByteForByteAndRefusesNamesLeavingTheFolder()
        NewArchive("extract")
        Dim raw As String = MakeFile("raw.txt", 3000)
        Dim packed As String = MakeFile("packed.txt", 9000)
        ' evil.txt is then renamed in htoc to ..\evil.txt, so extracting it into out would write
        ' into Dir instead.
        Store(False, raw, MakeFile("evil.txt", 10))
        Store(True, packed)
        Rows("UPDATE htoc SET fname = '..\evil.txt' WHERE fname = 'evil.txt'")
        ' Fills ListView2 for the Find tab's extract command, after the rename, so it shows
        ' ..\evil.txt.
        FindFiles("1 = 1")
        ' Each command is paired with the error number it must report when it refuses the name
        ' leaving the folder.
        Dim extracts As New Dictionary(Of ToolStripItem, String) From {
            {Main.ToolStripButton5, "1017"}, {Main.ExtractSelectedFilesFromThisPofarToolStripMenuItem, "1036"},
            {Main.ExtractSelectedFilesToolStripMenuItem, "1018"}, {Main.ExtractSelectedFilesToolStripMenuItem1, "1038"}}
        For Each extract In extracts
            ' Only the 1038 command works on the Find results list.
            Dim list As ListView = If(extract.Value = "1038", Main.ListView2, Main.ListView1)
            ' ListView1 was filled before the rename and ListView2 after it, so both names are
            ' passed to select the tampered row in either list.
            SelectNames(list, "raw.txt", "packed.txt", "evil.txt", "..\evil.txt")
            Dim out As String = Directory.CreateDirectory(Path.Combine(Dir, "out" & extract.Value)).FullName
            ' Clearing here lets Single see only this command's message.
            Shown.Clear()
            Answer(Sub() extract.Key.PerformClick(), Pick(Main.FolderBrowserDialog1, out))

            Assert.Equal(File.ReadAllBytes(raw), File.ReadAllBytes(Path.Combine(out, "raw.txt")))
            Assert.Equal(File.ReadAllBytes(packed), File.ReadAllBytes(Path.Combine(out, "packed.txt")))
            ' Only the two proper names end up in out.
            Assert.Equal({"packed.txt", "raw.txt"}, Directory.GetFiles(out).Select(Function(f) Path.GetFileName(f)).OrderBy(Function(f) f))
            ' ..\evil.txt taken from out would resolve to Dir\evil.txt, which must not exist.
            Assert.False(File.Exists(Path.Combine(Dir, "evil.txt")))
            Assert.StartsWith("Error: " & extract.Value, Shown.Single())
        Next
    End Sub

    <Fact>
    Public Sub CancellingTheToolbarExtractWritesNothing()
        NewArchive("cancel")
        Store(False, MakeFile("kept.txt", 10))
        SelectNames(Main.ListView1, "kept.txt")
        ' Cancelling the folder dialog must write nothing, log no Extract history row and show no
        ' message.
        Answer(Sub() Main.ToolStripButton5.PerformClick(), Pick(Main.FolderBrowserDialog1, Nothing))

        Assert.Empty(Rows("SELECT action FROM history WHERE action LIKE 'Extract%'"))
        Assert.Empty(Shown)
    End Sub

    <Fact>
    Public Sub DeleteRemovesTheSelectedRowsAfterYesAndKeepsThemAfterNo()
        NewArchive("delete")
        ' Each of the four delete commands removes one file, and e.txt must remain at the end.
        Store(False, {"a", "b", "c", "d", "e"}.Select(Function(n) MakeFile(n & ".txt", 10)).ToArray())
        Dim deletes As New Dictionary(Of ToolStripItem, String) From {
            {Main.ToolStripButton4, "a.txt"}, {Main.DeleteSelectedFromThisPofarToolStripMenuItem, "b.txt"},
            {Main.DeleteSelecteToolStripMenuItem, "c.txt"}, {Main.DeleteSelectedFilesToolStripMenuItem, "d.txt"}}
        For Each delete In deletes
            Dim list As ListView = Main.ListView1
            ' The d.txt command is on the Find tab, so its list is filled from a query first.
            If delete.Value = "d.txt" Then
                FindFiles("1 = 1")
                list = Main.ListView2
            End If
            ' No comes first and must keep the row; Yes must then remove it. The name is selected
            ' again before each click.
            For Each choice In {DialogResult.No, DialogResult.Yes}
                SelectNames(list, delete.Value)
                Answer(Sub() delete.Key.PerformClick(), Reply(choice))
                Dim stored As Integer = Rows("SELECT fname FROM htoc WHERE fname = '" & delete.Value & "'").Count
                Assert.Equal(If(choice = DialogResult.No, 1, 0), stored)
            Next
            ' Even the Find tab's delete must refresh the contents list.
            Assert.DoesNotContain(delete.Value, Main.ListView1.Items.Cast(Of ListViewItem)().Select(Function(i) i.Text))
            ' Exactly one history row per file shows that answering No logs nothing.
            Assert.Single(Rows("SELECT action FROM history WHERE action LIKE 'User Deleted File:%" & delete.Value & "'"))
        Next
        Assert.Equal({"e.txt"}, Rows("SELECT fname FROM htoc").Select(Function(r) r(0)))
        ' The confirm prompt must be the only message any delete shows.
        Assert.All(Shown, Sub(text) Assert.StartsWith("Really Delete File(s)?", text))
    End Sub
End Class

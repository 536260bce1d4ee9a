''' <summary>
''' Checks the file query on the Find tab and the history queries on the history tab against a fresh
''' archive. Good queries must fill their list, and bad SQL must clear the list and append the error
''' to the query box. The last test checks the refusal messages and their order when there is no
''' query or no open archive.
''' </summary>
Public Class QueryTests
    Inherits UiTest

    <Fact>
    Public Sub FileQueryListsTheMatchingRowsAndAppendsTheErrorOfBadSql()
        NewArchive("find")
        Store(False, MakeFile("a.txt", 10), MakeFile("b.bin", 20))
        FindFiles("fname like '%.txt'")
        Assert.Equal({"a.txt"}, Main.ListView2.Items.Cast(Of ListViewItem)().Select(Function(i) i.Text))
        ' Column 13 of a result item must hold the row's uid.
        Assert.Equal(Rows("SELECT uid FROM htoc WHERE fname = 'a.txt'").Single()(0).ToString(), Main.ListView2.Items(0).SubItems(13).Text)

        FindFiles("no_such_field = 1")
        Assert.Empty(Main.ListView2.Items)
        Assert.StartsWith("no_such_field = 1" & vbCrLf & "ERROR: ", Main.TextBox1.Text)
        ' The echoed query and CRLF take 19 characters (17 plus 2), so Substring(20) looks for the
        ' field name in the error text itself.
        Assert.Contains("no_such_field", Main.TextBox1.Text.Substring(20))
        Assert.Empty(Shown)
    End Sub

    <Fact>
    Public Sub HistoryQuickFetchListsTheNewestRowsOnceAndHistoryQueryTheSelectedOnes()
        NewArchive("history")
        Store(False, MakeFile("a.txt", 10))
        Main.ComboBox1.SelectedItem = "Show Last 10 Entries"
        ' The expected rows are read before the fetch, so the fetch's own history row is not among
        ' them.
        Dim newest As List(Of String) = Rows("SELECT action FROM history ORDER BY rowid DESC LIMIT 10").Select(Function(r) r(0).ToString()).ToList()
        Answer(Sub() Press(Main.Button2))
        Assert.Equal(newest, Main.ListView3.Items.Cast(Of ListViewItem)().Select(Function(i) i.SubItems(1).Text))
        ' The fetch must log once, and under this wording only.
        Assert.Single(Rows("SELECT action FROM history WHERE action LIKE 'User Quick Fetched History%'"))
        Assert.Empty(Rows("SELECT action FROM history WHERE action LIKE 'User Fetched Quick History%'"))

        Main.TextBox2.Text = "action like 'Creating%'"
        Answer(Sub() Press(Main.Button7))
        ' Only the creation row matches, so exactly one item must be listed.
        Assert.StartsWith("Creating Sqlfar: ", Main.ListView3.Items.Cast(Of ListViewItem)().Single().SubItems(1).Text)

        Main.TextBox2.Text = "no_such_field = 1"
        Answer(Sub() Press(Main.Button7))
        Assert.StartsWith("no_such_field = 1" & vbCrLf & "ERROR: ", Main.TextBox2.Text)
        Assert.Empty(Shown)
    End Sub

    <Fact>
    Public Sub QueriesNeedAQueryAndAnOpenArchive()
        ' The empty query is refused first; after that, every query is refused because no archive
        ' is open, with the four messages in this order.
        FindFiles("")
        FindFiles("1 = 1")
        Answer(Sub() Press(Main.Button2))
        Main.TextBox2.Text = "1 = 1"
        Answer(Sub() Press(Main.Button7))
        Assert.Equal({"You Need to Type In a Query Before Clicking the ""Query"" Button", "Please Open An SqlFar To query against",
                      "A File Must Be Open (Loaded) In Order To Query A File's History", "Please Open An SqlFar To query against"}, Shown)
        ' A refused file query must leave the query box empty.
        Assert.Equal("", Main.TextBox1.Text)
    End Sub
End Class

''' <summary>
''' Starts with no history file and checks the query history from end to end. Queries run from both
''' tabs are listed in the History window and can be sent back into either query box. The list can
''' be saved and reloaded as XML. Exit must save the history so that a new Form1 loads it again.
''' Each step builds on the list the steps before it left.
''' </summary>
Public Class QueryHistoryTests
    Inherits UiTest

    Public Sub New()
        ' Passing Nothing stops UiTest from writing history.xml, so the first show reports the
        ' missing history file.
        MyBase.New(history:=Nothing)
    End Sub

    <Fact>
    Public Sub QueriesAreKeptInTheHistoryWindowAndBetweenRuns()
        Assert.StartsWith("I Can't Load your Personal Query History File", Shown.Single())
        Shown.Clear()
        NewArchive("queries")
        FindFiles("fname like '%.txt'")
        Main.TextBox2.Text = "action like 'Loaded%'"
        Answer(Sub() Press(Main.Button7))
        Answer(Sub() Press(Main.Button6))
        Dim win As SqlFar.History = Window(Of SqlFar.History)()
        ' File queries get a FILE: prefix and history queries a HISTORY: prefix, listed in the
        ' order they ran.
        Dim both As String() = {"FILE: fname like '%.txt'", "HISTORY: action like 'Loaded%'"}
        Assert.Equal(both, win.ListBox1.Items.Cast(Of String)())

        ' Double-click puts a query back into its own box, the buttons into the box they name.
        Dim putBack = Sub(index As Integer, act As Action, box As TextBox, query As String)
                          box.Text = ""
                          win.ListBox1.SelectedIndex = index
                          act()
                          Assert.Equal(query, box.Text)
                      End Sub
        Dim doubleClick As Action = Sub() Raise(win.ListBox1, "OnDoubleClick", EventArgs.Empty)
        putBack(0, doubleClick, Main.TextBox1, "fname like '%.txt'")
        putBack(1, doubleClick, Main.TextBox2, "action like 'Loaded%'")
        ' Button1 always fills TextBox1 and Button3 always fills TextBox2, whichever kind of entry
        ' is selected.
        putBack(1, AddressOf win.Button1.PerformClick, Main.TextBox1, "action like 'Loaded%'")
        putBack(0, AddressOf win.Button3.PerformClick, Main.TextBox2, "fname like '%.txt'")

        ' The name is typed without an extension; the reload below expects saved.xml, so the save
        ' must add it.
        Answer(Sub() win.Button5.PerformClick(), Pick(win.SaveFileDialog1, Path.Combine(Dir, "saved")))
        win.ListBox1.SelectedIndex = 0
        ' Button4 removes the selected entry, leaving only the HISTORY one.
        win.Button4.PerformClick()
        Assert.Equal(both.Skip(1), win.ListBox1.Items.Cast(Of String)())
        Answer(Sub() win.Button6.PerformClick(), Pick(win.OpenFileDialog1, Path.Combine(Dir, "saved.xml")))
        Assert.Equal(both, win.ListBox1.Items.Cast(Of String)())

        ' Exit saves the query history; the next run loads it back.
        Answer(Sub() Main.ExitToolStripMenuItem.PerformClick())
        Assert.True(Main.IsDisposed)
        ' Exit closed Form1 but not the History window, so the test disposes it before a new one
        ' is made.
        win.Dispose()
        ' My.Forms gives a new Form1 once the old one is disposed, and showing it must load
        ' history.xml from History_Dir.
        Dim again As SqlFar.Form1 = SqlFar.My.MyProject.Forms.Form1
        Answer(Sub() again.Show())
        Answer(Sub() Press(again.Button3))
        Assert.Equal(both, Window(Of SqlFar.History)().ListBox1.Items.Cast(Of String)())
        Assert.Empty(Shown)
    End Sub
End Class

''' <summary>
''' Checks that the About box shows the version strings, that the two query help windows list their
''' fields, and that the help file sits next to the program.
''' </summary>
Public Class HelpTests
    Inherits UiTest

    <Fact>
    Public Sub AboutShowsTheVersions()
        Answer(Sub() Main.AboutPofarToolStripMenuItem.PerformClick())
        Dim text As String = Window(Of SqlFar.AboutBox)().Label1.Text
        ' Each version string from ProtocolInfo must appear somewhere in the label.
        For Each version In {SqlFar.ProtocolInfo.SqlfarVer, SqlFar.ProtocolInfo.SqliteVer, SqlFar.ProtocolInfo.NetRuntimeVer}
            Assert.Contains(version, text)
        Next
    End Sub

    <Fact>
    Public Sub QueryHelpWindowsListTheirFields()
        Answer(Sub() Press(Main.Button4))
        Dim fileHelp As String = Window(Of SqlFar.FileQueryHelp)().RichTextBox1.Text
        ' Each htoc field must appear as a "name = " entry in the file query help.
        For Each field In "fname is_compressed is_encrypted is_ro ro_key size zip_size atime mtime ctime verify ver_hash usern groupn env hostname osver orig_dir out_dir uid".Split(" "c)
            Assert.Contains(field & " = ", fileHelp)
        Next
        Assert.Contains("fname like '%.txt'", fileHelp)

        Answer(Sub() Press(Main.Button5))
        Assert.Contains("dtg = Date Time", Window(Of SqlFar.HistoryHelp)().RichTextBox1.Text)
    End Sub

    <Fact>
    Public Sub TheHelpFileLiesWhereShowHelpLooksForIt()
        ' Install_Dir is the folder of the program started, SqlFar.exe's.
        Dim help As String = Path.GetDirectoryName(GetType(SqlFar.Form1).Assembly.Location) & "\SqlFarHelp.CHM"
        Assert.True(File.Exists(help))
        ' Checks the file's first four header bytes as well as its presence, so a file of another
        ' format with the right name fails.
        Assert.Equal("ITSF", Text.Encoding.ASCII.GetString(File.ReadAllBytes(help), 0, 4))
    End Sub
End Class

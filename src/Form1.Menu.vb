Imports System.IO
Imports System.Data.SQLite
Imports System.IO.Compression

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    'This button is used to quick fetch history tables
    Private Sub Button2_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        'Check for a valid query, non-object
        If sqlfar = Nothing Then
            MsgBox("A File Must Be Open (Loaded) In Order To Query A File's History", MsgBoxStyle.OkOnly, "No File Loaded Error")
            Exit Sub
        End If
        Dim m_dbConn As New SQLite.SQLiteConnection
        Try
            ListView3.Items.Clear()
            'Determine the number of entries to grab from history table
            Dim intquick As Integer = 10
            If ComboBox1.Text = "Show Last 10 Entries" Then
                intquick = 10
            ElseIf ComboBox1.Text = "Show Last 25 Entries" Then
                intquick = 25
            ElseIf ComboBox1.Text = "Show Last 50 Entries" Then
                intquick = 50
            ElseIf ComboBox1.Text = "Show Last 75 Entries" Then
                intquick = 75
            ElseIf ComboBox1.Text = "Show Last 100 Entries" Then
                intquick = 100
            ElseIf ComboBox1.Text = "Show Last 150 Entries" Then
                intquick = 150
            ElseIf ComboBox1.Text = "Show Last 400 Entries" Then
                intquick = 400
            ElseIf ComboBox1.Text = "Show Last 650 Entries" Then
                intquick = 650
            ElseIf ComboBox1.Text = "Show Last 1000 Entries" Then
                intquick = 1000
            End If

            'Open sqlite database and fetch the last X history entries
            Dim m_dbCmd As New SQLite.SQLiteCommand
            m_dbConn.ConnectionString = "Data Source=" + sqlfar + ";Version=3;New=False;Compress=False;"
            m_dbConn.Open()
            m_dbCmd = m_dbConn.CreateCommand()
            ' intquick is an Integer, so only digits are appended to LIMIT. rowid desc puts
            ' the newest entries first.
            m_dbCmd.CommandText = "SELECT dtg,action,os,platform,operatingsys,pmem,computername,screenxy,username FROM history order by rowid desc limit " + intquick.ToString
            Dim m_dbReader As SQLite.SQLiteDataReader = m_dbCmd.ExecuteReader()
            With m_dbReader

                If .HasRows Then
                    Dim litemf As ListViewItem
                    While .Read()
                        litemf = New ListViewItem(.Item(0).ToString)
                        litemf.SubItems.Add(.Item(1).ToString)
                        litemf.SubItems.Add(.Item(2).ToString)
                        litemf.SubItems.Add(.Item(3).ToString)
                        litemf.SubItems.Add(.Item(4).ToString)
                        litemf.SubItems.Add(.Item(5).ToString)
                        litemf.SubItems.Add(.Item(6).ToString)
                        litemf.SubItems.Add(.Item(7).ToString)
                        litemf.SubItems.Add(.Item(8).ToString)
                        ListView3.Items.Add(litemf)
                    End While
                End If
            End With
            m_dbConn.Close()
            ' The action is logged only after the connection is closed.
            update_hist("User Quick Fetched History From : " + sqlfar.ToString())
            ToolStripStatusLabel1.Text = "User Quick Fetched History From : " + sqlfar.ToString()
            'End of The History Table Fetch
        Catch ex As Exception
            m_dbConn.Close()
            ' Errors only show a message; the column resize below still runs.
            MsgBox("Error: 1032, Error Fetching History Table ", MsgBoxStyle.OkOnly, "SqlFar Error")
        End Try
        Dim c As ColumnHeader
        For Each c In Me.ListView3.Columns
            ' A width of -2 asks the list view to size each column to its header text.
            c.Width = -2
        Next
    End Sub
    'Menu Item is responsible for opening a sqlfar
    Private Sub ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem1.Click
        Try
            'Before a new sqlfar is opened, clear everything out to make sure that
            'There is no erroneous information left in in the last open sqlfar
            ListView1.Items.Clear()
            ListView2.Items.Clear()
            ListView3.Items.Clear()
            ListBox1.Items.Clear()
            TabControl1.TabPages(0).Show()
            With OpenFileDialog1
                .Title = "Open Existing Sqlfar"
                .Filter = "All files (*.*)|*.*"
                ' This second assignment replaces the first, so only *.sfr files are offered.
                .Filter = "All Sqlfar (*.sfr)|*.sfr" 'Only want to deal with sqlfar files
                .FilterIndex = 1
            End With
            If (OpenFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK) Then
                sqlfar = OpenFileDialog1.FileName
                ' sqlfar is set before loading, so every later handler works against this
                ' file.
                open_sqlfar(sqlfar)
            End If
        Catch ex As Exception
            MsgBox("Error: 1033, Error Clearing User Interface ", MsgBoxStyle.OkOnly, "SqlFar Error")
        End Try
    End Sub
    ''''''''''''''''
    '''''End of Code For Opening A New Sqlfar Container
    '''''''''''''

    'This routine handles adding files to an existing sqlfar database file
    Private Sub AddToThisPofarToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddToThisPofarToolStripMenuItem.Click
        Try
            ' Before adding anything to sqlfar, check to make sure there is an open file
            ' if the current sqlfar variable is set to nothing then there is nothing open
            If sqlfar = Nothing Then
                MsgBox("Please Open or Create a Sqlfar before adding files", MsgBoxStyle.OkOnly)
                Exit Sub
            End If
            'If everything checks out, open the Open File Dialog Box
            TabControl1.TabPages(0).BringToFront()
            TabControl1.TabPages(0).Show()
            Dim addfiles_object As New AddFiles
            ' The window is shown modeless, so this handler returns at once and does not
            ' refresh ListView1.
            addfiles_object.Show()
        Catch ex As Exception
            MsgBox("Error: 1034, Error Trying To Add Files To SqlFar ", MsgBoxStyle.OkOnly, "SqlFar Error")
        End Try


    End Sub
    'Deals with deleting out users selected file. Text version of this functionality = on main file listview
    Private Sub DeleteSelectedFromThisPofarToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteSelectedFromThisPofarToolStripMenuItem.Click
        'Before deleting something from SqlFar, check if there is anything in the listview control
        'if nothing selected in listview, exit
        If ListView1.SelectedItems.Count = 0 Then MsgBox("Nothing Selected, Cannot Delete!", , "Can't Delete When Nothing is Selected") : Exit Sub
        TabControl1.SelectedIndex = 0
        If sqlfar = Nothing Then
            MsgBox("Please Open or Create a Sqlfar before trying to delete files", MsgBoxStyle.OkOnly)
            Exit Sub
        End If
        Dim SingleMsgBoxResult As Integer
        ' MsgBox returns a MsgBoxResult; it is held as an Integer and compared with the enum
        ' values below.
        SingleMsgBoxResult = MsgBox("Really Delete File(s)? This Action CANNOT Be Undone!", MsgBoxStyle.YesNo, "Making Sure!")
        If SingleMsgBoxResult = MsgBoxResult.No Then
            Exit Sub
        End If
        If SingleMsgBoxResult = MsgBoxResult.Yes Then
            Dim m_dbCmd As New SQLite.SQLiteCommand
            Dim m_dbConn As New SQLite.SQLiteConnection
            'if something is selected, loop through items and delete
            For Each itemr As ListViewItem In Me.ListView1.SelectedItems
                'What is done here is the following, the listview stores a hidden attribute
                'It represents the content value in the database for identification
                'This is needed when doing queries since there is no need for the user
                'to see a bunch of numbers, let alone what the heck they mean
                'So instead the listview displays name and other attributes, but stores the pieces of
                'info remanded needed to do queries against the database
                Dim scleanIt As String = Nothing
                ' Column 13 holds the hidden uid, so every row in ListView1 needs at least 14
                ' subitems. Its Text is the bare uid (ToString differs between .NET and Mono),
                ' which the two replaces below leave as it is.
                Dim sresult As String = itemr.SubItems(13).Text
                scleanIt = Replace(sresult, "}", "")
                sresult = Replace(scleanIt, "ListViewSubItem: {", "")
                Try
                    ' The connection object is reused for each item, and its connection string
                    ' is reassigned while it is closed.
                    m_dbConn.ConnectionString = "Data Source=" + sqlfar + ";Version=3;New=False;Compress=False;"
                    m_dbConn.Open()
                    ' A new command is created for each item, so the @uid parameter from the
                    ' previous item does not carry over.
                    m_dbCmd = m_dbConn.CreateCommand()
                    m_dbCmd.CommandText = "delete from htoc where uid = @uid ;"
                    m_dbCmd.Parameters.AddWithValue("@uid", sresult.ToString())
                    ' This is the number of rows removed. It is 0 when the uid no longer
                    ' exists, and the deletion is still logged as done.
                    m_dbCmd.ExecuteNonQuery()
                    m_dbConn.Close()
                    update_hist("User Deleted File: " + itemr.Text.ToString)
                    ToolStripStatusLabel1.Text = "User Deleted File: " + itemr.Text.ToString
                Catch exc As Exception
                    m_dbConn.Close()
                    update_hist("ERROR Trying To Delete File : " + itemr.Text.ToString)
                    MsgBox("Error: 1035, Error Trying Delete Files From SqlFar (Menu Deletion)", MsgBoxStyle.OkOnly, "SqlFar Error")
                End Try
            Next
        End If
        ' After Deleting Files, reload the current sqlfar to make sure that there
        'is no erroneous content in the listview object
        open_sqlfar(sqlfar)
    End Sub
    'This is used to extract all files selected by the user
    Private Sub ExtractSelectedFilesFromThisPofarToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExtractSelectedFilesFromThisPofarToolStripMenuItem.Click
        'Check to see if users selected anytihng in the sqlfar listview
        If ListView1.SelectedItems.Count = 0 Then MsgBox("Nothing Selected, Cannot Extract!", , "Can't Extract When Nothing is Selected") : Exit Sub
        TabControl1.TabPages(0).Show()
        If sqlfar = Nothing Then
            MsgBox("Please Open or Create a Sqlfar before tyring to extract files", MsgBoxStyle.OkOnly)
            Exit Sub
        End If
        Dim item As ListViewItem
        Dim dest_dir As String = Nothing
        'Open the folder browser dialog so the user can choose what directory to extract to
        ' Cancelling the folder dialog leaves without extracting or logging anything.
        If (FolderBrowserDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK) Then
            dest_dir = FolderBrowserDialog1.SelectedPath
        Else
            Exit Sub
        End If
        'Loop through each item selected, extract from db, decompress if necessary then save
        For Each item In Me.ListView1.SelectedItems
            ' Exact Same Piece of Code Seen Earlier, it just basically deals with
            ' the uid stored in the listview control, used to do lookups against database
            Dim scleanIt As String = Nothing
            ' Same uid reading as in the delete handler: the Text "42" stays "42".
            Dim sresult As String = item.SubItems(13).Text

            'Deal With Replacing Content From The Listview that Is
            'Residual and Not Needed When Grabbing Actual Value
            scleanIt = Replace(sresult, "}", "")
            sresult = Replace(scleanIt, "ListViewSubItem: {", "")
            Dim sname As String = item.Text.ToString
            'This is where the extraction and decompression gets performed
            Dim ssfilename As String = ""
            Dim iscompressed As String = ""
            Dim bytes As Byte() = Nothing
            ' Each file has its own connection and Try, so one failed file does not stop the
            ' rest of the selection.
            Dim m_dbConn As New SQLite.SQLiteConnection
            Try
                Dim lookup_file As String = sname.ToString()
                ' Declare variables used to look into the database
                Dim m_dbCmd As New SQLite.SQLiteCommand
                m_dbConn.ConnectionString = "Data Source=" + sqlfar + ";Version=3;New=False;Compress=False;"
                m_dbConn.Open()
                update_hist("Attempting to Extract Filename: " + lookup_file)
                ToolStripStatusLabel1.Text = "Attempting to Extract Filename: " + lookup_file
                m_dbCmd = m_dbConn.CreateCommand()
                ' Query that grabs the attributes associated with the file. Based on the ID = finames uid
                m_dbCmd.CommandText = "SELECT fname,is_compressed,payload FROM htoc where uid = @uid ;"
                m_dbCmd.Parameters.AddWithValue("@uid", sresult.ToString())
                Dim m_dbReader As SQLite.SQLiteDataReader = m_dbCmd.ExecuteReader() 'Execute the query against the sqlfar
                With m_dbReader
                    If .HasRows Then
                        ' If several rows share a uid, the last one read wins. With no row,
                        ' bytes stays Nothing and the write below fails into the Catch.
                        While .Read()
                            ssfilename = .Item(0) 'Filename
                            iscompressed = .Item(1) 'if file is compressed
                            bytes = .Item(2) ' read in binary information.
                            '^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^
                            'I dont expect most files will have a problem with this size restriction
                            'however, if serious problems come up, instead replace bytes = .Item(2)
                            'With a filestream to stream into memory
                        End While
                    End If
                End With
                ' The connection is closed before any disk writes, so a failed write cannot
                ' leave it open.
                m_dbConn.Close() ' Finished fetching information about the current file.

                Dim outputfile As String = extract_target(dest_dir, ssfilename.ToString())
                ' The flag is compared as text, so only a stored value that reads exactly
                ' "True" triggers decompression.
                If iscompressed = "True" Then
                    'Write bytes into a file
                    Dim tmpfile As String = "x_decomp.tmp"
                    ' The compressed payload is staged in the destination folder under a fixed
                    ' name, and any existing x_decomp.tmp there is overwritten.
                    Using fstr As New FileStream(dest_dir + "\" + tmpfile, FileMode.Create)
                        fstr.Write(bytes, 0, bytes.Length)
                    End Using
                    'Decompress bytes
                    Using strMainfile As New FileStream(outputfile, FileMode.Create, FileAccess.Write, FileShare.None, 4096)
                        Using stra_decomp As New FileStream(dest_dir + "\" + tmpfile, FileMode.Open)
                            ' DeflateStream expects raw deflate data with no gzip header.
                            Using decompressionStream As New DeflateStream(stra_decomp, CompressionMode.Decompress)
                                Dim decompBuffer(4095) As Byte
                                Do
                                    ' Read returns 0 only at the end of the stream; a shorter
                                    ' read is not the end, so only numRead bytes are written
                                    ' each pass.
                                    Dim numRead As Integer = decompressionStream.Read(decompBuffer, 0, 4096)
                                    If numRead = 0 Then Exit Do
                                    strMainfile.Write(decompBuffer, 0, numRead)
                                Loop
                                strMainfile.Flush()
                            End Using
                        End Using
                    End Using
                    ' The staging file is removed only after all three streams have closed.
                    If System.IO.File.Exists(dest_dir + "\" + tmpfile) = True Then
                        System.IO.File.Delete(dest_dir + "\" + tmpfile)
                    End If
                Else
                    Using fstrs As New FileStream(outputfile, FileMode.Create)
                        fstrs.Write(bytes, 0, bytes.Length)
                    End Using
                End If
                update_hist("User Extracted File: " + ssfilename.ToString)
                ToolStripStatusLabel1.Text = "User Extracted File: " + ssfilename.ToString
            Catch exc As Exception
                m_dbConn.Close()
                update_hist("Error While Trying to Extract File (Possibly No Privilages):" + ssfilename.ToString)
                MsgBox("Error: 1036, Error Trying Extract Files From SqlFar (You Probably Do Not Have Write Privilages to the Destination Directory)", MsgBoxStyle.OkOnly, "SqlFar Error")
            End Try
        Next
        ' This is logged even when every file failed.
        update_hist("Finished Extracting Files....")
    End Sub

    'Resolves the destination of an extracted file and keeps it inside the chosen folder
    Private Function extract_target(ByVal folder As String, ByVal name As String) As String
        ' Both paths go through GetFullPath so any ".." segments in the stored name are
        ' resolved before the comparison below.
        Dim basePath As String = Path.GetFullPath(folder)
        ' The trailing separator stops a sibling folder passing the prefix test, e.g. base
        ' C:\out must not accept C:\outside\a.txt.
        If Not basePath.EndsWith(Path.DirectorySeparatorChar.ToString()) Then
            basePath = basePath + Path.DirectorySeparatorChar
        End If
        ' For folder C:\out and name ..\x.txt the result is C:\x.txt, which fails the check
        ' and throws.
        Dim target As String = Path.GetFullPath(folder + "\" + name)
        ' Windows paths ignore case, so the prefix test does too.
        If Not target.StartsWith(basePath, StringComparison.OrdinalIgnoreCase) Then
            ' The caller's per-file Catch turns this into an error message, and the remaining
            ' selected files are still extracted.
            Throw New IOException("File name points outside the destination folder: " + name)
        End If
        Return target
    End Function

    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        Me.Close()
    End Sub
    'This handles displaying the actual history user interface
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        Try
            history_obj.Show()
        Catch exc As Exception
            MsgBox("Error: 1037, Error Displaying the History User Interface ", , "SqlFar Error")
        End Try

    End Sub
    'This handles querying the history table
    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        'Before querying the history table, make sure there is text thats a query in the textbox
        'if not display an error message
        ListView3.Items.Clear()
        Dim squery As String = TextBox2.Text
        If squery = "" Then
            MsgBox("You Need to Type In a Query Before Clicking the ""Query"" Button", , "Query Is Missing")
            Exit Sub
        End If
        ' Here the empty-path test uses "", which matches the Nothing test used in the other
        ' handlers.
        If sqlfar = "" Then
            MsgBox("Please Open An SqlFar To query against", , "No File Open")
            TextBox2.Text = ""
            Exit Sub
        End If

        ' The query text is recorded before it runs, so failed queries are recorded too.
        history_obj.add_item("HISTORY: " + squery)
        ToolStripStatusLabel1.Text = "User Is Querying The History Table"
        Dim m_dbConn As New SQLite.SQLiteConnection
        Try
            ListView3.Items.Clear()
            Dim m_dbCmd As New SQLite.SQLiteCommand
            m_dbConn.ConnectionString = "Data Source=" + sqlfar + ";Version=3;New=False;Compress=False;"
            m_dbConn.Open()
            m_dbCmd = m_dbConn.CreateCommand()
            ' The typed text becomes everything after WHERE, e.g. action like '%Deleted%'.
            m_dbCmd.CommandText = "SELECT dtg,action,os,platform,operatingsys,pmem,computername,screenxy,username FROM history where " + squery.ToString()
            Dim m_dbReader As SQLite.SQLiteDataReader = m_dbCmd.ExecuteReader()
            With m_dbReader
                If .HasRows Then
                    Dim litem As ListViewItem
                    While .Read()
                        litem = New ListViewItem(.Item(0).ToString)
                        litem.SubItems.Add(.Item(1).ToString)
                        litem.SubItems.Add(.Item(2).ToString)
                        litem.SubItems.Add(.Item(3).ToString)
                        litem.SubItems.Add(.Item(4).ToString)
                        litem.SubItems.Add(.Item(5).ToString)
                        litem.SubItems.Add(.Item(6).ToString)
                        litem.SubItems.Add(.Item(7).ToString)
                        litem.SubItems.Add(.Item(8).ToString)
                        ListView3.Items.Add(litem)
                    End While
                End If
            End With
            m_dbConn.Close()
            ToolStripStatusLabel1.Text = "History Query Completed"
            'End Query Process for History Table
            'Clean up the history table after new entries are made
            Dim c As ColumnHeader
            For Each c In Me.ListView3.Columns
                c.Width = -2
            Next
        Catch seqlex As SQLiteException
            m_dbConn.Close()
            Dim strse As String = seqlex.ToString()
            ' The text after the first line feed holds the SQLite message, and it is
            ' appended under the user's query so they can correct it.
            Dim strsp As String() = strse.Split(vbLf)
            Dim str2 As String = strsp(1)
            Dim str3 As String = str2.TrimStart(vbCr)
            str3 = str3.Trim(vbCrLf.ToCharArray())
            TextBox2.Text = TextBox2.Text + vbCrLf + "ERROR: " + str3
        End Try
    End Sub
End Class

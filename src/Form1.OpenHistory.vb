' Loads an SQLite-backed archive into the form and extracts entries from it. Opening a file stores
' its path in the shared sqlfar field, and every query here builds a fresh connection from that
' field. open_sqlfar then fills ListView1 from the htoc table, with each entry's uid as the last
' column, and writes summary lines to ListBox1. Extraction reads that uid back from each selected
' row, fetches the stored payload, inflates it when it is flagged as compressed, and writes it
' under the chosen folder through get_out_path. Loading and extraction also append rows to the
' history table through update_hist, and the first history row supplies the creation info.
Imports System.Data.SQLite
Imports System.IO
Imports System.IO.Compression

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shared dialog that ToolStripButton3 reconfigures before each showing.
    ''' </summary>
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog

    ''' <summary>
    ''' Extracts each selected ListView1 row to a folder the user picks, with one archive query per
    ''' row. A failure on one row is reported and the loop moves on to the next, so one bad entry
    ''' does not stop the rest.
    ''' </summary>
    Private Sub ExtractSelectedFilesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ExtractSelectedFilesToolStripMenuItem.Click
        ' Checked before the folder dialog so the user is not asked for a destination when there
        ' is nothing to write.
        If ListView1.SelectedItems.Count = 0 Then
            MsgBox("Nothing Selected, Cannot Extract!", MsgBoxStyle.OkOnly, "Can't Extract When Nothing is Selected")
            Exit Sub
        End If
        Dim out_dir As String = Nothing
        If FolderBrowserDialog1.ShowDialog() = DialogResult.OK Then
            out_dir = FolderBrowserDialog1.SelectedPath
        Else
            Exit Sub
        End If
        For Each item As ListViewItem In ListView1.SelectedItems
            Dim n As String = Nothing
            ' The uid is the subitem's Text (its ToString differs between .NET and Mono); the two
            ' Replace calls below leave that bare uid as it is. Index 13 must stay the uid column
            ' that open_sqlfar adds last.
            Dim s As String = item.SubItems(13).Text
            Dim uid As String = Nothing
            n = Replace(s, "}", "")
            uid = Replace(n, "ListViewSubItem: {", "")
            Dim entry_name As String = item.Text
            Dim fname As String = ""
            Dim is_comp As String = ""
            Dim payload As Byte() = Nothing
            ' A new connection is made for each item, and the Catch closes it, so a failed item
            ' does not leave the archive open while later items run.
            Dim myConnection = New SQLiteConnection
            Try
                Dim myCommand As New SQLiteCommand
                myConnection.ConnectionString = "Data Source=" & sqlfar & ";Version=3;New=False;Compress=False;"
                myConnection.Open()
                ' update_hist overwrites the status label with its own text, so the label is set
                ' after the call to show the entry name instead.
                update_hist("Attempting to Extract Filename: " & entry_name)
                ToolStripStatusLabel1.Text = "Attempting to Extract Filename: " & entry_name
                myCommand = myConnection.CreateCommand
                ' The uid from the hidden last column, not the displayed name, selects the row;
                ' the parameter passes the uid as a value rather than as SQL text.
                myCommand.CommandText = "SELECT fname,is_compressed,payload FROM htoc where uid = @uid ;"
                myCommand.Parameters.AddWithValue("@uid", uid)
                Dim SQLiteReader As SQLiteDataReader = myCommand.ExecuteReader()
                With SQLiteReader
                    If .HasRows Then
                        ' If several rows share the uid, each Read overwrites the variables and
                        ' the last row wins. If none match, payload stays Nothing, and the write
                        ' below throws into the Catch for this item.
                        Do While .Read()
                            fname = .Item(0)
                            is_comp = .Item(1)
                            payload = .Item(2)
                        Loop
                    End If
                End With
                myConnection.Close()
                ' is_compressed is compared as text, so only the exact string True selects
                ' inflation; any other text, including an empty string, writes the payload as it
                ' is.
                If is_comp = "True" Then
                    ' Compressed bytes are first written to this fixed-name scratch file inside
                    ' the destination folder and then read back through a DeflateStream; each
                    ' compressed item in the loop recreates and overwrites the same file.
                    Dim tfile As String = "x_decomp.tmp"
                    Using fs As New System.IO.FileStream(out_dir & "\" & tfile, IO.FileMode.Create)
                        fs.Write(payload, 0, payload.Length)
                    End Using

                    ' The destination goes through get_out_path, so a stored name that resolves
                    ' outside out_dir raises IOException, which the Catch reports.
                    Using fsOut As IO.FileStream = New IO.FileStream(get_out_path(out_dir, fname.ToString), FileMode.Create, FileAccess.Write, FileShare.None, 4096)
                        Using fsIn As New IO.FileStream(out_dir & "\" & tfile, FileMode.Open)
                            ' DeflateStream expects raw deflate data, with no gzip or zlib header
                            ' in front of it.
                            Using back As New IO.Compression.DeflateStream(fsIn, IO.Compression.CompressionMode.Decompress)
                                Dim byteBuffer(4095) As Byte
                                Dim nCount As Int32
                                Do
                                    ' Read returns 0 only at the end of the inflated data; a
                                    ' shorter nonzero count is written exactly, so the last
                                    ' partial block is not padded.
                                    nCount = back.Read(byteBuffer, 0, 4096)
                                    If nCount = 0 Then Exit Do Else fsOut.Write(byteBuffer, 0, nCount)
                                Loop
                                fsOut.Flush()
                            End Using
                        End Using
                    End Using
                    ' Runs after the Using blocks have closed all three streams; deleting while
                    ' fsIn was still open would fail.
                    If System.IO.File.Exists(out_dir & "\" & tfile) Then
                        System.IO.File.Delete(out_dir & "\" & tfile)
                    End If
                Else
                    Using fs As New System.IO.FileStream(get_out_path(out_dir, fname), IO.FileMode.Create)
                        fs.Write(payload, 0, payload.Length)
                    End Using
                End If
                update_hist("Extract Success of Filename: " & fname)
                ToolStripStatusLabel1.Text = "Extract Success of Filename: " & fname
            Catch ex As Exception
                myConnection.Close()
                update_hist("Error While Trying to Extract File (Possibly No Privilages):" & fname.ToString)
                MsgBox("Error: 1018, Error While Extracting Files From Context Menu (You Probably Do Not Have Write Privilages to the Destination Directory) ", MsgBoxStyle.OkOnly, "SqlFar Error")
            End Try
        Next
        ToolStripStatusLabel1.Text = "Finished Extracting Files...."
        update_hist("Finished Extracting Files....")
    End Sub

    ''' <summary>
    ''' Builds the output path for a stored name and rejects any name that escapes base_dir.
    ''' GetFullPath collapses . and .. segments before the prefix test. Example: base C:\out with
    ''' name ..\x.txt gives C:\x.txt, which does not start with C:\out\, so it throws; name
    ''' sub\a.txt gives C:\out\sub\a.txt and passes. The trailing separator on root keeps a sibling
    ''' such as C:\outside from matching C:\out.
    ''' </summary>
    Private Function get_out_path(ByVal base_dir As String, ByVal name As String) As String
        Dim root As String = Path.GetFullPath(base_dir)
        If Not root.EndsWith(Path.DirectorySeparatorChar.ToString) Then
            root = root & Path.DirectorySeparatorChar
        End If
        Dim full As String = Path.GetFullPath(base_dir & "\" & name)
        If Not full.StartsWith(root, StringComparison.OrdinalIgnoreCase) Then
            Throw New IOException("Invalid file name: " & name)
        End If
        Return full
    End Function

    ''' <summary>
    ''' Lets the user pick an archive and stores it in sqlfar before anything else runs, because
    ''' every query and history insert builds its connection from that field. It then clears all
    ''' four lists so rows from a previously opened archive do not remain.
    ''' </summary>
    Private Sub ToolStripButton3_Click(sender As Object, e As EventArgs) Handles ToolStripButton3.Click
        Try
            TabControl1.TabPages.Item(0).Show()
            With OpenFileDialog1
                .Title = "Open Existing Sqlfar"
                .Filter = "All files (*.*)|*.*"
                .Filter = "All Sqlfar (*.sfr)|*.sfr"
                .FilterIndex = 1
            End With
            If OpenFileDialog1.ShowDialog() = DialogResult.OK Then
                sqlfar = OpenFileDialog1.FileName
                ListView1.Items.Clear()
                ListView2.Items.Clear()
                ListView3.Items.Clear()
                ListBox1.Items.Clear()
                open_sqlfar(sqlfar)
            End If
        Catch ex As Exception
            MsgBox("Error: 1019, Error While Opening The File Dialog ", MsgBoxStyle.OkOnly, "SqlFar Error")
        End Try
    End Sub

    ''' <summary>
    ''' Builds the creation summary from the history row with rowid 1, which is read as the record
    ''' written when the archive was made. If the open or the query fails, as with a file that has
    ''' no history table, it shows the not-an-archive message but still returns normally.
    ''' </summary>
    Private Function get_init() As String
        Dim returns As String = Nothing
        Dim myConnection = New SQLiteConnection
        Try
            Dim myCommand As New SQLiteCommand
            myConnection.ConnectionString = "Data Source=" & sqlfar & ";Version=3;New=False;Compress=False;"
            myConnection.Open()
            myCommand = myConnection.CreateCommand
            myCommand.CommandText = "SELECT dtg,action,os,platform,operatingsys,pmem,computername,screenxy,username FROM history where rowid = 1"
            Dim SQLiteReader As SQLiteDataReader = myCommand.ExecuteReader()
            With SQLiteReader
                If .HasRows Then
                    Do While .Read()
                        returns = "Created... " & .Item(0).ToString & " Action: " & .Item(1).ToString & " OS: " & .Item(2).ToString & " Platform: " & .Item(3).ToString & " OSVer: " & .Item(4).ToString & " PMEM: " & .Item(5).ToString & " Hostname: " & .Item(6).ToString & " Screen: " & .Item(7).ToString & " Username: " & .Item(8).ToString
                    Loop
                End If
            End With
            myConnection.Close()
        Catch ex As Exception
            myConnection.Close()
            MsgBox("Error: 1020, Error During Initialization " & vbCrLf & "[This Does Not Look Like an SqlFar Archive!]", MsgBoxStyle.OkOnly, "Not An SqlFar Archive Error!")

        End Try
        ' In VB a string equals Nothing when it is Nothing or empty, so both a missing row and a
        ' failed query get the fallback text.
        If returns = Nothing Then
            returns = "Could Not Retrieve Creation Info..."
        End If
        Return returns
    End Function



    ''' <summary>
    ''' Fills ListView1 with one row per htoc entry and ListBox1 with archive statistics, counting
    ''' entries and flags in the same pass that builds the rows.
    ''' </summary>
    Private Sub open_sqlfar(ByVal infile As String)
        Dim retstring As String = Nothing
        Try
            retstring = get_init()
        Catch ex As Exception
            MsgBox("Error: 1021, Error During SqlFar Initialization ", MsgBoxStyle.OkOnly, "SqlFar Error")
        End Try
        Dim archive_info As FileInfo = New FileInfo(infile)
        ListBox1.Items.Clear()
        Dim tfile_count As Integer = 0
        Dim fsize As Long = archive_info.Length
        Dim compc As Integer = 0
        Dim uncompc As Integer = 0
        Dim encryptc As Integer = 0
        Dim unencryptc As Integer = 0
        Dim myConnection = New SQLiteConnection
        Try
            Me.Text = "Sqlfar: " & sqlfar.ToString
            ListView1.Items.Clear()

            ListBox1.Items.Add("Loaded and Evaluated SqlFar: " & sqlfar.ToString)
            ListBox1.Items.Add("Below is what this File Contains... ")

            update_hist("Loaded SqlFar...")
            ToolStripStatusLabel1.Text = "Loaded SqlFar..."
            Dim myCommand As New SQLiteCommand
            myConnection.ConnectionString = "Data Source=" & sqlfar & ";Version=3;New=False;Compress=False;"
            myConnection.Open()
            myCommand = myConnection.CreateCommand
            ' Twenty columns are selected, but only some reach the list. Index 19, the uid,
            ' becomes subitem 13, which the extract handler reads back.
            myCommand.CommandText = "SELECT fname,is_compressed, is_encrypted,is_ro,ro_key,size,zip_size,atime,mtime,ctime,verify,ver_hash,usern,groupn,env,hostname,osver,orig_dir,out_dir,uid from htoc"
            Dim SQLiteReader As SQLiteDataReader = myCommand.ExecuteReader()
            With SQLiteReader
                If .HasRows Then
                    Do While .Read()
                        tfile_count = tfile_count + 1
                        Dim lvi1 = New ListViewItem(.Item(0).ToString)
                        lvi1.SubItems.Add(.Item(1).ToString)
                        ' Flags are compared as text, so any text other than True counts toward
                        ' the un- tally, and each entry adds to exactly one count of each pair.
                        If .Item(1) = "True" Then
                            compc = compc + 1
                        Else
                            uncompc = uncompc + 1
                        End If
                        lvi1.SubItems.Add(.Item(2).ToString)
                        If .Item(2) = "True" Then
                            encryptc = encryptc + 1
                        Else
                            unencryptc = unencryptc + 1
                        End If
                        lvi1.SubItems.Add(.Item(3).ToString)
                        ' Index 4 (ro_key) is skipped here, and indexes 10, 11, 14, 15 and 18 are
                        ' skipped later, so subitem positions stop matching reader indexes; the
                        ' columns of ListView1 must follow this order.
                        lvi1.SubItems.Add(.Item(5).ToString)
                        lvi1.SubItems.Add(.Item(6).ToString)
                        lvi1.SubItems.Add(.Item(7).ToString)
                        lvi1.SubItems.Add(.Item(8).ToString)
                        lvi1.SubItems.Add(.Item(9).ToString)
                        lvi1.SubItems.Add(.Item(12).ToString)
                        lvi1.SubItems.Add(.Item(13).ToString)
                        lvi1.SubItems.Add(.Item(16).ToString)
                        lvi1.SubItems.Add(.Item(17).ToString)
                        lvi1.SubItems.Add(.Item(19).ToString)
                        ListView1.Items.Add(lvi1)


                    Loop
                End If
            End With
            myConnection.Close()
            ListBox1.Items.Add("Creation Info: " & retstring.ToString)
            ListBox1.Items.Add("SqlFar File Size: " & fsize.ToString & " Bytes")
            ListBox1.Items.Add("Total File Count: " & tfile_count.ToString)
            ListBox1.Items.Add("Compressed File Count: " & compc.ToString)
            ListBox1.Items.Add("UN-Compressed File Count: " & uncompc.ToString)
            ListBox1.Items.Add("Encrypted File Count: " & encryptc.ToString)
            ListBox1.Items.Add("UN-Encrypted File Count: " & unencryptc.ToString)
            ' These times come from the file system entry for the archive, not from its history
            ' table.
            ListBox1.Items.Add("Created: " & archive_info.CreationTime.ToString)
            ListBox1.Items.Add("Last Accessed: " & archive_info.LastAccessTime.ToString)
            ListBox1.Items.Add("Last Write: " & archive_info.LastWriteTime.ToString)
            ListBox1.Items.Add("Currently Being Accessed By: " & Environment.UserName & " On System Hostname: " & Environment.MachineName.ToString)



            ListBox1.Items.Add("Logging Access: Currently, NO")
            ListBox1.Items.Add("Secure Access is: Currently, OFF! (Fix This!)")
            ListBox1.Items.Add("Histogram Calc: Currently, Off")
            ListBox1.Items.Add("Encryption Type/Rev: Currently, Off")
            ListBox1.Items.Add("SqlFar Attributes: Currently, Not Used/Implemented for Public Distribution [Sorry]")
            ListBox1.Items.Add("Compute Sequencing: Currently, Not Implemented")
            ListBox1.Items.Add("In Process Sequence Statistics: Currently, Not Implemented For This User")
            ListBox1.Items.Add("Track This Archive: Not Implemented (NO_KEY, NO_ROUTE_TO_OWNER)")
            ListBox1.Items.Add("Finished...")
            For Each element As ColumnHeader In ListView1.Columns
                ' A width of -2 tells the ListView to autosize each column to its header text.
                element.Width = -2
            Next
        Catch ex As Exception
            myConnection.Close()
            MsgBox("Error: 1022, Error Displaying SqlFar Initialization ", MsgBoxStyle.OkOnly, "SqlFar Error")
        End Try
    End Sub


    ''' <summary>
    ''' Appends one history row with the action text, a timestamp and details of the current
    ''' machine, screen and user. It opens its own connection on each call and shows failures itself
    ''' rather than throwing, so callers carry on after a failed insert.
    ''' </summary>
    Private Sub update_hist(ByVal indat As String)
        Dim myConnection = New SQLiteConnection
        Try
            ' Stored through DateTime.ToString, so the text format follows the current culture.
            Dim dtg As DateTime = Now()
            Dim myCommand As New SQLiteCommand

            Dim tos As String = My.Computer.Info.OSFullName
            Dim tplatform As String = My.Computer.Info.OSPlatform
            Dim tosv As String = My.Computer.Info.OSVersion
            ' TotalPhysicalMemory is a byte count, converted to text on assignment.
            Dim pmem As String = My.Computer.Info.TotalPhysicalMemory
            Dim thost As String = My.Computer.Name.ToString
            Dim myScreen As Rectangle = My.Computer.Screen.Bounds
            Dim myScreenSize As Size = myScreen.Size
            Dim tscr As String = myScreenSize.ToString
            Dim tusr As String = Environment.UserName


            myConnection.ConnectionString = "Data Source=" & sqlfar & ";Version=3;New=False;Compress=False;"
            myConnection.Open()
            myCommand = myConnection.CreateCommand()
            myCommand.CommandText = "insert into history (dtg,action,os,platform,operatingsys,pmem,computername,screenxy,username) " & "values(@dtg, @action, @os, @platform, @operatingsys, @pmem, @computername, @screenxy, @username);"
            myCommand.Parameters.AddWithValue("@dtg", dtg.ToString)
            myCommand.Parameters.AddWithValue("@action", indat.ToString)
            myCommand.Parameters.AddWithValue("@os", tos.ToString)
            myCommand.Parameters.AddWithValue("@platform", tplatform.ToString)
            myCommand.Parameters.AddWithValue("@operatingsys", tosv.ToString)
            myCommand.Parameters.AddWithValue("@pmem", pmem.ToString)
            myCommand.Parameters.AddWithValue("@computername", thost.ToString)
            myCommand.Parameters.AddWithValue("@screenxy", tscr.ToString)
            myCommand.Parameters.AddWithValue("@username", tusr.ToString)

            myCommand.ExecuteNonQuery()
            myConnection.Close()
            ' Callers that set the status label after this call replace this text.
            ToolStripStatusLabel1.Text = "Updating History Table..."
        Catch ex As Exception
            myConnection.Close()
            MsgBox("Error: 1023, Error While Updating History ", MsgBoxStyle.OkOnly, "SqlFar Error")
        End Try
    End Sub


End Class

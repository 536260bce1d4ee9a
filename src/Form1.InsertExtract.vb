' Moves files into and out of an SQLite archive whose entries are rows of the htoc table, and
' shows them in the form's ListView. insert_farray reads each chosen file, optionally deflates it
' through a temporary file, and inserts one htoc row per file. The row's metadata is bound by
' add_htoc_params and the bytes go in the payload column. Each successful row is mirrored into the
' ListView by update_list, and the archive is reopened once at the end. The extract handler runs
' the other way: it takes the uid of each selected ListView row, reads name, compression flag and
' payload, and writes the file into a chosen folder, inflating it when the flag is "True". Both
' directions need the shared sqlfar path set first, and extract_path keeps every output inside the
' destination.
Imports System.Data.SQLite
Imports System.IO
Imports System.IO.Compression


Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Captured from the current directory when the form is created; the compressed-insert branch
    ''' writes its temporary deflate output here, so that location follows the working directory at
    ''' startup.
    ''' </summary>
    Private AppPath As String = Environment.CurrentDirectory

    ''' <summary>
    ''' Advances once per file during insertion; its Maximum is reset to the file count at the start
    ''' of each batch.
    ''' </summary>
    Friend WithEvents ToolStripProgressBar1 As System.Windows.Forms.ToolStripProgressBar
    ''' <summary>
    ''' Used only by the extract handler to pick the destination folder; cancelling it ends
    ''' extraction before anything is read.
    ''' </summary>
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog

    ''' <summary>
    ''' filez holds full paths and use_compress picks one of two loops. Each file gets its own
    ''' connection and insert, and the per-file Try shows a message and moves on to the next file.
    ''' The progress bar is bumped at the top of each iteration, so it reaches its maximum even when
    ''' some inserts fail.
    ''' </summary>
    Public Sub insert_farray(ByVal filez As String(), ByVal use_compress As Boolean)
        Try

            If sqlfar Is Nothing Then
                MsgBox("Please Create or Open an SqlFar Archive, Before Adding Files")
            Else

                ' Only overwritten in the compressed branch, with the length of the deflated temp
                ' file, which then becomes that entry's zip_size.
                Dim total_size As Integer = 1


                If use_compress = False Then

                    ToolStripStatusLabel1.Text = "Started Adding Files... "
                    update_hist("Started Adding File(s)...")
                    update_hist("Starting Uncompressed Session...")
                    ToolStripProgressBar1.Value = 0
                    Dim pb_max As Integer = filez.Length
                    ToolStripProgressBar1.Maximum = pb_max
                    For Each sfile As String In filez
                        ToolStripProgressBar1.Value += 1
                        Dim short_name As String
                        short_name = StripPath(sfile)
                        ToolStripStatusLabel1.Text = "Adding: " & short_name & "... "
                        update_hist("Adding File Uncompressed: " & short_name)
                        ToolStripStatusLabel1.Text = "Adding File Uncompressed: " & short_name

                        Dim fs As New FileStream(sfile, FileMode.Open, FileAccess.Read)
                        Dim barr As Byte()
                        ' ReDim to Length - 1 gives an array of exactly Length bytes; an empty
                        ' file gives ReDim barr(-1), a zero-length array, and an empty payload is
                        ' inserted.
                        ReDim barr(fs.Length - 1)
                        fs.Read(barr, 0, fs.Length)
                        fs.Close()
                        Dim sqlobj As Sqlfar_Obj
                        sqlobj = New Sqlfar_Obj(sfile)


                        Dim sqlcnx As New SQLiteConnection
                        Try
                            sqlcnx.ConnectionString = "Data Source=" & sqlfar & ";Version=3;New=False;Compress=False;"
                            Dim ins As String = "INSERT INTO htoc(fname,is_compressed, is_encrypted,is_ro,ro_key,size,zip_size,atime,mtime,ctime,verify,ver_hash,usern,groupn,env,hostname,osver,orig_dir,out_dir, payload) VALUES(@fname,@is_compressed,@is_encrypted,@is_ro,@ro_key,@size,@zip_size,@atime,@mtime,@ctime,@verify,@ver_hash,@usern,@groupn,@env,@hostname,@osver,@orig_dir,@out_dir, @image)"
                            Dim cmd As New SQLiteCommand(ins, sqlcnx)
                            ' Uncompressed entries always get "0" as zip_size; @image is bound
                            ' separately below because add_htoc_params never binds the payload.
                            add_htoc_params(cmd, sqlobj, "0")
                            Dim p As New SQLiteParameter("@image")

                            p.Value = barr
                            cmd.Parameters.Add(p)


                            sqlcnx.Open()
                            ' The uid column is not in the insert list, so the statement never
                            ' supplies it.
                            cmd.ExecuteNonQuery()
                            sqlcnx.Close()

                            ' Reached only after the insert succeeds, so the ListView gains a row
                            ' only for entries actually written; the catch path adds none.
                            update_list(sqlobj)
                            update_hist("Finshed Adding File UnCompressed: " & short_name)
                            ToolStripStatusLabel1.Text = "Finshed Adding File UnCompressed: " & short_name

                        Catch ex As Exception
                            ' The success path closes the connection itself, so the catch must
                            ' close it too, or a failed insert leaves it open.
                            sqlcnx.Close()
                            MsgBox("Error: 1013, Error Adding File Uncompressed ", MsgBoxStyle.OkOnly, "SqlFar Error")
                        End Try

                    Next
                Else
                    ToolStripStatusLabel1.Text = "Started Adding Zipped Files... "
                    update_hist("Adding File Compressed Files....")

                    ToolStripProgressBar1.Value = 0
                    Dim pb_max As Integer = filez.Length
                    ToolStripProgressBar1.Maximum = pb_max
                    For Each sfile As String In filez
                        ToolStripProgressBar1.Value += 1
                        Dim short_name As String
                        short_name = StripPath(sfile)

                        ' The same temp path is used for every file; FileMode.Create below
                        ' truncates it, so each iteration overwrites the previous file's
                        ' compressed output.
                        Dim tmpfile As String = AppPath & "\sqlfar_tmp_zipper"
                        ' Create Compressed file 
                        Dim fs1 As New FileStream(sfile, FileMode.Open, FileAccess.Read)
                        ' The source is read twice: fully into barr_1 here, for the original size
                        ' and the fallback payload, and streamed again below into the deflater.
                        Dim barr_1 As Byte()
                        ReDim barr_1(fs1.Length - 1)
                        fs1.Read(barr_1, 0, fs1.Length)
                        fs1.Close()

                        Dim hold_origsize As Integer = barr_1.Length

                        ' Opened only after fs1 is closed, so FileShare.None does not collide with
                        ' the earlier read of the same file.
                        Using infile As FileStream = New FileStream(sfile, FileMode.Open, FileAccess.Read, FileShare.None, 4096)
                            ' Create output file stream and initialize deflater stream
                            Using outfile As FileStream = New FileStream(tmpfile, FileMode.Create)
                                ' The nested Using blocks dispose the DeflateStream before
                                ' outfile, so the final compressed block is written before the
                                ' temp file is closed and read back below.
                                Using deflateStream As New DeflateStream(outfile, CompressionMode.Compress)

                                    Dim buffer As Byte() = New Byte(4095) {}
                                    Dim bytesRead As Integer

                                    Do
                                        ' Get next bytes from source file
                                        bytesRead = infile.Read(buffer, 0, buffer.Length)

                                        If bytesRead = 0 Then
                                            Exit Do
                                        End If

                                        ' Write next bytes to the deflater stream
                                        deflateStream.Write(buffer, 0, bytesRead)
                                    Loop

                                    deflateStream.Flush()

                                End Using
                            End Using
                        End Using
                        ToolStripStatusLabel1.Text = "Adding: " & short_name & "... "
                        update_hist("Adding Compressed File: " & sfile)
                        ToolStripStatusLabel1.Text = "Adding Compressed File: " & sfile


                        Dim fs As New FileStream(tmpfile, FileMode.Open, FileAccess.Read)
                        ' Length of the finished deflate output, used both as the compressed
                        ' payload size and as the recorded zip_size.
                        total_size = fs.Length
                        Dim barr As Byte()
                        ReDim barr(fs.Length - 1)
                        fs.Read(barr, 0, fs.Length)
                        fs.Close()

                        ' Deflate can grow small or already-compressed data. A 1,000-byte file
                        ' that deflates to 1,020 bytes takes this branch and stores the original
                        ' bytes with is_compressed False and zip_size 0. One that deflates to 400
                        ' bytes takes the Else branch, storing the 400 compressed bytes with
                        ' zip_size 400. Equal sizes also go to the compressed branch.
                        If hold_origsize < barr.Length Then

                            Dim sqlobj As Sqlfar_Obj
                            sqlobj = New Sqlfar_Obj(sfile)
                            sqlobj.is_compressed = False
                            sqlobj.zip_size = 0

                            Dim sqlcnx As New SQLiteConnection
                            Try
                                sqlcnx.ConnectionString = "Data Source=" & sqlfar & ";Version=3;New=False;Compress=False;"
                                Dim ins As String = "INSERT INTO htoc(fname,is_compressed, is_encrypted,is_ro,ro_key,size,zip_size,atime,mtime,ctime,verify,ver_hash,usern,groupn,env,hostname,osver,orig_dir,out_dir, payload) VALUES(@fname,@is_compressed,@is_encrypted,@is_ro,@ro_key,@size,@zip_size,@atime,@mtime,@ctime,@verify,@ver_hash,@usern,@groupn,@env,@hostname,@osver,@orig_dir,@out_dir, @image)"
                                Dim cmd As New SQLiteCommand(ins, sqlcnx)
                                ' zip_size was just set to 0, so this binds "0", the same as the
                                ' uncompressed loop.
                                add_htoc_params(cmd, sqlobj, sqlobj.zip_size.ToString)
                                Dim p As New SQLiteParameter("@image")

                                ' Stores barr_1, the original bytes, not the deflated buffer, so
                                ' extraction must treat this row as raw; is_compressed False above
                                ' ensures that.
                                p.Value = barr_1
                                cmd.Parameters.Add(p)


                                sqlcnx.Open()
                                cmd.ExecuteNonQuery()
                                sqlcnx.Close()

                                update_list(sqlobj)
                                update_hist("Finshed Adding File Uncompressed (Compression Failed): " & short_name)
                                ToolStripStatusLabel1.Text = "Finshed Adding File Uncompressed (Compression Failed): " & short_name

                            Catch ex As Exception
                                sqlcnx.Close()
                                MsgBox("Error: 1014, Error Adding File Uncompressed When Compression Failed ", MsgBoxStyle.OkOnly, "SqlFar Error")
                            End Try
                        Else

                            Dim sqlobj As Sqlfar_Obj
                            sqlobj = New Sqlfar_Obj(sfile)
                            ' Bound as Boolean.ToString text, "True", which is the exact string
                            ' the extract handler compares against to decide whether to inflate.
                            sqlobj.is_compressed = True
                            sqlobj.zip_size = total_size


                            Dim sqlcnx As New SQLiteConnection
                            Try
                                sqlcnx.ConnectionString = "Data Source=" & sqlfar & ";Version=3;New=False;Compress=False;"
                                Dim ins As String = "INSERT INTO htoc(fname,is_compressed, is_encrypted,is_ro,ro_key,size,zip_size,atime,mtime,ctime,verify,ver_hash,usern,groupn,env,hostname,osver,orig_dir,out_dir, payload) VALUES(@fname,@is_compressed,@is_encrypted,@is_ro,@ro_key,@size,@zip_size,@atime,@mtime,@ctime,@verify,@ver_hash,@usern,@groupn,@env,@hostname,@osver,@orig_dir,@out_dir, @image)"
                                Dim cmd As New SQLiteCommand(ins, sqlcnx)
                                add_htoc_params(cmd, sqlobj, sqlobj.zip_size.ToString)
                                Dim p As New SQLiteParameter("@image")

                                p.Value = barr
                                cmd.Parameters.Add(p)


                                sqlcnx.Open()
                                cmd.ExecuteNonQuery()
                                sqlcnx.Close()

                                update_list(sqlobj)
                                update_hist("Finshed Adding File Compresed: " & short_name)
                                ToolStripStatusLabel1.Text = "Finshed Adding File Compresed: " & short_name

                            Catch ex As Exception
                                sqlcnx.Close()
                                MsgBox("Error: 1015, Error Adding File Compressed ", MsgBoxStyle.OkOnly, "SqlFar Error")
                            End Try

                        End If
                    Next
                End If

                ' Set once after either loop finishes, whether or not individual files failed.
                ToolStripStatusLabel1.Text = "Finished!"


                ' Reloads the archive after the batch in its own Try, so a refresh failure reports
                ' 1040 instead of the aggregate 1012.
                Try
                    open_sqlfar(sqlfar)
                    ToolStripStatusLabel1.Text = "Refreshing..."
                Catch ex As Exception
                    MsgBox("Error: 1040, Error Refreshing SqlFar Content ", MsgBoxStyle.OkOnly, "SqlFar Error")
                End Try

            End If
        Catch ex As Exception
            ' Catches errors raised outside the per-file Try blocks, such as a failed source read
            ' or compression step. Such an error abandons every remaining file in filez, and no
            ' refresh runs.
            MsgBox("Error: 1012, Aggregate Insert Files Error ", MsgBoxStyle.OkOnly, "SqlFar Error")
        End Try
    End Sub

    Private Sub add_htoc_params(ByVal cmd As SQLiteCommand, ByVal sqlobj As Sqlfar_Obj, ByVal zip_text As String)
        cmd.Parameters.AddWithValue("@fname", "" & sqlobj.short_fname)
        cmd.Parameters.AddWithValue("@is_compressed", sqlobj.is_compressed.ToString)
        cmd.Parameters.AddWithValue("@is_encrypted", sqlobj.is_encrypted.ToString)
        cmd.Parameters.AddWithValue("@is_ro", sqlobj.is_ro.ToString)
        cmd.Parameters.AddWithValue("@ro_key", "NOKEY")
        cmd.Parameters.AddWithValue("@size", sqlobj.size.ToString)
        cmd.Parameters.AddWithValue("@zip_size", zip_text)
        cmd.Parameters.AddWithValue("@atime", sqlobj.a_time.ToString)
        cmd.Parameters.AddWithValue("@mtime", sqlobj.m_time.ToString)
        cmd.Parameters.AddWithValue("@ctime", sqlobj.c_time.ToString)
        cmd.Parameters.AddWithValue("@verify", sqlobj.verify.ToString)
        cmd.Parameters.AddWithValue("@ver_hash", "" & sqlobj.ver_hash)
        cmd.Parameters.AddWithValue("@usern", "" & sqlobj.username)
        cmd.Parameters.AddWithValue("@groupn", "" & sqlobj.groupname)
        cmd.Parameters.AddWithValue("@env", "" & sqlobj.env_hash)
        cmd.Parameters.AddWithValue("@hostname", "" & sqlobj.hostname)
        cmd.Parameters.AddWithValue("@osver", "" & sqlobj.osver)
        cmd.Parameters.AddWithValue("@orig_dir", "" & sqlobj.orig_dir)
        cmd.Parameters.AddWithValue("@out_dir", "" & sqlobj.out_dir)
    End Sub



    ''' <summary>
    ''' Sub-items are added in a fixed order that must match the ListView's column order. Any
    ''' exception, including a ToString on a Nothing field, is caught and reported as 1016, and no
    ''' row is added.
    ''' </summary>
    Public Sub update_list(ByVal input As Sqlfar_Obj)
        Try
            Dim lv_item As ListViewItem

            lv_item = New ListViewItem(input.short_fname.ToString)
            lv_item.SubItems.Add(input.is_compressed.ToString)
            lv_item.SubItems.Add(input.is_encrypted.ToString)
            lv_item.SubItems.Add(input.is_ro.ToString)
            lv_item.SubItems.Add(input.size.ToString)
            lv_item.SubItems.Add(input.zip_size.ToString)
            lv_item.SubItems.Add(input.a_time.ToString)
            lv_item.SubItems.Add(input.m_time.ToString)
            lv_item.SubItems.Add(input.c_time.ToString)
            lv_item.SubItems.Add(input.username.ToString)
            lv_item.SubItems.Add(input.groupname.ToString)
            ' Shows the OS version of the machine running the form, not input.osver, so the column
            ' reflects the current host.
            lv_item.SubItems.Add(System.Environment.OSVersion.ToString)
            lv_item.SubItems.Add(input.orig_dir.ToString)

            ListView1.Items.Add(lv_item)
            For Each column As ColumnHeader In ListView1.Columns
                ' A width of -2 sizes each column to fit its header text, refitted after every
                ' added row.
                column.Width = -2
            Next
        Catch ex As Exception
            MsgBox("Error: 1016, Error While Updating The User Interface ", MsgBoxStyle.OkOnly, "SqlFar Error")
        End Try
    End Sub

    ''' <summary>
    ''' Extracts each selected ListView row in turn, each with its own connection and Try. A failure
    ''' on one row is reported and the loop continues with the next.
    ''' </summary>
    Private Sub ToolStripButton5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton5.Click
        Dim entry_name As String = ""

        If ListView1.SelectedItems.Count = 0 Then
            MsgBox("Nothing Selected, Cannot Extract!", MsgBoxStyle.OkOnly, "Can't Extract When Nothing is Selected")
        Else
            ' Shows the first tab page before extraction begins.
            TabControl1.TabPages(0).Show()

            ' In VB, comparing a String to Nothing with = is also true for an empty string, so an
            ' unset or blank archive path both stop here.
            If sqlfar = Nothing Then
                MsgBox("Please Open or Create a Sqlfar before trying to extract files")
            Else
                Dim dest_dir As String = Nothing
                Dim lv_row As ListViewItem
                If FolderBrowserDialog1.ShowDialog() = DialogResult.OK Then
                    dest_dir = FolderBrowserDialog1.SelectedPath
                Else
                    Exit Sub
                End If

                ' The folder is chosen once before the loop, so every selected row is written to
                ' the same destination.
                For Each lv_row In ListView1.SelectedItems
                    Dim lv_key As String = Nothing
                    ' Subitem 13 is expected to hold the row uid. Its Text is read, since
                    ' ListViewSubItem.ToString is "ListViewSubItem: {42}" on .NET but "ListViewSubItem
                    ' {0}" under Mono; the two Replace calls leave a bare "42" as it is.
                    Dim lv_key2 As String = lv_row.SubItems(13).Text
                    lv_key = Microsoft.VisualBasic.Replace(lv_key2, "}", "")
                    lv_key2 = Microsoft.VisualBasic.Replace(lv_key, "ListViewSubItem: {", "")
                    Dim short_name As String = ""
                    Dim compress_flag As String = ""
                    Dim image As Byte() = Nothing
                    Dim sqlcnx As New SQLiteConnection
                    Try
                        entry_name = lv_row.Text
                        Dim cmd As New SQLiteCommand
                        sqlcnx.ConnectionString = "Data Source=" & sqlfar & ";Version=3;New=False;Compress=False;"
                        Dim qrow As SQLiteDataReader
                        sqlcnx.Open()

                        update_hist("Attempting to Extract Filename: " & entry_name)
                        ToolStripStatusLabel1.Text = "Attempting to Extract Filename: " & entry_name

                        cmd = sqlcnx.CreateCommand
                        ' Looks up by the uid taken from the row's sub-item 13, bound as a
                        ' parameter instead of concatenated into the SQL.
                        cmd.CommandText = "SELECT fname,is_compressed,payload FROM htoc where uid = @uid ;"
                        cmd.Parameters.AddWithValue("@uid", lv_key2.ToString)
                        qrow = cmd.ExecuteReader()
                        With qrow
                            ' When several rows come back, the last one read wins. When none
                            ' match, image stays Nothing and writing it below throws, which the
                            ' catch reports as 1017.
                            If .HasRows = True Then
                                Do While .Read = True
                                    ' These assignments rely on implicit conversion from the
                                    ' reader's values, so compress_flag holds the stored text of
                                    ' is_compressed.
                                    short_name = .Item(0)
                                    compress_flag = .Item(1)
                                    image = .Item(2)
                                Loop
                            End If

                        End With

                        ' Closed before any file I/O, so the database is not held open while the
                        ' output is written.
                        sqlcnx.Close()
                        ' Throws IOException when the stored name would resolve outside dest_dir,
                        ' which the catch below reports as 1017, and that row is skipped.
                        Dim out_path As String = extract_path(dest_dir, short_name.ToString)
                        ' Case-sensitive match against the "True" written by Boolean.ToString at
                        ' insert time; any other text is written out as raw bytes.
                        If compress_flag = "True" Then

                            'decompress buffer to a sqlfar_tmp somewhere...
                            Dim tmpfile As String = "x_decomp.tmp"
                            ' The compressed payload is first written as x_decomp.tmp inside the
                            ' destination folder and then inflated from that file, so the folder
                            ' must be writable even for this intermediate step.
                            Using ds As New FileStream(dest_dir & "\" & tmpfile, FileMode.Create)
                                ds.Write(image, 0, image.Length)
                            End Using

                            ' FileMode.Create overwrites any existing file with the same name in
                            ' the destination.
                            Using outfile As FileStream = New FileStream(out_path, FileMode.Create, FileAccess.Write, FileShare.None, 4096)
                                Using infile As FileStream = New FileStream(dest_dir & "\" & tmpfile, FileMode.Open)
                                    Using inflating As New DeflateStream(infile, CompressionMode.Decompress)

                                        Dim buffer As Byte() = New Byte(4095) {}
                                        Dim bytes As Integer

                                        Do
                                            'Get next bytes from file...
                                            bytes = inflating.Read(buffer, 0, 4096)

                                            If bytes = 0 Then
                                                Exit Do
                                            End If

                                            outfile.Write(buffer, 0, bytes)
                                        Loop

                                        outfile.Flush()
                                    End Using
                                End Using
                            End Using
                            ' Runs only after inflation succeeds; if an exception occurs earlier,
                            ' control jumps to the catch and x_decomp.tmp stays in the destination
                            ' folder.
                            If System.IO.File.Exists(dest_dir & "\" & tmpfile) = True Then
                                System.IO.File.Delete(dest_dir & "\" & tmpfile)
                            End If

                        Else
                            ' Uncompressed entries, including those whose compression was rejected
                            ' at insert time, are written byte for byte.
                            Using fs As New FileStream(out_path, FileMode.Create)
                                fs.Write(image, 0, image.Length)
                            End Using
                        End If

                        update_hist("Extract Success of Filename: " & entry_name)
                        ToolStripStatusLabel1.Text = "Extract Success of Filename: " & entry_name

                    Catch ex As Exception
                        sqlcnx.Close()
                        update_hist("Error While Trying to Extract File (Possibly No Privilages):" & entry_name)
                        MsgBox("Error: 1017, Error While Extracting Files (You Probably Do Not Have Write Privilages to the Destination Directory)", MsgBoxStyle.OkOnly, "SqlFar Error")
                    End Try
                Next
                ToolStripStatusLabel1.Text = "Finished Extracting Files...."
                update_hist("Finished Extracting Files....")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Resolves name under base_dir and rejects any result outside it. With base "C:\out",
    ''' "sub\a.txt" becomes "C:\out\sub\a.txt" and is returned. "..\x.txt" becomes "C:\x.txt", which
    ''' fails the prefix test and throws. The trailing "\" on root stops a sibling such as
    ''' "C:\outer\y" from matching the prefix "C:\out". The comparison ignores case to match Windows
    ''' paths.
    ''' </summary>
    Private Function extract_path(ByVal base_dir As String, ByVal name As String) As String
        Dim root As String = Path.GetFullPath(base_dir & "\")
        Dim full As String = Path.GetFullPath(base_dir & "\" & name)
        If Not full.StartsWith(root, StringComparison.OrdinalIgnoreCase) Then
            Throw New IOException("Entry name leads outside the destination directory: " & name)
        End If
        Return full
    End Function

End Class

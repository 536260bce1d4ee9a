' Handles the file-query list's menu actions and the help buttons on the main form. Extract reads
' each selected row's uid, looks up fname, is_compressed and payload in the htoc table of the
' database at sqlfar, and writes the payload into a chosen folder, inflating it through a
' temporary file when it is compressed. ResolveExtractPath keeps each output path inside that
' folder. Delete removes the matching htoc rows and then reloads the database through open_sqlfar
' so the list shows the change. Each row gets its own open and close, and a failure on one row is
' logged and shown while the loop goes on to the next.
Option Strict Off
Imports System
Imports System.IO
Imports Microsoft
Imports System.Data.SQLite

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Private Sub ExtractSelectedFilesToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExtractSelectedFilesToolStripMenuItem1.Click
        Dim selectedItem As ListViewItem
        Dim dest_dir As String = Nothing
        ' Checked before the folder dialog, so an empty selection never prompts for a destination.
        If ListView2.SelectedItems.Count = 0 Then
            MsgBox("Nothing Selected, Cannot Extract!", , "Can't Extract When Nothing is Selected")
            Exit Sub
        End If
        Dim selected_Items As ListView.SelectedListViewItemCollection
        selected_Items = ListView2.SelectedItems


        ' Cancelling the dialog ends the whole extraction before any database access.
        If (FolderBrowserDialog1.ShowDialog() = Windows.Forms.DialogResult.OK) Then
            dest_dir = FolderBrowserDialog1.SelectedPath 'Gets the selected path
        Else
            Exit Sub
        End If

        For Each selectedItem In selected_Items
            Dim fname As String = ""
            Dim e2 As String = Nothing
            Dim sub_I As String
            ' Column 13 holds the uid, read as the subitem's Text since its ToString differs
            ' between .NET and Mono; the stripping below leaves that bare text as it is.
            sub_I = selectedItem.SubItems(13).Text
            e2 = Replace(sub_I, "}", "")
            sub_I = Replace(e2, "ListViewSubItem: {", "")

            Dim iscompressed As String = ""
            Dim payload As Byte() = Nothing
            Dim dbconn As New SQLiteConnection
            Try

                Dim outstring As String
                outstring = sub_I.ToString
                Dim comm As New SQLiteCommand


                dbconn.ConnectionString = "Data Source=" & sqlfar & ";Version=3;New=False;Compress=False;"


                dbconn.Open()

                Me.update_hist("Attempting to Extract Filename: " & outstring)
                ToolStripStatusLabel1.Text = "Attempting to Extract Filename: " & outstring
                comm = dbconn.CreateCommand()
                comm.CommandText = "SELECT fname,is_compressed,payload FROM htoc where uid = @uid"
                comm.Parameters.AddWithValue("@uid", outstring)
                Dim reader As SQLiteDataReader
                reader = comm.ExecuteReader()     'read from db
                With reader
                    If .HasRows Then
                        ' If several rows share the uid, the values from the last one win. If none
                        ' match, payload stays Nothing and fname stays empty, so the write steps
                        ' below throw and the Catch reports it.
                        Do While .Read = True
                            fname = .Item(0)
                            ' With Option Strict Off the column value is turned into a string. It
                            ' is later compared with the exact text "True", so only a value whose
                            ' string form is exactly that takes the inflate path.
                            iscompressed = .Item(1)
                            payload = .Item(2)
                        Loop
                    End If
                End With
                ' The connection is closed before any file is written.
                dbconn.Close()

                ' An IOException from an escaping name lands in the Catch below and is reported as
                ' an ordinary extraction error.
                Dim out_path As String = ResolveExtractPath(dest_dir, fname)

                If iscompressed = "True" Then
                    ' The compressed bytes are first written to a fixed-name file in the
                    ' destination folder. A file already there with that name is overwritten and
                    ' then deleted.
                    Dim decomp_path As String = "x_decomp.tmp"
                    Using ds As New System.IO.FileStream(dest_dir & "\" & decomp_path, IO.FileMode.Create)
                        ds.Write(payload, 0, payload.Length)
                    End Using


                    Using outfile As New System.IO.FileStream(out_path, System.IO.FileMode.Create, System.IO.FileAccess.Write, System.IO.FileShare.None, 4096)
                        Using infile As New System.IO.FileStream(dest_dir & "\" & decomp_path, System.IO.FileMode.Open)
                            ' DeflateStream expects raw deflate data, with no zlib or gzip header
                            ' in front.
                            Using inflating As New System.IO.Compression.DeflateStream(infile, System.IO.Compression.CompressionMode.Decompress)
                                Dim buffer As Byte() = New Byte(4095) {}
                                Dim nRead As Integer

                                ' Read returns 0 only at the end of the stream. For example, 10000
                                ' inflated bytes arrive as 4096, 4096 and 1808, then 0 ends the
                                ' loop.
                                Do
                                    nRead = inflating.Read(buffer, 0, 4096)
                                    If nRead = 0 Then
                                        Exit Do
                                    End If

                                    outfile.Write(buffer, 0, nRead)
                                Loop

                                outfile.Flush()
                            End Using
                        End Using
                    End Using
                    ' If inflating throws, control jumps to the Catch and this cleanup does not
                    ' run for that item.
                    If System.IO.File.Exists(dest_dir & "\" & decomp_path) Then
                        System.IO.File.Delete(dest_dir & "\" & decomp_path)
                    End If
                Else

                    Using fs As New System.IO.FileStream(out_path, IO.FileMode.Create)
                        fs.Write(payload, 0, payload.Length)
                    End Using
                End If

                Me.update_hist("User Extracted File: " & fname)
                ToolStripStatusLabel1.Text = "User Extracted File: " & fname
            Catch ex As System.Exception
                dbconn.Close()
                Me.update_hist("Error While Trying to Extract File (Possibly No Privilages):" & fname)
                ' Shown once per failing item, so a multi-item selection can raise several boxes.
                MsgBox("Error: 1038, Error Extracting Files From File Query Tab (You Probably Do Not Have Write Privilages to the Destination Directory)", , "SqlFar Error")

            End Try
        Next
        ToolStripStatusLabel1.Text = "Finished Extracting Files...."
        Me.update_hist("Finished Extracting Files....")

    End Sub

    ''' <summary>
    ''' Joins the name onto the base folder, resolves it with GetFullPath so ".." segments collapse,
    ''' and returns the path only if it still lies under the base. For example, base "C:\out" with
    ''' "a\b.txt" gives "C:\out\a\b.txt", while "..\x.txt" resolves to "C:\x.txt" and throws.
    ''' </summary>
    Private Function ResolveExtractPath(ByVal baseDir As String, ByVal name As String) As String
        Dim root As String = System.IO.Path.GetFullPath(baseDir).TrimEnd("\"c, "/"c) & System.IO.Path.DirectorySeparatorChar
        ' Normalises the base to end in exactly one separator (a backslash on Windows), so "C:\out"
        ' is not accepted as a prefix of "C:\output\x".
        Dim target As String = System.IO.Path.GetFullPath(baseDir & "\" & name)
        ' The case-insensitive comparison follows Windows path rules, so "c:\OUT\x" still counts
        ' as under "C:\out\".
        If Not target.StartsWith(root, StringComparison.OrdinalIgnoreCase) Then
            Throw New IOException("Invalid file name: " & name)
        End If
        Return target
    End Function

    Private Sub DeleteSelectedFilesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteSelectedFilesToolStripMenuItem.Click
        Dim selecteditm As ListViewItem

        If ListView2.SelectedItems.Count = 0 Then
            MsgBox("Nothing Selected, Cannot Delete!", , "Can't Delete When Nothing is Selected")
            Exit Sub
        End If

        ' MsgBox returns a MsgBoxResult, which is held here as an Integer and compared against the
        ' Yes and No values.
        Dim choose As Integer = MsgBox("Really Delete File(s)? This Action CANNOT Be Undone!", MsgBoxStyle.YesNo, "Making Sure!")

        If choose = MsgBoxResult.No Then
            Exit Sub
        Else
            'delete file
            If choose = MsgBoxResult.Yes Then
                Dim selecteditms As ListView.SelectedListViewItemCollection

                selecteditms = ListView2.SelectedItems

                ' One command and one connection are reused for every row. The connection string
                ' is reassigned on each pass while the connection is closed.
                Dim comm As New SQLiteCommand
                Dim dbconn As New SQLiteConnection
                Dim comm_result As String
                For Each selecteditm In selecteditms

                    Dim e2 As String = Nothing
                    Dim sub_I As String
                    ' Same column 13 uid extraction and exact (=) match as in extract.
                    sub_I = selecteditm.SubItems(13).Text
                    e2 = Replace(sub_I, "}", "")
                    sub_I = Replace(e2, "ListViewSubItem: {", "")


                    Try

                        dbconn.ConnectionString = "Data Source=" & sqlfar & ";Version=3;New=False;Compress=False;"

                        dbconn.Open()

                        comm = dbconn.CreateCommand()
                        comm.CommandText = "delete from htoc where uid = @uid ;"
                        comm.Parameters.AddWithValue("@uid", sub_I.ToString)
                        ' Deletes by exact uid match, so a uid with no row deletes nothing and
                        ' raises no error.
                        comm_result = comm.ExecuteNonQuery
                        dbconn.Close()

                        ' The history line records the item's first-column text, not the uid used
                        ' for the delete.
                        Me.update_hist("User Deleted File:" & selecteditm.Text.ToString)
                        ToolStripStatusLabel1.Text = "User Deleted File:" & selecteditm.Text.ToString

                    Catch ex As Exception
                        dbconn.Close()
                        Me.update_hist("Error While Deleting File:" & selecteditm.Text.ToString)
                        MsgBox("Error: 1039, Error During Toolstrip Deletion Of Files ", , "SqlFar Error")
                    End Try

                Next

            End If
            ' Runs once, after every selected row has been tried, including when some deletions
            ' failed.
            Me.open_sqlfar(sqlfar)
            ToolStripStatusLabel1.Text = "Files Deleted... Htoc Changed"
        End If
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        ' Each click opens a new, non-modal HistoryHelp window.
        Dim hhelp1 As New HistoryHelp
        hhelp1.Show()

    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Dim qhelp As New FileQueryHelp
        qhelp.Show()
    End Sub
    Private Sub ShowHelpToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowHelpToolStripMenuItem.Click
        Try
            ' Process.Start hands the CHM file to the shell's associated viewer. A missing file or
            ' viewer ends up in the Catch.
            System.Diagnostics.Process.Start(Install_Dir + "\SqlFarHelp.CHM")

        Catch ex As Exception
            MsgBox("Error: 5006, Error Launching CHM Help", , "SqlFar Error")
        End Try
    End Sub

    Private Sub ToolStripButton8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton8.Click
        Try
            ' Same action as the Show Help menu item, reached from the toolbar.
            System.Diagnostics.Process.Start(Install_Dir + "\SqlFarHelp.CHM")

        Catch ex As Exception
            MsgBox("Error: 5006, Error Launching CHM Help", , "SqlFar Error")
        End Try
    End Sub

End Class

Imports System.Data.SQLite
Imports System.IO


Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Private history_obj As History

    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox

    ' Get A Quick File History
    Private Sub Button2_Click(sender As System.Object, e As EventArgs)
        Dim sqccon As New System.Data.SQLite.SQLiteConnection
        Try

            ' First clear listview3 (Quick History)
            ListView3.Items.Clear()

            ' Establish Default Entry Count to Show
            Dim AmountToShow As Integer = 10

            ' Setup Contextual AmountToShow based on combobox1 selections
            If ComboBox1.Text = "Show Last 10 Entries" Then
                AmountToShow = 10
            ElseIf ComboBox1.Text = "Show Last 25 Entries" Then
                AmountToShow = 25
            ElseIf ComboBox1.Text = "Show Last 50 Entries" Then
                AmountToShow = 50
            ElseIf ComboBox1.Text = "Show Last 75 Entries" Then
                AmountToShow = 75
            ElseIf ComboBox1.Text = "Show Last 100 Entries" Then
                AmountToShow = 100
            ElseIf ComboBox1.Text = "Show Last 150 Entries" Then
                AmountToShow = 150
            ElseIf ComboBox1.Text = "Show Last 400 Entries" Then
                AmountToShow = 400
            ElseIf ComboBox1.Text = "Show Last 650 Entries" Then
                AmountToShow = 650
            ElseIf ComboBox1.Text = "Show Last 1000 Entries" Then
                AmountToShow = 1000
            End If

            ' Declare New SQLite Command Variable
            Dim sqcmd As New System.Data.SQLite.SQLiteCommand

            ' Set the connection string to the open SqlFar
            sqccon.ConnectionString = "Data Source=" + sqlfar + ";Version=3;New=False;Compress=False;"
            ' Open the connection
            sqccon.Open()
            ' Create new sql command from Oepen SqlFar receive current history
            sqcmd = sqccon.CreateCommand
            ' AmountToShow is always one of the fixed values above, and text that matches none of
            ' them keeps 10. Ordering by rowid descending lists the newest history rows first.
            sqcmd.CommandText = ("SELECT dtg,action,os,platform,operatingsys,pmem,computername,screenxy,username FROM history order by rowid desc limit " + AmountToShow.ToString()) ' Setup initial database select command
            Dim sqlrdr As SQLiteDataReader = sqcmd.ExecuteReader()

            ' set the reader instance
            With sqlrdr
                ' Check to see if there are any rows to read
                If .HasRows Then
                    ' Read until all rows are completed
                    While .Read
                        ' Declare a new Listview Item Entry
                        Dim perm = New ListViewItem(.Item(0).ToString)
                        ' Add each sub item and make sure its treated as a string, all are added as subitems
                        perm.SubItems.Add(.Item(1).ToString)
                        perm.SubItems.Add(.Item(2).ToString)
                        perm.SubItems.Add(.Item(3).ToString)
                        perm.SubItems.Add(.Item(4).ToString)
                        perm.SubItems.Add(.Item(5).ToString)
                        perm.SubItems.Add(.Item(6).ToString)
                        perm.SubItems.Add(.Item(7).ToString)
                        perm.SubItems.Add(.Item(8).ToString)
                        ' Instanciate the ListBox entry through ListViewnObject.Add (insert at location of add), all subitemsed must be added beofre this
                        ListView3.Items.Add(perm)
                        ' End While for Read
                    End While
                    ' end if for HasRows
                End If
            End With
            sqccon.Close()
            ' End Try for add to Listview
        Catch ex As Exception
            sqccon.Close()
            ' Any failure from opening to reading ends up here. Rows already added before the
            ' failure stay in the list.
            MsgBox("Error: 1024, Error Fetching Quick History ", MsgBoxStyle.OkOnly, "SqlFar Error")
        End Try
        For Each Column As ColumnHeader In ListView3.Columns
            ' A width of -2 sizes each column to fit both its header and its longest entry.
            Column.Width = -2
        Next
        ' This sits outside the Try, so the fetch is logged and reported even when it failed.
        update_hist("User Fetched Quick History...")
        ToolStripStatusLabel1.Text = "User Fetched Quick History..."

        ' End of button2 Click Event
    End Sub

    ' Show the AboutBox Form
    Private Sub AboutPofarToolStripMenuItem_Click(sender As System.Object, e As EventArgs) Handles AboutPofarToolStripMenuItem.Click
        Dim frmAbout As New AboutBox()
        ' Show is non-modal, so each click opens another About window.
        frmAbout.Show()
    End Sub

    ' Toolstrip Deletion from the control bar.
    Private Sub ToolStripButton4_Click(sender As System.Object, e As EventArgs) Handles ToolStripButton4.Click

        '' First Check to see if there is anythign in the listview box selected.
        If ListView1.SelectedItems.Count = 0 Then
            MsgBox("Nothing Selected, Cannot Delete!", MsgBoxStyle.OkOnly, "Can't Delete When Nothing is Selected")
            Exit Sub
        End If

        '' Select The First Tab, SQLFAR FILE Tab
        TabControl1.SelectedIndex = 0

        '' Check to see if delete is being attempted when no sqlfar is open.
        If sqlfar = Nothing Then
            MsgBox("Please Open or Create a Sqlfar before trying to delete files")
            Exit Sub
        End If

        Dim resp1 As Integer = MsgBox("Really Delete File(s)? This Action CANNOT Be Undone!", MsgBoxStyle.YesNo, "Making Sure!")

        ' No leaves before anything is deleted.
        If resp1 = MsgBoxResult.No Then Exit Sub
        If resp1 = MsgBoxResult.Yes Then

            Dim lb1 As ListViewItem
            Dim lbc As ListView.SelectedListViewItemCollection
            Dim sqcmd As New System.Data.SQLite.SQLiteCommand
            Dim sqccon As New System.Data.SQLite.SQLiteConnection
            Dim sfilename, suid, EndString, sdata As String
            lbc = ListView1.SelectedItems

            ' Each selected file is deleted on its own open/close of the connection. If one fails,
            ' its error is shown and the loop goes on to the next file.
            For Each lb1 In lbc
                sfilename = Nothing
                sfilename = lb1.Text.ToString
                EndString = Nothing
                ' The subitem's Text is the uid ("abc"); its ToString differs between .NET and Mono.
                ' The two Replace calls strip a "ListViewSubItem: {abc}" wrapper, of which the Text
                ' has none. Any "}" inside the uid text itself is removed as well.
                suid = lb1.SubItems.Item(13).Text
                EndString = Replace(suid, "}", "")
                suid = Replace(EndString, "ListViewSubItem: {", "")


                Try
                    sqccon.ConnectionString = "Data Source=" + sqlfar + ";Version=3;New=False;Compress=False;"
                    sqccon.Open()
                    ' A new command is taken from the connection on each pass, so @uid is added
                    ' only once to each command.
                    sqcmd = sqccon.CreateCommand
                    sqcmd.CommandText = ("delete from htoc where uid = @uid ;")
                    sqcmd.Parameters.AddWithValue("@uid", suid.ToString)
                    ' The return value is the number of rows deleted. A uid that matches no row
                    ' deletes nothing and raises no error, so the file is still logged as deleted.
                    sdata = sqcmd.ExecuteNonQuery()
                    sqccon.Close()
                    update_hist("User Deleted File: " + sfilename.ToString)
                    ToolStripStatusLabel1.Text = "User Deleted File: " + sfilename.ToString
                Catch ex As Exception
                    sqccon.Close()
                    update_hist("ERROR Trying To Delete File : " + sfilename.ToString)
                    MsgBox("Error: 1025, Error During Toolstrip Deletion ", MsgBoxStyle.OkOnly, "SqlFar Error")
                End Try
            Next
        End If

        ' This runs once after the whole loop has finished, not once per file.
        open_sqlfar(sqlfar)
    End Sub

    ' Delete Selection From Right Click Menu.
    Private Sub DeleteSelecteToolStripMenuItem_Click(sender As System.Object, e As EventArgs) Handles DeleteSelecteToolStripMenuItem.Click
        If ListView1.SelectedItems.Count = 0 Then
            MsgBox("Nothing Selected, Cannot Delete!", MsgBoxStyle.OkOnly, "Can't Delete When Nothing is Selected")
            Exit Sub
        End If
        Dim resp1 As Integer = MsgBox("Really Delete File(s)? This Action CANNOT Be Undone!", MsgBoxStyle.YesNo, "Making Sure!")

        If resp1 = MsgBoxResult.No Then Exit Sub
        If resp1 = MsgBoxResult.Yes Then

            Dim lb1 As ListViewItem
            Dim lbc As ListView.SelectedListViewItemCollection
            Dim sqcmd As New System.Data.SQLite.SQLiteCommand
            Dim sqccon As New System.Data.SQLite.SQLiteConnection
            Dim sfilename, suid, EndString, sdata As String
            lbc = ListView1.SelectedItems

            For Each lb1 In lbc
                sfilename = Nothing
                sfilename = lb1.Text.ToString
                EndString = Nothing
                suid = lb1.SubItems.Item(13).Text
                EndString = Replace(suid, "}", "")
                suid = Replace(EndString, "ListViewSubItem: {", "")


                Try
                    sqccon.ConnectionString = "Data Source=" + sqlfar + ";Version=3;New=False;Compress=False;"
                    sqccon.Open()
                    sqcmd = sqccon.CreateCommand
                    sqcmd.CommandText = ("delete from htoc where uid =@uid ;")
                    sqcmd.Parameters.AddWithValue("@uid", suid.ToString)
                    sdata = sqcmd.ExecuteNonQuery()
                    sqccon.Close()
                    update_hist("User Deleted File: " + sfilename.ToString)
                    ToolStripStatusLabel1.Text = "User Deleted File: " + sfilename.ToString
                Catch ex As Exception
                    sqccon.Close()
                    update_hist("ERROR Trying To Delete File : " + sfilename.ToString)
                    ' The code 1026 tells this right-click deletion apart from the toolbar
                    ' deletion (1025).
                    MsgBox("Error: 1026, Error During ToolStrip Deletion ", MsgBoxStyle.OkOnly, "SqlFar Error")
                End Try
            Next
        End If

        open_sqlfar(sqlfar)
    End Sub

    ' Drag Drop Entries to SqlFar Explorer Box.
    Private Sub ListView1_DragDrop(sender As Object, e As DragEventArgs) Handles ListView1.DragDrop
        Try
            ' Is Nothing only catches an unset path. An empty string passes this check and reaches
            ' the drop form.
            If sqlfar Is Nothing Then
                MsgBox("Please Create or Open an SqlFar Archive, Before Adding Files")
                Exit Sub
            End If

            ToolStripStatusLabel1.Text = "User Dropping Files... "
            ' The form is shown non-modally before its list is filled, so the paths appear in a
            ' window that is already open.
            Dim frmD As New DropForm()
            frmD.Show()

            ' GetData returns the dropped paths as a string array. If the data is not a file drop,
            ' the loop throws and message 1027 is shown. This handler only passes the paths on to
            ' the drop form.
            For Each file As String In e.Data.GetData(DataFormats.FileDrop)
                frmD.Listbox1.Items.Add(file)
            Next

        Catch ex As Exception
            MsgBox("Error: 1027, Error During DragDrop Reception ", MsgBoxStyle.OkOnly, "SqlFar Error")
        End Try

    End Sub

    ' Accept File Drops On The SqlFar Explorer Box
    Private Sub ListView1_DragEnter(sender As Object, e As DragEventArgs) Handles ListView1.DragEnter
        Try
            ' The effect is set only for file drops. Any other data keeps the default effect, so
            ' it cannot be dropped.
            If e.Data.GetDataPresent(DataFormats.FileDrop) Then
                e.Effect = DragDropEffects.Copy
            End If
        Catch ex As Exception
            MsgBox("Error: 1028, Error During DragDrop Entry ", MsgBoxStyle.OkOnly, "SqlFar Error")
        End Try

    End Sub

    ' Query a File By Filters On The Command Window.
    Private Sub Button1_Click_1(sender As System.Object, e As EventArgs) Handles Button1.Click

        ' First Clear The Window Section Entries.
        ListView2.Items.Clear()

        ' Extract The Query From The Query Window.
        Dim ThisQuery As String = TextBox1.Text

        '' Also Account For A Variable State Where The SqlFar Pointer Is Empty(First Open) or Closed
        If ThisQuery = "" Then
            MsgBox("You Need to Type In a Query Before Clicking the ""Query"" Button", MsgBoxStyle.OkOnly, "Query Is Missing")
            Exit Sub
        End If

        ' Now test to see if the current SqlFar Pointer Container Has Been Opened, Also Test To See if a file has been created.
        If sqlfar = "" Then
            MsgBox("Please Open An SqlFar To query against", MsgBoxStyle.OkOnly, "No File Open")
            TextBox1.Text = ""
            Exit Sub
        End If

        ' Add the select query to History Only if its not empty, avoid repestative rapid spam.
        history_obj.add_item("FILE: " + ThisQuery)

        ' Query The SqlFar File Now
        ' Declare New SQLite Connection Variable.
        Dim sqccon As New System.Data.SQLite.SQLiteConnection
        Try
            ' Declare New SQLite Command Variable.
            ' Clear the Groubox1 Listview Compariment Before Beginning The Query
            ListView2.Items.Clear()
            Dim sqcmd As New System.Data.SQLite.SQLiteCommand

            ' Set the connection string to the open SqlFar
            sqccon.ConnectionString = "Data Source=" + sqlfar + ";Version=3;New=False;Compress=False;"
            ' Open the connection
            sqccon.Open()
            ' Create new sql command from Oepen SqlFar
            sqcmd = sqccon.CreateCommand
            ' The query box text is appended as the whole WHERE clause, so it must be a valid
            ' SQLite condition over htoc columns, e.g. fname like '%.txt'.
            sqcmd.CommandText = ("SELECT fname,is_compressed, is_encrypted,is_ro,ro_key,size,zip_size,atime,mtime,ctime,verify,ver_hash,usern,groupn,env,hostname,osver,orig_dir,out_dir, uid from htoc where " + ThisQuery) ' Create a Query holder
            Dim sqlrdr As SQLiteDataReader = sqcmd.ExecuteReader()

            '' set the reader instance.
            With sqlrdr
                '' Check to see if there are any rows to read.
                If .HasRows Then
                    ' Read until all rows are completed
                    While .Read
                        ' Declare a new Listview Item Entry
                        Dim perm = New ListViewItem(.Item(0).ToString)
                        ' Add each sub item and make sure its treated as a string, all are added as subitems
                        perm.SubItems.Add(.Item(1).ToString)
                        perm.SubItems.Add(.Item(2).ToString)
                        perm.SubItems.Add(.Item(3).ToString)
                        perm.SubItems.Add(.Item(5).ToString)
                        perm.SubItems.Add(.Item(6).ToString)
                        perm.SubItems.Add(.Item(7).ToString)
                        perm.SubItems.Add(.Item(8).ToString)
                        perm.SubItems.Add(.Item(9).ToString)
                        perm.SubItems.Add(.Item(12).ToString)
                        perm.SubItems.Add(.Item(13).ToString)
                        perm.SubItems.Add(.Item(16).ToString)
                        perm.SubItems.Add(.Item(17).ToString)
                        perm.SubItems.Add(.Item(19).ToString)
                        ' Instanciate the ListBox entry through ListViewnObject.Add (insert at location of add), all subitemsed must be added beofre this
                        ListView2.Items.Add(perm)
                        ' End While for Read
                    End While
                    ' end if for HasRows
                End If
            End With
            ' Column widths are only resized after a successful query.
            sqccon.Close()
            ToolStripStatusLabel1.Text = "User Executed File Query..."
            ' Set the maximum Size Based on content.
            For Each Column As ColumnHeader In ListView2.Columns
                Column.Width = -2
            Next
            ' End Try for add to Listview
        Catch ex As SQLiteException
            sqccon.Close()
            ' This takes the line after the first LF of the exception text, so the text must have
            ' at least two lines. With "line one" CR LF "no such column: x" (LF alone under Mono),
            ' element 1 is "no such column: x". The trims remove any CR or LF left around it.
            Dim read_error() As String = ex.ToString.Split(Chr(10))
            Dim sexit As String = read_error(1)
            Dim brevitie As String = sexit.TrimStart(Chr(13))

            brevitie = brevitie.Trim(vbCrLf.ToCharArray())
            TextBox1.Text = TextBox1.Text + vbCrLf + "ERROR: " + brevitie
        End Try

    End Sub

    Private Sub Button3_Click(sender As System.Object, e As EventArgs) Handles Button3.Click
        Try
            ' Failures while showing the history window, including an unset history_obj, end in
            ' message 1029.
            history_obj.Show()
        Catch ex As Exception
            MsgBox("Error: 1029, Error Showing History Object ", MsgBoxStyle.OkOnly, "SqlFar Error")
        End Try
    End Sub

    ' General Access Methods All In One Place Here.

    'Place Query History Entries In Query Box
    Public Sub insert_from_hist(ByVal instr As String)
        Try
            TextBox1.Text = instr
        Catch ex As Exception
            MsgBox("Error: 1030, Error Inserting File Query History ", MsgBoxStyle.OkOnly, "SqlFar Error")
        End Try

    End Sub

    'Place Query History Entries In History Query Box
    Public Sub insert_from_hist_hist(ByVal instr As String)
        Try
            TextBox2.Text = instr
        Catch ex As Exception
            MsgBox("Error: 1031, Error Inserting File History Query String ", MsgBoxStyle.OkOnly, "SqlFar Error")
        End Try

    End Sub

End Class

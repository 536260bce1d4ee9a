' Lets the user create new .sfr archives, which are SQLite database files, and open the add-files
' window for the archive in use. The menu and toolbar creation handlers run the same steps. They
' ask for a path, add the .sfr extension if needed and clear the four lists. When the file does
' not exist yet, they create it with its htoc table. They then try to create the attributes and
' history tables and insert a first history row describing this machine. Only after those steps
' does the shared sqlfar field receive the path, and the add-files button refuses to open its
' window until sqlfar is set. The History window built in Load is flushed in FormClosed, so Load
' has to run first.
Imports System.IO
Imports System.Data.SQLite

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Path of the archive the form works on, including the .sfr extension. It is Nothing until a
    ''' creation handler reaches its final steps, and ToolStripButton2_Click checks it before
    ''' allowing files to be added.
    ''' </summary>
    Public sqlfar As String

    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    ''' <summary>
    ''' ListView1, ListView2, ListView3 and ListBox1 are emptied by both creation handlers as soon
    ''' as a path is confirmed, before any database work starts.
    ''' </summary>
    Friend WithEvents ListView1 As System.Windows.Forms.ListView
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    ''' <summary>
    ''' Both creation handlers set the filter, initial folder and title on this shared dialog each
    ''' time, right before showing it.
    ''' </summary>
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents ListView2 As System.Windows.Forms.ListView
    Friend WithEvents ListView3 As System.Windows.Forms.ListView
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox

    ''' <summary>
    ''' Creates the query History window. Showing it once runs its Load, which reads history.xml
    ''' from History_Dir; it then stays hidden until a History button shows it.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        history_obj = New History
        history_obj.Show()
        history_obj.Hide()
    End Sub

    ''' <summary>
    ''' Saves the query history to history.xml, so that the next run loads it back.
    ''' </summary>
    Private Sub Form1_FormClosed(ByVal sender As System.Object, ByVal e As FormClosedEventArgs) Handles MyBase.FormClosed
        history_obj.flush_history()
    End Sub

    ''' <summary>
    ''' Menu handler that creates an archive. The outer Try catches anything not handled inside and
    ''' shows 1003. The htoc step has no Try of its own, so a failure there skips the assignment to
    ''' sqlfar and the title change. The attributes, history and insert steps each catch their own
    ''' errors, show a message and let the handler carry on.
    ''' </summary>
    Private Sub AddFilesToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles AddFilesToolStripMenuItem.Click
        Try
            Me.TabControl1.TabPages(0).Show()
            Me.ToolStripStatusLabel1.Text = "Creating New Sqlfar..."
            ' The same connection and command objects are reused for the htoc, attributes and
            ' history steps. Each step sets the connection string again, opens, runs one statement
            ' and closes.
            Dim mycommand_sfr As New SQLiteCommand
            Dim myconnection_sfr As New SQLiteConnection
            Dim sqlfar_name = ""

            With SaveFileDialog1
                .Filter = "All Sqlfars (*.sfr)|*.sfr"
                .FilterIndex = 1
                .InitialDirectory = "C:\"
                .Title = "Create New Sqlfar"
            End With
            ' Any result other than OK goes to the Else branch below, before the lists are
            ' cleared.
            If SaveFileDialog1.ShowDialog() = DialogResult.OK Then
                sqlfar_name = SaveFileDialog1.FileName
                ' EndsWith here is case-sensitive, so "backup.SFR" becomes "backup.SFR.sfr", while
                ' "backup" becomes "backup.sfr".
                If sqlfar_name.EndsWith(".sfr") Then
                Else
                    sqlfar_name += ".sfr"
                End If
                ' The lists are cleared before the database steps, so they stay empty even if a
                ' later step fails.
                ListView1.Items.Clear()
                ListView2.Items.Clear()
                ListView3.Items.Clear()
                ListBox1.Items.Clear()
                ' For a path that already exists, htoc is not created. The attributes and history
                ' CREATE TABLE statements then fail if those tables are already there and show
                ' 1004 and 1005, yet the insert still runs and adds another history row to that
                ' file.
                If (Not File.Exists(sqlfar_name)) Then
                    ' CreateFile only makes an empty database file; every table comes from the
                    ' statements that follow.
                    SQLiteConnection.CreateFile(sqlfar_name)

                    Dim new_table_htoc As String = "htoc"
                    ' Whether just created or already present, the file exists by this point, so
                    ' the connection opens it rather than starting a new one.
                    myconnection_sfr.ConnectionString = "Data Source=" + sqlfar_name + ";Version=3;New=False;Compress=False;"
                    myconnection_sfr.Open()
                    mycommand_sfr = myconnection_sfr.CreateCommand()
                    ' nice way to do this
                    mycommand_sfr.CommandText = "CREATE TABLE " + new_table_htoc + "("
                    ' AUTOINCREMENT makes SQLite hand out uid values that only grow and are not
                    ' reused after rows are deleted.
                    mycommand_sfr.CommandText += "uid INTEGER PRIMARY KEY AUTOINCREMENT,"
                    ' In SQLite, varchar(n) gives TEXT affinity and int(28) gives INTEGER
                    ' affinity; the lengths in brackets are not enforced.
                    mycommand_sfr.CommandText += "fname varchar(128), "
                    mycommand_sfr.CommandText += "is_compressed varchar(3), "
                    mycommand_sfr.CommandText += "is_encrypted varchar(3), "
                    mycommand_sfr.CommandText += "is_ro varchar(3), "
                    mycommand_sfr.CommandText += "ro_key varchar(128), "
                    mycommand_sfr.CommandText += "size int(28), "
                    mycommand_sfr.CommandText += "zip_size int(28), "
                    mycommand_sfr.CommandText += "atime varchar(30), "
                    mycommand_sfr.CommandText += "mtime varchar(30), "
                    mycommand_sfr.CommandText += "ctime varchar(30), "
                    mycommand_sfr.CommandText += "verify varchar(3), "
                    mycommand_sfr.CommandText += "ver_hash varchar(128), "
                    mycommand_sfr.CommandText += "usern varchar(128), "
                    mycommand_sfr.CommandText += "groupn varchar(128), "
                    mycommand_sfr.CommandText += "env varchar(1024), "
                    mycommand_sfr.CommandText += "hostname varchar(3), "
                    mycommand_sfr.CommandText += "osver varchar(3), "
                    mycommand_sfr.CommandText += "orig_dir varchar(512), "
                    mycommand_sfr.CommandText += "out_dir varchar(512), "
                    mycommand_sfr.CommandText += "payload blob);"

                    ' The whole column list is one CREATE TABLE statement, so either the table is
                    ' created in full or the exception reaches the outer Catch.
                    mycommand_sfr.ExecuteNonQuery()
                    myconnection_sfr.Close()
                End If
                ' Each of the next three steps has its own Try, so a failure shows its own error
                ' number and the handler moves on to the next step.
                Try
                    Dim new_table_attributes As String = "attributes"
                    myconnection_sfr.ConnectionString = "Data Source=" + sqlfar_name + ";Version=3;New=False;Compress=False;"
                    myconnection_sfr.Open()
                    mycommand_sfr = myconnection_sfr.CreateCommand()
                    ' nice way to do this
                    mycommand_sfr.CommandText = "CREATE TABLE " + new_table_attributes + "("
                    mycommand_sfr.CommandText += "pass_auth varchar(3), "
                    mycommand_sfr.CommandText += "password varchar(256), "
                    mycommand_sfr.CommandText += "creator varchar(128), "
                    mycommand_sfr.CommandText += "creator_sig varchar(128), "
                    mycommand_sfr.CommandText += "org varchar(512), "
                    mycommand_sfr.CommandText += "classy varchar(512), "
                    mycommand_sfr.CommandText += "destry_when varchar(512), "
                    mycommand_sfr.CommandText += "history varchar(1024));"

                    mycommand_sfr.ExecuteNonQuery()
                    myconnection_sfr.Close()

                Catch ex As Exception
                    ' Closing here means the next step starts from a closed connection before it
                    ' changes ConnectionString and calls Open again.
                    myconnection_sfr.Close()
                    MsgBox("Error: 1004, Create Table ERROR While Creating Attributes", MsgBoxStyle.OkOnly, "SqlFar Error")
                End Try
                Try
                    Dim new_table_history As String = "history"
                    myconnection_sfr.ConnectionString = "Data Source=" + sqlfar_name + ";Version=3;New=False;Compress=False;"
                    myconnection_sfr.Open()
                    mycommand_sfr = myconnection_sfr.CreateCommand()
                    ' nice way to do this
                    mycommand_sfr.CommandText = "CREATE TABLE " + new_table_history + "("
                    mycommand_sfr.CommandText += "dtg varchar(30), "
                    mycommand_sfr.CommandText += "action varchar(256), "
                    mycommand_sfr.CommandText += "os varchar(128), "
                    mycommand_sfr.CommandText += "platform varchar(128), "
                    mycommand_sfr.CommandText += "operatingsys varchar(128), "
                    mycommand_sfr.CommandText += "pmem varchar(30), "
                    mycommand_sfr.CommandText += "computername varchar(128), "
                    mycommand_sfr.CommandText += "screenxy varchar(128), "
                    mycommand_sfr.CommandText += "username varchar(1024));"

                    mycommand_sfr.ExecuteNonQuery()
                    myconnection_sfr.Close()

                Catch ex As Exception
                    ' Closed on failure so the insert step, which uses its own connection, does
                    ' not run while this one is still open.
                    myconnection_sfr.Close()
                    MsgBox("Error: 1005, Create Table ERROR While Creating History Table", MsgBoxStyle.OkOnly, "SqlFar Error")
                End Try
                ' The timestamp is stored as Date.ToString text, so its layout follows the current
                ' culture settings.
                Dim mydtg As Date = Now()
                ' With a path of C:\work\a.sfr, the action text begins "Creating Sqlfar:
                ' C:\work\a.sfr Using Sqlfar Version: " followed by the two ProtocolInfo values.
                Dim history_record As String = "Creating Sqlfar: " + sqlfar_name.ToString + " Using Sqlfar Version: " + ProtocolInfo.SqlfarVer.ToString + " SQLITEVer: " + ProtocolInfo.SqliteVer.ToString
                Dim my_osname As String = My.Computer.Info.OSFullName
                Dim my_osplatform As String = My.Computer.Info.OSPlatform
                Dim my_osversion As String = My.Computer.Info.OSVersion
                ' TotalPhysicalMemory is a byte count, converted implicitly to its decimal string,
                ' for example "8589934592" for 8 GiB.
                Dim my_pmem As String = My.Computer.Info.TotalPhysicalMemory
                Dim my_hostname As String = My.Computer.Name.ToString
                ' Size.ToString gives text such as "{Width=1920, Height=1080}", which is stored as
                ' it stands in screenxy.
                Dim my_screenxy As String = My.Computer.Screen.Bounds.Size.ToString
                Dim my_username As String = Environment.UserName
                ' Declared outside the Try so the Catch can close it when Open or the insert
                ' fails.
                Dim myconnection_sfr_insert As New SQLiteConnection
                Try
                    Dim mycommand_sfr_insert As New SQLiteCommand
                    myconnection_sfr_insert.ConnectionString = "Data Source=" + sqlfar_name + ";Version=3;New=False;Compress=False;"
                    myconnection_sfr_insert.Open()
                    mycommand_sfr_insert = myconnection_sfr_insert.CreateCommand()
                    ' The nine values are bound as named parameters rather than joined into the
                    ' SQL, so quotes in a path or user name do not alter the statement text.
                    mycommand_sfr_insert.CommandText = "insert into history (dtg,action,os,platform,operatingsys,pmem,computername,screenxy,username) values(@dtg, @action, @os, @platform, @operatingsys, @pmem, @computername, @screenxy, @username);"
                    mycommand_sfr_insert.Parameters.AddWithValue("@dtg", mydtg.ToString)
                    mycommand_sfr_insert.Parameters.AddWithValue("@action", history_record.ToString)
                    mycommand_sfr_insert.Parameters.AddWithValue("@os", my_osname.ToString)
                    mycommand_sfr_insert.Parameters.AddWithValue("@platform", my_osplatform.ToString)
                    mycommand_sfr_insert.Parameters.AddWithValue("@operatingsys", my_osversion.ToString)
                    mycommand_sfr_insert.Parameters.AddWithValue("@pmem", my_pmem.ToString)
                    mycommand_sfr_insert.Parameters.AddWithValue("@computername", my_hostname.ToString)
                    mycommand_sfr_insert.Parameters.AddWithValue("@screenxy", my_screenxy.ToString)
                    mycommand_sfr_insert.Parameters.AddWithValue("@username", my_username.ToString)
                    mycommand_sfr_insert.ExecuteNonQuery()
                    myconnection_sfr_insert.Close()

                Catch ex As Exception
                    myconnection_sfr_insert.Close()
                    ' Unlike the other messages, this one appends the full exception text, stack
                    ' trace included.
                    MsgBox("Error: 1006, Initial Insert Error" + ex.ToString, MsgBoxStyle.OkOnly, "SqlFar Error")
                End Try

            Else
                ' A cancelled dialog leaves the open archive, the title and the lists as they are.
                Exit Sub
            End If
            ' Only reached after a confirmed path and a successful htoc step. Failures in the
            ' attributes, history or insert steps do not stop it, so sqlfar can point to an
            ' archive that lacks those tables or that first row.
            sqlfar = sqlfar_name
            Me.Text = sqlfar_name.ToString
            Me.ToolStripStatusLabel1.Text = "Sqlfar Created..."
        Catch ex As Exception
            MsgBox("Error: 1003, Aggregate Error During SqlFar Creation ", MsgBoxStyle.OkOnly, "SqlFar Error")
        End Try

    End Sub

    ''' <summary>
    ''' Toolbar handler with the same steps and schema as the menu handler, using error numbers 1007
    ''' to 1010. A change to the tables or the history row has to be made in both handlers to keep
    ''' the archives alike.
    ''' </summary>
    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        Try
            Me.TabControl1.TabPages(0).Show()
            Me.ToolStripStatusLabel1.Text = "Creating New Sqlfar..."
            Dim mycommand_sfr As New SQLiteCommand
            Dim myconnection_sfr As New SQLiteConnection
            Dim sqlfar_name = ""

            With SaveFileDialog1
                .Filter = "All Sqlfars (*.sfr)|*.sfr"
                .FilterIndex = 1
                .InitialDirectory = "C:\"
                .Title = "Create New Sqlfar"
            End With
            If SaveFileDialog1.ShowDialog() = DialogResult.OK Then
                sqlfar_name = SaveFileDialog1.FileName
                ' As in the menu handler, the extension check is case-sensitive, so "a.SFR" gains
                ' a second extension.
                If sqlfar_name.EndsWith(".sfr") Then
                Else
                    sqlfar_name += ".sfr"
                End If
                ListView1.Items.Clear()
                ListView2.Items.Clear()
                ListView3.Items.Clear()
                ListBox1.Items.Clear()
                ' For an existing file, htoc is skipped and the two later CREATE TABLE steps fail
                ' if those tables exist, while the history insert still goes ahead.
                If (Not File.Exists(sqlfar_name)) Then
                    SQLiteConnection.CreateFile(sqlfar_name)

                    Dim new_table_htoc As String = "htoc"
                    myconnection_sfr.ConnectionString = "Data Source=" + sqlfar_name + ";Version=3;New=False;Compress=False;"
                    myconnection_sfr.Open()
                    mycommand_sfr = myconnection_sfr.CreateCommand()
                    ' nice way to do this
                    mycommand_sfr.CommandText = "CREATE TABLE " + new_table_htoc + "("
                    mycommand_sfr.CommandText += "uid INTEGER PRIMARY KEY AUTOINCREMENT,"
                    mycommand_sfr.CommandText += "fname varchar(128), "
                    mycommand_sfr.CommandText += "is_compressed varchar(3), "
                    mycommand_sfr.CommandText += "is_encrypted varchar(3), "
                    mycommand_sfr.CommandText += "is_ro varchar(3), "
                    mycommand_sfr.CommandText += "ro_key varchar(128), "
                    mycommand_sfr.CommandText += "size int(28), "
                    mycommand_sfr.CommandText += "zip_size int(28), "
                    mycommand_sfr.CommandText += "atime varchar(30), "
                    mycommand_sfr.CommandText += "mtime varchar(30), "
                    mycommand_sfr.CommandText += "ctime varchar(30), "
                    mycommand_sfr.CommandText += "verify varchar(3), "
                    mycommand_sfr.CommandText += "ver_hash varchar(128), "
                    mycommand_sfr.CommandText += "usern varchar(128), "
                    mycommand_sfr.CommandText += "groupn varchar(128), "
                    mycommand_sfr.CommandText += "env varchar(1024), "
                    mycommand_sfr.CommandText += "hostname varchar(3), "
                    mycommand_sfr.CommandText += "osver varchar(3), "
                    mycommand_sfr.CommandText += "orig_dir varchar(512), "
                    mycommand_sfr.CommandText += "out_dir varchar(512), "
                    mycommand_sfr.CommandText += "payload blob);"

                    mycommand_sfr.ExecuteNonQuery()
                    myconnection_sfr.Close()
                End If
                ' Failures from here to the insert are reported but do not prevent sqlfar and the
                ' title from being set below.
                Try
                    Dim new_table_attributes As String = "attributes"
                    myconnection_sfr.ConnectionString = "Data Source=" + sqlfar_name + ";Version=3;New=False;Compress=False;"
                    myconnection_sfr.Open()
                    mycommand_sfr = myconnection_sfr.CreateCommand()
                    ' nice way to do this
                    mycommand_sfr.CommandText = "CREATE TABLE " + new_table_attributes + "("
                    mycommand_sfr.CommandText += "pass_auth varchar(3), "
                    mycommand_sfr.CommandText += "password varchar(256), "
                    mycommand_sfr.CommandText += "creator varchar(128), "
                    mycommand_sfr.CommandText += "creator_sig varchar(128), "
                    mycommand_sfr.CommandText += "org varchar(512), "
                    mycommand_sfr.CommandText += "classy varchar(512), "
                    mycommand_sfr.CommandText += "destry_when varchar(512), "
                    mycommand_sfr.CommandText += "history varchar(1024));"

                    mycommand_sfr.ExecuteNonQuery()
                    myconnection_sfr.Close()

                Catch ex As Exception
                    myconnection_sfr.Close()
                    MsgBox("Error: 1008, Error Creating Attributes From Toolbar ", MsgBoxStyle.OkOnly, "SqlFar Error")
                End Try
                Try
                    Dim new_table_history As String = "history"
                    myconnection_sfr.ConnectionString = "Data Source=" + sqlfar_name + ";Version=3;New=False;Compress=False;"
                    myconnection_sfr.Open()
                    mycommand_sfr = myconnection_sfr.CreateCommand()
                    ' nice way to do this
                    mycommand_sfr.CommandText = "CREATE TABLE " + new_table_history + "("
                    mycommand_sfr.CommandText += "dtg varchar(30), "
                    mycommand_sfr.CommandText += "action varchar(256), "
                    mycommand_sfr.CommandText += "os varchar(128), "
                    mycommand_sfr.CommandText += "platform varchar(128), "
                    mycommand_sfr.CommandText += "operatingsys varchar(128), "
                    mycommand_sfr.CommandText += "pmem varchar(30), "
                    mycommand_sfr.CommandText += "computername varchar(128), "
                    mycommand_sfr.CommandText += "screenxy varchar(128), "
                    mycommand_sfr.CommandText += "username varchar(1024));"

                    mycommand_sfr.ExecuteNonQuery()
                    myconnection_sfr.Close()

                Catch ex As Exception
                    myconnection_sfr.Close()
                    MsgBox("Error: 1009, Error Creating History From Toolbar ", MsgBoxStyle.OkOnly, "SqlFar Error")
                End Try
                Dim mydtg As Date = Now()
                Dim history_record As String = "Creating Sqlfar: " + sqlfar_name.ToString + " Using Sqlfar Version: " + ProtocolInfo.SqlfarVer.ToString + " SQLITEVer: " + ProtocolInfo.SqliteVer.ToString
                Dim my_osname As String = My.Computer.Info.OSFullName
                Dim my_osplatform As String = My.Computer.Info.OSPlatform
                Dim my_osversion As String = My.Computer.Info.OSVersion
                Dim my_pmem As String = My.Computer.Info.TotalPhysicalMemory
                Dim my_hostname As String = My.Computer.Name.ToString
                Dim my_screenxy As String = My.Computer.Screen.Bounds.Size.ToString
                Dim my_username As String = Environment.UserName
                Dim myconnection_sfr_insert As New SQLiteConnection
                Try
                    Dim mycommand_sfr_insert As New SQLiteCommand
                    ' The history row is written through a second connection of its own, which the
                    ' Catch closes if Open or the insert fails.
                    myconnection_sfr_insert.ConnectionString = "Data Source=" + sqlfar_name + ";Version=3;New=False;Compress=False;"
                    myconnection_sfr_insert.Open()
                    mycommand_sfr_insert = myconnection_sfr_insert.CreateCommand()
                    mycommand_sfr_insert.CommandText = "insert into history (dtg,action,os,platform,operatingsys,pmem,computername,screenxy,username) values(@dtg, @action, @os, @platform, @operatingsys, @pmem, @computername, @screenxy, @username);"
                    mycommand_sfr_insert.Parameters.AddWithValue("@dtg", mydtg.ToString)
                    mycommand_sfr_insert.Parameters.AddWithValue("@action", history_record.ToString)
                    mycommand_sfr_insert.Parameters.AddWithValue("@os", my_osname.ToString)
                    mycommand_sfr_insert.Parameters.AddWithValue("@platform", my_osplatform.ToString)
                    mycommand_sfr_insert.Parameters.AddWithValue("@operatingsys", my_osversion.ToString)
                    mycommand_sfr_insert.Parameters.AddWithValue("@pmem", my_pmem.ToString)
                    mycommand_sfr_insert.Parameters.AddWithValue("@computername", my_hostname.ToString)
                    mycommand_sfr_insert.Parameters.AddWithValue("@screenxy", my_screenxy.ToString)
                    mycommand_sfr_insert.Parameters.AddWithValue("@username", my_username.ToString)
                    mycommand_sfr_insert.ExecuteNonQuery()
                    myconnection_sfr_insert.Close()

                Catch ex As Exception
                    myconnection_sfr_insert.Close()
                    MsgBox("Error: 1010, Error Performing Initial History Insert From Toolbar ", MsgBoxStyle.OkOnly, "SqlFar Error")
                End Try

            Else
                ' A cancelled dialog leaves the open archive, the title and the lists unchanged.
                Exit Sub
            End If
            ' From here on, the add-files button accepts this archive.
            sqlfar = sqlfar_name
            Me.Text = sqlfar_name.ToString
            Me.ToolStripStatusLabel1.Text = "Sqlfar Created..."
        Catch ex As Exception
            MsgBox("Error: 1007, Aggregate Error During SqlFar Creation From Toolbar ", MsgBoxStyle.OkOnly, "SqlFar Error")
        End Try
    End Sub

    ''' <summary>
    ''' Opens the add-files window only when an archive path is set. Each click creates a new,
    ''' non-modal AddFiles window, so several can be open at once.
    ''' </summary>
    Private Sub ToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click
        Me.ToolStripStatusLabel1.Text = "Trying To Add Files..."

        Try
            ' In Visual Basic, comparing a String to Nothing with = is also true for an empty
            ' string, so both Nothing and "" count as no archive.
            If sqlfar = Nothing Then
                MsgBox("Please Open or Create a Sqlfar before adding files")
            Else
                Me.TabControl1.TabPages(0).BringToFront()
                Me.TabControl1.TabPages(0).Show()
                Dim aform As New AddFiles
                aform.Show()
            End If
        Catch ex As Exception
            ' The status text only changes to this error text on failure; on success it keeps the
            ' "Trying To Add Files..." text set above.
            Me.ToolStripStatusLabel1.Text = "Error Trying To Add Files..."
            MsgBox("Error: 1011, Cannot Add Files Error ", MsgBoxStyle.OkOnly, "SqlFar Error")
        End Try

    End Sub

    ''' <summary>
    ''' Returns the text after the last backslash. For "C:\data\a.txt", InStrRev returns 8 and Mid
    ''' starts at 9, giving "a.txt". Without a backslash, InStrRev returns 0 and the whole string
    ''' comes back. A trailing backslash gives an empty string. Forward slashes are not treated as
    ''' separators.
    ''' </summary>
    Public Function StripPath(ByVal FileSpec As String) As String
        ' This function uses the InstrRev function to remove the path
        ' returning only the file name.

        StripPath = Mid(FileSpec, InStrRev(FileSpec, "\") + 1)
    End Function


End Class

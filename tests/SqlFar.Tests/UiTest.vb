Imports System.Data.SQLite
Imports System.Reflection

''' <summary>
''' Drives the program as a user does: each test gets a new My.Forms.Form1, shown, with its own
''' folder as History_Dir and current directory, and a timer answers the windows a click opens.
''' </summary>
Public MustInherit Class UiTest
    Implements IDisposable

    Protected ReadOnly Dir As String = Path.Combine(Path.GetTempPath(), "sqlfar-" & Guid.NewGuid().ToString("N"))
    Protected ReadOnly Main As SqlFar.Form1
    ''' <summary>The text of every message box shown while Answer ran.</summary>
    Protected ReadOnly Shown As New List(Of String)

    Protected Sub New(Optional ByVal history As String = "<SQLFAR-HISTORY></SQLFAR-HISTORY>")
        Directory.CreateDirectory(Dir)
        If history IsNot Nothing Then File.WriteAllText(Path.Combine(Dir, "history.xml"), history)
        SqlFar.Globals.History_Dir = Dir
        Environment.CurrentDirectory = Dir
        Main = SqlFar.My.MyProject.Forms.Form1
        Answer(Sub() Main.Show())
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If Not Main.IsDisposed Then Answer(Sub() Main.Close())
        SqlFar.My.MyProject.Forms.Form1 = Nothing
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            f.Dispose()
        Next
        Environment.CurrentDirectory = Path.GetTempPath()
        Directory.Delete(Dir, True)
    End Sub

    ''' <summary>
    ''' Runs act while a timer answers the modal windows it opens: each reply in turn, and OK to a
    ''' message box that the next reply does not take. Fails when a reply was never taken.
    ''' </summary>
    Protected Sub Answer(ByVal act As Action, ByVal ParamArray replies As Func(Of Boolean)())
        Dim queue As New Queue(Of Func(Of Boolean))(replies)
        Dim seen As New HashSet(Of Form)
        Dim deadline As DateTime = DateTime.Now.AddSeconds(30)
        Dim timer As New Timer With {.Interval = 50}
        AddHandler timer.Tick,
            Sub()
                Dim box As Form = OpenBox()
                If box IsNot Nothing AndAlso seen.Add(box) Then Shown.Add(CStr(Field(box, "msgbox_text")))
                If queue.Count > 0 AndAlso queue.Peek()() Then
                    queue.Dequeue()
                ElseIf box IsNot Nothing Then
                    box.DialogResult = DialogResult.OK
                ElseIf DateTime.Now > deadline Then
                    For Each f As Form In Application.OpenForms.Cast(Of Form)().Where(Function(x) x.Modal).ToList()
                        f.DialogResult = DialogResult.Cancel
                    Next
                End If
            End Sub
        timer.Start()
        Try
            act()
        Finally
            timer.Dispose()
        End Try
        Assert.Empty(queue)
    End Sub

    ''' <summary>Answers the next message box with result.</summary>
    Protected Shared Function Reply(ByVal result As DialogResult) As Func(Of Boolean)
        Return Function()
                   Dim box As Form = OpenBox()
                   If box Is Nothing Then Return False
                   box.DialogResult = result
                   Return True
               End Function
    End Function

    ''' <summary>Answers dlg, once open, with path (quoted names for several files), or cancels it for Nothing.</summary>
    Protected Shared Function Pick(ByVal dlg As CommonDialog, ByVal path As String) As Func(Of Boolean)
        Return Function()
                   Dim form As Form = Field(dlg, "form")
                   If form Is Nothing OrElse Not form.Visible Then Return False
                   Dim button As String = "cancelButton"
                   If path Is Nothing Then
                   ElseIf TypeOf dlg Is FolderBrowserDialog Then
                       DirectCast(dlg, FolderBrowserDialog).SelectedPath = path
                       button = "okButton"
                   Else
                       DirectCast(Field(dlg, "fileNameComboBox"), ComboBox).Text = path
                       button = "openSaveButton"
                   End If
                   ' Clicked once the tick is over, so that the timer answers a box the click opens.
                   form.BeginInvoke(New Action(AddressOf DirectCast(Field(dlg, button), Button).PerformClick))
                   Return True
               End Function
    End Function

    Private Shared Function OpenBox() As Form
        Return Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.Visible AndAlso f.GetType().Name = "MessageBoxForm")
    End Function

    Private Shared Function Field(ByVal o As Object, ByVal name As String) As Object
        Dim t As Type = o.GetType()
        While t IsNot Nothing
            Dim fi As FieldInfo = t.GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance)
            If fi IsNot Nothing Then Return fi.GetValue(o)
            t = t.BaseType
        End While
        Return Nothing
    End Function

    ''' <summary>The first open window of type T.</summary>
    Protected Shared Function Window(Of T As Form)() As T
        Return Application.OpenForms.OfType(Of T)().FirstOrDefault()
    End Function

    ''' <summary>Creates an archive in Dir through the toolbar's New Sqlfar.</summary>
    Protected Function NewArchive(ByVal name As String) As String
        Answer(Sub() Main.ToolStripButton1.PerformClick(), Pick(Main.SaveFileDialog1, Path.Combine(Dir, name)))
        Return Main.sqlfar
    End Function

    ''' <summary>Writes a file of n bytes in Dir/in: deflatable text, or random bytes that deflate badly.</summary>
    Protected Function MakeFile(ByVal name As String, ByVal n As Integer, Optional ByVal random As Boolean = False) As String
        Dim data(n - 1) As Byte
        If random Then
            Call New Random(n).NextBytes(data)
        Else
            For i As Integer = 0 To n - 1
                data(i) = CByte(Asc("a"c) + i Mod 7)
            Next
        End If
        Dim p As String = Path.Combine(Dir, "in", name)
        Directory.CreateDirectory(Path.GetDirectoryName(p))
        File.WriteAllBytes(p, data)
        Return p
    End Function

    ''' <summary>The rows that sql selects from the open archive.</summary>
    Protected Function Rows(ByVal sql As String) As List(Of Object())
        Dim result As New List(Of Object())
        Using cnx As New SQLiteConnection("Data Source=" & Main.sqlfar)
            cnx.Open()
            Using cmd As New SQLiteCommand(sql, cnx), rdr As SQLiteDataReader = cmd.ExecuteReader()
                While rdr.Read()
                    Dim row(rdr.FieldCount - 1) As Object
                    rdr.GetValues(row)
                    result.Add(row)
                End While
            End Using
        End Using
        Return result
    End Function

    ''' <summary>Clicks a button of Form1 as a user does: its tab is brought to the front first.</summary>
    Protected Shared Sub Press(ByVal b As Button)
        Dim page As Control = b
        While Not TypeOf page Is TabPage
            page = page.Parent
        End While
        DirectCast(page.Parent, TabControl).SelectedTab = page
        b.PerformClick()
    End Sub

    ''' <summary>Raises an event of control through its protected On method, as Windows Forms does.</summary>
    Protected Shared Sub Raise(ByVal control As Control, ByVal method As String, ByVal e As EventArgs)
        GetType(Control).GetMethod(method, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(control, {e})
    End Sub

    ''' <summary>Stores files in the open archive through insert_farray, as the add windows do.</summary>
    Protected Sub Store(ByVal compress As Boolean, ByVal ParamArray files As String())
        Answer(Sub() Main.insert_farray(files, compress))
    End Sub

    ''' <summary>Runs the file query typed in TextBox1 of Form1.</summary>
    Protected Sub FindFiles(ByVal query As String)
        Main.TextBox1.Text = query
        Answer(Sub() Press(Main.Button1))
    End Sub

    ''' <summary>Selects the items of list whose first column is one of names.</summary>
    Protected Shared Sub SelectNames(ByVal list As ListView, ByVal ParamArray names As String())
        For Each item As ListViewItem In list.Items
            item.Selected = names.Contains(item.Text)
        Next
    End Sub
End Class

' ==========================================================================================
' Form to manage History Items
' ==========================================================================================

Option Explicit On 

Imports System.IO
Imports System.Xml


''' <summary>
''' Form keeping an ordered list of history strings in ListBox1. Entries come from add_item or from
''' the ITEM elements of an XML file, and leave either to Form1 through the add buttons and double
''' click, or to disk as a flat SQLFAR-HISTORY document.
''' </summary>
Public Class History

    ' just in case
    Dim apppath As String = Environment.CurrentDirectory


    ' ==========================================================================================
    ' Load The default History XML File to List
    ' ==========================================================================================
    Private Sub History_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try


            ' Globals.History_Dir plus "\history.xml" is the same path flush_history writes, so a
            ' flushed list is read back here on the next load. load_history reports its own
            ' failures, so this handler is reached only by errors outside it.
            load_history(Globals.History_Dir & "\history.xml")



        Catch ex As Exception
            MsgBox("Error: 7001, I Cannot Load the Default history File (This is not Critical)", MsgBoxStyle.OkOnly, "SqlFar Error")

        End Try

    End Sub

    ' ==========================================================================================
    ' Add an item to history
    ' ==========================================================================================
    Public Sub add_item(ByVal instr As String)

        Try

            ' Entries are appended at the end with no duplicate check, and any "FILE: " or
            ' "HISTORY: " prefix is kept, since double click uses it to choose the Form1 method.
            ListBox1.Items.Add(instr)


        Catch ex As Exception

            MsgBox("Error: 7002, I Cannot Add An Item From History (This is not Critical)", MsgBoxStyle.OkOnly, "SqlFar Error")

        End Try


    End Sub

    ' ==========================================================================================
    '  ADD Currently Selected Item From HISTORY to a User Query File
    ' ==========================================================================================
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        ' With nothing selected, SelectedItem is Nothing and ToString throws, which lands in the
        ' Catch and shows the selection prompt.
        Try

            Dim filteredString As String = Nothing
            Dim filteredString2 As String = Nothing

            ' Both prefixes are removed whichever box receives the text, each only at its first
            ' occurrence, so a query that repeats its own prefix keeps it.
            filteredString = Replace(ListBox1.SelectedItem.ToString, "FILE: ", "", 1, 1)
            filteredString2 = Replace(filteredString, "HISTORY: ", "", 1, 1)
            ' Example: "HISTORY: select * from t" becomes "select * from t" and goes to
            ' insert_from_hist, whereas a double click would send it to insert_from_hist_hist.
            Form1.insert_from_hist(filteredString2)

        Catch ex As Exception

            MsgBox("Please Select an Item to Add")

        End Try

    End Sub

    ' ==========================================================================================
    '  Exit App
    ' ==========================================================================================
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

        Try

            ' Hide keeps the form and its list alive, so entries remain until the next load
            ' replaces them.
            Me.Hide()


        Catch ex As Exception

            MsgBox("Error: 7002, I Cannot Hide Myself (This is not Critical)", MsgBoxStyle.OkOnly, "SqlFar Error")

        End Try

    End Sub

    ' ==========================================================================================
    '  ADD Currently Selected Item From History Display to the History Query Box
    ' ==========================================================================================
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click

        Try

            Dim filteredString As String = Nothing
            Dim filteredString2 As String = Nothing

            filteredString = Replace(ListBox1.SelectedItem.ToString, "FILE: ", "", 1, 1)
            filteredString2 = Replace(filteredString, "HISTORY: ", "", 1, 1)
            ' Same filtering as Button1, but the result goes to insert_from_hist_hist.
            Form1.insert_from_hist_hist(filteredString2)

        Catch ex As Exception

            MsgBox("Please Select an Item to Add")

        End Try

    End Sub

    ' ==========================================================================================
    '  Delete an item from HISTORY 
    ' ==========================================================================================
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click


        Try


            ' SelectedIndex is -1 when nothing is selected, which makes RemoveAt throw and reach
            ' the prompt below.
            ListBox1.Items.RemoveAt(ListBox1.SelectedIndex)

        Catch ex As Exception

            MsgBox("Please Select and Item from the list to remove")

        End Try

    End Sub

    ' ==========================================================================================
    '   Open a file for History
    ' ==========================================================================================
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click


        Try


            With OpenFileDialog1
                .Title = "Open Query History File"
                .Filter = "All files (*.*)|*.*"
                ' This assignment replaces the previous one, so the dialog offers only the xml
                ' filter, which FilterIndex 1 (1-based) selects.
                .Filter = "All Sqlfar History (*.xml)|*.xml"
                .FilterIndex = 1
            End With


            If OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
                ' The chosen file replaces the list only if it parses.
                load_history(OpenFileDialog1.FileName.ToString)

            End If


        Catch ex As Exception
            MsgBox("Error: 7003, Error opening the File Dialog (This is not Critical)", MsgBoxStyle.OkOnly, "SqlFar Error")

        End Try

    End Sub
    ' ==========================================================================================
    '   Load a History XML File into the List
    ' ==========================================================================================

    Public Sub load_history(ByVal fname As String)

        Try

            Dim doc As New XmlDocument()
            ' With no resolver, the document does not fetch external entities or DTD references
            ' while loading.
            doc.XmlResolver = Nothing
            doc.Load(fname)
            ' The list is cleared only once the file has loaded, so a loaded file replaces the
            ' entries, and a missing or malformed one leaves them as they are.
            ListBox1.Items.Clear()
            ' Only the root's direct children are examined, so ITEM elements nested deeper are not
            ' listed.
            DisplayNode(doc.DocumentElement, 0)

        Catch ex As Exception

            MsgBox("I Can't Load your Personal Query History File " & vbCrLf & " (This is probably Your First time Running this Application, I'll Created it for you now, Please Continue) ", MsgBoxStyle.OkOnly, "Personal Defaults Check")

        End Try


    End Sub

    ''' <summary>
    ''' Adds the InnerText of each direct child whose name is exactly "ITEM" (case-sensitive), in
    ''' document order; other elements, comments and text are ignored. Example: a root holding an
    ''' ITEM with "a &amp;amp; b" and an empty NOTE element adds the single entry "a &amp; b", with
    ''' the entity decoded.
    ''' </summary>
    Private Sub DisplayNode(ByVal node As XmlNode, ByVal depth As Integer)
        Dim child As XmlNode
        Try
            For Each child In node.ChildNodes


                If child.Name = "ITEM" Then
                    ListBox1.Items.Add(child.InnerText.ToString)
                End If

            Next

        Catch ex As Exception

            MsgBox("Error: 7005, Can't Load The Query History, While Displaying XML Nodes", MsgBoxStyle.OkOnly, "SqlFar Error")

        End Try

    End Sub


    ' ==========================================================================================
    '   Save  File
    ' ==========================================================================================
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click

        Dim sOutput As String


        With SaveFileDialog1
            .Filter = "History Files (*.xml)|*.xml"
            .FilterIndex = 1
            .InitialDirectory = apppath
            .Title = "Save Query History To File"

        End With

        ' Show the Dialog.  
        ' If the user clicked OK in the dialog,  
        ' then save the history list to the file chosen by the User.  

        If SaveFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then

            sOutput = SaveFileDialog1.FileName

            ' EndsWith is case-sensitive here, so "hist.XML" becomes "hist.XML.xml".
            If sOutput.EndsWith(".xml") Then
            Else
                sOutput = sOutput & ".xml"
            End If
            Try
                ' Passing a path overwrites any existing file, and the writer's default UTF-8
                ' output matches the declared encoding.
                Using objStreamWriter As New StreamWriter(sOutput)

                    objStreamWriter.WriteLine("<?xml version=""1.0"" encoding=""UTF-8""?>")
                    objStreamWriter.WriteLine("<SQLFAR-HISTORY>")

                    For Each lstitem In ListBox1.Items
                        ' lstitem is an untyped loop variable compared as a string, so blank
                        ' entries are left out of the file.
                        If lstitem <> "" Then
                            ' SecurityElement.Escape turns <, >, &, " and ' into entities so query
                            ' text cannot break the markup; InnerText decodes them again on load.
                            ' Example: "a<b" is written as "a&lt;b".
                            objStreamWriter.WriteLine("<ITEM>" & System.Security.SecurityElement.Escape(lstitem.ToString) & "</ITEM>")
                        End If
                    Next
                    objStreamWriter.WriteLine("</SQLFAR-HISTORY>")
                End Using
            Catch Ex As Exception
                MsgBox("Error: 7006  Target Class Saving ERROR While Tyring to Save XML File: " & sOutput.ToString, MsgBoxStyle.OkOnly, "SqlFar Error")

            End Try

        End If

    End Sub

    ' ==========================================================================================
    '   Save HISTORY to the Default File
    ' ==========================================================================================
    Public Sub flush_history()
        ' The same path History_Load reads at startup.
        Dim fname As String = Globals.History_Dir & "\history.xml"


        Dim objFile As New System.IO.FileInfo(fname)

        ' Both branches write identical content, because StreamWriter creates a missing file and
        ' truncates an existing one; only the error number differs. A missing History_Dir folder
        ' makes the constructor throw, which the Else branch reports as 7008.
        If (objFile.Exists) Then
            Try
                Using objTextStream As New StreamWriter(fname)
                    objTextStream.WriteLine("<?xml version=""1.0"" encoding=""UTF-8""?>")
                    objTextStream.WriteLine("<SQLFAR-HISTORY>")

                    For Each lstitem In ListBox1.Items
                        If lstitem <> "" Then
                            objTextStream.WriteLine("<ITEM>" & System.Security.SecurityElement.Escape(lstitem.ToString) & "</ITEM>")
                        End If
                    Next

                    objTextStream.WriteLine("</SQLFAR-HISTORY>")
                End Using
            Catch ex As Exception
                MsgBox("Error: 7007  ERROR While Tyring to Flush History to XML File (File Exists)", MsgBoxStyle.OkOnly, "SqlFar Error")

            End Try

        Else

            Try
                Using objTextStream As New StreamWriter(fname)
                    objTextStream.WriteLine("<?xml version=""1.0"" encoding=""UTF-8""?>")
                    objTextStream.WriteLine("<SQLFAR-HISTORY>")

                    For Each lstitem In ListBox1.Items
                        If lstitem <> "" Then
                            objTextStream.WriteLine("<ITEM>" & System.Security.SecurityElement.Escape(lstitem.ToString) & "</ITEM>")
                        End If
                    Next

                    objTextStream.WriteLine("</SQLFAR-HISTORY>")
                End Using
            Catch ex As Exception
                MsgBox("Error: 7008  ERROR While Tyring to Flush History to XML File (File Does Not Exist)", MsgBoxStyle.OkOnly, "SqlFar Error")

            End Try

        End If

    End Sub

    ' ==========================================================================================
    '   Enable Double Click On History 
    ' ==========================================================================================
    Private Sub ListBox1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox1.DoubleClick

        Try

            Dim strLine As String = ListBox1.SelectedItem.ToString()

            ' Unlike the buttons, double click routes by prefix: "FILE: " goes to insert_from_hist
            ' and "HISTORY: " to insert_from_hist_hist. An entry with neither prefix does nothing.
            If strLine.StartsWith("FILE: ") Then


                ' Replace with start 1 and count 1 removes only the first occurrence, which is the
                ' leading prefix just matched, so the same text later in the query is kept.
                strLine = Replace(ListBox1.SelectedItem.ToString, "FILE: ", "", 1, 1)
                Form1.insert_from_hist(strLine)

                Exit Sub

            ElseIf strLine.StartsWith("HISTORY: ") Then


                strLine = Replace(ListBox1.SelectedItem.ToString, "HISTORY: ", "", 1, 1)
                Form1.insert_from_hist_hist(strLine)
                Exit Sub

            End If


        Catch ex As Exception

            ' Reached when nothing is selected, because SelectedItem is Nothing and ToString
            ' throws.
            MsgBox("Please Select an Item to Add")

        End Try


    End Sub

End Class

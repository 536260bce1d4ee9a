''' <summary>
''' Shows fixed help for the "Find Files" query box when the window loads. The text lists the htoc
''' fields a query can name, explains that only the condition after WHERE is typed, and gives sample
''' conditions. It is built once in the Load handler, and nothing here reads the archive.
''' </summary>
Public Class FileQueryHelp

    ''' <summary>
    ''' Fills the box with help on the htoc fields that the "Find Files" query box may use.
    ''' </summary>
    Private Sub FileQueryHelp_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' txt starts as Nothing, but Visual Basic string concatenation treats Nothing as empty, so
        ' the first append leaves just the heading.
        Dim txt$ = Nothing
        txt += "Quick File Query Help:" & vbNewLine & vbNewLine
        txt += "Using this tool you can find the files stored in this archive by querying their metadata using standard sql Syntax." & vbNewLine & vbNewLine
        txt += "Available Fields to Query:" & vbNewLine & vbNewLine
        ' These names match the htoc columns that the file query selects, so a renamed column
        ' needs its line changed here as well.
        txt += "fname = The name of the stored file, without its directory" & vbNewLine
        txt += "is_compressed = True if the file is stored deflated, else False" & vbNewLine
        txt += "is_encrypted = True if the file is stored encrypted, else False" & vbNewLine
        txt += "is_ro = True if the file is read only, else False" & vbNewLine
        txt += "ro_key = The read only key of the file" & vbNewLine
        txt += "size = The size of the original file in bytes" & vbNewLine
        txt += "zip_size = The size of the deflated file in bytes (0 when stored uncompressed)" & vbNewLine
        txt += "atime = Date Time the original file was last accessed" & vbNewLine
        txt += "mtime = Date Time the original file was last modified" & vbNewLine
        txt += "ctime = Date Time the original file was created" & vbNewLine
        txt += "verify = The verification marker of the file" & vbNewLine
        txt += "ver_hash = The SqlFar version that stored the file" & vbNewLine
        txt += "usern = The username of the individual who added the file" & vbNewLine
        txt += "groupn = The group (domain) of the individual who added the file" & vbNewLine
        txt += "env = The environment of the file" & vbNewLine
        txt += "hostname = The hostname of the computer system that added the file" & vbNewLine
        txt += "osver = The operating system version of the computer system that added the file" & vbNewLine
        txt += "orig_dir = The directory the file was added from" & vbNewLine
        txt += "out_dir = The directory the file is extracted to" & vbNewLine
        txt += "uid = The unique number of the file in this archive" & vbNewLine & vbNewLine
        ' For example, typing fname like '%.txt' makes the query end in "where fname like
        ' '%.txt'".
        txt += "You do not need to specify the initial portion of the SQL query as it is provided for you: type only the condition that follows WHERE." & vbNewLine & vbNewLine
        txt += "The Following Examples Are Provided to help you perform simple Queries:" & vbNewLine & vbNewLine
        txt += "Find all text files:" & vbNewLine & vbNewLine
        txt += "fname like '%.txt'" & vbNewLine & vbNewLine
        txt += "Find all files stored compressed:" & vbNewLine & vbNewLine
        ' Flags are stored as the text True or False, so the example compares with the quoted
        ' string 'True'.
        txt += "is_compressed = 'True'" & vbNewLine & vbNewLine
        txt += "Find all files larger than one megabyte added by the user ""Administrator"":" & vbNewLine & vbNewLine
        ' 1048576 is 1024 times 1024 bytes, which is one megabyte.
        txt += "size > 1048576 and usern like 'Administrator'" & vbNewLine & vbNewLine
        txt += "You can Also Re-Use, Insert, Delete and Save Your Queries by using the ""History"" dialog Form Found on this Application Dialog " & vbNewLine & vbNewLine
        ' Assigning Text replaces any text set in the designer.
        Me.RichTextBox1.Text = txt
    End Sub
End Class

''' <summary>
''' A form whose load handler builds a fixed help page and shows it in RichTextBox1. The page lists
''' the history fields users can filter on and gives sample condition clauses. The text is built by
''' appending literal pieces to one string, and nothing in it depends on any outside state, so each
''' load produces the same page.
''' </summary>
Public Class HistoryHelp

    ''' <summary>
    ''' Rebuilds the whole help text on each load and replaces the box contents with it.
    ''' </summary>
    Private Sub HistoryHelp_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' String concatenation treats Nothing as empty, so txt needs no initial value before the
        ' first +=.
        Dim txt$ = Nothing
        ' Each piece ends in vbNewLine, and a pair of them leaves an empty line between
        ' paragraphs, so the title is followed by one blank line.
        txt += "Quick Archive History Help:" & vbNewLine & vbNewLine
        txt += "Using this tool you can quickly and efficiently review the metadata describing this archive's activity, it’s accesses and it’s history." & vbNewLine & vbNewLine
        txt += "The Archive History is detailed and enables you to review the Archive’s metadata by querying the following fields using standard sql Syntax:" & vbNewLine & vbNewLine
        txt += "Available Fields to Query:" & vbNewLine & vbNewLine
        ' Field entries end with a single vbNewLine so the list stays packed; only the username
        ' entry adds a second one to close the list with a blank line.
        txt += "dtg = Date Time of the local system when the action took place" & vbNewLine
        txt += "action = This is the field containing the actual activity which occurred" & vbNewLine
        txt += "os = This field describes the Operating System of the user when the specified action took place" & vbNewLine
        txt += "platform = This field describes the platform of the user when the specified action took place" & vbNewLine
        txt += "operatingsys = This field describes the operating system of the user when the specified action took place" & vbNewLine
        txt += "pmem = This field describes the total Physical Memory on the system using the SqlFar" & vbNewLine
        txt += "computername = This field describes the hostname of the computer system currently manipulating the SqlFar" & vbNewLine
        txt += "screenxy = This field describes the computer’s screen dimensions (in pixels) of the computer system currently manipulating the SqlFar" & vbNewLine
        txt += "username = This field describes the username of the individual currently manipulating the SqlFar" & vbNewLine & vbNewLine
        ' Every example below is only the condition part of a query, with no SELECT or FROM, as
        ' this line tells the user.
        txt += "You can query these fields using standard SQL (Search Query Language) database syntax with one exception. You do not need to specify the initial portion of the SQL query as it is provided for you." & vbNewLine & vbNewLine
        txt += "For Example, if you wanted to show all of the instances where any user has Added a File you could use the Following Query:" & vbNewLine & vbNewLine
        ' Each example is written as the bare condition that follows WHERE, matching the sentence
        ' above that says the start of the query is supplied.
        txt += "action like ‘Adding%’ " & vbNewLine & vbNewLine
        ' Inside a VB string literal a doubled quote yields one quote character, so the user sees
        ' the word action and the word Adding in quotes.
        txt += "The query above searches the currently loaded SqlFar for any ""action"" entry that contains the term ""Adding"" with any other text following." & vbNewLine & vbNewLine
        txt += "The Following Examples Are Provided to help you perform simple Queries:" & vbNewLine & vbNewLine
        txt += "Find All instances of the SqlFar Being Loaded, Perhaps to see all of the Usernames:" & vbNewLine & vbNewLine
        txt += "action like ‘Loaded%’" & vbNewLine & vbNewLine
        txt += "Find All instances of Files Being Deleted, Perhaps to see all of the Usernames performing the deletion:" & vbNewLine & vbNewLine
        txt += "action like ‘User Deleted%’" & vbNewLine & vbNewLine
        txt += "Find All instances of Files Being Added, perhaps to seel all of the Usernames performing the additions:" & vbNewLine & vbNewLine
        txt += "Action like ‘Adding%’" & vbNewLine & vbNewLine
        txt += "You can Also perform date-time based queries, for example you are trying to determine all the files added on 5 May 2007:" & vbNewLine & vbNewLine
        ' The trailing % wildcard lets any text follow the date, so a dtg value that starts with
        ' that date and carries a time after it still matches.
        txt += "dtg like '5/5/2007%'" & vbNewLine & vbNewLine
        txt += "You can also perform username based queries, for example you are trying to determine which files where added by the user ""Administrator"" on the Computer System named ""HOST01.example"" " & vbNewLine & vbNewLine
        ' Joining two conditions with and keeps only rows matching both; with no wildcard, each
        ' like compares against the whole value.
        txt += "computername like 'HOST01.example' and username like 'Administrator'" & vbNewLine & vbNewLine
        ' This paragraph ends with a single vbNewLine, so the closing sentence starts on the next
        ' line with no gap, and the text ends after the final pair.
        txt += "you can combine these queries to find very detailed information regarding the activity associated with a particular SqlFar using these powerful queries!" & vbNewLine
        txt += "You can Also Re-Use, Insert, Delete and Save Your Queries, Reload them as you desire by using the ""History"" dialog Form Found on this Application Dialog " & vbNewLine & vbNewLine

        ' The box is read-only to the user; this assignment overwrites the empty text set in the
        ' designer.
        Me.RichTextBox1.Text = txt

    End Sub
End Class

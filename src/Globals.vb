' Holds app-wide state: the shared History_table list, the Documents folder used for history and
' temporary files, and the install folder where the help file is found. Hist_OBJ groups a file
' name, its list item and a log path.
Option Strict Off
Imports System
Imports System.Collections
Imports Microsoft
Imports System.Data.SQLite

Module Globals
    Public History_table As New ArrayList
    Public History_Dir As String = My.Computer.FileSystem.SpecialDirectories.MyDocuments
    Public TEMP_DIR As String = History_Dir & "\"
    Public Install_Dir As String = My.Application.Info.DirectoryPath
End Module

Public Class Hist_OBJ
    Public AppPath As String = Environment.CurrentDirectory
    Public logpath As String = AppPath & "\" + "LOGS\"
    Public Property FILE_NAME As String
    Public LVW As ListViewItem
    Private PAYLOAD As New ArrayList
End Class

' Gathers metadata about one file on disk, along with the current user, domain, machine and OS,
' into one object. Only the constructor fills the fields, from a FileInfo and from Environment.
' Every property is a plain get and set over its backing field. The compressed, encrypted and
' read-only flags start False, zip_size starts at 0, and out_dir, verify and ver_hash get fixed
' text. Construction needs an existing file, and any failure shows a message box and then
' propagates to the caller.
Imports System.IO


Public Class Sqlfar_Obj
    Private _fname As String
    Private _short_fname As String
    Private _is_compressed As Boolean
    Private _is_encrypted As Boolean
    Private _is_ro As Boolean
    Private _ro_key As String
    Private _size As Long
    ''' <summary>
    ''' This is an Integer, unlike _size, so it holds at most Integer.MaxValue; the constructor
    ''' always sets it to 0.
    ''' </summary>
    Private _zip_size As Integer
    ''' <summary>
    ''' These three times are the local-time values FileInfo reports for the file.
    ''' </summary>
    Private _a_time As DateTime
    Private _m_time As DateTime
    Private _c_time As DateTime
    Private _verify As String
    Private _ver_hash As String
    Private _username As String
    Private _groupname As String
    Private _env_hash As String
    Private _f_type As String
    Private _orig_dir As String
    Private _out_dir As String
    Private _hostname As String
    Private _osver As String
    ''' <summary>
    ''' No property here checks its value, so after construction a caller can assign anything,
    ''' including Nothing, and nothing keeps the fields consistent with the file.
    ''' </summary>
    Public Property hostname() As String
        Get
            Return _hostname
        End Get
        Set(ByVal value As String)
            _hostname = Value
        End Set
    End Property

    Public Property osver() As String
        Get
            Return _osver
        End Get
        Set(ByVal value As String)
            _osver = Value
        End Set
    End Property

    Public Property short_fname() As String
        Get
            Return _short_fname
        End Get
        Set(ByVal value As String)
            _short_fname = Value
        End Set
    End Property
   
    Public Property out_dir() As String
        Get
            Return _out_dir
        End Get
        Set(ByVal value As String)
            _out_dir = Value
        End Set
    End Property

    Public Property orig_dir() As String
        Get
            Return _orig_dir
        End Get
        Set(ByVal value As String)
            _orig_dir = Value
        End Set
    End Property

    Public Property f_type() As String
        Get
            Return _f_type
        End Get
        Set(ByVal value As String)
            _f_type = Value
        End Set
    End Property

    Public Property env_hash() As String
        Get
            Return _env_hash
        End Get
        Set(ByVal value As String)
            _env_hash = Value
        End Set
    End Property

    Public Property groupname() As String
        Get
            Return _groupname
        End Get
        Set(ByVal value As String)
            _groupname = Value
        End Set
    End Property

    Public Property username() As String
        Get
            Return _username
        End Get
        Set(ByVal value As String)
            _username = Value
        End Set
    End Property

    Public Property ver_hash() As String
        Get
            Return _ver_hash
        End Get
        Set(ByVal value As String)
            _ver_hash = Value
        End Set
    End Property

    Public Property verify() As String
        Get
            Return _verify
        End Get
        Set(ByVal value As String)
            _verify = Value
        End Set
    End Property

    Public Property c_time() As DateTime
        Get
            Return _c_time
        End Get
        Set(ByVal value As DateTime)
            _c_time = Value
        End Set
    End Property

    Public Property m_time() As DateTime
        Get
            Return _m_time
        End Get
        Set(ByVal value As DateTime)
            _m_time = Value
        End Set
    End Property

    Public Property a_time() As DateTime
        Get
            Return _a_time
        End Get
        Set(ByVal value As DateTime)
            _a_time = Value
        End Set
    End Property

    ''' <summary>
    ''' This is the file's length in bytes, copied once at construction, so it does not follow later
    ''' changes to the file.
    ''' </summary>
    Public Property size() As Long
        Get
            Return _size
        End Get
        Set(ByVal value As Long)
            _size = Value
        End Set
    End Property

    Public Property zip_size() As Integer
        Get
            Return _zip_size
        End Get
        Set(ByVal value As Integer)
            _zip_size = Value
        End Set
    End Property

    Public Property is_ro() As Boolean
        Get
            Return _is_ro
        End Get
        Set(ByVal value As Boolean)
            _is_ro = Value
        End Set
    End Property

    Public Property is_encrypted() As Boolean
        Get
            Return _is_encrypted
        End Get
        Set(ByVal value As Boolean)
            _is_encrypted = Value
        End Set
    End Property

    Public Property is_compressed() As Boolean
        Get
            Return _is_compressed
        End Get
        Set(ByVal value As Boolean)
            _is_compressed = Value
        End Set
    End Property

    Public Property fname() As String
        Get
            Return _fname
        End Get
        Set(ByVal value As String)
            _fname = Value
        End Set
    End Property

    ''' <summary>
    ''' The field values are a snapshot taken at this moment. A Nothing or malformed my_path makes
    ''' FileInfo throw, which lands in the Catch below.
    ''' </summary>
    Sub New(ByVal my_path As String)
        Try
            Dim file_info As New System.IO.FileInfo(my_path)
            ' This keeps my_path exactly as passed, so a relative path stays relative rather than
            ' being resolved to a full path.
            Me.fname = my_path
            ' Extension includes the leading dot, so "C:\a\b.db" gives ".db", and a name with no
            ' extension gives an empty string.
            Me.f_type = file_info.Extension
            ' This is the domain of the running user, not any group that owns the file.
            Me.groupname = System.Environment.UserDomainName
            Me.is_compressed = False
            Me.is_encrypted = False
            Me.is_ro = False
            ' Local times. These do not throw for a missing file; the Length read below does.
            Me.m_time = file_info.LastWriteTime
            Me.c_time = file_info.CreationTime
            Me.a_time = file_info.LastAccessTime
            ' This is the parent directory's path, so "C:\a\b.db" gives "C:\a".
            Me.orig_dir = file_info.Directory.ToString
            Me.out_dir = "Not Used"
            ' This is the name and extension without the directory, so "C:\a\b.db" gives "b.db".
            Me.short_fname = file_info.Name
            ' Length is a Long, so sizes above Integer.MaxValue bytes fit; a missing file throws
            ' here.
            Me.size = file_info.Length
            Me.zip_size = 0
            Me.username = System.Environment.UserName
            ' This is fixed text and is not taken from ProtocolInfo.SqlfarVer.
            Me.ver_hash = "Sqlfar V1.0.0"
            Me.verify = "NotUsed"
            ' MachineName and OSVersion describe the computer running this code, not the one where
            ' the file was made.
            Me.hostname = Environment.MachineName
            Me.osver = Environment.OSVersion.ToString
        Catch ex As Exception
            ' Shows a box, then rethrows, so the caller gets no partly filled object.
            MsgBox("Error: 4001, Error While Creating New SqlFar Object", MsgBoxStyle.OkOnly, "SqlFar Error")
            ' A bare Throw passes on the original exception with its stack trace.
            Throw
        End Try
    End Sub
End Class

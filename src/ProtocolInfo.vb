''' <summary>
''' Holds the program's version strings as shared public fields, which any code can change.
''' </summary>
Module ProtocolInfo
    Public SqlfarVer As String = "0.0.1"
    Public SqliteVer As String = "1.0.40.0"
    Public NetRuntimeVer As String = "2.0"
End Module

'''<summary>
'''Interface for Storing documents
'''</summary>
''' <remarks></remarks>
Public Interface DocumentManager

    ''' <summary>
    ''' filelength is ByRef so that implementations can return a length alongside the byte array;
    ''' the optional flag is False when omitted.
    ''' </summary>
    Function GetEncryptedFiles(ByVal filename As String, ByRef filelength As Integer, Optional ByVal showImageForFileNotExisting As Boolean = False) As Byte()
    Sub SetFiles(ByVal theStream As IO.Stream, ByVal filename As String)

    ''' <summary>
    ''' Follows the same ByRef length pattern as GetEncryptedFiles, but without the optional flag.
    ''' </summary>
    Function GetFiles(ByVal filename As String, ByRef filelength As Integer) As Byte()
    Sub SetEncryptedFiles(ByVal theStream As IO.Stream, ByVal filename As String)
    Sub SetNewFile(ByVal fileData As Byte(), ByVal filename As String)

    Sub DeleteFile(ByVal filename As String)

    ''' <summary>
    ''' Uses the same ByRef length pattern as the byte-returning getters, but returns a path string
    ''' instead of data.
    ''' </summary>
    Function GetEncryptedFilePath(ByVal filename As String, ByRef filelength As Integer) As String

    Sub SetEncryptedFilesForOffice2007(ByVal theStream As IO.Stream, ByVal filename As String)

End Interface

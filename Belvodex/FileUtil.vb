Imports System.IO
Imports System.Text

'Summary: file utilities for the POP server's message store
Module FileUtil

    'the size of the file in bytes
    Function GetFileSize(ByVal FileName As String) As Long
        Return New FileInfo(FileName).Length
    End Function

    'the name after the last \ or / of the path
    Function GetFileNameFromPath(ByVal FilePath As String) As String
        Return FilePath.Substring(FilePath.LastIndexOfAny(New Char() {"\"c, "/"c}) + 1)
    End Function

    'the whole file as text, one character a byte as ByteUtil reads it
    Function GetFileText(ByVal FileName As String) As String
        Return Encoding.ASCII.GetString(GetFileBytes(FileName))
    End Function

    'the whole file as bytes
    Function GetFileBytes(ByVal FileName As String) As Byte()
        Return File.ReadAllBytes(FileName)
    End Function

End Module

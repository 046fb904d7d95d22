Option Strict Off
Option Explicit On

Imports Belvodex.FileUtil
Imports Belvodex.ByteUtil

''' <summary>
''' One stored message file served to a mail client. Uid is the file name, and Size is the on-disk
''' length read once at construction, not counting stuffed dots.
''' </summary>
Public Class PopMessage
    Public Sub New(ByVal Filename As String)
        m_Filename = Filename
        m_Deleted = False
        m_Size = FileUtil.GetFileSize(m_Filename)
        m_Uid = FileUtil.GetFileNameFromPath(m_Filename)
    End Sub

    ''' <summary>
    ''' Errors are ignored and Deleted is not changed here.
    ''' </summary>
    Public Sub Delete()
        Try
            System.IO.File.Delete(m_Filename)
        Catch
        End Try
    End Sub

    Public Overloads Overrides Function ToString() As String
        ' Dot-stuffing: a line starting with "." gets a second one, so the client does not take it
        ' as the end marker.
        Dim strMsg As String = ByteUtil.ByteReplace(GetFileText(m_Filename), vbCrLf & ".", vbCrLf & "..")
        If Not strMsg.EndsWith(vbCrLf) Then
            strMsg &= vbCrLf
        End If
        Return strMsg
    End Function

    Public Function ToArray() As Byte()
        Dim bytMsg() As Byte = ByteUtil.ByteReplace(GetFileBytes(m_Filename), vbCrLf & ".", vbCrLf & "..")
        If bytMsg Is Nothing Then Return Nothing
        If Not (bytMsg(bytMsg.Length - 2) = 13 And bytMsg(bytMsg.Length - 1) = 10) Then
            ByteUtil.ByteCat(bytMsg, ByteUtil.GetAsciiBytes(vbCrLf))
        End If
        Return bytMsg
    End Function

    Public Function GetLines(ByVal LineCount As Long) As Byte()
        Dim bytMsg As Byte()
        ' Splits at the first blank line into headers and body; with no body only the headers plus
        ' a blank line are returned.
        Dim arMsg As ArrayList = ByteUtil.ByteSplit(Me.ToArray, vbCrLf & vbCrLf, 2)
        bytMsg = arMsg(0)
        ByteUtil.ByteCat(bytMsg, vbCrLf & vbCrLf)
        If arMsg.Count < 2 Then Return bytMsg
        Dim bytBodyLines As Byte() = ByteUtil.BytesUpToToken(arMsg(1), vbCrLf, LineCount)
        If bytBodyLines Is Nothing Then Return bytMsg
        ByteUtil.ByteCat(bytMsg, bytBodyLines)
        If Not (bytMsg(bytMsg.Length - 2) = 13 And bytMsg(bytMsg.Length - 1) = 10) Then
            ByteUtil.ByteCat(bytMsg, ByteUtil.GetAsciiBytes(vbCrLf))
        End If
        Return bytMsg
    End Function

    Public ReadOnly Property Size() As Long
        Get
            Return m_Size
        End Get
    End Property

    Public ReadOnly Property Uid() As String
        Get
            Return m_Uid
        End Get
    End Property

    Public Property Deleted() As Boolean
        Get
            Return m_Deleted
        End Get
        Set(ByVal Value As Boolean)
            m_Deleted = Value
        End Set
    End Property

    Private m_Deleted As Boolean
    Private m_Size As Long
    Private m_Uid As String
    Private m_Filename As String

End Class

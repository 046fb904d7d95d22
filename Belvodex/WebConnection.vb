Option Explicit On

Imports Microsoft.VisualBasic
Imports Dart.Powertcp.Sockets
Imports System.IO

''' <summary>
''' Serves one accepted connection: reads the request line and headers, sends a generated report or
''' an image from root\images, then closes the socket.
''' </summary>
Public Class WebConnection
    Private m_Tcp As Tcp
    Private m_LogFileName As String
    Private m_RootDir As String

    Public Sub Execute()
        Dim Request, File As String
        Dim Present, GetIndex As Boolean

        Request = ""
        File = ""
        Present = False
        GetIndex = False

        Request = m_Tcp.Stream.Read(vbCrLf, 5000, Present)

        If Present Then

            Dim info As New WebRequest(Request)
            ' Browsers send forward slashes; converting them lets the backslash search below find
            ' the last path segment.
            File = info.Filename.Replace("/", "\")
            ' An empty path or a bare slash asks for the site root, which is answered with today's
            ' summary.
            If File = "" Or File = "\" Then
                GetIndex = True
            End If
            File = m_RootDir + File

            Dim Headers As String
            Headers = ""

            Dim lineOfText As String = m_Tcp.Stream.Read(vbCrLf, 1000, Present)
            ' A read that returns just CRLF is the empty line that closes the header block.
            While Present And lineOfText <> vbCrLf
                Headers += lineOfText
                lineOfText = m_Tcp.Stream.Read(vbCrLf, 1000, Present)
            End While

            Dim temp_file_stream As FileStream

            ' Present now comes from the last header read, so a page is sent only after the blank
            ' line that ends the headers has arrived.
            If Present Then

                If GetIndex Then
                    m_Tcp.Send(general.mainprocess.web("today.htm"))
                Else
                    ' Keep only the name after the last backslash, so any folder part of the path
                    ' is dropped: "\images\logo.gif" becomes "logo.gif".
                    File = Mid(File, InStrRev(File, "\") + 1)
                    ' Names arrive lowercased from WebRequest, so "/Today.HTM" still matches
                    ' "today.htm".
                    Select Case File
                        Case "top10blacklistedaddresses.htm"
                            m_Tcp.Send(general.mainprocess.web("top10blacklistedaddresses.htm"))
                        Case "top10spammers.htm"
                            m_Tcp.Send(general.mainprocess.web("top10spammers.htm"))
                        Case "top10spamsubjects.htm"
                            m_Tcp.Send(general.mainprocess.web("top10spamsubjects.htm"))
                        Case "top10validatedsenders.htm"
                            m_Tcp.Send(general.mainprocess.web("top10validatedsenders.htm"))
                        Case "today.htm"
                            m_Tcp.Send(general.mainprocess.web("today.htm"))
                        Case "listindex.htm"
                            m_Tcp.Send(general.mainprocess.web("listindex.htm"))
                        Case "validationqueue.htm"
                            m_Tcp.Send(general.mainprocess.web("validationqueue.htm"))

                        Case Else

                            Try
                                temp_file_stream = New FileStream(m_RootDir + "\images\" + File, FileMode.Open, FileAccess.Read)
                            Catch
                                m_Tcp.Send(general.mainprocess.web(File)) : m_Tcp.Close() : Exit Sub
                            End Try


                            Try
                                m_Tcp.Send(GetResponseHeader(temp_file_stream))

                                ' Copy in 2048-byte chunks and send only BytesRead bytes, so a
                                ' 5000-byte file goes out as 2048, 2048 and 904 bytes.
                                Dim Buf(2047) As Byte
                                Dim BytesRead As Integer
                                BytesRead = temp_file_stream.Read(Buf, 0, Buf.Length)
                                While BytesRead > 0
                                    m_Tcp.Send(Buf, 0, BytesRead, Net.Sockets.SocketFlags.None)
                                    BytesRead = temp_file_stream.Read(Buf, 0, Buf.Length)
                                End While

                            Finally
                                ' Closed also when a send fails on a dropped client.
                                temp_file_stream.Close()
                            End Try

                    End Select
                End If
                ' Headers cut off before their blank line leave no file open: nothing is sent.
            ElseIf temp_file_stream IsNot Nothing Then

                m_Tcp.Send(GetResponseHeader(temp_file_stream))

                Dim Buf(2047) As Byte
                Dim BytesRead As Integer
                BytesRead = temp_file_stream.Read(Buf, 0, Buf.Length)
                While BytesRead > 0
                    m_Tcp.Send(Buf, 0, BytesRead, Net.Sockets.SocketFlags.None)
                    BytesRead = temp_file_stream.Read(Buf, 0, Buf.Length)
                End While

                temp_file_stream.Close()

            End If

        End If
        ' The socket is closed on every path, so each connection serves a single request.
        m_Tcp.Close()
    End Sub

    Public Shared ReadOnly Property DefPort() As Integer
        Get
            Return 80
        End Get
    End Property

    Public Shared ReadOnly Property ServerName() As String
        Get
            Return "(BELVODEX) Web Server"
        End Get
    End Property

    Public Sub New(ByRef Socket As Tcp, ByVal LogFileName As String)
        m_Tcp = Socket
        m_LogFileName = LogFileName
        ' Reports and images are served from the root folder beside the executable; if it cannot
        ' be created, construction still completes.
        m_RootDir = Application.StartupPath + "\root"
        Try
            If Not Directory.Exists(m_RootDir) Then
                Directory.CreateDirectory(m_RootDir)
            End If
        Catch
        End Try
    End Sub


    Private Sub LogEntry(ByVal Request As WebRequest, ByVal RemoteIP As String, ByVal ResponseCode As Integer)
        Dim Entry As String
        Entry = DateTime.Now.ToString("hh:mm:ss")
    End Sub


    'Returns the proper response header for the specified file
    Private Function GetResponseHeader(ByVal File As FileStream) As String

        'Success response line
        Dim Header As String = "HTTP/1.0 200 OK" + vbCrLf

        'Server identification
        Header += "Server: " + ServerName + vbCrLf

        'Date header
        Header += "Date: " + DateTime.Now.ToString + vbCrLf

        'Note that we don't need to send "Last-Modified" here.  Why?  Well
        'think about how it gets used.  A client sends an "If-Modified-Since"
        'header with the date of the file when it loaded it last.  The HTTP
        'server then figures out whether the version on the disk is newer than
        'the proffered date.  If it is, it sends the file back to the client,
        'if not it sends a "304-NOT MODIFIED" response code, which tells the
        'client that its copy is up to date...  just looking as its Last-Modfied
        'date would be pointless.

        'Format the file's type according to
        'HTTP standards and include it
        Header += GetContentType(File.Name) + vbCrLf

        'Tell them how big the file is
        Header += "Content-Length: " + File.Length.ToString + vbCrLf

        ' The empty line ends the header block, and the file bytes follow directly.
        Header += vbCrLf

        Return Header

    End Function

    'Returns a proper content type (or MIME type) for the request.  If an
    'extension type is not specified in this function, it returns the
    'generic content type "text/plain" so that we always return a header
    Private Function GetContentType(ByVal fn As String) As String
        Dim Extension As String
        Dim ContentType As String = "Content-Type: text/plain"
        Dim i As Integer

        ' Only the text after the last dot counts, so "a.tar.gz" gives "GZ" and falls back to
        ' text/plain, as does a name with no dot.
        i = InStrRev(fn, ".")
        If i > 0 Then
            Extension = UCase(Mid(fn, i + 1))
        End If

        Select Case Extension
            Case "ZIP", "ARJ", "TGZ", "TAR", "LZH", "LZA", "EXE", "COM"
                ContentType = "Content-Type: application/octet-stream"
            Case "GIF"
                ContentType = "Content-Type: image/gif"
            Case "JPG", "JPEG"
                ContentType = "Content-Type: image/jpeg"
            Case "HTM", "HTML"
                ContentType = "Content-Type: text/html"
        End Select

        Return ContentType
    End Function


End Class

Imports System.IO
Imports System.Text
Imports Dart.PowerTCP.Sockets
Imports Microsoft.Win32

''' <summary>
''' Serves one POP3 client over an already connected socket: the constructor prepares the box
''' directories, then Execute runs the command loop until QUIT or a dropped connection. The cached
''' message list, deletion marks and box size live in fields, while the user id and login flag are
''' locals of Execute, so each connection needs its own instance.
''' </summary>
Public Class Connection
    ''' <summary>
    ''' 110 is the standard POP3 port.
    ''' </summary>
    Shared ReadOnly Property DefPort() As Integer
        Get
            Return 110
        End Get

    End Property
    Shared ReadOnly Property ServerName() As String
        Get
            Return "(BELVODEX) POP Server"
        End Get
    End Property
    Private Const GREETING As String = "(BELVODEX) POP Server (v1.0.5)"
    Private Const BUFFERSIZE As Integer = 4096

    Private m_BoxDir As String = ""     'the root directory for pop client boxes
    ''' <summary>
    ''' Set by GetListing from the file sizes and reduced by each DELE, so it excludes messages
    ''' marked deleted.
    ''' </summary>
    Private m_BoxSize As Long = 0       'the size of the users mail box in bytes
    ''' <summary>
    ''' STAT subtracts this from m_Messages.Count to report only undeleted messages.
    ''' </summary>
    Private m_DeletedCount As Long = 0  'the messages marked deleted in this session
    ''' <summary>
    ''' Stays empty until a PASS succeeds, because CheckAuthorization sets it only after the
    ''' password matches.
    ''' </summary>
    Private m_MessageDir As String = "" 'the directory containing the users messages
    ''' <summary>
    ''' Stays Nothing until the first transaction command calls GetListing. Its order fixes the
    ''' 1-based message numbers for the whole session.
    ''' </summary>
    Private m_Messages As ArrayList     'the users messages
    Private m_AdminDir As String        'the admin directory
    Private m_Tcp As Tcp

    Public Sub Execute()

        Try

            ' The greeting goes out before any command is read, as POP3 clients wait for it.
            SendData(m_Tcp, ByteUtil.GetAsciiBytes(String.Concat("+OK ", GREETING, Constants.vbCrLf)), BUFFERSIZE)

            Dim found As Boolean = False
            Dim data As String
            Dim Uid As String = ""
            Dim Authorized As Boolean = False
            Dim Args() As String
            Dim Cmd As String
            Dim Response() As Byte


            While m_Tcp.Connected
                ' found reports whether CRLF was seen; only then does data end with the two
                ' line-end characters cut off below.
                data = m_Tcp.Stream.Read(vbCrLf, 50, found)
                If found Then
                    'strip out newlines
                    data = data.Substring(0, data.Length - 2)
                    ' Splitting on single spaces makes repeated spaces produce empty arguments, so
                    ' "USER  bob" has three parts and fails the two-part check.
                    Args = data.Split(" "c)
                    Cmd = Trim(UCase(Args(0)))

                    Select Case Cmd
                        Case "AUTH"
                            'authentication is not supported
                            Dim AuthWarning As Boolean = False
                            ' The registry flag makes the notice appear only on the first AUTH
                            ' ever seen. A missing or unparsable value counts as not yet shown.
                            Try
                                AuthWarning = Boolean.Parse(GetSetting("BELVODEX", "SetupInformation", "SPAWarning", CStr(False)))
                            Catch
                                AuthWarning = False
                            End Try

                            If Not AuthWarning Then
                                SaveSetting("BELVODEX", "SetupInformation", "SPAWarning", CStr(True))
                                MsgBox("Your Mail Client Has Requested Secure Password Authentication and or SSL.  " & _
                                "(BELVODEX) does not require this and your mail program may not retrieve mail if you have 'Requires " & _
                                "Secure Password Authentication or SSL Switched On. If you Have This Switched On Please Turn It Off'.  " & _
                                "See Help / Setup Guides for examples on how to configure different mail clients.", MsgBoxStyle.Exclamation, _
                                "Notice")
                            End If
                            ' AUTH is answered -ERR whether or not the dialog was shown.
                            Response = ByteUtil.GetAsciiBytes("-ERR Illegal Command" & Constants.vbCrLf)

                        Case "USER"
                            If Args.Length = 2 Then
                                ' USER only records the name; nothing is checked until PASS.
                                Uid = Args(1)
                                Response = ByteUtil.GetAsciiBytes("+OK send password" & Constants.vbCrLf)
                                General.MainProcess.UpdateStatus("User Logged Into POP Server " & Uid)
                            Else
                                Response = ByteUtil.GetAsciiBytes("-ERR Illegal Command" & Constants.vbCrLf)
                                General.MainProcess.UpdateStatus3("Invalid Command Received " & data, "POP Server")
                            End If

                        Case "PASS"
                            If Args.Length = 2 Then
                                ' Each PASS overwrites Authorized, so a failed retry after a
                                ' successful login revokes access. PASS before USER checks an
                                ' empty name, which IsInsideBoxDir rejects.
                                Authorized = CheckAuthorization(Uid, Args(1))
                                If Authorized Then
                                    Response = ByteUtil.GetAsciiBytes(String.Concat("+OK user ", Uid, " logged in", Constants.vbCrLf))
                                Else
                                    Response = ByteUtil.GetAsciiBytes("-ERR Authorization failed" & Constants.vbCrLf)
                                    General.MainProcess.UpdateStatus3("Invalid Username / Password, Username = " & Uid, "POP Server")
                                End If
                            Else
                                Response = ByteUtil.GetAsciiBytes("-ERR Illegal Command" & Constants.vbCrLf)
                            End If

                        Case "STAT"
                            If Authorized Then

                                ' When ForceProcessNow is set, MainProcess is pointed at this
                                ' account and run before GetListing. Because GetListing caches,
                                ' this can only change the list when STAT is the first listing
                                ' command.
                                If General.ForceProcessNow Then
                                    General.MainProcess.SetAccount(Uid)
                                    General.MainProcess.ProcessNow()
                                End If
                                GetListing()
                                Response = ByteUtil.GetAsciiBytes( _
                                    String.Concat("+OK ", (m_Messages.Count - m_DeletedCount).ToString, " ", m_BoxSize.ToString, Constants.vbCrLf))
                            Else
                                Response = ByteUtil.GetAsciiBytes("-ERR Illegal Command" & Constants.vbCrLf)
                            End If

                        Case "RETR"
                            If Authorized Then

                                GetListing()
                                If Args.Length = 2 Then
                                    ' Val reads the leading number and gives 0 for non-numeric
                                    ' text, which GetRetrResponse rejects as out of range.
                                    Response = GetRetrResponse(CLng(Val(Args(1))))
                                Else
                                    Response = ByteUtil.GetAsciiBytes("-ERR Illegal Command" & Constants.vbCrLf)
                                End If
                            Else
                                Response = ByteUtil.GetAsciiBytes("-ERR Illegal Command" & Constants.vbCrLf)
                            End If

                        Case "DELE"
                            If Authorized Then

                                GetListing()
                                If Args.Length = 2 Then
                                    Response = ByteUtil.GetAsciiBytes(GetDeleResponse(CLng(Val(Args(1)))))
                                Else
                                    Response = ByteUtil.GetAsciiBytes("-ERR Illegal Command" & Constants.vbCrLf)
                                End If
                            Else
                                Response = ByteUtil.GetAsciiBytes("-ERR Illegal Command" & Constants.vbCrLf)
                            End If

                        Case "TOP"
                            If Authorized Then

                                GetListing()
                                If Args.Length = 3 Then
                                    Response = GetTopResponse(CLng(Val(Args(1))), CLng(Val(Args(2))))
                                Else
                                    Response = ByteUtil.GetAsciiBytes("-ERR Illegal Command" & Constants.vbCrLf)
                                End If
                            Else
                                Response = ByteUtil.GetAsciiBytes("-ERR Illegal Command" & Constants.vbCrLf)
                            End If

                        Case "LIST"
                            If Authorized Then

                                GetListing()
                                ' A non-numeric argument makes Val return 0, which GetListResponse
                                ' treats like a bare LIST and answers with the full listing.
                                If Args.Length = 2 Then
                                    Response = ByteUtil.GetAsciiBytes( _
                                        GetListResponse(CLng(Val(Args(1)))))
                                Else
                                    Response = ByteUtil.GetAsciiBytes( _
                                        GetListResponse(0))
                                End If
                            Else
                                Response = ByteUtil.GetAsciiBytes("-ERR Illegal Command" & Constants.vbCrLf)
                            End If

                        Case "UIDL"
                            If Authorized Then

                                GetListing()
                                If Args.Length = 2 Then
                                    Response = ByteUtil.GetAsciiBytes( _
                                        GetUidlResponse(CLng(Val(Args(1)))))
                                Else
                                    Response = ByteUtil.GetAsciiBytes( _
                                        GetUidlResponse(0))
                                End If
                            Else
                                Response = ByteUtil.GetAsciiBytes("-ERR Illegal Command" & Constants.vbCrLf)
                            End If

                        Case "QUIT"
                            ' Deletions marked by DELE take effect only here, so a connection that
                            ' drops without QUIT keeps every message. Before login m_Messages is
                            ' Nothing and nothing is removed.
                            DeleteMessages()
                            Response = ByteUtil.GetAsciiBytes("+OK Goodbye" & Constants.vbCrLf)

                        Case Else
                            General.MainProcess.UpdateStatus3("Illegal Command - " & Cmd, "POP Server")
                            Response = ByteUtil.GetAsciiBytes("-ERR Illegal Command" & Constants.vbCrLf)
                    End Select
                Else
                    ' A read that finds no CRLF is answered -ERR, and the loop goes on while the
                    ' socket stays connected.
                    General.MainProcess.UpdateStatus3("Illegal Command - " & Cmd, "POP Server")
                    Response = ByteUtil.GetAsciiBytes("-ERR Illegal Command" & Constants.vbCrLf)
                End If

                ' Every branch above sets a non-empty Response, so each read gets exactly one
                ' reply.
                If Response.Length > 0 Then
                    'send the response
                    SendData(m_Tcp, Response, BUFFERSIZE)

                    'kill the socket if the QUIT command was sent
                    If Cmd = "QUIT" Then m_Tcp.Close()

                End If


            End While

        Catch Ex As Exception
            ' Any failure ends the session by closing the socket, and a failure while closing is
            ' ignored. Marked deletions are not applied on this path.
            Try : m_Tcp.Close() : Catch : End Try
        End Try

    End Sub

    ''' <summary>
    ''' Directories are prepared first because SaveBoxDirToRegistry writes m_BoxDir, which
    ''' InitDirectories sets.
    ''' </summary>
    Public Sub New(ByRef Socket As Tcp, ByVal LogFileName As String)
        m_Tcp = Socket
        InitDirectories()
        SaveBoxDirToRegistry()
    End Sub

    'save box dir to registry
    Private Sub SaveBoxDirToRegistry()
        Try
            ' CreateSubKey opens or creates the key under HKEY_LOCAL_MACHINE. Any failure, such as
            ' lacking write access, is ignored and the path is simply not recorded.
            Dim Key As RegistryKey = Registry.LocalMachine.CreateSubKey("SOFTWARE\Dart\PowerTCP\Sample Applications\PopServer")
            If Key Is Nothing Then Exit Sub
            Key.SetValue("BoxDir", m_BoxDir)
            Key.Close()
        Catch
        End Try

    End Sub

    Private Sub InitDirectories()

        ' Boxes live in a "boxes" folder next to the executable. Each user has a subfolder holding
        ' passwd and a messages folder, as CheckAuthorization and GetPassword expect.
        m_BoxDir = Application.StartupPath & "\boxes"

        'create the box directory if it does not already exist
        Try
            ' The admin setup below runs only when this call created the boxes folder. If the
            ' folder already existed or creating it fails, the method leaves at the Exit Sub that
            ' follows.
            If Not Directory.Exists(m_BoxDir) Then
                Directory.CreateDirectory(m_BoxDir)
                GoTo directorycreated
            End If
        Catch
        End Try
        Exit Sub

        'the admin directory and message stores
directorycreated:
        m_AdminDir = m_BoxDir & "\admin"
        Try
            If Not Directory.Exists(m_AdminDir) Then
                Directory.CreateDirectory(m_AdminDir)
            End If
            If Not Directory.Exists(m_AdminDir & "\" & "messages") Then
                Directory.CreateDirectory(m_AdminDir & "\" & "messages")
            End If

        Catch
            ' Without the admin folders there is nowhere to put the password or test message, so
            ' setup stops.
            Exit Sub
        End Try

        'the password file for the admin account
        Try
            Dim fname As String = m_AdminDir & "\passwd"
            Dim encryptedpasswd As String
            ' An existing passwd file is never overwritten.
            If Not File.Exists(fname) Then
                Dim Stream As FileStream = New FileStream(m_AdminDir & "\passwd", FileMode.Create)
                encryptedpasswd = EncryptPassword("admin")
                ' The character count serves as the byte count, which matches because ASCII
                ' encodes each character as one byte.
                Stream.Write(Encoding.ASCII.GetBytes(encryptedpasswd), 0, encryptedpasswd.Length)
                Stream.Close()
            End If
        Catch
        End Try

        'create a test message for the admin account
        CreateTestMessage()
    End Sub

    Private Sub CreateTestMessage()
        Dim Stream As FileStream
        Try
            ' FileMode.Create replaces any existing file of this name. If the file cannot be
            ' opened, no message is written.
            Stream = New FileStream(m_AdminDir & "\messages\000000001.eml", FileMode.Create)
        Catch
            Exit Sub
        End Try

        StreamWriteLine(Stream, "To: Postmaster <postmaster@localhost>")
        StreamWriteLine(Stream, "Message-ID: <4291851d0502dd07d3@[127.0.0.1]>")
        StreamWriteLine(Stream, "Received: from relay.example [192.168.0.80] by localhost; Fri, 21 Mar 2003 13:32:27 -0500")
        StreamWriteLine(Stream, "Date: Fri, 21 Mar 2003 13:32:33 -0500")
        StreamWriteLine(Stream, "From: Albert Grizzly Control Office <abgco@test.com>")
        StreamWriteLine(Stream, "Subject: Alberta Grizzly Bear Notice")
        StreamWriteLine(Stream, "Organization: Albert Grizzly Control")
        StreamWriteLine(Stream, "Content-Type: text/plain; charset=""iso-8859-1""")
        StreamWriteLine(Stream, "Content-Transfer-Encoding: quoted-printable")
        ' The X-UIDL value is the same number as the file name.
        StreamWriteLine(Stream, "X-UIDL: 000000001")
        StreamWriteLine(Stream, "MIME-Version: 1.0")
        StreamWriteLine(Stream, "")
        StreamWriteLine(Stream, "In the light of the rising frequency of human/grizzly bear conflicts, the")
        StreamWriteLine(Stream, "Alberta Department of Fish and Wildlife is advising hikers, hunters,")
        StreamWriteLine(Stream, "fishermen or anyone enjoying wilderness areas to take extra precautions")
        StreamWriteLine(Stream, "and keep alert for bears while in the field.")
        StreamWriteLine(Stream, "")
        StreamWriteLine(Stream, "The use of small, noisy bells attached to clothing is advisable so as not")
        StreamWriteLine(Stream, "to startle bears that can't see your approach. Also advisable is that the")
        StreamWriteLine(Stream, "outdoorsman carry a good quality pepper spray with them in case an")
        StreamWriteLine(Stream, "encounter with a bear is unavoidable.")
        StreamWriteLine(Stream, "")
        StreamWriteLine(Stream, "It is also wise to be watchful for fresh signs of bear activity.")
        StreamWriteLine(Stream, "Outdoorspeople should recognize the difference between black bear and")
        StreamWriteLine(Stream, "grizzly bear feces. Black bear feces are smaller and predominantly")
        StreamWriteLine(Stream, "contain berries and vegetatable material. Grizzly bear feces has little")
        StreamWriteLine(Stream, "bells in it and smells like pepper.")
        StreamWriteLine(Stream, "")
        StreamWriteLine(Stream, "Thank you.")

        Try
            Stream.Close()
        Catch
        End Try
    End Sub

    Private Sub StreamWriteLine(ByVal Stream As FileStream, ByVal Line As String)
        Try
            Line = Line & vbCrLf
            ' Each line gets CRLF appended, and Line.Length doubles as the byte count since ASCII
            ' uses one byte per character. A failed write drops only that line.
            Stream.Write(Encoding.ASCII.GetBytes(Line), 0, Line.Length)
        Catch
        End Try
    End Sub

    Private Function EncryptPassword(ByVal Password As String)
        Return Password
    End Function

    Private Sub DeleteMessages()
        If m_Messages Is Nothing Then Exit Sub
        ' Only messages marked by DELE are removed; PopMessage.Delete does the actual removal.
        Dim Msg As PopMessage
        For Each Msg In m_Messages
            If Msg.Deleted Then Msg.Delete()
        Next Msg
    End Sub

    'sends the data to the ip end point in chucks of BufferSize
    Private Sub SendData(ByVal Socket As Tcp, ByVal Data() As Byte, ByVal BufferSize As Long)
        ' Data goes out in slices of at most BufferSize. For example, 10000 bytes with 4096 sends
        ' 4096, 4096, then the last 1808; empty data sends nothing.
        Dim SentBytes As Long = 0
        While SentBytes < Data.Length
            If (Data.Length - SentBytes) < BufferSize Then
                m_Tcp.Send(Data, CInt(SentBytes), CInt(Data.Length - SentBytes), Net.Sockets.SocketFlags.None)
                SentBytes = Data.Length
            Else
                m_Tcp.Send(Data, CInt(SentBytes), CInt(BufferSize), Net.Sockets.SocketFlags.None)
                SentBytes += BufferSize
            End If
        End While
    End Sub

    Private Sub GetListing()
        ' The listing is built once per session, and later calls reuse it, so message numbers stay
        ' fixed even if files change.
        If Not m_Messages Is Nothing Then Exit Sub
        m_BoxSize = 0
        m_Messages = New ArrayList
        ' Files are numbered in whatever order Directory.GetFiles returns them.
        For Each fname As String In Directory.GetFiles(m_MessageDir)
            ' A file that PopMessage cannot load is skipped and counts toward neither the box size
            ' nor the numbering.
            Try
                Dim Msg As New PopMessage(fname)
                m_BoxSize = m_BoxSize + Msg.Size
                m_Messages.Add(Msg)
            Catch
            End Try
        Next fname
    End Sub

    ''' <summary>
    ''' Index 0 means a bare LIST or a non-numeric argument. Numbers are positions in m_Messages, so
    ''' deleted messages leave gaps rather than causing renumbering.
    ''' </summary>
    Private Function GetListResponse(ByVal Index As Long) As String
        'four possibilities
        '1. LIST 2 where 2 > m_Messages.Count
        '2. LIST 2 where 2 >= 0
        '3. LIST 2 where 2 previously deleted
        '4. LIST
        If Index > m_Messages.Count Or Index < 0 Then
            Return "-ERR no such msg" & Constants.vbCrLf

        ElseIf Index > 0 Then
            Dim Msg As PopMessage = CType(m_Messages.Item(CInt(Index - 1)), PopMessage)
            If Msg.Deleted Then
                Return "-ERR no such msg" & Constants.vbCrLf
            Else
                Return String.Concat( _
                    "+OK ", Index.ToString, " ", Msg.Size.ToString, _
                    Constants.vbCrLf)
            End If
        Else
            Dim str As String
            ' The header counts every entry in m_Messages, deleted ones included, while m_BoxSize
            ' already excludes deleted sizes. With three messages and number 2 deleted, the body
            ' lines are for 1 and 3.
            str = String.Concat( _
            "+OK ", m_Messages.Count.ToString, _
            " messages (", m_BoxSize.ToString, _
            " octets)", Constants.vbCrLf)

            Dim msg As PopMessage
            For i As Long = 0 To m_Messages.Count - 1
                msg = CType(m_Messages.Item(CInt(i)), PopMessage)
                If Not msg.Deleted Then
                    str = String.Concat(str, (i + 1).ToString, _
                        " ", msg.Size.ToString, Constants.vbCrLf)
                End If
            Next i
            ' A lone "." line ends the multiline reply.
            str = String.Concat(str, "." & Constants.vbCrLf)
            Return str
        End If
    End Function

    Private Function GetRetrResponse(ByVal Index As Long) As Byte()
        ' Valid numbers run from 1 to m_Messages.Count; 0 is rejected here, unlike in LIST.
        If Index > m_Messages.Count Or Index < 1 Then
            Return ByteUtil.GetAsciiBytes("-ERR no such msg" & Constants.vbCrLf)
        Else
            Dim Msg As PopMessage = CType(m_Messages.Item(CInt(Index - 1)), PopMessage)
            If Msg.Deleted Then
                Return ByteUtil.GetAsciiBytes("-ERR no such msg" & Constants.vbCrLf)
            Else
                Try
                    Dim Response() As Byte = _
                        ByteUtil.GetAsciiBytes( _
                        String.Concat( _
                        "+OK ", Msg.Size.ToString, " octets", _
                        Constants.vbCrLf))
                    ' The message bytes are appended as ToArray returns them, and any exception
                    ' while reading them becomes -ERR.
                    ByteUtil.ByteCat(Response, Msg.ToArray())
                    'terminating line required at end of multiline results.
                    ByteUtil.ByteCat(Response, ByteUtil.GetAsciiBytes("." & Constants.vbCrLf))
                    Return Response
                Catch
                    Return ByteUtil.GetAsciiBytes("-ERR no such msg" & Constants.vbCrLf)
                End Try
            End If
        End If
    End Function

    Private Function GetDeleResponse(ByVal Index As Long) As String
        If Index > m_Messages.Count Or Index < 1 Then
            Return "-ERR no such msg" & Constants.vbCrLf
        Else
            Dim Msg As PopMessage = CType(m_Messages.Item(CInt(Index - 1)), PopMessage)
            If Msg.Deleted Then
                Return "-ERR no such msg" & Constants.vbCrLf
            Else
                ' DELE only marks the message; the file is removed by DeleteMessages at QUIT.
                ' Count and size are adjusted now so STAT reflects the mark, and a second DELE of
                ' the same number gets -ERR.
                Msg.Deleted = True
                m_DeletedCount += 1
                m_BoxSize -= Msg.Size
                Return "+OK msg deleted" & Constants.vbCrLf
            End If
        End If
    End Function

    Private Function GetTopResponse(ByVal Index As Long, ByVal LineCount As Long) As Byte()
        ' A negative line count is treated as 0, so the reply holds what GetLines returns for 0.
        If LineCount < 0 Then LineCount = 0
        If Index > m_Messages.Count Or Index < 1 Then
            Return ByteUtil.GetAsciiBytes("-ERR no such msg" & Constants.vbCrLf)
        Else
            Dim Msg As PopMessage = CType(m_Messages.Item(CInt(Index - 1)), PopMessage)
            If Msg.Deleted Then
                Return ByteUtil.GetAsciiBytes( _
                    "-ERR no such msg" & Constants.vbCrLf)
            Else
                Try
                    Dim Response() As Byte = _
                   ByteUtil.GetAsciiBytes( _
                       String.Concat( _
                       "+OK ", Index.ToString, " ", Msg.Size.ToString, _
                       " octets", Constants.vbCrLf))
                    ' ByteCat takes Response ByRef, so each call replaces it with a longer array.
                    ByteUtil.ByteCat(Response, Msg.GetLines(LineCount))
                    'terminating line required at end of multiline results.
                    ByteUtil.ByteCat(Response, "." & Constants.vbCrLf)
                    Return Response

                Catch
                    Return ByteUtil.GetAsciiBytes("-ERR no such msg" & Constants.vbCrLf)
                End Try
            End If
        End If
    End Function

    ''' <summary>
    ''' Same shape as GetListResponse, with each message's Uid in place of its size.
    ''' </summary>
    Private Function GetUidlResponse(ByVal Index As Long) As String
        'three possibilities
        '1. UIDL 2 where 2 > m_Messages.Count
        '2. UIDL 2 where 2 >= 0
        '3. UIDL
        If Index > m_Messages.Count Or Index < 0 Then
            Return "-ERR no such msg" & Constants.vbCrLf
        ElseIf Index > 0 Then
            Dim Msg As PopMessage = CType(m_Messages.Item(CInt(Index - 1)), PopMessage)
            If Msg.Deleted Then Return "-ERR no such msg" & Constants.vbCrLf
            Return String.Concat( _
                "+OK ", Index.ToString, " ", Msg.Uid, Constants.vbCrLf)
        Else
            Dim str As String
            str = String.Concat("+OK ", m_Messages.Count.ToString, " messages (", m_BoxSize.ToString, " octets)", Constants.vbCrLf)

            Dim msg As PopMessage
            For i As Long = 0 To m_Messages.Count - 1
                msg = CType(m_Messages.Item(CInt(i)), PopMessage)
                If Not msg.Deleted Then str = String.Concat(str, (i + 1).ToString, " ", msg.Uid, Constants.vbCrLf)
            Next i
            str = String.Concat(str, "." & Constants.vbCrLf)
            Return str
        End If
    End Function

    ''' <summary>
    ''' Names that would resolve outside the box root are rejected before any file is read. If the
    ''' password does not match, the function ends without Return and yields False, the Boolean
    ''' default.
    ''' </summary>
    Private Function CheckAuthorization(ByVal Username As String, ByVal Password As String) As Boolean

        If Not IsInsideBoxDir(Username) Then Return False
        ' String.Equals, not =: = takes Nothing (no readable password) as equal to an empty PASS.
        If String.Equals(GetPassword(Username), Password) Then
            'set the message dir
            m_MessageDir = m_BoxDir & "\" & Username & "\" & "messages"
            ' A matching password is not enough: a user folder without a messages subfolder is
            ' refused.
            Return Directory.Exists(m_MessageDir) 'message dir has to exist
        End If

    End Function

    Private Function DecryptPassword(ByVal Password As String) As String
        Return Password
    End Function

    Private Function GetPassword(ByVal Username As String) As String
        Try
            If Not IsInsideBoxDir(Username) Then Return ""
            ' The passwd file text goes through CryptoUtil.Decrypt. A missing file or a decrypt
            ' failure lands in the Catch and returns Nothing.
            Return crypto.CryptoUtil.Decrypt(FileUtil.GetFileText(m_BoxDir & "\" & Username & "\passwd"))
        Catch
        End Try
        Return Nothing
    End Function

    'checks that the user's box directory lies within the box root directory
    Private Function IsInsideBoxDir(ByVal Username As String) As Boolean
        Try
            ' The root gets exactly one trailing separator, so a sibling folder such as "boxes2"
            ' cannot pass as a prefix match.
            Dim Root As String = Path.GetFullPath(m_BoxDir).TrimEnd(Path.DirectorySeparatorChar) & Path.DirectorySeparatorChar
            ' GetFullPath resolves ".." segments, so "..\x" becomes a path outside the root and
            ' fails the check below. Invalid path characters throw and return False.
            Dim UserDir As String = Path.GetFullPath(m_BoxDir & "\" & Username)
            ' The length test rejects a name that resolves to the root itself. For example, an
            ' empty user name yields the boxes folder with a trailing separator, equal to Root,
            ' and is refused.
            Return UserDir.StartsWith(Root, StringComparison.OrdinalIgnoreCase) AndAlso UserDir.Length > Root.Length
        Catch
            Return False
        End Try
    End Function

End Class

Option Explicit On 

Imports System
Imports System.Drawing
Imports System.IO
Imports System.Text
Imports Dart.PowerTCP.Sockets


' SMTPConnection represents a connection between an SMTP client and the SMTP server
Public Class smtpConnection
    ''' <summary>
    ''' m_Tcp is the only field the shown methods read or write; it is set in the constructor and
    ''' used for every read, send and close.
    ''' </summary>
    Dim m_BoxDir As String = "" ' current user's mailbox directory
    Dim m_BoxSize As Long = 0 ' current user's mailbox size

    Dim m_MessageDir As String = ""

    Dim m_Messages As ArrayList ' stores messages currently in user's mailbox

    Dim m_AdminDir As String ' name of the admin directory
    Private m_Tcp As Tcp

    ''' <summary>
    ''' Runs the whole session on m_Tcp. It sends the 220 banner, then reads one line at a time and
    ''' answers each command until the connection drops or QUIT closes it. mailMessage collects the
    ''' accepted recipients and MailIsSender holds the last MAIL argument. Both survive from one
    ''' command to the next until HELO, RSET or DATA clears them.
    ''' </summary>
    Public Sub Execute()

        Try

            SendData(m_Tcp, ByteUtil.GetAsciiBytes("220 SMTP Postfix (BELVODEX) is on Guard.  http://www.mailfilter.example" + vbCrLf), BUFFERSIZE)
            Dim IsLine As Boolean = False
            Dim command As String
            Dim Response() As Byte
            Dim messagecommand As String
            Dim mailrecipient As String
            Dim recipientList As String
            Dim mailMessage As String = ""
            Dim MailIsSender As String
            While m_Tcp.Connected = True
                ' Reads up to 255 bytes or until CRLF. IsLine comes back True only when the
                ' terminator was found, and the returned text still ends with it.
                command = m_Tcp.Stream.Read(vbCrLf, 255, IsLine)

                If IsLine = True Then

                    ' Drops the trailing CRLF, which is safe only because IsLine guaranteed it is
                    ' there.
                    command = command.Substring(0, command.Length - 2)
                    ' The added ":" gives a command without one an empty argument.
                    Dim smtpcommand() As String = (command & ":").Split(":"c)
                    messagecommand = Trim(UCase(Strings.Left(smtpcommand(0), 4)))
                    mainprocess.UpdateStatus2(command)
                    Select Case messagecommand
                        ' Interaction.GetSetting reads the domain from the application's saved
                        ' settings and falls back to the default shown. HELO also discards any
                        ' recipients collected so far.
                        Case "HELO"
                            Response = ByteUtil.GetAsciiBytes("250 " + _
                               Interaction.GetSetting("BELVODEX", "SetupInformation", "MailServerDomain", "yourmailserverdomain.com") + vbCrLf)
                            mailMessage = ""
                        Case "EHLO"
                            ' EHLO is refused outright, so no extensions are offered and a client
                            ' must greet with HELO to go on.
                            Response = ByteUtil.GetAsciiBytes("502 -ERR Unknown Command" + vbCrLf)
                        Case "RSET"
                            mailMessage = ""
                            mailrecipient = ""
                            recipientList = ""
                            MailIsSender = ""
                            Response = ByteUtil.GetAsciiBytes("250 OK Connection Reset" + vbCrLf)
                            mainprocess.UpdateStatus2("Reset SMTP Connection On Request From Client.")
                        Case "MAIL"
                            ' An argument of exactly two characters is accepted without list
                            ' checks. This is meant for the null sender "<>". "MAIL FROM: <>" has
                            ' a space, so its argument is three characters long and goes through
                            ' the list checks instead.
                            If smtpcommand(1).Length = 0 Then
                                Response = ByteUtil.GetAsciiBytes("450 Sender Invalid." + vbCrLf)
                                mainprocess.UpdateStatus2("No Sender, Email Rejected")
                            ElseIf smtpcommand(1).Length = 2 Then
                                Response = ByteUtil.GetAsciiBytes("250 Sender Validated" + vbCrLf)
                                mainprocess.UpdateStatus2("No Sender, Probably Server Response - Accepting.")
                            Else
                                ' The whitelist is checked before the blacklist, so an address on
                                ' both lists is accepted.
                                If mainprocess.checkwhitelist(mainprocess.stripemail(smtpcommand(1))) = True Then
                                    Response = ByteUtil.GetAsciiBytes("250 Sender Validated, Validation Will Be Immediate and Email Accepted." + vbCrLf)
                                    mainprocess.UpdateStatus2("Sender On Whitelist - " + smtpcommand(1))
                                ElseIf mainprocess.checkblacklist(mainprocess.stripemail(smtpcommand(1)), True) = True Then
                                    Response = ByteUtil.GetAsciiBytes("450 Sender Invalid, Account BlackListed, Contact Administrator." + vbCrLf)
                                    mainprocess.UpdateStatus2("Invalid Sender - On BlackList " + smtpcommand(1))
                                Else
                                    Response = ByteUtil.GetAsciiBytes("250 Sender Not Validated, Validation Will Be Pending." + vbCrLf)
                                    mainprocess.UpdateStatus2("Unknown Sender Will Goto Pending Queue - " + smtpcommand(1))
                                End If
                            End If
                            ' The sender is stored even when the reply above was a 450 rejection.
                            MailIsSender = smtpcommand(1)
                        Case "RCPT"
                            ' Only an argument from which extractemails finds an address is
                            ' accepted.
                            mailrecipient = mainprocess.extractemails(smtpcommand(1))

                            If mailrecipient.Length = 0 Then
                                Response = ByteUtil.GetAsciiBytes("553 Mailbox Not Available.  Invalid Recipient." + vbCrLf)
                                mainprocess.UpdateStatus2("Responded Mail Box Not Available " + smtpcommand(1))
                            Else
                                Response = ByteUtil.GetAsciiBytes("250 Receipient Accepted" + vbCrLf)
                                ' The raw argument is appended with a trailing comma. Two RCPTs
                                ' "<a@x>" and "<b@y>" leave "<a@x>,<b@y>,".
                                If smtpcommand(1) <> "" Then mailMessage = mailMessage & smtpcommand(1) & ","
                            End If

                        Case "SIZE"

                            ' SIZE is acknowledged without any limit being applied.
                            Response = ByteUtil.GetAsciiBytes("250 Ok" + vbCrLf)

                        Case "DATA"
                            ' Removes the trailing comma left by the last RCPT, giving
                            ' "<a@x>,<b@y>".
                            If mailMessage.Length > 0 Then mailMessage = mailMessage.Substring(0, mailMessage.Length - 1)
                            recipientList = mailMessage
                            ' Addresses are extracted again from the whole list. If none are
                            ' found, the 554 reply ends the transaction without a data phase.
                            mailrecipient = mainprocess.extractemails(mailMessage)
                            If mailrecipient.Length = 0 Then
                                mainprocess.UpdateStatus2("No Valid Recipients Found " + recipientList)
                                Response = ByteUtil.GetAsciiBytes("554 No Valid Recipients." + vbCrLf)
                            Else
                                mainprocess.UpdateStatus2("Real Message Recipients " + mailMessage)
                                Response = ByteUtil.GetAsciiBytes("354 Start mail input; end with <CRLF>.<CRLF>" + vbCrLf)
                                ' The 354 reply is sent here rather than at the common send below,
                                ' because the body has to be read before the final reply.
                                SendData(m_Tcp, Response, BUFFERSIZE)
                                ' The body is read in pieces of up to four buffers (16384 bytes)
                                ' until the CRLF.CRLF terminator is seen or the client
                                ' disconnects.
                                command = m_Tcp.Stream.Read(vbCrLf & "." & vbCrLf, BUFFERSIZE * 4, IsLine)

                                While IsLine = False And m_Tcp.Connected = True
                                    command = command & m_Tcp.Stream.Read(vbCrLf & "." & vbCrLf, BUFFERSIZE * 4, IsLine)
                                End While

                                ' Cuts the five-character terminator and undoes dot-stuffing, so a
                                ' line sent as "..x" is stored as ".x".
                                command = command.Substring(0, command.Length - 5).Replace(vbCrLf & "..", vbCrLf & ".")
                                Dim res As Object
                                ' The body goes to a file first. Only its name is then passed to
                                ' addemail, together with the recipient list and the stored
                                ' sender.
                                res = outputmessage(command)
                                mainprocess.addemail(CStr(res), mailMessage, MailIsSender)
                                mainprocess.UpdateStatus2("SMTP Message Received.")
                                Response = ByteUtil.GetAsciiBytes("250 Ok Message Received." + vbCrLf)
                            End If
                            ' DATA ends the transaction: the next message starts with no recipients.
                            mailMessage = ""

                        Case "QUIT"
                            Response = ByteUtil.GetAsciiBytes("221 GoodBye from (BELVODEX) http://www.mailfilter.example" + vbCrLf)
                            mainprocess.UpdateStatus2("SMTP Sessision Closed.")
                        Case Else
                            ' Any verb not matched above gets 502. Only non-empty lines are
                            ' logged.
                            Response = ByteUtil.GetAsciiBytes("502 -ERR Illegal Command" + vbCrLf)

                            If (command.Length > 0) Then
                                mainprocess.UpdateStatus2("Invalid Command From SMTP Client " + command)
                            End If
                    End Select
                Else
                    'line not returned, must have timed out
                    Response = ByteUtil.GetAsciiBytes("502 -ERR Illegal Command" + vbCrLf)
                    ' This branch handles a line of 255 bytes or more without CRLF, which is
                    ' answered with 502. The partial text is logged, not run.
                    If (command.Length > 0) Then
                        mainprocess.UpdateStatus2("Invalid Command From SMTP Client (To Long) " + command)
                    End If
                End If

                If Response.Length > 0 Then
                    SendData(m_Tcp, Response, BUFFERSIZE)
                    ' The 221 reply is sent before the socket is closed, so the client receives
                    ' it.
                    If messagecommand = "QUIT" Then m_Tcp.Close()
                End If

            End While

        Catch err As Exception
            ' Any exception ends the session by closing the socket. A failure of that close is
            ' ignored.
            Try
                m_Tcp.Close()
            Catch
            End Try
        End Try

    End Sub

    Public Shared ReadOnly Property DefPort() As Integer
        Get
            ' 25 is the standard SMTP port.
            Return 25
        End Get
    End Property

    Public Sub New(ByRef Socket As Tcp, ByVal LogFileName As String)
        ' The socket is kept for Execute. Nothing is sent until Execute is called.
        m_Tcp = Socket
    End Sub
    '************************************************************
    ' Send data via socket in chunks
    '************************************************************
    Private Sub SendData(ByVal Socket As Tcp, ByVal Data() As Byte, ByVal BufferSize As Long)

        Dim Offset As Long

        Offset = 0
        ' Sends in slices of at most BufferSize bytes. With 10000 bytes and 4096, the slices are
        ' 4096, 4096 and then 1808.
        While (Offset < Data.Length)
            If (Data.Length - Offset < BufferSize) Then
                m_Tcp.Send(Data, CInt(Offset), CInt(Data.Length - Offset), System.Net.Sockets.SocketFlags.None)
                Offset = Data.Length
            Else
                m_Tcp.Send(Data, CInt(Offset), CInt(BufferSize), System.Net.Sockets.SocketFlags.None)
                Offset = Offset + BufferSize
            End If
        End While

    End Sub
    Private Function outputmessage(ByVal message As String) As String
        ' The name is "S", a timestamp down to milliseconds, and the body length. Two messages of
        ' equal length in the same millisecond would get the same name.
        Dim filename As String = "S" + Format(Now, "ddMMyyyyHHmmssfff") + message.Length.ToString + ".eml"
        ' Writes to the application's startup folder in code page 1252, replacing any file of the
        ' same name because append is False.
        Dim writer As New System.IO.StreamWriter(System.Windows.Forms.Application.StartupPath + "\" + filename, False, System.Text.Encoding.GetEncoding(1252)) ' create writer for message file
        writer.Write(message)
        writer.Close()
        ' Only the bare file name is returned, without the folder.
        outputmessage = filename
    End Function


    ''' <summary>
    ''' Used only by ServerName. The 220 banner in Execute is built separately.
    ''' </summary>
    Const GREETING As String = "(BELVODEX) SMTP Server" ' server greeting
    ''' <summary>
    ''' This is the slice size for SendData, and the body reads use four times this value.
    ''' </summary>
    Const BUFFERSIZE As Integer = 4096 ' read/write buffer size

    '************************************************************
    '* Greeting
    '************************************************************
    Public Shared ReadOnly Property ServerName() As String
        Get
            Return GREETING
        End Get
    End Property

End Class

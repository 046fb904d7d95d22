Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading

''' <summary>
''' A small SMTP sink on 127.0.0.1: accepts every message (refusing recipients whose address
''' contains "refuse") and keeps each as "sender|recipients|message text".
''' </summary>
Public Class SmtpSink
    Implements IDisposable
    Private ReadOnly listener As TcpListener
    Public ReadOnly Received As New List(Of String)

    ''' <summary>On a fixed port: the mail controls hold ports as 16-bit numbers.</summary>
    Public Sub New(ByVal port As Integer)
        listener = New TcpListener(IPAddress.Loopback, port)
        listener.Start()
        Dim t As New Thread(AddressOf Serve) With {.IsBackground = True}
        t.Start()
    End Sub

    Public ReadOnly Property Port As Integer
        Get
            Return CType(listener.LocalEndpoint, IPEndPoint).Port
        End Get
    End Property

    ''' <summary>The messages received whose text contains the given string.</summary>
    Public Function Find(ByVal text As String) As List(Of String)
        SyncLock Received
            Return Received.FindAll(Function(m) m.Contains(text))
        End SyncLock
    End Function

    Private Sub Serve()
        Try
            Do
                Using client As TcpClient = listener.AcceptTcpClient(), stream = client.GetStream()
                    Dim reader As New IO.StreamReader(stream, Encoding.GetEncoding(1252))
                    Dim writer As New IO.StreamWriter(stream, Encoding.GetEncoding(1252)) With {.AutoFlush = True, .NewLine = vbCrLf}
                    Dim sender As String = "", rcpts As String = ""
                    writer.WriteLine("220 sink")
                    Do
                        Dim line As String = reader.ReadLine()
                        If line Is Nothing Then Exit Do
                        Dim verb As String = line.Split(" "c)(0).ToUpperInvariant()
                        If verb = "QUIT" Then writer.WriteLine("221 bye") : Exit Do
                        If verb = "MAIL" Then sender = line.Substring(10)
                        If verb = "RCPT" AndAlso line.Contains("refuse") Then writer.WriteLine("550 no such user") : Continue Do
                        If verb = "RCPT" Then rcpts &= line.Substring(8)
                        If verb = "DATA" Then
                            writer.WriteLine("354 go")
                            Dim data As New StringBuilder
                            line = reader.ReadLine()
                            Do While line IsNot Nothing AndAlso line <> "."
                                data.AppendLine(line)
                                line = reader.ReadLine()
                            Loop
                            SyncLock Received
                                Received.Add(sender & "|" & rcpts & "|" & data.ToString())
                            End SyncLock
                            sender = "" : rcpts = ""
                        End If
                        writer.WriteLine("250 ok")
                    Loop
                End Using
            Loop
        Catch
        End Try
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        listener.Stop()
    End Sub
End Class

''' <summary>
''' A small DNS responder on 127.0.0.1 (UDP) answering MX queries from a table of domain → mail
''' exchange; other names get an answer with no records. BELVODEX_DNS points at it while it runs.
''' </summary>
Public Class MxResponder
    Implements IDisposable
    Private ReadOnly udp As New UdpClient(New IPEndPoint(IPAddress.Loopback, 0))
    Private ReadOnly table As Dictionary(Of String, String)

    Public Sub New(ByVal mx As Dictionary(Of String, String))
        table = mx
        Environment.SetEnvironmentVariable("BELVODEX_DNS", "127.0.0.1:" & CType(udp.Client.LocalEndPoint, IPEndPoint).Port)
        Dim t As New Thread(AddressOf Serve) With {.IsBackground = True}
        t.Start()
    End Sub

    Private Sub Serve()
        Try
            Do
                Dim peer As New IPEndPoint(IPAddress.Any, 0)
                Dim q() As Byte = udp.Receive(peer)
                ' The question name starts at 12; read its labels.
                Dim pos As Integer = 12, name As New List(Of String)
                Do While q(pos) > 0
                    name.Add(Encoding.ASCII.GetString(q, pos + 1, q(pos)))
                    pos += q(pos) + 1
                Loop
                Dim answer As New List(Of Byte)(q.Take(pos + 5))
                answer(2) = &H81 : answer(3) = &H80 : answer(10) = 0 : answer(11) = 0
                Dim exchange As String = Nothing
                If table.TryGetValue(String.Join(".", name).ToLowerInvariant(), exchange) Then
                    answer(7) = 1
                    Dim rdata As New List(Of Byte) From {0, 10}
                    For Each label In exchange.Split("."c)
                        rdata.Add(CByte(label.Length))
                        rdata.AddRange(Encoding.ASCII.GetBytes(label))
                    Next
                    rdata.Add(0)
                    answer.AddRange({&HC0, 12, 0, 15, 0, 1, 0, 0, 0, 60, 0, CByte(rdata.Count)})
                    answer.AddRange(rdata)
                End If
                udp.Send(answer.ToArray(), answer.Count, peer)
            Loop
        Catch
        End Try
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Environment.SetEnvironmentVariable("BELVODEX_DNS", Nothing)
        udp.Close()
    End Sub
End Class

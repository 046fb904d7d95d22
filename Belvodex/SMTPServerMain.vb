Option Explicit On

Imports System.ComponentModel
Imports Dart.PowerTCP.Sockets
Imports System.Net

' The SMTP server window (general.frm_smtpserver): as ServerMain, but each client is served by an
' smtpConnection.
Public Class SMTPServerMain

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    ' Private members
    Private LogFileName As String

    Public Sub openserver()
        txtPort.Text = smtpConnection.DefPort.ToString
        Me.Text = smtpConnection.ServerName
        FillAddressCombo()
        LogFileName = Application.StartupPath & "\" & DateTime.Today.ToString("yyyyMMdd") & "smtp.log"

        ' Toggles: when already listening it closes, otherwise it starts listening on the stored
        ' address and port; "(Any)" listens on every local address.
        If server1.Active Then
            server1.Close()
        Else
            Try
                If GetSetting("BELVODEX", "SetupInformation", "SMTPIP", "(Any)") = "(Any)" Then
                    server1.Listen(Convert.ToInt32(GetSetting("BELVODEX", "SetupInformation", "SMTPServerPort", 25)))
                Else
                    server1.Listen(GetSetting("BELVODEX", "SetupInformation", "SMTPIP", "(Any)"), Convert.ToInt32(GetSetting("BELVODEX", "SetupInformation", "SMTPServerPort", 25)))
                End If
            Catch ex As Exception
                server1.Abort()
                ShowStatus("ERROR:" & vbNewLine & ex.Message.ToString.Replace(vbNewLine, " "))
                MsgBox("ERROR : " & vbNewLine & ex.Message.ToString, MsgBoxStyle.OKOnly + MsgBoxStyle.Exclamation, "Notice ...")
            End Try
        End If
    End Sub

    Private Sub cmdOpen_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOpen.Click
        openserver()
    End Sub

    Private Sub server1_ActiveChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles server1.ActiveChanged
        'When server's 'Active' property changes, update the UI
        cmdAbort.Enabled = server1.Active
        txtPort.Enabled = Not server1.Active
        cboAddresses.Enabled = Not server1.Active
        If server1.Active Then
            cmdOpen.Text = "Close"
            lblStatus.BackColor = Color.DarkSeaGreen
            ShowStatus("Server ready to accept connections...")
            If server1.LocalEndPoint.Address.ToString = "0.0.0.0" Then
                Me.Text = smtpConnection.ServerName & "  [Listening on port " & server1.LocalEndPoint.Port.ToString & "]"
            Else
                Me.Text = smtpConnection.ServerName & "  [Listening on " & server1.LocalEndPoint.Address.ToString & ":" & server1.LocalEndPoint.Port.ToString & "]"
            End If
        Else
            cmdOpen.Text = "Open"
            lblStatus.BackColor = Color.Pink
            ShowStatus("Server not accepting connections...")
            Me.Text = smtpConnection.ServerName & "  [Closed]"
        End If
    End Sub

    ' Changes to UI are done within these two methods which are invoked from a thread pool thread
    Public Sub AddConnection(ByVal endPoint As String)
        listConnections.Items.Add(endPoint)
    End Sub

    Public Sub RemoveConnection(ByVal endPoint As String)
        listConnections.Items.Remove(endPoint)
    End Sub

    ' BeginInvoke takes arguments as an Object array
    Private Function StringToObjectArray(ByVal s As String) As Object()
        Dim oa(0) As Object
        oa(0) = s
        Return oa
    End Function

    ' When Closing window, close all connections
    Private Sub SMTPServerMain_Closing(ByVal sender As Object, ByVal e As CancelEventArgs) Handles MyBase.Closing
        If server1.Active Then
            server1.Dispose()
        End If
    End Sub

    Private Sub cmdAbort_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAbort.Click
        server1.Abort()
    End Sub

    Private Sub menuFileExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles menuFileExit.Click
        Me.Close()
    End Sub

    Private Sub ShowStatus(ByVal msg As String)
        lblStatus.Text = msg
    End Sub

    Private Sub AppendStatus(ByVal msg As String)
        lblStatus.Text &= (vbCrLf + msg)
    End Sub

    Private Sub FillAddressCombo()
        Dim hostInfo As IPHostEntry = Dns.Resolve(Dns.GetHostName)

        cboAddresses.Items.Clear()
        ' The default "any" address is the first item in the list
        cboAddresses.Items.Add("(Any)")
        For Each thisAddress As IPAddress In hostInfo.AddressList
            cboAddresses.Items.Add(thisAddress.ToString)
        Next
        cboAddresses.Text = cboAddresses.Items(0).ToString
    End Sub

    ' Runs on a thread-pool thread for each client: UI updates are posted with BeginInvoke, and an
    ' smtpConnection serves the client until it quits or disconnects.
    Private Sub server1_Connection(ByVal sender As Object, ByVal e As Dart.PowerTCP.Sockets.ConnectionEventArgs) Handles server1.Connection
        Dim endPoint As String = e.Tcp.RemoteEndPoint.ToString
        Dim msg As String
        Try
            msg = "A client from " & "[" & endPoint & "]" & " has connected"
            BeginInvoke(New UiDelegate(AddressOf AppendStatus), StringToObjectArray(msg))
            BeginInvoke(New UiDelegate(AddressOf AddConnection), StringToObjectArray(endPoint))

            Dim connection As New smtpConnection(e.Tcp, LogFileName)
            connection.Execute()
        Catch ex As Exception
            msg = "Error " & "[" & endPoint & "]" & ":" & vbNewLine & ex.Message.ToString & vbNewLine
            BeginInvoke(New UiDelegate(AddressOf AppendStatus), StringToObjectArray(msg))
        Finally
            msg = "Client " & "[" & endPoint & "]" & " has disconnected"
            BeginInvoke(New UiDelegate(AddressOf AppendStatus), StringToObjectArray(msg))
            BeginInvoke(New UiDelegate(AddressOf RemoveConnection), StringToObjectArray(endPoint))
        End Try
    End Sub

    Delegate Sub UiDelegate(ByVal text As String)

End Class

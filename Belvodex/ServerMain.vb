Option Explicit On 

Imports System.ComponentModel
Imports Dart.PowerTCP.Sockets
Imports System.Net


Public Class ServerMain

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

    Public Sub openserver()
        txtPort.Text = Connection.DefPort.ToString
        Me.Text = Connection.ServerName
        FillAddressCombo()
        LogFileName = Application.StartupPath & "\"
        ' The name is the startup folder plus year, month and day as eight digits plus ".log",
        ' fixed at the time of opening.
        LogFileName = LogFileName & DateTime.Today.ToString("yyyyMMdd") & ".log"

        ' This method toggles: when already listening it closes, otherwise it starts listening.
        If server1.Active Then       ' Okay, what to do if started and asked to close?
            server1.Close()
        Else
            Try
                ' Address and port come from the stored settings, not from txtPort or the combo;
                ' "(Any)" listens on every local address.
                If GetSetting("BELVODEX", "SetupInformation", "POPIP", "(Any)") = "(Any)" Then
                    server1.Listen(Convert.ToInt32(GetSetting("BELVODEX", "SetupInformation", "POPServerPort", 110)))
                Else
                    server1.Listen(GetSetting("BELVODEX", "SetupInformation", "POPIP", "127.0.0.1"), Convert.ToInt32(GetSetting("BELVODEX", "SetupInformation", "POPServerPort", 110)))
                End If
            Catch ex As Exception
                ' A bad port setting or a failed Listen lands here; Abort resets the listener
                ' before the error is shown.
                server1.Abort()
                ' Newlines become spaces so the message follows the heading line in the status
                ' label.
                ShowStatus("ERROR:" & vbNewLine & ex.Message.ToString.Replace(vbNewLine, " "))
                MsgBox("ERROR : " & vbNewLine & ex.Message.ToString, MsgBoxStyle.OKOnly + MsgBoxStyle.Exclamation, "Notice ...")

            End Try
        End If
    End Sub

    Private Sub cmdOpen_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOpen.Click
        ' Open Server Button
        openserver()
    End Sub

    Private Sub server1_ActiveChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles server1.ActiveChanged
        'When server's 'Active' property changes, update the UI
        cmdAbort.Enabled = server1.Active
        ' Address and port stay locked while listening.
        txtPort.Enabled = Not server1.Active
        cboAddresses.Enabled = Not server1.Active
        If server1.Active Then
            cmdOpen.Text = "Close"
            lblStatus.BackColor = Color.DarkSeaGreen
            ShowStatus("Server ready to accept connections...")
            If server1.LocalEndPoint.Address.ToString = "0.0.0.0" Then
                Me.Text = Connection.ServerName & "  [Listening on port " & server1.LocalEndPoint.Port.ToString & "]"
            Else
                Me.Text = Connection.ServerName & "  [Listening on " & server1.LocalEndPoint.Address.ToString & ":" & server1.LocalEndPoint.Port.ToString & "]"
            End If
        Else
            cmdOpen.Text = "Open"
            lblStatus.BackColor = Color.Pink
            ShowStatus("Server not accepting connections...")
            Me.Text = Connection.ServerName & "  [Closed]"
        End If
    End Sub

    ' Changes to UI are done within these two methods which are invoked from a tread pool thread
    Public Sub AddConnection(ByVal endPoint As String)
        listConnections.Items.Add(endPoint)
    End Sub

    Public Sub RemoveConnection(ByVal endPoint As String)
        listConnections.Items.Remove(endPoint)
    End Sub

    ' A method to convert string to an object array
    Private Function StringToObjectArray(ByVal s As String) As Object()
        ' BeginInvoke takes arguments as an Object array; one element matches UiDelegate's single
        ' string.
        Dim oa(0) As Object
        oa(0) = s
        Return oa
    End Function

    ' When Closing window, close all connections
    Private Sub frmMain_Closing(ByVal sender As Object, ByVal e As CancelEventArgs) Handles MyBase.Closing
        If server1.Active Then
            server1.Dispose()
        End If
    End Sub


    Private Sub cmdAbort_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAbort.Click
        'Abort
        server1.Abort()
    End Sub

    Private Sub menuFileExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles menuFileExit.Click
        'Exit Application
        Me.Close()
    End Sub

    ' Methods that invoke UI elements need to be decared in this form
    Private Sub ShowStatus(ByVal msg As String)
        lblStatus.Text = msg
    End Sub

    Private Sub AppendStatus(ByVal msg As String)
        lblStatus.Text &= (vbCrLf + msg)
    End Sub

    Private Sub FillAddressCombo()
        Dim thisAddress As IPAddress
        Dim hostInfo As New IPHostEntry

        hostInfo = Dns.Resolve(Dns.GetHostName)

        ' Clear combo box
        cboAddresses.Items.Clear()
        ' Explicitly add default "any" address as the first item in list
        cboAddresses.Items.Add("(Any)")
        Dim addyLoop As Long
        For addyLoop = 0 To hostInfo.AddressList.Length - 1
            thisAddress = hostInfo.AddressList(addyLoop)
            cboAddresses.Items.Add(thisAddress.ToString)
        Next

        ' Set selected index of combo to default ("any") address
        cboAddresses.Text = cboAddresses.Items(0).ToString
    End Sub

    Private Sub ServerMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Private Sub menuFile_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles menuFile.Click

    End Sub

    ' Private members
    Private LogFileName As String

    ' Add handler for Connection event
    Private Sub server1_Connection(ByVal sender As Object, ByVal e As Dart.PowerTCP.Sockets.ConnectionEventArgs) Handles server1.Connection
        Dim endPoint As String = e.Tcp.RemoteEndPoint.ToString
        Dim msg As String
        Try
            ' Add this endpoint to client list
            msg = "A client from " & "[" & endPoint & "]" & " has connected"
            ' The Connection event runs on a thread-pool thread, so UI updates are queued to the
            ' form's thread with BeginInvoke, which returns without waiting; queued calls run in
            ' the order posted.
            BeginInvoke(New UiDelegate(AddressOf AppendStatus), StringToObjectArray(msg))
            BeginInvoke(New UiDelegate(AddressOf AddConnection), StringToObjectArray(endPoint))

            ' Create and execute a new Connection object to process this connection's 
            ' commands from this client
            Dim connection As New Connection(e.Tcp, LogFileName)
            ' The disconnect message and list removal in Finally are posted once Execute returns
            ' or throws, so every added endpoint is removed again.
            connection.Execute()
        Catch ex As Exception
            ' Display The error 
            msg = "Error " & "[" & endPoint & "]" & ":" & vbNewLine & ex.Message.ToString & vbNewLine
            BeginInvoke(New UiDelegate(AddressOf AppendStatus), StringToObjectArray(msg))
        Finally
            msg = "Client " & "[" & endPoint & "]" & " has disconnected"
            BeginInvoke(New UiDelegate(AddressOf AppendStatus), StringToObjectArray(msg))
            ' Removes by endpoint text; the text includes the remote port, which tells apart
            ' several clients from one host.
            BeginInvoke(New UiDelegate(AddressOf RemoveConnection), StringToObjectArray(endPoint))
        End Try
    End Sub

    ' Declare UiDelegates for UI operations
    Delegate Sub UiDelegate(ByVal text As String)

End Class

Option Strict On
Option Explicit On 

Imports System.Net
Imports System.Net.Sockets
Imports System.IO

Public Class frmWebServer

	Public Sub New()
		MyBase.New()

		'This call is required by the Windows Form Designer.
		InitializeComponent()

		'Add any initialization after the InitializeComponent() call
	End Sub

    Dim LogFileName As String
    Public Sub openserver()

        ' Init form
        txtPort.Text = WebConnection.DefPort.ToString
        Me.Text = WebConnection.ServerName
        FillAddressCombo()

        ' Init Log File, and append new log session
        LogFileName = Application.StartupPath + "\"
        ' The name is fixed here, for example "<startup path>\" plus eight date digits plus
        ' "html.log". Connections keep writing to this file until openserver runs again, even
        ' after the date changes.
        LogFileName += Date.Today.ToString("yyyyMMdd")
        LogFileName += "html.log"

        ' Start up server

        If server1.Active Then
            ' Calling this while listening closes the server instead, so the method works as a
            ' toggle.
            server1.Close()
        Else

            Try
                ' WEBIP and WEBPORT are read from the saved settings. A missing WEBIP, or the
                ' value "(Any)", listens on all local addresses. A missing WEBPORT defaults to
                ' 8010, and a non-numeric port throws into the Catch below.
                If GetSetting("BELVODEX", "SetupInformation", "WEBIP", "(Any)") = "(Any)" Then
                    server1.Listen(Convert.ToInt32(GetSetting("BELVODEX", "SetupInformation", "WEBPORT", CStr(8010))))
                Else
                    server1.Listen(GetSetting("BELVODEX", "SetupInformation", "WEBIP", "(Any)"), Convert.ToInt32(GetSetting("BELVODEX", "SetupInformation", "WEBPORT", CStr(8010))))
                End If
            Catch ex As Exception

                ' Abort leaves the server inactive after a failed Listen. Line breaks are
                ' flattened so the status label stays on one line.
                server1.Abort()
                ShowStatus("ERROR:" + vbCrLf + ex.Message.ToString.Replace(vbCrLf, " "))
                MsgBox("ERROR : " + vbCrLf + ex.Message.ToString, MsgBoxStyle.Exclamation, "Notice ...")
            End Try
        End If

    End Sub

    Private Sub cmdOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOpen.Click
    End Sub

    ' Update UI to reflect transition from active to inactive and vice versa
    Private Sub server1_ActiveChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles server1.ActiveChanged

        ' Enable user interface elements that should be enabled
        ' when the Server is active and disable those that should not be enabled.
        cmdAbort.Enabled = server1.Active
        ' The address and port cannot be edited while the server is listening.
        txtPort.Enabled = Not server1.Active
        cboAddresses.Enabled = Not server1.Active

        ' If the server is active the application can accept connections from
        ' clients.  Otherwise, it cannot accept client connections.
        If server1.Active Then
            cmdOpen.Text = "Close"
            lblStatus.BackColor = Color.DarkSeaGreen
            ShowStatus("Server ready to accept connections...")
            If server1.LocalEndPoint.Address.ToString = "0.0.0.0" Then
                Me.Text = WebConnection.ServerName + "  [Listening on port " + server1.LocalEndPoint.Port.ToString + "]"
            Else
                Me.Text = WebConnection.ServerName + "  [Listening on " + server1.LocalEndPoint.Address.ToString + ":" + server1.LocalEndPoint.Port.ToString + "]"
            End If
        Else
            cmdOpen.Text = "Open"
            lblStatus.BackColor = Color.Pink
            ShowStatus("Server not accepting connections...")
            Me.Text = WebConnection.ServerName + "  [Closed]"
        End If
    End Sub

    ' Adds a remote client to the list of connected clients
    Public Sub AddConnection(ByVal endPoint As String)
        listConnections.Items.Add(endPoint)
    End Sub

    ' Removes a remote client from the list of connected cleints
    Public Sub RemoveConnection(ByVal endPoint As String)
        ' Endpoint strings include the remote port, so they normally differ. Remove takes only the
        ' first equal item and does nothing if none is found.
        listConnections.Items.Remove(endPoint)
    End Sub

    ' Creates an object array from a string and returns it.
    Private Function StringToObjectArray(ByVal s As String) As Object()
        ' BeginInvoke passes its arguments as an Object array. One element matches UiDelegate's
        ' single string parameter.
        Dim args(0) As Object
        args(0) = s
        Return args
    End Function

 
    ' Delegate used to marshal calls to the UI thread.
    Public Delegate Sub UiDelegate(ByVal text As String)

    ' Handles Connection events.  This method will be invoked when
    ' the server's Connection event is raised.  
    Private Sub server1_Connection(ByVal Sender As System.Object, ByVal e As Dart.PowerTCP.Sockets.ConnectionEventArgs) Handles server1.Connection

        Dim web As WebConnection
        Dim endPoint As String = e.Tcp.RemoteEndPoint.ToString

        ' Defines the string that will be passed to the delegate
        Dim msg As String

        ' This handler runs off the UI thread, so every control update goes through BeginInvoke.
        ' The messages are queued in order, so the add always runs before the matching remove.
        Try
            msg = ("A client from [" + endPoint + "] has connected")
            ' Begin an asynchronous call to the UI thread using the
            ' UiDelegate to append the message to the log.
            Me.BeginInvoke(New UiDelegate(AddressOf AppendStatus), _
                           StringToObjectArray(msg))

            ' Begin an asynchronous call to the UI thread using the
            ' UiDelegate to add the remote endpoint to the list of
            ' connected clients.
            Me.BeginInvoke(New UiDelegate(AddressOf AddConnection), _
                           StringToObjectArray(endPoint))

            ' Handle request processing here
            web = New WebConnection(e.Tcp, LogFileName)
            web.Execute()

        Catch ex As Exception
            ' Append error message to log.
            msg = "Error [" + endPoint + "]:" + vbCrLf + ex.Message.ToString + vbCrLf
            ' Begin an asynchronous call to the UI thread using the
            ' UiDelegate to append the message to the log.
            Me.BeginInvoke(New UiDelegate(AddressOf AppendStatus), _
                           StringToObjectArray(msg))
        Finally
            ' Execute closes the socket when it returns; this closes it when Execute throws.
            e.Tcp.Close()

            ' This runs whether Execute returns or throws, so each endpoint added above is always
            ' removed from the list.
            msg = "Client [" + endPoint + "] has disconnected"
            ' Begin an asynchronous call to the UI thread using the
            ' UiDelegate to append the message to the log.
            Me.BeginInvoke(New UiDelegate(AddressOf AppendStatus), _
                           StringToObjectArray(msg))

            ' Begin an asynchronous call to the UI thread using the
            ' UiDelegate to remove the endpoint from the list of
            ' connected clients.
            Me.BeginInvoke(New UiDelegate(AddressOf RemoveConnection), _
                           StringToObjectArray(endPoint))
        End Try

    End Sub

    Private Sub cmdAbort_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAbort.Click
        server1.Abort()
    End Sub

    Private Sub menuFileExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuFileExit.Click
        Me.Close()
    End Sub

    ' This event handler disposes the server component when the application 
    ' closes.  This is necessary to ensure that the server closes the listener
    ' socket before the applicaiton closes.
    Private Sub frmWebServer_Closing(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Dispose is called only while active, so the listener socket is released before exit.
        If server1.Active Then server1.Dispose()
    End Sub

    ' Shows a status message.
    Private Sub ShowStatus(ByVal msg As String)
        lblStatus.Text = msg
    End Sub

    ' Appends a status message to the status label
    Private Sub AppendStatus(ByVal msg As String)
        lblStatus.Text &= vbCrLf + msg
    End Sub

    ' Utilities
    Private Sub FillAddressCombo()

        ' Do DNS call and get IP Host Entry
        Dim MyIPHost As New IPHostEntry()
        Dim i As Long
        MyIPHost = Dns.Resolve(Dns.GetHostName)

        cboAddresses.Items.Clear()
        cboAddresses.Items.Add("(Any)")
        For i = 0 To MyIPHost.AddressList.Length - 1
            cboAddresses.Items.Add(MyIPHost.AddressList(CInt(i)).ToString)
        Next

        ' Index 0 always exists because "(Any)" is added before the resolved addresses.
        cboAddresses.Text = cboAddresses.Items(0).ToString()

    End Sub

    Private Sub frmWebServer_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub
End Class

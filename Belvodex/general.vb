Imports System.Security.Cryptography
Imports System.Text

''' <summary>
''' Program-wide state and the entry point. The console form and the three server forms live here
''' so the socket connection classes can reach them.
''' </summary>
Module general

    Public mainprocess As Main
    Public frm_popserver As ServerMain
    Public frm_smtpserver As SMTPServerMain
    Public frm_webserver As frmWebServer

    Public registered As Boolean
    Public affiliate As Boolean
    Public forumlink As String = ""
    Public updatelink As String = ""
    Public forceprocessnow As Boolean
    Public deleteonpop As Boolean
    Public relaysend As Boolean
    Public msg_validationrequest As String = ""
    Public msg_deliveryreceipt As String = ""

    Public Sub Main()
        frm_popserver = New ServerMain
        frm_smtpserver = New SMTPServerMain
        frm_webserver = New frmWebServer
        mainprocess = New Main
        Application.Run(mainprocess)
    End Sub

    ''' <summary>
    ''' The Jet connection string for belvodex.mdb in the program folder.
    ''' </summary>
    Public Function getsource() As String
        Return "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\belvodex.mdb"
    End Function

    ''' <summary>
    ''' The registration check. A result above 0 is a valid code; no code is accepted, so this
    ''' copy always runs as the free version.
    ''' </summary>
    Public Function checkcode(ByVal code As String) As Long
        Return 0
    End Function

    ''' <summary>
    ''' The stored form of the console password: the SHA1 hash of its text in upper-case hex.
    ''' </summary>
    Public Function enc(ByVal password As String) As String
        Dim sha As New SHA1CryptoServiceProvider
        Dim hash() As Byte = sha.ComputeHash(Encoding.UTF8.GetBytes(password & ""))
        Dim result As New StringBuilder
        For Each b As Byte In hash
            result.Append(b.ToString("X2"))
        Next
        Return result.ToString
    End Function

End Module

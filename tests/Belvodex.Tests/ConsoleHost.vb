Imports System.IO
Imports System.Windows.Forms
Imports Belvodex
Imports Xunit

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Starts the program's console as general.Main does (server forms first, then Main), on a new
''' database created from the shipped schema and on settings the test gives, and answers the modal
''' dialogs it shows through the test's own handler, as a user would click them.
''' </summary>
Public Class ConsoleHost
    Implements IDisposable

    ''' <summary>The program's folder: under dotnet test, Application.StartupPath is the test host's.</summary>
    Public Shared ReadOnly Folder As String = Application.StartupPath

    ''' <summary>Puts the files that ship beside the program (schema, templates, web root) into its folder.</summary>
    Shared Sub New()
        Dim shipped As String = AppDomain.CurrentDomain.BaseDirectory.TrimEnd("/"c)
        If shipped = Folder Then Return
        For Each file As String In Directory.GetFiles(shipped, "*", SearchOption.AllDirectories)
            Dim name As String = file.Substring(shipped.Length + 1)
            If name.StartsWith("root") OrElse name.EndsWith(".sql") OrElse name.EndsWith(".txt") Then
                Directory.CreateDirectory(Path.GetDirectoryName(Path.Combine(Folder, name)))
                IO.File.Copy(file, Path.Combine(Folder, name), True)
            End If
        Next
    End Sub
    Public Main As Main
    ''' <summary>Answers each dialog the program shows; returns False to leave it to the default (Cancel / No / OK).</summary>
    Public Answer As Func(Of Form, Boolean)
    Public ReadOnly Seen As New List(Of String)
    Private WithEvents answerer As New Timer With {.Interval = 150}

    Public Sub New(Optional ByVal settings As Dictionary(Of String, String) = Nothing, Optional ByVal answer As Func(Of Form, Boolean) = Nothing, Optional ByVal freshdatabase As Boolean = True)
        Me.Answer = answer
        Try
            DeleteSetting("BELVODEX")
        Catch
        End Try
        SaveSetting("BELVODEX", "SetupInformation", "AccountWizardRun", "True")
        If settings IsNot Nothing Then
            For Each pair In settings
                SaveSetting("BELVODEX", "SetupInformation", pair.Key, pair.Value)
            Next
        End If
        If freshdatabase Then File.Delete(Path.Combine(Folder, "belvodex.mdb"))
        answerer.Start()
        general.frm_popserver = New ServerMain
        general.frm_smtpserver = New SMTPServerMain
        general.frm_webserver = New frmWebServer
        general.mainprocess = New Main
        Main = general.mainprocess
        Main.Show()
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Clicks the button whose caption is text on a form (dialogs, message boxes), once the
    ''' answering tick has returned: Mono runs no tick while that timer's handler runs, so a dialog
    ''' the click opens is answered by a later tick.
    ''' </summary>
    Public Shared Function Click(ByVal form As Form, ByVal text As String) As Boolean
        For Each b As Button In Buttons(form)
            If b.Text.Replace("&", "") = text Then
                Later(b, AddressOf b.PerformClick)
                Return True
            End If
        Next
        Return False
    End Function

    Public Shared Sub Later(ByVal control As Control, ByVal action As MethodInvoker)
        control.BeginInvoke(action)
    End Sub

    Private Shared Iterator Function Buttons(ByVal parent As Control) As IEnumerable(Of Button)
        For Each c As Control In parent.Controls
            If TypeOf c Is Button Then Yield DirectCast(c, Button)
            For Each b In Buttons(c)
                Yield b
            Next
        Next
    End Function

    Private ReadOnly handled As New HashSet(Of Form)

    ' A tick may come while an answer's own click runs a nested dialog: each form is answered once.
    Private Sub answerer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles answerer.Tick
        handled.RemoveWhere(Function(f) Not f.Visible) ' Mono shows one file dialog form again
        For Each f As Form In Application.OpenForms.Cast(Of Form)().Reverse().ToList()
            If f.Visible AndAlso f.Modal AndAlso handled.Add(f) Then
                Seen.Add(f.GetType().Name & ":" & f.Text)
                If Answer Is Nothing OrElse Not Answer(f) Then
                    If Not Click(f, "Cancel") AndAlso Not Click(f, "No") AndAlso Not Click(f, "OK") Then f.Close()
                End If
                Exit For
            End If
        Next
    End Sub

    ''' <summary>Lets the message loop run for a while, so timers, dialogs and invoked calls are served.</summary>
    Public Shared Sub Pump(ByVal milliseconds As Integer)
        Dim until As Date = Now.AddMilliseconds(milliseconds)
        Do While Now < until
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        answerer.Stop()
        For Each f As Form In New Form() {general.frm_popserver, general.frm_smtpserver, general.frm_webserver}
            Try
                f.Dispose()
            Catch
            End Try
        Next
        Main.NotifyIcon1.Visible = False
        Main.Visible = False
        Main.Dispose()
        Application.DoEvents()
    End Sub
End Class

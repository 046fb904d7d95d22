Imports System.IO
Imports Belvodex
Imports Xunit

''' <summary>One console for the rule tests: a waiting message of uma@far.test, the keyword "letmein", two local domain entries.</summary>
Public Class RulesConsole
    Implements IDisposable
    Public ReadOnly Host As New ConsoleHost(New Dictionary(Of String, String) From {{"KeyWord", "letmein"}})
    Public ReadOnly Waiting As DataRow

    Public Sub New()
        Dim ds = Host.Main.Ds_Process1
        Waiting = ds.EmailStore.NewRow
        Waiting("EmailEmail") = "uma@far.test" : Waiting("EmailSubject") = "Question" : Waiting("EmailStamp") = "260101120000:" & Waiting("ID")
        Waiting("EmailDateReceived") = New Date(2026, 1, 2, 13, 45, 0)
        ds.EmailStore.Rows.Add(Waiting)
        ds.LocalDomains.Rows.Add(Nothing, "local.test")
        ds.LocalDomains.Rows.Add(Nothing, "bob@other.test")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Host.Dispose()
    End Sub
End Class

Public Class MailRulesTests
    Implements IClassFixture(Of RulesConsole)
    Private ReadOnly console As RulesConsole
    Private ReadOnly main As Main

    Public Sub New(ByVal fixture As RulesConsole)
        console = fixture
        main = fixture.Host.Main
    End Sub

    Private Function Message(ByVal text As String) As String
        Dim name As String = Path.Combine(ConsoleHost.Folder, "rule_" & Guid.NewGuid().ToString("N"))
        If text IsNot Nothing Then File.WriteAllText(name & ".eml", text.Replace("{ID}", console.Waiting("ID").ToString()))
        Return name
    End Function

    ' checkstamp: 1 unreadable file or the reply comes from the waiting sender, 2 the stamp from
    ' another sender, 3 no stamp, 4 no such message or a stamp that differs, 5 the keyword.
    <Theory>
    <InlineData(Nothing, 1)>
    <InlineData("From: <uma@far.test>" & vbCrLf & vbCrLf & "Re (!STAMP:260101120000:{ID}|)", 1)>
    <InlineData("From: <eve@far.test>" & vbCrLf & vbCrLf & "Re (!STAMP:260101120000:{ID}|)", 2)>
    <InlineData("From: <uma@far.test>" & vbCrLf & vbCrLf & "Hello", 3)>
    <InlineData("From: <uma@far.test>" & vbCrLf & vbCrLf & "Re (!STAMP:260101120000:999|)", 4)>
    <InlineData("From: <eve@far.test>" & vbCrLf & vbCrLf & "Re (!STAMP:990101120000:{ID}|)", 4)>
    <InlineData("From: <eve@far.test>" & vbCrLf & vbCrLf & "LetMeIn (!STAMP:260101120000:{ID}|)", 5)>
    Public Sub CheckstampCodes(ByVal text As String, ByVal expected As Integer)
        Assert.Equal(expected, main.checkstamp(Message(text)))
    End Sub

    ' checkstamp2: 1 for this installation's own id or one not 12 long, 2 for another's, 2 when unreadable.
    <Theory>
    <InlineData("own", 1)>
    <InlineData("(!ID:123456789012|)", 2)>
    <InlineData("(!ID:1234|)", 1)>
    <InlineData("no id", 1)>
    <InlineData(Nothing, 2)>
    Public Sub Checkstamp2Codes(ByVal text As String, ByVal expected As Integer)
        If text = "own" Then text = "(!ID:" & GetSetting("BELVODEX", "SetupInformation", "UNIQUEID", "") & "|)"
        Assert.Equal(expected, main.checkstamp2(Message(text)))
    End Sub

    <Theory>
    <InlineData("(!STAMP", "RE : Hi (!STAMP:260101120000:7|) x", "260101120000:7")>
    <InlineData("(!ID", "a (!ID:123456789012|)", "123456789012")>
    <InlineData("(!STAMP", "no marker", "")>
    <InlineData("(!STAMP", "(!STAMP:unclosed", "")>
    Public Sub ExtractTakesTheTextUpToTheBar(ByVal marker As String, ByVal text As String, ByVal expected As String)
        Assert.Equal(expected, main.extract(marker, text))
    End Sub

    <Theory>
    <InlineData("Ann Lee <ann@ok.test>", "ann@ok.test")>
    <InlineData("ann@ok.test", "ann@ok.test")>
    <InlineData("'Ann' <ann@ok.test>", "ann@ok.test")>
    <InlineData("Undisclosed", "")>
    <InlineData("@ok.test", "")>
    Public Sub StripemailKeepsTheAddress(ByVal text As String, ByVal expected As String)
        Assert.Equal(expected, main.stripemail(text))
    End Sub

    <Theory>
    <InlineData("Ann <ann@ok.test>, ""Bob"" <bob.b@x-y.test>", "ann@ok.test, bob.b@x-y.test")>
    <InlineData("ann@ok.test", "ann@ok.test")>
    <InlineData("nobody", "")>
    Public Sub EmailsonlyListsTheBareAddresses(ByVal text As String, ByVal expected As String)
        Assert.Equal(expected, main.emailsonly(text))
    End Sub

    ' extractemails keeps the entries whose domain, or whole address, is a local domain (checkdomains).
    <Theory>
    <InlineData("Ann <ann@local.test>, Cy <cy@far.test>, Bob <bob@other.test>", "Ann <ann@local.test>, Bob <bob@other.test>")>
    <InlineData("Cy <cy@far.test>, Al <al@other.test>", "")>
    <InlineData("ann@local.test,bob@other.test", "ann@local.test, bob@other.test")>
    <InlineData("", "")>
    Public Sub ExtractemailsKeepsLocalRecipients(ByVal text As String, ByVal expected As String)
        Assert.Equal(expected, main.extractemails(text))
    End Sub

    ' "@domain" entries match every sender of that domain; an empty sender counts as black-listed.
    <Fact>
    Public Sub ListsMatchAddressesAndDomainEntries()
        main.addtowhitelist("@friends.test")
        main.addtowhitelist("ann@ok.test")
        main.addtoblacklist("@spam.test")
        Assert.True(main.checkwhitelist("joe@friends.test", True))
        Assert.True(main.checkwhitelist("ann@ok.test"))
        Assert.False(main.checkwhitelist("bob@ok.test"))
        Assert.False(main.checkwhitelist("friends.test"))
        Assert.True(main.checkblacklist("x@spam.test", True))
        Assert.False(main.checkblacklist("x@spam.test.org"))
        Assert.True(main.checkblacklist(""))
        Assert.True(main.checkblacklist("", True))
        Assert.Equal(1, CInt(main.Ds_Process1.WhiteList.Select("WhiteList = '@friends.test'")(0)("Hits")))
        Assert.Equal(1, CInt(main.Ds_Process1.BlackList.Select("BlackList = '@spam.test'")(0)("Hits")))
        Assert.Equal(-1, main.findinwhitelist("bob@ok.test"))
        Assert.Equal(main.ListBox1.FindStringExact("@friends.test"), main.findinwhitelist("kim@friends.test"))
    End Sub

    <Fact>
    Public Sub TranslatemessageFillsTheTokens()
        Dim received As Date = console.Waiting("EmailDateReceived")
        Dim text As String = main.translatemessage("Dear %SendersEmail%, %yourname% <%youremail%> got ""%emailsubject%"" on %date% at %time%.", console.Waiting, "Me", "me@home.test")
        Assert.Equal("Dear uma@far.test, Me <me@home.test> got ""Question"" on " & FormatDateTime(received, DateFormat.ShortDate) & " at " & FormatDateTime(received, DateFormat.ShortTime) & ".", text)
        Assert.Equal("", main.translatemessage(Nothing, console.Waiting, "Me", "me@home.test"))
    End Sub

    <Theory>
    <InlineData("from:", "Subject: x" & vbCrLf & "FROM:  Ann <a@b.c> " & vbCrLf & vbCrLf & "From: body", "Ann <a@b.c>")>
    <InlineData("To:", "To: a@b.c," & vbCrLf & vbTab & "d@e.f" & vbCrLf & "Subject: x" & vbLf, "a@b.c, d@e.f")>
    <InlineData("From:", "Subject: x" & vbCrLf & vbCrLf & "From: only in the body", "")>
    <InlineData("Cc:", "", "")>
    Public Sub GetlineReadsOneHeader(ByVal field As String, ByVal text As String, ByVal expected As String)
        Assert.Equal(expected, main.getline(field, text))
    End Sub

End Class

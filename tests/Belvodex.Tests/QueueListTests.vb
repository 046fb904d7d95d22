Imports System.IO
Imports System.Windows.Forms
Imports Belvodex
Imports Infragistics.Win.UltraWinGrid
Imports Xunit

Public Class QueueListTests

    ''' <summary>A message made for a run: its ID, its EmailName (with "/") and where its .eml file was put.</summary>
    Private Class Msg
        Public ID As Integer, Name As String, File As String
    End Class

    ''' <summary>A stored message as retrievemail and DeliverMail leave it: "V" waiting in the validation queue, "S" spam (its file under badmail\), "D" delivered.</summary>
    Private Shared Function Mail(ByVal host As ConsoleHost, ByVal from As String, ByVal queue As String) As Msg
        Dim t As DataTable = host.Main.Ds_Process1.EmailStore
        Dim r As DataRow = t.NewRow()
        Dim m As New Msg With {.ID = r("ID"), .Name = ConsoleHost.Folder & "/127.0.0.1/" & Format(Now, "yyMMddHHmmss") & "_" & r("ID")}
        r("EmailEmail") = from : r("EmailFrom") = from : r("EmailSubject") = "About " & from : r("EmailTo") = "me@example.com"
        r("FromAccount") = 1 : r("EmailDateReceived") = Now : r("EmailSize") = 1 : r("EmailName") = m.Name.Replace("/", "\")
        r("Pending") = queue = "V" : r("WaitingReply") = queue = "V"
        r("Delivered") = queue <> "V" : r("DetectedAsSpam") = queue = "S"
        t.Rows.Add(r)
        host.Main.da_emailstore.Update(host.Main.Ds_Process1, "EmailStore")
        t.AcceptChanges()
        m.File = If(queue = "S", ConsoleHost.Folder & "/badmail/" & Path.GetFileName(m.Name), m.Name) & ".eml"
        Directory.CreateDirectory(Path.GetDirectoryName(m.File))
        IO.File.WriteAllText(m.File, "From: " & from & vbCrLf & "To: me@example.com" & vbCrLf & "Subject: About " & from & vbCrLf & vbCrLf & "Hello" & vbCrLf)
        Return m
    End Function

    ''' <summary>Selects the grid rows of these messages (the last one active), as a user's clicks do.</summary>
    Private Shared Sub Pick(ByVal grid As UltraGrid, ByVal ParamArray rows() As Msg)
        Dim view = CType(grid.Controls(0), DataGridView)
        view.ClearSelection()
        For i = 0 To grid.Rows.Count - 1
            For Each r In rows
                If CInt(grid.Rows(i).Cells("ID").Value) = r.ID Then grid.Rows(i).Activate() : view.Rows(i).Selected = True
            Next
        Next
    End Sub

    ''' <summary>The message's row as stored in the database now, or Nothing.</summary>
    Private Shared Function Stored(ByVal m As Msg) As DataRow
        Return Table(general.mainprocess.da_emailstore).Select("ID = " & m.ID).FirstOrDefault()
    End Function

    ''' <summary>What the adapter reads from the database now.</summary>
    Private Shared Function Table(ByVal adapter As Object) As DataTable
        Table = New DataTable
        adapter.Fill(Table)
    End Function

    Private Shared Function Shown(ByVal grid As UltraGrid, ByVal r As Msg) As Boolean
        For i = 0 To grid.Rows.Count - 1
            If CInt(grid.Rows(i).Cells("ID").Value) = r.ID Then Return True
        Next
        Return False
    End Function

    Private Shared Function Listed(ByVal box As ListBox, ByVal entry As String) As Boolean
        Return box.FindStringExact(entry) >= 0
    End Function

    ''' <summary>The folder where a fake xdg-open records what stubs/host's explorer opens.</summary>
    Private Shared Function Opener() As String
        Dim dir As String = Path.Combine(Path.GetTempPath(), "belvodex-open-" & Process.GetCurrentProcess().Id)
        Directory.CreateDirectory(dir)
        File.WriteAllText(Path.Combine(dir, "xdg-open"), "#!/bin/sh" & vbLf & "printf '%s\n' ""$1"" >> """ & dir & "/opened""" & vbLf)
        Process.Start("chmod", "+x """ & dir & "/xdg-open""").WaitForExit()
        File.Delete(Path.Combine(dir, "opened"))
        Dim root As String = AppDomain.CurrentDomain.BaseDirectory
        Do Until Directory.Exists(Path.Combine(root, "stubs", "host"))
            root = Path.GetDirectoryName(root.TrimEnd("/"c))
        Loop
        Environment.SetEnvironmentVariable("PATH", dir & ":" & Path.Combine(root, "stubs", "host") & ":" & Environment.GetEnvironmentVariable("PATH"))
        Return dir
    End Function

    Private Shared Function Opened(ByVal dir As String) As String
        Dim until As Date = Now.AddSeconds(10)
        Do Until File.Exists(Path.Combine(dir, "opened")) OrElse Now > until
            ConsoleHost.Pump(100)
        Loop
        ConsoleHost.Pump(100)
        If Not File.Exists(Path.Combine(dir, "opened")) Then Return ""
        Opened = File.ReadAllText(Path.Combine(dir, "opened")).Trim()
        File.Delete(Path.Combine(dir, "opened"))
    End Function

    ''' <summary>
    ''' Clicks the item while the database's EmailStore table is away, so the item's save fails and
    ''' its changes must stay pending; then puts the table back and saves them.
    ''' </summary>
    Private Shared Sub WhileSaveFails(ByVal host As ConsoleHost, ByVal item As MenuItem)
        host.Main.sqlexecute("ALTER TABLE EmailStore RENAME TO EmailStoreAway")
        item.PerformClick()
        host.Main.sqlexecute("ALTER TABLE EmailStoreAway RENAME TO EmailStore")
        Assert.NotNull(host.Main.Ds_Process1.EmailStore.GetChanges())
        host.Main.da_emailstore.Update(host.Main.Ds_Process1, "EmailStore")
    End Sub

    Private Shared ReadOnly Confirm As Func(Of Form, Boolean) = Function(f) f.Text = "Confirm ..." AndAlso ConsoleHost.Click(f, "Yes")

    ' J10: accept (and whitelist), accept only, delete (and blacklist), delete only, the sender's
    ' domain white / black listed with the rest of its queued mail, preview, and nothing selected.
    <Fact>
    Public Sub ValidationQueueMenuReleasesDeletesListsAndPreviews()
        Using host As New ConsoleHost()
            Dim m = host.Main
            Dim ann = Mail(host, "ann@example.org", "V"), bob = Mail(host, "bob@example.org", "V"), cat = Mail(host, "cat@site.test", "V")
            Dim dan = Mail(host, "dan@spam.test", "V"), eve = Mail(host, "eve@spam.test", "V"), fay = Mail(host, "fay@spam.test", "V"), gus = Mail(host, "gus@other.test", "V")
            Dim open As String = Opener()

            CType(m.ValidationQue.Controls(0), DataGridView).ClearSelection()
            m.Accept.PerformClick() ' nothing selected: nothing happens
            Assert.Equal(7, m.ValidationQue.Rows.Count)

            Pick(m.ValidationQue, cat)
            m.mnu_previewemail.PerformClick()
            Assert.Equal(cat.File, Opened(open))

            Pick(m.ValidationQue, ann)
            m.Accept.PerformClick()
            Assert.True(Listed(m.ListBox1, "ann@example.org"))
            Assert.True(Stored(ann)("OkToDeliver") AndAlso Not Stored(ann)("Pending"))
            Pick(m.ValidationQue, cat)
            m.SingleAccept.PerformClick()
            Assert.False(Listed(m.ListBox1, "cat@site.test"))
            Assert.True(Stored(cat)("OkToDeliver"))
            Assert.True(Shown(m.DeliveredList, cat))

            Pick(m.ValidationQue, dan)
            m.Delete.PerformClick()
            Assert.True(Listed(m.ListBox2, "dan@spam.test"))
            Assert.Null(Stored(dan))
            Assert.False(File.Exists(dan.File))
            Pick(m.ValidationQue, gus)
            Dim gusfile As String = gus.File
            m.SingleDelete.PerformClick()
            Assert.False(Listed(m.ListBox2, "gus@other.test"))
            Assert.Null(Stored(gus))
            Assert.False(File.Exists(gusfile))

            Pick(m.ValidationQue, bob)
            m.mnu_whitelistdomain.PerformClick()
            Assert.True(Listed(m.ListBox1, "@example.org"))
            Assert.True(Stored(bob)("OkToDeliver") AndAlso Not Stored(bob)("DetectedAsSpam"))
            Pick(m.ValidationQue, eve)
            m.mnu_BlackListDomain.PerformClick()
            Assert.True(Listed(m.ListBox2, "@spam.test"))
            Assert.True(Stored(fay)("DetectedAsSpam") AndAlso Stored(fay)("OkToDeliver"))
            Assert.Equal(0, m.ValidationQue.Rows.Count)
        End Using
    End Sub

    ' J11: not spam (deliver), whitelist sender and deliver, the sender's domain, preview, clear
    ' selected and clear all (with its confirmation).
    <Fact>
    Public Sub SpamListMenuDeliversListsPreviewsAndClears()
        Using host As New ConsoleHost(Nothing, Confirm)
            Dim m = host.Main
            Dim ann = Mail(host, "ann@junk.test", "S"), bob = Mail(host, "bob@fine.test", "S"), cat = Mail(host, "cat@good.test", "S")
            Dim dan = Mail(host, "dan@bad.test", "S"), eve = Mail(host, "eve@bad.test", "S"), fay = Mail(host, "fay@bad.test", "S")
            Dim queued = Mail(host, "gil@good.test", "V")
            m.addtoblacklist("bob@fine.test")
            Dim open As String = Opener()

            Pick(m.SpamList, ann)
            m.mnu_spreviewemail.PerformClick()
            Assert.Equal(ann.File, Opened(open))

            Dim annspam As String = ann.File
            WhileSaveFails(host, m.acceptemail)
            Assert.False(File.Exists(annspam))
            Assert.True(File.Exists(ann.Name & ".eml"))
            Assert.True(Stored(ann)("OkToDeliver") AndAlso Not Stored(ann)("DetectedAsSpam"))
            Assert.True(Shown(m.DeliveredList, ann) AndAlso Not Shown(m.SpamList, ann))

            Pick(m.SpamList, bob)
            m.WhiteListSender.PerformClick()
            Assert.True(Listed(m.ListBox1, "bob@fine.test"))
            Assert.False(Listed(m.ListBox2, "bob@fine.test"))
            Assert.True(Stored(bob)("OkToDeliver"))

            Pick(m.SpamList, cat)
            m.mnu_slwhitelistdomain.PerformClick()
            Assert.True(Listed(m.ListBox1, "@good.test"))
            Assert.True(Stored(queued)("OkToDeliver"))
            Pick(m.SpamList, dan)
            m.mnu_slblacklistdomain.PerformClick()
            Assert.True(Listed(m.ListBox2, "@bad.test"))

            Dim danfile As String = dan.File
            WhileSaveFails(host, m.Clear)
            Assert.Null(Stored(dan))
            Assert.False(File.Exists(danfile))

            Dim fayfile As String = fay.File
            m.clearall.PerformClick()
            Assert.Contains("MessageBoxForm:Confirm ...", host.Seen)
            Assert.Null(Stored(eve))
            Assert.Null(Stored(cat))
            Assert.False(File.Exists(fayfile))
            Assert.Equal(0, m.SpamList.Rows.Count)
        End Using
    End Sub

    ' J12: preview, deliver again (re-queued rows coloured), clear selected, clear all.
    <Fact>
    Public Sub DeliveredListMenuPreviewsRequeuesAndClears()
        Using host As New ConsoleHost(Nothing, Confirm)
            Dim m = host.Main
            Dim ann = Mail(host, "ann@example.org", "D"), bob = Mail(host, "bob@example.org", "D"), cat = Mail(host, "cat@example.org", "D")
            Dim open As String = Opener()

            Pick(m.DeliveredList, bob)
            m.dpreview.PerformClick()
            Assert.Equal(bob.File, Opened(open))

            m.mnu_deliveragain.PerformClick()
            Assert.True(Stored(bob)("OkToDeliver") AndAlso Not Stored(bob)("Delivered"))
            Dim requeued As UltraGridRow = m.DeliveredList.ActiveRow
            Assert.Equal(Drawing.Color.Maroon, requeued.Appearance.BackColor)
            Pick(m.DeliveredList, ann)
            Assert.True(m.DeliveredList.ActiveRow.Appearance.BackColor.IsEmpty)

            Dim annfile As String = ann.File
            m.mnu_dclear.PerformClick()
            Assert.Null(Stored(ann))
            Assert.False(File.Exists(annfile))

            WhileSaveFails(host, m.mnu_dclearall)
            Assert.Null(Stored(cat))
            Assert.False(File.Exists(cat.File))
            Assert.NotNull(Stored(bob)) ' re-queued, not delivered yet
            Assert.Equal(1, m.DeliveredList.Rows.Count)
        End Using
    End Sub

    ' J13: each grid's layout is saved to its own file, read back at the next start (it holds when a
    ' grid's tab is shown later), and reset.
    <Fact>
    Public Sub EachGridLayoutIsSavedReadAtStartAndReset()
        Dim grids As New List(Of String) From {"v", "s", "d"}
        Dim older As String = Path.Combine(ConsoleHost.Folder, "vlayout.lyt")
        File.WriteAllText(older, New String("x"c, 20000)) ' a longer layout saved before
        Using host As New ConsoleHost()
            Dim m = host.Main
            For Each g In New UltraGrid() {m.ValidationQue, m.SpamList, m.DeliveredList}
                CType(g.Controls(0), DataGridView).Columns("EmailSubject").Width = 222 + grids.Count
            Next
            m.mnu_layoutsave.PerformClick() : m.MenuItem50.PerformClick() : m.MenuItem54.PerformClick()
        End Using
        For Each g In grids
            Assert.True(File.Exists(Path.Combine(ConsoleHost.Folder, g & "layout.lyt")))
        Next
        Assert.True(New FileInfo(older).Length < 20000)
        Using host As New ConsoleHost()
            Dim m = host.Main
            For pane = 0 To 2 ' the spam and delivered lists' tabs are first shown after the layouts are read
                m.WindowDockingArea1.Pane.Panes(pane).Activate()
                ConsoleHost.Pump(200)
            Next
            For Each g In New UltraGrid() {m.ValidationQue, m.SpamList, m.DeliveredList}
                Assert.Equal(225, CType(g.Controls(0), DataGridView).Columns("EmailSubject").Width)
            Next
            m.mnu_layoutreset.PerformClick() : m.MenuItem51.PerformClick() : m.MenuItem55.PerformClick()
            Assert.Equal(3, host.Seen.Where(Function(s) s = "MessageBoxForm:Notice ...").Count())
        End Using
        For Each g In grids
            Assert.False(File.Exists(Path.Combine(ConsoleHost.Folder, g & "layout.lyt")))
        Next
    End Sub

    ''' <summary>Answers the list dialogs: the quick entry with the given text, the open-file dialog with the given file, confirmations with Yes.</summary>
    Private Shared Function Lists(ByVal entry As Func(Of String), ByVal file As Func(Of String)) As Func(Of Form, Boolean)
        Return Function(f)
                   If TypeOf f Is quickentry Then
                       CType(f, quickentry).entryvalue.Text = entry()
                       Return ConsoleHost.Click(f, "OK")
                   End If
                   If f.Text = "Open" Then
                       ' Mono's dialog opens on the last folder or the desktop, and takes a file only from
                       ' a folder that exists: a typed folder first takes it there, then Open takes the file.
                       ' Mono's dialog hangs when it leaves a folder whose listing it is still filling, so
                       ' each step waits a tick, and the file is typed again until the dialog has closed.
                       Dim name = Descendants(f).OfType(Of ComboBox)().First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown)
                       Dim steps As Integer = 0
                       Dim again As New Timer With {.Interval = 400}
                       AddHandler again.Tick, Sub()
                                                  If Not f.Visible Then again.Dispose() : Return
                                                  name.Text = If(steps = 0, Path.GetDirectoryName(file()), file())
                                                  steps += 1
                                                  ConsoleHost.Click(f, "Open")
                                              End Sub
                       again.Start()
                       Return True
                   End If
                   Return Confirm(f)
               End Function
    End Function

    Private Shared Iterator Function Descendants(ByVal parent As Control) As IEnumerable(Of Control)
        For Each c As Control In parent.Controls
            Yield c
            For Each d In Descendants(c)
                Yield d
            Next
        Next
    End Function

    ''' <summary>The statistics form's caption and its rows as entry=hits, top first; closes it.</summary>
    Private Shared Function Stats() As String()
        Dim form = Application.OpenForms.OfType(Of frm_BlackListStats)().Single()
        Dim rows = form.Text & "|" & String.Join("|", form.lst_stats.Items.Cast(Of ListViewItem)().Select(Function(i) i.Text & "=" & i.SubItems(1).Text))
        form.Close()
        Return rows.Split("|"c)
    End Function

    Private Shared Function ImportFile(ByVal name As String, ByVal ParamArray lines() As String) As String
        ' A folder of its own, whose listing the open dialog fills at once.
        Dim folder As String = Path.Combine(Path.GetTempPath(), "belvodex-import-" & Process.GetCurrentProcess().Id)
        Directory.CreateDirectory(folder)
        Dim file As String = Path.Combine(folder, name & ".txt")
        IO.File.WriteAllLines(file, lines)
        Return file
    End Function

    ''' <summary>Writes a list entry straight into the database (as another copy of the program would), past Main's dataset.</summary>
    Private Shared Sub Outside(ByVal adapter As Object, ByVal list As String, ByVal entry As String)
        Dim ds As New ds_Process
        Dim r As DataRow = ds.Tables(list).NewRow()
        r("ID") = 99 : r(list) = entry : r("Hits") = 0 : r("LastHit") = Now
        ds.Tables(list).Rows.Add(r)
        adapter.Update(ds, list)
    End Sub

    ' J14: add (an empty entry is not added), delivery receipt on/off, both imports (a listed
    ' address skipped), statistics most hit first, move to the black list, delete (and with nothing
    ' selected), reload, clear all.
    <Fact>
    Public Sub WhiteListMenuAddsImportsCountsMovesDeletesAndClears()
        Dim entry As String = "", file As String = ""
        Using host As New ConsoleHost(Nothing, Lists(Function() entry, Function() file))
            Dim m = host.Main
            entry = "ann@example.org" : m.mnu_manualaddwhite.PerformClick()
            entry = "" : m.mnu_manualaddwhite.PerformClick()
            Assert.Equal(1, m.ListBox1.Items.Count)

            m.ListBox1.SelectedIndex = 0
            m.mnu_nodeliveryreceipt.PerformClick()
            Assert.True(Table(m.da_WhiteList).Rows(0)("DeliveryReceipt"))
            m.mnu_nodeliveryreceipt.PerformClick()
            Assert.False(Table(m.da_WhiteList).Rows(0)("DeliveryReceipt"))

            file = ImportFile("white1", "bob@example.org", "", " ann@example.org ", "@import.test")
            m.MenuItem25.PerformClick()
            m.OpenFileDialog = New OpenFileDialog() ' Mono reuses a dialog's form, which the host answers once
            file = ImportFile("white2", "cy@example.org", "bob@example.org")
            m.mnu_importfromsteven.PerformClick()
            Assert.Equal(4, Table(m.da_WhiteList).Rows.Count)
            Assert.True(Listed(m.ListBox1, "@import.test") AndAlso Listed(m.ListBox1, "cy@example.org"))

            m.checkwhitelist("zed@import.test", True) : m.checkwhitelist("amy@import.test", True) : m.checkwhitelist("cy@example.org", True)
            m.mnu_showwhiteliststats.PerformClick()
            Assert.Equal({"White List Statistics", "@import.test=2", "cy@example.org=1"}, Stats().Take(3).ToArray())

            m.ListBox1.SelectedIndex = m.ListBox1.FindStringExact("bob@example.org")
            m.whitelisttransfertoblack.PerformClick()
            Assert.False(Listed(m.ListBox1, "bob@example.org"))
            Assert.True(Listed(m.ListBox2, "bob@example.org"))
            m.ListBox1.SelectedIndex = m.ListBox1.FindStringExact("ann@example.org")
            m.WhiteListDelete.PerformClick()
            m.ListBox1.SelectedIndex = -1
            m.WhiteListDelete.PerformClick()
            Assert.Equal(2, Table(m.da_WhiteList).Rows.Count)
            Assert.Equal(2, m.ListBox1.Items.Count)

            Outside(m.da_WhiteList, "WhiteList", "new@example.org")
            m.mnu_sort.PerformClick()
            Assert.True(Listed(m.ListBox1, "new@example.org"))

            m.mnu_clearallwhitelistentries.PerformClick()
            Assert.Equal(0, Table(m.da_WhiteList).Rows.Count)
            Assert.Equal(0, m.ListBox1.Items.Count)
        End Using
    End Sub

    ' J15: add (an empty entry is not added), both imports (a listed address skipped), statistics
    ' most hit first, move to the white list, delete, reload, clear all.
    <Fact>
    Public Sub BlackListMenuAddsImportsCountsMovesDeletesAndClears()
        Dim entry As String = "", file As String = ""
        Using host As New ConsoleHost(Nothing, Lists(Function() entry, Function() file))
            Dim m = host.Main
            entry = "sam@spam.test" : m.mnu_manualaddblacklist.PerformClick()
            entry = "" : m.mnu_manualaddblacklist.PerformClick()
            Assert.Equal(1, m.ListBox2.Items.Count)

            file = ImportFile("black1", "@junk.test", "sam@spam.test", "", "tom@spam.test")
            m.mnu_importblack.PerformClick()
            m.OpenFileDialog = New OpenFileDialog() ' Mono reuses a dialog's form, which the host answers once
            file = ImportFile("black2", "uma@spam.test")
            m.mnu_importblacksteven.PerformClick()
            Assert.Equal(4, Table(m.da_BlackList).Rows.Count)

            m.checkblacklist("x@junk.test", True) : m.checkblacklist("y@junk.test", True) : m.checkblacklist("tom@spam.test", True)
            m.mnu_showblackliststats.PerformClick()
            Assert.Equal({"Black List Statistics", "@junk.test=2", "tom@spam.test=1"}, Stats().Take(3).ToArray())

            m.ListBox2.SelectedIndex = m.ListBox2.FindStringExact("uma@spam.test")
            m.blacklistmovetowhite.PerformClick()
            Assert.True(Listed(m.ListBox1, "uma@spam.test") AndAlso Not Listed(m.ListBox2, "uma@spam.test"))
            m.ListBox2.SelectedIndex = m.ListBox2.FindStringExact("sam@spam.test")
            m.blacklistdelete.PerformClick()
            Assert.Equal(2, Table(m.da_BlackList).Rows.Count)

            Outside(m.da_BlackList, "BlackList", "new@spam.test")
            m.mnu_blacklistsort.PerformClick()
            Assert.True(Listed(m.ListBox2, "new@spam.test"))

            m.mnu_clearallblacklist.PerformClick()
            Assert.Equal(0, Table(m.da_BlackList).Rows.Count)
            Assert.Equal(0, m.ListBox2.Items.Count)
        End Using
    End Sub

    ' checkques (white) and checkquesdelete (black): an entry releases, or sends to spam, the
    ' queued mail of that sender, or with "@domain" of the whole domain; mail already delivered and
    ' other senders stay as they were.
    <Theory>
    <InlineData("W", "ann@example.org", "ann")>
    <InlineData("W", "@example.org", "ann bob")>
    <InlineData("B", "ann@example.org", "ann")>
    <InlineData("B", "@example.org", "ann bob")>
    Public Sub ListingCascadesToTheQueuedMailOfTheSenderOrDomain(ByVal list As String, ByVal entry As String, ByVal moved As String)
        Using host As New ConsoleHost()
            Dim m = host.Main
            Dim made As New Dictionary(Of String, Msg) From {
                {"ann", Mail(host, "ann@example.org", "V")}, {"bob", Mail(host, "bob@example.org", "V")},
                {"cy", Mail(host, "cy@other.test", "V")}, {"done", Mail(host, "ann@example.org", "D")}}
            If list = "W" Then m.addtowhitelist(entry) Else m.addtoblacklist(entry)
            For Each pair In made
                Dim r As DataRow = m.Ds_Process1.EmailStore.Rows.Find(pair.Value.ID)
                Dim released As Boolean = moved.Split(" "c).Contains(pair.Key)
                Assert.Equal(released OrElse pair.Key = "done", Not r("Pending"))
                Assert.Equal(released, CBool(r("OkToDeliver")))
                Assert.Equal(released AndAlso list = "B", CBool(r("DetectedAsSpam")))
            Next
        End Using
    End Sub

    ' removefromblacklist (whitelisting a spam sender): only the exact entry goes, from the list and
    ' the database; an address not listed, or listed only by its domain, changes nothing.
    <Theory>
    <InlineData("ann@example.org", "@example.org bob@example.org")>
    <InlineData("cy@example.org", "@example.org ann@example.org bob@example.org")>
    <InlineData("", "@example.org ann@example.org bob@example.org")>
    Public Sub RemoveFromBlackListTakesOnlyTheExactEntry(ByVal email As String, ByVal left As String)
        Using host As New ConsoleHost()
            Dim m = host.Main
            m.addtoblacklist("ann@example.org") : m.addtoblacklist("@example.org") : m.addtoblacklist("bob@example.org")
            GetType(Main).GetMethod("removefromblacklist", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(m, {email})
            Dim stored = Table(m.da_BlackList).Rows.Cast(Of DataRow)().Select(Function(r) CStr(r("BlackList"))).OrderBy(Function(s) s, StringComparer.Ordinal)
            Assert.Equal(left, String.Join(" ", stored))
            Assert.Equal(stored.Count(), m.ListBox2.Items.Count)
        End Using
    End Sub

    ' The hit counters: a match counts on the entry that matched (the address, else its domain
    ' entry, in any case), stored with the time of the hit; a miss counts nothing.
    <Theory>
    <InlineData("ann@example.org", "ann@example.org")>
    <InlineData("ANN@Example.org", "ann@example.org")>
    <InlineData("bob@example.org", "@example.org")>
    <InlineData("cy@other.test", "")>
    Public Sub HitCountersCountOnTheMatchedEntry(ByVal email As String, ByVal counted As String)
        Using host As New ConsoleHost()
            Dim m = host.Main
            For Each e In {"@example.org", "ann@example.org"}
                m.addtowhitelist(e) : m.addtoblacklist(e)
            Next
            Dim before As Date = Now.AddSeconds(-1)
            Assert.Equal(counted <> "", m.checkwhitelist(email, True))
            Assert.Equal(counted <> "", m.checkblacklist(email, True))
            For Each pair In {Tuple.Create("WhiteList", CObj(m.da_WhiteList)), Tuple.Create("BlackList", CObj(m.da_BlackList))}
                For Each r As DataRow In Table(pair.Item2).Rows
                    Assert.Equal(If(CStr(r(pair.Item1)) = counted, 1, 0), CInt(r("Hits")))
                    If CStr(r(pair.Item1)) = counted Then Assert.True(CDate(r("LastHit")) >= before)
                Next
            Next
        End Using
    End Sub

End Class

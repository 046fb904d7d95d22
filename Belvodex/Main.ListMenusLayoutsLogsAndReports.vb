' Handlers behind the main window's menus: they clear the black and white lists, open stored
' messages, filter the three message grids by account, save and restore grid layouts, show and
' delete log files, check the admin password and build top-ten HTML reports. A list clear deletes
' through sqlexecute and then refills the in-memory table, so the bound controls show the emptied
' list. The layout helpers share one file name rule: a mode letter (v, s or d) followed by
' "layout.lyt" in the startup folder. savelayout writes that file, readlayout loads it and
' resetlayout deletes it. Each report function loads an HTML template from the root folder, runs
' one aggregate query over the getsource connection and inserts table rows before the <rowpos>
' marker.
Option Strict Off
Option Explicit On
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.Misc
Imports Infragistics.Win
Imports Belvodex.general
Imports Dart.PowerTCP.Sockets
Imports System.Runtime.Serialization.Formatters.Soap
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.IO


Partial Public Class Main
    Inherits System.Windows.Forms.Form




    Private Sub mnu_clearallblacklist_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_clearallblacklist.Click

        Dim ret As MsgBoxResult

        ' The count is taken from the list box, not the table, so an empty list returns before the
        ' user is asked anything.
        If Me.ListBox2.Items.Count = 0 Then Exit Sub
        ret = MsgBox("Are You Sure You Wish To Clear All Your Black List Entries ?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "Confirm ...")
        If ret <> MsgBoxResult.Yes Then Exit Sub

        Try
            ' Any error from the database delete is swallowed, so the refill below runs either
            ' way.
            sqlexecute("DELETE * FROM BlackList")
        Catch
        End Try

        Try
            ' Fill only adds or merges rows, so the table must be emptied first or rows already
            ' deleted in the database would stay on screen.
            Me.Ds_Process1.BlackList.Clear()
            Me.da_BlackList.Fill(Me.Ds_Process1, "BlackList")
        Catch
        End Try


    End Sub

    Private Sub mnu_clearallwhitelistentries_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_clearallwhitelistentries.Click

        Dim ret As MsgBoxResult

        If Me.ListBox1.Items.Count = 0 Then Exit Sub
        ret = MsgBox("Are You Sure You Wish To Clear All Your White List Entries ?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "Confirm ...")
        If ret <> MsgBoxResult.Yes Then Exit Sub

        Try
            sqlexecute("DELETE * From WhiteList")
        Catch
        End Try

        Try
            Me.Ds_Process1.WhiteList.Clear()
            Me.da_WhiteList.Fill(Me.Ds_Process1, "WhiteList")
        Catch
        End Try


    End Sub

    Private Sub mnu_showconfiguration_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Dim configuration As New frm_ConfigurationSummary()
        configuration.Show()

    End Sub


    Private Sub mnu_previewemail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_previewemail.Click

        Dim emailname As DataRow

        Try
            ' With no active row, or with ID text that isn't numeric, an exception is thrown and
            ' the empty Catch swallows it. The stored emailname has no extension, so ".eml" is
            ' appended and the whole path is quoted to keep paths with spaces as one argument.
            If Me.ValidationQue.Rows.Count > 0 AndAlso CDbl(Me.ValidationQue.ActiveRow.Cells("ID").Text) > 0 Then
                emailname = Ds_Process1.EmailStore.Rows.Find(Me.ValidationQue.ActiveRow.Cells("ID").Text)
                Process.Start("explorer", (""""c & emailname.Item("emailname") & ".eml" & """"c))
            End If
        Catch ex As Exception
        End Try
    End Sub


    Private Sub mnu_spreviewemail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_spreviewemail.Click

        Dim emailname As DataRow

        Dim strippedname As String
        Dim z As Long

        Try
            ' Find searches EmailStore by its primary key. If no row matches, emailname is
            ' Nothing, and the next line throws into the silent Catch.
            If Me.SpamList.Rows.Count > 0 AndAlso Me.SpamList.ActiveRow.Cells("ID").Text <> "" Then
                emailname = Ds_Process1.EmailStore.Rows.Find(Me.SpamList.ActiveRow.Cells("ID").Text)
                ' Spam copies are kept in badmail under the bare file name, so the folder part is
                ' cut off. For "C:\in\abc", z is 6 and Remove(0, 6) leaves "abc". With no
                ' backslash z is 0 and the name is kept whole.
                z = InStrRev(emailname.Item("emailname"), "\")
                strippedname = emailname.Item("emailname")
                strippedname = strippedname.Remove(0, CInt(z))
                Process.Start("explorer", ("""" & Application.StartupPath() & "\badmail\" & strippedname & ".eml" & """"))
            End If
        Catch ex As Exception
        End Try

    End Sub

    Private Sub serverlist_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles serverlist.Click

        If Me.serverlist.SelectedItems.Count > 0 Then
            ' account takes the first column of the selected item. CLng throws if that text is not
            ' numeric.
            account = CLng(Me.serverlist.SelectedItems.Item(0).Text)
        End If

    End Sub

    Private Sub serverlist_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles serverlist.SelectedIndexChanged

    End Sub

    Private Sub mnu_checkforupdates_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' The affiliate flag decides which update page opens.
        If affiliate = True Then
            Process.Start("explorer", updatelink)
        Else
            Process.Start("explorer", ("http://www.updates.example/pge_stevenupdates.htm"))
        End If

    End Sub
    Private Sub clearemails()

        Dim emailname As DataRow
        Dim s() As DataRow
        Dim strippedname As String
        Dim z As Long

        ' The account text is concatenated into the filter without quotes, so it must be numeric.
        ' With nothing selected, Item(0) throws, and this method has no handler around that call.
        s = Ds_Process1.EmailStore.Select("FromAccount = " & Me.serverlist.SelectedItems.Item(0).Text, "", DataViewRowState.CurrentRows)

        For Each emailname In s
            ' Rows flagged as spam have their file under badmail by stripped name; the others are
            ' deleted at their stored full path.
            If emailname.Item("DetectedAsSpam") = True Then
                z = InStrRev(emailname.Item("emailname"), "\")
                strippedname = emailname.Item("emailname")
                strippedname = strippedname.Remove(0, CInt(z))
                Try
                    If IO.File.Exists(Application.StartupPath & "\badmail\" & strippedname & ".eml") Then
                        FileSystem.Kill(Application.StartupPath & "\badmail\" & strippedname & ".eml")
                    End If
                Catch ex As Exception
                    updatestatus3(ex.Message.ToString, "Clear Emails")
                End Try
            Else
                Try
                    If IO.File.Exists(emailname.Item("emailname") & ".eml") Then
                        FileSystem.Kill(emailname.Item("emailname") & ".eml")
                    End If
                Catch ex As Exception
                    updatestatus3(ex.Message.ToString)
                End Try
            End If
            ' The row is marked Deleted even when the file could not be removed. The database
            ' delete happens below.
            emailname.Delete()
        Next
        Try
            ' GetChanges returns Nothing when no rows are deleted. In that case Update is skipped.
            If Not Ds_Process1.GetChanges(DataRowState.Deleted) Is Nothing Then da_emailstore.Update(Ds_Process1.GetChanges(DataRowState.Deleted), "EmailStore")
        Catch ex As Exception
            updatestatus3(ex.Message.ToString, "Clear Emails")
        End Try
    End Sub

    Private Sub AccountsMenu_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles AccountsMenu.Popup

        ' Only the validation grid's filter is tested. mnu_FilterViews_Click makes the same test,
        ' so the caption always matches what a click will do.
        If Me.ValidationQue.DisplayLayout.Bands(0).ColumnFilters("FromAccount").FilterConditions.Count > 0 Then
            Me.mnu_FilterViews.Text = "Clear Filter"
        Else
            Me.mnu_FilterViews.Text = "Filter Views By This Account"
        End If

    End Sub

    Private Sub mnu_FilterViews_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_FilterViews.Click

        Try

            ' Clearing removes the account condition from all three grids, hides their band
            ' headers and empties accfilter.
            If Me.ValidationQue.DisplayLayout.Bands(0).ColumnFilters("FromAccount").FilterConditions.Count > 0 Then
                Me.ValidationQue.DisplayLayout.Bands(0).ColumnFilters("FromAccount").FilterConditions.Clear()
                Me.DeliveredList.DisplayLayout.Bands(0).ColumnFilters("FromAccount").FilterConditions.Clear()
                Me.SpamList.DisplayLayout.Bands(0).ColumnFilters("FromAccount").FilterConditions.Clear()
                Me.ValidationQue.DisplayLayout.Bands(0).HeaderVisible = False
                Me.SpamList.DisplayLayout.Bands(0).HeaderVisible = False
                Me.DeliveredList.DisplayLayout.Bands(0).HeaderVisible = False
                accfilter = ""
            Else
                ' Existing conditions are cleared before the add, so each grid holds a single
                ' Equals condition on the selected account. The header caption shows the selected
                ' item's second column. Without a selection, Item(0) throws and the error goes to
                ' updatestatus3.
                accfilter = Me.serverlist.SelectedItems.Item(0).Text
                Me.ValidationQue.DisplayLayout.Bands(0).ColumnFilters("FromAccount").FilterConditions.Clear()
                Me.DeliveredList.DisplayLayout.Bands(0).ColumnFilters("FromAccount").FilterConditions.Clear()
                Me.SpamList.DisplayLayout.Bands(0).ColumnFilters("FromAccount").FilterConditions.Clear()
                Me.ValidationQue.DisplayLayout.Bands(0).ColumnFilters("FromAccount").FilterConditions.Add(FilterComparisionOperator.Equals, Me.serverlist.SelectedItems.Item(0).Text)
                Me.DeliveredList.DisplayLayout.Bands(0).ColumnFilters("FromAccount").FilterConditions.Add(FilterComparisionOperator.Equals, Me.serverlist.SelectedItems.Item(0).Text)
                Me.SpamList.DisplayLayout.Bands(0).ColumnFilters("FromAccount").FilterConditions.Add(FilterComparisionOperator.Equals, Me.serverlist.SelectedItems.Item(0).Text)
                Me.ValidationQue.DisplayLayout.Bands(0).Header.Caption = "View Filtered (" & serverlist.SelectedItems.Item(0).SubItems.Item(1).Text & ") - Only Filtered Account Entries Displayed."
                Me.SpamList.DisplayLayout.Bands(0).Header.Caption = "View Filtered (" & serverlist.SelectedItems.Item(0).SubItems.Item(1).Text & ") - Only Filtered Account Entries Displayed."
                Me.DeliveredList.DisplayLayout.Bands(0).Header.Caption = "View Filtered (" & serverlist.SelectedItems.Item(0).SubItems.Item(1).Text & ") - Only Filtered Account Entries Displayed."
                Me.ValidationQue.DisplayLayout.Bands(0).HeaderVisible = True
                Me.SpamList.DisplayLayout.Bands(0).HeaderVisible = True
                Me.DeliveredList.DisplayLayout.Bands(0).HeaderVisible = True
            End If

        Catch ex As Exception
            updatestatus3(ex.Message.ToString, "Filter View - Account Window")
        End Try

    End Sub

    Private Sub mnu_layoutsave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_layoutsave.Click
        ' The validation grid uses mode "v". The spam and delivered grids use "s" and "d" through
        ' MenuItem50 and MenuItem54.
        savelayout("v")
    End Sub
    Private Sub savelayout(ByVal mode As String)
        Dim s As FileStream
        ' The mode letter forms the file name, e.g. "v" gives vlayout.lyt. This must match the
        ' names readlayout loads.
        ' Create empties an existing file, so a shorter layout leaves none of the old one behind.
        s = New FileStream(Application.StartupPath & "\" & mode & "layout.lyt", FileMode.Create)
        s.Seek(0, SeekOrigin.Begin)

        ' A mode other than v, s or d saves nothing and leaves an empty file, for example
        ' xlayout.lyt.
        Select Case mode
            Case "v"
                Me.ValidationQue.DisplayLayout.Save(s)
            Case "s"
                Me.SpamList.DisplayLayout.Save(s)
            Case "d"
                Me.DeliveredList.DisplayLayout.Save(s)
        End Select

        ' No Try surrounds the save. If Save throws, the stream is not closed here and the
        ' exception reaches the click handler.
        s.Close()
    End Sub

    Private Sub readlayout()

        ' s keeps the most recently opened stream, so the Catch below can close it if a Load
        ' fails.
        Dim s As FileStream

        ' One Try covers all three files. A failure on an earlier file skips the later ones, and a
        ' missing file leaves that grid in its current layout.
        Try
            If IO.File.Exists(Application.StartupPath & "\vlayout.lyt") Then
                s = New FileStream(Application.StartupPath & "\vlayout.lyt", FileMode.Open)
                s.Seek(0, SeekOrigin.Begin)
                Me.ValidationQue.DisplayLayout.Load(s)
                s.Close()
            End If

            If IO.File.Exists(Application.StartupPath & "\slayout.lyt") Then
                s = New FileStream(Application.StartupPath & "\slayout.lyt", FileMode.Open)
                s.Seek(0, SeekOrigin.Begin)
                Me.SpamList.DisplayLayout.Load(s)
                s.Close()
            End If

            If IO.File.Exists(Application.StartupPath & "\dlayout.lyt") Then
                s = New FileStream(Application.StartupPath & "\dlayout.lyt", FileMode.Open)
                s.Seek(0, SeekOrigin.Begin)
                Me.DeliveredList.DisplayLayout.Load(s)
                s.Close()
            End If

        Catch ex As Exception
            updatestatus3(ex.Message.ToString, "Read Layout")
            If s IsNot Nothing Then s.Close()
        End Try

    End Sub
    Private Sub mnu_layoutreset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_layoutreset.Click
        resetlayout("v")
    End Sub
    Public Sub resetlayout(ByVal mode As String)
        Try
            ' Only the file is removed; the grid in memory keeps its layout. The message below is
            ' shown even when no file existed or the delete failed.
            If IO.File.Exists(Application.StartupPath & "\" & mode & "layout.lyt") Then
                FileSystem.Kill(Application.StartupPath & "\" & mode & "layout.lyt")
            End If
        Catch ex As Exception
            updatestatus3(ex.Message.ToString, "Reset Layout " & mode)
        End Try
        MsgBox("Layout File Cleared, You Will Need To Quit (BELVODEX) And Restart It For The Screen To Be Updated.", MsgBoxStyle.Exclamation, "Notice ...")
    End Sub

    Private Sub MenuItem50_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem50.Click
        savelayout("s")
    End Sub

    ''' <summary>
    ''' MenuItem51 and MenuItem55 reset the spam and delivered layouts by their mode letters.
    ''' </summary>
    Private Sub MenuItem51_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem51.Click
        resetlayout("s")
    End Sub
    Private Sub MenuItem54_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem54.Click
        savelayout("d")
    End Sub

    Private Sub MenuItem55_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem55.Click
        resetlayout("d")
    End Sub

    Private Sub mnu_genlog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        showlog("log.txt")
    End Sub

    Public Sub showlog(ByVal logfile As String)

        Dim processit As New System.Diagnostics.Process
        processit.StartInfo.WindowStyle = ProcessWindowStyle.Maximized

        ' Logs are read from the startup folder and opened in Notepad. A missing file means
        ' nothing has been logged under that name.
        If IO.File.Exists(Application.StartupPath & "\" & logfile) Then
            Process.Start("notepad.exe ", Application.StartupPath & "\" & logfile)
        Else
            MsgBox("No Log File Exists For This Particular Log.  Make Sure You Have Logging Switched On.", MsgBoxStyle.Exclamation, "Notice ...")
        End If
    End Sub
    Private Sub mnu_smtplog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' The name updatestatus2 writes: Mono's file names keep their case.
        showlog("smtplog.txt")
    End Sub
    Private Sub mnu_log_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        showlog("errorlog.txt")
    End Sub
    Private Sub clearlogfile(ByVal logfile As String)
        Try
            ' Deleting the file is how a log is cleared. An absent file is skipped, and errors are
            ' reported through updatestatus3.
            If IO.File.Exists(Application.StartupPath & "\" & logfile) Then
                FileSystem.Kill(Application.StartupPath & "\" & logfile)
            End If
        Catch ex As Exception
            updatestatus3(ex.Message.ToString, "Clear Log " & logfile)
        End Try
    End Sub
    Private Sub mnu_clearsmtplog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        clearlogfile("smtplog.txt")
    End Sub
    Private Sub mnu_clearerrorlog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        clearlogfile("errorlog.txt")
    End Sub

    Private Sub mnu_clearalllogs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Each clearlogfile call has its own Try, so failing on one log does not stop the others.
        clearlogfile("log.txt")
        clearlogfile("smtplog.txt")
        clearlogfile("errorlog.txt")
    End Sub

    Private Sub mnu_adminpassword_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Dim f As New frm_adminpasswordsetup
        ' The setup form is modal and is disposed once it closes.
        f.ShowDialog()
        f.Dispose()

    End Sub

    Private Function checkpassword() As Boolean
        Dim retvalue As Boolean
        Dim password As String
        Dim f As New frm_passwordentry

        ' The password is read from the BELVODEX application settings. An empty value means no
        ' password is set, so access is granted without a prompt.
        password = GetSetting("BELVODEX", "SetupInformation", "Password", "")
        If password = "" Then
            retvalue = True
        Else
            ' The tray icon is hidden while the modal prompt is open and shown again afterwards.
            Me.NotifyIcon1.Visible = False
            f.ShowDialog()
            ' The typed text is passed through enc before comparing, so the setting holds enc's
            ' output rather than plain text.
            If enc(f.txt_password.Text) <> password Then
                retvalue = False
            Else
                retvalue = True
            End If
            f.Dispose()
            Me.NotifyIcon1.Visible = True
        End If
        Return retvalue
    End Function


    Private Function webtop10blacklisted() As String
        Dim command As OleDb.OleDbCommand
        Dim connection As New OleDb.OleDbConnection
        Dim da_process As New OleDb.OleDbDataAdapter
        Dim row As DataRow
        Dim ds As New DataSet
        Dim template As String


        command = New OleDb.OleDbCommand
        ' The connection opens before the template is read, which is why the template failure path
        ' must close it.
        connection.ConnectionString = getsource()
        connection.Open()
        command.Connection = connection

        Try
            Dim sre As System.IO.StreamReader = System.IO.File.OpenText(Application.StartupPath & "\root\top10blacklistedaddresses.htm")
            template = sre.ReadToEnd()
            sre.Close()
        Catch
            MsgBox("Error Unable To Find Today Template.", MsgBoxStyle.Critical, "Notice ...")
            connection.Close()
            ' Leaving here returns Nothing in place of the HTML page.
            Exit Function
        End Try

        ' Returns the ten black list entries with the highest Hits counts, aliased as spamcount.
        command.CommandText = "SELECT TOP 10 Hits AS spamcount, BlackList.BlackList FROM(BlackList) ORDER BY Hits DESC;"
        da_process.SelectCommand = command

        ds.Clear()
        ' The result table is named "EmailStore" even though it holds black list rows. The lookup
        ' below uses "emailstore", and a DataSet matches table names without regard to case when
        ' only one table fits.
        da_process.Fill(ds, "EmailStore")
        connection.Close()

        For Each row In ds.Tables("emailstore").Rows
            ' InStr is 1-based, so subtracting 1 gives the 0-based index for Insert. If the marker
            ' starts at position 51, the row goes in at index 50, just before it. Each new row
            ' lands directly before the marker, so rows keep the query's order. If the marker is
            ' absent, the index is -1 and Insert throws.
            template = template.Insert(InStr(template, "<rowpos>") - 1, "<tr bgcolor='#FFFFCC'><td>" & System.Net.WebUtility.HtmlEncode(Convert.ToString(row.Item("BlackList"))) & "</td><td>" & row.Item("spamcount") & "</td></tr>")
        Next

        webtop10blacklisted = template

    End Function
    Private Function webtop10validatedsenders() As String
        Dim command As OleDb.OleDbCommand
        Dim connection As New OleDb.OleDbConnection
        Dim da_process As New OleDb.OleDbDataAdapter
        Dim row As DataRow
        Dim ds As New DataSet
        Dim template As String


        command = New OleDb.OleDbCommand
        connection.ConnectionString = getsource()
        connection.Open()
        command.Connection = connection

        Try
            Dim sre As System.IO.StreamReader = System.IO.File.OpenText(Application.StartupPath & "\root\top10validatedsenders.htm")
            template = sre.ReadToEnd()
            sre.Close()
        Catch
            MsgBox("Error Unable To Find Today Template.", MsgBoxStyle.Critical, "Notice ...")
            connection.Close()
            Exit Function
        End Try

        ' Counts delivered, non-spam messages per sender address, skipping empty addresses. The
        ' spamcount alias here holds a message count so the row builder can share the column name.
        command.CommandText = "SELECT TOP 10 Count(*) AS spamcount, EmailStore.emailemail FROM(EmailStore) WHERE (((EmailStore.DetectedAsSpam)=False) AND ((EmailStore.Delivered)=True)) GROUP BY EmailStore.emailemail HAVING (((EmailStore.Emailemail)<>'')) ORDER BY Count(EmailStore.ID) DESC;"
        da_process.SelectCommand = command

        ds.Clear()
        da_process.Fill(ds, "EmailStore")
        connection.Close()

        ' Addresses are HTML-encoded before insertion; the numeric count is added as is.
        For Each row In ds.Tables("emailstore").Rows
            template = template.Insert(InStr(template, "<rowpos>") - 1, "<tr bgcolor='#FFFFCC'><td>" & System.Net.WebUtility.HtmlEncode(Convert.ToString(row.Item("emailemail"))) & "</td><td>" & row.Item("spamcount") & "</td></tr>")
        Next

        webtop10validatedsenders = template

    End Function
    Private Function webtop10spammers() As String
        Dim command As OleDb.OleDbCommand
        Dim connection As New OleDb.OleDbConnection
        Dim da_process As New OleDb.OleDbDataAdapter
        Dim row As DataRow
        Dim ds As New DataSet
        Dim template As String


        command = New OleDb.OleDbCommand
        connection.ConnectionString = getsource()
        connection.Open()
        command.Connection = connection

        Try
            Dim sre As System.IO.StreamReader = System.IO.File.OpenText(Application.StartupPath & "\root\top10spammers.htm")
            template = sre.ReadToEnd()
            sre.Close()
        Catch
            MsgBox("Error Unable To Find Today Template.", MsgBoxStyle.Critical, "Notice ...")
            connection.Close()
            Exit Function
        End Try

        ' Same grouping as the validated senders report, but only over messages flagged as spam.
        command.CommandText = "SELECT TOP 10 Count(*) AS spamcount, EmailStore.emailemail FROM(EmailStore) WHERE (((EmailStore.DetectedAsSpam)=True)) GROUP BY EmailStore.emailemail HAVING (((EmailStore.Emailemail)<>'')) ORDER BY Count(EmailStore.ID) DESC;"
        da_process.SelectCommand = command

        ds.Clear()
        da_process.Fill(ds, "EmailStore")
        connection.Close()

        For Each row In ds.Tables("emailstore").Rows
            ' Rows go in before <rowpos> in descending count order. A template without the marker
            ' makes Insert throw.
            template = template.Insert(InStr(template, "<rowpos>") - 1, "<tr bgcolor='#FFFFCC'><td>" & System.Net.WebUtility.HtmlEncode(Convert.ToString(row.Item("emailemail"))) & "</td><td>" & row.Item("spamcount") & "</td></tr>")
        Next

        webtop10spammers = template

    End Function


End Class

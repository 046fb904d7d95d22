Imports Infragistics.Win.UltraWinGrid

Partial Public Class Main
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs the handler of the toolbar tool that was clicked. Popup tools (menus) have no handler.
    ''' </summary>
    Private Sub UltraToolbarsManager1_ToolClick(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles UltraToolbarsManager1.ToolClick
        Select Case e.Tool.Key
            Case "mnu_retrievemail" : mnu_retrievemail_Click(sender, EventArgs.Empty)
            Case "mnu_processmail" : mnu_processmail_Click(sender, EventArgs.Empty)
            Case "mnu_delivermail" : mnu_delivermail_Click(sender, EventArgs.Empty)
            Case "mnu_start" : mnu_start_Click(sender, EventArgs.Empty)
            Case "mnu_stop" : mnu_stop_Click(sender, EventArgs.Empty)
            Case "mnu_processnow" : mnu_processnow_Click(sender, EventArgs.Empty)
            Case "mnu_popserver" : mnu_popserver_Click(sender, EventArgs.Empty)
            Case "mnu_smtpserver" : showsmtp()
            Case "mnu_webserver" : showweb()
            Case "mnu_setup" : mnu_setup_Click(sender, EventArgs.Empty)
            Case "mnu_AddAccount" : addnewaccount()
            Case "mnu_register" : mnu_register_Click(sender, EventArgs.Empty)
            Case "mnu_hide" : mnu_hide_Click(sender, EventArgs.Empty)
            Case "mnu_quit" : mnu_quit_Click(sender, EventArgs.Empty)
            Case "mnu_showconfiguration" : mnu_showconfiguration_Click(sender, EventArgs.Empty)
            Case "mnu_checkforupdates" : mnu_checkforupdates_Click(sender, EventArgs.Empty)
            Case "mnu_genlog" : mnu_genlog_Click(sender, EventArgs.Empty)
            Case "mnu_smtplog" : mnu_smtplog_Click(sender, EventArgs.Empty)
            Case "mnu_log" : mnu_log_Click(sender, EventArgs.Empty)
            Case "clearlog" : clearlog_Click(sender, EventArgs.Empty)
            Case "mnu_clearsmtplog" : mnu_clearsmtplog_Click(sender, EventArgs.Empty)
            Case "mnu_clearerrorlog" : mnu_clearerrorlog_Click(sender, EventArgs.Empty)
            Case "mnu_clearalllogs" : mnu_clearalllogs_Click(sender, EventArgs.Empty)
            Case "mnu_adminpassword" : mnu_adminpassword_Click(sender, EventArgs.Empty)
            Case "help" : MenuItem22_Click(sender, EventArgs.Empty)
            Case "about" : MenuItem31_Click(sender, EventArgs.Empty)
            Case "forum" : MenuItem34_Click(sender, EventArgs.Empty)
        End Select
    End Sub

#Region " Tray Menu Items "

    Private Sub MenuItem58_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem58.Click
        mnu_setup_Click(sender, e)
    End Sub

    Private Sub MenuItem64_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem64.Click
        mnu_hide_Click(sender, e)
    End Sub

    Private Sub MenuItem66_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem66.Click
        MenuItem31_Click(sender, e)
    End Sub

    Private Sub MenuItem67_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem67.Click
        MenuItem22_Click(sender, e)
    End Sub

    Private Sub mnu_SMTPServer2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_SMTPServer2.Click
        showsmtp()
    End Sub

    Private Sub mnu_webserver2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_webserver2.Click
        showweb()
    End Sub

#End Region

#Region " List Menu Items "

    Private Sub mnu_showwhiteliststats_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_showwhiteliststats.Click
        Dim myform As New frm_BlackListStats
        myform.mode = 1
        myform.Show()
    End Sub

    Private Sub mnu_importfromsteven_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_importfromsteven.Click
        importlist("W")
    End Sub

    Private Sub mnu_importblacksteven_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_importblacksteven.Click
        importlist("B")
    End Sub

    Private Sub mnu_whitelistdomain_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_whitelistdomain.Click
        listsenderdomains(ValidationQue, "W")
    End Sub

    Private Sub mnu_BlackListDomain_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_BlackListDomain.Click
        listsenderdomains(ValidationQue, "B")
    End Sub

    Private Sub mnu_slwhitelistdomain_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_slwhitelistdomain.Click
        listsenderdomains(SpamList, "W")
    End Sub

    Private Sub mnu_slblacklistdomain_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_slblacklistdomain.Click
        listsenderdomains(SpamList, "B")
    End Sub

    ''' <summary>
    ''' Puts "@" and the domain of each selected row's sender on the white ("W") or black ("B")
    ''' list, the domain entries that checkwhitelist and checkblacklist match. The domains are
    ''' collected first, because adding an entry changes queued rows and so the grid's selection.
    ''' </summary>
    Private Sub listsenderdomains(ByVal grid As UltraGrid, ByVal listtype As String)
        Dim dr As DataRow
        Dim email As String
        Dim domains As New ArrayList

        For Each row As UltraGridRow In grid.Selected.Rows
            Try
                dr = Ds_Process1.EmailStore.Rows.Find(row.Cells("ID").Text)
                If Not IsDBNull(dr("emailemail")) Then
                    email = CStr(dr("emailemail"))
                    If InStr(email, "@") > 0 AndAlso InStr(email, "@") < Len(email) Then domains.Add(Mid(email, InStr(email, "@")))
                End If
            Catch ex As Exception
                updatestatus3(ex.Message.ToString, "List Sender Domain")
            End Try
        Next

        For Each domain As String In domains
            Try
                If listtype = "W" Then
                    If checkwhitelist(domain) = False Then addtowhitelist(domain)
                Else
                    If checkblacklist(domain) = False Then addtoblacklist(domain)
                End If
            Catch ex As Exception
                updatestatus3(ex.Message.ToString, "List Sender Domain")
            End Try
        Next

        saveemailstore()
    End Sub

#End Region

End Class

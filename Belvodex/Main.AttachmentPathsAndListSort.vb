' Finds the folders where a message's attachments should be saved, and reloads the blacklist and
' whitelist tables. getattachmentpaths imports the row's .eml file, collects its To and Cc
' addresses, and matches each address against LocalDomains, keeping the paths of rows flagged to
' save attachments. The two sort menu items clear a table and refill it from its adapter.
Option Strict Off
Option Explicit On

Imports Belvodex.FileUtil
Imports Belvodex.ByteUtil
Imports System.Environment

Imports System.ComponentModel

Imports Microsoft.VisualBasic
Imports System.Runtime.Serialization.Formatters.Soap

Partial Public Class Main
    Inherits System.Windows.Forms.Form

    Private Function getattachmentpaths(ByVal dr As DataRow) As Stack
        Dim paths As New Stack
        Dim addresses As New Stack
        Dim domain As String
        Dim drx() As DataRow
        Dim dr1 As DataRow

        ' With no local domains this returns Nothing, whereas a failure returns an empty stack, so
        ' callers must handle both.
        If Ds_Process1.LocalDomains.Rows.Count = 0 Then Return Nothing
        Try

            MailMessage2.Reset()

            MailMessage2.ImportFile(dr("emailname") & ".eml")

            Dim tos, ccs As Object

            tos = MailMessage2.[To]
            ccs = MailMessage2.Cc
            tos = extractemails(tos)
            ccs = extractemails(ccs)

            Dim aTo() As String
            Dim aCc() As String


            ' Trailing or doubled commas give empty entries, which the Trim length checks below
            ' skip.
            aTo = Split(tos, ",")
            aCc = Split(ccs, ",")

            For Each domain In aTo
                If Trim(domain).Length > 0 Then
                    addresses.Push(stripemail(Trim(domain)))
                End If
            Next
            For Each domain In aCc
                If Trim(domain).Length > 0 Then
                    addresses.Push(stripemail(Trim(domain)))
                End If
            Next


            Do While addresses.Count > 0
                domain = CStr(addresses.Pop)
                ' Apostrophes are doubled so an address such as o'neil@x becomes o''neil@x and
                ' stays a valid filter literal.
                drx = Ds_Process1.LocalDomains.Select("LocalDomains = '" & domain.Replace("'", "''") & "'", "", DataViewRowState.CurrentRows)
                For Each dr1 In drx
                    If IsDBNull(dr1("attachmentpath")) Then
                        ' Writes back into the dataset row, so the table itself changes.
                        dr1("attachmentpath") = ""
                    End If
                    ' An address listed in both To and Cc pushes the same path twice.
                    If dr1("saveattachment") = True Then
                        paths.Push(dr1("attachmentpath"))
                    End If
                Next
            Loop
            Return paths

        Catch ex As Exception
            updatestatus3(ex.Message.ToString, "Save Attachment Path Lookup")
            paths.Clear()
            Return paths
        End Try
    End Function


    Private Sub mnu_blacklistsort_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_blacklistsort.Click

        ListBox2.SuspendLayout()

        ' Clearing first makes Fill replace the rows instead of merging with the existing ones.
        Ds_Process1.BlackList.Clear()

        da_BlackList.Fill(Ds_Process1, "BlackList")

        ListBox2.ResumeLayout()


    End Sub

    Private Sub blacklistmenu_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles blacklistmenu.Popup
        If inprocess Then
            mnu_blacklistsort.Enabled = False
        Else
            mnu_blacklistsort.Enabled = True
        End If
    End Sub

    Private Sub mnu_sort_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_sort.Click
        ListBox1.SuspendLayout()

        Ds_Process1.WhiteList.Clear()
        da_WhiteList.Fill(Ds_Process1, "WhiteList")

        ListBox1.ResumeLayout()
    End Sub

End Class

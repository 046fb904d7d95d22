Option Strict Off
Option Explicit On

''' <summary>
''' Sets the console password: the setting "Password" holds enc() of it; an empty entry clears it,
''' so the console no longer asks for one.
''' </summary>
Public Class frm_adminpasswordsetup

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If txt_newpassword.Text <> txt_confirmpassword.Text Then
            MsgBox("The Passwords Do Not Match.", MsgBoxStyle.Exclamation, "Notice ...")
            Exit Sub
        End If
        If txt_newpassword.Text = "" Then
            SaveSetting("BELVODEX", "SetupInformation", "Password", "")
            MsgBox("The Console Password Has Been Removed.", MsgBoxStyle.Information, "Notice ...")
        Else
            SaveSetting("BELVODEX", "SetupInformation", "Password", general.enc(txt_newpassword.Text))
            MsgBox("The Console Password Has Been Set.", MsgBoxStyle.Information, "Notice ...")
        End If
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
End Class

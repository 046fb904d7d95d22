Option Strict Off
Option Explicit On

''' <summary>
''' Asks for the console password; the caller compares enc(txt_password.Text) with the stored one.
''' </summary>
Public Class frm_passwordentry

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' A cancelled entry is cleared so it never matches the stored password.
        txt_password.Text = ""
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
End Class

Option Strict Off
Option Explicit On

Public Class Register

    ''' <summary>
    ''' The code typed into the dialog, set and saved as RegistrationCode when OK is pressed; the
    ''' caller checks it with general.checkcode.
    ''' </summary>
    Public registrationcode As String = ""

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If Trim(txt_registrationcode.Text) = "" Then
            MsgBox("Please Enter Your Registration Code.", MsgBoxStyle.Exclamation, "Notice ...")
            Exit Sub
        End If
        registrationcode = Trim(txt_registrationcode.Text)
        SaveSetting("BELVODEX", "SetupInformation", "RegistrationCode", registrationcode)
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
End Class

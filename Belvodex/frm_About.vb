Option Strict Off
Option Explicit On

Public Class frm_About

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Private Sub frm_About_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Label2.Text = "Version " & Application.ProductVersion
        If general.registered Then
            Label3.Text = "Registered Version"
        Else
            Label3.Text = "Unregistered Version"
        End If
    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        System.Diagnostics.Process.Start("explorer", LinkLabel1.Text)
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub
End Class

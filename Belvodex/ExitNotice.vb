Option Strict Off
Option Explicit On

''' <summary>
''' Shown when the console is closed: the program keeps running in the tray. Main saves
''' showsteven.Checked as ShowExitNotice, so clearing the box stops the notice.
''' </summary>
Public Class ExitNotice

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub
End Class

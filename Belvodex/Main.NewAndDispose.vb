' Sets the form's starting field values before the designer-built controls are created, and on
' disposal frees the component container before the base form's own cleanup.
Imports System.ComponentModel
Imports System.Data.OleDb
Imports Microsoft.Win32
Imports Infragistics.Win.UltraWinToolbars
Imports System.Security
Imports Infragistics.Win


Partial Public Class Main
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()
        ' Field values are set before InitializeComponent, so they are already in place while the
        ' controls are built.
        accfilter = ""
        newversion9 = False
        noprocess = False
        encodepasswords = False
        updatenow = True
        inprocess = False
        keyword = ""
        InitializeComponent()
    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            ' The container is checked for Nothing first.
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

End Class

Option Strict Off
Option Explicit On

''' <summary>
''' Lists the black list (mode 2) or the white list (mode 1) entries with their hit counts and
''' last hit, most hit first.
''' </summary>
Public Class frm_BlackListStats

    Public mode As Integer = 2

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Private Sub frm_BlackListStats_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim connection As New OleDb.OleDbConnection(general.getsource())
        Dim da As New OleDb.OleDbDataAdapter
        Dim table As DataTable
        Dim entrycolumn As String
        Dim item As ListViewItem

        Try
            If mode = 1 Then
                Me.Text = "White List Statistics"
                entrycolumn = "WhiteList"
                da.SelectCommand = New OleDb.OleDbCommand("SELECT ID, WhiteList, Hits, LastHit FROM WhiteList ORDER BY Hits DESC, LastHit DESC", connection)
                da.Fill(Ds_whitelist1, "WhiteList")
                table = Ds_whitelist1.WhiteList
            Else
                Me.Text = "Black List Statistics"
                entrycolumn = "BlackList"
                Dim ds As New DataSet
                da.SelectCommand = New OleDb.OleDbCommand("SELECT ID, BlackList, Hits, LastHit FROM BlackList ORDER BY Hits DESC, LastHit DESC", connection)
                da.Fill(ds, "BlackList")
                table = ds.Tables("BlackList")
            End If
        Catch ex As Exception
            MsgBox("Unable To Read The List : " & ex.Message, MsgBoxStyle.Exclamation, "Notice ...")
            Exit Sub
        End Try
        ColumnHeader1.Text = entrycolumn

        lst_stats.BeginUpdate()
        For Each row As DataRow In table.Rows
            item = New ListViewItem(Convert.ToString(row(entrycolumn)))
            If IsDBNull(row("Hits")) Then
                item.SubItems.Add("0")
            Else
                item.SubItems.Add(CStr(row("Hits")))
            End If
            item.SubItems.Add(Convert.ToString(row("LastHit")))
            lst_stats.Items.Add(item)
        Next
        lst_stats.EndUpdate()
    End Sub
End Class

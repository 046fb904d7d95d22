Imports AxMailMessageCtrl
Imports AxPopClientCtrl
Imports Infragistics.Win.UltraWinTree
Imports System.Security.Cryptography
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinToolbars
Imports Belvodex.BLL
Imports System.Data.Sql
Imports System.Data.SqlClient
Imports Belvodex.Classes
Imports Infragistics.Win.UltraWinEditors
Partial Public Class Main
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "


#End Region
    
End Class

Partial Public Class SetupInformation
    Inherits System.Windows.Forms.Form

#Region " Controls "

#End Region

End Class

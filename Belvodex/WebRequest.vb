Public Class WebRequest
    Private m_Action As String
    Private m_Filename As String
    Private m_Version As String

    Public ReadOnly Property Action() As String
        Get
            Return m_Action
        End Get
    End Property
    Public ReadOnly Property Filename() As String
        Get
            Return m_Filename
        End Get
    End Property
    Public ReadOnly Property Version() As String
        Get
            Return m_Version
        End Get
    End Property

    Public Sub New(ByVal Request As String)
        Dim Parts() As String
        Dim Temp As String

        'Strip off CRLF
        Temp = Request.Substring(0, Request.Length - 2)

        'Split into 3 parts seperated by spaces (if possible)
        Parts = Temp.Split(CType(" ", Char()), 3)
        m_Action = Parts(0).ToUpper
        ' A request line may lack the version (or the path): that part is empty.
        m_Filename = If(Parts.Length > 1, Parts(1).ToLower, "")
        m_Version = If(Parts.Length > 2, Parts(2).ToUpper, "")
    End Sub
End Class

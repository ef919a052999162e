' Event data for UserEventHandler holding one User, given at construction or set later through the
' User property.
Imports LorreRen.Common.Business

Namespace Common
Public Delegate Sub UserEventHandler(ByVal sender As Object, ByVal e As UserEventArgs)
Public Class UserEventArgs
    Inherits EventArgs

    Private m_User As User

    ''' <summary>
    ''' Without an argument, the User property returns Nothing.
    ''' </summary>
    Public Sub New()

    End Sub

    Public Sub New(ByVal biz As User)

        m_User = biz

    End Sub

    Public Property User() As User
        Get
            Return m_User
        End Get
        Set(ByVal value As User)
            m_User = value
        End Set
    End Property

End Class
End Namespace

' Event data for RoleEventHandler that carries a single Role, readable and replaceable through the
' Role property.
Imports LorreRen.Common.Business

Namespace Common
Public Delegate Sub RoleEventHandler(ByVal sender As Object, ByVal e As RoleEventArgs)
Public Class RoleEventArgs
    Inherits EventArgs

    Private m_Role As Role

    ''' <summary>
    ''' Role is Nothing until assigned after this constructor.
    ''' </summary>
    Public Sub New()

    End Sub

    Public Sub New(ByVal biz As Role)

        m_Role = biz

    End Sub

    Public Property Role() As Role
        Get
            Return m_Role
        End Get
        Set(ByVal value As Role)
            m_Role = value
        End Set
    End Property

End Class
End Namespace

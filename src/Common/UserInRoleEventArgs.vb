' Gives handlers of UserInRoleEventHandler access to one UserInRole, which they read or replace
' through the property backed by m_UserInRole.
Imports LorreRen.Common.Business

Namespace Common
Public Delegate Sub UserInRoleEventHandler(ByVal sender As Object, ByVal e As UserInRoleEventArgs)
Public Class UserInRoleEventArgs
    Inherits EventArgs

    Private m_UserInRole As UserInRole

    ''' <summary>
    ''' UserInRole stays Nothing until the property is assigned.
    ''' </summary>
    Public Sub New()

    End Sub

    Public Sub New(ByVal biz As UserInRole)

        m_UserInRole = biz

    End Sub

    Public Property UserInRole() As UserInRole
        Get
            Return m_UserInRole
        End Get
        Set(ByVal value As UserInRole)
            m_UserInRole = value
        End Set
    End Property

End Class
End Namespace

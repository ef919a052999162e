' Wraps Access.RoleDAO behind Role-named methods; the facade holds no state besides the DAO and
' has no logic of its own, so behaviour on missing IDs or bad sql comes from the DAO.
Imports LorreRen.Common

Namespace Database
<Serializable()> _
Public Class RoleFacade

    ''' <summary>
    ''' Because the class is Serializable, serializing a RoleFacade also serializes this DAO, which
    ''' must therefore be serializable.
    ''' </summary>
    Private m_RoleDAO As New Access.RoleDAO()

    Public Sub New()

        InitializeClass()

    End Sub

    Private Sub InitializeClass()

    End Sub

#Region "public methods"

    Public Function GetRole(ByVal RoleID As Integer) As Business.Role

        GetRole = m_RoleDAO.GetByPrimaryKey(RoleID)

    End Function

	Public Function GetRoleArrayWhere(ByVal sql As String) As Business.Role()

        Return m_RoleDAO.GetRolesWhere(sql)

	End Function


    ' this is for Windows applications, where you need a DataTable of results to bind to a grid
    Public Function GetRoleTableWhere(ByVal sql As String) As DataTable

        Return m_RoleDAO.GetRolesTableWhere(sql)

    End Function

    Public Function InsertRole(ByVal biz As Business.Role) As Integer

        Return m_RoleDAO.Insert(biz)

    End Function

    Public Sub UpdateRole(ByVal biz As Business.Role)

        m_RoleDAO.Update(biz)

    End Sub

    ''' <summary>
    ''' Takes the numeric ID, not a Role object, unlike UpdateRole.
    ''' </summary>
    Public Sub DeleteRole(ByVal ID As Integer)

        m_RoleDAO.Delete(ID)

    End Sub

    Public Function GetAllRoles() As Generic.List(Of Business.Role)

        GetAllRoles = m_RoleDAO.GetAllRoles()

    End Function

#End Region

End Class
End Namespace

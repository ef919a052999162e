' Front for Access.UserInRoleDAO covering UserInRole records: lookup by ID, queries returning an
' array or a DataTable, the full list, insert, update and delete, each done by one call on the
' owned DAO.
Imports LorreRen.Common

Namespace Database
<Serializable()> _
Public Class UserInRoleFacade

    ''' <summary>
    ''' Created by the field initializer, so it is ready before the constructor body and
    ''' InitializeClass run.
    ''' </summary>
    Private m_UserInRoleDAO As New Access.UserInRoleDAO()

    Public Sub New()

        InitializeClass()

    End Sub

    Private Sub InitializeClass()

    End Sub

#Region "public methods"

    Public Function GetUserInRole(ByVal UserInRoleID As Integer) As Business.UserInRole

        GetUserInRole = m_UserInRoleDAO.GetByPrimaryKey(UserInRoleID)

    End Function

	''' <summary>
	''' The DAO method is named GetUserInRolesWhere, and sql goes to it unchanged.
	''' </summary>
	Public Function GetUserInRoleArrayWhere(ByVal sql As String) As Business.UserInRole()

        Return m_UserInRoleDAO.GetUserInRolesWhere(sql)

	End Function


    ' this is for Windows applications, where you need a DataTable of results to bind to a grid
    Public Function GetUserInRoleTableWhere(ByVal sql As String) As DataTable

        Return m_UserInRoleDAO.GetUserInRolesTableWhere(sql)

    End Function

    ''' <summary>
    ''' Returns the DAO's Integer result for the inserted record unchanged.
    ''' </summary>
    Public Function InsertUserInRole(ByVal biz As Business.UserInRole) As Integer

        Return m_UserInRoleDAO.Insert(biz)

    End Function

    Public Sub UpdateUserInRole(ByVal biz As Business.UserInRole)

        m_UserInRoleDAO.Update(biz)

    End Sub

    Public Sub DeleteUserInRole(ByVal ID As Integer)

        m_UserInRoleDAO.Delete(ID)

    End Sub

    Public Function GetAllUserInRoles() As Generic.List(Of Business.UserInRole)

        GetAllUserInRoles = m_UserInRoleDAO.GetAllUserInRoles()

    End Function

#End Region

End Class
End Namespace

' Forwards User lookups, list and table queries, inserts, updates and deletes to one private
' Access.UserDAO, adding nothing between the caller and the DAO.
Imports LorreRen.Common

Namespace Database
<Serializable()> _
Public Class UserFacade

    Private m_UserDAO As New Access.UserDAO()

    Public Sub New()

        InitializeClass()

    End Sub

    Private Sub InitializeClass()

    End Sub

#Region "public methods"

    ''' <summary>
    ''' The result comes straight from UserDAO.GetByPrimaryKey for the given ID.
    ''' </summary>
    Public Function GetUser(ByVal UserID As Integer) As Business.User

        GetUser = m_UserDAO.GetByPrimaryKey(UserID)

    End Function

	Public Function GetUserArrayWhere(ByVal sql As String) As Business.User()

        Return m_UserDAO.GetUsersWhere(sql)

	End Function


    ' this is for Windows applications, where you need a DataTable of results to bind to a grid
    Public Function GetUserTableWhere(ByVal sql As String) As DataTable

        Return m_UserDAO.GetUsersTableWhere(sql)

    End Function

    Public Function InsertUser(ByVal biz As Business.User) As Integer

        Return m_UserDAO.Insert(biz)

    End Function

    ''' <summary>
    ''' The object goes to UserDAO.Update as passed; the facade returns nothing.
    ''' </summary>
    Public Sub UpdateUser(ByVal biz As Business.User)

        m_UserDAO.Update(biz)

    End Sub

    Public Sub DeleteUser(ByVal ID As Integer)

        m_UserDAO.Delete(ID)

    End Sub

    ''' <summary>
    ''' Returns the DAO's Generic.List directly, rather than an array like GetUserArrayWhere.
    ''' </summary>
    Public Function GetAllUsers() As Generic.List(Of Business.User)

        GetAllUsers = m_UserDAO.GetAllUsers()

    End Function

#End Region

End Class
End Namespace

' Routes Community lookups, queries and changes to the one Access.CommunityDAO it owns; each
' method is a single forwarding call that adds no checks, caching or transactions of its own.
Imports LorreRen.Common

Namespace Database
<Serializable()> _
Public Class CommunityFacade

    Private m_CommunityDAO As New Access.CommunityDAO()

    Public Sub New()

        InitializeClass()

    End Sub

    Private Sub InitializeClass()

    End Sub

#Region "public methods"

    Public Function GetCommunity(ByVal CommunityID As Integer) As Business.Community

        GetCommunity = m_CommunityDAO.GetByPrimaryKey(CommunityID)

    End Function

	''' <summary>
	''' The sql text goes to the DAO as given, so its form must already match what
	''' GetCommunitiesWhere expects.
	''' </summary>
	Public Function GetCommunityArrayWhere(ByVal sql As String) As Business.Community()

        Return m_CommunityDAO.GetCommunitiesWhere(sql)

	End Function


    ' this is for Windows applications, where you need a DataTable of results to bind to a grid
    Public Function GetCommunityTableWhere(ByVal sql As String) As DataTable

        Return m_CommunityDAO.GetCommunitiesTableWhere(sql)

    End Function

    ''' <summary>
    ''' Returns the Integer produced by the DAO's Insert without changing it.
    ''' </summary>
    Public Function InsertCommunity(ByVal biz As Business.Community) As Integer

        Return m_CommunityDAO.Insert(biz)

    End Function

    Public Sub UpdateCommunity(ByVal biz As Business.Community)

        m_CommunityDAO.Update(biz)

    End Sub

    Public Sub DeleteCommunity(ByVal ID As Integer)

        m_CommunityDAO.Delete(ID)

    End Sub

    Public Function GetAllCommunities() As Generic.List(Of Business.Community)

        GetAllCommunities = m_CommunityDAO.GetAllCommunities()

    End Function

#End Region

End Class
End Namespace

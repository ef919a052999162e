' Exposes create, read, update, delete and query operations on Business.MemberCommunity by
' forwarding each call to a private Access.MemberCommunityDAO created with the facade. Callers can
' take results as an array, a generic List or a DataTable, depending on which method they pick.
Imports LorreRen.Common

Namespace Database
<Serializable()> _
Public Class MemberCommunityFacade

    Private m_MemberCommunityDAO As New Access.MemberCommunityDAO()

    Public Sub New()

        InitializeClass()

    End Sub

    Private Sub InitializeClass()

    End Sub

#Region "public methods"

    ''' <summary>
    ''' Returns whatever the DAO's GetByPrimaryKey yields for this ID, including its result when no
    ''' record matches.
    ''' </summary>
    Public Function GetMemberCommunity(ByVal MemberCommunityID As Integer) As Business.MemberCommunity

        GetMemberCommunity = m_MemberCommunityDAO.GetByPrimaryKey(MemberCommunityID)

    End Function

	Public Function GetMemberCommunityArrayWhere(ByVal sql As String) As Business.MemberCommunity()

        Return m_MemberCommunityDAO.GetMemberCommunitiesWhere(sql)

	End Function


    ' this is for Windows applications, where you need a DataTable of results to bind to a grid
    Public Function GetMemberCommunityTableWhere(ByVal sql As String) As DataTable

        Return m_MemberCommunityDAO.GetMemberCommunitiesTableWhere(sql)

    End Function

    Public Function InsertMemberCommunity(ByVal biz As Business.MemberCommunity) As Integer

        Return m_MemberCommunityDAO.Insert(biz)

    End Function

    Public Sub UpdateMemberCommunity(ByVal biz As Business.MemberCommunity)

        m_MemberCommunityDAO.Update(biz)

    End Sub

    Public Sub DeleteMemberCommunity(ByVal ID As Integer)

        m_MemberCommunityDAO.Delete(ID)

    End Sub

    ''' <summary>
    ''' Unlike the Where methods, this returns a Generic.List built by the DAO.
    ''' </summary>
    Public Function GetAllMemberCommunities() As Generic.List(Of Business.MemberCommunity)

        GetAllMemberCommunities = m_MemberCommunityDAO.GetAllMemberCommunities()

    End Function

#End Region

End Class
End Namespace

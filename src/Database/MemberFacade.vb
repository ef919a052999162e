' Delegates every Member operation to one Access.MemberDAO owned by this facade, keeping calling
' code independent of DAO method names such as GetMembersWhere and GetMembersTableWhere.
Imports LorreRen.Common

Namespace Database
<Serializable()> _
Public Class MemberFacade

    ''' <summary>
    ''' This field is not Shared, so each facade instance creates and keeps its own DAO.
    ''' </summary>
    Private m_MemberDAO As New Access.MemberDAO()

    Public Sub New()

        InitializeClass()

    End Sub

    Private Sub InitializeClass()

    End Sub

#Region "public methods"

    Public Function GetMember(ByVal MemberID As Integer) As Business.Member

        GetMember = m_MemberDAO.GetByPrimaryKey(MemberID)

    End Function

	Public Function GetMemberArrayWhere(ByVal sql As String) As Business.Member()

        Return m_MemberDAO.GetMembersWhere(sql)

	End Function


    ' this is for Windows applications, where you need a DataTable of results to bind to a grid
    Public Function GetMemberTableWhere(ByVal sql As String) As DataTable

        Return m_MemberDAO.GetMembersTableWhere(sql)

    End Function

    ''' <summary>
    ''' The Integer returned is whatever MemberDAO.Insert returns, passed back untouched.
    ''' </summary>
    Public Function InsertMember(ByVal biz As Business.Member) As Integer

        Return m_MemberDAO.Insert(biz)

    End Function

    ''' <summary>
    ''' biz reaches MemberDAO.Update without any check in the facade.
    ''' </summary>
    Public Sub UpdateMember(ByVal biz As Business.Member)

        m_MemberDAO.Update(biz)

    End Sub

    Public Sub DeleteMember(ByVal ID As Integer)

        m_MemberDAO.Delete(ID)

    End Sub

    Public Function GetAllMembers() As Generic.List(Of Business.Member)

        GetAllMembers = m_MemberDAO.GetAllMembers()

    End Function

#End Region

End Class
End Namespace

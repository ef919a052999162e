' Holds one link between a member and a community, with a leader flag, as a serializable object.
' The keys CommunityID and MemberID feed the Community and Member properties. Each of those
' fetches its linked record through a database facade on a read where no object is cached yet.
' Save, Delete and Update do no storage work themselves: each raises an event that carries this
' object, so persistence happens only in handlers the caller attached beforehand.
Imports Microsoft.VisualBasic
Imports System
Imports System.Web
Imports System.Web.Security
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.WebControls.WebParts
Imports System.Web.UI.HtmlControls


Namespace Common.Business
    <Serializable()> _
    Public Class MemberCommunity

        Private m_MemberCommunityID As Integer = -1
        ''' <summary>
        ''' Integer property for MemberCommunityID
        ''' </summary>
        Public Property MemberCommunityID() As Integer
            Get
                Return m_MemberCommunityID
            End Get
            Set(ByVal Value As Integer)
                m_MemberCommunityID = Value
            End Set
        End Property

        ''' <summary>
        ''' The default of 0 stops LazyLoadCommunity from querying, so Community reads Nothing until
        ''' a positive ID or an object is set.
        ''' </summary>
        Private m_CommunityID As Integer = 0
        ''' <summary>
        ''' Integer property for CommunityID
        ''' </summary>
        Public Property CommunityID() As Integer
            Get
                Return m_CommunityID
            End Get
            Set(ByVal Value As Integer)
                m_CommunityID = Value
            End Set
        End Property

        Private m_IsLeader As Boolean = False
        ''' <summary>
        ''' Boolean property for IsLeader
        ''' </summary>
        Public Property IsLeader() As Boolean
            Get
                Return m_IsLeader
            End Get
            Set(ByVal Value As Boolean)
                m_IsLeader = Value
            End Set
        End Property

        Private m_MemberID As Integer = 0
        ''' <summary>
        ''' Integer property for MemberID
        ''' </summary>
        Public Property MemberID() As Integer
            Get
                Return m_MemberID
            End Get
            Set(ByVal Value As Integer)
                m_MemberID = Value
            End Set
        End Property


        Private m_Community As Community
        ''' <summary>
        ''' Property for Community
        ''' </summary>
        Public Property Community() As Community
            Get
                ' The lookup runs only while the cached object is Nothing. Once the loader or the
                ' setter fills it, later reads return it without a query, even if CommunityID
                ' changes afterwards.
                If (m_Community Is Nothing) Then
                    LazyLoadCommunity()
                End If
                Return m_Community
            End Get
            Set(ByVal value As Community)
                ' Assigning here replaces the cache directly and leaves CommunityID unchanged, so
                ' the two can differ. Assigning Nothing makes the next read load again by ID.
                m_Community = value
            End Set
        End Property

        Private m_Member As Member
        ''' <summary>
        ''' Property for Member
        ''' </summary>
        Public Property Member() As Member
            Get
                ' Works like Community: a miss in LazyLoadMember leaves Nothing, so each later
                ' read runs the query again until a match appears or a value is assigned.
                If (m_Member Is Nothing) Then
                    LazyLoadMember()
                End If
                Return m_Member
            End Get
            Set(ByVal value As Member)
                m_Member = value
            End Set
        End Property

        Public Event Create As MemberCommunityEventHandler

        Public Event Remove As MemberCommunityEventHandler

        Public Event [Edit] As MemberCommunityEventHandler

        Public Sub New()
            InitializeClass()
        End Sub

        Public Sub New( _
            ByVal MemberCommunityID As Integer, _
            ByVal CommunityID As Integer, _
            ByVal IsLeader As Boolean, _
            ByVal MemberID As Integer)

            ' Copies the four values straight into the fields; InitializeClass is not called on
            ' this path.
            m_MemberCommunityID = MemberCommunityID
            m_CommunityID = CommunityID
            m_IsLeader = IsLeader
            m_MemberID = MemberID
        End Sub

        Private Sub InitializeClass()
        End Sub

        ''' <summary>
        ''' Function Save
        ''' </summary>
        Public Sub Save()
            ' RaiseEvent with no subscribers does nothing, so a Create handler must be attached
            ' first or the save is skipped silently.
            RaiseEvent Create(Me, New MemberCommunityEventArgs(Me))
        End Sub

        ''' <summary>
        ''' Function Delete
        ''' </summary>
        Public Sub Delete()
            RaiseEvent Remove(Me, New MemberCommunityEventArgs(Me))
        End Sub

        ''' <summary>
        ''' Function Update
        ''' </summary>
        Public Sub Update()
            RaiseEvent Edit(Me, New MemberCommunityEventArgs(Me))
        End Sub

        ''' <summary>
        ''' Function LazyLoadCommunity
        ''' </summary>
        Private Sub LazyLoadCommunity()
            ' IDs of 0 or below count as unset and skip the database call.
            If (m_CommunityID > 0) Then
                ' Extended property
                Dim facade As Database.CommunityFacade = New Database.CommunityFacade()
                ' For CommunityID 7 the filter text becomes [CommunityID]=7.
                Dim whereClause As String = "[CommunityID]=" + m_CommunityID.ToString()
                Dim found() As Community = facade.GetCommunityArrayWhere(whereClause)
                ' Only the first match is kept. With an empty result array Community stays Nothing.
                If found.Length > 0 Then m_Community = found(0)

            End If
        End Sub

        ''' <summary>
        ''' Function LazyLoadMember
        ''' </summary>
        Private Sub LazyLoadMember()
            If (m_MemberID > 0) Then
                ' Extended property
                Dim facade As Database.MemberFacade = New Database.MemberFacade()
                Dim whereClause As String = "[MemberID]=" + m_MemberID.ToString()
                Dim found() As Member = facade.GetMemberArrayWhere(whereClause)
                ' With MemberID 42 the filter is [MemberID]=42. Only element 0 of a longer result
                ' is used.
                If found.Length > 0 Then m_Member = found(0)

            End If
        End Sub

        Public Overrides Function ToString() As String
            Dim stringBuilder As System.Text.StringBuilder = New System.Text.StringBuilder()
            ' Each field is appended as Name=value followed by '::', the last one included, e.g.
            ' MemberCommunityID=5::CommunityID=2::IsLeader=True::MemberID=9::. The linked
            ' Community and Member are never read here, so ToString runs no query.
            stringBuilder.Append("MemberCommunityID=" + MemberCommunityID.ToString() + "::")
            stringBuilder.Append("CommunityID=" + CommunityID.ToString() + "::")
            stringBuilder.Append("IsLeader=" + IsLeader.ToString() + "::")
            stringBuilder.Append("MemberID=" + MemberID.ToString() + "::")

            Return stringBuilder.ToString()
        End Function 'ToString

    End Class 'MemberCommunity

End Namespace

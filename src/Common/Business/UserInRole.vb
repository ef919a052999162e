' Represents the assignment of one user to one role, stored as a RoleID and UserID pair. Role and
' User are fetched by those keys through the role and user facades the first time they are read,
' then cached. Save, Delete and Update raise events carrying this assignment, so storage happens
' in the caller's handlers.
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
    Public Class UserInRole

        Private m_UserInRoleID As Integer = -1
        ''' <summary>
        ''' Integer property for UserInRoleID
        ''' </summary>
        Public Property UserInRoleID() As Integer
            Get
                Return m_UserInRoleID
            End Get
            Set(ByVal Value As Integer)
                m_UserInRoleID = Value
            End Set
        End Property

        ''' <summary>
        ''' The default of 0 means unset: LazyLoadRole skips the query and Role reads Nothing.
        ''' </summary>
        Private m_RoleID As Integer = 0
        ''' <summary>
        ''' Integer property for RoleID
        ''' </summary>
        Public Property RoleID() As Integer
            Get
                Return m_RoleID
            End Get
            Set(ByVal Value As Integer)
                m_RoleID = Value
            End Set
        End Property

        Private m_UserID As Integer = 0
        ''' <summary>
        ''' Integer property for UserID
        ''' </summary>
        Public Property UserID() As Integer
            Get
                Return m_UserID
            End Get
            Set(ByVal Value As Integer)
                m_UserID = Value
            End Set
        End Property


        Private m_Role As Role
        ''' <summary>
        ''' Property for Role
        ''' </summary>
        Public Property Role() As Role
            Get
                ' A cached Role is kept even if RoleID changes later. Assign Nothing to make the
                ' next read load by the current RoleID.
                If (m_Role Is Nothing) Then
                    LazyLoadRole()
                End If
                Return m_Role
            End Get
            Set(ByVal value As Role)
                m_Role = value
            End Set
        End Property

        Private m_User As User
        ''' <summary>
        ''' Property for User
        ''' </summary>
        Public Property User() As User
            Get
                ' Loads like Role. While UserID has no match, each read queries again because the
                ' field stays Nothing.
                If (m_User Is Nothing) Then
                    LazyLoadUser()
                End If
                Return m_User
            End Get
            Set(ByVal value As User)
                m_User = value
            End Set
        End Property

        Public Event Create As UserInRoleEventHandler

        Public Event Remove As UserInRoleEventHandler

        Public Event [Edit] As UserInRoleEventHandler

        Public Sub New()
            InitializeClass()
        End Sub

        Public Sub New( _
            ByVal UserInRoleID As Integer, _
            ByVal RoleID As Integer, _
            ByVal UserID As Integer)

            ' Stores the three keys only; Role and User stay uncached and load on first read.
            m_UserInRoleID = UserInRoleID
            m_RoleID = RoleID
            m_UserID = UserID
        End Sub

        Private Sub InitializeClass()
        End Sub

        ''' <summary>
        ''' Function Save
        ''' </summary>
        Public Sub Save()
            ' Without an attached Create handler this does nothing.
            RaiseEvent Create(Me, New UserInRoleEventArgs(Me))
        End Sub

        ''' <summary>
        ''' Function Delete
        ''' </summary>
        Public Sub Delete()
            RaiseEvent Remove(Me, New UserInRoleEventArgs(Me))
        End Sub

        ''' <summary>
        ''' Function Update
        ''' </summary>
        Public Sub Update()
            RaiseEvent Edit(Me, New UserInRoleEventArgs(Me))
        End Sub

        ''' <summary>
        ''' Function LazyLoadRole
        ''' </summary>
        Private Sub LazyLoadRole()
            ' Only positive IDs trigger a query; e.g. RoleID 12 gives the filter [RoleID]=12.
            If (m_RoleID > 0) Then
                ' Extended property
                Dim facade As Database.RoleFacade = New Database.RoleFacade()
                Dim whereClause As String = "[RoleID]=" + m_RoleID.ToString()
                Dim found() As Role = facade.GetRoleArrayWhere(whereClause)
                ' Only the first match is kept. With an empty result array Role stays Nothing.
                If found.Length > 0 Then m_Role = found(0)

            End If
        End Sub

        ''' <summary>
        ''' Function LazyLoadUser
        ''' </summary>
        Private Sub LazyLoadUser()
            ' Uses the same guard as LazyLoadRole: UserID 8 gives [UserID]=8, and 0 or less skips
            ' the call.
            If (m_UserID > 0) Then
                ' Extended property
                Dim facade As Database.UserFacade = New Database.UserFacade()
                Dim whereClause As String = "[UserID]=" + m_UserID.ToString()
                Dim found() As User = facade.GetUserArrayWhere(whereClause)
                ' Only the first match is kept. With an empty result array User stays Nothing.
                If found.Length > 0 Then m_User = found(0)

            End If
        End Sub

        Public Overrides Function ToString() As String
            Dim stringBuilder As System.Text.StringBuilder = New System.Text.StringBuilder()
            ' Yields e.g. UserInRoleID=5::RoleID=12::UserID=8:: with a trailing '::'. Role and
            ' User are not read, so no lookup runs.
            stringBuilder.Append("UserInRoleID=" + UserInRoleID.ToString() + "::")
            stringBuilder.Append("RoleID=" + RoleID.ToString() + "::")
            stringBuilder.Append("UserID=" + UserID.ToString() + "::")

            Return stringBuilder.ToString()
        End Function 'ToString

    End Class 'UserInRole

End Namespace

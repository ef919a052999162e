' Represents a user with a name and a date stamp, and exposes the member records and role
' assignments keyed to its UserID. Both collection properties run a new facade query filtered by
' UserID on every read and keep no lasting cache. Save, Delete and Update raise events carrying
' this user. The six Create, Remove and Update methods for members and role assignments take the
' matching event args and forward the carried object to the member or user-in-role facade, so they
' fit as handlers for those events.
Imports Microsoft.VisualBasic
Imports System
Imports System.Web
Imports System.Web.Security
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.WebControls.WebParts
Imports System.Web.UI.HtmlControls

Imports System.Collections.Generic

Namespace Common.Business
    <Serializable()> _
    Public Class User

        ''' <summary>
        ''' Starts at -1. Both list getters filter on this value, so a user whose ID was never set
        ''' queries with [UserID]=-1.
        ''' </summary>
        Private m_UserID As Integer = -1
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

        Private m_DateStamp As DateTime = New DateTime(1911, 1, 1)
        ''' <summary>
        ''' DateTime property for DateStamp
        ''' </summary>
        Public Property DateStamp() As DateTime
            Get
                Return m_DateStamp
            End Get
            Set(ByVal Value As DateTime)
                m_DateStamp = Value
            End Set
        End Property

        Private m_Name As String = "--"
        ''' <summary>
        ''' String property for Name
        ''' </summary>
        Public Property Name() As String
            Get
                Return m_Name
            End Get
            Set(ByVal Value As String)
                m_Name = Value
            End Set
        End Property


        ''' <summary>
        ''' Kept only from a read or an assignment until the next read, which overwrites it.
        ''' </summary>
        Private m_MemberProxy As List(Of Member) = Nothing
        ''' <summary>
        ''' List property for Members
        ''' </summary>
        Public Property Members() As List(Of Member)
            Get
                ' For UserID 8 the filter is [UserID]=8. The result array is copied into a fresh
                ' list each time, so changes to a list returned earlier are not kept.
                Dim facade As Database.MemberFacade = New Database.MemberFacade()
                Dim whereClause As String = "[UserID]=" + m_UserID.ToString()
                m_MemberProxy = New List(Of Member)
                m_MemberProxy.AddRange(facade.GetMemberArrayWhere(whereClause))

                Return m_MemberProxy
            End Get
            Set(ByVal value As List(Of Member))
                m_MemberProxy = value
            End Set
        End Property

        Private m_UserInRoleProxy As List(Of UserInRole) = Nothing
        ''' <summary>
        ''' List property for UserInRoles
        ''' </summary>
        Public Property UserInRoles() As List(Of UserInRole)
            Get
                ' Uses the same per-read query as Members, against the user-in-role facade; two
                ' reads mean two database calls.
                Dim facade As Database.UserInRoleFacade = New Database.UserInRoleFacade()
                Dim whereClause As String = "[UserID]=" + m_UserID.ToString()
                m_UserInRoleProxy = New List(Of UserInRole)
                m_UserInRoleProxy.AddRange(facade.GetUserInRoleArrayWhere(whereClause))

                Return m_UserInRoleProxy
            End Get
            Set(ByVal value As List(Of UserInRole))
                m_UserInRoleProxy = value
            End Set
        End Property

        Public Event Create As UserEventHandler

        Public Event Remove As UserEventHandler

        Public Event [Edit] As UserEventHandler

        Public Sub New()
            InitializeClass()
            ' Both proxy lists are created empty in each constructor, so the fields are not
            ' Nothing before a getter runs.
            m_MemberProxy = New List(Of Member)
            m_UserInRoleProxy = New List(Of UserInRole)
        End Sub

        Public Sub New( _
            ByVal UserID As Integer, _
            ByVal DateStamp As DateTime, _
            ByVal Name As String)

            m_UserID = UserID
            m_DateStamp = DateStamp
            m_Name = Name
            m_MemberProxy = New List(Of Member)
            m_UserInRoleProxy = New List(Of UserInRole)
        End Sub

        Private Sub InitializeClass()
        End Sub

        ''' <summary>
        ''' Function Save
        ''' </summary>
        Public Sub Save()
            ' No storage happens here. A Create handler attached by the caller does the work, and
            ' without one the call has no effect.
            RaiseEvent Create(Me, New UserEventArgs(Me))
        End Sub

        ''' <summary>
        ''' Function Delete
        ''' </summary>
        Public Sub Delete()
            RaiseEvent Remove(Me, New UserEventArgs(Me))
        End Sub

        ''' <summary>
        ''' Function Update
        ''' </summary>
        Public Sub Update()
            RaiseEvent Edit(Me, New UserEventArgs(Me))
        End Sub

        ''' <summary>
        ''' Function CreateMember
        ''' </summary>
        Public Sub CreateMember(ByVal sender As Object, ByVal e As MemberEventArgs)

            Dim facade As Database.MemberFacade = New Database.MemberFacade()
            ' Uses only e.Member. This user's UserID is not copied onto it, so the member keeps
            ' whatever UserID it already has.
            facade.InsertMember(e.Member)

        End Sub

        ''' <summary>
        ''' Function RemoveMember
        ''' </summary>
        Public Sub RemoveMember(ByVal sender As Object, ByVal e As MemberEventArgs)

            Dim facade As Database.MemberFacade = New Database.MemberFacade()
            ' Removes by MemberID only; the rest of the member object is not read.
            facade.DeleteMember(e.Member.MemberID)

        End Sub

        ''' <summary>
        ''' Function UpdateMember
        ''' </summary>
        Public Sub UpdateMember(ByVal sender As Object, ByVal e As MemberEventArgs)

            Dim facade As Database.MemberFacade = New Database.MemberFacade()
            facade.UpdateMember(e.Member)

        End Sub

        ''' <summary>
        ''' Function CreateUserInRole
        ''' </summary>
        Public Sub CreateUserInRole(ByVal sender As Object, ByVal e As UserInRoleEventArgs)

            Dim facade As Database.UserInRoleFacade = New Database.UserInRoleFacade()
            facade.InsertUserInRole(e.UserInRole)

        End Sub

        ''' <summary>
        ''' Function RemoveUserInRole
        ''' </summary>
        Public Sub RemoveUserInRole(ByVal sender As Object, ByVal e As UserInRoleEventArgs)

            Dim facade As Database.UserInRoleFacade = New Database.UserInRoleFacade()
            ' Removes by UserInRoleID only; the other fields of the assignment are not read here.
            facade.DeleteUserInRole(e.UserInRole.UserInRoleID)

        End Sub

        ''' <summary>
        ''' Function UpdateUserInRole
        ''' </summary>
        Public Sub UpdateUserInRole(ByVal sender As Object, ByVal e As UserInRoleEventArgs)

            Dim facade As Database.UserInRoleFacade = New Database.UserInRoleFacade()
            facade.UpdateUserInRole(e.UserInRole)

        End Sub

        Public Overrides Function ToString() As String
            Dim stringBuilder As System.Text.StringBuilder = New System.Text.StringBuilder()
            ' For example UserID=8::DateStamp=...::Name=--::, with a trailing '::'. The member and
            ' role lists are not read, so ToString runs no query.
            stringBuilder.Append("UserID=" + UserID.ToString() + "::")
            stringBuilder.Append("DateStamp=" + DateStamp.ToString() + "::")
            stringBuilder.Append("Name=" + Name.ToString() + "::")

            Return stringBuilder.ToString()
        End Function 'ToString

    End Class 'User

End Namespace

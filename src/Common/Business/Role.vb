' Represents a role inside a community, with a description, a manager flag, a start date and an
' expiration date. It also gives access to the user assignments that reference it. Community is
' resolved from CommunityID through the community facade on first successful read and then cached,
' while UserInRoles queries the user-in-role facade by RoleID on every read. Save, Delete and
' Update raise events carrying this role. CreateUserInRole, RemoveUserInRole and UpdateUserInRole
' take a UserInRoleEventArgs and hand its assignment to the user-in-role facade, so they can act
' as handlers for events with that argument type.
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
    Public Class Role

        Private m_RoleID As Integer = -1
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

        Private m_Description As String = "--"
        ''' <summary>
        ''' String property for Description
        ''' </summary>
        Public Property Description() As String
            Get
                Return m_Description
            End Get
            Set(ByVal Value As String)
                m_Description = Value
            End Set
        End Property

        ''' <summary>
        ''' Both date fields share the same fixed default, so a role built with New() has equal
        ''' StartDate and Expiration until they are set.
        ''' </summary>
        Private m_Expiration As DateTime = New DateTime(1911, 1, 1)
        ''' <summary>
        ''' DateTime property for Expiration
        ''' </summary>
        Public Property Expiration() As DateTime
            Get
                Return m_Expiration
            End Get
            Set(ByVal Value As DateTime)
                m_Expiration = Value
            End Set
        End Property

        Private m_IsManager As Boolean = False
        ''' <summary>
        ''' Boolean property for IsManager
        ''' </summary>
        Public Property IsManager() As Boolean
            Get
                Return m_IsManager
            End Get
            Set(ByVal Value As Boolean)
                m_IsManager = Value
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

        Private m_StartDate As DateTime = New DateTime(1911, 1, 1)
        ''' <summary>
        ''' DateTime property for StartDate
        ''' </summary>
        Public Property StartDate() As DateTime
            Get
                Return m_StartDate
            End Get
            Set(ByVal Value As DateTime)
                m_StartDate = Value
            End Set
        End Property


        Private m_Community As Community
        ''' <summary>
        ''' Property for Community
        ''' </summary>
        Public Property Community() As Community
            Get
                ' Cached only after a successful lookup. Changing CommunityID later does not clear
                ' it, so set Community to Nothing to force a reload by the new ID.
                If (m_Community Is Nothing) Then
                    LazyLoadCommunity()
                End If
                Return m_Community
            End Get
            Set(ByVal value As Community)
                m_Community = value
            End Set
        End Property

        ''' <summary>
        ''' Holds the last list produced or assigned; the getter replaces it with fresh query
        ''' results on every read.
        ''' </summary>
        Private m_UserInRoleProxy As List(Of UserInRole) = Nothing
        ''' <summary>
        ''' List property for UserInRoles
        ''' </summary>
        Public Property UserInRoles() As List(Of UserInRole)
            Get
                ' Every read goes to the database with [RoleID]=n, e.g. [RoleID]=12, and builds a
                ' new list. Code that reads this in a loop runs one query per read, so keep the
                ' returned list in a local variable instead.
                Dim facade As Database.UserInRoleFacade = New Database.UserInRoleFacade()
                Dim whereClause As String = "[RoleID]=" + m_RoleID.ToString()
                m_UserInRoleProxy = New List(Of UserInRole)
                m_UserInRoleProxy.AddRange(facade.GetUserInRoleArrayWhere(whereClause))

                Return m_UserInRoleProxy
            End Get
            Set(ByVal value As List(Of UserInRole))
                m_UserInRoleProxy = value
            End Set
        End Property

        Public Event Create As RoleEventHandler

        Public Event Remove As RoleEventHandler

        Public Event [Edit] As RoleEventHandler

        Public Sub New()
            InitializeClass()
            m_UserInRoleProxy = New List(Of UserInRole)
        End Sub

        ''' <summary>
        ''' Sets every scalar field from its arguments and creates the empty proxy list. Community
        ''' is left uncached, so it loads on first read.
        ''' </summary>
        Public Sub New( _
            ByVal RoleID As Integer, _
            ByVal CommunityID As Integer, _
            ByVal Description As String, _
            ByVal Expiration As DateTime, _
            ByVal IsManager As Boolean, _
            ByVal Name As String, _
            ByVal StartDate As DateTime)

            m_RoleID = RoleID
            m_CommunityID = CommunityID
            m_Description = Description
            m_Expiration = Expiration
            m_IsManager = IsManager
            m_Name = Name
            m_StartDate = StartDate
            m_UserInRoleProxy = New List(Of UserInRole)
        End Sub

        Private Sub InitializeClass()
        End Sub

        ''' <summary>
        ''' Function Save
        ''' </summary>
        Public Sub Save()
            ' Does nothing unless a Create handler is attached; the handler receives this role
            ' inside RoleEventArgs.
            RaiseEvent Create(Me, New RoleEventArgs(Me))
        End Sub

        ''' <summary>
        ''' Function Delete
        ''' </summary>
        Public Sub Delete()
            RaiseEvent Remove(Me, New RoleEventArgs(Me))
        End Sub

        ''' <summary>
        ''' Function Update
        ''' </summary>
        Public Sub Update()
            RaiseEvent Edit(Me, New RoleEventArgs(Me))
        End Sub

        ''' <summary>
        ''' Function CreateUserInRole
        ''' </summary>
        Public Sub CreateUserInRole(ByVal sender As Object, ByVal e As UserInRoleEventArgs)

            Dim facade As Database.UserInRoleFacade = New Database.UserInRoleFacade()
            ' Only e.UserInRole is used. Neither the sender nor this role's RoleID is applied, so
            ' the assignment keeps whatever RoleID it already carries.
            facade.InsertUserInRole(e.UserInRole)

        End Sub

        ''' <summary>
        ''' Function RemoveUserInRole
        ''' </summary>
        Public Sub RemoveUserInRole(ByVal sender As Object, ByVal e As UserInRoleEventArgs)

            Dim facade As Database.UserInRoleFacade = New Database.UserInRoleFacade()
            ' Deletion uses only UserInRoleID, so the other fields of the passed assignment do not
            ' matter here.
            facade.DeleteUserInRole(e.UserInRole.UserInRoleID)

        End Sub

        ''' <summary>
        ''' Function UpdateUserInRole
        ''' </summary>
        Public Sub UpdateUserInRole(ByVal sender As Object, ByVal e As UserInRoleEventArgs)

            Dim facade As Database.UserInRoleFacade = New Database.UserInRoleFacade()
            ' Passes the whole assignment to the facade for update. This code does not check that
            ' the assignment belongs to this role.
            facade.UpdateUserInRole(e.UserInRole)

        End Sub

        ''' <summary>
        ''' Function LazyLoadCommunity
        ''' </summary>
        Private Sub LazyLoadCommunity()
            ' A CommunityID of 0 (the default) or below means no lookup, and Community stays
            ' Nothing.
            If (m_CommunityID > 0) Then
                ' Extended property
                Dim facade As Database.CommunityFacade = New Database.CommunityFacade()
                Dim whereClause As String = "[CommunityID]=" + m_CommunityID.ToString()
                Dim found() As Community = facade.GetCommunityArrayWhere(whereClause)
                ' Only the first match is kept. With an empty result array Community stays Nothing.
                If found.Length > 0 Then m_Community = found(0)

            End If
        End Sub

        Public Overrides Function ToString() As String
            Dim stringBuilder As System.Text.StringBuilder = New System.Text.StringBuilder()
            ' Builds Name=value pairs, each ending in '::', e.g.
            ' RoleID=12::CommunityID=4::Description=--:: and so on up to StartDate. Community and
            ' UserInRoles are skipped, so no query runs.
            stringBuilder.Append("RoleID=" + RoleID.ToString() + "::")
            stringBuilder.Append("CommunityID=" + CommunityID.ToString() + "::")
            stringBuilder.Append("Description=" + Description.ToString() + "::")
            ' DateTime.ToString uses the current culture's general format, so the text for
            ' Expiration and StartDate depends on the thread culture.
            stringBuilder.Append("Expiration=" + Expiration.ToString() + "::")
            stringBuilder.Append("IsManager=" + IsManager.ToString() + "::")
            stringBuilder.Append("Name=" + Name.ToString() + "::")
            stringBuilder.Append("StartDate=" + StartDate.ToString() + "::")

            Return stringBuilder.ToString()
        End Function 'ToString

    End Class 'Role

End Namespace

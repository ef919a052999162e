' Community holds one community record as settable fields with fixed defaults, and reaches related
' data through the Database facades. The Address property loads its record on first read and
' caches it. MemberCommunities and Roles run a fresh facade query, filtered by the current
' CommunityID, on every read. Save, Delete and Update do no storage work themselves: each raises
' an event carrying this instance, so persistence happens only in whatever handlers the caller has
' attached. The six member-community and role methods take (sender, args) so they can be wired as
' handlers, and each passes the args' entity to a newly created facade.
Imports System.Collections.Generic
Imports System.Text


Namespace Common.Business
<Serializable()> _
Public Class Community

    ''' <summary>
    ''' Field initializers have already run when this body starts, so every scalar holds its default
    ''' before InitializeClass runs and the proxy lists are created: -1 for the ID, 0 for the other
    ''' integers and "--" for strings.
    ''' </summary>
    Public Sub New()
        InitializeClass()

        m_MemberCommunityProxy = New List(Of MemberCommunity)
        m_RoleProxy = New List(Of Role)
    End Sub


    ''' <summary>
    ''' Copies all eighteen values straight into the fields with no checks. Unlike the parameterless
    ''' constructor it does not call InitializeClass, so code placed there runs only for New().
    ''' Address is not loaded here; it is fetched on first read using the AddressID given.
    ''' </summary>
    Public Sub New(ByVal [CommunityID] As Integer, ByVal [AddressID] As Integer, ByVal [DateStamp] As DateTime, ByVal [Description] As String, ByVal [Email] As String, ByVal [Established] As DateTime, ByVal [Extension] As Integer, ByVal [History] As String, ByVal [LogoURL] As String, ByVal [Mission] As String, ByVal [Motto] As String, ByVal [Name] As String, ByVal [ParentID] As Integer, ByVal [Phone] As String, ByVal [Purpose] As String, ByVal [Recurrence] As String, ByVal [Scripture] As String, ByVal [WebURL] As String)
        m_CommunityID = [CommunityID]
        m_AddressID = [AddressID]
        m_DateStamp = [DateStamp]
        m_Description = [Description]
        m_Email = [Email]
        m_Established = [Established]
        m_Extension = [Extension]
        m_History = [History]
        m_LogoURL = [LogoURL]
        m_Mission = [Mission]
        m_Motto = [Motto]
        m_Name = [Name]
        m_ParentID = [ParentID]
        m_Phone = [Phone]
        m_Purpose = [Purpose]
        m_Recurrence = [Recurrence]
        m_Scripture = [Scripture]
        m_WebURL = [WebURL]

        ' The proxy lists are created so they are not Nothing after construction, although the
        ' child getters replace them on every read anyway.
        m_MemberCommunityProxy = New List(Of MemberCommunity)
        m_RoleProxy = New List(Of Role)
    End Sub

    ''' <summary>
    ''' Stays -1 until set, and the child getters then query with "[CommunityID]=-1".
    ''' </summary>
    Private m_CommunityID As Integer = -1                         'primary key
    ''' <summary>
    ''' A value of 0 or less makes LazyLoadAddress skip the lookup, so Address reads back as
    ''' Nothing.
    ''' </summary>
    Private m_AddressID As Integer = 0
    Private m_DateStamp As DateTime = #1/1/1911#
    ''' <summary>
    ''' The "--" defaults keep every string non-Nothing. ToString relies on this because it calls
    ''' .ToString() on each string property.
    ''' </summary>
    Private m_Description As String = "--"
    Private m_Email As String = "--"
    Private m_Established As DateTime = #1/1/1911#
    Private m_Extension As Integer = 0
    Private m_History As String = "--"
    Private m_LogoURL As String = "--"
    Private m_Mission As String = "--"
    Private m_Motto As String = "--"
    Private m_Name As String = "--"
    Private m_ParentID As Integer = 0
    Private m_Phone As String = "--"
    Private m_Purpose As String = "--"
    Private m_Recurrence As String = "--"
    Private m_Scripture As String = "--"
    Private m_WebURL As String = "--"


#Region "Properties (18)"

    Public Property CommunityID As Integer
        Get
            Return m_CommunityID
        End Get
        Set(ByVal Value As Integer)
            m_CommunityID = Value
        End Set
    End Property
    Public Property AddressID As Integer
        Get
            Return m_AddressID
        End Get
        Set(ByVal Value As Integer)
            m_AddressID = Value
        End Set
    End Property
    Public Property DateStamp As DateTime
        Get
            Return m_DateStamp
        End Get
        Set(ByVal Value As DateTime)
            m_DateStamp = Value
        End Set
    End Property
    Public Property Description As String
        Get
            Return m_Description
        End Get
        Set(ByVal Value As String)
            m_Description = Value
        End Set
    End Property
    Public Property Email As String
        Get
            Return m_Email
        End Get
        Set(ByVal Value As String)
            m_Email = Value
        End Set
    End Property
    Public Property Established As DateTime
        Get
            Return m_Established
        End Get
        Set(ByVal Value As DateTime)
            m_Established = Value
        End Set
    End Property
    Public Property Extension As Integer
        Get
            Return m_Extension
        End Get
        Set(ByVal Value As Integer)
            m_Extension = Value
        End Set
    End Property
    Public Property History As String
        Get
            Return m_History
        End Get
        Set(ByVal Value As String)
            m_History = Value
        End Set
    End Property
    Public Property LogoURL As String
        Get
            Return m_LogoURL
        End Get
        Set(ByVal Value As String)
            m_LogoURL = Value
        End Set
    End Property
    Public Property Mission As String
        Get
            Return m_Mission
        End Get
        Set(ByVal Value As String)
            m_Mission = Value
        End Set
    End Property
    Public Property Motto As String
        Get
            Return m_Motto
        End Get
        Set(ByVal Value As String)
            m_Motto = Value
        End Set
    End Property
    Public Property Name As String
        Get
            Return m_Name
        End Get
        Set(ByVal Value As String)
            m_Name = Value
        End Set
    End Property
    Public Property ParentID As Integer
        Get
            Return m_ParentID
        End Get
        Set(ByVal Value As Integer)
            m_ParentID = Value
        End Set
    End Property
    Public Property Phone As String
        Get
            Return m_Phone
        End Get
        Set(ByVal Value As String)
            m_Phone = Value
        End Set
    End Property
    Public Property Purpose As String
        Get
            Return m_Purpose
        End Get
        Set(ByVal Value As String)
            m_Purpose = Value
        End Set
    End Property
    Public Property Recurrence As String
        Get
            Return m_Recurrence
        End Get
        Set(ByVal Value As String)
            m_Recurrence = Value
        End Set
    End Property
    Public Property Scripture As String
        Get
            Return m_Scripture
        End Get
        Set(ByVal Value As String)
            m_Scripture = Value
        End Set
    End Property
    Public Property WebURL As String
        Get
            Return m_WebURL
        End Get
        Set(ByVal Value As String)
            m_WebURL = Value
        End Set
    End Property


#End Region

#Region "Fields (3)"
    ''' <summary>
    ''' Nothing until assigned through Address or filled by LazyLoadAddress; a Nothing value is what
    ''' triggers the lookup.
    ''' </summary>
    Private m_Address As Address
    ''' <summary>
    ''' Replaced by a new list on every read of MemberCommunities, so a list stored through the
    ''' setter is lost at the next read.
    ''' </summary>
    Private m_MemberCommunityProxy As List(Of MemberCommunity) = Nothing
    Private m_RoleProxy As List(Of Role) = Nothing
#End Region

#Region "Child Properties (3)"

    Public Property Address As Address
        Get
            ' The lookup runs only while the cache is Nothing. Once an address is found, later
            ' changes to AddressID do not refresh it. When nothing is found, every read repeats
            ' the lookup. Assigning Nothing through the setter forces a reload on the next read.
            If m_Address Is Nothing Then LazyLoadAddress()
            Return m_Address
        End Get
        Set(ByVal Value As Address)
            m_Address = Value
        End Set
    End Property

    Public Property MemberCommunities As List(Of MemberCommunity)
        Get
            ' Every read builds a new facade and a new list, so two reads give two separate lists.
            ' Changes made to a returned list are not written anywhere by this getter. With
            ' CommunityID 12 the filter is "[CommunityID]=12".
            Dim facade As New Database.MemberCommunityFacade
            Dim query As String = "[CommunityID]=" & m_CommunityID.ToString()
            m_MemberCommunityProxy = New List(Of MemberCommunity)
            m_MemberCommunityProxy.AddRange(facade.GetMemberCommunityArrayWhere(query))
            Return m_MemberCommunityProxy
        End Get
        Set(ByVal Value As List(Of MemberCommunity))
            m_MemberCommunityProxy = Value
        End Set
    End Property

    Public Property Roles As List(Of Role)
        Get
            ' Works like MemberCommunities: roles are filtered by "[CommunityID]=" plus the
            ' current ID, giving "[CommunityID]=-1" for a community whose ID was never set.
            Dim facade As New Database.RoleFacade
            Dim query As String = "[CommunityID]=" & m_CommunityID.ToString()
            m_RoleProxy = New List(Of Role)
            m_RoleProxy.AddRange(facade.GetRoleArrayWhere(query))
            Return m_RoleProxy
        End Get
        Set(ByVal Value As List(Of Role))
            m_RoleProxy = Value
        End Set
    End Property
#End Region

#Region "Events (3)"
    ''' <summary>
    ''' Save, Delete and Update raise these with a CommunityEventArgs wrapping this instance. If
    ''' nothing is attached, RaiseEvent does nothing and the call has no effect.
    ''' </summary>
    Public Event Create As CommunityEventHandler
    Public Event Remove As CommunityEventHandler
    Public Event Edit As CommunityEventHandler
#End Region


#Region "Methods (10)"
    ''' <summary>
    ''' Called only from the parameterless constructor; its body is empty.
    ''' </summary>
    Private Sub InitializeClass()
        ' Put custom initialization code between the start and end tags.





        ' Do not write code below this point.
    End Sub

    ''' <summary>
    ''' Raises Create rather than calling a facade, so the record is stored only if a handler
    ''' subscribed to Create does it.
    ''' </summary>
    Public Sub Save()
        RaiseEvent Create(Me, New CommunityEventArgs(Me))
    End Sub

    ''' <summary>
    ''' Delete raises Remove and Update raises Edit in the same way; neither reaches the database
    ''' without a subscriber.
    ''' </summary>
    Public Sub Delete()
        RaiseEvent Remove(Me, New CommunityEventArgs(Me))
    End Sub

    Public Sub Update()
        RaiseEvent Edit(Me, New CommunityEventArgs(Me))
    End Sub

    ''' <summary>
    ''' Has the (sender, args) shape of an event handler, so it can be attached with AddHandler.
    ''' Sender is ignored and the facade receives e.MemberCommunity as is.
    ''' </summary>
    Public Sub CreateMemberCommunity(ByVal sender As Object, ByVal e As MemberCommunityEventArgs)
        Dim facade As New Database.MemberCommunityFacade
        facade.InsertMemberCommunity(e.MemberCommunity)
    End Sub

    ''' <summary>
    ''' Only the MemberCommunityID of the args' entity is passed on, so the object's other values
    ''' play no part in removal.
    ''' </summary>
    Public Sub RemoveMemberCommunity(ByVal sender As Object, ByVal e As MemberCommunityEventArgs)
        Dim facade As New Database.MemberCommunityFacade
        facade.DeleteMemberCommunity(e.MemberCommunity.MemberCommunityID)
    End Sub

    Public Sub UpdateMemberCommunity(ByVal sender As Object, ByVal e As MemberCommunityEventArgs)
        Dim facade As New Database.MemberCommunityFacade
        facade.UpdateMemberCommunity(e.MemberCommunity)
    End Sub

    ''' <summary>
    ''' The role methods mirror the member-community ones: insert and update pass the whole e.Role,
    ''' while RemoveRole passes only e.Role.RoleID.
    ''' </summary>
    Public Sub CreateRole(ByVal sender As Object, ByVal e As RoleEventArgs)
        Dim facade As New Database.RoleFacade
        facade.InsertRole(e.Role)
    End Sub

    Public Sub RemoveRole(ByVal sender As Object, ByVal e As RoleEventArgs)
        Dim facade As New Database.RoleFacade
        facade.DeleteRole(e.Role.RoleID)
    End Sub

    Public Sub UpdateRole(ByVal sender As Object, ByVal e As RoleEventArgs)
        Dim facade As New Database.RoleFacade
        facade.UpdateRole(e.Role)
    End Sub

#End Region

#Region "Lazy Loads (1)"
    ''' <summary>
    ''' Called from the Address getter only while m_Address is Nothing. With AddressID 0 it exits at
    ''' once; with AddressID 5 it asks the facade for "[AddressID]=5".
    ''' </summary>
    Private Sub LazyLoadAddress()
        If m_AddressID <= 0 Then
            Exit Sub
        End If
        Dim facade As New Database.AddressFacade
        Dim query As String = "[AddressID]=" & m_AddressID.ToString()
        ' Only the first match is kept, and any later matches are ignored. With none, Address
        ' stays Nothing.
        Dim found() As Address = facade.GetAddressArrayWhere(query)
        If found.Length > 0 Then m_Address = found(0)
    End Sub

#End Region

#Region "Overrides (1)"
    Public Overrides Function ToString() As String
        ' Builds "Name=value::" for every property in declaration order, with a trailing "::"
        ' after the last pair. A fresh instance gives "CommunityID=-1::AddressID=0::DateStamp=..."
        ' and so on. Dates are formatted by DateTime.ToString() under the current culture.
        Dim builder As New StringBuilder()
        builder.Append("CommunityID=" & CommunityID.ToString() & "::")
        builder.Append("AddressID=" & AddressID.ToString() & "::")
        builder.Append("DateStamp=" & DateStamp.ToString() & "::")
        builder.Append("Description=" & Description.ToString() & "::")
        builder.Append("Email=" & Email.ToString() & "::")
        builder.Append("Established=" & Established.ToString() & "::")
        builder.Append("Extension=" & Extension.ToString() & "::")
        builder.Append("History=" & History.ToString() & "::")
        builder.Append("LogoURL=" & LogoURL.ToString() & "::")
        builder.Append("Mission=" & Mission.ToString() & "::")
        builder.Append("Motto=" & Motto.ToString() & "::")
        builder.Append("Name=" & Name.ToString() & "::")
        builder.Append("ParentID=" & ParentID.ToString() & "::")
        builder.Append("Phone=" & Phone.ToString() & "::")
        builder.Append("Purpose=" & Purpose.ToString() & "::")
        builder.Append("Recurrence=" & Recurrence.ToString() & "::")
        builder.Append("Scripture=" & Scripture.ToString() & "::")
        builder.Append("WebURL=" & WebURL.ToString() & "::")
        Return builder.ToString()
    End Function
#End Region

End Class


End Namespace

Imports System.Text

Namespace Common.Business
    <Serializable()> _
    Public Class Address
        ''' <summary>
        ''' -1 marks an address not yet given an identity. The value goes straight into the
        ''' Communities and Members filters, so a new object queries "[AddressID]=-1".
        ''' </summary>
        Private m_AddressID As Integer = -1
        ''' <summary>
        ''' The text fields default to "--" only through the parameterless constructor. The full
        ''' constructor overwrites each one with its argument, even when that argument is Nothing.
        ''' </summary>
        Private m_Address1 As String = "--"
        Private m_Address2 As String = "--"
        Private m_Address3 As String = "--"
        Private m_City As String = "--"
        Private m_Fax1 As String = "--"
        Private m_Fax2 As String = "--"
        Private m_Phone1 As String = "--"
        Private m_Phone2 As String = "--"
        Private m_PostalCode As String = "--"
        ''' <summary>
        ''' 0 means no region, because LazyLoadRegion only queries when this is greater than zero.
        ''' </summary>
        Private m_RegionID As Integer = 0
        ''' <summary>
        ''' Cached Region object, filled on the first read of Region. It is not kept in step with
        ''' RegionID, so changing RegionID after a load leaves the old Region cached.
        ''' </summary>
        Private m_Region As Region

        Public Sub New()
            InitializeClass()
            m_CommunityProxy = New List(Of Community)
            m_MemberProxy = New List(Of Member)
        End Sub
        ''' <summary>
        ''' Sets every scalar field directly. Unlike the parameterless constructor it does not call
        ''' InitializeClass, and m_Region stays Nothing until Region is first read.
        ''' </summary>
        Public Sub New(ByVal AddressID As Integer, ByVal Address1 As String, ByVal Address2 As String, ByVal Address3 As String, ByVal City As String, ByVal Fax1 As String, ByVal Fax2 As String, ByVal Phone1 As String, ByVal Phone2 As String, ByVal PostalCode As String, ByVal RegionID As Integer)
            m_AddressID = AddressID
            m_Address1 = Address1
            m_Address2 = Address2
            m_Address3 = Address3
            m_City = City
            m_Fax1 = Fax1
            m_Fax2 = Fax2
            m_Phone1 = Phone1
            m_Phone2 = Phone2
            m_PostalCode = PostalCode
            m_RegionID = RegionID
            ' Both proxy lists start empty, so neither proxy field is Nothing after either
            ' constructor until a setter assigns Nothing.
            m_CommunityProxy = New List(Of Community)
            m_MemberProxy = New List(Of Member)
        End Sub
        Public Property AddressID() As Integer
            Get
                Return m_AddressID
            End Get
            Set(ByVal Value As Integer)
                m_AddressID = Value
            End Set
        End Property
        Public Property Address1() As String
            Get
                Return m_Address1
            End Get
            Set(ByVal Value As String)
                m_Address1 = Value
            End Set
        End Property
        Public Property Address2() As String
            Get
                Return m_Address2
            End Get
            Set(ByVal Value As String)
                m_Address2 = Value
            End Set
        End Property
        Public Property Address3() As String
            Get
                Return m_Address3
            End Get
            Set(ByVal Value As String)
                m_Address3 = Value
            End Set
        End Property
        Public Property City() As String
            Get
                Return m_City
            End Get
            Set(ByVal Value As String)
                m_City = Value
            End Set
        End Property
        Public Property Fax1() As String
            Get
                Return m_Fax1
            End Get
            Set(ByVal Value As String)
                m_Fax1 = Value
            End Set
        End Property
        Public Property Fax2() As String
            Get
                Return m_Fax2
            End Get
            Set(ByVal Value As String)
                m_Fax2 = Value
            End Set
        End Property
        Public Property Phone1() As String
            Get
                Return m_Phone1
            End Get
            Set(ByVal Value As String)
                m_Phone1 = Value
            End Set
        End Property
        Public Property Phone2() As String
            Get
                Return m_Phone2
            End Get
            Set(ByVal Value As String)
                m_Phone2 = Value
            End Set
        End Property
        Public Property PostalCode() As String
            Get
                Return m_PostalCode
            End Get
            Set(ByVal Value As String)
                m_PostalCode = Value
            End Set
        End Property
        Public Property RegionID() As Integer
            Get
                Return m_RegionID
            End Get
            Set(ByVal Value As Integer)
                m_RegionID = Value
            End Set
        End Property
        Public Property Region() As Region
            Get
                ' A Nothing cache triggers a lookup on every read. If RegionID is 0 or no row
                ' matches, the cache stays Nothing, so each later read repeats the attempt and
                ' returns Nothing.
                If m_Region Is Nothing Then
                    LazyLoadRegion()
                End If
                Return m_Region
            End Get
            Set(ByVal Value As Region)
                m_Region = Value
            End Set
        End Property

        Private m_CommunityProxy As List(Of Community) = Nothing
        ''' <summary>
        ''' Each read rebuilds the list from the database. A list assigned through the setter is
        ''' replaced on the next read, and changes made to a returned list are not stored back.
        ''' </summary>
        Public Property Communities() As List(Of Community)
            Get
                Dim _facade As New LorreRen.Database.CommunityFacade
                ' For AddressID 12 this builds the filter "[AddressID]=12".
                Dim _where As String = "[AddressID]=" & m_AddressID.ToString
                m_CommunityProxy = New List(Of Community)
                m_CommunityProxy.AddRange(_facade.GetCommunityArrayWhere(_where))
                Return m_CommunityProxy
            End Get
            Set(ByVal Value As List(Of Community))
                m_CommunityProxy = Value
            End Set
        End Property
        Private m_MemberProxy As List(Of Member) = Nothing
        ''' <summary>
        ''' Follows the same pattern as Communities: each read runs a fresh Member query filtered on
        ''' this AddressID.
        ''' </summary>
        Public Property Members() As List(Of Member)
            Get
                Dim _facade As New LorreRen.Database.MemberFacade
                Dim _where As String = "[AddressID]=" & m_AddressID.ToString
                m_MemberProxy = New List(Of Member)
                m_MemberProxy.AddRange(_facade.GetMemberArrayWhere(_where))
                Return m_MemberProxy
            End Get
            Set(ByVal Value As List(Of Member))
                m_MemberProxy = Value
            End Set
        End Property

        Public Event Create As AddressEventHandler
        Public Event Remove As AddressEventHandler
        Public Event Edit As AddressEventHandler

#Region "Public Methods"
        Private Sub InitializeClass()

        End Sub
        ''' <summary>
        ''' Raises Create with an AddressEventArgs wrapping this instance; if no handler is
        ''' attached, nothing happens.
        ''' </summary>
        Public Sub Save()
            RaiseEvent Create(Me, New AddressEventArgs(Me))
        End Sub
        Public Sub Delete()
            RaiseEvent Remove(Me, New AddressEventArgs(Me))
        End Sub
        Public Sub Update()
            RaiseEvent Edit(Me, New AddressEventArgs(Me))
        End Sub
        ''' <summary>
        ''' Has the (sender, e) shape of a handler for CommunityEventArgs. Each call creates a new
        ''' CommunityFacade and inserts e.Community, without using any of this address's own fields.
        ''' </summary>
        Public Sub CreateCommunity(ByVal sender As Object, ByVal e As CommunityEventArgs)
            Dim _facade As New LorreRen.Database.CommunityFacade
            _facade.InsertCommunity(e.Community)
        End Sub
        ''' <summary>
        ''' Deletes by e.Community.CommunityID alone, so the rest of the passed community is
        ''' ignored.
        ''' </summary>
        Public Sub RemoveCommunity(ByVal sender As Object, ByVal e As CommunityEventArgs)
            Dim _facade As New LorreRen.Database.CommunityFacade
            _facade.DeleteCommunity(e.Community.CommunityID)
        End Sub
        Public Sub UpdateCommunity(ByVal sender As Object, ByVal e As CommunityEventArgs)
            Dim _facade As New LorreRen.Database.CommunityFacade
            _facade.UpdateCommunity(e.Community)
        End Sub
        ''' <summary>
        ''' The three member handlers mirror the community ones, passing e.Member or
        ''' e.Member.MemberID to a new MemberFacade.
        ''' </summary>
        Public Sub CreateMember(ByVal sender As Object, ByVal e As MemberEventArgs)
            Dim _facade As New LorreRen.Database.MemberFacade
            _facade.InsertMember(e.Member)
        End Sub
        Public Sub RemoveMember(ByVal sender As Object, ByVal e As MemberEventArgs)
            Dim _facade As New LorreRen.Database.MemberFacade
            _facade.DeleteMember(e.Member.MemberID)
        End Sub
        Public Sub UpdateMember(ByVal sender As Object, ByVal e As MemberEventArgs)
            Dim _facade As New LorreRen.Database.MemberFacade
            _facade.UpdateMember(e.Member)
        End Sub
        ''' <summary>
        ''' A RegionID of 7 becomes the filter "[RegionID]=7", and only the first returned region is
        ''' kept. An empty result leaves m_Region unchanged.
        ''' </summary>
        Private Sub LazyLoadRegion()
            If m_RegionID > 0 Then
                Dim _facade As New LorreRen.Database.RegionFacade
                Dim _where As String = "[RegionID]=" & m_RegionID.ToString
                Dim _found() As Region = _facade.GetRegionArrayWhere(_where)
                If _found.Length > 0 Then m_Region = _found(0)
            End If
        End Sub
#End Region

        ''' <summary>
        ''' Produces "Name=value::" pairs for the eleven scalar properties in declaration order,
        ''' ending with a trailing "::". Region and the two lists are neither included nor loaded. A
        ''' default-constructed address starts "AddressID=-1::Address1=--::".
        ''' </summary>
        Public Overrides Function ToString() As String
            Dim s As New StringBuilder
            s.Append("AddressID=" & AddressID.ToString & "::")
            s.Append("Address1=" & Address1.ToString & "::")
            s.Append("Address2=" & Address2.ToString & "::")
            s.Append("Address3=" & Address3.ToString & "::")
            s.Append("City=" & City.ToString & "::")
            s.Append("Fax1=" & Fax1.ToString & "::")
            s.Append("Fax2=" & Fax2.ToString & "::")
            s.Append("Phone1=" & Phone1.ToString & "::")
            s.Append("Phone2=" & Phone2.ToString & "::")
            s.Append("PostalCode=" & PostalCode.ToString & "::")
            s.Append("RegionID=" & RegionID.ToString & "::")
            Return s.ToString()
        End Function
    End Class

End Namespace

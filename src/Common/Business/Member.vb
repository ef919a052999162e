' Member holds one member record, including sign-in fields such as question, answer, password and
' lock flags, each with a fixed default. Address and User are looked up through their facades on
' first read and then cached. MemberCommunities queries by the current MemberID on every read.
' Save, Delete and Update raise events carrying this instance, so storage depends on handlers the
' caller attaches. The three member-community methods have handler signatures and pass their
' entity to a fresh facade, the same way as the matching methods on Community.
Imports System.Collections.Generic
Imports System.Text


Namespace Common.Business
<Serializable()> _
Public Class Member

    ''' <summary>
    ''' Field initializers run first, so DateStamp already holds the creation time from Now and the
    ''' other fields hold their defaults.
    ''' </summary>
    Public Sub New()
        InitializeClass()

        m_MemberCommunityProxy = New List(Of MemberCommunity)
    End Sub


    ''' <summary>
    ''' Copies all twenty-two values into the fields unchecked and does not run InitializeClass.
    ''' Address and User are not fetched here; they load on first read using the AddressID and
    ''' UserID given.
    ''' </summary>
    Public Sub New(ByVal [MemberID] As Integer, ByVal [AddressID] As Integer, ByVal [Answer] As String, ByVal [Biography] As String, ByVal [BirthDate] As DateTime, ByVal [Comment] As String, ByVal [DateStamp] As DateTime, ByVal [Email] As String, ByVal [Extension] As Integer, ByVal [IsActive] As Boolean, ByVal [IsApproved] As Boolean, ByVal [IsLocked] As Boolean, ByVal [LastLoginDate] As DateTime, ByVal [Name] As String, ByVal [Notes] As String, ByVal [Number] As String, ByVal [Password] As String, ByVal [Phone] As String, ByVal [PictureURL] As String, ByVal [Question] As String, ByVal [Title] As String, ByVal [UserID] As Integer)
        m_MemberID = [MemberID]
        m_AddressID = [AddressID]
        m_Answer = [Answer]
        m_Biography = [Biography]
        m_BirthDate = [BirthDate]
        m_Comment = [Comment]
        m_DateStamp = [DateStamp]
        m_Email = [Email]
        m_Extension = [Extension]
        m_IsActive = [IsActive]
        m_IsApproved = [IsApproved]
        m_IsLocked = [IsLocked]
        m_LastLoginDate = [LastLoginDate]
        m_Name = [Name]
        m_Notes = [Notes]
        m_Number = [Number]
        m_Password = [Password]
        m_Phone = [Phone]
        m_PictureURL = [PictureURL]
        m_Question = [Question]
        m_Title = [Title]
        m_UserID = [UserID]

        m_MemberCommunityProxy = New List(Of MemberCommunity)
    End Sub

    ''' <summary>
    ''' Stays -1 until set; MemberCommunities then filters by "[MemberID]=-1".
    ''' </summary>
    Private m_MemberID As Integer = -1                             'primary key
    Private m_AddressID As Integer = 0
    Private m_Answer As String = "--"
    Private m_Biography As String = "--"
    Private m_BirthDate As DateTime = #1/1/1911#          'not null
    Private m_Comment As String = "--"
    ''' <summary>
    ''' Unlike the fixed-date defaults, this is evaluated for each instance when it is created. The
    ''' parameterized constructor overwrites it with the value passed.
    ''' </summary>
    Private m_DateStamp As DateTime = Now
    Private m_Email As String = "--"
    Private m_Extension As Integer = 0
    Private m_IsActive As Boolean = False
    Private m_IsApproved As Boolean = False
    Private m_IsLocked As Boolean = False
    Private m_LastLoginDate As DateTime = #1/1/1911#
    Private m_Name As String = "--"
    Private m_Notes As String = "--"
    Private m_Number As String = "--"
    Private m_Password As String = "--"
    Private m_Phone As String = "--"
    ''' <summary>
    ''' Unlike the other strings, this defaults to a fixed file path rather than "--".
    ''' </summary>
    Private m_PictureURL As String = "C:\PICTURE.GIF"
    Private m_Question As String = "--"
    Private m_Title As String = "--"
    ''' <summary>
    ''' A value of 0 or less makes LazyLoadUser skip the lookup, leaving User as Nothing; AddressID
    ''' follows the same rule for Address.
    ''' </summary>
    Private m_UserID As Integer = 0


#Region "Properties (22)"

    Public Property MemberID As Integer
        Get
            Return m_MemberID
        End Get
        Set(ByVal Value As Integer)
            m_MemberID = Value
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
    Public Property Answer As String
        Get
            Return m_Answer
        End Get
        Set(ByVal Value As String)
            m_Answer = Value
        End Set
    End Property
    Public Property Biography As String
        Get
            Return m_Biography
        End Get
        Set(ByVal Value As String)
            m_Biography = Value
        End Set
    End Property
    Public Property BirthDate As DateTime
        Get
            Return m_BirthDate
        End Get
        Set(ByVal Value As DateTime)
            m_BirthDate = Value
        End Set
    End Property
    Public Property Comment As String
        Get
            Return m_Comment
        End Get
        Set(ByVal Value As String)
            m_Comment = Value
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
    Public Property Email As String
        Get
            Return m_Email
        End Get
        Set(ByVal Value As String)
            m_Email = Value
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
    Public Property IsActive As Boolean
        Get
            Return m_IsActive
        End Get
        Set(ByVal Value As Boolean)
            m_IsActive = Value
        End Set
    End Property
    Public Property IsApproved As Boolean
        Get
            Return m_IsApproved
        End Get
        Set(ByVal Value As Boolean)
            m_IsApproved = Value
        End Set
    End Property
    Public Property IsLocked As Boolean
        Get
            Return m_IsLocked
        End Get
        Set(ByVal Value As Boolean)
            m_IsLocked = Value
        End Set
    End Property
    Public Property LastLoginDate As DateTime
        Get
            Return m_LastLoginDate
        End Get
        Set(ByVal Value As DateTime)
            m_LastLoginDate = Value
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
    Public Property Notes As String
        Get
            Return m_Notes
        End Get
        Set(ByVal Value As String)
            m_Notes = Value
        End Set
    End Property
    Public Property Number As String
        Get
            Return m_Number
        End Get
        Set(ByVal Value As String)
            m_Number = Value
        End Set
    End Property
    Public Property Password As String
        Get
            Return m_Password
        End Get
        Set(ByVal Value As String)
            m_Password = Value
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
    Public Property PictureURL As String
        Get
            Return m_PictureURL
        End Get
        Set(ByVal Value As String)
            m_PictureURL = Value
        End Set
    End Property
    Public Property Question As String
        Get
            Return m_Question
        End Get
        Set(ByVal Value As String)
            m_Question = Value
        End Set
    End Property
    Public Property Title As String
        Get
            Return m_Title
        End Get
        Set(ByVal Value As String)
            m_Title = Value
        End Set
    End Property
    Public Property UserID As Integer
        Get
            Return m_UserID
        End Get
        Set(ByVal Value As Integer)
            m_UserID = Value
        End Set
    End Property


#End Region

#Region "Fields (1)"
    ''' <summary>
    ''' Replaced by a new list on every read, so a value stored through the setter lasts only until
    ''' the next read.
    ''' </summary>
    Private m_MemberCommunityProxy As List(Of MemberCommunity) = Nothing
#End Region

#Region "Child Properties (3)"

    Public Property Address As Address
        Get
            ' Loads only while the cache is Nothing. A found address is kept even if AddressID
            ' changes, and a failed lookup is retried on each read.
            If m_Address Is Nothing Then LazyLoadAddress()
            Return m_Address
        End Get
        Set(ByVal Value As Address)
            m_Address = Value
        End Set
    End Property

    Public Property User As User
        Get
            ' Same caching as Address, keyed on UserID. The first read with UserID 4 queries
            ' "[UserID]=4"; later reads return the cached User without a query.
            If m_User Is Nothing Then LazyLoadUser()
            Return m_User
        End Get
        Set(ByVal Value As User)
            m_User = Value
        End Set
    End Property

    Public Property MemberCommunities As List(Of MemberCommunity)
        Get
            ' Each read gives a new list from a new facade; with MemberID 9 the filter is
            ' "[MemberID]=9". Edits to the returned list are not saved by this getter.
            Dim facade As New Database.MemberCommunityFacade
            Dim query As String = "[MemberID]=" & m_MemberID.ToString()
            m_MemberCommunityProxy = New List(Of MemberCommunity)
            m_MemberCommunityProxy.AddRange(facade.GetMemberCommunityArrayWhere(query))
            Return m_MemberCommunityProxy
        End Get
        Set(ByVal Value As List(Of MemberCommunity))
            m_MemberCommunityProxy = Value
        End Set
    End Property
#End Region

#Region "Events (3)"
    ''' <summary>
    ''' Raised by Save, Delete and Update with a MemberEventArgs wrapping this instance; with no
    ''' subscriber nothing happens.
    ''' </summary>
    Public Event Create As MemberEventHandler
    Public Event Remove As MemberEventHandler
    Public Event Edit As MemberEventHandler
#End Region


#Region "Methods (7)"
    ''' <summary>
    ''' Empty, and reached only through the parameterless constructor.
    ''' </summary>
    Private Sub InitializeClass()
        ' Put custom initialization code between the start and end tags.





        ' Do not write code below this point.
    End Sub

    ''' <summary>
    ''' Save raises Create, Delete raises Remove and Update raises Edit; none of them touches a
    ''' facade directly.
    ''' </summary>
    Public Sub Save()
        RaiseEvent Create(Me, New MemberEventArgs(Me))
    End Sub

    Public Sub Delete()
        RaiseEvent Remove(Me, New MemberEventArgs(Me))
    End Sub

    Public Sub Update()
        RaiseEvent Edit(Me, New MemberEventArgs(Me))
    End Sub

    ''' <summary>
    ''' Can be attached with AddHandler to any event whose delegate matches (sender,
    ''' MemberCommunityEventArgs); sender is not used.
    ''' </summary>
    Public Sub CreateMemberCommunity(ByVal sender As Object, ByVal e As MemberCommunityEventArgs)
        Dim facade As New Database.MemberCommunityFacade
        facade.InsertMemberCommunity(e.MemberCommunity)
    End Sub

    ''' <summary>
    ''' Removal needs only e.MemberCommunity.MemberCommunityID; the entity's other values are
    ''' ignored.
    ''' </summary>
    Public Sub RemoveMemberCommunity(ByVal sender As Object, ByVal e As MemberCommunityEventArgs)
        Dim facade As New Database.MemberCommunityFacade
        facade.DeleteMemberCommunity(e.MemberCommunity.MemberCommunityID)
    End Sub

    Public Sub UpdateMemberCommunity(ByVal sender As Object, ByVal e As MemberCommunityEventArgs)
        Dim facade As New Database.MemberCommunityFacade
        facade.UpdateMemberCommunity(e.MemberCommunity)
    End Sub

#End Region

#Region "Lazy Loads (2)"
    ''' <summary>
    ''' Nothing until set through Address or filled by LazyLoadAddress.
    ''' </summary>
    Private m_Address As Address
    Private Sub LazyLoadAddress()
        ' The default AddressID of 0 ends here without a query.
        If m_AddressID <= 0 Then
            Exit Sub
        End If
        Dim facade As New Database.AddressFacade
        Dim query As String = "[AddressID]=" & m_AddressID.ToString()
        ' Only the first match is kept. With none, Address stays Nothing.
        Dim found() As Address = facade.GetAddressArrayWhere(query)
        If found.Length > 0 Then m_Address = found(0)
    End Sub

    ''' <summary>
    ''' Nothing until set through User or found by LazyLoadUser, and a Nothing value is what makes
    ''' the getter call the loader.
    ''' </summary>
    Private m_User As User
    Private Sub LazyLoadUser()
        ' The default UserID of 0 exits here, so a member without a user never queries UserFacade.
        If m_UserID <= 0 Then
            Exit Sub
        End If
        Dim facade As New Database.UserFacade
        Dim query As String = "[UserID]=" & m_UserID.ToString()
        ' Only the first match is kept. With none, User stays Nothing.
        Dim found() As User = facade.GetUserArrayWhere(query)
        If found.Length > 0 Then m_User = found(0)
    End Sub

#End Region

#Region "Overrides (1)"
    Public Overrides Function ToString() As String
        ' Writes every property as "Name=value::" in declaration order, for example
        ' "MemberID=-1::AddressID=0::Answer=--::" for a fresh instance. Each string property must
        ' be non-Nothing, since .ToString() is called on it. Dates use the current culture's
        ' format.
        Dim builder As New StringBuilder()
        builder.Append("MemberID=" & MemberID.ToString() & "::")
        builder.Append("AddressID=" & AddressID.ToString() & "::")
        builder.Append("Answer=" & Answer.ToString() & "::")
        builder.Append("Biography=" & Biography.ToString() & "::")
        builder.Append("BirthDate=" & BirthDate.ToString() & "::")
        builder.Append("Comment=" & Comment.ToString() & "::")
        builder.Append("DateStamp=" & DateStamp.ToString() & "::")
        builder.Append("Email=" & Email.ToString() & "::")
        builder.Append("Extension=" & Extension.ToString() & "::")
        builder.Append("IsActive=" & IsActive.ToString() & "::")
        builder.Append("IsApproved=" & IsApproved.ToString() & "::")
        builder.Append("IsLocked=" & IsLocked.ToString() & "::")
        builder.Append("LastLoginDate=" & LastLoginDate.ToString() & "::")
        builder.Append("Name=" & Name.ToString() & "::")
        builder.Append("Notes=" & Notes.ToString() & "::")
        builder.Append("Number=" & Number.ToString() & "::")
        builder.Append("Password=" & Password.ToString() & "::")
        builder.Append("Phone=" & Phone.ToString() & "::")
        builder.Append("PictureURL=" & PictureURL.ToString() & "::")
        builder.Append("Question=" & Question.ToString() & "::")
        builder.Append("Title=" & Title.ToString() & "::")
        builder.Append("UserID=" & UserID.ToString() & "::")
        Return builder.ToString()
    End Function
#End Region

End Class


End Namespace

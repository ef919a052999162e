' Country holds one country record (a code, an active flag, a name and a UPS code) and reaches its
' regions through Database.RegionFacade. Regions re-queries by the current CountryID on every read
' rather than caching. Save, Delete and Update only raise events carrying this instance, leaving
' storage to attached handlers. The three region methods take (sender, args) so they can be
' attached as handlers, and they pass the region to a new facade.
Imports System.Collections.Generic
Imports System.Text


Namespace Common.Business
<Serializable()> _
Public Class Country

    Public Sub New()
        InitializeClass()

        m_RegionProxy = New List(Of Region)
    End Sub


    ''' <summary>
    ''' Assigns the five values without checks and, unlike New(), skips InitializeClass.
    ''' </summary>
    Public Sub New(ByVal [CountryID] As Integer, ByVal [Code] As String, ByVal [IsActive] As Boolean, ByVal [Name] As String, ByVal [UPSCode] As String)
        m_CountryID = [CountryID]
        m_Code = [Code]
        m_IsActive = [IsActive]
        m_Name = [Name]
        m_UPSCode = [UPSCode]

        m_RegionProxy = New List(Of Region)
    End Sub

    ''' <summary>
    ''' Remains -1 until set, so Regions would then filter by "[CountryID]=-1".
    ''' </summary>
    Private m_CountryID As Integer = -1                           'primary key
    Private m_Code As String = "--"
    Private m_IsActive As Boolean = False
    Private m_Name As String = "--"
    Private m_UPSCode As String = "--"


#Region "Properties (5)"

    Public Property CountryID As Integer
        Get
            Return m_CountryID
        End Get
        Set(ByVal Value As Integer)
            m_CountryID = Value
        End Set
    End Property
    Public Property Code As String
        Get
            Return m_Code
        End Get
        Set(ByVal Value As String)
            m_Code = Value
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
    Public Property Name As String
        Get
            Return m_Name
        End Get
        Set(ByVal Value As String)
            m_Name = Value
        End Set
    End Property
    Public Property UPSCode As String
        Get
            Return m_UPSCode
        End Get
        Set(ByVal Value As String)
            m_UPSCode = Value
        End Set
    End Property


#End Region

#Region "Fields (1)"
    Private m_RegionProxy As List(Of Region) = Nothing
#End Region

#Region "Child Properties (1)"

    Public Property Regions As List(Of Region)
        Get
            ' Each read creates a new facade and a new list; with CountryID 3 the filter is
            ' "[CountryID]=3". A list assigned through the setter is replaced on the next read.
            Dim facade As New Database.RegionFacade
            Dim query As String = "[CountryID]=" & m_CountryID.ToString()
            m_RegionProxy = New List(Of Region)
            m_RegionProxy.AddRange(facade.GetRegionArrayWhere(query))
            Return m_RegionProxy
        End Get
        Set(ByVal Value As List(Of Region))
            m_RegionProxy = Value
        End Set
    End Property
#End Region

#Region "Events (3)"
    ''' <summary>
    ''' With no handler attached, raising these does nothing, so Save, Delete and Update then have
    ''' no effect.
    ''' </summary>
    Public Event Create As CountryEventHandler
    Public Event Remove As CountryEventHandler
    Public Event Edit As CountryEventHandler
#End Region


#Region "Methods (7)"
    Private Sub InitializeClass()
        ' Put custom initialization code between the start and end tags.





        ' Do not write code below this point.
    End Sub

    Public Sub Save()
        RaiseEvent Create(Me, New CountryEventArgs(Me))
    End Sub

    Public Sub Delete()
        RaiseEvent Remove(Me, New CountryEventArgs(Me))
    End Sub

    Public Sub Update()
        RaiseEvent Edit(Me, New CountryEventArgs(Me))
    End Sub

    Public Sub CreateRegion(ByVal sender As Object, ByVal e As RegionEventArgs)
        Dim facade As New Database.RegionFacade
        facade.InsertRegion(e.Region)
    End Sub

    ''' <summary>
    ''' Only e.Region.RegionID reaches the facade, whereas insert and update pass the whole region.
    ''' </summary>
    Public Sub RemoveRegion(ByVal sender As Object, ByVal e As RegionEventArgs)
        Dim facade As New Database.RegionFacade
        facade.DeleteRegion(e.Region.RegionID)
    End Sub

    Public Sub UpdateRegion(ByVal sender As Object, ByVal e As RegionEventArgs)
        Dim facade As New Database.RegionFacade
        facade.UpdateRegion(e.Region)
    End Sub

#End Region

#Region "Overrides (1)"
    Public Overrides Function ToString() As String
        ' Output for a fresh instance begins "CountryID=-1::Code=--::IsActive=False::". Every pair
        ' is followed by "::", including the last.
        Dim builder As New StringBuilder()
        builder.Append("CountryID=" & CountryID.ToString() & "::")
        builder.Append("Code=" & Code.ToString() & "::")
        builder.Append("IsActive=" & IsActive.ToString() & "::")
        builder.Append("Name=" & Name.ToString() & "::")
        builder.Append("UPSCode=" & UPSCode.ToString() & "::")
        Return builder.ToString()
    End Function
#End Region

End Class


End Namespace

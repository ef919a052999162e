' Represents a region with an abbreviation, a name and a country key, plus the addresses that
' point at it. Country is fetched by CountryID through the country facade and cached once found.
' Addresses queries the address facade by RegionID on every read. Save, Delete and Update only
' raise events carrying this object. CreateAddress, RemoveAddress and UpdateAddress take an
' AddressEventArgs and pass its address straight to the address facade, so they fit as handlers
' for events with that argument type.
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
    Public Class Region

        Private m_RegionID As Integer = -1
        ''' <summary>
        ''' Integer property for RegionID
        ''' </summary>
        Public Property RegionID() As Integer
            Get
                Return m_RegionID
            End Get
            Set(ByVal Value As Integer)
                m_RegionID = Value
            End Set
        End Property

        ''' <summary>
        ''' String fields start as "--" rather than Nothing, so ToString can call ToString on them
        ''' for an object made with New().
        ''' </summary>
        Private m_Abbreviation As String = "--"
        ''' <summary>
        ''' String property for Abbreviation
        ''' </summary>
        Public Property Abbreviation() As String
            Get
                Return m_Abbreviation
            End Get
            Set(ByVal Value As String)
                m_Abbreviation = Value
            End Set
        End Property

        Private m_CountryID As Integer = 0
        ''' <summary>
        ''' Integer property for CountryID
        ''' </summary>
        Public Property CountryID() As Integer
            Get
                Return m_CountryID
            End Get
            Set(ByVal Value As Integer)
                m_CountryID = Value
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


        Private m_Country As Country
        ''' <summary>
        ''' Property for Country
        ''' </summary>
        Public Property Country() As Country
            Get
                ' Loads on each cache miss. If CountryID is 0 or has no match, the field stays
                ' Nothing and every read repeats the attempt.
                If (m_Country Is Nothing) Then
                    LazyLoadCountry()
                End If
                Return m_Country
            End Get
            Set(ByVal value As Country)
                m_Country = value
            End Set
        End Property

        ''' <summary>
        ''' Holds only the last list produced or assigned. The getter rebuilds it, so a list stored
        ''' through the setter is replaced on the next read.
        ''' </summary>
        Private m_AddressProxy As List(Of Address) = Nothing
        ''' <summary>
        ''' List property for Addresses
        ''' </summary>
        Public Property Addresses() As List(Of Address)
            Get
                ' There is no caching: each read runs a fresh query filtered as [RegionID]=n, e.g.
                ' [RegionID]=3, and returns a new list. Edits to a list returned earlier are not
                ' seen again. With RegionID still -1 the query runs as [RegionID]=-1.
                Dim facade As Database.AddressFacade = New Database.AddressFacade()
                Dim whereClause As String = "[RegionID]=" + m_RegionID.ToString()
                m_AddressProxy = New List(Of Address)
                m_AddressProxy.AddRange(facade.GetAddressArrayWhere(whereClause))

                Return m_AddressProxy
            End Get
            Set(ByVal value As List(Of Address))
                m_AddressProxy = value
            End Set
        End Property

        Public Event Create As RegionEventHandler

        Public Event Remove As RegionEventHandler

        Public Event [Edit] As RegionEventHandler

        Public Sub New()
            InitializeClass()
            ' The proxy list is created in both constructors, so the field is not Nothing right
            ' after construction.
            m_AddressProxy = New List(Of Address)
        End Sub

        Public Sub New( _
            ByVal RegionID As Integer, _
            ByVal Abbreviation As String, _
            ByVal CountryID As Integer, _
            ByVal Name As String)

            m_RegionID = RegionID
            m_Abbreviation = Abbreviation
            m_CountryID = CountryID
            m_Name = Name
            m_AddressProxy = New List(Of Address)
        End Sub

        Private Sub InitializeClass()
        End Sub

        ''' <summary>
        ''' Function Save
        ''' </summary>
        Public Sub Save()
            ' Persistence depends on a Create handler; with none attached this call has no effect.
            RaiseEvent Create(Me, New RegionEventArgs(Me))
        End Sub

        ''' <summary>
        ''' Function Delete
        ''' </summary>
        Public Sub Delete()
            RaiseEvent Remove(Me, New RegionEventArgs(Me))
        End Sub

        ''' <summary>
        ''' Function Update
        ''' </summary>
        Public Sub Update()
            RaiseEvent Edit(Me, New RegionEventArgs(Me))
        End Sub

        ''' <summary>
        ''' Function CreateAddress
        ''' </summary>
        Public Sub CreateAddress(ByVal sender As Object, ByVal e As AddressEventArgs)

            Dim facade As Database.AddressFacade = New Database.AddressFacade()
            ' The sender is ignored and only e.Address is used. This code does not set the
            ' address's region to this RegionID.
            facade.InsertAddress(e.Address)

        End Sub

        ''' <summary>
        ''' Function RemoveAddress
        ''' </summary>
        Public Sub RemoveAddress(ByVal sender As Object, ByVal e As AddressEventArgs)

            Dim facade As Database.AddressFacade = New Database.AddressFacade()
            ' Deletes by AddressID alone, so the address object only has to carry its ID.
            facade.DeleteAddress(e.Address.AddressID)

        End Sub

        ''' <summary>
        ''' Function UpdateAddress
        ''' </summary>
        Public Sub UpdateAddress(ByVal sender As Object, ByVal e As AddressEventArgs)

            Dim facade As Database.AddressFacade = New Database.AddressFacade()
            facade.UpdateAddress(e.Address)

        End Sub

        ''' <summary>
        ''' Function LazyLoadCountry
        ''' </summary>
        Private Sub LazyLoadCountry()
            ' Skips the query when CountryID is 0 or negative, which covers the default 0.
            If (m_CountryID > 0) Then
                ' Extended property
                Dim facade As Database.CountryFacade = New Database.CountryFacade()
                Dim whereClause As String = "[CountryID]=" + m_CountryID.ToString()
                Dim found() As Country = facade.GetCountryArrayWhere(whereClause)
                ' Only the first match is kept. With an empty result array Country stays Nothing.
                If found.Length > 0 Then m_Country = found(0)

            End If
        End Sub

        Public Overrides Function ToString() As String
            Dim stringBuilder As System.Text.StringBuilder = New System.Text.StringBuilder()
            ' A region from New() with RegionID 3 and CountryID 1 gives
            ' RegionID=3::Abbreviation=--::CountryID=1::Name=--::. Country and Addresses are left
            ' out, so no query runs.
            stringBuilder.Append("RegionID=" + RegionID.ToString() + "::")
            stringBuilder.Append("Abbreviation=" + Abbreviation.ToString() + "::")
            stringBuilder.Append("CountryID=" + CountryID.ToString() + "::")
            stringBuilder.Append("Name=" + Name.ToString() + "::")

            Return stringBuilder.ToString()
        End Function 'ToString

    End Class 'Region

End Namespace

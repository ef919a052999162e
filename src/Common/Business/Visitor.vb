' Holds one visitor record with placeholder defaults and exposes each field as a property. Save,
' Delete and Update store nothing themselves: each raises the matching Create, Remove or Edit
' event with the instance wrapped in VisitorEventArgs, so whatever code subscribes does the
' persisting. The related Address is loaded on first read of the Address property, using
' AddressID, unless a value was already assigned.
Imports System.Text

Namespace Common.Business

	<Serializable()> _
	Public Class Visitor

#Region "Class Member Declarations"

		''' <summary>
		''' Defaults give an unsaved look: VisitorID -1, and AddressID 0, which never triggers an
		''' address lookup.
		''' </summary>
		Private m_VisitorID As Integer = -1
		Private m_AddressID As Integer = 0
		''' <summary>
		''' Now is evaluated per instance, so each default-constructed visitor is stamped with its
		''' creation time; the full constructor overwrites it.
		''' </summary>
		Private m_DateStamp As Date = Now()
		Private m_Email As String = "--"
		Private m_IsActive As Boolean = False
		Private m_Name As String = "New Member"
		Private m_Number As String = "--"
		''' <summary>
		''' Neither constructor sets this; it is filled by the Address setter or by the lazy lookup.
		''' </summary>
		Private m_Address As Address


#End Region

#Region "Constructors"

		Public Sub New()
			InitializeClass()
		End Sub

		''' <summary>
		''' This overload skips InitializeClass and leaves Address unset, so the address is looked
		''' up later from AddressID.
		''' </summary>
		Public Sub New(ByVal VisitorID As Integer, ByVal AddressID As Integer, ByVal DateStamp As Date, ByVal Email As String, ByVal IsActive As Boolean, ByVal Name As String, ByVal Number As String)
			m_VisitorID = VisitorID
			m_AddressID = AddressID
			m_DateStamp = DateStamp
			m_Email = Email
			m_IsActive = IsActive
			m_Name = Name
			m_Number = Number
		End Sub

#End Region

#Region "Public Properities"

		Public Property VisitorID() As Integer
			Get
				Return m_VisitorID
			End Get
			Set(ByVal Value As Integer)
				m_VisitorID = Value
			End Set
		End Property

		Public Property AddressID() As Integer
			Get
				Return m_AddressID
			End Get
			Set(ByVal Value As Integer)
				' Changing AddressID does not clear an already loaded Address, so the getter keeps
				' returning the earlier one.
				m_AddressID = Value
			End Set
		End Property

		Public Property DateStamp() As Date
			Get
				Return m_DateStamp
			End Get
			Set(ByVal Value As Date)
				m_DateStamp = Value
			End Set
		End Property

		Public Property Email() As String
			Get
				Return m_Email
			End Get
			Set(ByVal Value As String)
				m_Email = Value
			End Set
		End Property

		Public Property IsActive() As Boolean
			Get
				Return m_IsActive
			End Get
			Set(ByVal Value As Boolean)
				m_IsActive = Value
			End Set
		End Property

		Public Property Name() As String
			Get
				Return m_Name
			End Get
			Set(ByVal Value As String)
				m_Name = Value
			End Set
		End Property

		Public Property Number() As String
			Get
				Return m_Number
			End Get
			Set(ByVal Value As String)
				m_Number = Value
			End Set
		End Property

		Public Property Address() As Address
			Get
				' A lookup that found nothing leaves Nothing here, so each later read queries
				' again.
				If m_Address Is Nothing Then
					LazyLoadAddress()
				End If

				Return m_Address
			End Get
			Set(ByVal Value As Address)
				m_Address = Value
			End Set
		End Property


#End Region

#Region "Events"

		Public Event Create As VisitorEventHandler

		Public Event Remove As VisitorEventHandler

		Public Event Edit As VisitorEventHandler

#End Region

#Region "Private Functions"

		Private Sub InitializeClass()
		End Sub

		''' <summary>
		''' With no handler attached to Create, RaiseEvent does nothing and the call has no effect.
		''' </summary>
		Public Sub Save()
			RaiseEvent Create(Me, New VisitorEventArgs(Me))
		End Sub

		Public Sub Delete()
			RaiseEvent Remove(Me, New VisitorEventArgs(Me))
		End Sub

		Public Sub Update()
			RaiseEvent Edit(Me, New VisitorEventArgs(Me))
		End Sub

		Private Sub LazyLoadAddress()

			' Only a positive AddressID triggers a lookup. At 0 or below, Address stays Nothing
			' and every later read repeats this check. For AddressID 42 the criteria text is
			' "[AddressID]=42", and the first element of the returned array is kept. With no
			' element, Address stays Nothing.
			If m_AddressID > 0 Then
				Dim facade As New LorreRen.Database.AddressFacade
				Dim criteria As String = "[AddressID]=" & m_AddressID.ToString
				Dim found() As Address = facade.GetAddressArrayWhere(criteria)
				If found.Length > 0 Then m_Address = found(0)
			End If

		End Sub

#End Region

#Region "TOSTRING"

		''' <summary>
		''' Address is not included, so formatting never triggers a lookup; a default instance
		''' starts "VisitorID=-1::AddressID=0::".
		''' </summary>
		Public Overrides Function ToString() As String
			Dim s As New Text.StringBuilder

			s.Append("VisitorID=" & VisitorID.ToString & "::")
			s.Append("AddressID=" & AddressID.ToString & "::")
			s.Append("DateStamp=" & DateStamp.ToString & "::")
			s.Append("Email=" & Email.ToString & "::")
			s.Append("IsActive=" & IsActive.ToString & "::")
			s.Append("Name=" & Name.ToString & "::")
			s.Append("Number=" & Number.ToString & "::")

			Return s.ToString
		End Function

#End Region

	End Class

End Namespace

Imports LorreRen.Common.Business
Imports LorreRen.Database

''' <summary>
''' Each table kept through its facade. Records are compared by ToString, which lists
''' every field.
''' </summary>
Public Class FacadeTests

	' Text that needs the DAOs' quoting; a text equal to another column's name goes in beside it.
	' Keys of parents are in the 900s, apart from the records of the relation tests.
	Private Const Quoted As String = "O'Neil said ""hi"""

	Public Sub New()
		TestWeb.Start()
	End Sub

	''' <summary>
	''' Runs one facade through insert, read, update and delete; key names T's key property, which
	''' is set late-bound, and every delegate must come from the same facade so that each step sees
	''' the rows the others wrote.
	''' </summary>
	Private Sub CheckFacade(Of T)(ByVal first As T, ByVal second As T, ByVal change As Action(Of T), ByVal key As String,
			ByVal insert As Func(Of T, Integer), ByVal getOne As Func(Of Integer, T), ByVal getWhere As Func(Of String, T()),
			ByVal getTable As Func(Of String, DataTable), ByVal getAll As Func(Of List(Of T)), ByVal update As Action(Of T), ByVal delete As Action(Of Integer))
		Dim firstID As Integer = insert(first)
		Dim secondID As Integer = insert(second)
		' The assertion requires keys to be positive and to grow with each insert.
		Assert.True(firstID > 0 AndAlso secondID > firstID)
		' The inserted objects still hold the key they were built with; writing the new keys into
		' them lets their ToString text match the records read back.
		CallByName(first, key, CallType.Let, firstID)
		CallByName(second, key, CallType.Let, secondID)

		' Each reader is checked: getOne by key, then getWhere and getTable with criteria such as
		' [CountryID]=5 that must match exactly one row.
		Assert.Equal(first.ToString(), getOne(firstID).ToString())
		Assert.Equal(second.ToString(), Assert.Single(getWhere("[" & key & "]=" & secondID)).ToString())
		Dim table As DataTable = getTable("[" & key & "]=" & firstID)
		Assert.Equal(firstID, CInt(Assert.Single(table.Rows)(key)))

		' One field is changed and saved; reading the record back must show that change and no
		' other difference.
		change(first)
		update(first)
		Assert.Equal(first.ToString(), getOne(firstID).ToString())
		' getAll also returns rows from other tests in the shared database, so only Contains is
		' checked, never the count.
		Dim all As List(Of String) = getAll().ConvertAll(Function(x) x.ToString())
		Assert.Contains(first.ToString(), all)
		Assert.Contains(second.ToString(), all)

		' After the delete, getOne must return Nothing for the removed key while the second record
		' stays.
		delete(firstID)
		Assert.Null(getOne(firstID))
		all = getAll().ConvertAll(Function(x) x.ToString())
		Assert.DoesNotContain(first.ToString(), all)
		Assert.Contains(second.ToString(), all)
	End Sub

	<Fact>
	Public Sub Countries()
		Dim facade As New CountryFacade
		CheckFacade(New Country With {.Code = Quoted, .Name = "Code", .IsActive = True}, New Country With {.Code = "DE", .Name = "Germany"},
			Sub(x) x.UPSCode = "UP", "CountryID", AddressOf facade.InsertCountry, AddressOf facade.GetCountry,
			AddressOf facade.GetCountryArrayWhere, AddressOf facade.GetCountryTableWhere, AddressOf facade.GetAllCountries, AddressOf facade.UpdateCountry,
			AddressOf facade.DeleteCountry)
	End Sub

	<Fact>
	Public Sub Regions()
		Dim facade As New RegionFacade
		' The second Region leaves CountryID unset, and the change moves the first from parent 901
		' to 902.
		CheckFacade(New Region With {.Abbreviation = Quoted, .Name = "Abbreviation", .CountryID = 901}, New Region With {.Abbreviation = "BY", .Name = "Bavaria"},
			Sub(x) x.CountryID = 902, "RegionID", AddressOf facade.InsertRegion, AddressOf facade.GetRegion,
			AddressOf facade.GetRegionArrayWhere, AddressOf facade.GetRegionTableWhere, AddressOf facade.GetAllRegions, AddressOf facade.UpdateRegion,
			AddressOf facade.DeleteRegion)
	End Sub

	<Fact>
	Public Sub Addresses()
		Dim facade As New AddressFacade
		CheckFacade(New Address With {.Address1 = Quoted, .City = "PostalCode", .RegionID = 903}, New Address With {.City = "Munich"},
			Sub(x) x.Phone1 = "555", "AddressID", AddressOf facade.InsertAddress, AddressOf facade.GetAddress,
			AddressOf facade.GetAddressArrayWhere, AddressOf facade.GetAddressTableWhere, AddressOf facade.GetAllAddresses, AddressOf facade.UpdateAddress,
			AddressOf facade.DeleteAddress)
	End Sub

	<Fact>
	Public Sub Communities()
		Dim facade As New CommunityFacade
		' The date and the Extension number must also come back unchanged, as seen through
		' ToString.
		CheckFacade(New Community With {.Name = Quoted, .Motto = "Email", .Established = #5/17/1980#, .Extension = 12}, New Community With {.Name = "Choir"},
			Sub(x) x.ParentID = 4, "CommunityID", AddressOf facade.InsertCommunity, AddressOf facade.GetCommunity,
			AddressOf facade.GetCommunityArrayWhere, AddressOf facade.GetCommunityTableWhere, AddressOf facade.GetAllCommunities, AddressOf facade.UpdateCommunity,
			AddressOf facade.DeleteCommunity)
	End Sub

	<Fact>
	Public Sub Members()
		Dim facade As New MemberFacade
		' The first record sets flags to True and the change sets IsLocked, so a flag is written
		' as True both on insert and on update.
		CheckFacade(New Member With {.Name = Quoted, .Title = "Email", .BirthDate = #5/17/1980#, .IsApproved = True}, New Member With {.Name = "Ann"},
			Sub(x) x.IsLocked = True, "MemberID", AddressOf facade.InsertMember, AddressOf facade.GetMember,
			AddressOf facade.GetMemberArrayWhere, AddressOf facade.GetMemberTableWhere, AddressOf facade.GetAllMembers, AddressOf facade.UpdateMember,
			AddressOf facade.DeleteMember)
	End Sub

	<Fact>
	Public Sub MemberCommunities()
		Dim facade As New MemberCommunityFacade
		' The arguments follow Graph's order: key 0, CommunityID 901, IsLeader True and MemberID
		' 902; the change clears IsLeader.
		CheckFacade(New MemberCommunity(0, 901, True, 902), New MemberCommunity(0, 903, False, 904),
			Sub(x) x.IsLeader = False, "MemberCommunityID", AddressOf facade.InsertMemberCommunity, AddressOf facade.GetMemberCommunity,
			AddressOf facade.GetMemberCommunityArrayWhere, AddressOf facade.GetMemberCommunityTableWhere, AddressOf facade.GetAllMemberCommunities, AddressOf facade.UpdateMemberCommunity,
			AddressOf facade.DeleteMemberCommunity)
	End Sub

	<Fact>
	Public Sub Roles()
		Dim facade As New RoleFacade
		' Expiration is unset on insert and gets a date in the update.
		CheckFacade(New Role With {.Name = Quoted, .Description = "Name", .IsManager = True, .StartDate = #5/17/1980#}, New Role With {.Name = "Leader"},
			Sub(x) x.Expiration = #12/31/2030#, "RoleID", AddressOf facade.InsertRole, AddressOf facade.GetRole,
			AddressOf facade.GetRoleArrayWhere, AddressOf facade.GetRoleTableWhere, AddressOf facade.GetAllRoles, AddressOf facade.UpdateRole,
			AddressOf facade.DeleteRole)
	End Sub

	<Fact>
	Public Sub Users()
		Dim facade As New UserFacade
		' The update writes a new Name, so an UPDATE of a text field is checked as well.
		CheckFacade(New User With {.Name = Quoted}, New User With {.Name = "Ann"},
			Sub(x) x.Name = "DateStamp", "UserID", AddressOf facade.InsertUser, AddressOf facade.GetUser,
			AddressOf facade.GetUserArrayWhere, AddressOf facade.GetUserTableWhere, AddressOf facade.GetAllUsers, AddressOf facade.UpdateUser,
			AddressOf facade.DeleteUser)
	End Sub

	<Fact>
	Public Sub UserInRoles()
		Dim facade As New UserInRoleFacade
		' Key 0, RoleID 901 and UserID 902, in Graph's order; the change sets RoleID to 905.
		CheckFacade(New UserInRole(0, 901, 902), New UserInRole(0, 903, 904),
			Sub(x) x.RoleID = 905, "UserInRoleID", AddressOf facade.InsertUserInRole, AddressOf facade.GetUserInRole,
			AddressOf facade.GetUserInRoleArrayWhere, AddressOf facade.GetUserInRoleTableWhere, AddressOf facade.GetAllUserInRoles, AddressOf facade.UpdateUserInRole,
			AddressOf facade.DeleteUserInRole)
	End Sub

	<Fact>
	Public Sub Visitors()
		Dim facade As New VisitorFacade
		' The change gives the first visitor AddressID 905.
		CheckFacade(New Visitor With {.Name = Quoted, .Email = "Number", .IsActive = True}, New Visitor With {.Name = "Bob"},
			Sub(x) x.AddressID = 905, "VisitorID", AddressOf facade.InsertVisitor, AddressOf facade.GetVisitor,
			AddressOf facade.GetVisitorArrayWhere, AddressOf facade.GetVisitorTableWhere, AddressOf facade.GetAllVisitors, AddressOf facade.UpdateVisitor,
			AddressOf facade.DeleteVisitor)
	End Sub

End Class

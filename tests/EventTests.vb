Imports LorreRen.Common.Business
Imports LorreRen.Database

''' <summary>
''' A child saved, updated and deleted through its events, with a parent's handlers
''' attached.
''' </summary>
Public Class EventTests

	Public Sub New()
		TestWeb.Start()
	End Sub

	''' <summary>
	''' Save must store the child where before finds it; after change and Update, after finds it
	''' instead; Delete must remove it.
	''' </summary>
	Private Sub CheckEvents(ByVal child As Object, ByVal key As String, ByVal before As String, ByVal after As String, ByVal change As Action, ByVal getTable As Func(Of String, DataTable))
		' child is typed Object, so Save, Update and Delete are late-bound calls; the checks read
		' the table through the facade, so they hold whichever of the child or the parent's
		' handlers writes the row.
		child.Save()
		' Save must leave exactly one row matching before; that row's key is written into the
		' child with CallByName, so Update and Delete work on the stored row and not on the key
		' the child was built with.
		Dim id As Integer = CInt(Assert.Single(getTable(before).Rows)(key))
		CallByName(child, key, CallType.Let, id)
		' After the change, Update must move the row from before to after: before then finds
		' nothing and after finds one row.
		change()
		child.Update()
		Assert.Empty(getTable(before).Rows)
		Assert.Single(getTable(after).Rows)
		child.Delete()
		' After Delete, no row may still hold the saved key.
		Assert.Empty(getTable("[" & key & "]=" & id).Rows)
	End Sub

	<Fact>
	Public Sub CountryKeepsRegions()
		' The Country parent is new and never saved; only its handlers are used.
		Dim country As New Country, region As New Region With {.Name = "Evt Region"}
		AddHandler region.Create, AddressOf country.CreateRegion
		AddHandler region.Edit, AddressOf country.UpdateRegion
		AddHandler region.Remove, AddressOf country.RemoveRegion
		' These Name values occur only in this test, so the before and after criteria can find
		' only this child's row.
		CheckEvents(region, "RegionID", "[Name]=""Evt Region""", "[Name]=""Evt Region 2""", Sub() region.Name = "Evt Region 2", AddressOf New RegionFacade().GetRegionTableWhere)
	End Sub

	<Fact>
	Public Sub RegionKeepsAddresses()
		Dim region As New Region, address As New Address With {.City = "Evt City"}
		AddHandler address.Create, AddressOf region.CreateAddress
		AddHandler address.Edit, AddressOf region.UpdateAddress
		AddHandler address.Remove, AddressOf region.RemoveAddress
		CheckEvents(address, "AddressID", "[City]=""Evt City""", "[City]=""Evt City 2""", Sub() address.City = "Evt City 2", AddressOf New AddressFacade().GetAddressTableWhere)
	End Sub

	<Fact>
	Public Sub AddressKeepsCommunitiesAndMembers()
		Dim address As New Address, community As New Community With {.Name = "Evt Community"}, member As New Member With {.Name = "Evt Member"}
		AddHandler community.Create, AddressOf address.CreateCommunity
		AddHandler community.Edit, AddressOf address.UpdateCommunity
		AddHandler community.Remove, AddressOf address.RemoveCommunity
		CheckEvents(community, "CommunityID", "[Name]=""Evt Community""", "[Name]=""Evt Community 2""", Sub() community.Name = "Evt Community 2", AddressOf New CommunityFacade().GetCommunityTableWhere)
		AddHandler member.Create, AddressOf address.CreateMember
		AddHandler member.Edit, AddressOf address.UpdateMember
		AddHandler member.Remove, AddressOf address.RemoveMember
		CheckEvents(member, "MemberID", "[Name]=""Evt Member""", "[Name]=""Evt Member 2""", Sub() member.Name = "Evt Member 2", AddressOf New MemberFacade().GetMemberTableWhere)
	End Sub

	<Fact>
	Public Sub CommunityKeepsMemberCommunitiesAndRoles()
		' As in Graph, the MemberCommunity constructor takes key, CommunityID, IsLeader and
		' MemberID, so this record has CommunityID 7101.
		Dim community As New Community, membership As New MemberCommunity(0, 7101, False, 0), role As New Role With {.Name = "Evt Role"}
		AddHandler membership.Create, AddressOf community.CreateMemberCommunity
		AddHandler membership.Edit, AddressOf community.UpdateMemberCommunity
		AddHandler membership.Remove, AddressOf community.RemoveMemberCommunity
		' Each test in this class uses its own pair of keys in the 7000s, so one test's criteria
		' do not match another test's rows.
		CheckEvents(membership, "MemberCommunityID", "[CommunityID]=7101", "[CommunityID]=7102", Sub() membership.CommunityID = 7102, AddressOf New MemberCommunityFacade().GetMemberCommunityTableWhere)
		AddHandler role.Create, AddressOf community.CreateRole
		AddHandler role.Edit, AddressOf community.UpdateRole
		AddHandler role.Remove, AddressOf community.RemoveRole
		' The second child goes through the same check with the same parent, whose handlers for
		' the first child stay attached.
		CheckEvents(role, "RoleID", "[Name]=""Evt Role""", "[Name]=""Evt Role 2""", Sub() role.Name = "Evt Role 2", AddressOf New RoleFacade().GetRoleTableWhere)
	End Sub

	<Fact>
	Public Sub MemberKeepsMemberCommunities()
		' MemberID 7201 is the last constructor argument, as in Graph.
		Dim member As New Member, membership As New MemberCommunity(0, 0, False, 7201)
		AddHandler membership.Create, AddressOf member.CreateMemberCommunity
		AddHandler membership.Edit, AddressOf member.UpdateMemberCommunity
		AddHandler membership.Remove, AddressOf member.RemoveMemberCommunity
		CheckEvents(membership, "MemberCommunityID", "[MemberID]=7201", "[MemberID]=7202", Sub() membership.MemberID = 7202, AddressOf New MemberCommunityFacade().GetMemberCommunityTableWhere)
	End Sub

	<Fact>
	Public Sub RoleKeepsUserInRoles()
		' As in Graph, UserInRole takes key, RoleID and UserID, so this record has RoleID 7301.
		Dim role As New Role, userInRole As New UserInRole(0, 7301, 0)
		AddHandler userInRole.Create, AddressOf role.CreateUserInRole
		AddHandler userInRole.Edit, AddressOf role.UpdateUserInRole
		AddHandler userInRole.Remove, AddressOf role.RemoveUserInRole
		CheckEvents(userInRole, "UserInRoleID", "[RoleID]=7301", "[RoleID]=7302", Sub() userInRole.RoleID = 7302, AddressOf New UserInRoleFacade().GetUserInRoleTableWhere)
	End Sub

	<Fact>
	Public Sub UserKeepsMembersAndUserInRoles()
		' This UserInRole has UserID 7401, and the member's name differs from the names in the
		' other tests, so each set of criteria finds only its own row.
		Dim user As New User, member As New Member With {.Name = "Evt User Member"}, userInRole As New UserInRole(0, 0, 7401)
		AddHandler member.Create, AddressOf user.CreateMember
		AddHandler member.Edit, AddressOf user.UpdateMember
		AddHandler member.Remove, AddressOf user.RemoveMember
		CheckEvents(member, "MemberID", "[Name]=""Evt User Member""", "[Name]=""Evt User Member 2""", Sub() member.Name = "Evt User Member 2", AddressOf New MemberFacade().GetMemberTableWhere)
		AddHandler userInRole.Create, AddressOf user.CreateUserInRole
		AddHandler userInRole.Edit, AddressOf user.UpdateUserInRole
		AddHandler userInRole.Remove, AddressOf user.RemoveUserInRole
		CheckEvents(userInRole, "UserInRoleID", "[UserID]=7401", "[UserID]=7402", Sub() userInRole.UserID = 7402, AddressOf New UserInRoleFacade().GetUserInRoleTableWhere)
	End Sub

End Class

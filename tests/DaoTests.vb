Imports LorreRen.Common.Business
Imports LorreRen.Database
Imports LorreRen.Database.Access

''' <summary>
''' DAO-level calls.
''' </summary>
Public Class DaoTests

	''' <summary>
	''' Uses the one database that TestWeb.Start sets up, shared with every other test class.
	''' </summary>
	Public Sub New()
		TestWeb.Start()
	End Sub

	<Fact>
	Public Sub DeleteWhereRemovesOnlyTheMatchingRows()
		Dim facade As New CountryFacade
		' One KEEP row and two GONE rows, so DeleteWhere must remove several rows yet spare the
		' one its criteria do not match.
		Dim keep As Integer = facade.InsertCountry(New Country With {.Code = "KEEP"})
		For i As Integer = 1 To 2
			facade.InsertCountry(New Country With {.Code = "GONE"})
		Next

		' Call is needed to invoke a method on a New expression as a statement.
		Call New CountryDAO().DeleteWhere("[Code]=""GONE""")

		Assert.Empty(facade.GetCountryArrayWhere("[Code]=""GONE"""))
		Assert.Equal("KEEP", facade.GetCountry(keep).Code)
	End Sub

	<Fact>
	Public Sub ChildListsHoldTheChildrenOfTheRecord()
		' The parents below are built with nothing but their key, which is all the child lists are
		' given to find their rows.
		Dim g As New Graph
		Dim address As New Address With {.AddressID = g.AddressID}
		Dim community As New Community With {.CommunityID = g.CommunityID}
		Dim user As New User With {.UserID = g.UserID}

		' Records compared by ToString must match in every field; the checks that read only a key
		' compare that key alone.
		Assert.Equal(New CommunityFacade().GetCommunity(g.CommunityID).ToString(), Assert.Single(New AddressDAO().GetCommunities(address)).ToString())
		Assert.Equal(New MemberFacade().GetMember(g.MemberID).ToString(), Assert.Single(New AddressDAO().GetMembers(address)).ToString())
		Assert.Equal(New MemberCommunityFacade().GetMemberCommunity(g.MemberCommunityID).ToString(), Assert.Single(New CommunityDAO().GetMemberCommunities(community)).ToString())
		Assert.Equal(New RoleFacade().GetRole(g.RoleID).ToString(), Assert.Single(New CommunityDAO().GetRoles(community)).ToString())
		Assert.Equal(New RegionFacade().GetRegion(g.RegionID).ToString(), Assert.Single(New CountryDAO().GetRegions(New Country With {.CountryID = g.CountryID})).ToString())
		Assert.Equal(g.MemberCommunityID, Assert.Single(New MemberDAO().GetMemberCommunities(New Member With {.MemberID = g.MemberID})).MemberCommunityID)
		Assert.Equal(New AddressFacade().GetAddress(g.AddressID).ToString(), Assert.Single(New RegionDAO().GetAddresses(New Region With {.RegionID = g.RegionID})).ToString())
		Assert.Equal(New UserInRoleFacade().GetUserInRole(g.UserInRoleID).ToString(), Assert.Single(New RoleDAO().GetUserInRoles(New Role With {.RoleID = g.RoleID})).ToString())
		Assert.Equal(g.MemberID, Assert.Single(New UserDAO().GetMembers(user)).MemberID)
		Assert.Equal(g.UserInRoleID, Assert.Single(New UserDAO().GetUserInRoles(user)).UserInRoleID)
	End Sub

End Class

Imports LorreRen.Common.Business
Imports LorreRen.Database

''' <summary>
''' Lazy parents and child lists of the business objects.
''' </summary>
Public Class RelationTests

	<Fact>
	Public Sub WalksEveryParentAndChildList()
		' Graph inserts new records with new keys, and the checks expect each of its parents to
		' have a single child of each kind.
		Dim g As New Graph

		' The Address is read back through its facade, and every parent and list after it is
		' reached from this object alone.
		Dim address As Address = New AddressFacade().GetAddress(g.AddressID)
		Assert.Equal("Shire", address.Region.Name)
		Assert.Equal("Land", address.Region.Country.Name)
		' Walking up to the Country and back down must return Graph's own region and address.
		Assert.Equal(g.RegionID, Assert.Single(address.Region.Country.Regions).RegionID)
		Assert.Equal(g.AddressID, Assert.Single(address.Region.Addresses).AddressID)

		Dim community As Community = Assert.Single(address.Communities)
		Assert.Equal("Choir", community.Name)
		Assert.Equal("Hobbiton", community.Address.City)
		Dim member As Member = Assert.Single(address.Members)
		Assert.Equal("Ann", member.Name)
		Assert.Equal("Hobbiton", member.Address.City)
		' The user is named ann and the member Ann, so the name ann shows that the User record was
		' loaded, not the Member.
		Assert.Equal("ann", member.User.Name)

		Dim membership As MemberCommunity = Assert.Single(member.MemberCommunities)
		Assert.Equal(g.MemberCommunityID, Assert.Single(community.MemberCommunities).MemberCommunityID)
		Assert.Equal("Choir", membership.Community.Name)
		Assert.Equal("Ann", membership.Member.Name)

		Dim role As Role = Assert.Single(community.Roles)
		Assert.Equal("Choir", role.Community.Name)
		Dim userInRole As UserInRole = Assert.Single(role.UserInRoles)
		Assert.Equal("Leader", userInRole.Role.Name)
		Assert.Equal("ann", userInRole.User.Name)
		Assert.Equal(g.MemberID, Assert.Single(member.User.Members).MemberID)
		Assert.Equal(g.UserInRoleID, Assert.Single(member.User.UserInRoles).UserInRoleID)

		Assert.Equal("Hobbiton", New VisitorFacade().GetVisitor(g.VisitorID).Address.City)
	End Sub

	<Fact>
	Public Sub ParentStaysNothingWhileItsKeyFindsNoRow()
		' An object whose parent key is left at its default has no parent row, and the parent must
		' be Nothing rather than an empty object.
		Assert.Null(New Address().Region)
		Assert.Null(New Region().Country)
		Assert.Null(New Community().Address)
		Assert.Null(New Member().Address)
		Assert.Null(New Member().User)
		Assert.Null(New MemberCommunity().Community)
		Assert.Null(New MemberCommunity().Member)
		Assert.Null(New Role().Community)
		Assert.Null(New UserInRole().Role)
		Assert.Null(New UserInRole().User)
		Assert.Null(New Visitor().Address)
		' A key that no row holds gives Nothing as well.
		Assert.Null(New Visitor With {.AddressID = Integer.MaxValue}.Address)
	End Sub

End Class

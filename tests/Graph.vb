Imports LorreRen.Common.Business
Imports LorreRen.Database

''' <summary>
''' One record of each table, joined through the facades: Country > Region > Address > Community
''' and Member (with a User) > MemberCommunity, Community > Role > UserInRole (with the User),
''' and a Visitor at the Address.
''' </summary>
Public Class Graph

	Public CountryID, RegionID, AddressID, CommunityID, UserID, MemberID, MemberCommunityID, RoleID, UserInRoleID, VisitorID As Integer

	Public Sub New()
		TestWeb.Start()
		CountryID = New CountryFacade().InsertCountry(New Country With {.Name = "Land"})
		RegionID = New RegionFacade().InsertRegion(New Region With {.CountryID = CountryID, .Name = "Shire"})
		AddressID = New AddressFacade().InsertAddress(New Address With {.RegionID = RegionID, .City = "Hobbiton"})
		CommunityID = New CommunityFacade().InsertCommunity(New Community With {.AddressID = AddressID, .Name = "Choir"})
		UserID = New UserFacade().InsertUser(New User With {.Name = "ann"})
		MemberID = New MemberFacade().InsertMember(New Member With {.AddressID = AddressID, .UserID = UserID, .Name = "Ann"})
		MemberCommunityID = New MemberCommunityFacade().InsertMemberCommunity(New MemberCommunity(0, CommunityID, True, MemberID))
		RoleID = New RoleFacade().InsertRole(New Role With {.CommunityID = CommunityID, .Name = "Leader"})
		UserInRoleID = New UserInRoleFacade().InsertUserInRole(New UserInRole(0, RoleID, UserID))
		VisitorID = New VisitorFacade().InsertVisitor(New Visitor With {.AddressID = AddressID, .Name = "Bob"})
	End Sub

End Class

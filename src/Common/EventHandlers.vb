' Declares delegates whose handlers get the sender and one business object directly rather than
' wrapped in an EventArgs class, one delegate for each of the ten entity types.
Imports LorreRen.Common.Business

Namespace Common
''' <summary>
''' Unlike AddressEventHandler, a handler of this type gets the Address itself instead of an
''' AddressEventArgs whose Address property it could replace.
''' </summary>
Public Delegate Sub OneAddressEventHandler(ByVal sender As Object, ByVal biz As Address)
Public Delegate Sub OneCommunityEventHandler(ByVal sender As Object, ByVal biz As Community)
Public Delegate Sub OneCountryEventHandler(ByVal sender As Object, ByVal biz As Country)
Public Delegate Sub OneMemberCommunityEventHandler(ByVal sender As Object, ByVal biz As MemberCommunity)
Public Delegate Sub OneMemberEventHandler(ByVal sender As Object, ByVal biz As Member)
Public Delegate Sub OneRegionEventHandler(ByVal sender As Object, ByVal biz As Region)
Public Delegate Sub OneRoleEventHandler(ByVal sender As Object, ByVal biz As Role)
Public Delegate Sub OneUserEventHandler(ByVal sender As Object, ByVal biz As User)
Public Delegate Sub OneUserInRoleEventHandler(ByVal sender As Object, ByVal biz As UserInRole)
Public Delegate Sub OneVisitorEventHandler(ByVal sender As Object, ByVal biz As Visitor)
End Namespace

Imports LorreRen.Common.Business
Imports LorreRen.Database

''' <summary>
''' Columns names criteria text (the ...Column form) and DataRow fields (the bare form).
''' </summary>
Public Class ColumnsTests

	<Fact>
	Public Sub NamesCriteriaAndRowFields()
		TestWeb.Start()
		Dim facade As New MemberFacade
		Dim id As Integer = facade.InsertMember(New Member With {.Name = "Columned", .Email = "c@example.org"})
		facade.InsertMember(New Member With {.Name = "Other"})

		Dim row As DataRow = Assert.Single(facade.GetMemberTableWhere(Columns.Member.NameColumn & "=""Columned""").Rows)
		Assert.Equal(id, CInt(row(Columns.Member.MemberID)))
		Assert.Equal("c@example.org", row(Columns.Member.Email))
	End Sub

End Class

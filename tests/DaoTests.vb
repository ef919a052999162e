Imports LorreRen.Common.Business
Imports LorreRen.Database
Imports LorreRen.Database.Access

''' <summary>
''' Job 17: DAO-level calls.
''' </summary>
Public Class DaoTests

	Public Sub New()
		TestWeb.Start()
	End Sub

	<Fact>
	Public Sub DeleteWhereRemovesOnlyTheMatchingRows()
		Dim facade As New CountryFacade
		Dim keep As Integer = facade.InsertCountry(New Country With {.Code = "KEEP"})
		For i As Integer = 1 To 2
			facade.InsertCountry(New Country With {.Code = "GONE"})
		Next

		Call New CountryDAO().DeleteWhere("[Code]=""GONE""")

		Assert.Empty(facade.GetCountryArrayWhere("[Code]=""GONE"""))
		Assert.Equal("KEEP", facade.GetCountry(keep).Code)
	End Sub

End Class

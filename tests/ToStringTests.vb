Imports LorreRen.Common.Business
Imports LorreRen.Database

''' <summary>
''' A record's ToString text.
''' </summary>
Public Class ToStringTests

	<Fact>
	Public Sub ListsEveryFieldOfARecordReadBack()
		TestWeb.Start()
		Dim facade As New RegionFacade
		Dim id As Integer = facade.InsertRegion(New Region With {.Abbreviation = "AB", .CountryID = 902, .Name = "Sample"})
		' The text lists each field as Name=Value followed by ::, starting with the key, with ::
		' after the last field too.
		Assert.Equal("RegionID=" & id & "::Abbreviation=AB::CountryID=902::Name=Sample::", facade.GetRegion(id).ToString())
	End Sub

End Class

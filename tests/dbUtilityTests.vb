Imports LorreRen.Database

Public Class dbUtilityTests

	<Fact>
	Public Sub MissingValuesGetTheirDefaultsAndValidValuesConvert()
		' Nothing and DBNull.Value give the same defaults: 0, an empty string, 1 January 1918 and
		' False.
		For Each missing As Object In {Nothing, DBNull.Value}
			Assert.Equal(0.0, dbUtility.NullToZero(missing))
			Assert.Equal("", dbUtility.NullToString(missing))
			Assert.Equal(New DateTime(1918, 1, 1), dbUtility.NullToDate(missing))
			Assert.False(dbUtility.NullToBool(missing))
		Next
		' For Guid, the two missing values give different results.
		Assert.NotEqual(dbUtility.NullToGuid(Nothing), dbUtility.NullToGuid(DBNull.Value))

		Dim id As Guid = Guid.NewGuid()
		Assert.Equal(12.5, dbUtility.NullToZero("12.5"))
		Assert.Equal("5", dbUtility.NullToString(5))
		Assert.Equal(New DateTime(1980, 5, 17), dbUtility.NullToDate("1980-05-17"))
		Assert.True(dbUtility.NullToBool("True"))
		' Numbers convert too: 2 gives True.
		Assert.True(dbUtility.NullToBool(2))
		Assert.Equal(id, dbUtility.NullToGuid(id))
	End Sub

	<Fact>
	Public Sub RejectedValuesGiveTheDefaultOrThrow()
		' Text that does not parse falls back to the default for numbers and dates, but NullToBool
		' throws FormatException and NullToGuid rejects a Guid's string form with
		' InvalidCastException.
		Assert.Equal(0.0, dbUtility.NullToZero("abc"))
		Assert.Equal(New DateTime(1918, 1, 1), dbUtility.NullToDate("abc"))
		Assert.Throws(Of FormatException)(Function() dbUtility.NullToBool("yes"))
		Assert.Throws(Of InvalidCastException)(Function() dbUtility.NullToGuid(Guid.NewGuid().ToString()))
	End Sub

End Class

Imports LorreRen.Database.Access

''' <summary>
''' Job 13: SQL run directly through AccessDb and the factory.
''' </summary>
Public Class AccessDbTests

	Public Sub New()
		TestWeb.Start()
	End Sub

	<Fact>
	Public Sub RunsSqlDirectly()
		AccessDb.Insert("INSERT INTO [Users] ([Name]) VALUES (""Direct"")")
		Dim id As Long = AccessDb.Insert("INSERT INTO [Users] ([Name]) VALUES (""Direct"")", True)
		Assert.Equal(id, CLng(AccessDb.GetScalar("SELECT MAX([UserID]) FROM [Users]")))

		Assert.Equal(2, AccessDb.Update("UPDATE [Users] SET [Name]=""Direct 2"" WHERE [Name]=""Direct"""))
		Assert.Equal(2L, CLng(AccessDb.GetScalar("SELECT COUNT(*) FROM [Users] WHERE [Name]=""Direct 2""")))
		Assert.Equal(id, CLng(AccessDb.GetDataRow("SELECT * FROM [Users] WHERE [UserID]=" & id)("UserID")))
		Assert.Equal(2, AccessDb.GetDataSet("SELECT * FROM [Users] WHERE [Name]=""Direct 2""").Tables(0).Rows.Count)

		Dim factory As DbSingletonFactoryOleDb = DbSingletonFactoryOleDb.Instance
		Dim connection As IDbConnection = factory.CreateConnection()
		connection.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & TestWeb.DatabaseFile
		Dim command As IDbCommand = factory.CreateCommand()
		command.Connection = connection
		command.CommandText = "SELECT [Name] FROM [Users] WHERE [UserID]=" & id
		connection.Open()
		Using reader As IDataReader = factory.CreateDataReader(command)
			Assert.True(reader.Read())
			Assert.Equal("Direct 2", reader.GetString(0))
		End Using
		connection.Close()
	End Sub

	<Fact>
	Public Sub NoKeyAndNoRowGiveTheirDefaults()
		Assert.Equal(-1L, AccessDb.Insert("INSERT INTO [Users] ([Name]) VALUES (""No key"")", False))
		Assert.Null(AccessDb.GetDataRow("SELECT * FROM [Users] WHERE [UserID]=-5"))
		Assert.Null(AccessDb.GetScalar("SELECT [Name] FROM [Users] WHERE [UserID]=-5"))
	End Sub

End Class

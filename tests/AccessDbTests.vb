Imports LorreRen.Database.Access

''' <summary>
''' SQL run directly through AccessDb and the factory.
''' </summary>
Public Class AccessDbTests

	''' <summary>
	''' xUnit makes a new instance for each test, but TestWeb.Start does its work only once, so
	''' every test shares one database and sees the rows that earlier tests left.
	''' </summary>
	Public Sub New()
		TestWeb.Start()
	End Sub

	<Fact>
	Public Sub RunsSqlDirectly()
		AccessDb.Insert("INSERT INTO [Users] ([Name]) VALUES (""Direct"")")
		' With True, Insert returns the new key, which the next line expects to be the highest
		' UserID.
		Dim id As Long = AccessDb.Insert("INSERT INTO [Users] ([Name]) VALUES (""Direct"")", True)
		Assert.Equal(id, CLng(AccessDb.GetScalar("SELECT MAX([UserID]) FROM [Users]")))

		Assert.Equal(2, AccessDb.Update("UPDATE [Users] SET [Name]=""Direct 2"" WHERE [Name]=""Direct"""))
		Assert.Equal(2L, CLng(AccessDb.GetScalar("SELECT COUNT(*) FROM [Users] WHERE [Name]=""Direct 2""")))
		Assert.Equal(id, CLng(AccessDb.GetDataRow("SELECT * FROM [Users] WHERE [UserID]=" & id)("UserID")))
		Assert.Equal(2, AccessDb.GetDataSet("SELECT * FROM [Users] WHERE [Name]=""Direct 2""").Tables(0).Rows.Count)

		' The connection must be open before the reader is made, and it is closed only after the
		' reader is disposed.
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
		' With False, Insert returns -1 instead of a key; no UserID is -5, so both lookups give
		' Nothing.
		Assert.Equal(-1L, AccessDb.Insert("INSERT INTO [Users] ([Name]) VALUES (""No key"")", False))
		Assert.Null(AccessDb.GetDataRow("SELECT * FROM [Users] WHERE [UserID]=-5"))
		Assert.Null(AccessDb.GetScalar("SELECT [Name] FROM [Users] WHERE [UserID]=-5"))
	End Sub

	<Fact>
	Public Sub FailedSqlLeavesNoConnectionOpen()
		' Connections that only wait for the garbage collector are closed first.
		GC.Collect() : GC.WaitForPendingFinalizers()
		' Each call below fails on a missing column; an unchanged handle count shows that each
		' failing call closed its connection.
		Dim open As Integer = DatabaseHandles()
		Assert.ThrowsAny(Of Exception)(Function() AccessDb.Update("UPDATE [Users] SET [Missing]=1"))
		Assert.ThrowsAny(Of Exception)(Function() AccessDb.Insert("INSERT INTO [Users] ([Missing]) VALUES (1)", True))
		Assert.ThrowsAny(Of Exception)(Function() AccessDb.GetScalar("SELECT [Missing] FROM [Users]"))
		Assert.Equal(open, DatabaseHandles())
	End Sub

	' The process's open file handles on the database file.
	Private Shared Function DatabaseHandles() As Integer
		' Counts through /proc/self/fd, so this works only on systems that provide that directory,
		' such as Linux.
		Return Array.FindAll(IO.Directory.GetFiles("/proc/self/fd"), Function(fd) Mono.Unix.UnixPath.TryReadLink(fd) = TestWeb.DatabaseFile).Length
	End Function

End Class

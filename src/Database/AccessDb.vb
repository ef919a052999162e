' Runs SQL text against an Access database through OleDb objects made by a single shared factory.
' The shared constructor builds the connection string once, on first use of AccessDb, pointing it
' at the file's full path under App_Data. Every call opens its own connection and closes it before
' returning. GetDataTable and GetDataRow narrow the result of GetDataSet.
Imports System.Data.OleDb
Imports System.Web

Namespace Database.Access

#Region "AccessDb"

	Public Class AccessDb
		Private Shared ConnectionString As String = ""

		Private Shared factory As DbSingletonFactoryOleDb = Nothing

		Shared Sub New()
			InitializeClass()
		End Sub

		Private Shared Sub InitializeClass()

			' HttpContext.Current exists only during a web request, so the first use of AccessDb
			' must happen inside one.
			Dim folder As String = HttpContext.Current.Server.MapPath("~/App_Data/")
			Dim dbName As String = "dbMembers.mdb"
			' The case-sensitive Replace turns "Data Source=dbMembers.mdb" into "Data Source="
			' followed by the App_Data path and "dbMembers.mdb"; a string without that name stays
			' unchanged.
			ConnectionString = My.Settings.OleDbConnectionString.Replace(dbName, folder & dbName)

			factory = DbSingletonFactoryOleDb.Instance

		End Sub

		''' <summary>
		''' Returns the row count from ExecuteNonQuery. The Finally block closes the connection even
		''' when the statement throws.
		''' </summary>
		Public Shared Function Update(ByVal sql As String) As Integer

			Dim connection As IDbConnection = factory.CreateConnection
			connection.ConnectionString = ConnectionString

			Dim command As IDbCommand = factory.CreateCommand
			command.Connection = connection

			Dim numRows As Integer = 0

			command.CommandText = sql
			connection.Open()
			Try
				numRows = command.ExecuteNonQuery
			Finally
				connection.Close()
				connection.Dispose()
			End Try

			Return numRows
		End Function

		''' <summary>
		''' Runs the statement without asking for a new key and discards the -1 result.
		''' </summary>
		Public Shared Sub Insert(ByVal sql As String)
			Insert(sql, False)
		End Sub

		Public Shared Function Insert(ByVal sql As String, ByVal GetID As Boolean) As Long
			Dim connection As IDbConnection
			Dim command As IDbCommand
			Dim id As Long = -1

			connection = factory.CreateConnection
			connection.ConnectionString = ConnectionString

			command = factory.CreateCommand
			command.Connection = connection
			command.CommandText = sql

			connection.Open()
			Try
				command.ExecuteNonQuery()

				If GetID Then
					command.CommandText = "SELECT @@IDENTITY"
					id = CLng(command.ExecuteScalar)
				End If
			Finally
				connection.Close()
				connection.Dispose()
			End Try

			Return id
		End Function

		Public Shared Function GetDataSet(ByVal sql As String) As DataSet
			Dim connection As IDbConnection = factory.CreateConnection
			connection.ConnectionString = ConnectionString

			Dim command As IDbCommand = factory.CreateCommand
			command.Connection = connection
			command.CommandText = sql

			Dim adapter As IDbDataAdapter = factory.CreateDataAdapter
			adapter.SelectCommand = command

			Dim ds As DataSet = New DataSet
			' Fill opens the closed connection itself and closes it again, so no Open call is
			' needed here.
			adapter.Fill(ds)

			connection.Close()
			connection.Dispose()

			Return ds
		End Function

		Public Shared Function GetDataTable(ByVal sql As String) As DataTable

			' Only the first result table is returned.
			Return GetDataSet(sql).Tables(0)

		End Function

		Public Shared Function GetDataRow(ByVal sql As String) As DataRow

			Dim dt As DataTable = GetDataTable(sql)
			' A query with no rows gives Nothing, which callers have to check.
			If dt.Rows.Count > 0 Then
				Return dt.Rows(0)
			Else
				Return Nothing
			End If

		End Function

		''' <summary>
		''' Gives the first column of the first row, or Nothing when the query returns no rows.
		''' </summary>
		Public Shared Function GetScalar(ByVal sql As String) As Object
			Dim connection As IDbConnection
			Dim command As IDbCommand

			connection = factory.CreateConnection
			connection.ConnectionString = ConnectionString

			command = factory.CreateCommand
			command.Connection = connection
			command.CommandText = sql

			connection.Open()
			Dim obj As Object = Nothing
			Try
				obj = command.ExecuteScalar()
			Finally
				connection.Close()
				connection.Dispose()
			End Try

			Return obj
		End Function

	End Class

#End Region

#Region "DbSingletonFactoryOleDB"

	''' <summary>
	''' Holds no state; the shared field creates the one instance, and each method returns a new
	''' OleDb object.
	''' </summary>
	Public Class DbSingletonFactoryOleDb

		' Private constructors force the instance to be used below.
		Private Shared _instance As DbSingletonFactoryOleDb = New DbSingletonFactoryOleDb

		Private Sub New()
			InitializeClass()
		End Sub

		Private Sub InitializeClass()
		End Sub

		Public Shared ReadOnly Property Instance() As DbSingletonFactoryOleDb
			Get
				Return _instance
			End Get
		End Property

		Public Function CreateConnection() As IDbConnection
			Return New OleDb.OleDbConnection
		End Function

		Public Function CreateCommand() As IDbCommand
			Return New OleDb.OleDbCommand
		End Function

		Public Function CreateDataReader(ByVal command As IDbCommand) As IDataReader
			' Any command that is not an OleDbCommand fails this cast with InvalidCastException.
			Dim cmd As OleDb.OleDbCommand = CType(command, OleDb.OleDbCommand)
			Return cmd.ExecuteReader()
		End Function

		Public Function CreateDataAdapter() As IDbDataAdapter
			Return New OleDb.OleDbDataAdapter
		End Function

	End Class

#End Region

End Namespace

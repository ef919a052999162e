' Stand-in for the Jet OLE DB provider (Microsoft.Jet.OLEDB.4.0), which exists on Windows only.
' The three OleDb classes that AccessDb creates hand on to SQLite through Mono.Data.Sqlite: the
' connection opens the file named by the connection string's Data Source, and the command turns
' the Jet SQL that the DAOs write into SQLite's.
Imports System.Text.RegularExpressions

Namespace OleDb

	Public Class OleDbConnection
		Inherits DbConnection

		Friend Inner As New SqliteConnection

		Public Overrides Property ConnectionString As String
			Get
				Return Inner.ConnectionString
			End Get
			Set(ByVal value As String)
				' SQLite reads Data Source and passes over the Jet Provider key.
				Inner.ConnectionString = value
			End Set
		End Property

		Public Overrides ReadOnly Property Database As String
			Get
				Return Inner.Database
			End Get
		End Property

		Public Overrides ReadOnly Property DataSource As String
			Get
				Return Inner.DataSource
			End Get
		End Property

		Public Overrides ReadOnly Property ServerVersion As String
			Get
				Return Inner.ServerVersion
			End Get
		End Property

		Public Overrides ReadOnly Property State As ConnectionState
			Get
				Return Inner.State
			End Get
		End Property

		Public Overrides Sub ChangeDatabase(ByVal databaseName As String)
			Inner.ChangeDatabase(databaseName)
		End Sub

		Public Overrides Sub Open()
			Inner.Open()
		End Sub

		Public Overrides Sub Close()
			Inner.Close()
		End Sub

		Protected Overrides Function BeginDbTransaction(ByVal isolationLevel As IsolationLevel) As DbTransaction
			Return Inner.BeginTransaction(isolationLevel)
		End Function

		Protected Overrides Function CreateDbCommand() As DbCommand
			Return New OleDbCommand With {.Connection = Me}
		End Function

	End Class

	Public Class OleDbCommand
		Inherits DbCommand

		Friend Inner As New SqliteCommand
		Private m_Connection As OleDbConnection
		Private m_CommandText As String = ""

		' A text literal in double quotes, with "" inside; literals in single quotes and names in
		' brackets are matched only to be passed over.
		Private Shared ReadOnly Literal As New Regex("'(?:[^']|'')*'|\[[^\]]*\]|""((?:[^""]|"""")*)""")

		''' <summary>
		''' Jet reads "text" as a literal where SQLite reads a column of that name, so it becomes
		''' 'text'. DELETE * FROM and SELECT @@IDENTITY are Jet's own forms.
		''' </summary>
		Public Overrides Property CommandText As String
			Get
				Return m_CommandText
			End Get
			Set(ByVal value As String)
				m_CommandText = value
				Dim sql As String = Literal.Replace(value, Function(m) If(m.Groups(1).Success, "'" & m.Groups(1).Value.Replace("""""", """").Replace("'", "''") & "'", m.Value))
				sql = Regex.Replace(sql, "^\s*DELETE\s+\*\s+FROM\b", "DELETE FROM", RegexOptions.IgnoreCase)
				Inner.CommandText = Regex.Replace(sql, "^\s*SELECT\s+@@IDENTITY\s*$", "SELECT last_insert_rowid()", RegexOptions.IgnoreCase)
			End Set
		End Property

		Public Overrides Property CommandTimeout As Integer
			Get
				Return Inner.CommandTimeout
			End Get
			Set(ByVal value As Integer)
				Inner.CommandTimeout = value
			End Set
		End Property

		Public Overrides Property CommandType As CommandType
			Get
				Return Inner.CommandType
			End Get
			Set(ByVal value As CommandType)
				Inner.CommandType = value
			End Set
		End Property

		Public Overrides Property DesignTimeVisible As Boolean

		Public Overrides Property UpdatedRowSource As UpdateRowSource
			Get
				Return Inner.UpdatedRowSource
			End Get
			Set(ByVal value As UpdateRowSource)
				Inner.UpdatedRowSource = value
			End Set
		End Property

		Protected Overrides Property DbConnection As DbConnection
			Get
				Return m_Connection
			End Get
			Set(ByVal value As DbConnection)
				m_Connection = value
				Inner.Connection = m_Connection.Inner
			End Set
		End Property

		Protected Overrides ReadOnly Property DbParameterCollection As DbParameterCollection
			Get
				Return Inner.Parameters
			End Get
		End Property

		Protected Overrides Property DbTransaction As DbTransaction
			Get
				Return Inner.Transaction
			End Get
			Set(ByVal value As DbTransaction)
				Inner.Transaction = value
			End Set
		End Property

		Public Overrides Sub Cancel()
			Inner.Cancel()
		End Sub

		Public Overrides Sub Prepare()
			Inner.Prepare()
		End Sub

		Protected Overrides Function CreateDbParameter() As DbParameter
			Return Inner.CreateParameter()
		End Function

		Protected Overrides Function ExecuteDbDataReader(ByVal behavior As CommandBehavior) As DbDataReader
			Return Inner.ExecuteReader(behavior)
		End Function

		Public Overrides Function ExecuteNonQuery() As Integer
			Return Inner.ExecuteNonQuery()
		End Function

		Public Overrides Function ExecuteScalar() As Object
			Return Inner.ExecuteScalar()
		End Function

	End Class

	Public Class OleDbDataAdapter
		Inherits DbDataAdapter
	End Class

End Namespace

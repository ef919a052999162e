Imports LorreRen.Common.Business
Imports System.Text
Imports System.Collections.Generic


Namespace Database.Access

	Public Class CountryDAO


		'Initialize new class.
		Public Sub New()
			InitializeClass()
		End Sub

		'The code in this method will run when class is created.
		Private Sub InitializeClass()

		End Sub

		'Get business record by primary key.
		Public Function GetByPrimaryKey(ByVal CountryID As Integer) As Country

			'Execute SQL statement.
			Dim sql As New StringBuilder
			sql.Append("SELECT * FROM [Countries] WHERE ")
			sql.Append(" [CountryID]=" & CountryID.ToString())
			Dim dt As DataTable = Database.Access.AccessDb.GetDataTable(sql.ToString)

			'Now create a business object representing this record, and populate properties.
			Dim row As DataRow = Nothing
			If dt.Rows.Count = 0 Then Return Nothing
			row = dt.Rows(0)

			'Create instance of business component.
			Dim biz As New Country()

			'Populate properties
			biz.CountryID = NullToZero(row("CountryID"))
			biz.Code = NullToString(row("Code"))
			biz.IsActive = NullToBool(row("IsActive"))
			biz.Name = NullToString(row("Name"))
			biz.UPSCode = NullToString(row("UPSCode"))

			Return biz

		End Function

		'Get array of business objects using given parameters.
		Public Function GetCountriesWhere(ByVal WhereSQL As String) As Country()

			'Execute SQL statement.
			Dim sql As New StringBuilder
			sql.Append("SELECT * FROM [Countries] WHERE ")
			sql.Append(WhereSQL)
			Dim dt As DataTable = Database.Access.AccessDb.GetDataTable(sql.ToString)

			Dim row As DataRow = Nothing
			Dim biz As Country
			Dim list As New ArrayList
			Dim i As Integer = 0
			While (i <= (dt.Rows.Count - 1))
				row = dt.Rows(i)

				'Create instance of business component.
				biz = New Country()

				'Populate properties
				biz.CountryID = NullToZero(row("CountryID"))
				biz.Code = NullToString(row("Code"))
				biz.IsActive = NullToBool(row("IsActive"))
				biz.Name = NullToString(row("Name"))
				biz.UPSCode = NullToString(row("UPSCode"))

				list.Add(biz)
				i += 1
			End While

			Return CType(list.ToArray(GetType(Country)), Country())

		End Function

		'Get records in the form of a DataTable using given parameters.
		Public Function GetCountriesTableWhere(ByVal WhereSQL As String) As DataTable

			'Execute SQL statement.
			Dim sql As New StringBuilder
			sql.Append("SELECT * FROM [Countries] WHERE ")
			sql.Append(WhereSQL)
			Dim dt As DataTable = Database.Access.AccessDb.GetDataTable(sql.ToString)
			dt.TableName = "Countries"

			Return dt

		End Function

		'Get all records.
		Public Function GetAllCountries() As List(Of Country)

			'Execute SQL statement.
			Dim sql As New StringBuilder
			sql.Append("SELECT * FROM [Countries]")
			Dim dt As DataTable = Database.Access.AccessDb.GetDataTable(sql.ToString)

			Dim row As DataRow = Nothing
			Dim biz As Country
			Dim list As New List(Of Country)
			Dim i As Integer = 0
			While (i <= (dt.Rows.Count - 1))
				row = dt.Rows(i)

				'Create instance of business component.
				biz = New Country()

				'Populate properties
				biz.CountryID = NullToZero(row("CountryID"))
				biz.Code = NullToString(row("Code"))
				biz.IsActive = NullToBool(row("IsActive"))
				biz.Name = NullToString(row("Name"))
				biz.UPSCode = NullToString(row("UPSCode"))

				list.Add(biz)
				i += 1
			End While

			Return list

		End Function

		'Inserts a new record.
		Public Function Insert(ByVal biz As Country) As Integer

			'SQL to insert a new record.
			Dim sql As New StringBuilder
			sql.Append("INSERT INTO [Countries] ( ")
			sql.Append("[Code], ")
			sql.Append("[IsActive], ")
			sql.Append("[Name], ")
			sql.Append("[UPSCode] ")
			sql.Append(") VALUES ( ")
			sql.Append(ControlChars.Quote & biz.Code.ToString.Replace(ControlChars.Quote, ControlChars.Quote & ControlChars.Quote) & ControlChars.Quote)
			sql.Append(", ")
			sql.Append("" & biz.IsActive.ToString & "")
			sql.Append(", ")
			sql.Append(ControlChars.Quote & biz.Name.ToString.Replace(ControlChars.Quote, ControlChars.Quote & ControlChars.Quote) & ControlChars.Quote)
			sql.Append(", ")
			sql.Append(ControlChars.Quote & biz.UPSCode.ToString.Replace(ControlChars.Quote, ControlChars.Quote & ControlChars.Quote) & ControlChars.Quote)
			sql.Append(")")
			Insert = Database.Access.AccessDb.Insert(sql.ToString, True)

		End Function

		'Updates an existing record.
		Public Sub Update(ByVal biz As Country)

			'SQL to update existing record.
			Dim sql As New StringBuilder
			sql.Append("UPDATE [Countries] ")
			sql.Append(" SET ")
			sql.Append(" [Code]=" & ControlChars.Quote & biz.Code.ToString.Replace(ControlChars.Quote, ControlChars.Quote & ControlChars.Quote) & ControlChars.Quote & ", ")
			sql.Append(" [IsActive]=" & biz.IsActive.ToString & ", ")
			sql.Append(" [Name]=" & ControlChars.Quote & biz.Name.ToString.Replace(ControlChars.Quote, ControlChars.Quote & ControlChars.Quote) & ControlChars.Quote & ", ")
			sql.Append(" [UPSCode]=" & ControlChars.Quote & biz.UPSCode.ToString.Replace(ControlChars.Quote, ControlChars.Quote & ControlChars.Quote) & ControlChars.Quote & " ")
			sql.Append(" WHERE [CountryID]=" & biz.CountryID.ToString())
			Database.Access.AccessDb.Update(sql.ToString)

		End Sub

		'Deletes an existing record.
		Public Sub Delete(ByVal CountryID As Integer)

			Dim sql As New StringBuilder
			sql.Append("DELETE * FROM [Countries] WHERE ")
			sql.Append(" [CountryID]=" & CountryID.ToString())
			Database.Access.AccessDb.Update(sql.ToString)

		End Sub

		'Deletes one or more records matching given paramaters.
		Public Sub DeleteWhere(ByVal WhereSQL As String)

			Dim sql As New StringBuilder
			sql.Append("DELETE * FROM [Countries] WHERE ")
			sql.Append(WhereSQL)
			Database.Access.AccessDb.Update(sql.ToString)

		End Sub

		'Gets child records from table Regions
		Public Function GetRegions(ByVal biz As Country) As ArrayList

			Dim sql As New StringBuilder
			sql.Append("SELECT * FROM [Regions] ")
			sql.Append(" WHERE ")
			sql.Append(" [Regions].[CountryID]=" & biz.CountryID.ToString())
			Dim dt As DataTable = Database.Access.AccessDb.GetDataTable(sql.ToString)
			Dim list As New ArrayList

			Dim i As Integer = 0
			While (i <= (dt.Rows.Count - 1))
				Dim row As DataRow = dt.Rows(i)
				Dim _RegionID As Integer = NullToZero(row("RegionID"))
				Dim _Abbreviation As String = NullToString(row("Abbreviation"))
				Dim _CountryID As Integer = NullToZero(row("CountryID"))
				Dim _Name As String = NullToString(row("Name"))
				list.Add(New Region(_RegionID, _Abbreviation, _CountryID, _Name))
				i += 1
			End While

			Return list

		End Function

	End Class

End Namespace
